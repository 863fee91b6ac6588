' Reads the Revit extensible storage schemas whose vendor id is "RGY_" and marks three fixed
' schema GUIDs as obsolete. ListSchemaRgy is the single source that both listing functions wrap
' into DataSchemaItem records, which keep the GUID as text. EraseHoldSchemaAndAllEntities takes
' the obsolete list, turns each GUID string back into a Guid, and erases the matching schema and
' its entities inside one transaction. Option Compare Text makes every string comparison here
' case-insensitive, including the vendor filter and the Select Case on GUIDs.
Option Compare Text
Imports System.Collections.ObjectModel
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.UI
Imports Gravity.API.DataExtention
Public Class CsSchemaUtils

  Public Class DataSchemaItem

    ' We will use .NET Property so it is more convenient with WPF Bindings
    Public Property SchemaName As String
    Public Property Description As String
    Public Property SchemaGuid As String
    Public Property IsObsolete As Boolean

    Public Sub New(schemaName As String, description As String, schemaGuid As String, IsObsolete As Boolean)
      Me.SchemaName = schemaName
      Me.Description = description
      Me.SchemaGuid = schemaGuid
      Me.IsObsolete = IsObsolete
    End Sub

  End Class
  Public Shared Function ListSchemaRgy() As List(Of Schema)

    ' Proto Test pour avoir une liste des Schéma de la version actuelle
    Return Schema.ListSchemas.Where(Function(s) s.VendorId = "RGY_").ToList

  End Function
  Public Shared Function ListSchemaRgyData() As ObservableCollection(Of DataSchemaItem)

    Dim SchemaList As New ObservableCollection(Of DataSchemaItem)
    Dim ListSchema = ListSchemaRgy()
    ' An empty result still returns a new, empty collection rather than Nothing.
    If ListSchema.Count = 0 Then Return SchemaList

    For Each Item In ListSchema
      ' Guid.ToString yields lowercase hex, so the uppercase third literal matches only because
      ' Option Compare Text makes this comparison case-insensitive.
      Select Case Item.GUID.ToString
        Case "11a76d72-4ddd-4919-9684-981cd172a10e",
         "2fc868b3-1e29-4fce-a0aa-1ecf618d1f63",
         "9841AAC4-1A72-410C-A547-3400D905379C"

          SchemaList.Add(New DataSchemaItem(Item.SchemaName, Item.Documentation, Item.GUID.ToString, True))
        Case Else
          SchemaList.Add(New DataSchemaItem(Item.SchemaName, Item.Documentation, Item.GUID.ToString, False))
      End Select
    Next
    Return SchemaList
  End Function
  ''' <summary>
  ''' Yields only the three obsolete GUIDs, each flagged True, and drops every other schema; the
  ''' result equals ListSchemaRgyData filtered on IsObsolete.
  ''' </summary>
  Public Shared Function ListSchemaObsolete() As ObservableCollection(Of DataSchemaItem)

    Dim SchemaList As New ObservableCollection(Of DataSchemaItem)
    Dim ListSchema = ListSchemaRgy()
    If ListSchema.Count = 0 Then Return SchemaList

    For Each Item In ListSchema
      Select Case Item.GUID.ToString
        Case = "11a76d72-4ddd-4919-9684-981cd172a10e"

          SchemaList.Add(New DataSchemaItem(Item.SchemaName, Item.Documentation, Item.GUID.ToString, True))
        Case = "2fc868b3-1e29-4fce-a0aa-1ecf618d1f63"

          SchemaList.Add(New DataSchemaItem(Item.SchemaName, Item.Documentation, Item.GUID.ToString, True))
        Case = "9841AAC4-1A72-410C-A547-3400D905379C"

          SchemaList.Add(New DataSchemaItem(Item.SchemaName, Item.Documentation, Item.GUID.ToString, True))
      End Select
    Next
    Return SchemaList
  End Function
  ''' <summary>
  ''' Returns how many schemas were erased and committed: 0 when none are obsolete or when the
  ''' transaction fails to commit.
  ''' </summary>
  Public Shared Function EraseHoldSchemaAndAllEntities(Doc As Document, Optional ShowMessages As Boolean = False) As Integer

    ' Proto Test pour effacer les Old Schemas
    Dim CountDelete As Integer
    Dim SchemaList = ListSchemaObsolete()

    ' With no obsolete schema the document is left untouched and no transaction is opened.
    If SchemaList.Count > 0 Then
      Using tx As New Transaction(Doc, "EraseHoldSchemaAndAllEntities")
        Try
          tx.Start()

          ' An error while erasing stops the loop but is swallowed, so the transaction still
          ' commits. Schemas erased before the failure stay erased, and CountDelete counts only those.
          Try
            For Each Item In SchemaList
              ' Get the schema guid 
              Dim oldGuid As Guid = New Guid(Item.SchemaGuid)
              ' Retrieve schema using the guid 
              'erase the olde And it's data
              Doc.EraseSchemaAndAllEntities(Schema.Lookup(oldGuid))

              ' Counted only after the erase returns, so a schema whose erase throws is not
              ' included.
              CountDelete += 1
            Next
          Catch exc As Autodesk.Revit.Exceptions.InternalException
          Catch ex As Exception
          End Try
          tx.Commit()
          If ShowMessages Then
            If CountDelete > 0 Then
              TaskDialog.Show("Informations", $"{CountDelete} schéma(s) et tout leurs stockages ont été supprimés.")
            Else
              TaskDialog.Show("Informations", "Aucun schéma n'a été supprimé.")
            End If
          End If
        Catch ex As Exception
          ' The outer handler runs if Start, Commit or a message box throws; it rolls back only a
          ' still-open transaction and keeps the count only when the commit went through.
          If tx.GetStatus() = TransactionStatus.Started Then tx.RollBack()
          If tx.GetStatus() <> TransactionStatus.Committed Then CountDelete = 0
          If ShowMessages Then TaskDialog.Show("Erreur EraseHoldSchemaAndAllEntities", ex.Message)
        End Try
      End Using
    End If
    Return CountDelete

  End Function

End Class
