// Stand-in for the component's MailMan class (SMTP sending), handed to MailKit's SmtpClient.
// As the component does by default, the server's certificate is not checked, and the
// connection stays open between sends until CloseSmtpConnection.
using System;
using MailKit.Net.Smtp;
using MailKit.Security;
using MimeKit.Utils;

namespace Chilkat
{
    public class MailMan : ComponentBase
    {
        private SmtpClient _smtp;

        public string SmtpHost { get; set; }
        public string SmtpUsername { get; set; }
        public string SmtpPassword { get; set; }
        public int SmtpPort { get; set; } = 25;
        public bool StartTLS { get; set; }
        public bool SmtpSsl { get; set; }
        public bool AutoGenMessageId { get; set; } = true;

        public bool SendEmail(Email email)
        {
            return Run("SendEmail", () =>
            {
                if (_smtp == null || !_smtp.IsConnected)
                {
                    _smtp = new SmtpClient();
                    _smtp.ServerCertificateValidationCallback = (s, c, h, e) => true;
                    SecureSocketOptions options = SmtpSsl ? SecureSocketOptions.SslOnConnect
                        : StartTLS ? SecureSocketOptions.StartTls : SecureSocketOptions.StartTlsWhenAvailable;
                    _smtp.Connect(SmtpHost, SmtpPort, options);
                    if (!string.IsNullOrEmpty(SmtpUsername))
                        _smtp.Authenticate(SmtpUsername, SmtpPassword ?? "");
                }
                if (AutoGenMessageId)
                    email.Msg.MessageId = MimeUtils.GenerateMessageId();
                _smtp.Send(email.Msg);
            });
        }

        public bool CloseSmtpConnection()
        {
            return Run("CloseSmtpConnection", () =>
            {
                if (_smtp != null && _smtp.IsConnected)
                    _smtp.Disconnect(true);
            });
        }

        public override void Dispose()
        {
            if (_smtp != null)
                _smtp.Dispose();
        }
    }
}
