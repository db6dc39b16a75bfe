// Stand-in for gfoidl.Tools.Email.MAPI (hands a mail to the Windows mail client through Simple MAPI), which
// can't be had: there is no MAPI mail client here. It does what a plain mail client does with the mail it is
// handed: it takes it into its outbox, here one message file (.eml, built with MimeKit) with its recipients,
// subject, body and attachments in the folder named by the environment setting MAPI_OUTBOX (default
// <temp>/mapi-outbox), and answers 0 (sent).
using System;
using System.Collections.Generic;
using System.IO;
using MimeKit;

namespace gfoidl.Tools.Email
{
    public class MAPI
    {
        private readonly List<string> _to = new List<string>();
        private readonly List<string> _attachments = new List<string>();

        public void AddRecipientTo(string email)
        {
            _to.Add(email);
        }

        public void AddAttachment(string fileName)
        {
            _attachments.Add(fileName);
        }

        /// <summary>0 when the mail was handed to the mail client, else the reason it was not.</summary>
        public int SendMailPopup(string subject, string body)
        {
            var message = new MimeMessage { Subject = subject };
            foreach (string to in _to)
                message.To.Add(MailboxAddress.Parse(to));
            var parts = new BodyBuilder { TextBody = body };
            foreach (string file in _attachments)
                parts.Attachments.Add(file);
            message.Body = parts.ToMessageBody();
            string outbox = Environment.GetEnvironmentVariable("MAPI_OUTBOX") ?? Path.Combine(Path.GetTempPath(), "mapi-outbox");
            Directory.CreateDirectory(outbox);
            message.WriteTo(Path.Combine(outbox, Guid.NewGuid().ToString("N") + ".eml"));
            return 0;
        }
    }
}
