' Runs a Revit command that lets the user pick pipes or circular ducts one after another and shows
' a dialog for each one. The dialog combines the schema data stored for the element with its
' diameter and length. Execute loops on one CsSelectionPipeOrDuctUtils instance and dispatches on
' its SelectionType to GetInfosPipe or GetInfosDuct. Each of these builds its text through
' CsDataPipesUtils or CsDataDuctsUtils, GetDependencyIds and GetClamps, then calls
' ShowInfosConduits, whose answer comes back as StopInfos and can end the loop. Option Compare
' Text makes string comparisons in this file case-insensitive.
Option Compare Text

Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.ApplicationServices.Application
Imports Gravity.API.DataExtention
Imports Gravity.API.Common
Imports System.Text

Namespace Gravity.API.ModularSupportSystem

	''' <summary>
	''' TransactionMode.Manual leaves transactions to the command; this command only reads the model
	''' and opens none.
	''' </summary>
	<TransactionAttribute(TransactionMode.Manual)>
	<RegenerationAttribute(RegenerationOption.Manual)>
	<JournalingAttribute(JournalingMode.NoCommandData)>
	Public Class CmdInfosConduits
		Implements IExternalCommand, Autodesk.Revit.UI.IExternalCommandAvailability

#Region "Implementation d'IExternalCommand"
		''' <summary>
		''' Implementation of the IExternalCommand Interface
		''' </summary>
		Public Function Execute(commandData As Autodesk.Revit.UI.ExternalCommandData, ByRef message As String, elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute


			Dim InfosPipeTitle As String = String.Empty
			Dim InfosDuctTitle As String = String.Empty

			Dim uiApp As Autodesk.Revit.UI.UIApplication = commandData.Application
			Dim uiDoc As Autodesk.Revit.UI.UIDocument = uiApp.ActiveUIDocument
			Dim revitApp As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
			Dim doc As Autodesk.Revit.DB.Document = uiDoc.Document
			Dim AddinVersion As String = revitApp.VersionNumber

			'_______________________________________________________________
			'On tente de récupérer un conduit dans la sélection.
			Dim SelectPipes As New CsSelectionPipeOrDuctUtils(uiDoc, "Sélectionnez un Tuyau ou une Gaine circulaire...")
			' i counts completed passes. A cancel on the first pick returns Cancelled, and a
			' cancel on any later pick returns Succeeded.
			Dim i As Integer
			'On entre dans la boucle de sélection

			While SelectPipes.IsCanceled = False

				If i = 0 Then

					SelectPipes.SelectPipeOrDuct()

					If SelectPipes.IsCanceled Then
						Return Autodesk.Revit.UI.Result.Cancelled
					End If
				Else
					' From the second pass on, the prompt tells the user that ESC ends the
					' session.
					SelectPipes.SelectionMessage = "Sélectionnez un Tuyau ou une Gaine circulaire, <ESC> pour terminer..."

					SelectPipes.SelectPipeOrDuct()

					If SelectPipes.IsCanceled Then
						Return Autodesk.Revit.UI.Result.Succeeded
					End If
				End If

				Dim StopInfos As Boolean
				' The selection helper records which kind of element was picked, and the matching
				' element property is handed on. The None case returns Cancelled even after
				' earlier elements were reported.
				Select Case SelectPipes.SelectionType
					Case SelectedConduitType.Pipe
						' The title text lands in the ByRef message parameter, and the returned
						' Result is discarded. A failure therefore just leads to the next pick.
						GetInfosPipe(doc, AddinVersion, SelectPipes, SelectPipes.PipeElement, "Infos Pipes", StopInfos)
						If StopInfos = True Then
							Return Autodesk.Revit.UI.Result.Succeeded
						End If

					Case SelectedConduitType.Duct
						GetInfosDuct(doc, AddinVersion, SelectPipes, SelectPipes.DuctElement, "Infos Ducts", StopInfos)
						If StopInfos = True Then
							Return Autodesk.Revit.UI.Result.Succeeded
						End If

					Case SelectedConduitType.None
						Return Autodesk.Revit.UI.Result.Cancelled

				End Select
				i = i + 1

			End While

			Return Autodesk.Revit.UI.Result.Succeeded

		End Function
#End Region

		Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable

			'return true if active document is a project, not a family (RFA)
			If applicationData.ActiveUIDocument IsNot Nothing Then
				Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
			End If
			'otherwise return false
			Return False
		End Function

		''' <summary>
		''' Fonction qui retourne toutes les informations relative à un tuyau
		''' </summary>
		''' <param name="doc"></param>
		''' <param name="AddinVersion">Version du projet</param>
		''' <param name="SelectedPipeOrDuct">Conduit sélectionné</param>
		''' <param name="message"></param>
		''' <param name="ePipe">Pipe sélectionné</param>
		''' <returns></returns>
		Private Function GetInfosPipe(ByVal doc As Autodesk.Revit.DB.Document,
									 ByVal AddinVersion As String,
									 ByVal SelectedPipeOrDuct As CsSelectionPipeOrDuctUtils,
									  ByVal ePipe As Autodesk.Revit.DB.Plumbing.Pipe,
									  ByRef message As String,
									  ByRef StopInfos As Boolean) As Autodesk.Revit.UI.Result


			Dim PipeData As CsDataPipesUtils = Nothing
			' The version string and GUID pick the stored pipe schema; clamps and ducts use
			' different GUIDs.
			PipeData = New CsDataPipesUtils(doc, AddinVersion, "2.0", "3768B191-8490-4ED0-BB6E-175DC6E4E68E", ePipe)

			With PipeData

				' The method returns Failed only when the schema is missing and the helper flags
				' an error. Otherwise it goes on to read the data.
				If Not .SchemaExist Then
					If .AsError Then
						message = PipeData.ErrorMessage
						Return Autodesk.Revit.UI.Result.Failed
					End If
				End If

			End With

			Dim sBuilder As New System.Text.StringBuilder

			With sBuilder

				' GetDatasExtention must run before AsData is tested, because AsData reflects what
				' that call loaded.
				PipeData.GetDatasExtention()
				.AppendLine("DataExtentions Infos :")
				' Unlike the clamp command, a pipe without stored data still gets a dialog. The
				' dialog shows "Aucune Data" followed by the geometric section.
				If PipeData.AsData Then

					.AppendLine("ElementId : " & PipeData.PipeId.IntegerValue.ToString)
					.AppendLine("DependencyIds Count : " & PipeData.DependencyIds.Count.ToString)
					GetDependencyIds(doc, sBuilder, PipeData.DependencyIds)
					.AppendLine("ClampIds Count : " & PipeData.ClampIds.Count.ToString & " Collier(s)")
					Me.GetClamps(doc, PipeData.ClampIds, sBuilder)
					.AppendLine("PipeType : " & [Enum].GetName(GetType(PipeType), PipeData.PipeType) & " (Description : " & CType(PipeData.PipeType, PipeType).GetEnumDescription & ")")
					.AppendLine("PipeUpdaterOptions : " & [Enum].GetName(GetType(PipeUpdaterOptions), PipeData.PipeUpdaterOptions) & " (Description : " & CType(PipeData.PipeUpdaterOptions, PipeUpdaterOptions).GetEnumDescription & ")")
					.AppendLine("StartPoint : " & PipeData.PipeStartPoint.XyzToString(UnitDisplayType.Centimeter) & "( Unité en cm)")
					.AppendLine("EndPoint : " & PipeData.PipeEndPoint.XyzToString(UnitDisplayType.Centimeter) & "( Unité en cm)")

					' Math.Round to two decimals uses banker's rounding by default, so a stored
					' 123.456 shows as 123.46.
					.AppendLine(String.Format("Longueur : {0}cm", Math.Round(PipeData.PipeLength, 2)))
				Else
					.AppendLine("Aucune Data")
				End If

				.AppendLine("")

				.AppendLine("Pipe Infos :")
				' Diameter and length come from the selection helper's live element rather than
				' from the stored data. The two sections can therefore differ if the element
				' changed after the data was saved.
				.AppendLine(String.Format("Diamètre : {0}mm", Math.Round(SelectedPipeOrDuct.DiameterInmm, 2)))
				' ApproximateLength is in Revit internal feet and is converted to centimetres for
				' display.
				.AppendLine("Longueur : " & SelectedPipeOrDuct.Curve.ApproximateLength.FeetToCentimeter(4).ToString & "cm")

			End With

			StopInfos = Me.ShowInfosConduits(sBuilder)

			Return Autodesk.Revit.UI.Result.Succeeded

		End Function

		'_____________________________________________________________________________________________
		''' <summary>
		''' Fonction qui retourne toutes les informations relative à une gaine circulaire
		''' </summary>
		''' <param name="doc"></param>
		''' <param name="AddinVersion">Version du projet</param>
		''' <param name="SelectedPipeOrDuct">Conduit sélectionné</param>
		''' <param name="message"></param>
		''' <param name="eDuct"></param>
		''' <returns></returns>
		Private Function GetInfosDuct(ByVal doc As Autodesk.Revit.DB.Document,
										   ByVal AddinVersion As String,
										   ByVal SelectedPipeOrDuct As CsSelectionPipeOrDuctUtils,
										   ByVal eDuct As Autodesk.Revit.DB.Mechanical.Duct,
										   ByRef message As String,
										   ByRef StopInfos As Boolean) As Autodesk.Revit.UI.Result


			Dim DuctData As CsDataDuctsUtils = Nothing
			DuctData = New CsDataDuctsUtils(doc, AddinVersion, "2.0", "B9B82BF7-569E-4B6E-B436-0B54EA871BDB", eDuct)

			With DuctData

				If Not .SchemaExist Then
					If .AsError Then
						message = DuctData.ErrorMessage
						Return Autodesk.Revit.UI.Result.Failed
					End If
				End If

			End With


			Dim sBuilder As New System.Text.StringBuilder
			With sBuilder
				' As for pipes, the data is loaded first and the no-data case still falls through
				' to the live geometry section.
				DuctData.GetDatasExtention()
				.AppendLine("DataExtentions Infos :")
				If DuctData.AsData Then
					.AppendLine("ElementId : " & DuctData.DuctId.IntegerValue.ToString)
					.AppendLine("DependencyIds Count : " & DuctData.DependencyIds.Count.ToString)
					GetDependencyIds(doc, sBuilder, DuctData.DependencyIds)
					.AppendLine("ClampIds Count : " & DuctData.ClampIds.Count.ToString & " Collier(s)")
					Me.GetClamps(doc, DuctData.ClampIds, sBuilder)
					.AppendLine("DuctType : " & [Enum].GetName(GetType(DuctType), DuctData.DuctType) & " Description : " & CType(DuctData.DuctType, DuctType).GetEnumDescription)
					.AppendLine("DuctUpdaterOptions : " & [Enum].GetName(GetType(ClampUpdaterOptions), DuctData.DuctUpdaterOptions) & " Description : " & CType(DuctData.DuctUpdaterOptions, ClampUpdaterOptions).GetEnumDescription)
					.AppendLine("StartPoint : " & DuctData.DuctStartPoint.XyzToString(UnitDisplayType.Centimeter) & "( Unité en cm)")
					.AppendLine("EndPoint : " & DuctData.DuctEndPoint.XyzToString(UnitDisplayType.Centimeter) & "( Unité en cm)")

					.AppendLine(String.Format("Longueur : {0}cm", Math.Round(DuctData.DuctLength, 2)))
				Else
					.AppendLine("Aucune Data")
				End If

				.AppendLine("")
				.AppendLine("Duct Infos :")
				.AppendLine(String.Format("Diamètre : {0}mm", Math.Round(SelectedPipeOrDuct.DiameterInmm, 2)))
				' This call uses FeetToCentimeter's default argument, while the pipe version
				' passes 4.
				.AppendLine("Longueur : " & SelectedPipeOrDuct.Curve.ApproximateLength.FeetToCentimeter().ToString & "cm")

			End With

			StopInfos = Me.ShowInfosConduits(sBuilder)

			Return Autodesk.Revit.UI.Result.Succeeded

		End Function


		''' <summary>
		''' Puts the whole report in MainInstruction and returns True only when the second command
		''' link is chosen. AllowCancellation False forces a choice between the two links, and the
		''' Id matches the clamp dialog.
		''' </summary>
		Public Function ShowInfosConduits(sBuilder As System.Text.StringBuilder) As Boolean

			Dim infoDialog As New TaskDialog("Informations des conduits")

			infoDialog.Id = "{2749f665-184e-4767-a30e-25747702189a}"
			infoDialog.MainIcon = TaskDialogIcon.TaskDialogIconInformation
			infoDialog.TitleAutoPrefix = False
			infoDialog.AllowCancellation = False
			infoDialog.MainInstruction = sBuilder.ToString
			infoDialog.MainContent = "MainContent"
			infoDialog.FooterText = "Choisissez l'action à exécuter..."
			infoDialog.ExpandedContent = "ExpandedContent : "
			infoDialog.VerificationText = "Appliquer pour tout..."
			infoDialog.AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Informations du conduit Suivant")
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
		''' Writes one indented line per clamp id and skips ids whose Value is -1, the value of
		''' ElementId.InvalidElementId. Each remaining element is cast to FamilyInstance to read its
		''' family and instance names.
		''' </summary>
		Private Sub GetClamps(ByVal doc As Autodesk.Revit.DB.Document, ClampIds As IList(Of Autodesk.Revit.DB.ElementId), ByRef sBuilder As System.Text.StringBuilder)

			If ClampIds.Count > 0 Then

				For Each ClampId As Autodesk.Revit.DB.ElementId In ClampIds
					If ClampId.Value <> -1 Then
						Dim FamInstance As FamilyInstance = CType(doc.GetElement(ClampId), FamilyInstance)
						sBuilder.AppendLine(vbTab & " - " & "Nom : " & FamInstance.Symbol.FamilyName & " : " & FamInstance.Name)
					End If
				Next
			End If
		End Sub

		''' <summary>
		''' Retourne les dépendances des données pour les Pipes et les Ducts
		''' </summary>
		Private Sub GetDependencyIds(ByVal doc As Autodesk.Revit.DB.Document, ByRef sBuilder As System.Text.StringBuilder, DependencyIds As IList(Of Autodesk.Revit.DB.ElementId))

			' Appends nothing for an empty list; otherwise it writes a header and one labelled
			' line per dependency. The first matching TypeOf case wins, and anything that is not a
			' pipe, duct or family instance is shown by its .NET type name.
			If DependencyIds.Count > 0 Then
				sBuilder.AppendLine("Dependency elements :")
				For Each DependencyId As Autodesk.Revit.DB.ElementId In DependencyIds
					Dim DependencyElement As Autodesk.Revit.DB.Element = doc.GetElement(DependencyId)
					Select Case True
						Case TypeOf DependencyElement Is Autodesk.Revit.DB.Plumbing.Pipe
							sBuilder.AppendLine("Pipe :" & DependencyElement.Name)

						Case TypeOf DependencyElement Is Autodesk.Revit.DB.Mechanical.Duct
							sBuilder.AppendLine("Duct :" & DependencyElement.Name)

						Case TypeOf DependencyElement Is FamilyInstance

							Dim fi As Autodesk.Revit.DB.FamilyInstance = CType(DependencyElement, Autodesk.Revit.DB.FamilyInstance)
							' Unlike the clamp command, which prints the family name, this line
							' prints the instance name followed by the type name.
							sBuilder.AppendLine("FamilyInstance :" & fi.Name & " : " & fi.Symbol.Name)

						Case Else
							sBuilder.AppendLine("Element : " & DependencyElement.GetType().ToString)
					End Select
				Next
			End If
		End Sub

	End Class

End Namespace
