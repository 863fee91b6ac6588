Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Gravity.API
Imports Gravity.API.Common

''' <summary>
''' The rolling and nappe commands: the first picked pipe is offset onto the second with two
''' elbows (CmdRollingPipe_Elbow), a 45° tee and an elbow (CmdRollingPipe_Tee) or a 90° tee and an
''' elbow (CmdNappeTools), and pipes between them. The fittings' connectors come from their family
''' (Family.ConnectorTemplates), placed, moved and turned with the instance.
''' </summary>
Public Class RollingAndNappeTests

    Shared Sub New()
        ' GravityApplication.OnStartup sets the diameter-parameter prefixes (no data folder: the defaults).
        Dim unused As New CsParameterLookup("T" & Guid.NewGuid().ToString("N"))
    End Sub

    ''' <summary>A pipe-fitting type whose family defines the connectors (origin, outward direction in family coordinates) and an Angle parameter; it is the pipe type's first rule of the group.</summary>
    Friend Shared Function AddFittingType(s As RevitScene, name As String, group As RoutingPreferenceRuleGroupType, angle As Double, ParamArray ends As XYZ()) As FamilySymbol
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

    ''' <summary>The second pipe on either side of the first: on its -Y side the elbows' frames take a half turn.</summary>
    <Theory>
    <InlineData(1)>
    <InlineData(-1)>
    Public Sub ElbowRollingJoinsTheTwoPipesWithTwo45DegreeElbows(side As Integer)
        Dim s As New RevitScene()
        Dim d As Double = Math.Sqrt(0.5)
        ' A 45° elbow: one end 0.2 ft behind its point, the other 0.2 ft out at 45°.
        AddFittingType(s, "Coude", RoutingPreferenceRuleGroupType.Elbows, Math.PI / 4,
                       New XYZ(-0.2, 0, 0), -XYZ.BasisX, New XYZ(0.2 * d, 0.2 * d, 0), New XYZ(d, d, 0))
        ' Two parallel pipes 3 ft apart; the second starts 3 ft further along.
        Dim a = s.AddPipe(XYZ.Zero, New XYZ(5, 0, 0))
        Dim b = s.AddPipe(New XYZ(8, 3 * side, 0), New XYZ(15, 3 * side, 0))
        s.Pick(a, New XYZ(4, 0, 0))
        s.Pick(b, New XYZ(9, 3 * side, 0))

        Assert.Equal(Result.Succeeded, s.Run(New CmdRollingPipe_Elbow()))

        ' The elbows stand at the first pipe's end and at the second's start, turned to face each other.
        Dim elbows = s.Doc.Elements.OfType(Of FamilyInstance)().ToList()
        Assert.Equal(2, elbows.Count)
        Assert.True(CType(elbows(0).Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(5, 0, 0)))
        Assert.True(CType(elbows(1).Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(8, 3 * side, 0)))
        ' Each pipe now ends on its elbow's connector; a 45° pipe joins the two elbows.
        Assert.True(CType(a.Location, LocationCurve).Curve.GetEndPoint(1).IsAlmostEqualTo(New XYZ(4.8, 0, 0)))
        Assert.True(CType(b.Location, LocationCurve).Curve.GetEndPoint(1).IsAlmostEqualTo(New XYZ(8.2, 3 * side, 0)))
        RevitScene.AssertFreeEndAt(a, XYZ.Zero)
        RevitScene.AssertFreeEndAt(b, New XYZ(15, 3 * side, 0))
        Dim middle = CType(CType(s.Doc.Elements.OfType(Of Pipe)().Single(Function(p) p.Id <> a.Id AndAlso p.Id <> b.Id).Location, LocationCurve).Curve, Line)
        Assert.True(middle.GetEndPoint(0).IsAlmostEqualTo(New XYZ(5 + 0.2 * d, 0.2 * d * side, 0)))
        Assert.True(middle.GetEndPoint(1).IsAlmostEqualTo(New XYZ(8 - 0.2 * d, (3 - 0.2 * d) * side, 0)))
        s.AssertJoined()
    End Sub

    ''' <summary>A 90° tee (branch along its -Y, as the nappe and tee commands turn it toward the second pipe) and a 90° elbow.</summary>
    Friend Shared Sub AddNappeFittings(s As RevitScene)
        AddFittingType(s, "Té", RoutingPreferenceRuleGroupType.Junctions, Math.PI / 2,
                       New XYZ(-0.2, 0, 0), -XYZ.BasisX, New XYZ(0.2, 0, 0), XYZ.BasisX, New XYZ(0, -0.2, 0), -XYZ.BasisY)
        AddFittingType(s, "Coude", RoutingPreferenceRuleGroupType.Elbows, Math.PI / 2,
                       New XYZ(-0.2, 0, 0), -XYZ.BasisX, New XYZ(0, 0.2, 0), XYZ.BasisY)
    End Sub

    ''' <summary>
    ''' The nappe: the second pipe, running along run, crosses 2 ft off the first on the given side
    ''' of it. The first pipe gets a tee at the crossing, a riser goes across to an elbow, and the
    ''' second pipe is drawn back to the elbow.
    ''' </summary>
    Friend Shared Sub AssertNappe(s As RevitScene, a As Pipe, b As Pipe, side As XYZ, run As XYZ)
        Dim fittings = s.Doc.Elements.OfType(Of FamilyInstance)().ToList()
        Dim crossing As New XYZ(5, 0, 0)
        Assert.Equal(2, fittings.Count)
        Assert.True(CType(fittings(0).Location, LocationPoint).Point.IsAlmostEqualTo(crossing))
        Assert.True(CType(fittings(1).Location, LocationPoint).Point.IsAlmostEqualTo(crossing + 2 * side))
        Assert.True(CType(a.Location, LocationCurve).Curve.GetEndPoint(1).IsAlmostEqualTo(New XYZ(4.8, 0, 0)))
        Assert.True(CType(b.Location, LocationCurve).Curve.GetEndPoint(1).IsAlmostEqualTo(crossing + 2 * side + 0.2 * run))
        RevitScene.AssertFreeEndAt(a, XYZ.Zero)
        RevitScene.AssertFreeEndAt(b, crossing + 2 * side + 6 * run)
        ' The first pipe runs on past the tee to its old end; the riser joins tee and elbow.
        Dim added = s.Doc.Elements.OfType(Of Pipe)().Where(Function(p) p.Id <> a.Id AndAlso p.Id <> b.Id).
            Select(Function(p) CType(p.Location, LocationCurve).Curve).ToList()
        Assert.Equal(2, added.Count)
        Assert.Contains(added, Function(c) c.GetEndPoint(0).IsAlmostEqualTo(New XYZ(5.2, 0, 0)) AndAlso c.GetEndPoint(1).IsAlmostEqualTo(New XYZ(10, 0, 0)))
        Assert.Contains(added, Function(c) c.GetEndPoint(0).IsAlmostEqualTo(crossing + 0.2 * side) AndAlso c.GetEndPoint(1).IsAlmostEqualTo(crossing + 1.8 * side))
        s.AssertJoined()
    End Sub

    ''' <summary>Puts the pipe on a new level at the elevation; the pipe stays where it is.</summary>
    Friend Shared Sub PutOnLevel(s As RevitScene, p As Pipe, elevation As Double)
        Dim level As Level = s.Doc.AddElement(New Level With {.Name = "Niveau " & elevation, .Elevation = elevation})
        p.LevelId = level.Id
        p.ReferenceLevel = level
    End Sub

    ''' <summary>
    ''' The second pipe above the first (on the first pipe's level, or drawn on the level above),
    ''' or beside it (+Y), where the tee's frame takes a half turn.
    ''' </summary>
    <Theory>
    <InlineData(False, False)>
    <InlineData(False, True)>
    <InlineData(True, False)>
    Public Sub NappeTakesTheFirstPipeToTheSecondWhereItCrosses(beside As Boolean, upperLevel As Boolean)
        Dim s As New RevitScene()
        AddNappeFittings(s)
        Dim side = If(beside, XYZ.BasisY, XYZ.BasisZ)
        Dim run = If(beside, XYZ.BasisZ, XYZ.BasisY)
        Dim a = s.AddPipe(XYZ.Zero, New XYZ(10, 0, 0))
        Dim b = s.AddPipe(New XYZ(5, 0, 0) + 2 * side + run, New XYZ(5, 0, 0) + 2 * side + 6 * run)
        If upperLevel Then PutOnLevel(s, b, 2)
        s.Pick(a, New XYZ(2, 0, 0))
        s.Pick(b, New XYZ(5, 0, 0) + 2 * side + 3 * run)

        Assert.Equal(Result.Succeeded, s.Run(New CmdNappeTools()))
        AssertNappe(s, a, b, side, run)
    End Sub

    <Fact>
    Public Sub TeeRollingBranchesTheFirstPipeAt45DegreesOntoTheSecond()
        Dim s As New RevitScene()
        Dim d As Double = Math.Sqrt(0.5)
        ' A 45° tee whose branch leaves forward on its -Y side (the command turns that side toward
        ' the second pipe), and a 45° elbow.
        AddFittingType(s, "Té", RoutingPreferenceRuleGroupType.Junctions, Math.PI / 4,
                       New XYZ(-0.2, 0, 0), -XYZ.BasisX, New XYZ(0.2, 0, 0), XYZ.BasisX, New XYZ(0.25 * d, -0.25 * d, 0), New XYZ(d, -d, 0))
        AddFittingType(s, "Coude", RoutingPreferenceRuleGroupType.Elbows, Math.PI / 4,
                       New XYZ(-0.2, 0, 0), -XYZ.BasisX, New XYZ(0.2 * d, 0.2 * d, 0), New XYZ(d, d, 0))
        Dim a = s.AddPipe(XYZ.Zero, New XYZ(10, 0, 0))
        Dim b = s.AddPipe(New XYZ(8, 3, 0), New XYZ(15, 3, 0))
        s.Pick(a, New XYZ(2, 0, 0))
        s.Pick(b, New XYZ(9, 3, 0))

        Assert.Equal(Result.Succeeded, s.Run(New CmdRollingPipe_Tee()))

        ' The tee sits on the first pipe 3 ft before the second pipe's start, the elbow at that start.
        Dim fittings = s.Doc.Elements.OfType(Of FamilyInstance)().ToList()
        Assert.Equal(2, fittings.Count)
        Assert.True(CType(fittings(0).Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(5, 0, 0)))
        Assert.True(CType(fittings(1).Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(8, 3, 0)))
        Assert.True(CType(a.Location, LocationCurve).Curve.GetEndPoint(1).IsAlmostEqualTo(New XYZ(4.8, 0, 0)))
        Assert.True(CType(b.Location, LocationCurve).Curve.GetEndPoint(1).IsAlmostEqualTo(New XYZ(8.2, 3, 0)))
        ' The first pipe runs on past the tee; a 45° pipe joins the tee's branch to the elbow.
        Dim added = s.Doc.Elements.OfType(Of Pipe)().Where(Function(p) p.Id <> a.Id AndAlso p.Id <> b.Id).
            Select(Function(p) CType(p.Location, LocationCurve).Curve).ToList()
        Assert.Equal(2, added.Count)
        Assert.Contains(added, Function(c) c.GetEndPoint(0).IsAlmostEqualTo(New XYZ(5.2, 0, 0)) AndAlso c.GetEndPoint(1).IsAlmostEqualTo(New XYZ(10, 0, 0)))
        Assert.Contains(added, Function(c) c.GetEndPoint(0).IsAlmostEqualTo(New XYZ(5 + 0.25 * d, 0.25 * d, 0)) AndAlso c.GetEndPoint(1).IsAlmostEqualTo(New XYZ(8 - 0.2 * d, 3 - 0.2 * d, 0)))
        RevitScene.AssertFreeEndAt(a, XYZ.Zero)
        RevitScene.AssertFreeEndAt(b, New XYZ(15, 3, 0))
        s.AssertJoined()
    End Sub

    ''' <summary>Round ducts of 0.5 ft in one system, one from each pair of points given.</summary>
    Private Shared Function AddDucts(s As RevitScene, ParamArray ends As XYZ()) As List(Of Duct)
        Dim dt As DuctType = s.Doc.AddElement(New DuctType With {.Name = "Rond"})
        Dim system As MEPSystem = s.Doc.AddElement(New MEPSystem With {.Name = "Soufflage 1"})
        Dim ducts As New List(Of Duct)
        For i As Integer = 0 To ends.Length - 1 Step 2
            Dim p0 = ends(i), p1 = ends(i + 1)
            Dim du As Duct = s.Doc.AddElement(New Duct With {
                .Category = Category.GetCategory(s.Doc, BuiltInCategory.OST_DuctCurves), .TypeId = dt.Id, .LevelId = s.Level.Id,
                .Location = New LocationCurve With {.Curve = Line.CreateBound(p0, p1)}})
            du.MEPSystem = system
            du.AddParameter(New Autodesk.Revit.DB.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM, 0.5))
            du.ConnectorManager.Add(New Connector(du, p0, (p0 - p1).Normalize()))
            du.ConnectorManager.Add(New Connector(du, p1, (p1 - p0).Normalize()))
            ducts.Add(du)
        Next
        Return ducts
    End Function

    ''' <summary>
    ''' CmdRollingDuct_Elbow asks its angle through a WPF window, which Mono can't load; this drives its
    ''' duct creator as the command does after the window, with what the command hands it.
    ''' </summary>
    <Fact>
    Public Sub DuctRollingComputesTheTwoElbowPointsTheDuctCommandPlaces()
        Dim s As New RevitScene()
        Dim ducts = AddDucts(s, XYZ.Zero, New XYZ(5, 0, 0), New XYZ(8, 3, 0), New XYZ(15, 3, 0))

        Dim creator As New CsDuctRollingsCreator(ducts(0), ducts(1), CsRollingEnumerators.TypeRolling.Elbow, CsRollingEnumerators.RollingTypeElement.Duct) With {
            .Picked_1 = New XYZ(4, 0, 0), .Picked_2 = New XYZ(9, 3, 0), .MustControl = CsRollingEnumerators.MustControl.Yes}
        creator.CalculeGeometric()
        Assert.True(creator.AsConditionForContinue, creator.Message)
        creator.CalculRolling(45, 0)

        ' As the pipe elbow rolling: a 45° run from the first duct to the second duct's start.
        Assert.True(creator.q0.IsAlmostEqualTo(New XYZ(5, 0, 0)))
        Assert.True(creator.q1.IsAlmostEqualTo(New XYZ(8, 3, 0)))
        Assert.Equal(45, creator.Angle_2, 6)
    End Sub

    ''' <summary>The controls a new creator starts with accept two parallel runs side by side.</summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub RollingCreatorsDefaultControlsAcceptTwoParallelOffsetRuns(ducts As Boolean)
        Dim s As New RevitScene()
        Dim ok As Boolean, why As String = Nothing
        If ducts Then
            Dim d = AddDucts(s, XYZ.Zero, New XYZ(5, 0, 0), New XYZ(8, 3, 0), New XYZ(15, 3, 0))
            Dim creator As New CsDuctRollingsCreator(d(0), d(1), CsRollingEnumerators.TypeRolling.Elbow, CsRollingEnumerators.RollingTypeElement.Duct) With {
                .Picked_1 = New XYZ(4, 0, 0), .Picked_2 = New XYZ(9, 3, 0)}
            creator.CalculeGeometric()
            ok = creator.AsConditionForContinue
            why = creator.Message
        Else
            Dim a = s.AddPipe(XYZ.Zero, New XYZ(5, 0, 0)), b = s.AddPipe(New XYZ(8, 3, 0), New XYZ(15, 3, 0))
            Dim creator As New CsPipeRollingsCreator(a, b, CsRollingEnumerators.TypeRolling.Elbow, CsRollingEnumerators.RollingTypeElement.Pipe) With {
                .Picked_1 = New XYZ(4, 0, 0), .Picked_2 = New XYZ(9, 3, 0)}
            creator.CalculeGeometric()
            ok = creator.AsConditionForContinue
            why = creator.Message
        End If
        Assert.True(ok, why)
    End Sub

    ''' <summary>Two ducts on one line leave nothing to offset: the command is told why, before any elbow is placed.</summary>
    <Fact>
    Public Sub DuctRollingRefusesTwoDuctsOnOneLine()
        Dim s As New RevitScene()
        Dim ducts = AddDucts(s, XYZ.Zero, New XYZ(5, 0, 0), New XYZ(8, 0, 0), New XYZ(15, 0, 0))

        Dim creator As New CsDuctRollingsCreator(ducts(0), ducts(1), CsRollingEnumerators.TypeRolling.Elbow, CsRollingEnumerators.RollingTypeElement.Duct) With {
            .Picked_1 = New XYZ(4, 0, 0), .Picked_2 = New XYZ(9, 0, 0), .MustControl = CsRollingEnumerators.MustControl.Yes}
        creator.CalculeGeometric()
        Assert.False(creator.AsConditionForContinue)
        Assert.Contains("Tuyaux décalés", creator.Message)
    End Sub

End Class
