Imports System.Reflection
Imports Gravity.WIN.Common.Enumeration
Imports Gravity.WPF.Licence
Imports Gravity.WPF.Licence.Manager

Namespace Licence
    Public Class MailRequestTests
        ''' <summary>
        ''' The code request built by the manager goes through ApplyService's SMTP route to a local
        ''' aiosmtpd server, and the message it receives carries the machine ident.
        ''' </summary>
        <Fact>
        Public Sub TheCodeRequestReachesTheSmtpServerWithTheIdent()
            Dim MailDir As String = Path.Combine(Path.GetTempPath(), "GravityMail" & Guid.NewGuid().ToString("N"))
            Dim Port As Integer = LocalServer.FreePort()
            Using Server As New LocalServer($"-m aiosmtpd -n -l 127.0.0.1:{Port} -c aiosmtpd.handlers.Mailbox {MailDir}", Port)
                Dim Manager As New CsLicenceManager("ABCD1234EFGH", TypeAddin.Gravity, TypeLicence.Classic, TypeCodeLicence.Illimitee, Date.Today)
                Dim Data = Manager.DataLicence
                Data.ServerName = "127.0.0.1"
                Data.Port = Port
                Data.SendFrom = "user@client.test"
                Dim SendSmtpMail As MethodInfo = GetType(ApplyService).GetMethod("SendSmtpMail", BindingFlags.NonPublic Or BindingFlags.Static)

                Dim Sent As Boolean = CBool(SendSmtpMail.Invoke(Nothing, New Object() {"Code Gravity", Manager.GetMailBody("poste de test"), Data}))

                Assert.True(Sent)
                ' The Maildir file holds the headers, a blank line and the body in base64.
                Dim Received As String = File.ReadAllText(Directory.GetFiles(Path.Combine(MailDir, "new")).Single())
                Dim Body As String = Text.Encoding.UTF8.GetString(Convert.FromBase64String(Received.Substring(Received.IndexOf(vbLf & vbLf) + 2)))
                Assert.Contains("[Identification]ABCD 1234 EFGH", Body)
                Assert.Contains("poste de test", Body)
            End Using
            Directory.Delete(MailDir, True)
        End Sub
    End Class
End Namespace
