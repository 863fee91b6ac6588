Imports System.Threading

Public Class RequestHandler_Explorer
  '''<Summary> Latest request made by the external application making use of ExternalEvent. </Summary>
  Private m_request As Integer = CInt(RequestId_Explorer.None)

  ''' <summary>
  ''' Take the latest request made by the external application and reset it to. 
  ''' </summary>
  ''' <returns> Latest request depositated to this handler by an external application.</returns>
  Public Function Take() As RequestId_Explorer
    ' Exchange reads and clears the value in one atomic step, so a request is taken at most once
    ' and a request made in the meantime is not lost.
    Return CType([Interlocked].Exchange(m_request, CInt(RequestId_Explorer.None)), RequestId_Explorer)
  End Function

  ''' <summary>
  ''' Make a request.
  ''' </summary>
  ''' <param name="request"> The request to be made. </param>
  Public Sub Make(request As RequestId_Explorer)
    ' This overwrites any pending request, so only the latest one survives until Take runs.
    [Interlocked].Exchange(m_request, CInt(request))
  End Sub
End Class
