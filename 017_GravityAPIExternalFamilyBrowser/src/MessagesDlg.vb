' Static helpers that build and show Revit task dialogs for errors, information and load
' confirmation. `ShowErrorDialog` and `ShowInfoDialog` differ only in their icon, and both keep
' the caller's title unprefixed. `ShowLoadFamilies` picks a confirmation text from the file count,
' shows Yes and No buttons and returns True only when Yes is clicked. Both load commands call it
' with the size of their list before loading anything.
Imports System
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.DB


Public Class MessagesDlg
    Public Shared Sub ShowErrorDialog(ByVal title As String, ByVal message As String)

        Dim taskDialog As New TaskDialog(title)
        taskDialog.MainInstruction = message
        taskDialog.TitleAutoPrefix = False
        taskDialog.MainIcon = TaskDialogIcon.TaskDialogIconError

        taskDialog.Show()

    End Sub

    Public Shared Sub ShowInfoDialog(ByVal title As String, ByVal message As String)

        Dim taskDialog As New TaskDialog(title)
        taskDialog.MainInstruction = message
        taskDialog.TitleAutoPrefix = False
        taskDialog.MainIcon = TaskDialogIcon.TaskDialogIconInformation
        taskDialog.Show()
    End Sub

    ''' <summary>
    ''' `Select Case True` runs the first matching case. A count of 1 gets the singular text, 2 to
    ''' 20 the short plural text, and over 20 the text warning about duration. For example, 25 gives
    ''' "25 familles sont prêtes…" with the warning. A count of 0 or below matches no case and
    ''' leaves the content empty.
    ''' </summary>
    Public Shared Function ShowLoadFamilies(ByVal FilesCount As Integer) As Boolean

        Dim Confirmed As Boolean
        Dim Message As String = String.Empty
        Select Case True
            Case FilesCount = 1
                Message = FilesCount.ToString + " famille est prêtes à être chargée !." & vbCrLf & _
                   "Cette opération peut prendre du temps" & vbCrLf & vbCrLf & _
                   "Voulez-vous la chargée ?."
            Case FilesCount > 0 And FilesCount <= 20
                Message = FilesCount.ToString + " familles sont prêtes à être chargées !." & vbCrLf & _
                   "Voulez-vous les charger ?."
            Case FilesCount > 20
                Message = FilesCount.ToString + " familles sont prêtes à être chargées !." & vbCrLf & _
                "Cette opération peut prendre du temps" & vbCrLf & vbCrLf & _
                "Voulez-vous les charger ?."
        End Select


        Dim taskDialog As New TaskDialog("Charge des Familles")
        taskDialog.MainContent = Message
        taskDialog.MainIcon = TaskDialogIcon.TaskDialogIconInformation
        ' The flags are distinct bit values, so adding them combines both buttons.
        taskDialog.CommonButtons = TaskDialogCommonButtons.Yes + TaskDialogCommonButtons.No
        taskDialog.DefaultButton = TaskDialogResult.Yes
        ' Any result other than Yes, including No or closing the dialog, leaves `Confirmed` False.
        Select Case taskDialog.Show()
            Case TaskDialogResult.Yes
                Confirmed = True
        End Select
        Return Confirmed
    End Function


End Class
