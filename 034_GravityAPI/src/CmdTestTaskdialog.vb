Option Compare Text

Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports System.Windows.Forms

''' <summary>
''' Manual mode means Revit opens no transaction for this command. It only shows dialogs and never
''' changes the model.
''' </summary>
<Transaction(TransactionMode.Manual)>
Public Class CmdTestTaskDialog
    Implements Autodesk.Revit.UI.IExternalCommand, Autodesk.Revit.UI.IExternalCommandAvailability

    ''' <summary>
    ''' Shows a TaskDialog using every main property, then reports the clicked button and the
    ''' checkbox state in a message box.
    ''' </summary>
    Public Function Execute(ByVal commandData As Autodesk.Revit.UI.ExternalCommandData,
                            ByRef message As String,
                            ByVal elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute
        ' Create the TaskDialog.
        Dim tdBasic As Autodesk.Revit.UI.TaskDialog = New Autodesk.Revit.UI.TaskDialog("TaskDialog Demonstration by Northblog")
        ' Set before Show so the dialog can be told apart from other Revit dialogs by this Id.
        tdBasic.Id = "ID_TaskDialog_Demonstration_by_Northblog"

        ' Set the properties of the TaskDialog.
        tdBasic.MainIcon = TaskDialogIcon.TaskDialogIconWarning
        tdBasic.Title = "This is 'Title'."
        ' With True, Revit puts the add-in name in front of Title in the caption.
        tdBasic.TitleAutoPrefix = True
        ' Lets Esc or the close box dismiss the dialog, which then returns Cancel.
        tdBasic.AllowCancellation = True
        tdBasic.MainInstruction = "This is 'MainInstruction'."
        tdBasic.MainContent = "This is 'MainContent'."
        tdBasic.FooterText = "This is 'FooterText'."
        ' vbLf separates the lines. This text appears only after the user expands the details
        ' area.
        tdBasic.ExpandedContent = "This is 'ExpandedContent'." & vbLf & "Line1: blar blar..." & vbLf & "Line2: blar blar..." & vbLf & "Line3: blar blar..."
        ' A non-empty VerificationText makes the checkbox appear. Its state can only be read with
        ' WasVerificationChecked after Show returns.
        tdBasic.VerificationText = "This is 'VerificationText'."

        ' Add the first command link.
        tdBasic.AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "This is 'CommandLink1'.")

        ' Add the second command link.
        tdBasic.AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "This is 'CommandLink2'.")

        ' Add the third command link.
        tdBasic.AddCommandLink(TaskDialogCommandLinkId.CommandLink3, "This is 'CommandLink3'.")

        ' Add the fourth command link.
        tdBasic.AddCommandLink(TaskDialogCommandLinkId.CommandLink4, "This is 'CommandLink4'.")

        ' Set the buttons of the TaskDialog to be shown.
        tdBasic.CommonButtons = TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No Or TaskDialogCommonButtons.Ok Or TaskDialogCommonButtons.Cancel Or TaskDialogCommonButtons.Retry Or TaskDialogCommonButtons.Close

        ' Set the default button of the TaskDialog to be Ok.
        tdBasic.DefaultButton = TaskDialogResult.Ok

        ' Show the TaskDialog.
        Dim tdResult As TaskDialogResult = tdBasic.Show()

        ' Check whether the VerificationText is Nothing or not.
        If tdBasic.VerificationText IsNot Nothing AndAlso tdBasic.VerificationText <> String.Empty Then
            ' Check whether the checkbox of the TaskDialog is checked or not.
            tdBasic.WasVerificationChecked()
        End If

        ' Show the Result.
        MessageBox.Show(String.Format("Button result: {0}" & vbLf & "VerifictionText checked: {1}", tdResult.ToString(), tdBasic.WasVerificationChecked()))

        ' Succeeded whatever button was clicked, including Cancel.
        Return Autodesk.Revit.UI.Result.Succeeded
    End Function

    ''' <summary>
    ''' Occurs before command execution; Returned value determines if command available or not
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' Available only while the active graphical view is a sheet. In any other view the command
        ' is greyed out.
        If applicationData.ActiveUIDocument IsNot Nothing AndAlso TypeOf applicationData.ActiveUIDocument.ActiveGraphicalView Is ViewSheet Then Return True
        Return False
    End Function
End Class
