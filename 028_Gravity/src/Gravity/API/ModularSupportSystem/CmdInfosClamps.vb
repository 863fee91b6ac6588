' Runs a Revit command that lets the user pick clamps one after another and shows, for each one, a
' dialog with the schema data stored for it and two of its own parameters. Execute drives the pick
' loop through one CsSelectionClampUtils instance and passes each picked clamp to GetInfosClamps.
' GetInfosClamps loads the stored data with CsDataClampsUtils, checks the saved reference through
' ParseReference, lists dependencies through GetDependencyIds, and then calls ShowInfosClamps. The
' user's choice in that dialog comes back as StopInfos, which ends the loop. Option Compare Text
' makes every string comparison in this file case-insensitive.
Option Compare Text

Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Gravity.API.DataExtention
Imports Gravity.API.Common
Imports System.Text

Namespace Gravity.API.ModularSupportSystem

	''' <summary>
	''' With TransactionMode.Manual the command must open its own transactions; this one only reads
	''' the model and opens none.
	''' </summary>
	<TransactionAttribute(TransactionMode.Manual)>
	<RegenerationAttribute(RegenerationOption.Manual)>
	<JournalingAttribute(JournalingMode.NoCommandData)>
	Public Class CmdInfosClamps
		Implements IExternalCommand, Autodesk.Revit.UI.IExternalCommandAvailability


