Namespace Gravity.Win.FtpUtils
''' <summary>
''' One status line of an FTP exchange, raised by 033's CsLicenceUtils.FtpEvent. Callers pass
''' Nothing and False as the second and third arguments; only StatusMessage is read.
''' </summary>
Public Class FtpStatusMessageEventArgs
    Inherits EventArgs

    Private ReadOnly m_StatusMessage As String

    Public Sub New(ByVal StatusMessage As String, ByVal Data As Object, ByVal IsError As Boolean)
        m_StatusMessage = StatusMessage
    End Sub

    Public ReadOnly Property StatusMessage As String
        Get
            Return m_StatusMessage
        End Get
    End Property

End Class
End Namespace
