' Revit command that opens a panel through GravityApplication.m_GravityApp.ShowRdfDlg. It reports
' Succeeded once that call returns and Failed if the call throws. Its availability check allows it
' only when a project document is active.
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.Attributes

''' <summary>
''' With manual transaction mode Revit opens no transaction for the command, so any model change
''' must start its own.
''' </summary>
<TransactionAttribute(TransactionMode.Manual), RegenerationAttribute(RegenerationOption.Manual)>
<JournalingAttribute(JournalingMode.UsingCommandData)>
Public Class CmdRotateDynamiclyFittings
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiapp As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document

        Try
            ' The panel is opened through the application-level object. Any exception it raises
            ' ends the command as Failed, with its message returned to Revit.
            GravityApplication.m_GravityApp.ShowRdfDlg(commandData.Application)

        Catch ex As Exception
            message = ex.Message
            Return Result.Failed
        End Try

        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Returns False when no document is open, and also while a family document is being edited.
    ''' </summary>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not (applicationData.ActiveUIDocument.Document.IsFamilyDocument)
        Else
            Return False
        End If
    End Function


End Class
