Imports Autodesk.Revit.DB
Imports Gravity.API.Common

''' <summary>CsGeometrieUtils and the unit conversions of Gravity.API.Common (021).</summary>
Public Class GeometryAndUnitsTests

    <Fact>
    Public Sub EqualityUsesTheTenThousandthFootTolerance()
        ' The tolerance is 0.0001. The difference 0.00009 is inside it, while 0.0002 is outside.
        Assert.True(CsGeometrieUtils.IsEqual(1.0, 1.00009))
        Assert.False(CsGeometrieUtils.IsEqual(1.0, 1.0002))
        ' Each component differs by at most 0.00005, so the points are equal.
        Assert.True(CsGeometrieUtils.IsEqual(New XYZ(1, 2, 3), New XYZ(1.00005, 2, 2.99995)))
        ' A difference of 0.001 in z is ten times the tolerance.
        Assert.False(CsGeometrieUtils.IsEqual(New XYZ(1, 2, 3), New XYZ(1, 2, 3.001)))
        ' With an explicit tolerance of 0.001, the value 0.0005 counts as zero.
        Assert.True(CsGeometrieUtils.IsZero(0.0005, 0.001))
        ' Infinity is accepted by IsZeroOrInfiniTy.
        Assert.True(CsGeometrieUtils.IsZeroOrInfiniTy(Double.PositiveInfinity))
    End Sub

    <Fact>
    Public Sub DirectionTestsTellParallelCollinearAndPerpendicular()
        Dim x As New XYZ(2, 0, 0)
        ' Parallel and collinear either way; same direction only when pointing the same way.
        Assert.True(CsGeometrieUtils.IsParallel(x, New XYZ(-5, 0, 0)))
        Assert.True(CsGeometrieUtils.IsCollinear(x, New XYZ(-5, 0, 0)))
        Assert.False(CsGeometrieUtils.IsSameDirection(x, New XYZ(-5, 0, 0)))
        ' Vector lengths (2 against 7, 2 against 0.5) play no part in these tests.
        Assert.True(CsGeometrieUtils.IsCollinear(x, New XYZ(7, 0, 0)))
        Assert.True(CsGeometrieUtils.IsSameDirection(x, New XYZ(0.5, 0, 0)))
        ' A y component of 0.01 is enough to break parallelism.
        Assert.False(CsGeometrieUtils.IsParallel(x, New XYZ(1, 0.01, 0)))
        Assert.True(CsGeometrieUtils.IsPerpendicular(x, New XYZ(0, 0, 3)))
        ' (1,1,0) is at 45° to x, so it is not perpendicular.
        Assert.False(CsGeometrieUtils.IsPerpendicular(x, New XYZ(1, 1, 0)))
        ' A zero vector is neither parallel nor perpendicular to anything.
        Assert.False(CsGeometrieUtils.IsParallel(XYZ.Zero, x))
        Assert.False(CsGeometrieUtils.IsPerpendicular(XYZ.Zero, x))
    End Sub

    <Fact>
    Public Sub AnglesAreAcuteOnRequestAndSignedAboutTheBasis()
        ' Worked example: (1,0,0) and (-1,1,0) are 135° apart, which is 3π/4.
        Dim obtuse As Double = CsGeometrieUtils.AngleVectors(New XYZ(1, 0, 0), New XYZ(-1, 1, 0), False)
        Assert.Equal(3 * Math.PI / 4, obtuse, 9)
        ' Asking for the acute angle gives π − 3π/4 = π/4.
        Assert.Equal(Math.PI / 4, CsGeometrieUtils.AngleVectors(New XYZ(1, 0, 0), New XYZ(-1, 1, 0), True), 9)
        ' Turning from X to Y about Z is positive, so the angle keeps its sign.
        Assert.Equal(0.5, CsGeometrieUtils.AdjustAngle(0.5, XYZ.BasisX, XYZ.BasisY, XYZ.BasisZ))
        ' Swapping the vectors reverses the turn, so the angle is negated.
        Assert.Equal(-0.5, CsGeometrieUtils.AdjustAngle(0.5, XYZ.BasisY, XYZ.BasisX, XYZ.BasisZ))
    End Sub

    <Fact>
    Public Sub UnitConversionsGoThroughInternalFeet()
        ' 1 internal foot is 304.8 mm.
        Assert.Equal(304.8, CsConvertUnitUtils.ConvertValueFromInternalUnits(1, UnitDisplayType.Millimeters), 9)
        Assert.Equal(1.0, CsConvertUnitUtils.ConvertValueToInternalUnits(30.48, UnitDisplayType.Centimeters), 9)
        ' Worked example: 30.48 cm becomes 1 ft and 60.96 cm becomes 2 ft.
        Assert.True(CsGeometrieUtils.IsEqual(New XYZ(1, 0, 2), CsGeometrieUtils.PointCmToFeet(30.48, 0, 60.96)))
        ' 45° is π/4 ≈ 0.785398, which rounds to 0.7854 at 4 digits.
        Assert.Equal(0.7854, UnitsExtensionMethods.ToRadian(45.0, 4))
        ' 1 ft is 30.48 cm, with 2 digits kept.
        Assert.Equal(30.48, UnitsExtensionMethods.FeetToUnit(1.0, UnitDisplayType.Centimeters, 2))

        ' The document's display unit decides ConvertValueDocumentUnits.
        Dim doc As New Document()
        Dim units As Units = doc.GetUnits()
        ' Length is displayed in millimetres in this document.
        units.SetFormatOptions(SpecTypeId.Length, New FormatOptions(UnitTypeId.Millimeters))
        doc.SetUnits(units)
        ' Worked example: 2 ft × 304.8 = 609.6 mm.
        Assert.Equal(609.6, CsConvertUnitUtils.ConvertValueDocumentUnits(2, doc), 9)
        ' In a millimetre document, 1000 mm stays 1000.
        Assert.Equal(1000.0, UnitsExtensionMethods.MilimeterToCurrentUnit(1000, doc), 9)
    End Sub

End Class
