Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Gravity.API.DataExtention

''' <summary>Extensible-storage schemas of Gravity.API.DataExtention (038), through the Revit stand-in.</summary>
Public Class DataExtentionTests

    ''' <summary>
    ''' This application id is passed to every schema constructor in these tests.
    ''' </summary>
    Private Const AppId As String = "0F3C4A52-5B0D-4D6E-9E4F-2C1B8E7A9D10"

    ''' <summary>
    ''' Creates a pipe along a bound line from p0 to p1. Its CURVE_ELEM_LENGTH parameter is set to
    ''' the distance between the two points, so the schema code can read the length from the
    ''' element.
    ''' </summary>
    Private Shared Function NewPipe(doc As Document, p0 As XYZ, p1 As XYZ) As Pipe
        Dim pipe = doc.AddElement(New Pipe With {.Location = New LocationCurve With {.Curve = Line.CreateBound(p0, p1)}})
        pipe.AddParameter(New Parameter(BuiltInParameter.CURVE_ELEM_LENGTH, p0.DistanceTo(p1)))
        Return pipe
    End Function

    <Fact>
    Public Sub PipeDataIsWrittenAndReadBackThroughTheV2Fields()
        Dim doc As New Document()
        ' Constructing the schema registers it in the session. Schema.Lookup elsewhere relies on
        ' that registration.
        Dim schema = New SchemaV2Constructor(AppId, SchemaType.PipeSchema).Schema
        Assert.Equal("RGY_Pipes", schema.SchemaName)
        Assert.Equal(New Guid(SchemaGuid.SchemaV2_PipeFull), schema.GUID)
        Dim pipe = NewPipe(doc, XYZ.Zero, New XYZ(10, 0, 0))

        ' The writer and the reader are built with the same document, strings, schema GUID and
        ' pipe.
        Dim writer As New CsDataPipesUtils(doc, "2024", "2.0", SchemaGuid.SchemaV2_PipeFull, pipe)
        writer.PipeType = Gravity.API.DataExtention.PipeType.Gaz
        ' The two options are combined as bit flags. They read back as 3 at the assertion below.
        writer.PipeUpdaterOptions = PipeUpdaterOptions.DoNotMove Or PipeUpdaterOptions.DoNotDelete
        writer.ClampIds = New List(Of ElementId) From {New ElementId(42)}
        ' SetDatasExtention writes the properties set above into an entity on the pipe.
        Assert.True(writer.SetDatasExtention())

        ' A separate reader is used, so the values come back from the pipe's entity and not from
        ' the writer's fields.
        Dim reader As New CsDataPipesUtils(doc, "2024", "2.0", SchemaGuid.SchemaV2_PipeFull, pipe)
        ' AsData is already True before GetDatasExtention, which shows the reader detects the
        ' entity when it is constructed.
        Assert.True(reader.AsData)
        Assert.True(reader.GetDatasExtention())
        Assert.Equal(CInt(Gravity.API.DataExtention.PipeType.Gaz), reader.PipeType)
        Assert.Equal(3, reader.PipeUpdaterOptions)
        Assert.Equal(42L, reader.ClampIds.Single().Value)
        ' The pipe runs from (0,0,0) to (10,0,0), so PipeLength comes back as 10.
        Assert.Equal(10.0, reader.PipeLength, 9)
        ' PipeLength is written as centimetres: the entity holds it converted to feet.
        Dim e = pipe.GetEntity(schema)
        ' Worked example: 10 / 30.48 ≈ 0.328084 is stored in the entity's Length field.
        Assert.Equal(10.0 / 30.48, e.Get(Of Double)("Length"), 9)
    End Sub

    ''' <summary>With its schema not registered in the session, a clamp or a pipe reads as holding no data, and no error.</summary>
    <Fact>
    Public Sub DataOfAnUnregisteredSchemaReadsAsNoDataWithoutError()
        Dim doc As New Document()
        ' A fresh GUID belongs to no schema built in this session.
        Dim unregistered = Guid.NewGuid().ToString()
        Dim clamp As New CsDataClampsUtils(doc, "2024", "2.0", unregistered, doc.AddElement(New FamilyInstance()))
        ' GetDatasExtention returns False because there is nothing to read.
        Assert.False(clamp.GetDatasExtention())
        ' AsError stays False, which separates "no data" from a failed read.
        Assert.False(clamp.AsError)
        Dim pipe As New CsDataPipesUtils(doc, "2024", "2.0", unregistered, NewPipe(doc, XYZ.Zero, New XYZ(10, 0, 0)))
        Assert.False(pipe.GetDatasExtention())
        Assert.False(pipe.AsError)
    End Sub

    <Fact>
    Public Sub V1PipeDataMovesToTheV2SchemaWithoutInvalidClampIds()
        Dim doc As New Document()
        Dim v1 = New SchemaV1Constructor(AppId, SchemaType.Pipe).Schema
        Dim v2 = New SchemaV2Constructor(AppId, SchemaType.Pipe).Schema
        ' The pipe is vertical and 10 long, running from z = 3 to z = 13.
        Dim pipe = NewPipe(doc, New XYZ(1, 2, 3), New XYZ(1, 2, 13))
        Dim old As New Entity(v1)
        old.Set(Of String)("VersionSchema", "1.0")
        old.Set(Of ElementId)("PipeId", pipe.Id)
        ' The invalid id in the middle tests that migration drops it while keeping the order of
        ' the other ids.
        old.Set(Of IList(Of ElementId))("ClampIds", New List(Of ElementId) From {New ElementId(7), ElementId.InvalidElementId, New ElementId(9)})
        ' With only a V1 entity on the pipe, the updater finds something to migrate.
        pipe.SetEntity(old)

        ' The progress dialog is owned by Revit's main window; a form stands in for it.
        Using revitWindow As New System.Windows.Forms.Form()
            ' The updater needs the main window handle to own its progress dialog.
            Dim updater As New SchemaV1Updater(doc, New UIControlledApplication With {.MainWindowHandle = revitWindow.Handle})
            Assert.True(updater.ExistPipeSchemaV1)
            ' PipeWithV1Schema lists exactly the one pipe given a V1 entity.
            Assert.Equal(pipe.Id, updater.PipeWithV1Schema.Single())
            ' errors is passed in for UpdatePipes to fill as a ByRef argument.
            Dim errors As Integer
            Assert.True(updater.UpdatePipes(errors))
        End Using

        ' After the update, the V1 entity is gone from the pipe.
        Assert.False(pipe.GetEntity(v1).IsValid())
        Dim moved = pipe.GetEntity(v2)
        Assert.True(moved.IsValid())
        ' Ids 7 and 9 survive in their original order, and the invalid id is removed.
        Assert.Equal({7L, 9L}, moved.Get(Of IList(Of ElementId))("ClampIds").Select(Function(i) i.Value).ToArray())
        Assert.Equal(pipe.Id, moved.Get(Of ElementId)("PipeId"))
        Assert.Equal("2.0", moved.Get(Of String)("VersionSchema"))
        ' Worked example: the 10 ft pipe is stored as 10 × 30.48 = 304.8 cm when read in
        ' centimetres.
        Assert.Equal(10 * 30.48, moved.Get(Of Double)("Length", UnitTypeId.Centimeters), 6)
        ' The migrated data is marked as updatable.
        Assert.True(moved.Get(Of Boolean)("CanBeUpdated"))
        ' Schemas are registered for the whole session, so the V1 schema is erased to keep
        ' ExistPipeSchemaV1 from seeing it in later tests.
        doc.EraseSchemaAndAllEntities(v1)
    End Sub

    <Fact>
    Public Sub PurgeFlagsAndErasesOnlyTheObsoleteVendorSchemas()
        Dim doc As New Document()
        ' The schema is built with the "RGY_" vendor id and this fixed GUID. The purge is expected
        ' to treat it as obsolete.
        Dim oldGuid As New Guid("9841AAC4-1A72-410C-A547-3400D905379C")
        Dim b As New SchemaBuilder(oldGuid)
        b.SetSchemaName("OldSettings").SetVendorId("RGY_")
        b.AddSimpleField("Id", GetType(Guid))
        Dim obsolete = b.Finish()
        ' A DataStorage element carries the obsolete entity, so the purge has an entity to erase
        ' along with the schema.
        Dim ds = DataStorage.Create(doc)
        ds.SetEntity(New Entity(obsolete))
        ' Building the current clamp schema registers it, so the listing holds both an obsolete
        ' and a current schema.
        Dim clamps = New SchemaV2Constructor(AppId, SchemaType.ClampSchema).Schema

        ' The listing takes no document, so it covers the schemas registered in the session.
        Dim items = CsSchemaUtils.ListSchemaRgyData()
        Assert.True(items.Single(Function(i) New Guid(i.SchemaGuid) = oldGuid).IsObsolete)
        Assert.False(items.Single(Function(i) New Guid(i.SchemaGuid) = clamps.GUID).IsObsolete)

        ' The return value counts the erased schemas. Here it is 1, only the obsolete one.
        Assert.Equal(1, CsSchemaUtils.EraseHoldSchemaAndAllEntities(doc))
        Assert.Null(Schema.Lookup(oldGuid))
        ' Erasing the schema also strips its entity from the storage element.
        Assert.Empty(ds.GetEntitySchemaGuids())
        ' The current clamp schema remains registered.
        Assert.NotNull(Schema.Lookup(New Guid(SchemaGuid.SchemaV2_ClampFull)))
    End Sub

End Class
