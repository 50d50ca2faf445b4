// Stand-in for a mail server (there is no mail client or server here): a local SMTP sink that
// accepts every mail sent to this machine and writes it as <folder>/mail-<time>.eml.
// Start: mono MailSink.exe <folder> [port]   (port default 25; Zennelia.API.Mail reads MailServer/MailPort
// from HKCU\Software\Valsatec + Beldevan GmbH\Globals\Settings).
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;

namespace MailSink
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            if (args.Length < 1)
            {
                Console.Error.WriteLine("MailSink <folder> [port]");
                return 1;
            }
            Directory.CreateDirectory(args[0]);
            TcpListener listener = new TcpListener(IPAddress.Loopback, args.Length > 1 ? int.Parse(args[1]) : 25);
            listener.Start();
            Console.WriteLine("MailSink: " + listener.LocalEndpoint + " -> " + args[0]);
            while (true)
            {
                using (TcpClient client = listener.AcceptTcpClient())
                {
                    try { Serve(client.GetStream(), args[0]); }
                    catch (IOException) { }
                }
            }
        }

        /// <summary>One SMTP session: every sender and recipient is accepted, each DATA block is stored.</summary>
        public static void Serve(Stream stream, string folder)
        {
            StreamReader reader = new StreamReader(stream, Encoding.ASCII);
            StreamWriter writer = new StreamWriter(stream, Encoding.ASCII) { NewLine = "\r\n", AutoFlush = true };
            writer.WriteLine("220 localhost MailSink");
            string line;
            while ((line = reader.ReadLine()) != null)
            {
                string command = line.Length >= 4 ? line.Substring(0, 4).ToUpperInvariant() : line.ToUpperInvariant();
                // Any command is accepted in any order: MAIL and RCPT get 250 with no address
                // check, and DATA is taken even without a MAIL and RCPT before it. A server
                // following RFC 5321 answers a DATA out of sequence with 503, so a client error in
                // the order of commands goes unnoticed here.
                switch (command)
                {
                    case "EHLO":
                    case "HELO":
                        writer.WriteLine("250 localhost");
                        break;
                    case "MAIL":
                    case "RCPT":
                    case "RSET":
                    case "NOOP":
                        writer.WriteLine("250 OK");
                        break;
                    case "DATA":
                        writer.WriteLine("354 End data with <CR><LF>.<CR><LF>");
                        StringBuilder mail = new StringBuilder();
                        while ((line = reader.ReadLine()) != null && line != ".")
                            mail.Append(line.StartsWith("..") ? line.Substring(1) : line).Append("\r\n");
                        string file = Path.Combine(folder, "mail-" + DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") + ".eml");
                        File.WriteAllText(file, mail.ToString());
                        writer.WriteLine("250 OK stored");
                        break;
                    case "QUIT":
                        writer.WriteLine("221 Bye");
                        return;
                    default:
                        writer.WriteLine("502 Command not implemented");
                        break;
                }
            }
        }
    }
}
