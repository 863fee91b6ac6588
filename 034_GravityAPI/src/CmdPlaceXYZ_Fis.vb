' Revit external command that moves and reorients a picked fitting so it sits on a second plumbing
' element. Execute runs two picks in order: first the fitting to move, then a target pipe,
' fitting, accessory or fixture, whose pick mode comes from GetViewType. From the target it takes
' a destination point and a set of basis vectors, then applies both inside one manual transaction.
' Cancelling either pick returns Cancelled; an error inside the transaction rolls it back and
' returns Failed.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
Imports System

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.NoCommandData)>
Public Class CmdPlaceXYZ_Fis
	Implements IExternalCommand, IExternalCommandAvailability

	Public Function Execute(ByVal CommandData As Autodesk.Revit.UI.ExternalCommandData, ByRef Message As String, ByVal Elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute
		Dim RevitApp As Autodesk.Revit.UI.UIApplication = CommandData.Application
		Dim RevitDoc As Autodesk.Revit.UI.UIDocument = RevitApp.ActiveUIDocument
		Dim RevitApplication As Autodesk.Revit.ApplicationServices.Application = RevitApp.Application
		Dim doc As Autodesk.Revit.DB.Document = RevitDoc.Document
		Dim targetElement As Element
		Dim fi As FamilyInstance = Nothing
		Dim fi2 As FamilyInstance = Nothing
		Dim connectorFisAtachable2 As Connector = Nothing
		Dim lpFixtures As LocationPoint = Nothing
		Dim lp2 As LocationPoint = Nothing
		Dim newPt As XYZ = Nothing

		Dim msg As String = String.Empty
		Dim view As View = RevitDoc.ActiveView
		' targetType only governs the second pick; the first pick always uses ObjectType.Element.
		Dim targetType As ObjectType = Me.GetViewType(view, msg)
		Try

			msg = "Sélectionnez un Raccord (XYZ)..."
			Dim targetbuiltinCat As BuiltInCategory
			Try
				Dim ref1 As Reference = RevitDoc.Selection.PickObject(ObjectType.Element, New FittingSelectionFilter(), msg)
				If ref1 IsNot Nothing Then
					Dim p As XYZ = ref1.GlobalPoint
					p.PointToString(UnitDisplayType.Mixed)

					' The pick filter is relied on to return a FamilyInstance here; any other
					' element type throws and is caught by the outer handler as Failed.
					fi = DirectCast(doc.GetElement(ref1.ElementId), FamilyInstance)
					Dim FittingLevel As ElementId = fi.GetLevelId()
					' The fitting's original position is kept so the final move can be computed as
					' a difference from it.
					lpFixtures = TryCast(fi.Location, LocationPoint)
				Else
					Return Result.Cancelled
				End If
			Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
				Return Result.Cancelled
			End Try

			msg = "Sélectionnez un tuyau, un raccord, un accessoire de canalisation ou un appareil sanitaire (Avec Connecteur)..."
			Try
				Dim ref1 As Reference = RevitDoc.Selection.PickObject(targetType, New FittingAndPipeAndFixturesSelectionFilter(), msg)
				If ref1 IsNot Nothing Then
					Dim p As XYZ = ref1.GlobalPoint
					p.PointToString(UnitDisplayType.Mixed)

					targetElement = doc.GetElement(ref1.ElementId)
					' The category id is read as a BuiltInCategory; a category not handled below
					' leaves newPt as Nothing, so no transaction runs and the command still
					' returns Succeeded.
					targetbuiltinCat = targetElement.Category.Id.Value
					Select Case targetbuiltinCat
						Case BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_PlumbingFixtures
							fi2 = DirectCast(targetElement, FamilyInstance)
							' Attaching a fitting to itself is rejected before any connector
							' lookup.
							If fi.Id.Equals(fi2.Id) Then
								Message = My.Resources.Cls_ElementMustDifferent
								TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
								Return Result.Cancelled
							End If
							' The picked point chooses which of the target's connectors is used,
							' so clicking near a connector matters.
							connectorFisAtachable2 = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(fi2), p)

							If connectorFisAtachable2 Is Nothing Then
								Message = "Cet élément ne contient pas de connecteur !."
								TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
								Return Result.Cancelled
							End If
							Dim FittingLevel2 As ElementId = fi2.GetLevelId()
							lp2 = TryCast(fi2.Location, LocationPoint)
							' For family instances the destination is the target's location point,
							' not the origin of the chosen connector.
							newPt = lp2.Point

						Case BuiltInCategory.OST_PipeCurves
							Dim pipe As Plumbing.Pipe = DirectCast(targetElement, Plumbing.Pipe)
							connectorFisAtachable2 = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetPipeConnectors(pipe), p)
							' For pipes the destination is the chosen connector's origin; this
							' branch has no null check on the connector.
							newPt = connectorFisAtachable2.Origin
							Dim PipeLevel As ElementId
							' A level id of -1 means the pipe has no level, so the start level
							' parameter is read instead.
							If pipe.LevelId.Value = -1 Then
								PipeLevel = pipe.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId()
							Else
								PipeLevel = pipe.LevelId
							End If
					End Select
				Else
					Return Result.Cancelled
				End If
			Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
				Return Result.Cancelled
			End Try

			If Not newPt Is Nothing Then
				Using ts As New Transaction(doc)
					Try
						ts.Start("Place XYZ Fis")
						Dim ttTarget As Transform = Transform.Identity
						Dim trans As Transform = Transform.Identity
						Select Case targetbuiltinCat
							Case BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_PlumbingFixtures
								' The moved fitting takes the target instance's full orientation,
								' with the origin set to the destination point.
								Dim basisX As XYZ = fi2.GetTransform().BasisX
								Dim basisZ As XYZ = fi2.GetTransform().BasisZ
								Dim basisY As XYZ = fi2.GetTransform().BasisY
								trans.BasisX = basisX
								trans.BasisY = basisY
								trans.BasisZ = basisZ
								trans.Origin = newPt
								CsTransformUtils.SetTransform(doc, fi, trans)
							Case BuiltInCategory.OST_PipeCurves
								' For pipes the orientation comes from the chosen connector's
								' coordinate system instead of the element.
								Dim basisXp As XYZ = connectorFisAtachable2.CoordinateSystem.BasisX
								Dim basisZp As XYZ = connectorFisAtachable2.CoordinateSystem.BasisZ
								Dim basisYp As XYZ = connectorFisAtachable2.CoordinateSystem.BasisY
								trans.BasisX = basisXp
								trans.BasisY = basisYp
								trans.BasisZ = basisZp
								trans.Origin = newPt
								CsTransformUtils.SetTransform(doc, fi, trans)
						End Select
						' The move is the destination minus the position captured at the first
						' pick; e.g. from (0,0,0) to (5,2,0) moves the fitting by (5,2,0).
						fi.Location.Move(newPt - lpFixtures.Point)
						ts.Commit()
					Catch ex As Exception
						' Rolling back undoes both the transform change and the move, so a
						' half-placed fitting never stays in the model.
						ts.RollBack()
						TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
						Return Result.Failed
					End Try
				End Using
			End If
			Return Result.Succeeded
		Catch ex As Exception
			' The full exception text is handed back through Message for Revit to report.
			Message = ex.ToString()
			Return Result.Failed
		End Try
	End Function

	Public Function IsCommandAvailable(ByVal applicationData As Autodesk.Revit.UI.UIApplication, ByVal selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable

		' The command is enabled only when a document is open and it is a project, not a family.
		Return Not applicationData.ActiveUIDocument Is Nothing AndAlso Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
	End Function

	''' <summary>
	''' Plan, ceiling and 3D views pick whole elements; elevations and sections pick a point on the
	''' element, which gives a usable GlobalPoint there.
	''' </summary>
	Private Function GetViewType(ByVal view As View, ByRef PickObjectMessage As String) As Autodesk.Revit.UI.Selection.ObjectType
		Dim objectType As ObjectType = ObjectType.Nothing
		Select Case view.ViewType
			Case ViewType.FloorPlan, ViewType.CeilingPlan, ViewType.ThreeD
				objectType = ObjectType.Element
				PickObjectMessage = "Sélectionnez l'élément cible (Raccord, Tuyau ou Element sanitaire) en cliquant près d'un connecteur..."
			Case ViewType.Elevation, ViewType.Section
				objectType = ObjectType.PointOnElement
				PickObjectMessage = "Sélectionnez sur l'élément cible (Raccord, Tuyau ou Element sanitaire) un point près d'un connecteur..."
			' Unlisted view types return ObjectType.Nothing and keep the caller's message.
		End Select
		Return objectType
	End Function

End Class
