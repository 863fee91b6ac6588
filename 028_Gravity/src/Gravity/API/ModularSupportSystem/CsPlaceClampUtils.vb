' Helps place clamp supports on pipes and ducts in a Revit model, and finds clamps already placed.
' The first group of methods finds the line from a clamp or pipe axis to a supporting face. It
' does this either by casting a fan of rays around the axis or by projecting onto a planar face
' the user picks. ControlValues then checks that line against the pipe direction and a minimum
' length. SetAngleClamp and SetFixation use that line to rotate the clamp and size its fixing rod.
' Other helpers align the clamp, write its extensible-storage record, choose its family symbol,
' and rebuild faces from references or stable representation strings.
Option Compare Text
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Gravity.API.Common
Imports Gravity.API.DataStorageSettings
Imports Gravity.API.DataExtention
Namespace Gravity.API.ModularSupportSystem
''' <summary>
''' All members are Shared except Conflicts, the two-argument GetSolidsFromElement, the one-argument
''' GetSolids and GetAndTransformSolidInfo, which are private instance methods.
''' </summary>
Public Class CsPlaceClampUtils

#Region " Calculate "
    ''' <summary>
    ''' CalculateLineAboveFloor : Calcule la ligne entre l'axe du Colier et la face du plafond
    ''' </summary>
    ''' <param name="doc"></param>
    ''' <param name="Clamp"></param>
    ''' <param name="eReference"></param>
    ''' <param name="MaxProximity">Distance Maximun entre axe du colier et plafond (cm)</param>
    ''' <param name="view3D"></param>
    ''' <returns></returns>
    Public Shared Function CalculateLineAboveFloor(doc As Document, Clamp As FamilyInstance, ByRef eReference As Reference, MaxProximity As Double, view3D As View3D) As Line
        ' Nothing is returned, and eReference is left unchanged, when no floor or wall face lies
        ' within MaxProximity in any of the swept directions; otherwise the result runs from the
        ' clamp origin to the nearest face point.
        Dim AboveLine As Line = Nothing

        'Get Bounding box of Clamp
        Dim BBox As BoundingBoxXYZ = Clamp.BoundingBox(view3D)
        ' The clamp must be point-based: with any other Location the TryCast yields Nothing and
        ' reading Point throws.
        Dim origine As XYZ = TryCast(Clamp.Location, LocationPoint).Point
        Dim minProximity As Double = 0.0
        ' BasisY is the first ray direction and BasisZ is the axis it is swept around, so the rays
        ' fan out in the clamp's local XY plane.
        Dim ClampDirection As XYZ = Clamp.GetTransform.BasisY  'sens de dirccion du clamp
        Dim AxeDirection As XYZ = Clamp.GetTransform.BasisZ   'direction de l'axe du clamp
        ' Only faces of floors and walls can stop a ray, so ceilings modelled as other categories
        ' are not found.
        Dim dico As New List(Of BuiltInCategory) From {BuiltInCategory.OST_Floors, BuiltInCategory.OST_Walls}
        Dim filtre As ElementFilter = New ElementMulticategoryFilter(dico)
        ' ReferenceIntersector works against the geometry shown in view3D, so elements hidden in
        ' that view are never hit.
        Dim refIntersector As ReferenceIntersector = New ReferenceIntersector(filtre, FindReferenceTarget.Face, view3D)

        Dim roteAngle As Double = 0.0
        ' The angle takes the values 0, 22.5, …, 360, which gives 17 casts; the 360° cast repeats
        ' 0° and cannot change the result, because only a strictly shorter hit replaces the
        ' current one.
        Do While roteAngle <= 360.0
            ' The direction is found by rotating the point one foot along BasisY about the axis
            ' through the origin; subtracting origine below turns that point back into a unit
            ' direction vector.
            Dim direction As XYZ = Transform _
                        .CreateRotationAtPoint(AxeDirection, CsConvertUnitUtils.ConvertDegreeToRadian(roteAngle), origine) _
                        .OfPoint(origine + (1.0 * ClampDirection.Normalize))

            ' FindNearest returns only the first face hit along the ray, or Nothing when the ray
            ' hits nothing.
            Dim refWithContext As ReferenceWithContext = refIntersector.FindNearest(origine, direction - origine)
            If refWithContext IsNot Nothing Then
                ' MaxProximity is given in centimetres while Proximity is in Revit's internal
                ' feet; for example 50 cm becomes about 1.64 ft, so a hit 2 ft away is ignored.
                If refWithContext.Proximity < CsConvertUnitUtils.ConvertCmToFeet(MaxProximity) Then

                    Dim foundRef As Reference = refWithContext.GetReference()

                    Dim intersection As XYZ = foundRef.GlobalPoint
                    ' The distance is measured again from the hit point, and this value is the one
                    ' compared between directions.
                    Dim proximity As Double = foundRef.GlobalPoint.DistanceTo(origine)

                    ' minProximity = 0 marks "no hit yet"; a first hit at zero distance is not
                    ' taken, because Line.CreateBound cannot build a zero-length line.
                    If minProximity = 0.0 Then
                        If Not CsGeometrieUtils.IsEqual(minProximity, proximity) Then
                            minProximity = proximity
                            eReference = foundRef
                            AboveLine = Line.CreateBound(origine, intersection)
                        End If
                    ElseIf proximity < minProximity Then
                        ' Ties keep the direction found first, so with two faces at the same
                        ' distance the smaller angle wins.
                        minProximity = proximity
                        eReference = foundRef
                        AboveLine = Line.CreateBound(origine, intersection)
                    End If
                End If
            End If

            'Incrémente la varible de rotation de 22.5 degrés
            roteAngle += 22.5
        Loop
        ' eReference is ByRef and holds the face reference of the returned line, which callers
        ' need for alignment or storage.
        Return AboveLine
    End Function
    ''' <summary>
    ''' CalculateLineAboveFloor : Calcule la ligne entre l'axe du tuyau et la face du plafond
    ''' </summary>
    ''' <param name="doc"></param>
    ''' <param name="SelectedPipeOrDuct"></param>
    ''' <param name="eReference"></param>
    ''' <param name="MaxProximity">Distance Maximun entre axe du colier et plafond (cm)</param>
    ''' <returns></returns>
    Public Shared Function CalculateLineAboveFloor(doc As Document, SelectedPipeOrDuct As CsSelectionPipeOrDuctUtils, ByRef eReference As Reference, MaxProximity As Double, ByRef ErrorMessage As String, view3D As View3D) As Line
        ' This overload sweeps around the pipe or duct itself and also validates the result;
        ' ErrorMessage explains why the result is Nothing, whether no face was hit or
        ' ControlValues rejected the line.
        Dim AboveLine As Line = Nothing
        ' The angle limit is in degrees and is compared in ControlValues with how far the support
        ' line departs from 90° to the pipe.
        Dim AngleMax As Double = 45.0

        Dim DiameterInmm As Double = SelectedPipeOrDuct.DiameterInmm
        ' The minimum length is in millimetres: for a 100 mm pipe it is 100 / 2 + 30 = 80 mm, so a
        ' face closer than 80 mm to the axis is rejected.
        Dim LengthMinAxeToFace As Double = (DiameterInmm / 2) + 30.0
        ' Rays start on the pipe centre line at the median point, not at a clamp.
        Dim origine As XYZ = SelectedPipeOrDuct.MedianLinePoint
        Dim minProximity As Double = 0.0

        ' The connector's BasisX is the start direction and the pipe vector (End − Start) is the
        ' sweep axis, so the rays turn around the conduit.
        Dim ClampDirection As XYZ = SelectedPipeOrDuct.NearConnector.CoordinateSystem.BasisX
        Dim PipeOrDuctDirection As XYZ = SelectedPipeOrDuct.End - SelectedPipeOrDuct.Start

        ' Pipe accessories are added to floors and walls here, so a ray can stop on an accessory
        ' face.
        Dim dico As New List(Of BuiltInCategory) From {BuiltInCategory.OST_Floors, BuiltInCategory.OST_Walls, BuiltInCategory.OST_PipeAccessory}
        Dim filtre As ElementFilter = New ElementMulticategoryFilter(dico)
        Dim refIntersector As ReferenceIntersector = New ReferenceIntersector(filtre, FindReferenceTarget.Face, view3D)
        Dim refWithContext As ReferenceWithContext = Nothing
        Dim roteAngle As Double = 0.0
        ' This sweep is the same 17-step, 22.5° fan as in the clamp overload, with the same
        ' keep-the-nearest rule.
        Do While roteAngle <= 360.0
            Dim direction As XYZ = Transform _
                        .CreateRotationAtPoint(PipeOrDuctDirection, CsConvertUnitUtils.ConvertDegreeToRadian(roteAngle), origine) _
                        .OfPoint(origine + (1.0 * ClampDirection.Normalize))

            ' refWithContext is declared outside the loop but is reassigned on every cast, so it
            ' holds no state between directions.
            refWithContext = refIntersector.FindNearest(origine, direction - origine)
            If refWithContext IsNot Nothing Then
                ' MaxProximity is again in centimetres and is converted to feet before it is
                ' compared with Proximity.
                If refWithContext.Proximity < CsConvertUnitUtils.ConvertCmToFeet(MaxProximity) Then
                    Dim foundRef As Reference = refWithContext.GetReference()
                    Dim o As Element = doc.GetElement(foundRef.ElementId)

                    Dim intersection As XYZ = foundRef.GlobalPoint
                    Dim proximity As Double = foundRef.GlobalPoint.DistanceTo(origine)

                    ' As above, zero means no candidate yet, and zero-length hits are skipped.
                    If minProximity = 0.0 Then
                        If Not CsGeometrieUtils.IsEqual(minProximity, proximity) Then
                            minProximity = proximity
                            eReference = foundRef
                            AboveLine = Line.CreateBound(origine, intersection)
                        End If
                    ElseIf proximity < minProximity Then
                        minProximity = proximity
                        eReference = foundRef
                        AboveLine = Line.CreateBound(origine, intersection)
                    End If
                End If
            End If

            'Incrémente la varible de rotation de 22.5 degrés
            roteAngle += 22.5
        Loop

        ' The empty Then branch keeps the line when ControlValues returns None; any other result
        ' clears the line and leaves its message in ErrorMessage.
        If AboveLine IsNot Nothing Then
            If ControlValues(SelectedPipeOrDuct.Vector, AboveLine, AngleMax, LengthMinAxeToFace, ErrorMessage) = TypeError.None Then
            Else : AboveLine = Nothing
            End If
        Else
            ' This message is set only when no direction produced a hit within range.
            ErrorMessage = "Aucune intersection entre le tuyau et une Face !."
        End If
        Return AboveLine
    End Function
    ''' <summary>
    ''' CalculateLinePlanarFace : Calcule la ligne entre l'axe du Colier et une face PlanarFace
    ''' </summary>
    ''' <param name="uidoc"></param>
    ''' <param name="ePipe"></param>
    ''' <param name="eClamp"></param>
    ''' <param name="eReference"></param>
    ''' <param name="IntersectionPoint"></param>
    ''' <param name="ErrorMessage"></param>
    ''' <returns></returns>
    Public Shared Function CalculateLinePlanarFace(uidoc As UIDocument, ePipe As Pipe, eClamp As FamilyInstance, ByRef eReference As Reference, ByRef IntersectionPoint As XYZ, ByRef ErrorMessage As String) As Line
        ' The user picks a face through CsSelectionGeometrieUtils.SelectFace, and the clamp centre
        ' is projected onto it; eReference and IntersectionPoint are filled for the caller.
        Dim LineAboveFace As Line = Nothing
        Dim esc As Boolean
        Dim AngleMaxAxeToFace As Double
        Dim DiameterInmm As Double
        Dim LengthMinAxeToFace As Double
        ' When esc comes back True the whole computation is skipped and Nothing is returned, with
        ' ErrorMessage left as it was.
        Dim SelectedFace As Face = CsSelectionGeometrieUtils.SelectFace(uidoc, eReference, String.Empty, esc)
        If Not (esc) Then
            ' The picked face is treated as planar; Project and IsInside below are called on this
            ' cast result.
            Dim PlanarFace As PlanarFace = TryCast(SelectedFace, PlanarFace)

            'Angle maximum entre les deux lignes: pour exemple; l'angle entre l'axe du tuyau et l'axe du colier est-il trop différent de 90° 
            'et ne pouvant pas se mettre de façon perpendiculaire
            AngleMaxAxeToFace = 45.0
            ' The clamp family's "d" parameter gives the inside diameter; if the family has no
            ' such parameter, InsideDiameter stays 0 and the minimum length becomes 0 / 2 + 30 =
            ' 30.
            Dim diamParam As Parameter = eClamp.LookupParameter("d")
            Dim InsideDiameter As Double
            If diamParam IsNot Nothing Then
                InsideDiameter = diamParam.AsDouble
            End If

            ' The internal-unit diameter is converted and then used as millimetres to build the
            ' minimum length.
            DiameterInmm = CsConvertUnitUtils.ConvertValueFromInternalUnits(InsideDiameter, UnitDisplayType.Revit)
            LengthMinAxeToFace = (DiameterInmm / 2) + 30.0

            'Get Center of Clamp
            Dim eClampOrigin As XYZ = TryCast(eClamp.Location, LocationPoint).Point

            'Project the center origin to the PlanarFace
            'And inout point can be outside the face
            Dim PtIn As IntersectionResult = PlanarFace.Project(eClampOrigin)
            ' Face.Project returns Nothing when the point does not project onto the face, and that
            ' case becomes the "no intersection" message.
            If PtIn IsNot Nothing Then

                ' IntersectionPoint is the foot of the perpendicular from the clamp centre on the
                ' face, so the line built next is normal to the face.
                IntersectionPoint = PtIn.XYZPoint
                UnitsExtensionMethods.XyzToString(IntersectionPoint, UnitDisplayType.Smb_mm)
                UnitsExtensionMethods.FeetToUnit(PtIn.Distance, UnitDisplayType.Smb_mm, 4)

                'Test : le Point d'intersection est dans le scope de la Face
                Dim Inside As Boolean = PlanarFace.IsInside(New UV(eClampOrigin.X, eClampOrigin.Y), PtIn)

                ' The line runs from the clamp centre to the face; its length is the rod length
                ' and its direction is checked against the pipe.
                LineAboveFace = Line.CreateBound(eClampOrigin, IntersectionPoint)
                ' Without a pipe the line is returned unchecked, because ControlValues needs the
                ' pipe direction.
                If ePipe IsNot Nothing Then
                    'Evaluate if Distance between Pipe and Face is conforme
                    If Not ControlValues(ePipe.GetCurve().GetEndPoint(1) - ePipe.GetCurve().GetEndPoint(0), LineAboveFace, AngleMaxAxeToFace, LengthMinAxeToFace, ErrorMessage) = TypeError.None Then
                        LineAboveFace = Nothing
                    End If
                End If
            Else : ErrorMessage = "Aucune intersection entre le tuyau et la Face !."
            End If
        End If
        ' The result is Nothing on cancel, on a failed projection or on a failed check; otherwise
        ' it is the clamp-to-face line.
        Return LineAboveFace
    End Function
    ''' <summary>
    ''' CalculateLinePlanarFace : Calcule la ligne entre l'axe du tuyau et une face PlanarFace
    ''' </summary>
    ''' <param name="uidoc"></param>
    ''' <param name="SelectedPipeOrDuct"></param>
    ''' <param name="SelectedFace"></param>
    ''' <param name="eReference"></param>
    ''' <param name="IntersectionPoint">Point d'intersection entre l'axe du tuyau et la face</param>
    ''' <param name="ErrorMessage"></param>
    ''' <returns></returns>
    Public Shared Function CalculateLinePlanarFace(uidoc As UIDocument, SelectedPipeOrDuct As CsSelectionPipeOrDuctUtils, ByRef SelectedFace As Face, ByRef eReference As Reference, ByRef IntersectionPoint As XYZ, ByRef ErrorMessage As String) As Line
        ' This overload starts from the pipe's median point instead of a clamp. SelectedFace is
        ' returned to the caller as well, and ErrorMessage carries the reason for a Nothing
        ' result.
        Dim LineAboveFace As Line = Nothing
        Dim esc As Boolean
        Dim AngleMaxAxeToFace As Double
        Dim LengthMinAxeToFace As Double
        ' The picked face and its reference are written back through the ByRef parameters before
        ' any geometry is computed.
        SelectedFace = CsSelectionGeometrieUtils.SelectFace(uidoc, eReference, String.Empty, esc)
        ' A cancelled pick returns Nothing at once, so the later esc test always sees False.
        If esc Then Return LineAboveFace

        Dim faceBox As BoundingBoxUV = SelectedFace.GetBoundingBox()
        ' The centre of the face's UV bounding box is taken; for example Min (0,0) and Max (4,2)
        ' give (2,1), which Evaluate turns into a model point.
        Dim faceCtr As UV = (faceBox.Max + faceBox.Min) / 2.0
        Dim faceOrigin As XYZ = SelectedFace.Evaluate(faceCtr)
        SelectedFace.ComputeDerivatives(faceCtr)


        ' This is the point on the pipe axis nearest the face centre; see GetOrthogonalProjection.
        Dim ProjectPoint = GetOrthogonalProjection(SelectedPipeOrDuct, faceOrigin)

        If Not (esc) Then
            ' DirectCast throws InvalidCastException if the picked face is not planar, so only
            ' planar faces get past this point.
            Dim PlanarFace As PlanarFace = DirectCast(SelectedFace, PlanarFace)

            'Angle maximum entre les deux lignes: pour exemple; l'angle entre l'axe du tuyau et l'axe du colier est-il trop différent de 90° 
            'et ne pouvant pas se mettre de façon perpendiculaire
            AngleMaxAxeToFace = 45.0
            ' For example a 50 mm pipe gives 25 + 30 = 55 mm as the shortest allowed distance from
            ' the axis to the face.
            LengthMinAxeToFace = (SelectedPipeOrDuct.DiameterInmm / 2) + 30.0

            'Get the intersection point, Between Pipe axe and planar face
            Dim strMedianLinePoint As String = UnitsExtensionMethods.PointToString(SelectedPipeOrDuct.MedianLinePoint, UnitDisplayType.Revit)


            'Project the center origin to the PlanarFace
            'And inout point can be outside the face
            Dim PtIn As IntersectionResult = SelectedFace.Project(SelectedPipeOrDuct.MedianLinePoint)
            ' Project returns Nothing when the median point has no projection on the face; the
            ' Else branch then sets the error message.
            If PtIn IsNot Nothing Then
                IntersectionPoint = PtIn.XYZPoint
                UnitsExtensionMethods.XyzToString(IntersectionPoint, UnitDisplayType.Smb_mm)
                UnitsExtensionMethods.FeetToUnit(PtIn.Distance, UnitDisplayType.Smb_mm, 4)

                Dim Inside As Boolean = SelectedFace.IsInside(New UV(SelectedPipeOrDuct.PickedPoint.X, SelectedPipeOrDuct.PickedPoint.Y), PtIn)

                ' The line runs from the pipe axis to the face and is normal to the face, so its
                ' angle to the pipe shows how square the face is to the conduit.
                LineAboveFace = Line.CreateBound(SelectedPipeOrDuct.MedianLinePoint, IntersectionPoint)
                ' A failed check clears the line, and ControlValues has already written the reason
                ' into ErrorMessage.
                If ControlValues(SelectedPipeOrDuct.Vector, LineAboveFace, AngleMaxAxeToFace, LengthMinAxeToFace, ErrorMessage) = TypeError.None Then
                Else : LineAboveFace = Nothing
                End If
            Else
                Dim y = SelectedFace.Intersect(SelectedPipeOrDuct.Curve)

                PtIn = SelectedFace.Project(SelectedPipeOrDuct.MedianLinePoint)
                PtIn = PlanarFace.Project(SelectedPipeOrDuct.MedianLinePoint)
                ' The result stays Nothing in this branch.
                ErrorMessage = "Aucune intersection entre le tuyau et la Face !."
            End If
        End If
        Return LineAboveFace
    End Function

#End Region
#Region " Control "
    ''' <summary>
    ''' ControlValues : Controle la ligne Line ( Parallele, Perpendiculaire, Longuer )
    ''' </summary>
    ''' <param name="PipeOrDuctVecteur">Vecteur de la Canalisation</param>
    ''' <param name="AboveLine">Ligne à contrôler</param>
    ''' <param name="AngleMax">Angle maximun entre la ligne à contrôler et la Canalisation</param>
    ''' <param name="LengthMin">Longuer minimun de la ligne à contrôler</param>
    ''' <param name="ErrorMessage">String: message d'erreur</param>
    ''' <returns></returns>
    Public Shared Function ControlValues(PipeOrDuctVecteur As XYZ, AboveLine As Line, AngleMax As Double, LengthMin As Double, ByRef ErrorMessage As String) As TypeError
        ' ErrorMessage is cleared first, so a None result always comes with an empty message.
        ErrorMessage = String.Empty
        Dim Rte As TypeError = TypeError.None

        Dim direction1 As XYZ = PipeOrDuctVecteur
        ' direction2 points from the line's start (the axis) to its end (the face).
        Dim direction2 As XYZ = AboveLine.GetEndPoint(1) - AboveLine.GetEndPoint(0)

        Dim bCollinear As Boolean = CsGeometrieUtils.IsCollinear(direction1, direction2)
        Dim bParallel As Boolean = CsGeometrieUtils.IsParallel(direction1, direction2)
        Dim bPerpendicular As Boolean = CsGeometrieUtils.IsPerpendicular(direction1, direction2)
        ' AngleTo gives 0 to π radians, and the result is converted to degrees rounded to 4
        ' places; a line square to the pipe gives 90.
        Dim AngleToFace As Double = Math.Round(CsConvertUnitUtils.ConvertRadianToDegrees(direction1.AngleTo(direction2)), 4)
        ' The length is turned from feet into millimetres so it can be compared with LengthMin,
        ' which callers build in millimetres.
        Dim DistInMM As Double = UnitsExtensionMethods.FeetToMilimeter(AboveLine.Length)
        'Verification
        If Rte = TypeError.None Then
            ' The checks run in a fixed order (parallel, angle, length), and only the first
            ' failure is reported.
            If bParallel = True Then
                ErrorMessage = "Le tuyau et la Face ne doivent pas être Parallèles !."
                Rte = TypeError.IsParallel
            End If
        End If
        If Rte = TypeError.None Then
            If bPerpendicular = False Then
                ' Because the second term is never smaller than the first, the test is |90 −
                ' AngleToFace| > AngleMax: with AngleMax 45, 30° fails (60 > 45) while 120° passes
                ' (30 ≤ 45).
                If (90.0 - AngleToFace) > AngleMax Or (Math.Abs(90.0 - AngleToFace)) > AngleMax Then
                    ErrorMessage = "l'angle entre le tuyau et la Face doit pas être supérieur à " + AngleMax.ToString + "° !."
                    Rte = TypeError.IsPerpendicular
                End If
            End If
        End If
        If Rte = TypeError.None Then
            ' For example a line of 0.25 ft is 76.2 mm, which is TooShort against an 80 mm
            ' minimum.
            If DistInMM < LengthMin Then
                ErrorMessage = "La distance entre l'axe du tuyau et la Face ne doit pas être inférieur à " + LengthMin.ToString + "mm !."
                Rte = TypeError.TooShort
            End If
        End If

        ' The result is None, or the first failing check; IsPerpendicular is the code returned
        ' when the angle is too far from square.
        Return Rte
    End Function
