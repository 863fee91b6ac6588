' Joins two user-picked pipes with a rolling offset: a tee fitting is set on the first pipe, an
' elbow on the second, and pipes or direct connections close the gap between them. Execute checks
' the picks and finds the tee and elbow types in the first pipe's routing preferences.
' CsPipeRollingsCreator works out the geometry points (p0, p1, q0, q1, p00, p01 and others).
' Inside one transaction, Execute then places, sizes and orients each fitting, trims both pipes
' onto them, checks the available space and restores or bridges the connections. The helper
' functions set fitting angles and diameters, read fitting length parameters and turn the tee
' until a connector faces the required direction. Option Compare Text makes the string comparisons
' here case-insensitive, including the Select Case on fitting names and the system name match.
Option Compare Text

#Region "Imports"

Imports Autodesk.Revit
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.Attributes

Imports ARDB = Autodesk.Revit.DB
Imports ARUI = Autodesk.Revit.UI

Imports Gravity.API.Common
Imports Gravity.API.RoutingPreference.Tools


Imports WinForms = System.Windows.Forms

#End Region

''' <summary>
''' Manual mode means Revit does not open a transaction for the command, so Execute opens and
''' commits its own.
''' </summary>
<Autodesk.Revit.Attributes.Transaction(Autodesk.Revit.Attributes.TransactionMode.Manual)>
Public Class CmdRollingPipe_Tee
	Implements ARUI.IExternalCommand, IExternalCommandAvailability


#Region "Prompt"
	Private Const _prompt As String = ""
