' Finds the extensible storage schemas in memory whose vendor id is RGY_ and wraps them as
' DataSchemaItem rows. It also erases a fixed set of three of those schemas together with their
' entities. ListSchemaRgy is the shared filter. ListSchemaRgyData returns every such schema with
' the boolean set True for the three listed GUIDs, ListSchemaObsolete returns only those three,
' and EraseHoldSchemaAndAllEntities erases that list inside one transaction. Option Compare Text
' makes every string comparison here case-insensitive, so the uppercase GUID literal still matches
' the lowercase text that Guid.ToString produces.
Option Compare Text

Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.Exceptions
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports System.Collections.ObjectModel
Imports Gravity.WPF.DataExtention

Public Class CsSchemaUtils

    ''' <summary>
    ''' Returns a new list on each call, empty when no schema of this vendor is loaded.
    ''' </summary>
    Public Shared Function ListSchemaRgy() As List(Of Schema)
        Dim schemaCollection As IList(Of Schema) = Schema.ListSchemas()
        ' The comparison is case-insensitive under Option Compare Text, so a vendor id of rgy_
        ' would match as well.
        Dim SchemaRgy = schemaCollection.Where(Function(s) s.VendorId = "RGY_").ToList
        Return SchemaRgy
    End Function

    ''' <summary>
    ''' Returns every vendor schema, not just the three listed ones. The last DataSchemaItem
    ''' argument is True only for the three GUIDs below and False for the rest.
    ''' </summary>
    Public Shared Function ListSchemaRgyData() As ObservableCollection(Of DataSchemaItem)
        Dim itemsList As New ObservableCollection(Of DataSchemaItem)
        Dim ListSchema = ListSchemaRgy()
        If ListSchema.Count = 0 Then Return itemsList
        For Each scm In ListSchema
            Dim SchemaGuid As String = scm.GUID.ToString

            ' Compares against the textual GUID. A schema reporting 9841aac4-… still lands in the
            ' first case, because the comparison ignores case.
            Select Case SchemaGuid
                Case "11a76d72-4ddd-4919-9684-981cd172a10e",
                     "2fc868b3-1e29-4fce-a0aa-1ecf618d1f63",
                     "9841AAC4-1A72-410C-A547-3400D905379C"

                    itemsList.Add(New DataSchemaItem(scm.SchemaName, scm.Documentation, scm.GUID.ToString, True))
                Case Else
                    itemsList.Add(New DataSchemaItem(scm.SchemaName, scm.Documentation, scm.GUID.ToString, False))
            End Select

        Next
        Return itemsList
    End Function

    ''' <summary>
    ''' Keeps only schemas whose GUID is one of the three fixed values, all flagged True; other
    ''' vendor schemas are left out.
    ''' </summary>
    Public Shared Function ListSchemaObsolete() As ObservableCollection(Of DataSchemaItem)
        Dim itemsList As New ObservableCollection(Of DataSchemaItem)
        Dim ListSchema = ListSchemaRgy()
        If ListSchema.Count = 0 Then Return itemsList
        For Each scm In ListSchema
            Dim SchemaGuid As String = scm.GUID.ToString

            Select Case SchemaGuid
                Case "11a76d72-4ddd-4919-9684-981cd172a10e"
                    itemsList.Add(New DataSchemaItem(scm.SchemaName, scm.Documentation, scm.GUID.ToString, True))
                Case "2fc868b3-1e29-4fce-a0aa-1ecf618d1f63"
                    itemsList.Add(New DataSchemaItem(scm.SchemaName, scm.Documentation, scm.GUID.ToString, True))
                Case "9841AAC4-1A72-410C-A547-3400D905379C"
                    itemsList.Add(New DataSchemaItem(scm.SchemaName, scm.Documentation, scm.GUID.ToString, True))
            End Select

        Next
        Return itemsList
    End Function

    ''' <summary>
    ''' Returns how many schemas were erased and committed. The result is 0 when none of the three
    ''' is present, and also 0 when the transaction did not end committed.
    ''' </summary>
    Public Shared Function EraseHoldSchemaAndAllEntities(Doc As Document, Optional ShowMessages As Boolean = False) As Integer
        Dim CountDelete As Integer

        Dim ListSchema = ListSchemaObsolete()

        If ListSchema.Count > 0 Then

            'Suppression des schémas...
            Using Transact As New Transaction(Doc, "EraseHoldSchemaAndAllEntities")
                Try
                    Transact.Start()

                    ' The inner Try swallows any failure, so the loop stops at the first schema
                    ' that fails. The erasures made before it are still committed and counted.
                    Try
                        For Each scm In ListSchema
                            Dim guid = New Guid(scm.SchemaGuid)
                            Doc.EraseSchemaAndAllEntities(Schema.Lookup(guid))
                            CountDelete += 1
                        Next
                    Catch ex As InternalException
                    Catch ex As Exception
                    End Try


                    Transact.Commit()

                    If ShowMessages Then
                        If CountDelete > 0 Then
                            TaskDialog.Show("Informations", $"{CountDelete} schéma(s) et tout leurs stockages ont été supprimés.")
                        Else
                            TaskDialog.Show("Informations", $"Aucun schéma n'a été supprimé.")
                        End If
                    End If

                Catch ex As Exception
                    ' Reached when Start or Commit throws, or when a TaskDialog throws after the
                    ' commit. A started transaction is rolled back, and the count is cleared
                    ' unless the commit already went through.
                    If Transact.GetStatus() = TransactionStatus.Started Then Transact.RollBack()
                    If Transact.GetStatus() <> TransactionStatus.Committed Then CountDelete = 0
                    If ShowMessages Then
                        TaskDialog.Show("Erreur EraseHoldSchemaAndAllEntities", ex.Message)
                    End If

                End Try
            End Using

        End If

        Return CountDelete
    End Function
End Class