#Region "Implementation d'IExternalCommand"
		''' <summary>
		''' Implementation of the IExternalCommand Interface
		''' </summary>
		Public Function Execute(commandData As Autodesk.Revit.UI.ExternalCommandData, ByRef message As String, elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

			Dim uiApp As Autodesk.Revit.UI.UIApplication = commandData.Application
			Dim uiDoc As Autodesk.Revit.UI.UIDocument = uiApp.ActiveUIDocument
			Dim revitApp As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
			Dim doc As Autodesk.Revit.DB.Document = uiDoc.Document

			Dim AddinVersion As String = revitApp.VersionNumber

			'_______________________________________________________________

			Dim SelectionMessageClamp As String = "Sélectionnez un collier. ESC pour annuler."

			' One selection helper is reused for every pick, so its IsCanceled, Clamp and
			' SelectionMessage state carries over from one pass to the next.
			Dim SelectClamps As New CsSelectionClampUtils(uiDoc, SelectionMessageClamp)
			Dim i As Integer


			While SelectClamps.IsCanceled = False

				' i counts completed passes. A cancel on the first pick returns Cancelled because
				' nothing was shown. A cancel on a later pick returns Succeeded because at least
				' one clamp was already reported.
				If i = 0 Then

					SelectClamps.SelectClamp()

					If SelectClamps.IsCanceled Then
						Return Autodesk.Revit.UI.Result.Cancelled
					End If
				Else
					' After the first pass the prompt changes to tell the user that ESC now ends
					' the session rather than aborting it.
					SelectClamps.SelectionMessage = "Sélectionnez un collier, <ESC> pour terminer..."

					SelectClamps.SelectClamp()

					If SelectClamps.IsCanceled Then
						Return Autodesk.Revit.UI.Result.Succeeded
					End If

				End If

				Dim StopInfos As Boolean
				' The Result and the ByRef message, passed as a literal, are both discarded. A
				' Failed or no-data outcome leaves StopInfos False, so the loop simply asks for
				' the next clamp. Passing False keeps ParseReference silent when the saved
				' reference cannot be resolved.
				GetInfosClamps(doc, AddinVersion, "", SelectClamps.Clamp, StopInfos, False)

				' StopInfos becomes True only when the user picks the "Stopper les informations"
				' link in ShowInfosClamps.
				If StopInfos = True Then
					Return Autodesk.Revit.UI.Result.Succeeded
				End If

				i = i + 1

			End While

			' The loop exits only through its inner Return statements, because every cancel is
			' caught right after SelectClamp.
			Return Autodesk.Revit.UI.Result.Succeeded
		End Function
#End Region


		''' <summary>
		''' Implementation of the interface IExternalCommandAvailability
		''' </summary>
		Public Function IsCommandAvailable(ByVal applicationData As Autodesk.Revit.UI.UIApplication,
											   ByVal selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable

			'return true if active document is a project, not a family (RFA)
			If applicationData.ActiveUIDocument IsNot Nothing Then
				' Family documents are excluded, and the command is also unavailable when no
				' document is active.
				Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
			End If
			'otherwise return false
			Return False
		End Function


		''' <summary>
		''' Fonction qui retourne toutes les informations relative à un element(collier)
		''' </summary>
		''' <param name="doc"></param>
		''' <param name="AddinVersion">Version du projet</param>
		''' <param name="message"></param>
		''' <param name="eClamp"></param>
		''' <returns></returns>
		Private Function GetInfosClamps(ByVal doc As Autodesk.Revit.DB.Document,
									  ByVal AddinVersion As String,
									  ByRef message As String,
									  ByVal eClamp As FamilyInstance,
									  ByRef StopInfos As Boolean,
									  ByVal ShowReferenceErrorMessage As Boolean) As Autodesk.Revit.UI.Result


			Dim ClampData As CsDataClampsUtils = Nothing
			' The version string and GUID select which stored schema the helper reads for this
			' clamp; the pipe and duct command passes its own GUIDs.
			ClampData = New CsDataClampsUtils(doc, AddinVersion, "2.0", "85779B6F-992E-4212-877A-E596EF5F3FD6", eClamp)

			With ClampData

				' The command fails only when the schema is missing and the helper also reports an
				' error. A missing schema without an error falls through, and AsData then decides
				' what is shown.
				If Not .SchemaExist Then
					If .AsError Then
						message = ClampData.ErrorMessage
						Return Autodesk.Revit.UI.Result.Failed
					End If
				End If

			End With

			ClampData.GetDatasExtention()

			' When no valid data is found, a plain dialog is shown and StopInfos is left
			' untouched. The caller therefore keeps looping.
			If Not ClampData.AsData Then
				Dim infoDialog As New TaskDialog("Informations sur un collier")
				infoDialog.MainIcon = TaskDialogIcon.TaskDialogIconInformation
				infoDialog.MainContent = "Aucune informations valide n'a été trouvé pour ce collier !."
				infoDialog.Show()
				Return Autodesk.Revit.UI.Result.Succeeded
			End If

			' The reference is resolved only to test whether it is still valid. The raw stored
			' string is what gets printed.
			Dim stableRef As Autodesk.Revit.DB.Reference = Me.ParseReference(doc, ClampData.StableRepresentation, ShowReferenceErrorMessage)

			Dim sBuilder As New System.Text.StringBuilder

			With sBuilder
				.AppendLine("Infos DataExtentions :")
				.AppendLine("PipeId : " & ClampData.ElementId.ElementIdToString)
				.AppendLine("Distance depuis StartPoint : " & ClampData.LenghtOfStartElement.FeetToCentimeter(2).ToString & "cm")
				.AppendLine("PositionOfPipe : " & ClampData.PositionOfElement.XyzToString(UnitDisplayType.Centimeter) & "( Unité en cm)")
				.AppendLine("PositionOfFace : " & ClampData.PositionOfFace.XyzToString(UnitDisplayType.Centimeter) & "( Unité en cm)")
				.AppendLine("ReferenceId : " & ClampData.ReferenceId.ElementIdToString)

				If stableRef Is Nothing Then
					.AppendLine("StableRepresentation : N'est pas ou plus valide !.")
				Else
					.AppendLine("StableRepresentation : " & ClampData.StableRepresentation)
				End If

				' Enum.GetName turns the stored value into its member name and GetEnumDescription
				' adds the description. A value with no matching member gives Nothing, so the name
				' part is left blank.
				.AppendLine("ClampType : " & [Enum].GetName(GetType(ClampType), ClampData.ClampType) & " (Description : " & CType(ClampData.ClampType, ClampType).GetEnumDescription & ")")
				.AppendLine("ClampUpdaterOptions : " & [Enum].GetName(GetType(ClampUpdaterOptions), ClampData.ClampUpdaterOptions) & " (Description : " & CType(ClampData.ClampUpdaterOptions, ClampUpdaterOptions).GetEnumDescription & ")")
				GetDependencyIds(doc, sBuilder, ClampData.DependencyIds)

			End With

			'_____________________________________________________________________________________________

			With sBuilder
				.AppendLine("")
				.AppendLine("Infos Colliers :")
				' Both values are read by parameter name with AsDouble, which returns Revit
				' internal feet, and are then converted for display.
				.AppendLine("Diamètre : " & eClamp.LookupParameter("d").AsDouble().FeetToMilimeter(2).ToString & "mm")
				.AppendLine("Longueur de tige : " & eClamp.LookupParameter("L_Fix").AsDouble().FeetToCentimeter(2).ToString & "cm")

			End With

			' The dialog's answer is the only place StopInfos is set on this path.
			StopInfos = Me.ShowInfosClamps(sBuilder)

			Return Autodesk.Revit.UI.Result.Succeeded

		End Function

		''' <summary>
		''' Returns Nothing in three cases: the string is null or empty, parsing returns no
		''' reference, or parsing throws. Each failure shows a dialog only when
		''' ShowReferenceErrorMessage is True.
		''' </summary>
		Private Function ParseReference(ByVal doc As Autodesk.Revit.DB.Document, ByVal StableRepresentation As String, ByVal ShowReferenceErrorMessage As Boolean) As Autodesk.Revit.DB.Reference
			Dim value As Autodesk.Revit.DB.Reference = Nothing

			If Not String.IsNullOrEmpty(StableRepresentation) Then

				Try
					value = Autodesk.Revit.DB.Reference.ParseFromStableRepresentation(doc, StableRepresentation)
					If value Is Nothing Then
						If ShowReferenceErrorMessage Then
							Autodesk.Revit.UI.TaskDialog.Show("ParseReference", "Reference is Null.")
						End If
					End If

				Catch ex As Autodesk.Revit.Exceptions.ArgumentNullException
					If ShowReferenceErrorMessage Then
						Autodesk.Revit.UI.TaskDialog.Show("ParseReference", "Erreur ParseFromStableRepresentation : ArgumentNullException " & vbNewLine & ex.Message)
					End If

				Catch ex As Autodesk.Revit.Exceptions.ArgumentException
					If ShowReferenceErrorMessage Then
						Autodesk.Revit.UI.TaskDialog.Show("ParseReference", "Erreur ParseFromStableRepresentation : ArgumentException " & vbNewLine & ex.Message)
					End If

				Catch ex As Exception
					If ShowReferenceErrorMessage Then
						Autodesk.Revit.UI.TaskDialog.Show("ParseReference", "Erreur ParseFromStableRepresentation : System.Exception " & vbNewLine & ex.Message)
					End If
				End Try

			Else
				If ShowReferenceErrorMessage Then
					Autodesk.Revit.UI.TaskDialog.Show("ParseReference", "La valeur de StableRepresentation est null ou une chaîne vide !.")
				End If
			End If

			Return value
		End Function

		''' <summary>
		''' Returns True only when the second command link is chosen. AllowCancellation False offers
		''' no close or Escape path, so the user must pick one of the two links. The Id is the same
		''' as the one used by the conduit information dialog.
		''' </summary>
		Private Function ShowInfosClamps(sBuilder As System.Text.StringBuilder) As Boolean

			Dim infoDialog As New TaskDialog("Informations des colliers")

			infoDialog.Id = "{2749f665-184e-4767-a30e-25747702189a}"
			infoDialog.MainIcon = TaskDialogIcon.TaskDialogIconInformation
			infoDialog.TitleAutoPrefix = False
			infoDialog.AllowCancellation = False
			infoDialog.MainInstruction = ""
			infoDialog.MainContent = sBuilder.ToString
			infoDialog.FooterText = "Choisissez l'action à exécuter..."
			infoDialog.ExpandedContent = "ExpandedContent : "
			infoDialog.VerificationText = "Appliquer pour tout..."
			infoDialog.AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Informations du collier Suivant")
			infoDialog.AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Stopper les informations")

			infoDialog.DefaultButton = TaskDialogResult.CommandLink1
			Dim Select_Dialog As TaskDialogResult = infoDialog.Show()

			If infoDialog.VerificationText IsNot Nothing AndAlso Not infoDialog.VerificationText = String.Empty Then
				If infoDialog.WasVerificationChecked() Then

				Else

				End If
			End If

			If Select_Dialog = TaskDialogResult.CommandLink2 Then
				Return True
			Else

				Return False
			End If

		End Function


		''' <summary>
		''' Appends a header and one line per dependency, and appends nothing at all for an empty
		''' list. Select Case True runs the first case whose TypeOf test matches, so pipes and ducts
		''' are labelled before the generic FamilyInstance case.
		''' </summary>
		Private Sub GetDependencyIds(ByVal doc As Autodesk.Revit.DB.Document, ByRef sBuilder As System.Text.StringBuilder, ByVal DependencyIds As IList(Of Autodesk.Revit.DB.ElementId))

			If DependencyIds.Count > 0 Then
				sBuilder.AppendLine("Dependency elements :")
				For Each depId As Autodesk.Revit.DB.ElementId In DependencyIds
					Dim depElem As Autodesk.Revit.DB.Element = doc.GetElement(depId)
					Select Case True
						Case TypeOf depElem Is Autodesk.Revit.DB.Plumbing.Pipe
							sBuilder.AppendLine("Pipe : " & depElem.Name)

						Case TypeOf depElem Is Autodesk.Revit.DB.Mechanical.Duct
							sBuilder.AppendLine("Duct : " & depElem.Name)

						Case TypeOf depElem Is Autodesk.Revit.DB.FamilyInstance
							Dim fi As Autodesk.Revit.DB.FamilyInstance = CType(depElem, Autodesk.Revit.DB.FamilyInstance)

							sBuilder.AppendLine("FamilyInstance : " & fi.Symbol.FamilyName & " : " & fi.Symbol.Name)
						Case Else
							sBuilder.AppendLine("Element : " & depElem.GetType().ToString)
					End Select
				Next
			End If
		End Sub
	End Class


End Namespace