#End Region

	''' <summary>
	''' Returns Cancelled when the user presses Esc or picks a non-pipe element. Returns Failed with
	''' message set when a check fails, and Revit then shows that message. Nothing is written to the
	''' model until the transaction near the end starts.
	''' </summary>
	Public Function Execute(commandData As ARUI.ExternalCommandData, ByRef message As String, elements As ARDB.ElementSet) As ARUI.Result Implements ARUI.IExternalCommand.Execute

#Region "Declaration"

		Dim App As ARUI.UIApplication = commandData.Application
		Dim uidoc As ARUI.UIDocument = App.ActiveUIDocument
		Dim adocApp As Autodesk.Revit.ApplicationServices.Application = App.Application
		Dim adoc As ARDB.Document = uidoc.Document
		Dim hwnd As IntPtr = App.MainWindowHandle

		Dim PipeFrom As ARDB.Plumbing.Pipe
		Dim PipeTo As ARDB.Plumbing.Pipe

		Dim PipeFrom_E As ARDB.Element
		Dim PipeTo_E As ARDB.Element

		Dim r As Reference
		Dim rto As Reference

		Dim ErrorMessage As String = String.Empty
		Dim ok As Boolean

#End Region

		' Used only in the fallback space check as a multiplier of the two diameters: with both
		' diameters at 10 cm, the required space is 1.5 × 20 = 30 cm.
		Dim PipeFrom_Dn As Double = 1.5
		' Passed through GetStartAngle, so a tee that has an Angle parameter gets 45; a tee
		' without one gets 90 instead.
		Dim RollingAngleFromInDegree As Double = 45
		Dim RollingAngleToInDegree As Double = 0

#Region "Selectionner le premier tuyau"
		Try
			' Esc throws OperationCanceledException, which the Catch below turns into Cancelled
			' without a message.
			r = uidoc.Selection.PickObject(ARUI.Selection.ObjectType.Element, New PipeSelectionFilter, "Sélectionnez le premier tuyau...")

			If r Is Nothing Then Return Result.Cancelled

			Dim pt = r.GlobalPoint
			Dim _pt = CsGeometrieUtils.PointToString(pt, UnitDisplayType.Millimeter)

			PipeFrom_E = adoc.GetElement(r.ElementId)

			' The category check makes sure the element really is a pipe curve before it is
			' assigned to the Pipe variable.
			If PipeFrom_E.Category.Id.Value <> CLng(BuiltInCategory.OST_PipeCurves) Then Return Result.Cancelled

			PipeFrom = PipeFrom_E
		Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
			Return Result.Cancelled
		End Try

		' This system type id is given to every pipe the command creates later, so new segments
		' join the same system type as the first pipe.
		Dim PipeFrom_SystemTypeId As ElementId =
		PipeFrom.MEPSystem.GetTypeId
		Dim PipeFrom_SystemId As ElementId =
		PipeFrom.MEPSystem.Id
		Dim PipeFrom_SystemType As String = GetSystemPipe(uidoc, PipeFrom_SystemId)
		Dim PipeFrom_SystemType2 As String = GetSystemPipe(uidoc, PipeFrom_SystemTypeId)

		Dim MyPipeFrom_SystemTypeId As ElementId = GetNamedSystemPipe(uidoc, PipeFrom.MEPSystem.Name)
#End Region

#Region "Selectionner le second tuyau"
		Try
			rto = uidoc.Selection.PickObject(ARUI.Selection.ObjectType.Element, New PipeSelectionFilter, "Sélectionnez le second tuyau...")

			If rto Is Nothing Then Return Result.Cancelled

			Dim ptto = rto.GlobalPoint
			Dim _ptto = CsGeometrieUtils.PointToString(ptto, UnitDisplayType.Millimeter)

			PipeTo_E = adoc.GetElement(rto.ElementId)

			If PipeTo_E.Category.Id.Value <> CLng(BuiltInCategory.OST_PipeCurves) Then Return Result.Cancelled

			PipeTo = PipeTo_E

			' Picking the same pipe twice gives no geometry to offset, so the command fails with
			' an explanation.
			If PipeFrom.Id.IntegerValue = PipeTo.Id.IntegerValue Then

				message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 1 té 45°..." + vbCrLf + "Le second tuyau ne doit pas être le même que le premier !..."

				Return Result.Failed
			End If
		Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
			Return Result.Cancelled
		End Try

#End Region


		Dim sDocumentType As String = String.Empty


#Region "Initialiser le Té"
		Dim TeeSymbol As ARDB.FamilySymbol = Nothing


		' Only whether this list is empty matters here: an empty list means the pipe type's
		' routing preferences have no junction rule usable as both main and branch.
		Dim Lt1 = PipePreferencesUtils.GetPipeTeeInGroupType(adoc, PipeFrom.PipeType, RoutingPreferenceRuleGroupType.Junctions, CanBeUsedFor.IsMain_IsBranch)

		If Lt1.Count > 0 Then
			Dim k = Lt1.Item(0).Key

		Else
			message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 1 té 45°..." + vbCrLf + "Ne trouve pas de Té approprié pour ce type de tuyau..." + vbCrLf + "Charger dans ce document un Té approprié pour ce type de tuyau, et placez le dans les préférences de routage ..."
			Return Result.Failed
		End If
		' Even when matching rules exist, a concrete tee symbol must also be found, so both checks
		' must pass.
		TeeSymbol = PipePreferencesUtils.GetPipeFirstTee(adoc, PipeFrom)

		If TeeSymbol Is Nothing Then

			message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 1 té 45°..." + vbCrLf + "Ne trouve pas de Té pour ce type de tuyau..." + vbCrLf + "Charger dans ce document un té approprié pour ce type de tuyau, et placez le dans les préférences de routage !."
			Return Result.Failed
		End If

#End Region


#Region "Initialiser le Coude"
		Dim ElbowSymbol As ARDB.FamilySymbol = Nothing


		' Same two-stage check as for the tee, this time on the elbow rules of the routing
		' preferences.
		Dim Le1 = PipePreferencesUtils.GetPipeElbowsInGroupType(adoc, PipeFrom.PipeType, RoutingPreferenceRuleGroupType.Elbows, CanBeUsedFor.IsMain_IsBranch)


		If Le1.Count > 0 Then
			Dim k = Le1.Item(0).Key

		Else
			message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 1 té 45°..." + vbCrLf + "Ne trouve pas de coude approprié pour ce type de tuyau..." + vbCrLf + "Charger dans ce document un coude approprié pour ce type de tuyau, et placez le dans les préférences de routage ..."
			Return Result.Failed
		End If

		ElbowSymbol = PipePreferencesUtils.GetPipeFirstElbow(adoc, PipeFrom)

		If ElbowSymbol Is Nothing Then

			message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 1 té 45°..." + vbCrLf + "Ne trouve pas de coude pour ce type de tuyau..." + vbCrLf + "Charger dans ce document un coude approprié pour ce type de tuyau, et placez le dans les préférences de routage !."
			Return Result.Failed
		End If

#End Region

#Region "Downstream PipeFrom, geometric RollingCreator"

		' The picked points and control mode are assigned first, then CalculeGeometric computes
		' the offset points. If AsConditionForContinue is False, the creator's own Message is
		' appended to the command header and the command fails before any model change.
		Dim RollingCreator As New CsPipeRollingsCreator(PipeFrom, PipeTo, TypeRolling.RollingAtLevel, RollingTypeElement.Tee45)

		With RollingCreator
			.Picked_1 = r.GlobalPoint
			.Picked_2 = rto.GlobalPoint
			.MustControl = CsRollingEnumerators.MustControl.None
			' Calcul des points définissant le dégauchi
			.CalculeGeometric()

			If .AsConditionForContinue = False Then

				message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 1 té 45°..." + vbCrLf + .Message
				Return Result.Failed
			End If

		End With

#End Region

#Region "Calcul 45°"

		' Fittings are placed on Level_From, and their Z coordinates are corrected by this level's
		' ProjectElevation.
		Dim Level_From = RollingCreator.LevelPipeFrom
		Dim Level_To = RollingCreator.LevelPipeTo
		Dim l1 = CsConvertUnitUtils.ConvertValueFromInternalUnits(Level_From.Elevation, UnitDisplayType.Centimeter)
		Dim l2 = CsConvertUnitUtils.ConvertValueFromInternalUnits(Level_To.Elevation, UnitDisplayType.Centimeter)

		'Pour la synchro avec la position absolue du tuyau
		Dim offset_From_ = PipeFrom.LevelOffset
		Dim offset_To_ = PipeTo.LevelOffset
		Dim offset_From = CsConvertUnitUtils.ConvertValueFromInternalUnits(PipeFrom.LevelOffset, UnitDisplayType.Centimeter)
		Dim offset_To = CsConvertUnitUtils.ConvertValueFromInternalUnits(PipeTo.LevelOffset, UnitDisplayType.Centimeter)

		Dim ref_Level_From = PipeFrom.ReferenceLevel
		Dim ref_Level_To = PipeTo.ReferenceLevel

		' Any early Return inside this block leaves the transaction uncommitted, and disposing it
		' discards the changes. Exceptions are rolled back explicitly in the Catch.
		Using t As New Transaction(adoc)

			Try
				t.Start("Rolling Offset Tee")

				Dim BeforeInsertTransform As Transform = Transform.Identity
				Dim pipe_transform As Transform = Transform.Identity

				Dim ConnectorStartPipeCFrom = RollingCreator.StartPipeConnectedTo
				If ConnectorStartPipeCFrom IsNot Nothing Then
					Dim cStarPipeCFrom As Connector = CsConnectorUtils.GetIsConnectedAt(ConnectorStartPipeCFrom)
				End If

				' The neighbouring connector at the first pipe's end is freed before the pipe is
				' reshaped. It is reattached later through a new pipe from the tee.
				Dim ConnectorEndPipeCFrom = RollingCreator.EndPipeConnectedTo
				If ConnectorEndPipeCFrom IsNot Nothing Then
					Dim cEndPipeCFrom As Connector = CsConnectorUtils.GetIsConnectedAt(ConnectorEndPipeCFrom)
					If cEndPipeCFrom IsNot Nothing Then
						ConnectorEndPipeCFrom.DisconnectFrom(cEndPipeCFrom)
					End If
				End If

				'1 : te et coude ou 2 coudes

				Dim f = RollingCreator
				' A family symbol must be active before an instance can be created; the
				' regeneration makes the activation take effect.
				If Not TeeSymbol.IsActive Then
					TeeSymbol.Activate()
					adoc.Regenerate()
				End If
				' Placed at the origin first; the regeneration gives the instance its parameters
				' and connectors before GetStartAngle reads them and before it is moved.
				Dim fi As FamilyInstance = adoc.Create.NewFamilyInstance(XYZ.Zero, TeeSymbol, Level_From, Autodesk.Revit.DB.Structure.StructuralType.NonStructural)
				adoc.Regenerate()

				' The tee's start angle feeds the second geometry pass. With the 45 declared above
				' and a tee that has an Angle parameter, CalculRolling receives 45 and 0.
				RollingCreator.CalculRolling(GetStartAngle(fi, RollingAngleFromInDegree), RollingAngleToInDegree)

				PrintPoints(RollingCreator)


				' Angle and diameters are set before the tee is positioned, so its connectors sit
				' at their final places when they are searched by proximity.
				If Not SetAngleAndDiameter(fi, f.Angle_1, f.DiameterFrom, f.DiameterTo, RollingTypeElement.Tee45, ErrorMessage) Then

					message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 1 té 45°..." + vbCrLf + ErrorMessage
					Return Result.Failed
				End If

				Dim loc As Autodesk.Revit.DB.LocationPoint = fi.Location
				' The move vector is q0 with the level's project elevation taken off Z. For
				' example, q0.Z = 12 ft on a level at 10 ft gives a move of 2 ft in Z. The elbow
				' insertion point pt4 uses the same correction.
				Dim MovPoint As New XYZ(f.q0.X, f.q0.Y, f.q0.Z - Level_From.ProjectElevation)

				Dim elData As ElementTransformUtils

				elData.MoveElement(adoc, fi.Id, MovPoint)

				' The tee frame is built as follows: X runs from p0 to q0. Z is the negated normal
				' of the plane through p0, q0 and q1. Y is Z × X, which lies in that plane.
				Dim startVector As XYZ = f.q0 - f.p0
				Dim refDirection As XYZ = startVector.CrossProduct(f.q1 - f.p0).Negate
				Dim xAxis As XYZ = refDirection.CrossProduct(startVector)

				pipe_transform.BasisX = startVector
				pipe_transform.BasisY = xAxis
				pipe_transform.BasisZ = refDirection

				pipe_transform.Origin = RollingCreator.q0

				CsTransformUtils.SetTransform(adoc, fi, pipe_transform)

				Dim _cTee As Autodesk.Revit.DB.Connector = Nothing
				' CtrlTee may rotate the tee so that one connector points along the creator's v2.
				' If no rotation achieves this, the command fails.
				If Not CtrlTee(adoc, fi, RollingCreator, _cTee, ErrorMessage) Then

					message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 1 té 45°..." + vbCrLf + ErrorMessage
					Return Result.Failed
				End If

				' The tee connector closest to p0 is the one the first pipe is trimmed to and
				' joined on.
				Dim cTee0 As Connector = CsConnectorUtils.GetConnectorClosestTo(fi, RollingCreator.p0)
				Dim cTee3 As Connector = CsConnectorUtils.GetConnectorClosestTo(fi, RollingCreator.p3)
				Dim cTee1 As Connector = CsConnectorUtils.GetConnectorClosestTo(fi, RollingCreator.p1)

				' w is 2 cm in internal feet, about 0.066 ft, so pi lies that far from p00 toward
				' p01. If the direction from p0 to the tee connector differs from the direction
				' from pi to p01, the tee would fall beyond the pipe end, and the command stops.
				Dim v1 As XYZ = cTee0.Origin - RollingCreator.p0
				Dim v2 As XYZ = RollingCreator.p01 - RollingCreator.p00
				Dim w As Double = CsConvertUnitUtils.ConvertValueToInternalUnits(2, UnitDisplayType.Centimeter)
				Dim pi As XYZ = RollingCreator.p00 + w * v2.Normalize
				Dim teePastPipeEnd As Boolean = Not CsGeometrieUtils.IsSameDirection(v1, RollingCreator.p01 - pi)

				If teePastPipeEnd = True Then

					TaskDialog.Show(My.Resources.Com_MsgErrorTitle, "Pas assez d'espace pour dégauchir : Position du té va au-delà de l'extremité du Tuyau !...")

					Return Result.Failed
				End If

				Dim LN As Line

				' InversePipe chooses the curve direction, so the pipe keeps its original
				' start/end orientation while being shortened to the tee connector.
				If f.InversePipe = True Then
					LN = Line.CreateBound(cTee0.Origin, f.p0)
				Else
					LN = Line.CreateBound(f.p0, cTee0.Origin)

				End If
				CType(PipeFrom.Location, LocationCurve).Curve = LN

				' The trimmed pipe end now coincides with cTee0, so the two can be connected at
				' that point.
				CsConnectorUtils.Connect(cTee0.Origin, PipeFrom, fi)

				' The elbow goes at q1, using the same level-elevation correction as the tee move.
				Dim pt4 As XYZ = New XYZ(f.q1.X, f.q1.Y, f.q1.Z - Level_From.ProjectElevation)

				If Not ElbowSymbol.IsActive Then
					ElbowSymbol.Activate()
					adoc.Regenerate()
				End If
				Dim elbow2 As FamilyInstance = adoc.Create.NewFamilyInstance(pt4, ElbowSymbol, Level_From, Autodesk.Revit.DB.Structure.StructuralType.NonStructural)
				adoc.Regenerate()

				' Both elbow diameters take DiameterTo, because the elbow sits on the second
				' pipe's run.
				If Not SetAngleAndDiameter(elbow2, f.Angle_2, f.DiameterTo, f.DiameterTo,
				  RollingTypeElement.Elbow90, ErrorMessage) Then

					message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 1 té 45°..." + vbCrLf + ErrorMessage
					Return Result.Failed
				End If

				Dim locelbow2 As LocationPoint = elbow2.Location

				' The elbow frame takes X from p1 to q1 and Z as the normal of the plane through
				' p1, q1 and q0. Unlike the tee frame, this normal is not negated.
				Dim startVector2 As XYZ = f.q1 - f.p1
				Dim refDirection2 As XYZ = startVector2.CrossProduct(f.q0 - f.p1)
				Dim xAxis2 As XYZ = refDirection2.CrossProduct(startVector2)

				pipe_transform.BasisX = startVector2
				pipe_transform.BasisY = xAxis2
				pipe_transform.BasisZ = refDirection2

				pipe_transform.Origin = RollingCreator.q0

				CsTransformUtils.SetTransform(adoc, elbow2, pipe_transform)

				' The second pipe is cut back to run from p1 to the elbow connector nearest p1,
				' then joined there.
				Dim cTee2 As Connector = CsConnectorUtils.GetConnectorClosestTo(elbow2, RollingCreator.p1)

				CType(PipeTo.Location, LocationCurve).Curve = Line.CreateBound(RollingCreator.p1, cTee2.Origin)

				CsConnectorUtils.Connect(cTee2.Origin, PipeTo, elbow2)


#Region "Ctrl"

				' A 1 cm clearance added to the fitting lengths in the space check.
				Dim Dtr As Double = CsConvertUnitUtils.ConvertValueToInternalUnits(1, UnitDisplayType.Centimeter)

				' When both fittings expose X parameters, the required space is the tee's X plus
				' the elbow's X plus 1 cm: for example, 10 cm + 8 cm + 1 cm = 19 cm. Otherwise the
				' 1.5 × diameter rule applies. A SpaceOfRolling below the result fails the
				' command.
				If ((AsParameter_X(fi, RollingTypeElement.Tee45) And AsParameter_X(elbow2, RollingTypeElement.Elbow90))) Then

					Dim teeX = GetParameter_X(fi, RollingTypeElement.Tee45)
					Dim elbowX = GetParameter_X(elbow2, RollingTypeElement.Elbow90)

					Dim lx = $"{teeX.FeetToCentimeter}cm"
					Dim ly = $"{elbowX.FeetToCentimeter}cm"

					Dim M = teeX + elbowX + Dtr
					Dim lm = $"Valeur calculée M={M.FeetToCentimeter}cm"

					If RollingCreator.SpaceOfRolling < M Then

						message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 1 té 45°..." + vbCrLf + "Pas assez d'espace pour dégauchir : Espace du dégauchi !..." + vbCrLf + lm
						Return Result.Failed
					End If

				Else
					Dim M = f.DiameterFrom * PipeFrom_Dn + f.DiameterTo * PipeFrom_Dn
					Dim lm = $"Valeur calculée M={M.FeetToCentimeter}cm"

					If RollingCreator.SpaceOfRolling < M Then

						message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 1 té 45°..." + vbCrLf + "Pas assez d'espace pour dégauchir : Espace du dégauchi !..." + vbCrLf + lm
						Return Result.Failed

					End If

				End If

#End Region

#Region "Ctrl"

				' Reset here, so the warning after the commit reflects only the final connector
				' step.
				ErrorMessage = String.Empty

#End Region

				' If the first pipe had a neighbour at its end, a new pipe with the first pipe's
				' type, DiameterFrom and system type bridges the nearest tee connector to that
				' neighbour.
				If RollingCreator.EndPipeConnectedTo IsNot Nothing Then

					Dim cFrom__1 As Connector = RollingCreator.EndPipeConnectedTo
					Dim c As Connector = CsConnectorUtils.GetConnectorClosestTo(fi, cFrom__1.Origin)

					Dim cFrom__10 As String = CsGeometrieUtils.PointToString(cFrom__1.Origin, UnitDisplayType.Centimeter)
					Dim c0 As String = CsGeometrieUtils.PointToString(c.Origin, UnitDisplayType.Centimeter)

					Dim BPipeTeeReturn As ARDB.Plumbing.Pipe = ARDB.Plumbing.Pipe.Create(adoc, PipeFrom.PipeType.Id, RollingCreator.LevelPipeFrom.Id, c, cFrom__1)
					BPipeTeeReturn.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).Set(f.DiameterFrom)
					BPipeTeeReturn.SetSystemType(PipeFrom_SystemTypeId)

				Else

					' With no neighbour, a stub pipe runs from the tee toward p01. It is made only
					' when the tee connector is at least 1 cm from p01 and lies on the p00-to-p01
					' side.
					Dim cTee3_dot As Connector = CsConnectorUtils.GetConnectorClosestTo(fi, RollingCreator.p01)


					Dim tol As Double = CsConvertUnitUtils.ConvertValueToInternalUnits(1, UnitDisplayType.Centimeter)
					Dim IsMaxPipeToRollingDistance As Boolean = cTee3_dot.Origin.DistanceTo(RollingCreator.p01) >= tol

					If IsMaxPipeToRollingDistance AndAlso CsGeometrieUtils.IsSameDirection(RollingCreator.p01 - RollingCreator.p00, RollingCreator.p01 - cTee3_dot.Origin) = True Then
						Dim PipeTeeReturn As ARDB.Plumbing.Pipe = ARDB.Plumbing.Pipe.Create(adoc, PipeFrom.PipeType.Id, RollingCreator.LevelPipeFrom.Id, cTee3_dot, RollingCreator.p01)
						PipeTeeReturn.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).Set(f.DiameterFrom)
						PipeTeeReturn.SetSystemType(PipeFrom_SystemTypeId)

					End If

				End If

				' The start connection is restored only if it was lost and the two connector
				' origins still coincide.
				If RollingCreator.StartPipeConnector.IsConnected = False And RollingCreator.StartPipeConnectedTo IsNot Nothing Then
					If CsGeometrieUtils.IsEqual(RollingCreator.StartPipeConnector.Origin, RollingCreator.StartPipeConnectedTo.Origin) Then RollingCreator.StartPipeConnector.ConnectTo(RollingCreator.StartPipeConnectedTo)
				End If

				' These are the tee and elbow connectors that should face each other. Their Z axes
				' must be opposite for a join to work.
				Dim cFrom As Connector = CsConnectorUtils.GetConnectorClosestTo(fi, f.q1)
				Dim cTo As Connector = CsConnectorUtils.GetConnectorClosestTo(elbow2, f.q0)

				' If they do not face each other, the tee is turned 180° about the p01–p00 axis
				' and checked once more. ok starts False, so a second mismatch leaves it False.
				If (CsGeometrieUtils.IsSameDirection(cFrom.CoordinateSystem.BasisZ, cTo.CoordinateSystem.BasisZ.Negate)) = True Then
					ok = True
				Else

					Dim li = Line.CreateBound(RollingCreator.p01, RollingCreator.p00)

					ElementTransformUtils.RotateElement(adoc, fi.Id, li, CsConvertUnitUtils.ConvertDegreeToRadian(180))

					cFrom = CsConnectorUtils.GetConnectorClosestTo(fi, f.q1)

					If (CsGeometrieUtils.IsSameDirection(cFrom.CoordinateSystem.BasisZ, cTo.CoordinateSystem.BasisZ.Negate)) = True Then
						ok = True
					End If

				End If

				' Coincident origins are joined directly. Otherwise a pipe with diameter
				' DiameterTo bridges the gap. If no facing pair was found, only a warning is
				' recorded and the work done so far is still committed.
				If ok Then

					If (CsGeometrieUtils.IsEqual(cFrom.Origin, cTo.Origin) = True) Then
						cFrom.ConnectTo(cTo)

					Else

						Dim BPipeReturn As ARDB.Plumbing.Pipe = ARDB.Plumbing.Pipe.Create(adoc, PipeFrom.PipeType.Id, RollingCreator.LevelPipeFrom.Id, cFrom, cTo)

						BPipeReturn.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).Set(f.DiameterTo)
						BPipeReturn.SetSystemType(PipeFrom_SystemTypeId)

					End If
				Else
					ErrorMessage = "Gravity n'a pu terminer le dégauchi en raison d'une incompatibilité de raccords..."


				End If

				f = Nothing

				t.Commit()

				' The warning is shown after the commit, so the placed fittings and trimmed pipes
				' stay in the model even when the last join is missing.
				If ErrorMessage <> String.Empty Then
					Dim dialogTask As New TaskDialog("Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 1 té 45°...")
					dialogTask.MainIcon = TaskDialogIcon.TaskDialogIconWarning
					dialogTask.MainInstruction = ErrorMessage
					dialogTask.Show()
				End If

			Catch ex As Exception
				' Any exception undoes every change of this transaction. The error is shown
				' directly instead of through message.
				t.RollBack()
				TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
				Return Result.Failed
			End Try

		End Using


#End Region

		Return Result.Succeeded


	End Function


	''' <summary>
	''' The command is enabled only when a document is open and it is not a family document; the
	''' selected categories are ignored.
	''' </summary>
	Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable

		If applicationData.ActiveUIDocument IsNot Nothing Then
			Return Not (applicationData.ActiveUIDocument.Document.IsFamilyDocument)
		End If
		Return False
	End Function


#Region "Private Function(s) and So on"

	''' <summary>
	''' Returns 90 when the instance has no Angle parameter. Otherwise it returns StartAngle when
	''' that is non-zero, and the parameter's stored value (AsDouble, internal units) when it is
	''' zero.
	''' </summary>
	Private Function GetStartAngle(fis As ARDB.FamilyInstance, StartAngle As Double) As Double
		Dim parAngle = fis.LookupParameter("Angle")

		Return If(parAngle Is Nothing, 90, If(StartAngle = 0, parAngle.AsDouble, StartAngle))
	End Function

	''' <summary>
	''' Sets the fitting angle and diameters through parameters found by fixed names. An elbow gets
	''' "d" and "d1" set to d1. A tee with "d" gets d = d1 and "d1" = d2; a tee without "d" gets
	''' "d1" = d1, "d2" = d2 and "d3" = d1. Returns True in every case and leaves ErrorMessage
	''' unchanged.
	''' </summary>
	Private Function SetAngleAndDiameter_(
	  ByVal fis As ARDB.FamilyInstance,
	  ByVal AngleInDegree As Double,
	  ByVal d1 As Double, ByVal d2 As Double,
	  ByVal RollingType As RollingTypeElement,
	  ByRef ErrorMessage As String) As Boolean

		Dim p, pd, pd1, pd2, pd3 As Autodesk.Revit.DB.Parameter

		With fis

			'*******************************************
			p = .LookupParameter("Angle")
			If (p IsNot Nothing) Then
				' Degrees become radians for the parameter: 45° is stored as about 0.785.
				If Not p.IsReadOnly Then .LookupParameter("Angle").Set(AngleInDegree * Math.PI / 180.0)
			End If
			'*******************************************

			Select Case RollingType

				Case RollingTypeElement.Elbow90

					pd = .LookupParameter("d")
					If (pd IsNot Nothing) Then
						.LookupParameter("d").Set(d1)
					End If

					pd1 = .LookupParameter("d1")
					If (pd1 IsNot Nothing) Then
						.LookupParameter("d1").Set(d1)
					End If

				Case RollingTypeElement.Tee45

					pd = .LookupParameter("d")

					If (pd IsNot Nothing) Then
						.LookupParameter("d").Set(d1)

						pd2 = .LookupParameter("d1")
						If (pd2 IsNot Nothing) Then
							.LookupParameter("d1").Set(d2)
						End If

					Else
						pd1 = .LookupParameter("d1")
						If (pd1 IsNot Nothing) Then
							.LookupParameter("d1").Set(d1)
						End If

						pd2 = .LookupParameter("d2")
						If (pd2 IsNot Nothing) Then
							.LookupParameter("d2").Set(d2)
						End If

						pd3 = .LookupParameter("d3")
						If (pd3 IsNot Nothing) Then
							.LookupParameter("d3").Set(d1)
						End If

					End If


			End Select


		End With

		Return True

	End Function

	''' <summary>
	''' Same assignments as the name-based variant, but each diameter parameter is found by
	''' CsParameterLookup.FindDiameterParameter with the indices -1, 1, 2 and 3. Missing parameters
	''' are skipped. A read-only Angle is left untouched. The function returns True in every case,
	''' so the failure branches at its call sites are never taken.
	''' </summary>
	Private Function SetAngleAndDiameter(
	  ByVal fis As ARDB.FamilyInstance,
	  ByVal AngleInDegree As Double,
	  ByVal d1 As Double, ByVal d2 As Double,
	  ByVal RollingType As RollingTypeElement,
	  ByRef ErrorMessage As String) As Boolean

		Dim p, pd As Autodesk.Revit.DB.Parameter

		pd = Nothing

		With fis

			'*******************************************
			p = .LookupParameter("Angle")
			If (p IsNot Nothing) Then
				If Not p.IsReadOnly Then .LookupParameter("Angle").Set(AngleInDegree * Math.PI / 180.0)
			End If
			'*******************************************

			Select Case RollingType

				Case RollingTypeElement.Elbow90

					pd = CsParameterLookup.FindDiameterParameter(fis, -1)
					If (pd IsNot Nothing) Then
						pd.Set(d1)

					End If

					pd = CsParameterLookup.FindDiameterParameter(fis, 1)
					If (pd IsNot Nothing) Then
						pd.Set(d1)
					End If

				Case RollingTypeElement.Tee45

					pd = CsParameterLookup.FindDiameterParameter(fis, -1)

					If (pd IsNot Nothing) Then
						pd.Set(d1)

						pd = CsParameterLookup.FindDiameterParameter(fis, 1)
						If (pd IsNot Nothing) Then
							pd.Set(d2)
						End If
					Else
						pd = CsParameterLookup.FindDiameterParameter(fis, 1)
						If (pd IsNot Nothing) Then
							pd.Set(d1)
						End If

						pd = CsParameterLookup.FindDiameterParameter(fis, 2)
						If (pd IsNot Nothing) Then
							pd.Set(d2)
						End If

						pd = CsParameterLookup.FindDiameterParameter(fis, 3)
						If (pd IsNot Nothing) Then
							pd.Set(d1)
						End If

					End If


			End Select


		End With

		Return True

	End Function


	''' <summary>
	''' An elbow needs X1 and X2, and a tee needs X1, X2 and X3. Any other RollingType reaches the
	''' end without a Case and returns False.
	''' </summary>
	Private Function AsParameter_X(ByVal fis As ARDB.FamilyInstance, ByVal RollingType As RollingTypeElement) As Boolean

		Select Case RollingType

			Case RollingTypeElement.Elbow90

				Return (fis.LookupParameter("X1") IsNot Nothing And fis.LookupParameter("X2") IsNot Nothing)

			Case RollingTypeElement.Tee45

				Return (fis.LookupParameter("X1") IsNot Nothing And fis.LookupParameter("X2") IsNot Nothing And fis.LookupParameter("X3") IsNot Nothing)

		End Select

	End Function

	''' <summary>
	''' Retourne la valeur du paramètre X1/X2 de la famille fis.
	''' </summary>
	''' <param name="fis">Un objet Autodesk.Revit.DB.FamilyInstance.</param>
	''' <returns>La valeur du paramètre X1/X2 de la famille fis.</returns>
	Private Function GetParameter_X(ByVal fis As ARDB.FamilyInstance, ByVal RollingType As RollingTypeElement) As Double
		' Elbows whose type name is Standard or one of its inverse spellings report X2; all other
		' elbows report X1. Tees report X2. A missing parameter or an unmatched case returns 0.
		Select Case RollingType

			Case RollingTypeElement.Elbow90

				Select Case fis.Name
					Case "Standard"
						'Param De sortie le long de la direction des X
						If (fis.LookupParameter("X2") IsNot Nothing) Then Return fis.LookupParameter("X2").AsDouble

					Case "Standard Inverse", "Standard Inversé"
						'Param De sortie le long de la direction des X
						If (fis.LookupParameter("X2") IsNot Nothing) Then Return fis.LookupParameter("X2").AsDouble

					Case Else
						If (fis.LookupParameter("X1") IsNot Nothing) Then Return fis.LookupParameter("X1").AsDouble

				End Select


			Case RollingTypeElement.Tee45
				If (fis.LookupParameter("X2") IsNot Nothing) Then Return fis.LookupParameter("X2").AsDouble

		End Select


	End Function

	Private Sub PrintPoints(RollingCreator As CsPipeRollingsCreator)

		Dim Level_From = RollingCreator.LevelPipeFrom
		Dim Level_To = RollingCreator.LevelPipeTo
		Dim l1 = CsConvertUnitUtils.ConvertValueFromInternalUnits(Level_From.Elevation, UnitDisplayType.Centimeter)
		Dim l2 = CsConvertUnitUtils.ConvertValueFromInternalUnits(Level_To.Elevation, UnitDisplayType.Centimeter)

		'Pour la synchro avec la position absolue du tuyau
		Dim offset_From_ = RollingCreator.PipeFrom.LevelOffset
		Dim offset_To_ = RollingCreator.PipeTo.LevelOffset
		Dim offset_From = CsConvertUnitUtils.ConvertValueFromInternalUnits(RollingCreator.PipeFrom.LevelOffset, UnitDisplayType.Centimeter)
		Dim offset_To = CsConvertUnitUtils.ConvertValueFromInternalUnits(RollingCreator.PipeTo.LevelOffset, UnitDisplayType.Centimeter)

		Dim ref_Level_From = RollingCreator.PipeFrom.ReferenceLevel
		Dim ref_Level_To = RollingCreator.PipeTo.ReferenceLevel

	End Sub

	''' <summary>
	''' Scans every PipingSystemType, but only hydronic supply and return types can match. Returns
	''' the matching name, or an empty string when none matches.
	''' </summary>
	Private Function GetSystemPipe(uidoc As UIDocument, Id As ElementId) As String

		Dim SystemName As String = String.Empty
		Dim doc As ARDB.Document = uidoc.Document
		Dim SystemType As ARDB.Plumbing.PipingSystemType

		Dim ArrayListObjects As IList(Of Element) =
		(New FilteredElementCollector(doc)).OfClass(GetType(ARDB.Plumbing.PipingSystemType)).ToElements

		For Each m In ArrayListObjects

			SystemType = m

			If SystemType.SystemClassification = MEPSystemClassification.SupplyHydronic _
		 OrElse SystemType.SystemClassification = MEPSystemClassification.ReturnHydronic Then
				If Id = m.Id Then
					SystemName = m.Name
					Exit For
				End If
			End If
		Next

		Return SystemName
	End Function

	''' <summary>
	''' The reverse lookup of GetSystemPipe: the first hydronic supply or return type with the given
	''' name, compared case-insensitively. Returns InvalidElementId when none matches.
	''' </summary>
	Private Function GetNamedSystemPipe(uidoc As UIDocument, SystemName As String) As ElementId

		Dim SystemId As ElementId = ElementId.InvalidElementId
		Dim doc As ARDB.Document = uidoc.Document
		Dim SystemType As ARDB.Plumbing.PipingSystemType

		Dim ArrayListObjects As IList(Of Element) =
		(New FilteredElementCollector(doc)).OfClass(GetType(ARDB.Plumbing.PipingSystemType)).ToElements

		For Each m In ArrayListObjects

			SystemType = m

			If SystemType.SystemClassification = MEPSystemClassification.SupplyHydronic _
		 OrElse SystemType.SystemClassification = MEPSystemClassification.ReturnHydronic Then
				If SystemName = m.Name Then
					SystemId = m.Id
					Exit For
				End If
			End If
		Next

		Return SystemId
	End Function

	''' <summary>
	'''CtrlTee
	''' </summary>
	Private Function CtrlTee(doc As ARDB.Document, Tee As FamilyInstance, RollingCreator As CsPipeRollingsCreator, ByRef ConInDirectionV2 As Connector, ByRef ErrorMessage As String) As Boolean

		Dim ok As Boolean
		Dim c0 As Connector = CsConnectorUtils.GetConnectorClosestTo(Tee, RollingCreator.p0)
		Dim c3 As Connector = CsConnectorUtils.GetConnectorClosestTo(Tee, RollingCreator.p3)
		Dim c1 As Connector = CsConnectorUtils.GetConnectorClosestTo(Tee, RollingCreator.p1)

		Dim V2 As XYZ = RollingCreator.v2.Normalize

		If c1 IsNot Nothing AndAlso V2.IsAlmostEqualTo(c1.CoordinateSystem.BasisZ, 0.000001) Then
			ConInDirectionV2 = c1
			ok = True
		End If

		If c3 IsNot Nothing AndAlso Not ok AndAlso V2.IsAlmostEqualTo(c3.CoordinateSystem.BasisZ, 0.000001) Then
			ConInDirectionV2 = c3
			ok = True
		End If

		If c0 IsNot Nothing AndAlso Not ok AndAlso V2.IsAlmostEqualTo(c0.CoordinateSystem.BasisZ, 0.000001) Then
			ConInDirectionV2 = c0
			ok = True
		End If

		If (Not ok And c0 IsNot Nothing And c3 IsNot Nothing And c1 IsNot Nothing) Then

			' All three connectors are non-null at this point, so the last assignment wins and c1
			' is the connector checked after each rotation.
			If c0 IsNot Nothing Then ConInDirectionV2 = c0
			If c3 IsNot Nothing Then ConInDirectionV2 = c3
			If c1 IsNot Nothing Then ConInDirectionV2 = c1

			Dim lPt As LocationPoint = TryCast(Tee.Location, LocationPoint)
			' The rotation axis passes through the tee's location point along its own BasisX, one
			' foot long.
			Dim sTemP As Line = Line.CreateBound(lPt.Point, lPt.Point + Tee.GetTransform.BasisX)

			If ok = False Then

				ElementTransformUtils.RotateElement(doc, Tee.Id, sTemP, CsConvertUnitUtils.ConvertDegreeToRadian(90))

				ok = If(V2.IsAlmostEqualTo(ConInDirectionV2.CoordinateSystem.BasisZ, 0.000001), True, False)

				If ok = False Then
					ElementTransformUtils.RotateElement(doc, Tee.Id, sTemP, CsConvertUnitUtils.ConvertDegreeToRadian(90))
					ok = If(V2.IsAlmostEqualTo(ConInDirectionV2.CoordinateSystem.BasisZ, 0.000001), True, False)
				End If
			End If
		End If


		If ok = False Then ErrorMessage = "Gravity n'a pas pu déterminer la position du coude ou l'angle du dégauchi !"

		Return ok

	End Function
#End Region

End Class
