' Joins the tessellated points of an edge loop into one polygon vertex list, dropping each shared
' endpoint once.
Imports System.Runtime.CompilerServices
Imports Autodesk.Revit.DB


Public Module JtEdgeArrayExtensionMethods

  <Extension()>
  Function GetPolygon(ea As EdgeArray) As List(Of XYZ)
    Dim n As Integer = ea.Size()
    Dim pts As List(Of XYZ) = New List(Of XYZ)(n)

    For Each e As Edge In ea
      Dim tess As IList(Of XYZ) = e.Tessellate()
      n = pts.Count

      ' The previous edge's last point repeats this edge's first point; for edges [A,B] and [B,A],
      ' this gives [A,B,A].
      If 0 < n Then
        pts.RemoveAt(n - 1)
      End If

      pts.AddRange(tess)
    Next

    n = pts.Count
    ' Drops the closing point, giving [A,B]; an empty array throws here.
    pts.RemoveAt(n - 1)
    Return pts
  End Function
End Module
