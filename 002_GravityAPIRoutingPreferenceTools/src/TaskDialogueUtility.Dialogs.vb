' Builds and shows the Revit TaskDialogs used around routing import and family loading. The Init
' functions return OK-only information dialogs whose verification text offers a report. The caller
' then passes one to ShowTaskDialog, or passes a dialog to ShowImportDialog, which reconfigures it
' into a two-choice warning. The ShowErrorDialog overloads show a failure with the exception's
' source and message in the expandable section.
Imports Autodesk.Revit.UI
Imports System.Collections.Generic
Imports System.Windows
Imports Gravity.API.Common

Partial Friend Class TaskDialogueUtility

    ''' <summary>
    ''' The title goes both to the constructor and to Title. The caller chooses the checkbox text;
    ''' the other overload fixes it to the import-report wording.
    ''' </summary>
    Shared Function InitTaskDialog(Title As String, Message As String, VerificationText As String) As TaskDialog

        Dim CurTaskDialog As New TaskDialog(Title) With {.Title = Title, .MainInstruction = Message, .MainIcon = TaskDialogIcon.TaskDialogIconInformation, .VerificationText = VerificationText}
        CurTaskDialog.CommonButtons = Autodesk.Revit.UI.TaskDialogCommonButtons.Ok
        CurTaskDialog.DefaultButton = Autodesk.Revit.UI.TaskDialogResult.Ok

        Return CurTaskDialog
    End Function

    ''' <summary>
    ''' Identical to InitImportedTaskDialog except that the caller supplies the main instruction.
    ''' </summary>
    Shared Function InitTaskDialog(Title As String, Message As String) As TaskDialog
        Dim CurTaskDialog As New TaskDialog(Title) With {.Title = Title, .MainInstruction = Message, .MainIcon = TaskDialogIcon.TaskDialogIconInformation, .VerificationText = "Voir le rapport des importations de familles..."}
        CurTaskDialog.CommonButtons = Autodesk.Revit.UI.TaskDialogCommonButtons.Ok
        CurTaskDialog.DefaultButton = Autodesk.Revit.UI.TaskDialogResult.Ok

        Return CurTaskDialog
    End Function

    Shared Function InitImportedTaskDialog(TitleDialog As String) As TaskDialog

        Dim CurTaskDialog As New TaskDialog(TitleDialog) With {.Title = TitleDialog, .MainInstruction = "Le système de routage a été importé avec succès.", .MainIcon = TaskDialogIcon.TaskDialogIconInformation, .VerificationText = "Voir le rapport des importations de familles..."}
        CurTaskDialog.CommonButtons = Autodesk.Revit.UI.TaskDialogCommonButtons.Ok
        CurTaskDialog.DefaultButton = Autodesk.Revit.UI.TaskDialogResult.Ok
        Return CurTaskDialog
    End Function

    Shared Function InitLoadedTaskDialog(TitleDialog As String) As TaskDialog

        Dim CurTaskDialog As New TaskDialog(TitleDialog) With {.Title = TitleDialog, .MainInstruction = "Les familles ont été Chargées/Rechargées avec succès.", .MainIcon = TaskDialogIcon.TaskDialogIconInformation, .VerificationText = "Voir le rapport des chargements de familles..."}
        CurTaskDialog.CommonButtons = Autodesk.Revit.UI.TaskDialogCommonButtons.Ok
        CurTaskDialog.DefaultButton = Autodesk.Revit.UI.TaskDialogResult.Ok

        Return CurTaskDialog
    End Function

    ''' <summary>
    ''' Every visible setting made by an Init function is overwritten here (icon, instruction,
    ''' content, verification text), so any dialog can be passed in; only its checkbox state after
    ''' Show matters to the caller.
    ''' </summary>
    Shared Function ShowImportDialog(ByRef iTaskDialog As TaskDialog, Title As String) As TaskDialogResult
        With iTaskDialog
            .Id = "{b9530ddc-55d6-42dd-8558-fb01e0637a65}"
            .MainIcon = TaskDialogIcon.TaskDialogIconWarning               '- Not optional
            .TitleAutoPrefix = False                                                            '- Not optional
            ' With no Cancel button and cancellation disabled, the returned result is one of the
            ' two command links.
            .AllowCancellation = False                                                        '- Optional
            .MainInstruction = Title
            .MainContent = "Certaines familles comporte un risque lors de l'importation !."
            .ExpandedContent = "Certains fichiers de familles ne sont pas trouvées ou pas au bon Format, et risque de provoquer un blocage de l'application à la fin de l'importation !." & vbCrLf & "Veuillez ouvrir le rapport et vérifier les familles à importer."
            .FooterText = "Choisissez l'action à exécuter..."
            .VerificationText = "Voir le rapport des familles à importer..."
            '- Command Links (Optional)
            .AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Continuer...")
            .AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Tout Annuler...")
            '- Specified Default Button (Optional)
            .DefaultButton = TaskDialogResult.CommandLink1
        End With

        ' The caller tells continue (CommandLink1) from cancel-all (CommandLink2) by this result.
        Return iTaskDialog.Show()
    End Function

    Shared Sub ShowTaskDialog(ByRef iTaskDialog As TaskDialog, ListFamilies As List(Of String))

        ' An empty list clears the verification text, which removes the checkbox so no empty
        ' report is offered. A Nothing list fails on Count. The Show result is discarded; the
        ' caller reads the checkbox from its own dialog object afterwards.
        If ListFamilies.Count = 0 Then iTaskDialog.VerificationText = Nothing
        iTaskDialog.Show()

    End Sub

    ''' <summary>
    ''' This overload is chosen when the argument's static type is RoutingPreferenceDataException;
    ''' the body matches the System.Exception overload.
    ''' </summary>
    Public Shared Sub ShowErrorDialog(title As String, message As String, DataException As RoutingPreferenceDataException)
        'Configure le Dialog d'erreur puis l'affiche à l'écran.
        Dim InfoDialog = New TaskDialog(title)
        With InfoDialog
            .MainInstruction = message
            ' Source and Message stay hidden until the user expands the details, so the main
            ' instruction carries the readable text.
            .ExpandedContent = "Source : " & DataException.Source & vbCrLf & "Message : " & DataException.Message
            .TitleAutoPrefix = False
            .MainIcon = TaskDialogIcon.TaskDialogIconError

        End With
        InfoDialog.Show()
    End Sub

    ''' <summary>
    ''' General fallback for any other exception, showing the same error-icon dialog without the
    ''' automatic title prefix.
    ''' </summary>
    Public Shared Sub ShowErrorDialog(title As String, message As String, DataException As System.Exception)
        'Configure le Dialog d'erreur puis l'affiche à l'écran.
        Dim InfoDialog = New TaskDialog(title)
        With InfoDialog
            .MainInstruction = message
            .ExpandedContent = "Source : " & DataException.Source & vbCrLf & "Message : " & DataException.Message
            .TitleAutoPrefix = False
            .MainIcon = TaskDialogIcon.TaskDialogIconError

        End With
        InfoDialog.Show()
    End Sub
End Class