#End Region
    ''' <summary>
    ''' The results of ControlValues; each value carries a Description attribute with a short label.
    ''' </summary>
    Public Enum TypeError
        <Description("Aucune")> None
        <Description("Is_Parallel")> IsParallel
        <Description("Is_Perpendicular")> IsPerpendicular
        <Description("Too_Short")> TooShort
    End Enum


    ''' <summary>
    ''' El is cast to Instance, so this throws for elements that are not instances; the options are
    ''' not used to compute the transform.
    ''' </summary>
    Public Shared Function GetInstanceTransform(El As Element, gOptions As Options) As Transform
        Dim Inst As Instance = DirectCast(El, Instance)
        Return Inst.GetTransform()
    End Function
    ''' <summary>
    ''' Get the list of the faces for an element
    ''' </summary>
    ''' <param name="El"></param>
    ''' <param name="gOptions"></param>
    ''' <param name="InstGeom"></param>
    ''' <returns></returns>
    Public Shared Function GetPlanarFacesFromElement(El As Element, gOptions As Options, InstGeom As Boolean) As List(Of PlanarFace)
        ' The solids are gathered with GetSolidsFromElement, and then every face of every solid is
        ' flattened into one list.
        Dim solids As List(Of Solid) = GetSolidsFromElement(El, gOptions, InstGeom)
        ' The exact type test keeps only faces whose runtime type is PlanarFace; cylindrical and
        ' other curved faces are dropped.
        Return (From sl As Solid In solids, slf As Face In sl.Faces Where slf.GetType Is GetType(PlanarFace) Select slf).Cast(Of PlanarFace)().ToList

    End Function
    ''' <summary>
    ''' Find solids in geometry element
    ''' </summary>
    ''' <param name="El"></param>
    ''' <param name="gOptions"></param>
    ''' <returns></returns>
    Public Shared Function GetSolidsFromElement(El As Element, gOptions As Options, InstGeom As Boolean) As List(Of Solid)
        ' The geometry depends on gOptions (view, detail level, references), so face Ids and
        ' references match only geometry built with the same options.
        Dim geomElem As GeometryElement = El.Geometry(gOptions)
        Return GetSolids(geomElem, InstGeom)
    End Function

    ''' <summary>
    ''' Recursivly add solids found in geometry element
    ''' </summary>
    ''' <param name="geomElem"></param>
    ''' <returns></returns>
    Private Shared Function GetSolids(geomElem As GeometryElement, instGeom As Boolean) As List(Of Solid)
        ' These are the solids lying directly in this geometry level; geometry instances are
        ' handled in the loop below.
        Dim solids As List(Of Solid) = (From J In geomElem Where J.GetType Is GetType(Solid) Select J, S = DirectCast(J, Solid)).Select(Function(a) a.S).ToList()

        ' Each nested GeometryInstance is expanded: instance geometry is in model coordinates,
        ' symbol geometry is in the family's own coordinates.
        For Each geomInst In (From J In geomElem Where J.GetType Is GetType(GeometryInstance) Select J, GI = DirectCast(J, GeometryInstance)).Select(Function(a) a.GI)
            Dim geomInstance As GeometryElement = Nothing
            If instGeom Then
                geomInstance = geomInst.GetInstanceGeometry()
            Else
                geomInstance = geomInst.GetSymbolGeometry()
            End If

            ' Deeper levels are always read as symbol geometry, because the recursion passes False
            ' whatever instGeom was.
            Dim tmpSolids As List(Of Solid) = GetSolids(geomInstance, False)
            If tmpSolids.Count > 0 Then
                solids.AddRange(tmpSolids)
            End If
        Next

        Return solids
    End Function
    ''' <summary>
    ''' Calcule l'intersection de la perpendiculaire entre l'axe du tuyau et la Face ou du colier
    ''' </summary>
    ''' <param name="SelectedElement"></param>
    ''' <param name="CenterFace"></param>
    ''' <returns></returns>
    Public Shared Function GetOrthogonalProjection(SelectedElement As CsSelectionPipeOrDuctUtils, CenterFace As XYZ) As XYZ
        'Get the Vector to the Center Face
        Dim vector1 As XYZ = CenterFace - SelectedElement.MedianLinePoint
        ' vector1 points from the median point to the face centre; vector2 is a half-axis toward
        ' the start, switched to the end half when IsSameDirection reports otherwise.
        Dim vector2 As XYZ = SelectedElement.Start - SelectedElement.MedianLinePoint
        Dim MinAngle As Double = 0.0
        Dim Angle As Double = 0.0

        'Test if vector are in the same direction
        If Not CsGeometrieUtils.IsSameDirection(vector1, vector2, MinAngle) Then
            'Use the Othervector 
            vector2 = SelectedElement.End - SelectedElement.MedianLinePoint
        End If

        'Angle between the 2 vectors
        MinAngle = CsGeometrieUtils.AngleVectors(vector1, vector2, True)
        ' Math.Cos below treats Angle as radians, so AngleVectors is expected to return radians
        ' here.
        Angle = CsGeometrieUtils.AngleVectors(vector1, vector2, False)

        ' du is the scalar projection of vector1 on the axis; for example |vector1| = 2 ft at 60°
        ' gives du = 1 ft, so the result lies 1 ft from the median point along vector2.
        Dim du As Double = vector1.GetLength * Math.Cos(Angle)
        Dim dut As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(du, UnitDisplayType.Smb_mm)

        'Create the inserion Point
        Return SelectedElement.MedianLinePoint + (du * vector2.Normalize)
    End Function
    ''' <summary>
    ''' SetFixation: Alimente le parametre "L_Fix" avec la longeur de la ligne Line
    ''' </summary>
    ''' <param name="fis">FamilyInstance</param>
    ''' <param name="length">Double: Longeur de la ligne</param>
    ''' <param name="ErrorMessage"></param>
    ''' <returns>Boolean</returns>
    Public Shared Function SetFixation(fis As FamilyInstance, length As Double, ByRef ErrorMessage As String) As Boolean

        With fis
            ' The parameter is looked up by name; a family without "L_Fix", or with a read-only
            ' one, is left unchanged.
            Dim param As Parameter = .LookupParameter("L_Fix")
            If param IsNot Nothing Then
                If param.IsReadOnly = False Then
                    ' The length is set in internal feet as given; callers pass a Line length.
                    .LookupParameter("L_Fix").Set(length)
                End If
            End If

        End With
        ' The result is True in every case and ErrorMessage is never written, so callers cannot
        ' tell whether L_Fix was set.
        Return True
    End Function
    ''' <summary>
    ''' This copies the display string of the pipe system's "Type" parameter into the clamp's "Type
    ''' System Dependency" parameter.
    ''' </summary>
    Public Shared Sub SetPipeSystemParameters(ByVal eClamp As FamilyInstance, ByVal ePipe As Pipe)

        Dim par As Parameter
        For Each par In eClamp.Parameters
            ' Under Option Compare Text this name test ignores case; only the first matching
            ' parameter is set before the method returns.
            If par.Definition.Name = "Type System Dependency" Then
                ' The pipe must belong to an MEP system that has a "Type" parameter; otherwise
                ' MEPSystem or LookupParameter yields Nothing and this line throws.
                par.Set(ePipe.MEPSystem.LookupParameter("Type").AsValueString)
                Return
            End If
        Next
    End Sub
    ''' <summary>
    ''' This is the duct counterpart of SetPipeSystemParameters and follows the same first-match
    ''' rule and the same need for a system "Type" parameter.
    ''' </summary>
    Public Shared Sub SetDuctSystemParameters(ByVal eClamp As FamilyInstance, ByVal eDuct As Duct)

        Dim par As Parameter
        For Each par In eClamp.Parameters
            If par.Definition.Name = "Type System Dependency" Then
                par.Set(eDuct.MEPSystem.LookupParameter("Type").AsValueString)
                Return
            End If
        Next
    End Sub
    ''' <summary>
    ''' The result is the reference of the pipe's centre-line curve, used as one side of the
    ''' alignment constraints in SetAlignement.
    ''' </summary>
    Public Shared Function GetCenterline(ePipe As Pipe) As Reference
        Dim opt As New Options
        opt.ComputeReferences = True
        opt.IncludeNonVisibleObjects = True
        ' Options.View and DetailLevel cannot both be set, so the detail level is used only when
        ' there is no active view.
        If Not ePipe.Document.ActiveView Is Nothing Then
            opt.View = ePipe.Document.ActiveView
        Else
            opt.DetailLevel = ViewDetailLevel.Fine
        End If

        Dim geomElement As GeometryElement = ePipe.Geometry(opt)

        ' The first Line in the pipe geometry is taken as the centre line; Nothing is returned
        ' when the geometry holds no line.
        For Each geomObj As GeometryObject In geomElement
            Dim geomLine As Line = TryCast(geomObj, Autodesk.Revit.DB.Line)
            If geomLine IsNot Nothing Then
                Return geomLine.Reference
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' The result is the reference of the first Line found in the clamp's instance geometry, in the
    ''' active view.
    ''' </summary>
    Public Shared Function CenterXRef(doc As Document, ByVal fis As FamilyInstance) As Reference
        Dim opt As New Options
        opt.ComputeReferences = True
        opt.IncludeNonVisibleObjects = True
        opt.View = doc.ActiveView
        ' The first geometry object is taken to be the family's GeometryInstance; any other type
        ' gives Nothing here, and the loop below then throws.
        Dim gi As GeometryInstance = TryCast(fis.Geometry(opt).First(), GeometryInstance)

        For Each geomObj As GeometryObject In gi.GetInstanceGeometry()
            Dim geomLine As Line = TryCast(geomObj, Autodesk.Revit.DB.Line)
            If geomLine IsNot Nothing Then
                Return geomLine.Reference
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' The clamp is locked to the pipe centre line, first on its left/right centre plane and then
    ''' on its front/back centre plane. For each plane, every non-template plan and section view is
    ''' tried until one accepts the alignment.
    ''' </summary>
    Friend Shared Sub SetAlignement(ByVal doc As Document, ByVal Clamp As FamilyInstance, ByVal ePipe As Pipe)


        Dim myElements As New List(Of Element)
        Dim refPlaneFilter As New ElementClassFilter(GetType(ReferencePlane))
        Dim viewClassFilter As New ElementClassFilter(GetType(View))
        Dim ClassORFilter As New LogicalOrFilter(refPlaneFilter, viewClassFilter)
        Dim collector As New FilteredElementCollector(doc)

        myElements.AddRange(collector.WherePasses(ClassORFilter).ToElements())

        Dim vfilter = New ElementMulticlassFilter(New List(Of Type)() From {GetType(ViewPlan), GetType(ViewSection)})
        Dim coll = (New FilteredElementCollector(doc)).WherePasses(vfilter)
        Dim vcoll = (From v As View In coll.Cast(Of View)() Where v.IsTemplate = False)
        ' GetReferences returns the clamp family's references of the given type; the family must
        ' define at least one, or index 0 throws.
        Dim refsARr As IList(Of Reference) = Clamp.GetReferences(FamilyInstanceReferenceType.CenterLeftRight)
        Dim CurrentRef As Reference = refsARr(0)
        Dim e As Element = doc.GetElement(CurrentRef)
        Dim GeoObject As GeometryObject = e.GetGeometryObjectFromReference(CurrentRef)
        If GeoObject Is Nothing Then
            'Reference Plane One
            Dim RPl As ReferencePlane = TryCast(e, ReferencePlane)


            If RPl IsNot Nothing Then
                Dim ori As XYZ = RPl.GetPlane().Origin

            End If

            'Grid
            Dim Gr As Grid = TryCast(e, Grid)
            If Gr IsNot Nothing Then
                Dim ori As XYZ = Gr.Curve.GetEndPoint(0)

            End If
        Else
            Dim al As Line = TryCast(GeoObject, Line)
            If al IsNot Nothing Then
                Dim ori As XYZ = al.GetEndPoint(0)

            End If
            Dim af As PlanarFace = TryCast(GeoObject, PlanarFace)
            If af IsNot Nothing Then
                Dim ori As XYZ = af.Origin

            End If

        End If

        'Reference Plane Two
        Dim ref As Reference
        ref = refsARr(0)
        Dim CurrentRefType As FamilyInstanceReferenceType = Clamp.GetReferenceType(ref)

        ' vcoll is a deferred query, so it is evaluated again for each of the two loops.
        For Each myView As View In vcoll
            Dim ViewName As String = myView.Name
            Dim ViewType As ViewType = myView.ViewType
            Dim SuperviewDirection As XYZ = myView.ViewDirection
            Dim UpDirection As XYZ = myView.UpDirection

            Try
                ' NewAlignment throws when the two references cannot be aligned in that view; the
                ' exception is swallowed, and the next view is tried.
                Dim AlignB As Dimension = doc.Create.NewAlignment(myView, GetCenterline(ePipe), refsARr.Item(0))
                Exit For
            Catch ex As Exception

            End Try

        Next
        ' The second pass uses the front/back centre reference, and its first successful alignment
        ' ends the whole method.
        refsARr = Clamp.GetReferences(FamilyInstanceReferenceType.CenterFrontBack)
        Dim CurrentRefLeft As Reference = refsARr(0)

        ref = refsARr(0)
        CurrentRefType = Clamp.GetReferenceType(ref)

        For Each myView As View In vcoll
            Dim ViewName As String = myView.Name
            Dim ViewType As ViewType = myView.ViewType
            Dim SuperviewDirection As XYZ = myView.ViewDirection
            Dim UpDirection As XYZ = myView.UpDirection

            Try
                Dim AlignB As Dimension = doc.Create.NewAlignment(myView, GetCenterline(ePipe), refsARr.Item(0))
                Exit Sub
            Catch ex As Exception

            End Try

        Next

    End Sub

    ''' <summary>
    ''' A ClampSchema entity is written on the clamp and True is returned; when the schema is not
    ''' registered in the session, nothing is written and False is returned.
    ''' </summary>
    Friend Shared Function SetDataExtention(doc As Document, AddinVersion As String, VersionSchema As String, eClamp As FamilyInstance, ePipe As Pipe, eReference As Reference, eDependencyId As ElementId, ePositionOfPipe As XYZ, ePositionOfFace As XYZ, eLenghtOfStartPipe As Double) As Boolean
        Dim isSaved As Boolean

        Dim ClampSchema As Schema = Nothing
        Dim schemaList As IList(Of Schema)
        schemaList = Schema.ListSchemas()
        ' Lookup finds only schemas already created or loaded in this session, so this method
        ' depends on the schema being registered beforehand.
        ClampSchema = Schema.Lookup(New Guid("85779B6F-992E-4212-877A-E596EF5F3FD6")) 'ClampSchemaGuid
        If ClampSchema IsNot Nothing Then
            Dim entity As New Entity(ClampSchema)
            With entity
                .Set(Of String)(ClampSchema.GetField("VersionAddIn"), AddinVersion)
                .Set(Of String)(ClampSchema.GetField("VersionSchema"), "2.0")
                ' The pipe Id and the face reference are stored so the face can be found again
                ' later.
                .Set(Of ElementId)(ClampSchema.GetField("PipeId"), ePipe.Id)
                ' Without a face reference the storage holds InvalidElementId and an empty stable
                ' representation.
                If eReference Is Nothing Then
                    .Set(Of ElementId)(ClampSchema.GetField("ReferenceId"), Autodesk.Revit.DB.ElementId.InvalidElementId)
                    .Set(Of String)(ClampSchema.GetField("StableRepresentation"), String.Empty)
                Else
                    .Set(Of ElementId)(ClampSchema.GetField("ReferenceId"), eReference.ElementId)
                    ' The stable representation is the string later parsed by GetFaceId and by the
                    ' string overload of GetInstanceFaceRepresentation.
                    .Set(Of String)(ClampSchema.GetField("StableRepresentation"), eReference.ConvertToStableRepresentation(doc))
                End If

                .Set(Of ElementId)(ClampSchema.GetField("DependencyId"), eDependencyId)

                ' The two positions and the start length are written with the centimetre unit id,
                ' which must match the unit spec of these schema fields.
                .Set(Of XYZ)(ClampSchema.GetField("PositionOfPipe"), ePositionOfPipe, UnitTypeId.Centimeters)
                .Set(Of XYZ)(ClampSchema.GetField("PositionOfFace"), ePositionOfFace, UnitTypeId.Centimeters)
                .Set(Of Double)(ClampSchema.GetField("LenghtOfStartPipe"), eLenghtOfStartPipe, UnitTypeId.Centimeters)

            End With
            ' SetEntity replaces any entity of the same schema already on the clamp, so a clamp
            ' keeps only its latest record.
            eClamp.SetEntity(entity)
            isSaved = True
        End If

        ' The stored schema version is always the literal "2.0", whatever VersionSchema holds.
        Return isSaved
    End Function
    ''' <summary>
    ''' The clamp family symbol for a pipe or duct is chosen here; the caller must treat Nothing as
    ''' "cancel placement".
    ''' </summary>
    Public Shared Function GetClampFamilySymbol(doc As Document, ObjClamp As CsClampUtils, PipeDiameterInmm As Double, SelectionType As SelectedConduitType) As FamilySymbol
        Dim PipeClampMissing As Boolean
        Dim DuctClampMissing As Boolean

        Dim ClampU As CsClampUtils = Nothing
        Dim MainInstruction As String = String.Empty
        Dim MainContent As String = String.Empty
        Dim ExpandedContent As String = String.Empty
        Select Case SelectionType
            Case SelectedConduitType.Pipe
                ' For pipes the caller's CsClampUtils is used; for ducts a separate one is built
                ' from the duct clamp settings.
                ClampU = ObjClamp
                ' PipeClampMissing and DuctClampMissing are True when no default clamp is found. Either
                ' one makes the dialog below appear.
                PipeClampMissing = ClampU.GetDefaultClamp Is Nothing
                MainInstruction = "Place un collier sur une Canalisation"
                MainContent = "Vous pouvez Annuler la commande et définir les valeurs par défaut, ou continuer avec le collier par défaut"
                ExpandedContent = "Ne trouve pas le collier par défaut pour les Canalisations !."
            Case SelectedConduitType.Duct
                ClampU = New CsClampUtils(doc, BuiltInSettings.Clamp_Ducts_For_Demo, False, False)
                DuctClampMissing = ClampU.GetDefaultClamp Is Nothing
                MainInstruction = "Place un collier sur une gaine"
                MainContent = "Vous pouvez Annuler la commande et définir les valeurs par défaut, ou continuer avec le collier par défaut"
                ExpandedContent = "Ne trouve pas le collier par défaut pour les Gaines !."
        End Select
        ' At most one of the two flags can be True, since each Case sets only its own flag.
        If PipeClampMissing Or DuctClampMissing Then
            Dim MsgDialog As New TaskDialog("Placer un collier !.")
            Dim DialogResult = MessageClampNoFound(MsgDialog, MainInstruction, MainContent, ExpandedContent)

            ' AllowCancellation is False, so the dialog can close only through one of its two
            ' command links.
            Select Case DialogResult
                Case TaskDialogResult.CommandLink1
                    Select Case SelectionType
                        Case SelectedConduitType.Pipe
                            Return Nothing
                        Case SelectedConduitType.Duct
                            ' For ducts, "continue" falls back to the caller's object, so later
                            ' steps use the pipe clamp setup.
                            ClampU = ObjClamp
                    End Select
                Case TaskDialogResult.CommandLink2
                    ' "Cancel all" returns Nothing for both conduit types.
                    Return Nothing

            End Select
        End If
        ' All three symbols are read from whichever CsClampUtils was chosen; DefaultFamilySymbol
        ' may still be Nothing here.
        Dim DefaultFamilySymbol As FamilySymbol = ClampU.GetDefaultClamp()
        Dim BigFamilySymbol As FamilySymbol = ClampU.GetBigClamp()
        Dim SmallFamilySymbol As FamilySymbol = ClampU.GetSmallClamp()
        Dim ClampSetting As SettingsClamps = ClampU.Settings
        Dim DiameterInmm As Double = PipeDiameterInmm
        'Use AutoDiameter
        If ClampSetting.AutoDiameterOn Then
            'Get Big or Small Family Symbol
            If Not BigFamilySymbol Is Nothing AndAlso Not SmallFamilySymbol Is Nothing Then
                ' The big/small choice is made only when both symbols exist; for example with
                ' AutoBigDiameter = 100, a 110 mm pipe gets the big clamp and an 80 mm pipe gets
                ' the small one.
                If DiameterInmm >= ClampSetting.AutoBigDiameter Then
                    Return BigFamilySymbol
                Else
                    Return SmallFamilySymbol
                End If
            Else : Return DefaultFamilySymbol
            End If
        Else : Return DefaultFamilySymbol
        End If
    End Function

    ''' <summary>
    ''' A fixed-layout error dialog with two command links is built, and the link the user clicks is
    ''' returned.
    ''' </summary>
    Private Shared Function MessageClampNoFound(ByRef td As TaskDialog, MainInstruction As String, MainContent As String, ExpandedContent As String) As TaskDialogResult
        With td
            ' A fixed Id identifies this dialog to Revit each time it is shown.
            .Id = "{5F31ACEA-57D0-4CCF-BECD-067CB0AA56B5}"
            .MainIcon = TaskDialogIcon.TaskDialogIconError

            .TitleAutoPrefix = False
            .AllowCancellation = False
            .MainInstruction = MainInstruction
            .MainContent = MainContent
            .ExpandedContent = ExpandedContent
            .FooterText = "Choisissez l'action à exécuter..."

            .AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Continuer en choisissant le collier par défaut...")
            .AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Tout Annuler...")

            ' CommandLink1 ("continue") is the default answer.
            .DefaultButton = TaskDialogResult.CommandLink1

            Return td.Show()
        End With
    End Function
    ''' <summary>
    ''' Calculer les Solides '
    ''' </summary>
    ''' <param name="El"></param>
    ''' <param name="options"></param>
    ''' <returns></returns>
    Private Function GetSolidsFromElement(El As Element, options As Options) As List(Of Solid)
        ' This instance overload always expands nested instances as instance geometry.
        Dim geomElem As GeometryElement = El.Geometry(options)
        Return GetSolids(geomElem)
    End Function

    ''' <summary>
    ''' Recursively add solids found in geometry element
    ''' </summary>
    ''' <param name="geomElem"></param>
    ''' <returns></returns>
    Private Function GetSolids(geomElem As GeometryElement) As List(Of Solid)
        ' TryCast is used instead of DirectCast, but the exact type test already guarantees that
        ' the cast succeeds.
        Dim solids As List(Of Solid) = (From J In geomElem Where J.GetType Is GetType(Solid) Select J, S = TryCast(J, Solid)).Select(Function(a) a.S).ToList()
        Dim instSolids As New List(Of Solid)

        For Each geomInst In (From J In geomElem Where J.GetType Is GetType(GeometryInstance) Select J, GI = TryCast(J, GeometryInstance)).Select(Function(a) a.GI)
            ' Unlike the Shared GetSolids, every nesting level here uses GetInstanceGeometry, so
            ' all solids come back in model coordinates.
            Dim geomInstance As GeometryElement = geomInst.GetInstanceGeometry()
            Dim tmpSolids As List(Of Solid) = GetSolids(geomInstance)
            If tmpSolids.Count > 0 Then
                solids.AddRange(tmpSolids)
            End If
        Next

        Return solids
    End Function

    ''' <summary>
    ''' Calculer les Faces
    ''' </summary>
    ''' <param name="application"></param>
    ''' <param name="element"></param>
    ''' <param name="geoOptions"></param>
    Private Sub GetAndTransformSolidInfo(application As Autodesk.Revit.ApplicationServices.Application, element As Element, geoOptions As Options)
        ' The solids of each geometry instance are read in symbol coordinates, and the face mesh
        ' vertices and edge tessellation points are mapped into model coordinates.
        Dim geomElem As GeometryElement = element.Geometry(geoOptions)

        For Each geoObj As GeometryObject In geomElem
            Dim geoInst As GeometryInstance = TryCast(geoObj, GeometryInstance)
            If geoInst IsNot Nothing Then
                ' Only symbol geometry is read here, and the instance transform below maps it into
                ' the model.
                For Each geoSymbol As GeometryObject In geoInst.SymbolGeometry
                    Dim geoSolid As Solid = TryCast(geoSymbol, Solid)
                    ' Solids with no faces or no edges are skipped, since they give no points.
                    If geoSolid IsNot Nothing AndAlso geoSolid.Faces.Size <> 0 AndAlso geoSolid.Edges.Size <> 0 Then
                        ' The instance transform is the one that maps symbol geometry into model
                        ' coordinates.
                        Dim geomTrans As Transform = geoInst.Transform

                        For Each geoFace As Face In geoSolid.Faces
                            Dim faceMesh As Mesh = geoFace.Triangulate()

                            ' Get the points defining the face.
                            For Each Pt As XYZ In faceMesh.Vertices
                                ' Each mesh vertex is transformed the same way as the edge points
                                ' below, so both point sets share one coordinate system.
                                Dim TransPt As XYZ = geomTrans.OfPoint(Pt)
                            Next Pt
                        Next geoFace


                        For Each geoEdge As Edge In geoSolid.Edges
                            For Each pt As XYZ In geoEdge.Tessellate()
                                Dim TransPt As XYZ = geomTrans.OfPoint(pt)
                            Next pt
                        Next geoEdge

                    End If
                Next geoSymbol
            End If
        Next geoObj

    End Sub
    ''' <summary>
    ''' A face is resolved from a reference. A planar face on an unmodified family instance is
    ''' looked up again in its instance geometry by face Id; in every other case the referenced
    ''' object is returned as a planar face, or Nothing if it is not planar.
    ''' </summary>
    Public Shared Function GetInstanceFaceRepresentation(doc As Document, Elm As Element, Ref As Reference) As Face
        Dim SelectedElement As Element = doc.GetElement(Ref)
        Dim geoObject As GeometryObject = SelectedElement.GetGeometryObjectFromReference(Ref)
        Dim Opt As New Options() With {
            .ComputeReferences = True,
            .DetailLevel = ViewDetailLevel.Fine,
            .IncludeNonVisibleObjects = False
        }
        ' selectedFace is Nothing when the reference points at a non-planar object, and that
        ' Nothing is what the method then returns.
        Dim selectedFace As PlanarFace = TryCast(geoObject, PlanarFace)
        Dim resultFace As Face = selectedFace

        ' The type test also accepts subclasses of FamilyInstance, such as curtain panels.
        If TypeOf geoObject Is PlanarFace AndAlso TypeOf SelectedElement Is FamilyInstance Then
            Dim famInst As FamilyInstance = TryCast(SelectedElement, FamilyInstance)
            ' An instance with modified geometry (for example joined or cut) does not go through
            ' the face-Id lookup.
            If (famInst IsNot Nothing And Not famInst.HasModifiedGeometry) Then
                Dim Instance3DTransform As Transform = GetInstanceTransform(doc.GetElement(Ref), Opt)
                ' The matching uses only the face Id; the face that comes back is taken from
                ' instance geometry built with the Opt options above.
                resultFace = FindPlanarFaceMatching(doc.GetElement(Ref), selectedFace, geoObject.Id, Instance3DTransform)
                Return resultFace
            End If
        End If
        ' Here resultFace is either the original planar face or Nothing.
        Return resultFace

    End Function
    ''' <summary>
    ''' A face is resolved from a stored stable representation: the string is split on ':' to get a
    ''' face index, and the method returns the first face whose own stable representation or Id
    ''' matches.
    ''' </summary>
    Public Shared Function GetInstanceFaceRepresentation(doc As Document, Elm As Element, StableRepresentation As String) As Face

        Dim Opt As Options = New Options() With {.ComputeReferences = True, .DetailLevel = ViewDetailLevel.Fine, .IncludeNonVisibleObjects = False}
        Dim geomElem As GeometryElement = Elm.Geometry(Opt)

        Dim geomElemI As GeometryElement = Nothing

        Dim faceIndex As Integer = 0
        Dim stableSuffix As String = String.Empty
        ' Exactly three parts means the face belongs to a solid directly under the element; any
        ' other count is read as a face inside a geometry instance and needs at least six parts.
        Dim parts As String() = StableRepresentation.Split(New Char() {":"c})

        ' For example "x:7:y" has three parts, so the whole string is the suffix and 7 is the face
        ' index.
        If parts.Length = 3 Then
            ' This is a faces found directly from the solid
            stableSuffix = parts(0) & ":" & parts(1) & ":" & parts(2)
            geomElemI = geomElem

            ' CInt throws if the index part is not a number.
            faceIndex = CInt(parts(1))
        Else
            ' This is a face found from a geometry instance
            stableSuffix = parts(3) & ":" & parts(4) & ":" & parts(5)
            ' For instance faces the first geometry object must be the family's GeometryInstance,
            ' or DirectCast throws.
            geomElemI = DirectCast(geomElem.First(), GeometryInstance).GetInstanceGeometry()

            ' For a six-part string the index is part 4 and the suffix is parts 3 to 5.
            faceIndex = CInt(parts(4))
        End If

        Dim solids As List(Of Solid) = GetSolidsFromElement(Elm, Opt, True)
        ' Only solids at the chosen level are scanned; empty solids are skipped.
        For Each geomObj As GeometryObject In geomElemI
            Dim S As Solid = TryCast(geomObj, Solid)
            If S Is Nothing OrElse S.Faces.Size = 0 Then
                Continue For
            End If

            For Each F As Face In S.Faces
                Dim StableRepresentationFromFace As String = F.Reference.ConvertToStableRepresentation(doc)
                ' Option Compare Text makes this string comparison ignore case.
                If StableRepresentationFromFace = stableSuffix Then
                    Return F
                End If
                ' The face-Id match is tried for each face right after its string match, so an
                ' earlier face with the same Id is returned before a later face with an exact
                ' string match.
                If F.Id = faceIndex Then
                    Return F
                End If
            Next F
        Next geomObj
        ' Nothing is returned when no face matches.
        Return Nothing
    End Function

    ''' <summary>
    ''' Among the element's planar faces from instance geometry, the first whose Id equals
    ''' IdFaceToSearch is returned, or Nothing if none does.
    ''' </summary>
    Public Shared Function FindPlanarFaceMatching(Elem As Element, SymbolFace As PlanarFace, IdFaceToSearch As Integer, eTransform As Transform) As PlanarFace
        Dim Opt As Options = New Options() With {.ComputeReferences = True, .DetailLevel = ViewDetailLevel.Fine, .IncludeNonVisibleObjects = False}
        Dim GetGeomFaces As List(Of PlanarFace) = GetPlanarFacesFromElement(Elem, Opt, True)

        ' List.Find returns the first match in solid-then-face order.
        Return GetGeomFaces.Find(Function(Z) Z.Id = IdFaceToSearch)

    End Function
    ''' <summary>
    ''' The face index is parsed exactly as in GetInstanceFaceRepresentation: part 1 for three-part
    ''' strings, part 4 otherwise.
    ''' </summary>
    Public Shared Function GetFaceId(StableRepresentation As String) As Integer

        Dim faceIndex As Integer = 0
        Dim parts As String() = StableRepresentation.Split(New Char() {":"c})

        ' A string with any other count below five parts makes parts(4) throw
        ' IndexOutOfRangeException.
        If parts.Length = 3 Then
            ' This is a faces found directly from the solid
            faceIndex = CInt(parts(1))
        Else
            ' This is a face found from a geometry instance
            faceIndex = CInt(parts(4))
        End If
        ' The result is 0 only if the parsed index part was itself zero.
        Return faceIndex
    End Function
    'Collier sur tuyau ou Gaine
