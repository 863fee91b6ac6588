Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.DB.Mechanical
Imports Gravity.API

''' <summary>
''' The updaters registered at start. CsPipeUpdater (pipes): when a pipe goes, the clamps left holding
''' no pipe go with it. CsClampUpdater (clamps) and CsDuctUpdater (ducts): below.
''' </summary>
Public Class UpdaterTests

    <Fact>
    Public Sub DeletingAPipeRemovesTheClampsThatHoldNoPipe()
        Dim s As New RevitScene()
        ' The clamp sweep is driven by a deletion record alone: the deleted id matches neither
        ' clamp's PipeId, so the outcome rests only on whether each clamp still names a pipe in
        ' the document (orphan names InvalidElementId, held names keptPipe).
        Dim app As New AddInId(New Guid("80e445dc-bcc3-4e7f-9c9c-365b41113edc"))
        Dim clampSchema As Schema = New Gravity.API.DataExtention.SchemaV2Constructor(app.GetGUID().ToString(), Gravity.API.DataExtention.SchemaType.ClampSchema).Schema
        Dim keptPipe = s.AddPipe(XYZ.Zero, New XYZ(4, 0, 0))
        Dim orphan = s.AddFitting(New XYZ(1, 0, 0))
        Dim held = s.AddFitting(New XYZ(2, 0, 0))
        For Each pair In {Tuple.Create(orphan, ElementId.InvalidElementId), Tuple.Create(held, keptPipe.Id)}
            Dim ent As New Entity(clampSchema)
            ent.Set(Of ElementId)("PipeId", pair.Item2)
            pair.Item1.SetEntity(ent)
        Next

        Dim data As New UpdaterData(s.Doc)
        data.Deleted.Add(New ElementId(999999L))
        Dim updater As New CsPipeUpdater(app)
        updater.Execute(data)

        ' The orphan clamp must be deleted by the updater, while the clamp naming the surviving
        ' pipe must stay.
        Assert.Null(s.Doc.GetElement(orphan.Id))
        Assert.NotNull(s.Doc.GetElement(held.Id))
    End Sub

    ''' <summary>
    ''' This uses the same add-in GUID as the first test. Every schema built by SchemaOf and every
    ''' updater constructed below use this one value.
    ''' </summary>
    Private Shared ReadOnly App As New AddInId(New Guid("80e445dc-bcc3-4e7f-9c9c-365b41113edc"))

    Private Shared Function SchemaOf(t As Gravity.API.DataExtention.SchemaType) As Schema
        Return New Gravity.API.DataExtention.SchemaV2Constructor(App.GetGUID().ToString(), t).Schema
    End Function

    ''' <summary>A clamp holding the element, stored at the distance from its start (as the clamp commands store it).</summary>
    Private Shared Function AddClamp(s As RevitScene, at As XYZ, host As Element, fromStart As Double) As FamilyInstance
        ' The "d" parameter starts at 0, so any later non-zero value in a test was written by an
        ' updater. The entity links the clamp to its host by PipeId and records its distance from
        ' the host's start.
        Dim clamp = s.AddFitting(at)
        clamp.AddParameter(New Autodesk.Revit.DB.Parameter("d", 0.0))
        Dim ent As New Entity(SchemaOf(Gravity.API.DataExtention.SchemaType.ClampSchema))
        ent.Set(Of ElementId)("PipeId", host.Id)
        ent.Set(Of Double)("LenghtOfStartPipe", fromStart, UnitTypeId.Centimeters)
        clamp.SetEntity(ent)
        Return clamp
    End Function

    ''' <summary>
    ''' With 5.0 the clamp (at x=3, 4 ft off the pipe) moves to (5,0,0), and with 2.0 it moves to
    ''' (2,0,0). A projection of the clamp onto the pipe would give (3,0,0) both times. So the case
    ''' with 2.0 shows that the stored distance, not the clamp's current position, sets where it
    ''' lands.
    ''' </summary>
    <Theory, InlineData(5.0), InlineData(2.0)>
    Public Sub AClampChangingTypeGoesBackOntoItsPipeAndTakesItsInnerDiameter(storedFromStart As Double)
        Dim s As New RevitScene()
        Dim pipe = s.AddPipe(XYZ.Zero, New XYZ(10, 0, 0))
        ' This is the inner diameter; the clamp's "d" must end equal to this value.
        pipe.AddParameter(New Autodesk.Revit.DB.Parameter(BuiltInParameter.RBS_PIPE_INNER_DIAM_PARAM, 0.3))
        ' The new type left the clamp 4 ft off the pipe, 5 ft from its start; it goes back to its stored distance.
        Dim clamp = AddClamp(s, New XYZ(3, 4, 0), pipe, storedFromStart)

        Dim data As New UpdaterData(s.Doc)
        data.Modified.Add(clamp.Id)
        ' The trigger is a change of ELEM_FAMILY_AND_TYPE_PARAM, which is how a clamp changing
        ' type is presented to the updater.
        data.Trigger(clamp.Id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.ELEM_FAMILY_AND_TYPE_PARAM)))
        Call New CsClampUpdater(App).Execute(data)

        Assert.True(CType(clamp.Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(storedFromStart, 0, 0)))
        Assert.Equal(0.3, clamp.LookupParameter("d").AsDouble(), 9)
    End Sub

    <Fact>
    Public Sub AMovedDuctTakesItsClampsAlongAndRecordsItsNewEnds()
        Dim s As New RevitScene()
        s.Doc.AddElement(New View3D With {.ViewType = ViewType.ThreeD})
        Dim ductSchema = SchemaOf(Gravity.API.DataExtention.SchemaType.Duct)
        ' The duct was stored from (0,0,0) to (10,0,0) and has been moved 2 ft along Y.
        Dim duct = AddDuct(s, 2)
        Dim clamp = AddClamp(s, New XYZ(3, 0, 0), duct, 3.0)
        StoreDuct(duct, clamp.Id)

        Dim data As New UpdaterData(s.Doc)
        data.Modified.Add(duct.Id)
        data.Trigger(duct.Id, Element.GetChangeTypeGeometry())
        Call New CsDuctUpdater(App).Execute(data)

        Assert.True(CType(clamp.Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(3, 2, 0)))
        ' The stored StartPoint must be rewritten to the duct's new start, (0,2,0).
        Assert.True(duct.GetEntity(ductSchema).Get(Of XYZ)("StartPoint", UnitTypeId.Centimeters).IsAlmostEqualTo(New XYZ(0, 2, 0)))
    End Sub

    ''' <summary>A duct from (0,y,0) to (10,y,0), on no system.</summary>
    Private Shared Function AddDuct(s As RevitScene, Optional y As Double = 0) As Duct
        ' The length parameter is set to 10, matching the 10 ft line between the two ends.
        Dim duct As Duct = s.Doc.AddElement(New Duct With {.Category = Category.GetCategory(s.Doc, BuiltInCategory.OST_DuctCurves), .LevelId = s.Level.Id,
                                                          .Location = New LocationCurve With {.Curve = Line.CreateBound(New XYZ(0, y, 0), New XYZ(10, y, 0))}})
        duct.AddParameter(New Autodesk.Revit.DB.Parameter(BuiltInParameter.CURVE_ELEM_LENGTH, 10.0))
        Return duct
    End Function

    ''' <summary>The duct's stored data: ends (0,0,0) and (10,0,0), its length, and the clamps it holds.</summary>
    Private Shared Sub StoreDuct(duct As Duct, ParamArray clampIds As ElementId())
        Dim ent As New Entity(SchemaOf(Gravity.API.DataExtention.SchemaType.Duct))
        ' 304.8 cm equals 10 ft, so the stored length agrees with the duct's real length. Only the
        ' ends can differ from the element, as in the moved tests.
        ent.Set(Of Double)("Length", 304.8, UnitTypeId.Centimeters)
        ent.Set(Of XYZ)("StartPoint", XYZ.Zero, UnitTypeId.Centimeters)
        ent.Set(Of XYZ)("EndPoint", New XYZ(10, 0, 0), UnitTypeId.Centimeters)
        ' ClampIds is stored as given, so a test can include an id that belongs to no element.
        ent.Set(Of IList(Of ElementId))("ClampIds", clampIds.ToList())
        duct.SetEntity(ent)
    End Sub

    ''' <summary>The pipe's stored data: ends (0,0,0) and (10,0,0), its length, and the clamps it holds.</summary>
    Private Shared Sub StorePipe(pipe As Element, ParamArray clampIds As ElementId())
        ' This matches StoreDuct field for field, but uses the Pipe schema. It accepts any
        ' Element.
        Dim ent As New Entity(SchemaOf(Gravity.API.DataExtention.SchemaType.Pipe))
        ent.Set(Of Double)("Length", 304.8, UnitTypeId.Centimeters)
        ent.Set(Of XYZ)("StartPoint", XYZ.Zero, UnitTypeId.Centimeters)
        ent.Set(Of XYZ)("EndPoint", New XYZ(10, 0, 0), UnitTypeId.Centimeters)
        ent.Set(Of IList(Of ElementId))("ClampIds", clampIds.ToList())
        pipe.SetEntity(ent)
    End Sub

    <Fact>
    Public Sub AMovedPipeTakesItsClampsAlong()
        Dim s As New RevitScene()
        s.Doc.AddElement(New View3D With {.ViewType = ViewType.ThreeD})
        ' The pipe was stored from (0,0,0) to (10,0,0) and has been moved 2 ft along Y.
        Dim pipe = s.AddPipe(New XYZ(0, 2, 0), New XYZ(10, 2, 0))
        pipe.AddParameter(New Autodesk.Revit.DB.Parameter(BuiltInParameter.CURVE_ELEM_LENGTH, 10.0))
        Dim clamp = AddClamp(s, New XYZ(3, 0, 0), pipe, 3.0)
        StorePipe(pipe, clamp.Id)

        Dim data As New UpdaterData(s.Doc)
        data.Modified.Add(pipe.Id)
        data.Trigger(pipe.Id, Element.GetChangeTypeGeometry())
        Call New CsPipeUpdater(App).Execute(data)

        Assert.True(CType(clamp.Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(3, 2, 0)))
    End Sub

    <Fact>
    Public Sub ACopiedPipeDropsTheDataItCopied()
        Dim s As New RevitScene()
        Dim copy = s.AddPipe(XYZ.Zero, New XYZ(10, 0, 0))
        ' Called with no clamp ids, this stores an empty ClampIds list. The test checks only that
        ' the entity is removed once the pipe is reported as added.
        StorePipe(copy)

        Dim data As New UpdaterData(s.Doc)
        data.Added.Add(copy.Id)
        Call New CsPipeUpdater(App).Execute(data)

        Assert.False(copy.GetEntity(SchemaOf(Gravity.API.DataExtention.SchemaType.Pipe)).IsValid())
    End Sub

    <Fact>
    Public Sub AResizedDuctOnNoSystemSizesItsClampsPastOneSinceDeleted()
        Dim s As New RevitScene()
        s.Doc.AddElement(New View3D With {.ViewType = ViewType.ThreeD})
        Dim duct = AddDuct(s)
        Dim clamp = AddClamp(s, New XYZ(3, 0, 0), duct, 3.0)
        ' The clamp follows the duct's system type, and the duct is on no system.
        clamp.AddParameter(New Autodesk.Revit.DB.Parameter("Type System Dependency", "Soufflage"))
        ' The first stored clamp id names no element. The real clamp after it must still be
        ' resized, so the updater has to go past the missing entry instead of stopping at it.
        StoreDuct(duct, New ElementId(999999L), clamp.Id)
        ' The new diameter, 0.5, is what the clamp's "d" must take. The trigger names
        ' RBS_CURVE_DIAMETER_PARAM as the changed parameter.
        duct.Diameter = 0.5

        Dim data As New UpdaterData(s.Doc)
        data.Modified.Add(duct.Id)
        data.Trigger(duct.Id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM)))
        Call New CsDuctUpdater(App).Execute(data)

        Assert.Equal(0.5, clamp.LookupParameter("d").AsDouble(), 9)
    End Sub

    <Fact>
    Public Sub AResizedPipeOnNoSystemSizesItsClampsPastOneSinceDeleted()
        Dim s As New RevitScene()
        s.Doc.AddElement(New View3D With {.ViewType = ViewType.ThreeD})
        Dim pipe = s.AddPipe(XYZ.Zero, New XYZ(10, 0, 0))
        pipe.AddParameter(New Autodesk.Revit.DB.Parameter(BuiltInParameter.CURVE_ELEM_LENGTH, 10.0))
        ' The pipe is explicitly put on no system, matching the duct case, where the clamp's "Type
        ' System Dependency" has no system to follow.
        pipe.MEPSystem = Nothing
        Dim clamp = AddClamp(s, New XYZ(3, 0, 0), pipe, 3.0)
        clamp.AddParameter(New Autodesk.Revit.DB.Parameter("Type System Dependency", "EU"))
        StorePipe(pipe, New ElementId(999999L), clamp.Id)
        pipe.Diameter = 0.5

        Dim data As New UpdaterData(s.Doc)
        data.Modified.Add(pipe.Id)
        ' For pipes the trigger names RBS_PIPE_DIAMETER_PARAM, whereas the duct test uses
        ' RBS_CURVE_DIAMETER_PARAM.
        data.Trigger(pipe.Id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM)))
        Call New CsPipeUpdater(App).Execute(data)

        Assert.Equal(0.5, clamp.LookupParameter("d").AsDouble(), 9)
    End Sub

    <Fact>
    Public Sub ACopiedDuctDropsTheDataItCopied()
        Dim s As New RevitScene()
        Dim original = AddDuct(s)
        Dim clamp = AddClamp(s, New XYZ(3, 0, 0), original, 3.0)
        ' The copy stores the original's clamp id, as copied data would. Once the copy is reported
        ' as added, its entity must no longer be valid.
        Dim copy = AddDuct(s)
        StoreDuct(copy, clamp.Id)

        Dim data As New UpdaterData(s.Doc)
        data.Added.Add(copy.Id)
        Call New CsDuctUpdater(App).Execute(data)

        Assert.False(copy.GetEntity(SchemaOf(Gravity.API.DataExtention.SchemaType.Duct)).IsValid())
    End Sub

End Class
