namespace Zennelia.API
{
    using System;
    using System.Collections.Generic;
    using System.Net.Mail;

    /// <summary>
    /// A mail with recipients and attachments, sent by SMTP to the server named in the settings
    /// (HKCU ...\Globals\Settings: MailServer, MailPort, MailFrom; default this machine, port 25).
    /// </summary>
    public class Mail
    {
        private readonly List<MailAddress> _recipients = new List<MailAddress>();
        private readonly List<bool> _copies = new List<bool>();
        private readonly List<string> _attachments = new List<string>();

        /// <summary>Adds a recipient; copy makes it a CC recipient.</summary>
        public void AddRecip(string name, string address, bool copy)
        {
            _recipients.Add(new MailAddress(address, name));
            _copies.Add(copy);
        }

        public void Attach(string file)
        {
            _attachments.Add(file);
        }

        /// <summary>Sends the mail; 0 when it was sent, 2 (failure) else.</summary>
        public int Send(string subject, string body, int flags)
        {
            try
            {
                string server = Microsoft.Win32.Registry.GetValue(@"HKEY_CURRENT_USER\" + FLDisk.KeySettings, "MailServer", "localhost") as string;
                string from = Microsoft.Win32.Registry.GetValue(@"HKEY_CURRENT_USER\" + FLDisk.KeySettings, "MailFrom", null) as string;
                using (MailMessage message = new MailMessage())
                using (SmtpClient client = new SmtpClient(server ?? "localhost", FLDisk.Setting("MailPort", 25)))
                {
                    message.From = new MailAddress(from ?? System.Environment.UserName + "@" + System.Environment.MachineName);
                    for (int i = 0; i < _recipients.Count; i++)
                        (_copies[i] ? message.CC : message.To).Add(_recipients[i]);
                    message.Subject = subject;
                    message.Body = body;
                    foreach (string file in _attachments)
                        message.Attachments.Add(new Attachment(file));
                    client.Send(message);
                }
                return 0;
            }
            catch (Exception)
            {
                return 2;
            }
        }

        /// <summary>Forgets recipients and attachments.</summary>
        public void Reset()
        {
            _recipients.Clear();
            _copies.Clear();
            _attachments.Clear();
        }
    }
}
