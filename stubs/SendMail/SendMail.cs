// Stand-in for the mail helper SendMail.EXE, which is not here. AlvaNo (Common/Mail/MailClient) writes
// a mail file and starts "SendMail.EXE File:<file>"; the file holds lines "To:", "Subject:", "Text:"
// (one a body line) and "Attach:". This hands the mail on to the desktop's mail program through
// xdg-email (xdg-utils).
using System;
using System.Diagnostics;
using System.IO;
using System.Text;

static class SendMail
{
    static int Main(string[] args)
    {
        if (args.Length == 0 || !args[0].StartsWith("File:", StringComparison.OrdinalIgnoreCase))
        {
            Console.Error.WriteLine("SendMail File:<mail file>");
            return 1;
        }
        string to = "", subject = "";
        StringBuilder body = new StringBuilder();
        StringBuilder attach = new StringBuilder();
        foreach (string line in File.ReadAllLines(args[0].Substring(5)))
        {
            if (line.StartsWith("To:"))
                to = line.Substring(3);
            else if (line.StartsWith("Subject:"))
                subject = line.Substring(8);
            else if (line.StartsWith("Text:"))
                body.Append(line.Substring(5)).Append('\n');
            else if (line.StartsWith("Attach:"))
                attach.Append(" --attach ").Append(Quote(line.Substring(7)));
        }
        ProcessStartInfo start = new ProcessStartInfo("xdg-email",
            "--subject " + Quote(subject) + " --body " + Quote(body.ToString()) + attach + " " + Quote(to));
        start.UseShellExecute = false;
        using (Process process = Process.Start(start))
        {
            process.WaitForExit();
            return process.ExitCode;
        }
    }

    private static string Quote(string text)
    {
        return "\"" + text.Replace("\\", "\\\\").Replace("\"", "\\\"") + "\"";
    }
}
