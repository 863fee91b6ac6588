Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Gravity.API

''' <summary>
''' CmdRollingPipe_Elbow (BtnRollingPipeElbow): the first picked pipe is offset onto the second
''' with two elbows and a pipe between them. The fittings' connectors come from their family
''' (Family.ConnectorTemplates), placed, moved and turned with the instance.
''' </summary>
Public Class RollingAndNappeTests

    Shared Sub New()
        ' GravityApplication.OnStartup sets the diameter-parameter prefixes (no data folder: the defaults).
        Dim unused As New CsParameterLookup("T" & Guid.NewGuid().ToString("N"))
    End Sub

    ''' <summary>A pipe-fitting type whose family defines the connectors (origin, outward direction in family coordinates) and an Angle parameter; it is the pipe type's first rule of the group.</summary>
    Private Shared Function AddFittingType(s As RevitScene, name As String, group As RoutingPreferenceRuleGroupType, angle As Double, ParamArray ends As XYZ()) As FamilySymbol
        Dim cat = Category.GetCategory(s.Doc, BuiltInCategory.OST_PipeFitting)
        Dim family = s.Doc.AddElement(New Family With {.Name = name, .FamilyCategory = cat})
        family.AddParameter(New Autodesk.Revit.DB.Parameter("Angle", angle))
        For i As Integer = 0 To ends.Length - 1 Step 2
            family.ConnectorTemplates.Add(New Connector(Nothing, ends(i), ends(i + 1)) With {.Radius = 0.18})
        Next
        Dim symbol = s.Doc.AddElement(New FamilySymbol With {.Name = name, .FamilyName = name, .Family = family, .Category = cat})
        s.PipeType.RoutingPreferenceManager.AddRule(group, New RoutingPreferenceRule(symbol.Id, name))
        Return symbol
    End Function

    <Fact>
    Public Sub ElbowRollingJoinsTheTwoPipesWithTwo45DegreeElbows()
        Dim s As New RevitScene()
        Dim d As Double = Math.Sqrt(0.5)
        ' A 45° elbow: one end 0.2 ft behind its point, the other 0.2 ft out at 45°.
        AddFittingType(s, "Coude", RoutingPreferenceRuleGroupType.Elbows, Math.PI / 4,
                       New XYZ(-0.2, 0, 0), -XYZ.BasisX, New XYZ(0.2 * d, 0.2 * d, 0), New XYZ(d, d, 0))
        ' Two parallel pipes 3 ft apart; the second starts 3 ft further along.
        Dim a = s.AddPipe(XYZ.Zero, New XYZ(5, 0, 0))
        Dim b = s.AddPipe(New XYZ(8, 3, 0), New XYZ(15, 3, 0))
        s.Pick(a, New XYZ(4, 0, 0))
        s.Pick(b, New XYZ(9, 3, 0))

        Assert.Equal(Result.Succeeded, s.Run(New CmdRollingPipe_Elbow()))

        ' The elbows stand at the first pipe's end and at the second's start, turned to face each other.
        Dim elbows = s.Doc.Elements.OfType(Of FamilyInstance)().ToList()
        Assert.Equal(2, elbows.Count)
        Assert.True(CType(elbows(0).Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(5, 0, 0)))
        Assert.True(CType(elbows(1).Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(8, 3, 0)))
        ' Each pipe now ends on its elbow's connector; a 45° pipe joins the two elbows.
        Assert.True(CType(a.Location, LocationCurve).Curve.GetEndPoint(1).IsAlmostEqualTo(New XYZ(4.8, 0, 0)))
        Assert.True(CType(b.Location, LocationCurve).Curve.GetEndPoint(1).IsAlmostEqualTo(New XYZ(8.2, 3, 0)))
        Dim middle = CType(CType(s.Doc.Elements.OfType(Of Pipe)().Single(Function(p) p.Id <> a.Id AndAlso p.Id <> b.Id).Location, LocationCurve).Curve, Line)
        Assert.True(middle.GetEndPoint(0).IsAlmostEqualTo(New XYZ(5 + 0.2 * d, 0.2 * d, 0)))
        Assert.True(middle.GetEndPoint(1).IsAlmostEqualTo(New XYZ(8 - 0.2 * d, 3 - 0.2 * d, 0)))
        Assert.True(RevitScene.Ends(elbows(0)).All(Function(c) c.IsConnected) AndAlso RevitScene.Ends(elbows(1)).All(Function(c) c.IsConnected))
    End Sub

End Class
