Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB

Public Class CsTransformUtils

    ''' <summary>
    ''' Define
    ''' Transform Fis.GetTransform
    ''' To The TransformTo
    ''' </summary>
    ''' <param name="Doc"></param>
    ''' <param name="Fis"></param>
    ''' <param name="TransformTo"></param>
    ''' <returns></returns>
    Public Shared Function SetTransform(Doc As Document, Fis As FamilyInstance, TransformTo As Transform) As Transform

        ' Aligns X, then Y, then Z. Each pass rereads the instance transform, so later axes are
        ' measured after the earlier rotations. The returned transform is the one after the Z
        ' pass.
        Dim alignedTransform As Transform = Transform.Identity
        Dim xyzIdx As Integer = 0
        Do
            alignedTransform = SetTransform(Doc, Fis, xyzIdx, TransformTo)
            xyzIdx += 1
        Loop Until xyzIdx > 2
        Return alignedTransform
    End Function

    ''' <summary>
    ''' Define
    ''' Transform Fis.GetTransform
    ''' to TransformTo
    ''' </summary>
    ''' <param name="Doc"></param>
    ''' <param name="Fis"></param>
    ''' <param name="TransformTo"></param>
    ''' <returns></returns>
    Public Shared Function SetTransform(Doc As Document, Fis As FamilyInstance, xyzIdx As Integer, TransformTo As Transform) As Transform
        Dim currentTransform As Transform = Fis.GetTransform()
        Dim xyzAxeCrossProduct As XYZ = currentTransform.Basis(xyzIdx).CrossProduct(TransformTo.Basis(xyzIdx))
        xyzAxeCrossProduct = xyzAxeCrossProduct.Normalize()
        'if both vectors are equal then cross product evaluates to approximately 0 length.
        'Therefore Acos(1)= 0
        'DotProduct result in 8 decimals
        'Rounding value to prevent different/invalid angle if camera vectors are in between 
        Dim angl As Double = System.Math.Acos(System.Math.Round(currentTransform.Basis(xyzIdx).DotProduct(TransformTo.Basis(xyzIdx)) / (currentTransform.Basis(xyzIdx).GetLength() * TransformTo.Basis(xyzIdx).GetLength()), 8))
        ' Already aligned, so the element is left untouched.
        If Not CsGeometrieUtils.IsZeroOrInfiniTy(angl) Then
            ' Parallel or opposite bases give a zero cross product. For opposite bases (angle pi)
            ' the half turn is made about an axis of the instance that keeps what is already
            ' aligned: its own X when aligning Y or Z, its own Z (across X) when aligning X.
            If xyzAxeCrossProduct.IsZeroLength() Then
                If xyzIdx = 0 Then
                    xyzAxeCrossProduct = currentTransform.BasisZ

                Else
                    xyzAxeCrossProduct = currentTransform.BasisX

                End If
            End If
            ' Needs a point-based instance. For any other location TryCast yields Nothing and
            ' reading Point throws.
            Dim Ptn As XYZ = TryCast(Fis.Location, LocationPoint).Point
            ' Create the axis by which we want to rotate.
            Dim Axis As Line = Line.CreateBound(Ptn, Ptn + xyzAxeCrossProduct)

            ' Acos gives an unsigned angle from 0 to pi. The direction comes from the axis order
            ' (current cross target), which turns the current basis toward the target one.
            ElementTransformUtils.RotateElement(Doc, Fis.Id, Axis, angl)
        End If
        Return Fis.GetTransform()
    End Function

    ''' <summary>
    ''' Get
    ''' Rotation From Current View
    ''' FamilyInstance
    ''' Wall
    ''' </summary>
    ''' <param name="uidoc"></param>
    ''' <param name="fis"></param>
    ''' <returns></returns>
    Public Shared Function GetRotationAngleOfInstance(uidoc As UIDocument, fis As FamilyInstance) As Double
        'New Transform
        Dim t As Transform = fis.GetTransform()
        Dim vWorldup As XYZ = uidoc.ActiveView.ViewDirection
        Dim VRight As XYZ = uidoc.ActiveView.RightDirection
        Dim Vup As XYZ = uidoc.ActiveView.UpDirection
        ' Shows two modal dialogs on every call.
        TaskDialog.Show("Trf", String.Format("X{0} Y{1} Z{2}" & vbLf & "X{3} Y{4} Z{5}",
                        t.BasisX, t.BasisY, t.BasisZ, VRight, Vup, vWorldup))

        ' Angle of the instance X axis to the view right direction, measured in the view plane
        ' about the view direction.
        Dim Angle As Double = t.BasisX.AngleOnPlaneTo(VRight, vWorldup)
        TaskDialog.Show("Rotation Angle", CsConvertUnitUtils.ConvertRadianToDegrees(Angle).ToString)
        Return Angle
    End Function

    ''' <summary>
    ''' Rotate a FamilyInstance on the axis BasisX or BasisY or its perpendicular
    ''' OnEntering the value 90 or 180
    ''' 
    ''' </summary>
    ''' <param name="Fis"></param>
    ''' <param name="AngleInDegree"></param>
    ''' <param name="Basis"></param>
    Public Shared Sub RotateFamilyInstanceOnBasis(ByRef Fis As FamilyInstance, AngleInDegree As Double, Basis As XYZ)

        ' Same point-based requirement as in the alignment method.
        Dim PtStart As XYZ = TryCast(Fis.Location, LocationPoint).Point
        ' Create the axis by which we want to rotate.
        Dim Axis As Line = Line.CreateBound(PtStart, PtStart + Basis)

        'Rorate the Elem by angle (in rad)
        'on Entering the Angle is in Degree
        Fis.Location.Rotate(Axis, CsConvertUnitUtils.ConvertDegreeToRadian(AngleInDegree))
    End Sub
    ''' <summary>
    ''' Rotate a Element on the axis BasisX or BasisY or its perpendicular
    ''' OnEntering the value 90 or 180 degree
    ''' convert degree in rad to use Revit API method default unit rad
    ''' </summary>
    ''' <param name="Element"></param>
    ''' <param name="RotationPoint"></param>
    ''' <param name="AngleInDegree"></param>
    ''' <param name="Basis"></param>
    Public Shared Sub RotateElementOnBasis(ByRef Element As Element, RotationPoint As XYZ, AngleInDegree As Double, Basis As XYZ)

        Dim PtStart As XYZ = RotationPoint
        ' Create the axis by which we want to rotate.
        Dim Axis As Line = Line.CreateBound(PtStart, PtStart + Basis)

        ' Rorate the Elem by angle (in rad)
        Element.Location.Rotate(Axis, CsConvertUnitUtils.ConvertDegreeToRadian(AngleInDegree))
    End Sub

    ''' <summary>
    ''' the element was translated by a vector obtained by 
    ''' projecting the 2D vector onto the XY plane
    ''' </summary>
    ''' <param name="doc"></param>
    ''' <param name="elem"></param>
    ''' <param name="translation2D"></param>
    Public Shared Sub MoveElement(doc As Document, elem As Element, translation2D As UV)
        ' Z offset is zero, so the element keeps its elevation.
        Dim offset As XYZ = New XYZ(translation2D.U, translation2D.V, 0)
        ElementTransformUtils.MoveElement(doc, elem.Id, offset)
    End Sub

    ''' <summary>
    ''' the element was rotated around the point {x, y, 0} 
    ''' by projecting the UV structure to the XY plane
    ''' </summary>
    ''' <param name="elem"></param>
    ''' <param name="center"></param>
    ''' <param name="angle"></param>
    Public Shared Sub RotateElement(elem As Element, center As UV, angle As Double)
        Dim pt_center As XYZ = New XYZ(center.U, center.V, 0)
        Dim pt As XYZ = New XYZ(center.U, center.V, 1)
        ' Unit vertical axis through (U, V). Only the plan position of the center matters; angle
        ' is in radians.
        Dim axis As Line = Line.CreateBound(pt_center, pt)
        ElementTransformUtils.RotateElement(elem.Document, elem.Id, axis, angle)
    End Sub

    ''' <summary>
    ''' Apply Transform to Point
    ''' </summary>
    ''' <param name="Point"></param>
    ''' <param name="Transform"></param>
    ''' <returns></returns>
    Public Shared Function TransformPoint(Point As XYZ, Transform As Transform) As XYZ

        Dim x As Double = Point.X
        Dim y As Double = Point.Y
        Dim z As Double = Point.Z

        Dim bX As XYZ = Transform.Basis(0)
        Dim bY As XYZ = Transform.Basis(1)
        Dim bZ As XYZ = Transform.Basis(2)
        Dim Origin As XYZ = Transform.Origin

        ' Same result as Transform.OfPoint, origin plus x*BasisX + y*BasisY + z*BasisZ. Example:
        ' identity basis, origin (1,2,3), point (1,1,1) gives (2,3,4).
        Return New XYZ(x * bX.X + y * bY.X + z * bZ.X + Origin.X,
            x * bX.Y + y * bY.Y + z * bZ.Y + Origin.Y,
            x * bX.Z + y * bY.Z + z * bZ.Z + Origin.Z)
    End Function

    ''' <summary>
    ''' Transform a Point to a geometry placed in a other coordinate System
    ''' </summary>
    ''' <param name="FamilyInOrigoOfNewCoordinateSystem"></param>
    ''' <param name="NewPoint"></param>
    ''' <returns></returns>
    Public Shared Function TransformPoint(
          FamilyInOrigoOfNewCoordinateSystem As FamilyInstance,
          NewPoint As XYZ) As XYZ
        ' Inverse maps a model point into the instance local system. Example: unrotated instance
        ' at (10,0,0) maps (12,0,0) to (2,0,0).
        Return FamilyInOrigoOfNewCoordinateSystem.GetTransform().Inverse.OfPoint(NewPoint)
    End Function

    ''' <summary>
    ''' Combine Rotation and moving
    ''' </summary>
    Public Shared Sub MakeRotationAtPointPlusTranslation()

        Dim pt As XYZ = New XYZ(30, 30, 0)
        Dim rotation_point As XYZ = New XYZ(20, 20, 0)
        Dim axis As XYZ = New XYZ(0, 0, 1)
        ' About pi/2, a quarter turn.
        Dim angle As Double = 1.5707963268
        Dim transform_rotation As Transform = Transform.CreateRotationAtPoint(axis, angle, rotation_point)
        Dim translation As XYZ = New XYZ(5, 10, 0)
        Dim transform_translation As Transform = Transform.CreateTranslation(translation)
        ' Rotation applies first, then translation. (30,30,0) turns about (20,20,0) to (10,30,0),
        ' then moves to (15,40,0).
        Dim combined_transform As Transform = transform_translation.Multiply(transform_rotation)
        Dim point_after_transformation As XYZ = combined_transform.OfPoint(pt)
    End Sub
End Class
