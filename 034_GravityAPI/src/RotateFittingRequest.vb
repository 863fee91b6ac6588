' Holds one pending RequestId_RotateFittings code. Make stores it, and Take returns it and resets
' it to zero with Interlocked.Exchange, so each request is taken once.
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
Public Class RotateFittingRequest

    Private m_request As Integer = 0

    Public Function Take() As RequestId_RotateFittings
        Return CType(System.Threading.Interlocked.Exchange(m_request, 0), RequestId_RotateFittings)
    End Function

    Public Sub Make(request As RequestId_RotateFittings)
        System.Threading.Interlocked.Exchange(m_request, request)
    End Sub

End Class
