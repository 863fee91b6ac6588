' Asks for confirmation and then runs the clamp settings setup for the active project by
' constructing a CsClampUtils with InitType.Alls. The result follows the object's state after
' construction: IsCanceled gives Cancelled, a SettingsError status gives Failed, and anything else
' gives Succeeded. IsCommandAvailable allows the command only when a non-family document is
' active.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Gravity.API.Common
Imports Gravity.API.DataStorageSettings


Namespace Gravity.API.ModularSupportSystem
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdSetDefautSettingsClamps
    Implements IExternalCommand
    Implements IExternalCommandAvailability


    Public Function Execute(ByVal commandData As ExternalCommandData,
                            ByRef message As String,
                            ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim ClampSchema_Guid_V1 As String = String.Empty
        Dim ClampSchema_Guid_V2 As String = String.Empty


        'Variables Revit Application
        Dim Uidoc As UIDocument = Nothing
        Dim Doc As Document = Nothing
        Dim Uiapp As UIApplication = commandData.Application
        Dim App As Autodesk.Revit.ApplicationServices.Application = Uiapp.Application
        Uidoc = Uiapp.ActiveUIDocument
        Doc = Uidoc.Document
        Dim RevitVersion As String = App.VersionNumber


        Dim MsgSetting As String = "Voulez-vous vraiment redéfinir les valeurs par défaut ?."
        Dim TaskSetting As New TaskDialog("Valeurs par défaut")
        With TaskSetting
            .MainContent = MsgSetting
            .MainIcon = TaskDialogIcon.TaskDialogIconInformation
            .CommonButtons = TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No
            .DefaultButton = TaskDialogResult.Yes
        End With


        ' Only an explicit No stops here; any other answer lets the setup run.
        If TaskSetting.Show = TaskDialogResult.No Then
            Return Result.Cancelled
        End If


        ' The constructor does the work, and its flags are read right after it returns.
        ' Cancellation is checked before the error status, so a cancelled run is never reported as
        ' Failed.
        Dim setting As New CsClampUtils(Doc, InitType.Alls)
        If setting.IsCanceled Then
            Return Result.Cancelled
        End If
        If setting.Status = ClampStatus.SettingsError Then
            Return Result.Failed
        End If

        Return Result.Succeeded

    End Function

    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument Is Nothing Then
            Return False
        Else
            ' Returns False for a family document; the check above returns False when no document
            ' is open.
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If
    End Function

End Class
End Namespace
