' Carries a licence message string as event data, set once by the constructor and exposed
' read-only.
Namespace Gravity.WPF.Licence.Manager
Public Class LicenceMessageEventArgs
    Inherits EventArgs

    Private _message As String
    Public ReadOnly Property Message As String
        Get
            Return _message
        End Get
    End Property
    Public Sub New(ByVal Message As String)
        _message = Message
    End Sub

End Class
End Namespace
