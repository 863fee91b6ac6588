Imports System.ComponentModel.DataAnnotations

''' <summary>
''' Valid for an empty value or one well-formed e-mail address (name@domain, nothing else).
''' </summary>
Public Class CustomEmailAddressAttribute
    Inherits ValidationAttribute

    Public Overrides Function IsValid(value As Object) As Boolean
        Dim Text As String = If(value Is Nothing, String.Empty, value.ToString().Trim())
        If Text = String.Empty Then Return True
        Try
            Dim Address As New System.Net.Mail.MailAddress(Text)
            Return Address.Address = Text AndAlso Address.Host.Contains(".")
        Catch ex As FormatException
            Return False
        End Try
    End Function
End Class
