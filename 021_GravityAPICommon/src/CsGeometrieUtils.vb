Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing

''' <summary>
''' Geometry tests and conversions shared by the commands. Lengths are in Revit internal units
''' (feet) and angles in radians. The tolerance is the one the suite's own tests use: 0.0001 ft,
''' about 0.03 mm.
''' </summary>
Public Class CsGeometrieUtils

    Public Const Tolerance As Double = 0.0001

    ''' <summary>True when |a| is below the tolerance.</summary>
    Public Shared Function IsZero(a As Double, Optional tolerance As Double = CsGeometrieUtils.Tolerance) As Boolean
        Return tolerance > Math.Abs(a)
    End Function

    ''' <summary>True for a value near zero, an infinity or NaN.</summary>
    Public Shared Function IsZeroOrInfiniTy(a As Double) As Boolean
        Return IsZero(a) OrElse Double.IsInfinity(a) OrElse Double.IsNaN(a)
    End Function

    Public Shared Function IsEqual(a As Double, b As Double, Optional tolerance As Double = CsGeometrieUtils.Tolerance) As Boolean
        Return IsZero(b - a, tolerance)
    End Function

    ''' <summary>True when each coordinate of p and q is within the tolerance.</summary>
    Public Shared Function IsEqual(p As XYZ, q As XYZ, Optional tolerance As Double = CsGeometrieUtils.Tolerance) As Boolean
        Return IsEqual(p.X, q.X, tolerance) AndAlso IsEqual(p.Y, q.Y, tolerance) AndAlso IsEqual(p.Z, q.Z, tolerance)
    End Function

    ''' <summary>True when both vectors have a length and lie along one line, pointing either way.</summary>
    Public Shared Function IsParallel(p As XYZ, q As XYZ) As Boolean
        If IsZero(p.GetLength()) OrElse IsZero(q.GetLength()) Then Return False
        Return IsZero(p.Normalize().CrossProduct(q.Normalize()).GetLength())
    End Function

    ''' <summary>True when both vectors have a length and lie along one line within the tolerance, pointing either way (facing connectors are collinear).</summary>
    Public Shared Function IsCollinear(p As XYZ, q As XYZ, Optional tolerance As Double = CsGeometrieUtils.Tolerance) As Boolean
        If IsZero(p.GetLength()) OrElse IsZero(q.GetLength()) Then Return False
        Dim u As XYZ = p.Normalize()
        Dim v As XYZ = q.Normalize()
        Return IsZero(u.CrossProduct(v).GetLength(), tolerance)
    End Function

    ''' <summary>True when both vectors have a length and the angle between them is within the tolerance (radians) of 0.</summary>
    Public Shared Function IsSameDirection(p As XYZ, q As XYZ, Optional tolerance As Double = CsGeometrieUtils.Tolerance) As Boolean
        If IsZero(p.GetLength()) OrElse IsZero(q.GetLength()) Then Return False
        Return IsZero(p.AngleTo(q), tolerance)
    End Function

    ''' <summary>True when both vectors have a length and their unit vectors' dot product is near zero.</summary>
    Public Shared Function IsPerpendicular(p As XYZ, q As XYZ) As Boolean
        If IsZero(p.GetLength()) OrElse IsZero(q.GetLength()) Then Return False
        Return IsZero(p.Normalize().DotProduct(q.Normalize()))
    End Function

    ''' <summary>True for a cylindrical face whose axis is vertical.</summary>
    Public Shared Function IsVertical(f As CylindricalFace) As Boolean
        Return IsZero(f.Axis.X) AndAlso IsZero(f.Axis.Y)
    End Function

    ''' <summary>
    ''' Angle between the vectors, 0 to π. With MinAngle the acute one is given: π - angle when the
    ''' angle is obtuse.
    ''' </summary>
    Public Shared Function AngleVectors(p As XYZ, q As XYZ, MinAngle As Boolean) As Double
        Dim angle As Double = p.AngleTo(q)
        If MinAngle AndAlso angle > Math.PI / 2 Then angle = Math.PI - angle
        Return angle
    End Function

    ''' <summary>
    ''' Signs an unsigned angle: positive when the normalised cross product of the two vectors equals
    ''' Basis, negative otherwise.
    ''' </summary>
    Public Shared Function AdjustAngle(Angle As Double, Vector_1 As XYZ, Vector_2 As XYZ, Basis As XYZ) As Double
        Dim winProduct As XYZ = Vector_1.CrossProduct(Vector_2).Normalize()
        Return If(winProduct.IsAlmostEqualTo(Basis), Angle, -Angle)
    End Function

    ''' <summary>"(x, y, z)" in internal units, at most 2 decimals; "&lt; null &gt;" for Nothing.</summary>
    Public Shared Function PointToString(p As XYZ) As String
        Return If(p Is Nothing, "< null >", String.Format("({0:0.##}, {1:0.##}, {2:0.##})", p.X, p.Y, p.Z))
    End Function

    ''' <summary>"(x, y, z)" in the given unit, as UnitsExtensionMethods.PointToString.</summary>
    Public Shared Function PointToString(p As XYZ, UnitType As UnitDisplayType) As String
        Return UnitsExtensionMethods.PointToString(p, UnitType)
    End Function

    ''' <summary>Reads "x,y,z" (three numbers in the invariant culture, as the dialogs store them).</summary>
    Public Shared Function PointStringToXYZ(s As String) As XYZ
        Dim parts() As String = s.Split(","c)
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Return New XYZ(Double.Parse(parts(0), inv), Double.Parse(parts(1), inv), Double.Parse(parts(2), inv))
    End Function

    ''' <summary>A point given in centimetres, in internal units.</summary>
    Public Shared Function PointCmToFeet(x As Double, y As Double, z As Double) As XYZ
        Return New XYZ(CsConvertUnitUtils.ConvertCmToFeet(x), CsConvertUnitUtils.ConvertCmToFeet(y), CsConvertUnitUtils.ConvertCmToFeet(z))
    End Function

    ''' <summary>The pipe's level, or its start-level parameter when the level id is invalid.</summary>
    Public Shared Function GetPipeLevelId(ePipe As Pipe) As ElementId
        If ePipe.LevelId.Value = -1 Then Return ePipe.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId
        Return ePipe.LevelId
    End Function

    ''' <summary>The duct's level, or its start-level parameter when the level id is invalid.</summary>
    Public Shared Function GetDuctLevelId(eDuct As Duct) As ElementId
        If eDuct.LevelId.Value = -1 Then Return eDuct.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId
        Return eDuct.LevelId
    End Function

    ''' <summary>Draws a model line from p to q on a sketch plane through p that contains the line.</summary>
    Public Shared Function CreateModelLine(doc As Document, p As XYZ, q As XYZ) As ModelCurve
        Dim v As XYZ = q - p
        Dim w As XYZ = If(Math.Abs(v.X) + Math.Abs(v.Y) > Tolerance, XYZ.BasisZ, XYZ.BasisY)
        Dim plane As Plane = Plane.CreateByNormalAndOrigin(v.CrossProduct(w).Normalize(), p)
        Return doc.Create.NewModelCurve(Line.CreateBound(p, q), SketchPlane.Create(doc, plane))
    End Function

End Class
