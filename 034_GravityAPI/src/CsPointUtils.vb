Imports Autodesk.Revit.DB

Namespace Common

    ''' <summary>
    ''' The nearest and the farthest of a list of points (a tessellated curve) from a point; Nothing
    ''' for an empty list.
    ''' </summary>
    Public Module CsPointUtils

        Public Function GetCloserPoint(ByVal Point As XYZ, ByVal Points As IList(Of XYZ)) As XYZ
            Return Points.OrderBy(Function(p) p.DistanceTo(Point)).FirstOrDefault()
        End Function

        Public Function GetFurtherPoint(ByVal Point As XYZ, ByVal Points As IList(Of XYZ)) As XYZ
            Return Points.OrderByDescending(Function(p) p.DistanceTo(Point)).FirstOrDefault()
        End Function

    End Module

End Namespace
