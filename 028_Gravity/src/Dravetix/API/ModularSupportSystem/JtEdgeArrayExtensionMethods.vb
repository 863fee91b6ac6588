Imports System.Runtime.CompilerServices
Imports Autodesk.Revit.DB

Namespace Dravetix.API.ModularSupportSystem
Public Module JtEdgeArrayExtensionMethods
  

    ''' <summary>
    ''' Get a polygon concatenating the contributions of each Edge in the EdgeArray, an array containing only Edges, such as EdgeArray or EdgeArrayArray.
    ''' </summary>
    <Extension()>
    Public Function GetPolygon(ByVal ea As EdgeArray) As List(Of XYZ)
        Dim n As Integer = ea.Size
        Dim pts As New List(Of XYZ)(n)
        For Each e As Edge In ea
            Dim polyLine As IList(Of XYZ) = e.Tessellate()
            n = pts.Count
            ' Consecutive edges share an end point, which is dropped before appending to avoid a
            ' duplicate.
            If 0 < n Then
                pts.RemoveAt(n - 1)
            End If
            pts.AddRange(polyLine)
        Next

        ' Remove last point, a duplication of

        ' the first

        n = pts.Count
        ' Example: a closed loop of edges (a,b,c) and (c,d,a) gives a,b,c,d. An empty EdgeArray
        ' leaves no points, and this RemoveAt throws.
        pts.RemoveAt(n - 1)

        Return pts
    End Function
End Module
End Namespace
