Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Gravity.API

''' <summary>
''' CmdExtendPipeToFitting (BtnExtendPipeToFitting): the pipe's free end is drawn out to the
''' fitting's connector; CmdInsertPipe (BtnInsertPipe): a pipe between two fittings' connectors.
''' </summary>
Public Class ExtendAndInsertCommandsTests

    <Fact>
    Public Sub ExtendsThePipeEndToTheFittingAndJoinsThem()
        Dim s As New RevitScene()
        ' The pipe runs along X from the origin to x=4.
        Dim pipe = s.AddPipe(XYZ.Zero, New XYZ(4, 0, 0))
        ' The fitting's connector faces the pipe, 1 ft beyond its end, on its axis.
        Dim tee = s.AddFitting(New XYZ(5.2, 0, 0), New XYZ(5, 0, 0), -XYZ.BasisX, New XYZ(5.4, 0, 0), XYZ.BasisX)
        ' x=3.5 is nearer the end to extend (x=4). The second pick is near the tee's -X connector.
        s.Pick(pipe, New XYZ(3.5, 0, 0))
        s.Pick(tee, New XYZ(5.05, 0, 0))

        Assert.Equal(Result.Succeeded, s.Run(New CmdExtendPipeToFitting()))

        ' The cast checks that the extended axis is still a straight Line.
        Dim axis = CType(CType(pipe.Location, LocationCurve).Curve, Line)
        Assert.True(axis.GetEndPoint(0).IsAlmostEqualTo(XYZ.Zero))
        ' The end moves from x=4 to the connector at x=5 while the start stays fixed.
        Assert.True(axis.GetEndPoint(1).IsAlmostEqualTo(New XYZ(5, 0, 0)))
        ' Index 0 is the tee's first connector, the one at (5,0,0) facing the pipe.
        Assert.True(RevitScene.Ends(tee)(0).IsConnected)
    End Sub

    <Fact>
    Public Sub ExtendsThePipeStartEndAndKeepsItsDirection()
        Dim s As New RevitScene()
        ' Drawn towards its fixed end: the end near the fitting is the curve's start.
        Dim pipe = s.AddPipe(New XYZ(4, 0, 0), XYZ.Zero)
        ' This fitting has only the connector facing the pipe.
        Dim tee = s.AddFitting(New XYZ(5.2, 0, 0), New XYZ(5, 0, 0), -XYZ.BasisX)
        s.Pick(pipe, New XYZ(3.5, 0, 0))
        s.Pick(tee, New XYZ(5.05, 0, 0))

        Assert.Equal(Result.Succeeded, s.Run(New CmdExtendPipeToFitting()))

        Dim axis = CType(pipe.Location, LocationCurve).Curve
        ' The curve's start moves to the connector, and AssertFreeEndAt confirms the far end stays
        ' at the origin.
        Assert.True(axis.GetEndPoint(0).IsAlmostEqualTo(New XYZ(5, 0, 0)))
        s.AssertJoined()
        RevitScene.AssertFreeEndAt(pipe, XYZ.Zero)
    End Sub

    <Fact>
    Public Sub ExtendsAPipeThatBelongsToNoSystem()
        Dim s As New RevitScene()
        Dim pipe = s.AddPipe(XYZ.Zero, New XYZ(4, 0, 0))
        ' The pipe has no system, and the extension must still join it to the tee.
        pipe.MEPSystem = Nothing
        Dim tee = s.AddFitting(New XYZ(5.2, 0, 0), New XYZ(5, 0, 0), -XYZ.BasisX)
        s.Pick(pipe, New XYZ(3.5, 0, 0))
        s.Pick(tee, New XYZ(5.05, 0, 0))

        Assert.Equal(Result.Succeeded, s.Run(New CmdExtendPipeToFitting()))
        Assert.True(RevitScene.Ends(tee)(0).IsConnected)
    End Sub

    <Fact>
    Public Sub RefusesAFittingOffThePipeAxis()
        Dim s As New RevitScene()
        Dim pipe = s.AddPipe(XYZ.Zero, New XYZ(4, 0, 0))
        ' The connector faces along the pipe but sits 1 ft off its axis (y=1), so the command
        ' cancels.
        Dim tee = s.AddFitting(New XYZ(5.2, 1, 0), New XYZ(5, 1, 0), -XYZ.BasisX)
        s.Pick(pipe, New XYZ(3.5, 0, 0))
        s.Pick(tee, New XYZ(5.05, 1, 0))

        Assert.Equal(Result.Cancelled, s.Run(New CmdExtendPipeToFitting()))
        ' The length is still 4 ft to 9 decimal places, so the pipe was not changed.
        Assert.Equal(4.0, CType(pipe.Location, LocationCurve).Curve.Length, 9)
    End Sub

    <Fact>
    Public Sub InsertsAPipeOfThePickedTypeBetweenTwoFittings()
        Dim s As New RevitScene()
        ' This pipe only supplies the pipe type and is picked third.
        Dim model = s.AddPipe(New XYZ(0, 5, 0), New XYZ(2, 5, 0))
        ' The connectors face each other at x=1 and x=4, so the new pipe is 4 - 1 = 3 ft long, as
        ' checked below.
        Dim a = s.AddFitting(New XYZ(0.8, 0, 0), New XYZ(1, 0, 0), XYZ.BasisX)
        Dim b = s.AddFitting(New XYZ(4.2, 0, 0), New XYZ(4, 0, 0), -XYZ.BasisX)
        s.Pick(a, New XYZ(0.95, 0, 0))
        s.Pick(b, New XYZ(4.05, 0, 0))
        s.Pick(model, New XYZ(1, 5, 0))

        Assert.Equal(Result.Succeeded, s.Run(New CmdInsertPipe()))

        Dim inserted = s.Doc.Elements.OfType(Of Pipe)().Single(Function(p) p.Id <> model.Id)
        Assert.Equal(model.PipeType.Id, inserted.PipeType.Id)
        Assert.Equal(3.0, CType(inserted.Location, LocationCurve).Curve.Length, 9)
        Assert.True(RevitScene.Ends(a)(0).IsConnected AndAlso RevitScene.Ends(b)(0).IsConnected)
    End Sub

End Class
