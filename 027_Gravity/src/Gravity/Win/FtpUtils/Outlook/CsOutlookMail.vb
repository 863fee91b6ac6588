Imports System.Windows
Imports Gravity.Win.FtpUtils.Resources

Namespace Gravity.Win.FtpUtils.Outlook
''' <summary>
''' Sends the licence code request through the Outlook installed on the machine (033 ApplyService
''' and ViewModel), and picks the file to attach.
''' </summary>
Public Class CsOutlookMail

    Private Const OUTLOOK_PROGID As String = "Outlook.Application"
    Private Const OL_MAIL_ITEM As Integer = 0

    ''' <summary>True when Outlook's automation class is registered on this machine.</summary>
    Public Shared Function OutlookInstalled() As Boolean
        Try
            Return Type.GetTypeFromProgID(OUTLOOK_PROGID) IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates and sends one mail item; an empty or missing attachment is left out. Failures are
    ''' shown and give False.
    ''' </summary>
    Public Shared Function SendOutLookMail(ByVal Subject As String, ByVal MailBody As String, ByVal SendTo As String,
                                           ByVal SendFrom As String, ByVal FileAttachement As String) As Boolean
        Try
            Dim OutlookApp As Object = CreateObject(OUTLOOK_PROGID)
            Dim Mail As Object = OutlookApp.CreateItem(OL_MAIL_ITEM)
            Mail.To = SendTo
            Mail.Subject = Subject
            Mail.Body = MailBody
            If Not String.IsNullOrEmpty(SendFrom) Then Mail.SentOnBehalfOfName = SendFrom
            If Not String.IsNullOrEmpty(FileAttachement) AndAlso IO.File.Exists(FileAttachement) Then Mail.Attachments.Add(FileAttachement)
            Mail.Send()
            Return True
        Catch ex As Exception
            MessageBox.Show(Resources.Resources.FTP_Msg_SendMail_Account_Text1 & vbCrLf & Resources.Resources.FTP_Msg_SendMail_Account_Text2 & vbCrLf & vbCrLf & ex.Message,
                            Resources.Resources.FTP_Msg_SendMail_Account_Caption, MessageBoxButton.OK, MessageBoxImage.Error)
            Return False
        End Try
    End Function

    ''' <summary>Lets the user pick the file to attach; String.Empty when cancelled.</summary>
    Public Shared Function FindFileAttachement() As String
        Dim Dlg As New Microsoft.Win32.OpenFileDialog With {.Filter = Resources.Resources.FTP_Mail_DlgEmailFileAttachement_Filter, .CheckFileExists = True}
        If Dlg.ShowDialog() = True Then Return Dlg.FileName
        Return String.Empty
    End Function

End Class
End Namespace
