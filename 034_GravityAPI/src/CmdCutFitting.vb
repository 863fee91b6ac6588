' Changes the length of one cuttable branch of a pipe fitting and then rejoins the fitting to its
' neighbour. The user picks the fitting, and the connector found from that pick is handed to
' CsCutFitting, which supplies the current length, the maximum length and the parameter index. A
' WPF dialog owned by Revit's main window collects the new length. Three transactions inside one
' TransactionGroup then disconnect the connector, write the new length and move and reconnect the
' parts. The group is assimilated into one undo step, and a failure in any step rolls back the
' whole group.
Imports System.Windows.Interop
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.Exceptions
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.ApplicationServices
Imports Gravity.API.Common
Imports Gravity.API.Parameter.Tools

''' <summary>
''' Manual transaction mode is required because Execute opens its own TransactionGroup and
''' transactions.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdCutFitting
	Implements IExternalCommand, IExternalCommandAvailability

	Const BipDiameter As BuiltInParameter = -1140225
	''' <summary>
	''' Tolerance in Revit internal length units, used only by IsXYAligned.
	''' </summary>
	Private Const _eps As Double = 0.000001

	Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute
		Dim uiApp As UIApplication = CommandData.Application
		Dim uidoc As Autodesk.Revit.UI.UIDocument = uiApp.ActiveUIDocument
		Dim app As Application = uiApp.Application
		Dim doc As Document = uidoc.Document
		Dim ElementRef As Reference
		Dim elementToCut As Element = Nothing
		Dim FIToCut As FamilyInstance = Nothing
		Dim Connector1 As Connector = Nothing
		Dim mepCon As SelectNearConnector = New SelectNearConnector(uidoc)
		Dim newSize As Double = 0
		Dim taskd As TaskDialog = New TaskDialog("Coupe un raccord")

		Try
			'On demande de sélectionner le raccord à couper
			Try
				' The filter limits what can be picked, and the returned reference is passed to
				' SelNearConnector to choose Connector1. Pressing Escape raises
				' OperationCanceledException, which is caught below as a cancel.
				ElementRef = uidoc.Selection.PickObject(Autodesk.Revit.UI.Selection.ObjectType.Element, New FittingCanBeCutSelectionFilter(), "Sélectionnez le raccord de canalisation compatible en cliquant près d'un connecteur....")
				If Not ElementRef Is Nothing Then
					elementToCut = doc.GetElement(ElementRef.ElementId)
					' This is an implicit narrowing from Element to FamilyInstance. Any exception
					' it raises reaches the outer Catch, which returns Failed.
					FIToCut = elementToCut
					Dim facefittingtocut = FIToCut.Location
					Dim canCut As Boolean = Me.IsCompatible(elementToCut)
					Connector1 = mepCon.SelNearConnector(ElementRef)
					If Connector1 Is Nothing Then Return Result.Cancelled
				Else
					Return Result.Cancelled
				End If

			Catch ex As OperationCanceledException
				Return Result.Cancelled
			End Try


			'CsCutFitting
			Dim cutF As CsCutFitting = New CsCutFitting(doc, elementToCut, FIToCut, Connector1)
			' Both 0 and -1 refuse the cut; any other value lets the command continue.
			If cutF.X1_CanbeCut = 0 Or cutF.X1_CanbeCut = -1 Then
				InfoMsg("La branche de ce raccord n'est pas compatible avec cette function !." & vbCrLf & "L'action va être annulé !.", "Coupe un raccords", "Cause :" & vbCrLf & "La branche de ce raccord ne peux pas être coupé" & vbCrLf & "Le raccord n'est pas compatible (mettre à jour les raccords)")
				Return Result.Cancelled
			End If

			'Show the WPF windows to enter the new size value
			Dim wCutF As WPF.CutFitting = New WPF.CutFitting

			' Making Revit's main window the owner keeps the modal dialog tied to Revit.
			Dim helper As WindowInteropHelper = New WindowInteropHelper(wCutF)
			helper.Owner = uiApp.MainWindowHandle

			With wCutF
				With .ObjProperties
					.Status = "..."
					.MinCut = 0.0R
					.MaxCut = cutF.K1_max
					.ActualCut = cutF.K1_effective
					.NewCut = .ActualCut
					' The new value must stay within 0 to K1_max inclusive and cannot be left
					' empty.
					.ValueContraint.MinInclusive = 0
					.ValueContraint.MaxInclusive = .MaxCut
					.ValueContraint.Nullable = False
				End With
				.ShowDialog()
			End With

			'Une fois le résultat de la form s'il y a eu une erreur ou le bouton fermer ou annuler
			If wCutF.DialogResult.HasValue Then
				If wCutF.DialogResult.Value Then
					' An unchanged value cancels without touching the model; for example, 25 in
					' and 25 out.
					If wCutF.ObjProperties.ActualCut = wCutF.ObjProperties.NewCut Then
						Return Result.Cancelled
					Else
						newSize = wCutF.ObjProperties.NewCut
					End If
				Else
					Return Result.Cancelled
				End If
			Else
				Return Result.Cancelled
			End If


			' Each Catch below rolls back this group, which also undoes any transaction that
			' already committed. For example, a failure in t3 also reverses the disconnect done in
			' t1.
			Using tran As TransactionGroup = New TransactionGroup(doc)
				tran.Start("Coupe le raccord")

				'On supprimes les connections mécaniques
				' -------------------------
				Using t1 As Transaction = New Transaction(doc)
					t1.Start("Déconnecte 2 éléments")
					Try
						Dim cn As Connector
						' Only the connector currently joined to Connector1 is detached. If
						' nothing is joined, t1 commits with no change.
						cn = CsConnectorUtils.GetIsConnectedAt(Connector1)
						If Not cn Is Nothing Then Connector1.DisconnectFrom(cn)
						t1.Commit()
					Catch ex As Exception
						tran.RollBack()
						TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
						Return Result.Failed
					End Try
				End Using


				' Applique de nouveaux paramètres
				' -------------------------
				Using t2 As Transaction = New Transaction(doc)
					t2.Start("Coupe le 1er raccord")
					Try

						'Se present de la L1_EffcCut
						Dim Label1 As String = "K" + cutF.X1_IndexXc.ToString
						If ParameterUtils.ExistParameter(elementToCut, Label1) Then
							ParameterUtils.SetParaDbl(elementToCut, Label1, newSize, UnitTypeId.Millimeters)
						End If

						t2.Commit()
					Catch ex As Exception
						tran.RollBack()
						TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
						Return Result.Failed
					End Try
				End Using


				' Se reconnecte en 2 points
				' -------------------------
				Using t3 As Transaction = New Transaction(doc)
					t3.Start("Reconnect")
					Try
						Dim moved As Boolean

						' This uses the connection state that cutF recorded before t1 disconnected
						' anything.
						If cutF.Con1_IsConnected Then
							' Once the length has changed, Connector1 lies at distance dist from
							' Con2. A distance of 0 leaves moved False, so no reconnect is
							' attempted.
							Dim dist As Double = Connector1.Origin.DistanceTo(cutF.Con2.Origin)
							If dist > 0 Then
								If Not cutF.Element2 Is Nothing Then
									' A neighbouring fitting, or any other category, causes
									' Element1 to be moved onto Con2, while a pipe is moved back
									' onto Connector1 instead. For example, with Connector1 at
									' (1,0,0) and Con2 at (1.1,0,0), Element1 moves by (0.1,0,0).
									Select Case cutF.Element2.Category.Id.Value
										Case BuiltInCategory.OST_PipeFitting
											moved = cutF.Element1.Location.Move(cutF.Con2.Origin - Connector1.Origin) 'on déplace l'objet 1 sur le Connectors2
										Case BuiltInCategory.OST_PipeCurves
											moved = cutF.Element2.Location.Move(Connector1.Origin - cutF.Con2.Origin) 'on déplace l'objet 2(Canalisation) sur le Connecteur1
										Case Else
											moved = cutF.Element1.Location.Move(cutF.Con2.Origin - Connector1.Origin) 'on déplace le raccord sur le Connectors2
									End Select
								End If
							End If

							' moved keeps its default of False when no move happened or when Move
							' returned False.
							If moved Then
								'Se connect, uniquement si les 2 connecteurs sont à la même position, sinon "amenity dup connector"
								If CsConnectorUtils.IsSameOrigin(Connector1, cutF.Con2) Then
									Connector1.ConnectTo(cutF.Con2)
								End If
							End If
						End If


						t3.Commit()
					Catch ex As Exception
						tran.RollBack()
						TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
						Return Result.Failed
					End Try
				End Using

				' Assimilate merges t1, t2 and t3 into a single undo entry named "Coupe le
				' raccord".
				tran.Assimilate()

				Return Result.Succeeded
			End Using

		Catch ex As Exception
			' Any exception not handled above ends the command as Failed, with no dialog and no
			' Message set.
			Return Result.Failed
		End Try

	End Function


	''' <summary>
	''' The command is enabled only when a document is active and it is not a family document.
	''' </summary>
	Public Function IsCommandAvailable(applicationData As Autodesk.Revit.UI.UIApplication, selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable
		Dim uidoc As Autodesk.Revit.UI.UIDocument = applicationData.ActiveUIDocument
		If Not uidoc Is Nothing Then
			Return Not uidoc.Document.IsFamilyDocument
		Else
			Return False
		End If
	End Function


	''' <summary>
	''' Returns True when the two Z axes are parallel, or when the X and Y tests both pass. The
	''' result is False only when both checks fail.
	''' </summary>
	Private Function IsXYAligned(ByVal Cn1 As Connector, ByVal Cn2 As Connector) As Boolean
		Dim retour As Boolean

		'le plan des 2 connecteurs doit être paralèle, avec distance	 de 0		
		If CsGeometrieUtils.IsParallel(Cn1.CoordinateSystem.BasisZ, Cn2.CoordinateSystem.BasisZ) Then retour = True

		'le plan doit être aligné sur XY
		If Math.Abs(Cn1.CoordinateSystem.Origin.X) - Math.Abs(Cn2.CoordinateSystem.Origin.X) < _eps _
			And Math.Abs(Cn1.CoordinateSystem.Origin.Y) - Math.Abs(Cn2.CoordinateSystem.Origin.Y) < _eps Then retour = True


		Return retour
	End Function


	''' <summary>
	''' Both instances must have point locations, since the Point of a Nothing result from TryCast
	''' would throw. The distance is measured in feet and then converted with FeetToUnit using
	''' Millimeters and 2.
	''' </summary>
	Private Function GetDistanceFittings(ByVal Fis_1 As FamilyInstance, ByVal Fis_2 As FamilyInstance) As Double

		'Calcul de position des 2 FamilyInstance
		Dim LP1 As LocationPoint = TryCast(Fis_1.Location, LocationPoint)
		Dim LP1Vxyz As String = LP1.Point.XyzToString(UnitDisplayType.Meters)
		Dim LP2 As LocationPoint = TryCast(Fis_2.Location, LocationPoint)
		Dim LP2Vxyz As String = LP2.Point.XyzToString(UnitDisplayType.Meters)

		Return LP1.Point.DistanceTo(LP2.Point).FeetToUnit(UnitDisplayType.Millimeters, 2)

	End Function


	''' <summary>
	''' Only the "X1_CanBeCut" parameter is checked, because idx is fixed at 1.
	''' </summary>
	Private Function IsCompatible(Elem As Element) As Boolean
		Dim idx As Integer = 1
		Dim retour As Boolean
		retour = ParameterUtils.ExistParameter(Elem, "X" & idx.ToString & "_CanBeCut")
		Return retour
	End Function


	''' <summary>
	''' Shows caption as the dialog title, msg as the main instruction and content beneath it.
	''' </summary>
	Private Sub InfoMsg(msg As String, caption As String, content As String)
		Dim taskd As TaskDialog = New TaskDialog(caption)

		taskd.MainInstruction = msg
		taskd.MainContent = content
		taskd.Show()
	End Sub


End Class
