' Holds an index, SMTP connection type and display text for one choice.
Imports EASendMail

Namespace Gravity.WPF.Licence.MVVM
Public Class ConnectTypeData
    Public Property Index As Integer
    Public Property Value As SmtpConnectType
    Public Property Text As String

End Class
End Namespace
