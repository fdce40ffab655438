// Stand-in for the SMTP mail component behind AOSMTPEXLib (a COM server that cannot be had): the
// Mail object EllaVik creates. It sends for real through System.Net.Mail to ServerAddr:ServerPort
// with the recipients, reply-to, attachments and credentials given; a failure makes SendMail
// return nonzero and GetLastErrDescription tell why.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Mail;

namespace AOSMTPEXLib
{
    public class MailClass : Mail
    {
        private readonly List<string>[] m_recipients = { new List<string>(), new List<string>(), new List<string>() };
        private readonly List<string> m_attachments = new List<string>();
        private string m_lastError;

        public MailClass()
        {
            Reset();
        }

        public string RegisterKey { get; set; }
        // 0 plain text, 1 HTML.
        public int BodyFormat { get; set; }
        public string ServerAddr { get; set; }
        public int ServerPort { get; set; }
        public string From { get; set; }
        public string FromAddr { get; set; }
        public string ReplyTo { get; set; }
        public string Subject { get; set; }
        public string BodyText { get; set; }
        // 0 the server's own login, 1 NTLM; System.Net.Mail picks the mechanism from the credentials.
        public int AuthType { get; set; }
        public string UserName { get; set; }
        public string Password { get; set; }

        public void Reset()
        {
            foreach (List<string> list in m_recipients) list.Clear();
            m_attachments.Clear();
            BodyFormat = 0; ServerPort = 25; AuthType = 0;
            ServerAddr = From = FromAddr = ReplyTo = Subject = BodyText = UserName = Password = "";
            m_lastError = "";
        }

        // recipientType 0 To, 1 Cc, 2 Bcc; email may hold several addresses separated by commas or semicolons.
        public int AddRecipientEx(string email, int recipientType)
        {
            foreach (string address in email.Split(',', ';'))
                if (address.Trim() != "") m_recipients[recipientType].Add(address.Trim());
            return 0;
        }

        public int AddAttachment(string fileName)
        {
            if (!File.Exists(fileName))
            {
                m_lastError = "The attachment " + fileName + " was not found.";
                return -1;
            }
            m_attachments.Add(fileName);
            return 0;
        }

        public int SendMail()
        {
            try
            {
                using (MailMessage message = new MailMessage())
                {
                    message.From = new MailAddress(FromAddr, From);
                    if (ReplyTo != "") message.ReplyToList.Add(ReplyTo);
                    foreach (string address in m_recipients[0]) message.To.Add(address);
                    foreach (string address in m_recipients[1]) message.CC.Add(address);
                    foreach (string address in m_recipients[2]) message.Bcc.Add(address);
                    message.Subject = Subject;
                    message.Body = BodyText;
                    message.IsBodyHtml = BodyFormat == 1;
                    foreach (string fileName in m_attachments) message.Attachments.Add(new Attachment(fileName));

                    // Without a server the recipient's own domain is the mail host (the implicit MX).
                    string host = ServerAddr;
                    if (host == "")
                    {
                        MailAddress first = message.To.Count > 0 ? message.To[0] : message.CC.Count > 0 ? message.CC[0] : message.Bcc.Count > 0 ? message.Bcc[0] : null;
                        if (first == null) throw new InvalidOperationException("The message has no recipient.");
                        host = first.Host;
                    }
                    using (SmtpClient client = new SmtpClient(host, ServerPort))
                    {
                        if (UserName != "") client.Credentials = new NetworkCredential(UserName, Password);
                        client.Send(message);
                    }
                }
                m_lastError = "";
                return 0;
            }
            catch (Exception ex)
            {
                m_lastError = ex.Message;
                for (Exception inner = ex.InnerException; inner != null; inner = inner.InnerException)
                    m_lastError += " " + inner.Message;
                return -1;
            }
        }

        public string GetLastErrDescription()
        {
            return m_lastError;
        }
    }
}
