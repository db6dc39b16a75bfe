// Stand-in for gfoidl.Tools.Email.MAPI (hands a mail to the Windows mail client through Simple MAPI), which
// can't be had: there is no MAPI mail client here. It collects recipients and attachments, sends nothing,
// says so on the trace output and answers with a code other than 0 (not sent).
using System.Collections.Generic;
using System.Diagnostics;

namespace gfoidl.Tools.Email
{
    public class MAPI
    {
        /// <summary>The answer of SendMailPopup when no mail client took the mail.</summary>
        private const int NotSent = 1;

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
            Trace.WriteLine(string.Format("MAPI: no mail client here; mail \"{0}\" to {1} with {2} attachment(s) not sent.",
                subject, string.Join(", ", _to), _attachments.Count));
            return NotSent;
        }
    }
}
