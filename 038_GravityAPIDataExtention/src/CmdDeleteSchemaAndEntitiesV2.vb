' Revit external command that erases the two V2 schemas, one for clamps and one for pipes,
' together with every entity stored under them, from the active project. Unlike the V1 command, a
' missing V2 schema does not cancel the run: each schema is erased only if Schema.Lookup finds it.
' Both erasures share one transaction, and it is rolled back on any exception. IsCommandAvailable
' keeps the command off for family documents and when no document is open.
#Region "Imports"

Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.UI


#End Region

<Regeneration(RegenerationOption.Manual)>
<Transaction(TransactionMode.Manual)>
Public Class CmdDeleteSchemaAndEntitiesV2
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
            ' The run cancels only when the session has no schema at all. Past this point, either
            ' V2 schema may still be absent.
            TaskDialog.Show("Informations", "Pas de schémas ou de stockage.")
            Return Result.Cancelled
        End If

        ' Lookup returns Nothing when this GUID is not in memory. That is tolerated here, and the
        ' If inside the transaction simply skips this schema.
        Dim s1Guid As New Guid("85779B6F-992E-4212-877A-E596EF5F3FD6")
        Dim schema1 = Schema.Lookup(s1Guid)

        Dim s2Guid As New Guid("3768B191-8490-4ED0-BB6E-175DC6E4E68E")
        Dim schema2 = Schema.Lookup(s2Guid)
        ' With one or both schemas missing, the transaction still starts and commits. If neither
        ' schema was found, it commits with no change and the success dialog below is still shown.
        Using t As New Transaction(commandData.Application.ActiveUIDocument.Document, "Erase Schema And All Entities V2")
            t.Start()
            Try
                If schema1 IsNot Nothing Then
                    doc.EraseSchemaAndAllEntities(schema1)
                End If
                If schema2 IsNot Nothing Then
                    doc.EraseSchemaAndAllEntities(schema2)
                End If

                t.Commit()
            Catch ex As Exception
                ' RollBack restores any schema already erased in this run before the error text is
                ' shown.
                t.RollBack()
                TaskDialog.Show("Erreur", ex.Message)
                Return Result.Failed
            End Try
        End Using
        ' The message states that all storage was deleted, whether zero, one or two schemas were
        ' actually erased.
        Dim refTD As New TaskDialog("Supprime le schéma et les entités des colliers et des tuyaux Version V2...") With {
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
        ' The command is enabled only for an open project document: False without an active
        ' document, and False in the family editor.
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not (applicationData.ActiveUIDocument.Document.IsFamilyDocument = True)
        Else
            Return False
        End If
    End Function

End Class
