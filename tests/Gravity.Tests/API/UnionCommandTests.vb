Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Gravity.API

''' <summary>CmdPlaceUnionFitting (button BtnPlaceUnionFitting): splits the picked pipe in its middle around a union.</summary>
Public Class UnionCommandTests

    <Fact>
    Public Sub SplitsThePipeAroundAUnionAndKeepsItsEndsJoined()
        Dim s As New RevitScene()
        Dim pipe = s.AddPipe(New XYZ(2, 0, 0), New XYZ(8, 0, 0))
        Dim left = s.AddFitting(New XYZ(2, 0, 0), New XYZ(2, 0, 0), XYZ.BasisX)
        Dim right = s.AddFitting(New XYZ(8, 0, 0), New XYZ(8, 0, 0), -XYZ.BasisX)
        RevitScene.Ends(pipe)(0).ConnectTo(RevitScene.Ends(left)(0))
        RevitScene.Ends(pipe)(1).ConnectTo(RevitScene.Ends(right)(0))
        s.Pick(pipe, New XYZ(5, 0, 0))

        Assert.Equal(Result.Succeeded, s.Run(New CmdPlaceUnionFitting()))

        Assert.Null(s.Doc.GetElement(pipe.Id))
        Dim pipes = s.Doc.Elements.OfType(Of Pipe)().ToList()
        Assert.Equal(2, pipes.Count)
        Dim union = s.Doc.Elements.OfType(Of FamilyInstance)().Single(Function(f) f.Id <> left.Id AndAlso f.Id <> right.Id)
        ' The union sits in the middle of the old pipe, joined to both halves.
        Assert.True(CType(union.Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(5, 0, 0), 0.01))
        Assert.All(RevitScene.Ends(union), Sub(c) Assert.True(c.IsConnected))
        ' The halves take the old pipe's diameter and stay joined to the fittings at its ends.
        Assert.All(pipes, Sub(p) Assert.Equal(0.36, p.get_Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).AsDouble(), 6))
        Assert.True(RevitScene.Ends(left)(0).IsConnected AndAlso RevitScene.Ends(right)(0).IsConnected)
        Assert.True(RevitScene.Ends(left)(0).AllRefs.Cast(Of Connector).Any(Function(c) c.Owner.Id <> pipe.Id))
    End Sub

End Class
