Imports Autodesk.Revit.UI

''' <summary>
''' Classe pouvant gérer les messages TaskDialog sans être obligé de faire appel à
''' l'objet dans le corps de la commande.
''' </summary>
Public Class TaskDialogMessages

    ''' <summary>
    ''' Message de type Information
    ''' </summary>
    ''' <param name="Caption">Titre</param>
    ''' <param name="MainInstruction">Message à afficher</param>
    Public Shared Sub TaskDialogInfoMsg(ByVal Caption As String, ByVal MainInstruction As String)

        ' Caption becomes the window title, which Revit prefixes with the add-in name because
        ' TitleAutoPrefix is left on.
        Dim oInformation As New TaskDialog(Caption)
        oInformation.MainInstruction = MainInstruction
        oInformation.CommonButtons = TaskDialogCommonButtons.Ok
        oInformation.MainIcon = TaskDialogIcon.TaskDialogIconInformation
        ' Show blocks until the dialog is closed. There is only an Ok button, so no result is
        ' needed.
        oInformation.Show()

    End Sub

    ''' <summary>
    ''' Message de type Information
    ''' </summary>
    ''' <param name="Caption">Titre</param>
    ''' <param name="MainInstruction">Message à afficher</param>
    ''' <param name="MainContent">Contenu du message à afficher</param>
    Public Shared Sub TaskDialogInfoMsg(ByVal Caption As String, ByVal MainInstruction As String, ByVal MainContent As String)

        ' This overload shows MainContent under the main instruction, in smaller text.
        Dim oInformation As New TaskDialog(Caption)
        oInformation.MainInstruction = MainInstruction
        oInformation.MainContent = MainContent
        oInformation.CommonButtons = TaskDialogCommonButtons.Ok
        oInformation.MainIcon = TaskDialogIcon.TaskDialogIconInformation
        oInformation.Show()

    End Sub

    ''' <summary>
    ''' Message de type Error
    ''' </summary>
    ''' <param name="Caption">Titre</param>
    ''' <param name="MainInstruction">Message à afficher</param>
    Public Shared Sub TaskDialogErrorMsg(ByVal Caption As String, ByVal MainInstruction As String)

        ' Same layout as the information dialog, but with the error icon.
        Dim oError As New TaskDialog(Caption)
        oError.MainInstruction = MainInstruction
        oError.CommonButtons = TaskDialogCommonButtons.Ok
        oError.MainIcon = TaskDialogIcon.TaskDialogIconError
        oError.Show()

    End Sub

    ''' <summary>
    ''' Message de type Error
    ''' </summary>
    ''' <param name="Caption">Titre</param>
    ''' <param name="MainInstruction">Message à afficher</param>
    ''' <param name="MainContent">Contenu du message à afficher</param>
    Public Shared Sub TaskDialogErrorMsg(ByVal Caption As String, ByVal MainInstruction As String, ByVal MainContent As String)

        Dim oError As New TaskDialog(Caption)
        oError.MainInstruction = MainInstruction
        oError.MainContent = MainContent
        oError.CommonButtons = TaskDialogCommonButtons.Ok
        oError.MainIcon = TaskDialogIcon.TaskDialogIconError
        oError.Show()

    End Sub

    ''' <summary>
    ''' Message de type Warning
    ''' </summary>
    ''' <param name="Caption">Titre</param>
    ''' <param name="MainInstruction">Message à afficher</param>
    Public Shared Sub TaskDialogWarningMsg(ByVal Caption As String, ByVal MainInstruction As String)

        ' Same layout again, with the warning icon.
        Dim oWarning As New TaskDialog(Caption)
        oWarning.MainInstruction = MainInstruction
        oWarning.CommonButtons = TaskDialogCommonButtons.Ok
        oWarning.MainIcon = TaskDialogIcon.TaskDialogIconWarning
        oWarning.Show()

    End Sub

    ''' <summary>
    ''' Message de type Warning
    ''' </summary>
    ''' <param name="Caption">Titre</param>
    ''' <param name="MainInstruction">Message à afficher</param>
    ''' <param name="MainContent">Contenu du message à afficher</param>
    Public Shared Sub TaskDialogWarningMsg(ByVal Caption As String, ByVal MainInstruction As String, ByVal MainContent As String)

        Dim oWarning As New TaskDialog(Caption)
        oWarning.MainInstruction = MainInstruction
        oWarning.MainContent = MainContent
        oWarning.CommonButtons = TaskDialogCommonButtons.Ok
        oWarning.MainIcon = TaskDialogIcon.TaskDialogIconWarning
        oWarning.Show()

    End Sub

    ''' <summary>
    ''' Returns True only when the first command link is picked. The title and texts are fixed.
    ''' </summary>
    Public Shared Function QuestionMsgTest(ByVal msg As String) As Boolean

        Dim Dialog As New TaskDialog("Title")
        Dialog.MainIcon = TaskDialogIcon.TaskDialogIconShield
        ' The title stays exactly "Title", without the add-in name prefix.
        Dialog.TitleAutoPrefix = False
        ' With cancellation off and no Cancel button, the close box and Escape are disabled, so
        ' one of the two links must be chosen.
        Dialog.AllowCancellation = False
        Dialog.MainInstruction = "MainInstruction"
        Dialog.MainContent = "MainContent"
        Dialog.ExpandedContent = "Certaines familles n'existent pas dans cette version !."
        Dialog.FooterText = "Choisissez l'action à exécuter..."
        Dialog.AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Continuer en choisissant l'action à exécuter...")
        Dialog.AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Paramètres de Type")
        ' Enter picks the first link, which returns True.
        Dialog.DefaultButton = TaskDialogResult.CommandLink1

        Return Dialog.Show = TaskDialogResult.CommandLink1

    End Function

    ''' <summary>
    ''' Message de type Question
    ''' </summary>
    ''' <param name="Caption">Titre</param>
    ''' <param name="MainInstruction">Message à afficher</param>
    Public Shared Function QuestionCancelMsg(ByVal Caption As String, ByVal MainInstruction As String) As TaskDialogResult

        ' Returns the button pressed. Because a Cancel button exists, closing the window also
        ' returns Cancel.
        Dim oQuestion As New TaskDialog(Caption)
        oQuestion.MainIcon = TaskDialogIcon.TaskDialogIconShield
        oQuestion.MainInstruction = MainInstruction
        oQuestion.CommonButtons = TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No Or TaskDialogCommonButtons.Cancel
        ' Enter answers Yes, so callers must treat Yes as the default choice.
        oQuestion.DefaultButton = TaskDialogResult.Yes

        Return oQuestion.Show()

    End Function

    ''' <summary>
    ''' Message de type Question
    ''' </summary>
    ''' <param name="Caption">Titre</param>
    ''' <param name="MainInstruction">Message à afficher</param>
    ''' <param name="MainContent">Contenu du message à afficher</param>
    Public Shared Function QuestionCancelMsg(ByVal Caption As String, ByVal MainInstruction As String, ByVal MainContent As String) As TaskDialogResult

        Dim oQuestion As New TaskDialog(Caption)
        oQuestion.MainIcon = TaskDialogIcon.TaskDialogIconShield
        oQuestion.MainInstruction = MainInstruction
        oQuestion.MainContent = MainContent
        ' Callers must handle all three results: Yes, No and Cancel.
        oQuestion.CommonButtons = TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No Or TaskDialogCommonButtons.Cancel
        oQuestion.DefaultButton = TaskDialogResult.Yes

        Return oQuestion.Show()

    End Function

    ''' <summary>
    ''' Message de type Question
    ''' </summary>
    ''' <param name="Caption">Titre</param>
    ''' <param name="MainInstruction">Message à afficher</param>
    ''' <param name="MainContent">Contenu du message à afficher</param>
    Public Shared Function QuestionYesNoMsg(ByVal Caption As String, ByVal MainInstruction As String, ByVal MainContent As String) As TaskDialogResult

        Dim oQuestion As New TaskDialog(Caption)
        oQuestion.MainIcon = TaskDialogIcon.TaskDialogIconShield
        oQuestion.MainInstruction = MainInstruction
        oQuestion.MainContent = MainContent
        oQuestion.CommonButtons = TaskDialogCommonButtons.No Or TaskDialogCommonButtons.Yes
        ' Enter answers No, so a quick keypress declines.
        oQuestion.DefaultButton = TaskDialogResult.No

        Return oQuestion.Show()

    End Function

    ''' <summary>
    ''' Message de type Question
    ''' </summary>
    ''' <param name="Caption">Titre</param>
    ''' <param name="MainInstruction">Message à afficher</param>
    Public Shared Function QuestionYesNoMsg(ByVal Caption As String, ByVal MainInstruction As String) As TaskDialogResult

        Dim oQuestion As New TaskDialog(Caption)
        ' This two-argument overload shows the warning icon, while the three-argument one shows
        ' the shield.
        oQuestion.MainIcon = TaskDialogIcon.TaskDialogIconWarning
        oQuestion.MainInstruction = MainInstruction
        oQuestion.CommonButtons = TaskDialogCommonButtons.No Or TaskDialogCommonButtons.Yes
        oQuestion.DefaultButton = TaskDialogResult.No

        Return oQuestion.Show()

    End Function

End Class
