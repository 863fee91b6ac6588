Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Gravity.API

''' <summary>CmdAlignFittingToPipe (BtnAlignFittingToPipe): moves the fitting across so its connector axis runs on the pipe's centerline; outside 3D views it locks them with an alignment.</summary>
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
