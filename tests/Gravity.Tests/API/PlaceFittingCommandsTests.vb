Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Gravity.API

''' <summary>CmdPlaceFittingAndConnect / NotConnect (PlaceFittings.vb): the first fitting picked is moved onto the second one's connector.</summary>
Public Class PlaceFittingCommandsTests

    ''' <summary>
    ''' Both fittings are handed back through ByRef so each test can inspect them. The source's
    ''' connector at (10, 3, 0) faces -X, 0.2 ft behind its point, and the target's connector at
    ''' (0.4, 0, 0) faces +X.
    ''' </summary>
    Private Shared Function Scene(ByRef source As FamilyInstance, ByRef target As FamilyInstance) As RevitScene
        Dim s As New RevitScene()
        s.Doc.ActiveView = s.Doc.AddElement(New View3D With {.ViewType = ViewType.ThreeD})
        source = s.AddFitting(New XYZ(10.2, 3, 0), New XYZ(10, 3, 0), -XYZ.BasisX)
        ' The level parameter (-1001352) the command sets on the placed fitting.
        source.AddParameter(New Autodesk.Revit.DB.Parameter(CType(-1001352, BuiltInParameter), ElementId.InvalidElementId))
        target = s.AddFitting(New XYZ(0.2, 0, 0), New XYZ(0.4, 0, 0), XYZ.BasisX)
        ' Picks are consumed in order: first the fitting to move, then the target.
        s.Pick(source, New XYZ(10.05, 3, 0))
        s.Pick(target, New XYZ(0.35, 0, 0))
        Return s
    End Function

    <Fact>
    Public Sub MovesTheFittingOntoTheTargetConnectorAndJoinsThem()
        Dim source As FamilyInstance = Nothing, target As FamilyInstance = Nothing
        Dim s = Scene(source, target)
        Assert.Equal(Result.Succeeded, s.Run(New CmdPlaceFittingAndConnect()))
        ' Its connector (0.2 ft behind its point) lands on the target's at (0.4, 0, 0).
        Assert.True(CType(source.Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(0.6, 0, 0)))
        Assert.True(RevitScene.Ends(source)(0).IsConnectedTo(RevitScene.Ends(target)(0)))
        ' Before the command runs, the level parameter holds InvalidElementId; afterwards it must
        ' name the scene's level.
        Assert.Equal(s.Level.Id, source.get_Parameter(CType(-1001352, BuiltInParameter)).AsElementId())
    End Sub

    <Fact>
    Public Sub NotConnectOnlyMovesIt()
        Dim source As FamilyInstance = Nothing, target As FamilyInstance = Nothing
        Dim s = Scene(source, target)
        Assert.Equal(Result.Succeeded, s.Run(New CmdPlaceFittingNotConnect()))
        Assert.True(CType(source.Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(0.6, 0, 0)))
        ' Although the two connectors now coincide, NotConnect leaves the source's connector
        ' unjoined.
        Assert.False(RevitScene.Ends(source)(0).IsConnected)
    End Sub

    <Fact>
    Public Sub RefusesATargetConnectorThatIsNotRound()
        Dim source As FamilyInstance = Nothing, target As FamilyInstance = Nothing
        Dim s = Scene(source, target)
        RevitScene.Ends(target)(0).Shape = ConnectorProfileType.Rectangular
        Assert.Equal(Result.Cancelled, s.Run(New CmdPlaceFittingAndConnect()))
        ' The source is still at its starting point (10.2, 3, 0), so the command refused the
        ' rectangular connector before moving anything.
        Assert.True(CType(source.Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(10.2, 3, 0)))
        Assert.False(RevitScene.Ends(source)(0).IsConnected)
    End Sub

End Class