#Region " FindClampsOn(Pipe ou Duct) "
    ''' <summary>
    ''' The ids of every family instance whose solid geometry intersects the pipe are returned; this
    ''' overload applies no clamp test.
    ''' </summary>
    Public Shared Function FindClampsOnPipe(doc As Document, ePipe As Pipe) As ICollection(Of ElementId)
        Return (New FilteredElementCollector(doc)).OfClass(GetType(FamilyInstance)).WherePasses(New ElementIntersectsElementFilter(ePipe)).ToElementIds()
    End Function
    ''' <summary>
    ''' Détermine si un ou plusieurs colliers sont déjà fixés sur un tuyau
    ''' </summary>
    ''' <param name="doc"></param>
    ''' <param name="ePipe"></param>
    ''' <param name="ApiType"></param>
    ''' <returns></returns>
    Public Shared Function FindClampsOnPipe(ByVal doc As Document, ePipe As Pipe, ApiType As String) As IList(Of FamilyInstance)
        ' ElementIntersectsElementFilter compares solid geometry, so only instances that
        ' physically overlap the pipe are kept.
        Dim InstancesFilteredByCurve As FilteredElementCollector = _
           (New FilteredElementCollector(doc)).OfClass(GetType(FamilyInstance)).WherePasses(New ElementIntersectsElementFilter(ePipe))

        Dim FittingClampsFilteredByCurve As FilteredElementCollector = New FilteredElementCollector(doc).OfCategory(BuiltInCategory.OST_PipeAccessory).WherePasses(New ElementIntersectsElementFilter(ePipe))


        'Recupere les colliers Clamp for Pipes
        Return (From fe In InstancesFilteredByCurve Where FilterExtentionMethod.IsClamp(fe, ApiType)).Cast(Of Autodesk.Revit.DB.FamilyInstance)().ToList
    End Function

    ''' <summary>
    ''' Détermine si un ou plusieurs colliers sont déjà fixés sur une Gaine
    ''' </summary>
    ''' <param name="doc"></param>
    ''' <param name="eDuct"></param>
    ''' <returns></returns>
    Public Shared Function FindClampsOnDuct(doc As Document, eDuct As Duct) As ICollection(Of ElementId)
        ' The ids of every family instance whose geometry intersects the duct are returned, with
        ' no clamp test.
        Return (New FilteredElementCollector(doc)).OfClass(GetType(FamilyInstance)).WherePasses(New ElementIntersectsElementFilter(eDuct)).ToElementIds()
    End Function
    ''' <summary>
    ''' Only the intersecting family instances that FilterExtentionMethod.IsClamp accepts for
    ''' ApiType are kept.
    ''' </summary>
    Public Shared Function FindClampsOnDuct(ByVal doc As Document, eDuct As Duct, ApiType As String) As IList(Of FamilyInstance)
        'Recupere les colliers Clamp for Ducts
        Return (From fe In (New FilteredElementCollector(doc)).OfClass(GetType(FamilyInstance)).WherePasses(New ElementIntersectsElementFilter(eDuct)) Where FilterExtentionMethod.IsClamp(fe, ApiType)).Cast(Of Autodesk.Revit.DB.FamilyInstance)().ToList
    End Function
    ''' <summary>
    ''' A ray is cast from the pipe's start point along its direction in View3D, and elements hit
    ''' exactly on the pipe segment that IsClamp accepts with "CLAMP" are kept.
    ''' </summary>
    Public Shared Function FindClampOnPipe(ByVal doc As Document, ePipe As Pipe, View3D As View3D) As List(Of FamilyInstance)
        'Determine if a Collier is already Fiwed on a Pipe
        ' Get objSelectedPipe Line
        Dim Lines As New List(Of Element)
        Dim Lignes As Curve = ePipe.GetCurve
        Dim PtA As XYZ = Lignes.GetEndPoint(0)
        ' Find returns every hit along the ray, not only the nearest, and the ray runs past the
        ' pipe end.
        Dim Direction As XYZ = (Lignes.GetEndPoint(1) - PtA).Normalize()
        Dim PipeLine As Line = TryCast(TryCast(ePipe.Location, LocationCurve).Curve, Line)
        Dim Intersector As ReferenceIntersector = New ReferenceIntersector(View3D)
        Intersector.TargetType = FindReferenceTarget.Element


        ' Find nearest intersection 
        Dim LineAbovePipe As IList(Of ReferenceWithContext) = Intersector.Find(PtA, Direction)

        ' An element hit on several faces is added once per hit, so the same clamp can appear more
        ' than once.
        For Each refC As ReferenceWithContext In LineAbovePipe
            Dim foundRef As Reference = refC.GetReference()

            Dim o As Element = doc.GetElement(foundRef)
            ' The pipe itself is hit by its own ray and is skipped.
            If o.Id <> ePipe.Id Then
                Dim LineIntersection = PipeLine.Distance(foundRef.GlobalPoint)
                ' The distance to the bound location line also removes hits beyond the pipe ends;
                ' the 1e-9 ft tolerance keeps only points lying on the centre line.
                If LineIntersection < (10 ^ -9) Then
                    Lines.Add(o)
                End If
            End If


        Next
        ' The clamp test is applied last, to the elements collected so far.
        Return (From e In Lines Where FilterExtentionMethod.IsClamp(e, "CLAMP")).Cast(Of Autodesk.Revit.DB.FamilyInstance)().ToList

    End Function
    ''' <summary>
    ''' This is the duct version of FindClampOnPipe, with the same ray, tolerance and "CLAMP"
    ''' filter.
    ''' </summary>
    Public Shared Function FindClampOnDuct(ByVal doc As Document, eDuct As Duct, View3D As View3D) As List(Of FamilyInstance)
        'Determine if a Collier is already Fixed on a Duct

        ' Get selected Duct Line
        Dim Lines As New List(Of Element)
        Dim Lignes As Curve = eDuct.GetCurve
        Dim PtA As XYZ = Lignes.GetEndPoint(0)
        Dim Direction As XYZ = (Lignes.GetEndPoint(1) - PtA).Normalize()
        Dim DuctLine As Line = TryCast(TryCast(eDuct.Location, LocationCurve).Curve, Line)
        Dim Intersector As ReferenceIntersector = New ReferenceIntersector(View3D)
        Intersector.TargetType = FindReferenceTarget.Element


        ' Find nearest intersection 
        Dim LineAboveDuct As IList(Of ReferenceWithContext) = Intersector.Find(PtA, Direction)

        For Each refC As ReferenceWithContext In LineAboveDuct
            Dim foundRef As Reference = refC.GetReference()

            Dim o As Element = doc.GetElement(foundRef)
            If o.Id <> eDuct.Id Then
                Dim LineIntersection = DuctLine.Distance(foundRef.GlobalPoint)
                If LineIntersection < (10 ^ -9) Then
                    Lines.Add(o)
                End If
            End If
        Next
        Return (From e In Lines Where FilterExtentionMethod.IsClamp(e, "CLAMP")).Cast(Of Autodesk.Revit.DB.FamilyInstance)().ToList

    End Function
#End Region
    ''' <summary>
    ''' SetAngleClamp : Met à jour l'Angle de rotation par rapport du colier dans un plan Horizontal par rapport à l'axe X de Revit
    ''' </summary>
    ''' <param name="doc"></param>
    ''' <param name="eClamp"></param>
    ''' <param name="SelectedPipeOrDuct"></param>
    ''' <param name="Aboveline"></param>
    Public Shared Sub SetAngleClamp(doc As Document, eClamp As FamilyInstance, SelectedPipeOrDuct As CsSelectionPipeOrDuctUtils, Aboveline As Line)
        ' With no support line the clamp is left unchanged.
        If Aboveline Is Nothing Then Exit Sub
        Dim faceDirection As XYZ = Aboveline.Direction
        Dim faceDirectionStr As String = UnitsExtensionMethods.XyzToString(faceDirection, UnitDisplayType.Smb_mm)
        ' The clamp's −Z axis is compared with the support line, so after the rotation the clamp's
        ' −Z points toward the face.
        Dim angle As Double = eClamp.GetTransform.BasisZ.Negate.AngleTo(faceDirection) 'in radians
        Dim AngleInDegre As Double = CsConvertUnitUtils.ConvertRadianToDegrees(angle, 4)

        ' AngleTo gives only 0 to π; CsGeometrieUtils.AdjustAngle is given the clamp X axis to set
        ' the turning sense.
        angle = CsGeometrieUtils.AdjustAngle(angle, eClamp.GetTransform.BasisX, faceDirection, eClamp.GetTransform.BasisZ)

        'Create a line on the rotation axis
        AngleInDegre = CsConvertUnitUtils.ConvertRadianToDegrees(angle, 4)
        ' The rotation axis goes through the pipe's median point along the clamp's X axis, so the
        ' clamp turns around the conduit.
        Dim rotationAxis As Line = Line.CreateBound(SelectedPipeOrDuct.MedianLinePoint, SelectedPipeOrDuct.MedianLinePoint + eClamp.GetTransform.BasisX)
        ' RotateElement changes the document, so this method must be called inside an open
        ' transaction.
        ElementTransformUtils.RotateElement(doc, eClamp.Id, rotationAxis, angle)

        ' 3cm + Half Pipe Diameter
        Dim SeuilLongeurColier As Double = SelectedPipeOrDuct.DiameterInFeet / 2 + CsConvertUnitUtils.ConvertCmToFeet(3.0)

        ' For example a 100 mm pipe (about 0.328 ft) gives 0.164 + 0.098 ≈ 0.262 ft, and L_Fix is
        ' set only when the support line is longer than that.
        If Aboveline.Length > SeuilLongeurColier Then
            Dim ErrorMessage As String = String.Empty
            SetFixation(eClamp, Aboveline.Length, ErrorMessage)
        End If
    End Sub
    ''' <summary>
    ''' ClampTransform : Modifie la position d'un colier et son axe par rapport à un tuyau ou une gaine
    '''                  L'axe du Colier devient la perpendiculaire de l'axe du Tuyau ou gaine
    ''' </summary>
    ''' <param name="doc"></param>
    ''' <param name="eClamp"></param>
    ''' <param name="SelectedPipeOrDuct"></param>
    ''' <returns></returns>
    Public Shared Function ClampTransform(doc As Document, eClamp As FamilyInstance, SelectedPipeOrDuct As CsSelectionPipeOrDuctUtils) As Transform
        ' The clamp is placed at the pipe's median point, with its axes taken from the near
        ' connector's coordinate system.
        Dim eClampTransform As Transform = eClamp.GetTransform
        Dim GlobalTransform As Transform = Transform.Identity
        'Allow to rotate around the pipe

        Dim RefBasisX As XYZ = SelectedPipeOrDuct.NearConnector.CoordinateSystem.BasisX
        Dim RefBasisY As XYZ = SelectedPipeOrDuct.NearConnector.CoordinateSystem.BasisY
        Dim RefBasisZ As XYZ = SelectedPipeOrDuct.NearConnector.CoordinateSystem.BasisZ

        ' The connector's Z axis becomes the clamp's X axis and its X axis becomes the clamp's Z
        ' axis, while Y is kept.
        GlobalTransform.BasisX = RefBasisZ
        GlobalTransform.BasisY = RefBasisY
        GlobalTransform.BasisZ = RefBasisX
        GlobalTransform.Origin = SelectedPipeOrDuct.MedianLinePoint

        ' CsTransformUtils.SetTransform applies the transform to the clamp, and its result is
        ' returned.
        Return CsTransformUtils.SetTransform(doc, eClamp, GlobalTransform)
    End Function
    ''' <summary>
    ''' Every face hit lying on boundLine in View3D is collected, without duplicates, and the hits
    ''' are returned sorted by CsIntersectionUtils.CompareReferencesWithContext.
    ''' </summary>
    Private Function Conflicts(doc As Document, boundLine As Line, View3D As View3D) As List(Of ReferenceWithContext)
        'Return list of Reference With Context
        Dim FiltreObjet As New List(Of ReferenceWithContext)
        Dim PtA As XYZ = boundLine.GetEndPoint(0)

        Dim PtB As XYZ = boundLine.GetEndPoint(1)
        ' The ray starts at end 0 and points toward end 1 of the segment.
        Dim direction As XYZ = (PtB - PtA).Normalize()
        Dim refIntersector As ReferenceIntersector = New ReferenceIntersector(View3D)
        refIntersector.TargetType = FindReferenceTarget.Face
        ' Find nearest intersection 
        Dim hits As IList(Of ReferenceWithContext) = refIntersector.Find(PtA, direction)

        ' Find returns hits beyond end 1 as well; the distance test below keeps only points on the
        ' segment.
        For Each refC As ReferenceWithContext In hits
            Dim foundRef As Reference = refC.GetReference()
            Dim obj As Element = doc.GetElement(foundRef)
            Dim LineIntersection = boundLine.Distance(foundRef.GlobalPoint)
            ' The 1e-9 ft tolerance keeps only hits lying on the bound line itself.
            If LineIntersection < (10 ^ -9) Then
                ' CsIntersectionUtils.InArray keeps repeated hits out of the list.
                If CsIntersectionUtils.InArray(FiltreObjet, refC) = False Then
                    FiltreObjet.Add(refC)
                End If
            End If
        Next
        ' The order is set by CsIntersectionUtils.CompareReferencesWithContext.
        FiltreObjet.Sort(AddressOf CsIntersectionUtils.CompareReferencesWithContext)
        Return FiltreObjet
    End Function
End Class
End Namespace
