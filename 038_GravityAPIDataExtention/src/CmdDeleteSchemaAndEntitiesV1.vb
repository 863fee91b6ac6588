' Revit external command that permanently erases two fixed extensible-storage schemas, and every
' entity stored under them, from the active project. Execute first cancels if no schema is loaded
' at all. It then looks up the clamp schema and the pipe schema by their GUIDs and cancels as soon
' as either one is missing. Only when both are found does it erase them, inside a single
' transaction that is rolled back on any exception. IsCommandAvailable keeps the command disabled
' when no document is open or the active one is a family.
#Region "Imports"

Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.UI


#End Region

''' <summary>
''' Manual transaction mode lets Execute open and commit its own Transaction around the erase calls
''' instead of Revit wrapping the command in one.
''' </summary>
<Regeneration(RegenerationOption.Manual)>
<Transaction(TransactionMode.Manual)>
Public Class CmdDeleteSchemaAndEntitiesV1
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiapp = commandData.Application
        Dim uidoc = uiapp.ActiveUIDocument
        Dim doc = uidoc.Document

        Dim rc As Result = Result.Succeeded
#Region "Error Messages"
        Dim Version As String = String.Empty
#End Region

        'Check if minimum one Schema
        If Schema.ListSchemas.Count = 0 Then
            TaskDialog.Show("Informations", "Pas de schémas ou de stockage.")
            Return Result.Cancelled
        End If

        ' This GUID must equal the one the V1 clamp schema was built with. Schema.Lookup returns
        ' Nothing when no schema with that GUID is in memory, and the command then stops before
        ' anything is erased.
        Dim s1Guid As New Guid("1823E8B5-D8D7-40F5-8232-E4F414AC8506")
        Dim schema1 = Schema.Lookup(s1Guid)
        Dim IsSch1 As Boolean = schema1 IsNot Nothing
        If schema1 Is Nothing Then
            TaskDialog.Show("Informations", "Pas de schémas des colliers de la version V1...")
            Return Result.Cancelled
        End If

        ' Same lookup for the V1 pipe schema. A document holding only one of the two V1 schemas is
        ' left untouched, because this check returns Cancelled before the transaction starts.
        Dim s2Guid As New Guid("7BBFD509-EEE2-4A07-9D6F-126537F65135")
        Dim schema2 = Schema.Lookup(s2Guid)
        Dim IsSch2 As Boolean = schema2 IsNot Nothing
        If schema2 Is Nothing Then
            TaskDialog.Show("Informations", "Pas de schémas des tuyaux de la version V1...")
            Return Result.Cancelled
        End If

        ' Both erasures share one transaction, so they commit or roll back together. If the second
        ' erase throws, the first schema and its entities are restored too.
        Using t As New Transaction(commandData.Application.ActiveUIDocument.Document, "Erase Schema And All Entities V1")
            t.Start()
            Try
                If IsSch1 Then
                    doc.EraseSchemaAndAllEntities(schema1)
                End If
                If IsSch2 Then
                    doc.EraseSchemaAndAllEntities(schema2)
                End If

                t.Commit()
            Catch ex As Exception
                ' RollBack undoes whatever the Try block already changed. The exception text is
                ' shown to the user, and Failed tells Revit that the command did not complete.
                t.RollBack()
                TaskDialog.Show("Erreur", ex.Message)
                Return Result.Failed
            End Try
        End Using
        ' This dialog is reached only after a successful Commit, so its message always follows an
        ' actual erase of both schemas.
        Dim refTD As New TaskDialog("Supprime le schéma et les entités des colliers et des tuyaux Version V1...") With {
            .MainInstruction = "Tout le stockage a été supprimé.",
            .MainIcon = TaskDialogIcon.TaskDialogIconInformation
        }
        refTD.Show()
        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Doc.IsReadOnly
    ''' The Revit document is a read-only (XML) document. Autodesk.Revit.DB.Document.EraseSchemaAndAllEntities instion is not allowed.
    ''' Guid, it should be genereted new one in Visual Studio
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' With no active UI document there is nothing to erase, so the ribbon button stays
        ' disabled.
        If applicationData.ActiveUIDocument IsNot Nothing Then
            ' The expression reduces to Not IsFamilyDocument: it returns True for project
            ' documents and False in the family editor.
            Return Not (applicationData.ActiveUIDocument.Document.IsFamilyDocument = True)
        Else
            Return False
        End If
    End Function

End Class
