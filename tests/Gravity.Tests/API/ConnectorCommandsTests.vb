Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Gravity.API

''' <summary>CmdConnectTo and CmdDisConnectTo (buttons BtnConnectTo / BtnDisConnectTo), and CmdGetAngleConnectors.</summary>
Public Class ConnectorCommandsTests

    <Fact>
    Public Sub ConnectsTwoElementsMeetingAtOnePointThenDisconnectsThem()
        Dim s As New RevitScene()
        Dim pipe = s.AddPipe(XYZ.Zero, New XYZ(5, 0, 0))
        ' The elbow's first connector sits at (5,0,0) facing -X, meeting the pipe's end. Its
        ' second connector sits at (5.2,0.2,0) facing +Y.
        Dim elbow = s.AddFitting(New XYZ(5.2, 0, 0), New XYZ(5, 0, 0), -XYZ.BasisX, New XYZ(5.2, 0.2, 0), XYZ.BasisY)
        ' Each pick lies near the end to be joined: x=4.8 is nearer the pipe's end at x=5 than its
        ' start.
        s.Pick(pipe, New XYZ(4.8, 0, 0))
        s.Pick(elbow, New XYZ(5.1, 0, 0))
        Assert.Equal(Result.Succeeded, s.Run(New CmdConnectTo()))
        ' Index 1 is the pipe's connector at (5,0,0) and index 0 the elbow's -X connector, the
        ' ones placed at the meeting point.
        Dim pipeEnd = RevitScene.Ends(pipe)(1), elbowEnd = RevitScene.Ends(elbow)(0)
        Assert.True(pipeEnd.IsConnectedTo(elbowEnd))

        ' The same two picks are queued again for the disconnect command.
        s.Pick(pipe, New XYZ(4.8, 0, 0))
        s.Pick(elbow, New XYZ(5.1, 0, 0))
        Assert.Equal(Result.Succeeded, s.Run(New CmdDisConnectTo()))
        Assert.False(pipeEnd.IsConnected)
    End Sub

    <Fact>
    Public Sub ConnectorsApartAreNotJoinedAndAnEscapedPickCancels()
        Dim s As New RevitScene()
        Dim pipe = s.AddPipe(XYZ.Zero, New XYZ(5, 0, 0))
        ' The facing ends are 1 ft apart (x=5 and x=6), so the command succeeds yet joins nothing.
        Dim other = s.AddPipe(New XYZ(6, 0, 0), New XYZ(9, 0, 0))
        s.Pick(pipe, New XYZ(4.9, 0, 0))
        s.Pick(other, New XYZ(6.1, 0, 0))
        Assert.Equal(Result.Succeeded, s.Run(New CmdConnectTo()))
        Assert.False(RevitScene.Ends(pipe)(1).IsConnected)
        ' No pick left: Esc.
        Assert.Equal(Result.Cancelled, s.Run(New CmdConnectTo()))
    End Sub

    <Fact>
    Public Sub ReportsTheAngleBetweenTheTwoConnectorsDirections()
        Dim s As New RevitScene()
        ' This test runs with a 3D view active.
        s.Doc.ActiveView = s.Doc.AddElement(New View3D With {.ViewType = ViewType.ThreeD})
        Dim elbow = s.AddFitting(New XYZ(5.2, 0, 0), New XYZ(5, 0, 0), -XYZ.BasisX, New XYZ(5.2, 0.2, 0), XYZ.BasisY)
        s.Pick(elbow, New XYZ(5.05, 0, 0))
        ' Both picks fall on the same elbow, one near each connector. Directions -X and +Y give
        ' the 90° expected below.
        s.Pick(elbow, New XYZ(5.2, 0.15, 0))
        Dim message As String = String.Empty
        ' Execute is called directly to get back the message text the command writes.
        Assert.Equal(Result.Succeeded, New CmdGetAngleConnectors().Execute(s.Data, message, New ElementSet()))
        Assert.StartsWith("l'angle en degrée est de : 90°", message)
    End Sub

    <Fact>
    Public Sub ThePipePickedTwiceIsNotJoinedToItself()
        Dim s As New RevitScene()
        Dim pipe = s.AddPipe(XYZ.Zero, New XYZ(5, 0, 0))
        ' The picks are near opposite ends of one pipe: the command cancels, and neither connector
        ' is joined.
        s.Pick(pipe, New XYZ(0.1, 0, 0))
        s.Pick(pipe, New XYZ(4.9, 0, 0))
        Assert.Equal(Result.Cancelled, s.Run(New CmdConnectTo()))
        Assert.All(RevitScene.Ends(pipe), Sub(c) Assert.False(c.IsConnected))
    End Sub

End Class
