Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.UI
Imports Gravity.API

''' <summary>
''' The duct side of extend/insert: CmdExtendDuctToFitting (BtnExtendDuctToFitting), CmdInsertDuct
''' (BtnInsertDuct, between two fittings) and CmdInsertDuctBetweenTwoDuct (BtnInsertTwoDuct);
''' CmdPlaceUnionDuct (PlaceDucts.vb) splits a duct around a union.
''' </summary>
Public Class DuctCommandsTests

    ''' <summary>A round duct from p0 to p1 (feet), an end connector at each end; rectangular (0.8 x 0.4 ft) when asked.</summary>
    Friend Shared Function AddDuct(s As RevitScene, p0 As XYZ, p1 As XYZ, Optional rectangular As Boolean = False) As Duct
        ' One shape serves both the DuctType and the connectors, so they agree.
        Dim shape = If(rectangular, ConnectorProfileType.Rectangular, ConnectorProfileType.Round)
        Dim dt As DuctType = s.Doc.AddElement(New DuctType With {.Name = If(rectangular, "Rectangulaire", "Rond"), .Shape = shape})
        Dim d As Duct = s.Doc.AddElement(New Duct With {.Category = Category.GetCategory(s.Doc, BuiltInCategory.OST_DuctCurves), .TypeId = dt.Id,
                                                       .LevelId = s.Level.Id, .ReferenceLevel = s.Level, .Location = New LocationCurve With {.Curve = Line.CreateBound(p0, p1)}})
        ' Each duct gets a new system of its own. Tests that need a duct outside any system set
        ' MEPSystem to Nothing afterwards.
        d.MEPSystem = s.Doc.AddElement(New MEPSystem With {.Name = "Soufflage 1"})
        If rectangular Then
            ' Width 0.8 ft and height 0.4 ft, which
            ' UnionDuctSplitsARectangularDuctAndKeepsItsWidthAndHeight checks on both halves.
            d.AddParameter(New Autodesk.Revit.DB.Parameter(BuiltInParameter.RBS_CURVE_WIDTH_PARAM, 0.8))
            d.AddParameter(New Autodesk.Revit.DB.Parameter(BuiltInParameter.RBS_CURVE_HEIGHT_PARAM, 0.4))
        Else
            ' Diameter 0.5 ft, matching the connector radius of 0.25 set below.
            d.AddParameter(New Autodesk.Revit.DB.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM, 0.5))
        End If
        ' Unit direction from p0 to p1. The start connector faces the opposite way and the end
        ' connector faces along it, so both face outward. Example: p0=(0,0,0) and p1=(0,4,0) give
        ' dir (0,1,0), so the connector at p0 faces -Y and the one at p1 faces +Y.
        Dim dir As XYZ = (p1 - p0).Normalize()
        ' Connectors are added as p0 first, then p1. The tests below treat Ends(...)(0) as the p0
        ' end and Ends(...)(1) as the p1 end.
        d.ConnectorManager.Add(New Connector(d, p0, dir.Negate()) With {.Radius = 0.25, .Shape = shape})
        d.ConnectorManager.Add(New Connector(d, p1, dir) With {.Radius = 0.25, .Shape = shape})
        Return d
    End Function

    Private Shared Function Axis(d As Duct) As Curve
        ' The duct's location curve, read after a command to see where its ends went.
        Return CType(d.Location, LocationCurve).Curve
    End Function

    <Fact>
    Public Sub ExtendsTheDuctEndToTheFittingAndJoinsThem()
        Dim s As New RevitScene()
        ' The duct ends at y=4. The fitting's connector at (0,6,0) faces -Y, on the duct's axis 2
        ' ft beyond that end.
        Dim duct = AddDuct(s, XYZ.Zero, New XYZ(0, 4, 0))
        Dim fit = s.AddFitting(New XYZ(0, 6.2, 0), New XYZ(0, 6, 0), -XYZ.BasisY)
        s.Pick(duct, New XYZ(0, 3.5, 0))
        s.Pick(fit, New XYZ(0, 6.05, 0))

        Assert.Equal(Result.Succeeded, s.Run(New CmdExtendDuctToFitting()))
        ' The start stays at the origin while the end moves from y=4 to the connector at y=6.
        Assert.True(Axis(duct).GetEndPoint(0).IsAlmostEqualTo(XYZ.Zero))
        Assert.True(Axis(duct).GetEndPoint(1).IsAlmostEqualTo(New XYZ(0, 6, 0)))
        Assert.True(RevitScene.Ends(fit)(0).IsConnectedTo(RevitScene.Ends(duct)(1)))
    End Sub

    <Fact>
    Public Sub ExtendsTheDuctStartEndAndKeepsItsDirection()
        Dim s As New RevitScene()
        ' The duct is reversed, so its curve starts at (0,4,0), the end near the fitting.
        Dim duct = AddDuct(s, New XYZ(0, 4, 0), XYZ.Zero)
        Dim fit = s.AddFitting(New XYZ(0, 6.2, 0), New XYZ(0, 6, 0), -XYZ.BasisY)
        s.Pick(duct, New XYZ(0, 3.5, 0))
        s.Pick(fit, New XYZ(0, 6.05, 0))

        Assert.Equal(Result.Succeeded, s.Run(New CmdExtendDuctToFitting()))
        ' The start moves to y=6 and the end stays at the origin, so the curve keeps its
        ' direction.
        Assert.True(Axis(duct).GetEndPoint(0).IsAlmostEqualTo(New XYZ(0, 6, 0)))
        Assert.True(Axis(duct).GetEndPoint(1).IsAlmostEqualTo(XYZ.Zero))
        Assert.True(RevitScene.Ends(fit)(0).IsConnectedTo(RevitScene.Ends(duct)(0)))
    End Sub

    <Fact>
    Public Sub InsertsADuctOfThePickedTypeBetweenTwoFittings()
        Dim s As New RevitScene()
        ' This duct only supplies the type and is picked third. It lies at y=5, away from the
        ' fittings.
        Dim model = AddDuct(s, New XYZ(0, 5, 0), New XYZ(2, 5, 0))
        ' Connector a sits at (1,0,0) facing +X and connector b at (4,0,0) facing -X, so the new
        ' duct spans x=1 to 4.
        Dim a = s.AddFitting(New XYZ(0.8, 0, 0), New XYZ(1, 0, 0), XYZ.BasisX)
        Dim b = s.AddFitting(New XYZ(4.2, 0, 0), New XYZ(4, 0, 0), -XYZ.BasisX)
        s.Pick(a, New XYZ(0.95, 0, 0))
        s.Pick(b, New XYZ(4.05, 0, 0))
        s.Pick(model, New XYZ(1, 5, 0))

        Assert.Equal(Result.Succeeded, s.Run(New CmdInsertDuct()))
        ' Any duct other than the model must be the one inserted.
        Dim inserted = s.Doc.Elements.OfType(Of Duct)().Single(Function(d) d.Id <> model.Id)
        Assert.Equal(model.TypeId, inserted.TypeId)
        Assert.True(Axis(inserted).GetEndPoint(0).IsAlmostEqualTo(New XYZ(1, 0, 0)))
        Assert.True(Axis(inserted).GetEndPoint(1).IsAlmostEqualTo(New XYZ(4, 0, 0)))
        ' Joined to both fittings.
        Assert.True(RevitScene.Ends(a)(0).IsConnectedTo(RevitScene.Ends(inserted)(0)))
        Assert.True(RevitScene.Ends(b)(0).IsConnectedTo(RevitScene.Ends(inserted)(1)))
    End Sub

    <Fact>
    Public Sub InsertsADuctBetweenTwoDuctEndsOfTheFirstDuctsType()
        Dim s As New RevitScene()
        ' The ducts face each other at x=3 and x=5, and each pick lies near those ends. The
        ' inserted duct fills the 2 ft gap with the first picked duct's type and level.
        Dim first = AddDuct(s, XYZ.Zero, New XYZ(3, 0, 0))
        Dim second = AddDuct(s, New XYZ(5, 0, 0), New XYZ(9, 0, 0))
        s.Pick(first, New XYZ(2.9, 0, 0))
        s.Pick(second, New XYZ(5.1, 0, 0))

        Assert.Equal(Result.Succeeded, s.Run(New CmdInsertDuctBetweenTwoDuct()))
        Dim inserted = s.Doc.Elements.OfType(Of Duct)().Single(Function(d) d.Id <> first.Id AndAlso d.Id <> second.Id)
        Assert.Equal(first.TypeId, inserted.TypeId)
        Assert.Equal(s.Level.Id, inserted.LevelId)
        Assert.True(Axis(inserted).GetEndPoint(0).IsAlmostEqualTo(New XYZ(3, 0, 0)))
        Assert.True(Axis(inserted).GetEndPoint(1).IsAlmostEqualTo(New XYZ(5, 0, 0)))
    End Sub

    <Fact>
    Public Sub UnionDuctSplitsARectangularDuctAndKeepsItsWidthAndHeight()
        Dim s As New RevitScene()
        ' A rectangular duct from x=2 to x=8, picked at its midpoint.
        Dim duct = AddDuct(s, New XYZ(2, 0, 0), New XYZ(8, 0, 0), rectangular:=True)
        s.Pick(duct, New XYZ(5, 0, 0))

        Assert.Equal(Result.Succeeded, s.Run(New CmdPlaceUnionDuct()))
        ' The original duct is removed, and exactly two ducts remain.
        Assert.Null(s.Doc.GetElement(duct.Id))
        Dim halves = s.Doc.Elements.OfType(Of Duct)().ToList()
        Assert.Equal(2, halves.Count)
        ' Compared to 6 decimal places.
        Assert.All(halves, Sub(h) Assert.Equal(0.8, h.get_Parameter(BuiltInParameter.RBS_CURVE_WIDTH_PARAM).AsDouble(), 6))
        Assert.All(halves, Sub(h) Assert.Equal(0.4, h.get_Parameter(BuiltInParameter.RBS_CURVE_HEIGHT_PARAM).AsDouble(), 6))
    End Sub

End Class
