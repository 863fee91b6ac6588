' One thread posts a request with Make, and Take atomically returns the pending request and resets
' it to None, so at most one Take receives it.
#Region "Imports"

Imports System.Threading
Imports Gravity.WIN.Common.Enumeration
#End Region

Public Enum RequestId_Properties
    None
    Apply
End Enum

Public Class Request_Properties
    Private m_request As Integer = 0

    Public Function Take() As RequestId_Properties
        Return CType(Interlocked.Exchange(m_request, RequestId_Properties.None), RequestId_Properties)
    End Function

    Public Sub Make(ByVal request As RequestId_Properties)
        Interlocked.Exchange(m_request, request)
    End Sub
End Class
