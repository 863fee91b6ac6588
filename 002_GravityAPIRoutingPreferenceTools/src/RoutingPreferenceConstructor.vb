Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing

''' <summary>
''' What a document holds for pipe routing preferences: segments, pipe fittings, materials, pipe
''' schedules and pipe types, collected when constructed.
''' </summary>
Public Class RoutingPreferenceConstructor

    Public ReadOnly Property Segments As IEnumerable(Of Segment)
    Public ReadOnly Property Fittings As IEnumerable(Of FamilySymbol)
    Public ReadOnly Property Materials As IEnumerable(Of Material)
    Public ReadOnly Property PipeSchedules As IEnumerable(Of PipeScheduleType)
    Public ReadOnly Property PipeTypes As IEnumerable(Of PipeType)

    Public Sub New(Doc As Document)
        Segments = New FilteredElementCollector(Doc).OfClass(GetType(Segment)).Cast(Of Segment)().ToList()
        Fittings = PipeFittingsUtility.GetAllPipeFittings(Doc)
        Materials = MaterialUtility.GetAllMaterials(Doc)
        PipeSchedules = New FilteredElementCollector(Doc).OfClass(GetType(PipeScheduleType)).Cast(Of PipeScheduleType)().ToList()
        PipeTypes = New FilteredElementCollector(Doc).OfClass(GetType(PipeType)).Cast(Of PipeType)().ToList()
    End Sub

End Class
