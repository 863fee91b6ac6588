Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Gravity.API
Imports Gravity.API.DataExtention
Imports Gravity.API.ModularSupportSystem

''' <summary>
''' CmdGetInfosConnector (BtnGetInfosConnector) shows points in feet; CmdPlaceNewXYZ_OnConnector puts
''' an XYZ marker on the picked connector; CmdInsertPipe (BtnInsertPipe)
''' takes the type of the pipe on the chosen connector; CmdReplaceClampToFace
''' (BtnCmdReplaceClampToFace) keeps the clamp's minimum length to its face.
''' </summary>
Public Class NearConnectorAndUnitsTests

    ''' <summary>What the dialogs shown while the action runs say (the stand-in writes them to the console).</summary>
    Private Shared Function Dialogs(action As Action) As String
        ' Saves the current console writer so the Finally can put it back even when the action
        ' throws, for example on a failing Assert inside it, and later tests do not keep writing
        ' into this StringWriter.
        Dim saved = Console.Out
        Dim text As New StringWriter()
        ' Everything written to the console while the action runs is collected here, so callers
        ' check the result with Assert.Contains instead of comparing whole texts.
        Console.SetOut(text)
        Try
            action()
        Finally
            Console.SetOut(saved)
        End Try
        Return text.ToString()
    End Function

    <Fact>
    Public Sub GetInfosConnectorGivesThePickedConnectorsCoordinates()
        Dim s As New RevitScene()
        s.Doc.ActiveView = s.Doc.AddElement(New View3D With {.ViewType = ViewType.ThreeD})
        Dim pipe = s.AddPipe(New XYZ(1, 2, 3), New XYZ(6, 2, 3))
        ' The pick at x = 5 is 1 ft from the pipe's end at (6, 2, 3) and 4 ft from its start at
        ' (1, 2, 3), which is why the nearer connector expected below is the one at x = 6.
        s.Pick(pipe, New XYZ(5, 2, 3))
        Dim shown = Dialogs(Sub() Assert.Equal(Result.Succeeded, s.Run(New CmdGetInfosConnector())))
        ' The pick point is shown just as it was queued, in feet, with no conversion to
        ' millimetres.
        Assert.Contains("Pick Point : (5, 2, 3)", shown)
        Assert.Contains("Connecteur Point : (6, 2, 3)", shown)
    End Sub

    <Fact>
    Public Sub NewXYZOnConnectorPlacesTheMarkerOnThePickedPipesLevelAtItsNearEnd()
        Dim s As New RevitScene()
        s.Doc.ActiveView = s.Doc.AddElement(New View3D With {.ViewType = ViewType.ThreeD})
        Dim cat = Category.GetCategory(s.Doc, BuiltInCategory.OST_PipeFitting)
        ' This FamilySymbol, of type XYZ in family XYZ SCU in the pipe-fitting category, is the
        ' only type this scene adds for the marker.
        s.Doc.AddElement(New FamilySymbol With {.Category = cat, .Name = "XYZ", .Family = s.Doc.AddElement(New Family With {.Name = "XYZ SCU"})})
        Dim pipe = s.AddPipe(New XYZ(1, 2, 3), New XYZ(6, 2, 3))
        s.Pick(pipe, New XYZ(5, 2, 3))
        Assert.Equal(Result.Succeeded, s.Run(New CmdPlaceNewXYZ_OnConnector()))
        ' Single fails if the command placed no instance or more than one; the scene holds no
        ' other FamilyInstance.
        Dim marker = s.Doc.Elements.OfType(Of FamilyInstance)().Single()
        ' The pipe was drawn on the scene's level, so the marker is expected on that same level.
        Assert.Equal(s.Level.Id, marker.LevelId)
        Assert.True(CType(marker.Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(6, 2, 3)))
    End Sub

    <Fact>
    Public Sub PlaceXYZFisMovesTheFittingOntoThePickedPipesNearConnector()
        Dim s As New RevitScene()
        s.Doc.ActiveView = s.Doc.AddElement(New View3D With {.ViewType = ViewType.ThreeD})
        ' The fitting's one connector lies 0.2 ft ahead of its point along +X; the assertion
        ' checks the fitting's point, not that connector, against the pipe's end.
        Dim fit = s.AddFitting(XYZ.Zero, New XYZ(0.2, 0, 0), XYZ.BasisX)
        Dim pipe = s.AddPipe(New XYZ(1, 2, 3), New XYZ(6, 2, 3))
        ' Picks are consumed in queue order: the fitting first, then the pipe.
        s.Pick(fit, New XYZ(0.1, 0, 0))
        s.Pick(pipe, New XYZ(5, 2, 3))
        Assert.Equal(Result.Succeeded, s.Run(New CmdPlaceXYZ_Fis()))
        Assert.True(CType(fit.Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(6, 2, 3)))
    End Sub

    <Fact>
    Public Sub InsertPipeTakesTheTypeOfThePipeOnTheChosenConnector()
        Dim s As New RevitScene()
        Dim steel = s.Doc.AddElement(New Plumbing.PipeType With {.Name = "Acier"})
        Dim a = s.AddFitting(New XYZ(0.8, 0, 0), New XYZ(1, 0, 0), XYZ.BasisX)
        Dim b = s.AddFitting(New XYZ(4.2, 0, 0), New XYZ(4, 0, 0), -XYZ.BasisX)
        Dim pipe = s.AddPipe(New XYZ(1, 0, 0), New XYZ(4, 0, 0))
        ' Giving the pipe the Acier type instead of the scene's default PEHD type lets the final
        ' assertion tell the two types apart.
        pipe.TypeId = steel.Id
        ' Only b is joined to the pipe, at (4, 0, 0); a's connector at (1, 0, 0) touches the
        ' pipe's start but stays unjoined.
        RevitScene.Ends(b)(0).ConnectTo(RevitScene.Ends(pipe)(1))
        ' Only the two fittings are picked: no pipe pick follows.
        s.Pick(a, New XYZ(0.95, 0, 0))
        s.Pick(b, New XYZ(4.05, 0, 0))

        Assert.Equal(Result.Succeeded, s.Run(New CmdInsertPipe()))
        ' Exactly one pipe other than the original must exist after the command, or Single fails.
        Dim placed = s.Doc.Elements.OfType(Of Pipe)().Single(Function(p) p.Id <> pipe.Id)
        Assert.Equal(steel.Id, placed.TypeId)
    End Sub

    <Fact>
    Public Sub ReplaceClampToFaceRefusesAFaceNearerThanTheClampsDiameterAllows()
        Dim s As New RevitScene()
        ' The clamp schema the add-in registers at start-up.
        Assert.NotNull(New SchemaV2Constructor("0F3C4A52-5B0D-4D6E-9E4F-2C1B8E7A9D10", SchemaType.ClampSchema).Schema)
        Dim pipe = s.AddPipe(New XYZ(0, 0, 4), New XYZ(10, 0, 4))
        Dim cat = Category.GetCategory(s.Doc, BuiltInCategory.OST_PipeAccessory)
        Dim symbol = s.Doc.AddElement(New FamilySymbol With {.Category = cat, .Family = s.Doc.AddElement(New Family With {.Name = "Collier"})})
        symbol.AddParameter(New Parameter("Api_Type", "CLAMP"))
        Dim clamp = s.Doc.AddElement(New FamilyInstance With {.Category = cat, .Symbol = symbol, .Location = New LocationPoint With {.Point = New XYZ(3, 0, 4)}})
        ' A 200 mm clamp: its face must lie at least 100 + 30 mm from the pipe axis.
        clamp.AddParameter(New Parameter("d", 200 / 304.8))
        ' The clamp is recorded against the pipe at (3, 0, 4), a point on the pipe's axis, and the
        ' write is asserted so a failed write does not show up later as a misleading command
        ' result.
        Dim data As New CsDataClampsUtils(s.Doc, "2024", "2.0", "85779B6F-992E-4212-877A-E596EF5F3FD6") With {
            .Clamp = clamp, .ElementId = pipe.Id, .PositionOfElement = New XYZ(3, 0, 4), .PositionOfFace = XYZ.Zero, .StableRepresentation = String.Empty}
        Assert.True(data.SetDatasExtention())
        ' A slab whose top face lies 120 mm under the axis.
        Dim slab = s.Doc.AddElement(New FamilyInstance())
        ' At 304.8 mm per foot, 120 mm is about 0.394 ft, so the face sits near z = 3.606; 120 mm
        ' is under the 130 mm required.
        Dim top As New Reference(slab) With {.GlobalPoint = New XYZ(3, 0, 4 - 120 / 304.8)}
        Dim solid As New Solid()
        solid.Faces.Append(New PlanarFace With {.Origin = New XYZ(0, 0, 4 - 120 / 304.8), .Reference = top, .BoundingBoxUV = New BoundingBoxUV(-50, -50, 50, 50)})
        slab.GeometryElement = New GeometryElement()
        slab.GeometryElement.Objects.Add(solid)
        s.Pick(clamp, New XYZ(3, 0, 4))
        ' The face's own Reference is queued directly, after the clamp pick, because Pick would
        ' build a new Reference from an element.
        s.UiDoc.Selection.Picks.Enqueue(top)

        ' Cancelled with 130 in the message: half the 200 mm diameter (100 mm) plus 30 mm.
        Dim shown = Dialogs(Sub() Assert.Equal(Result.Cancelled, s.Run(New CmdReplaceClampToFace())))
        Assert.Contains("La distance entre l'axe du tuyau et la Face ne doit pas être inférieur à 130", shown)
    End Sub

End Class
