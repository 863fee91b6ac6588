Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Gravity.API

''' <summary>
''' CmdAlignFittingToPipe (BtnAlignFittingToPipe): moves the fitting across so its connector axis runs
''' on the pipe's centerline; outside 3D views it locks them with an alignment. CmdAlignDuctToFitting
''' moves the duct so. CmdAlignTwoPipeFitting and CmdAlignTwoDuctFitting turn the first fitting to face
''' the second and may join them with a new pipe or duct. CmdAlignInstance resets a fitting's frame.
''' </summary>
Public Class AlignCommandsTests

    <Fact>
    Public Sub MovesTheFittingOntoThePipeAxisAndAlignsThemInAPlanView()
        Dim s As New RevitScene()
        s.Doc.ActiveView = s.Doc.AddElement(New ViewPlan With {.ViewType = ViewType.FloorPlan})
        Dim pipe = s.AddPipe(XYZ.Zero, New XYZ(4, 0, 0))
        Dim centerline = Line.CreateBound(XYZ.Zero, New XYZ(4, 0, 0))
        centerline.Reference = New Reference(pipe)
        pipe.GeometryElement = New GeometryElement()
        pipe.GeometryElement.Objects.Add(centerline)
        ' The fitting faces the pipe but sits 0.5 ft off its axis.
        Dim fit = s.AddFitting(New XYZ(6.2, 0.5, 0), New XYZ(6, 0.5, 0), -XYZ.BasisX)
        s.Pick(pipe, New XYZ(2, 0, 0))
        s.Pick(fit, New XYZ(6.05, 0.5, 0))

        Assert.Equal(Result.Succeeded, s.Run(New CmdAlignFittingToPipe()))
        Assert.True(CType(fit.Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(6.2, 0, 0)))
        ' The alignment holds the pipe's centerline and the reference plane made at the connector.
        Dim alignment = s.Doc.Elements.OfType(Of Dimension)().Single()
        Assert.Same(centerline.Reference, alignment.References(0))
        Assert.Equal(s.Doc.Elements.OfType(Of ReferencePlane)().Single().Id, alignment.References(1).ElementId)
        ' That plane runs along the connector's axis, from (6,0,0) towards -X.
        Dim plane = s.Doc.Elements.OfType(Of ReferencePlane)().Single()
        Assert.True(plane.BubbleEnd.IsAlmostEqualTo(New XYZ(6, 0, 0)))
        Assert.True(plane.FreeEnd.IsAlmostEqualTo(New XYZ(5, 0, 0)))
    End Sub

    <Fact>
    Public Sub MovesADuctOfNoSystemOntoTheConnectorAxisAndAlignsThemInAPlanView()
        Dim s As New RevitScene()
        s.Doc.ActiveView = s.Doc.AddElement(New ViewPlan With {.ViewType = ViewType.FloorPlan})
        ' A duct in no system yet, 0.5 ft beside the axis of a connector away from the model origin.
        Dim duct = DuctCommandsTests.AddDuct(s, New XYZ(0, 2.5, 1), New XYZ(4, 2.5, 1))
        duct.MEPSystem = Nothing
        Dim centerline = Line.CreateBound(New XYZ(0, 2.5, 1), New XYZ(4, 2.5, 1))
        centerline.Reference = New Reference(duct)
        duct.GeometryElement = New GeometryElement()
        duct.GeometryElement.Objects.Add(centerline)
        Dim fit = s.AddFitting(New XYZ(6.2, 2, 1), New XYZ(6, 2, 1), -XYZ.BasisX)
        s.Pick(fit, New XYZ(6.05, 2, 1))
        s.Pick(duct, New XYZ(2, 2.5, 1))

        Assert.Equal(Result.Succeeded, s.Run(New CmdAlignDuctToFitting()))
        Assert.True(CType(duct.Location, LocationCurve).Curve.GetEndPoint(0).IsAlmostEqualTo(New XYZ(0, 2, 1)))
        ' The aligned reference plane holds the connector's axis and its X direction.
        Dim con = RevitScene.Ends(fit)(0)
        Dim plane = s.Doc.Elements.OfType(Of ReferencePlane)().Single()
        Assert.True(plane.BubbleEnd.IsAlmostEqualTo(New XYZ(6, 2, 1)))
        Assert.True(plane.FreeEnd.IsAlmostEqualTo(New XYZ(5, 2, 1)))
        Assert.True(plane.Normal.IsAlmostEqualTo(con.CoordinateSystem.BasisY))
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub TwoFittingsEndFacingAlongTheSecondConnectorAxisJoinedByANewCurve(ducts As Boolean)
        Dim s As New RevitScene()
        ' The curve whose type the new one takes, picked after the two fittings.
        Dim model As MEPCurve
        If ducts Then
            model = DuctCommandsTests.AddDuct(s, New XYZ(0, 8, 0), New XYZ(2, 8, 0))
        Else
            model = s.AddPipe(New XYZ(0, 8, 0), New XYZ(2, 8, 0))
        End If
        ' The first connector faces +X, the second +Y, 4 ft apart.
        Dim a = s.AddFitting(New XYZ(0.8, 0.2, 0), New XYZ(1, 0.2, 0), XYZ.BasisX)
        Dim b = s.AddFitting(New XYZ(5, 0, 0), New XYZ(5, 0.2, 0), XYZ.BasisY)
        If ducts Then
            a.Category = Category.GetCategory(s.Doc, BuiltInCategory.OST_DuctFitting)
            b.Category = a.Category
        End If
        a.AddParameter(New Autodesk.Revit.DB.Parameter(If(ducts, BuiltInParameter.FAMILY_LEVEL_PARAM, BuiltInParameter.INSTANCE_REFERENCE_LEVEL_PARAM), s.Level.Id))
        s.Pick(a, New XYZ(0.95, 0.2, 0))
        s.Pick(b, New XYZ(5, 0.15, 0))
        s.Pick(model, New XYZ(1, 8, 0))

        Assert.Equal(Result.Succeeded, s.Run(If(ducts, CType(New CmdAlignTwoDuctFitting(), IExternalCommand), New CmdAlignTwoPipeFitting())))
        ' Turned to face -Y and carried 4 ft out along the second connector's axis.
        Dim con = RevitScene.Ends(a)(0)
        Assert.True(con.Origin.IsAlmostEqualTo(New XYZ(5, 4.2, 0)))
        Assert.True(con.CoordinateSystem.BasisZ.IsAlmostEqualTo(-XYZ.BasisY))
        Assert.Equal(model.TypeId, s.Doc.Elements.OfType(Of MEPCurve)().Single(Function(c) c.Id <> model.Id).TypeId)
        s.AssertJoined()
    End Sub

    <Fact>
    Public Sub AlignInstanceCancelsWhenThePickIsEscaped()
        Assert.Equal(Result.Cancelled, New RevitScene().Run(New CmdAlignInstance()))
    End Sub

    <Fact>
    Public Sub RefusesAFittingNotParallelToThePipe()
        Dim s As New RevitScene()
        Dim pipe = s.AddPipe(XYZ.Zero, New XYZ(4, 0, 0))
        Dim fit = s.AddFitting(New XYZ(6, 2, 0), New XYZ(6, 1.8, 0), -XYZ.BasisY)
        s.Pick(pipe, New XYZ(2, 0, 0))
        s.Pick(fit, New XYZ(6, 1.85, 0))

        Assert.Equal(Result.Cancelled, s.Run(New CmdAlignFittingToPipe()))
        Assert.True(CType(fit.Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(6, 2, 0)))
    End Sub

End Class
