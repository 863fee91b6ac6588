// Stand-in for the commercial EASendMail.dll (namespace EASendMail): only the types and members the
// suite calls (033 ApplyService, ViewModel, ConnectTypeData). Sending is handed on to System.Net.Mail.
using System;
using System.Net;
using System.Net.Mail;

namespace EASendMail
{
    /// <summary>How the connection to the SMTP server is secured (values as in EASendMail).</summary>
    public enum SmtpConnectType
    {
        ConnectNormal = 0,
        ConnectSSLAuto = 1,
        ConnectSTARTTLS = 2,
        ConnectDirectSSL = 3,
        ConnectTryTLS = 4
    }

    /// <summary>One message: sender, recipients (separated by , or ;), subject and text body.</summary>
    public class SmtpMail
    {
        /// <summary>The licence code EASendMail asks for; the stand-in keeps it and checks nothing.</summary>
        public SmtpMail(string licenseCode) { LicenseCode = licenseCode; }
        public string LicenseCode { get; }
        public string From { get; set; }
        public string To { get; set; }
        public string Subject { get; set; }
        public string TextBody { get; set; }
    }

    /// <summary>The server a message goes through.</summary>
    public class SmtpServer
    {
        public SmtpServer(string server) { Server = server; }
        public string Server { get; set; }
        public int Port { get; set; } = 25;
        public string User { get; set; }
        public string Password { get; set; }
        public SmtpConnectType ConnectType { get; set; }
    }

    /// <summary>Sends a message; failures are thrown, as EASendMail does.</summary>
    public class SmtpClient
    {
        public void SendMail(SmtpServer server, SmtpMail mail)
        {
            bool ssl = server.ConnectType != SmtpConnectType.ConnectNormal;
            try
            {
                Send(server, mail, ssl);
            }
            catch (SmtpException) when (ssl && (server.ConnectType == SmtpConnectType.ConnectSSLAuto || server.ConnectType == SmtpConnectType.ConnectTryTLS))
            {
                // The automatic modes fall back to a plain connection when the server offers no TLS.
                Send(server, mail, false);
            }
        }

        private static void Send(SmtpServer server, SmtpMail mail, bool ssl)
        {
            using (var message = new MailMessage())
            using (var client = new System.Net.Mail.SmtpClient(server.Server, server.Port))
            {
                message.From = new MailAddress(mail.From);
                foreach (string address in (mail.To ?? string.Empty).Split(new[] { ',', ';' }, StringSplitOptions.RemoveEmptyEntries))
                    message.To.Add(address.Trim());
                message.Subject = mail.Subject;
                message.Body = mail.TextBody;
                client.EnableSsl = ssl;
                if (!string.IsNullOrEmpty(server.User))
                    client.Credentials = new NetworkCredential(server.User, server.Password);
                client.Send(message);
            }
        }
    }
}
