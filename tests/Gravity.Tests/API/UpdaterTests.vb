Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Gravity.API

''' <summary>CsPipeUpdater, registered at start on pipes: when a pipe goes, the clamps left holding no pipe go with it.</summary>
Public Class UpdaterTests

    <Fact>
    Public Sub DeletingAPipeRemovesTheClampsThatHoldNoPipe()
        Dim s As New RevitScene()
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

        Assert.Null(s.Doc.GetElement(orphan.Id))
        Assert.NotNull(s.Doc.GetElement(held.Id))
    End Sub

End Class
