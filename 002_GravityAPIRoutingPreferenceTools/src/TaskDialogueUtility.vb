Imports System.Text

Imports Autodesk.Revit.UI

' The other half of this class stands in TaskDialogueUtility.Dialogs.vb; the members that repeat it
' (ShowErrorDialog, ShowTaskDialog) are kept out below and the copies there are built.
Partial Friend Class TaskDialogueUtility

#If False Then
	''' <summary>
	''' Retourne un TaskDialog d'erreur amélioré avec détails, prêt à être affiché.
	''' </summary>
	''' <param name="title">Le titre de la boîte de dialogue.</param>
	''' <param name="message">Le message principal</param>
	''' <param name="DataException">L'exception à afficher dans la boîte de dialogue. doit être en paramètre.</param>
	''' <remarks></remarks>
	<System.Runtime.CompilerServices.Extension>
	Public Sub ShowErrorDialog(title As String, message As String, DataException As RoutingPreferenceDataException)

		' The exception source and message go in the expanded area, so the main text stays short
		' until the user expands it.
		Dim dlgError As New TaskDialog(title) With {
		.MainInstruction = message,
		.ExpandedContent = "Source : " & DataException.Source & ControlChars.Lf & "Message : " & DataException.Message,
		.TitleAutoPrefix = False,
		.MainIcon = TaskDialogIcon.TaskDialogIconError
	}
		dlgError.Show()
	End Sub
#End If

	''' <summary>
	''' Uses the information icon when result is 0 and the warning icon for any other value; details
	''' follow the message after a blank line.
	''' </summary>
	Friend Shared Sub ShowStatusDialog(ByVal dlg1 As TaskDialog, result As UInteger, title As String, message As String, details As String)
		Dim sb As StringBuilder = New StringBuilder()
		sb.Append(message).AppendLine().AppendLine().AppendLine(details)
		dlg1.Title = title
		dlg1.MainInstruction = sb.ToString()
		dlg1.MainIcon = If(result = 0, TaskDialogIcon.TaskDialogIconInformation, TaskDialogIcon.TaskDialogIconWarning)
		dlg1.Show()
	End Sub

#If False Then
	''' <summary>
	''' Shows the caller's dialog with the family-report checkbox text set; callers read
	''' WasVerificationChecked afterwards.
	''' </summary>
	Public Sub ShowTaskDialog(ByRef dlg1 As TaskDialog, Dependencies As List(Of String))

		TaskDialog.ShowMessageBoxLimit = 250

		Dim sb As StringBuilder = New StringBuilder()
		sb.Append("Dependencies:").AppendLine()

		For Each text As String In Dependencies
			sb.AppendLine(text)
		Next

		dlg1.ExpandedContent = sb.ToString()
		dlg1.VerificationText = "Voir le rapport des importations de familles..."

		dlg1.Show()
	End Sub
#End If

End Class
