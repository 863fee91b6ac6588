Imports Autodesk.Revit.DB

Namespace Gravity.API.ModularSupportSystem
Partial Public Class CsPlaceClampUtils
    ''' <summary>
    ''' The nominal diameters (mm, each once) of the segments the pipe types' routing preferences use.
    ''' </summary>
    Public Shared Function GetAvailablePipeSegmentSizesFromDocument(document As Document) As Double()
        ' A HashSet keeps each diameter once even when several segments or pipe types list it, but
        ' only exact double equality counts as a duplicate; the returned array is not sorted.
        Dim options As New HashSet(Of Double)()
        For Each pipeType As Plumbing.PipeType In New FilteredElementCollector(document).OfClass(GetType(Plumbing.PipeType)).Cast(Of Plumbing.PipeType)()
            Dim manager As RoutingPreferenceManager = pipeType.RoutingPreferenceManager
            For i As Integer = 0 To manager.GetNumberOfRules(RoutingPreferenceRuleGroupType.Segments) - 1
                ' A segment rule whose part id does not resolve to a Segment element gets Nothing
                ' from TryCast and is skipped.
                Dim segment = TryCast(document.GetElement(manager.GetRule(RoutingPreferenceRuleGroupType.Segments, i).MEPPartId), Segment)
                If segment Is Nothing Then Continue For
                For Each size As MEPSize In segment.GetSizes()
                    ' NominalDiameter is in internal units (feet), so 0.5 becomes 152.4 mm.
                    options.Add(UnitUtils.ConvertFromInternalUnits(size.NominalDiameter, UnitTypeId.Millimeters))
                Next
            Next
        Next
        Return options.ToArray()
    End Function
End Class
End Namespace
