// Stand-in for the Windows system information program (msinfo32), which is not here. AlvaNo's
// program info starts the program that HKLM\SOFTWARE\Microsoft\Shared Tools\MSINFO (PATH) names;
// this one shows what the runtime tells of the machine in a message box.
using System;
using System.Text;
using System.Windows.Forms;

static class MSInfo
{
    [STAThread]
    static void Main()
    {
        StringBuilder text = new StringBuilder();
        text.AppendLine("Rechner: " + Environment.MachineName);
        text.AppendLine("Betriebssystem: " + Environment.OSVersion);
        text.AppendLine("64 Bit: " + (Environment.Is64BitOperatingSystem ? "Ja" : "Nein"));
        text.AppendLine("Prozessoren: " + Environment.ProcessorCount);
        text.AppendLine("Laufzeit: " + Environment.Version);
        text.AppendLine("Benutzer: " + Environment.UserName);
        text.AppendLine("Sprache: " + System.Globalization.CultureInfo.CurrentCulture.DisplayName);
        MessageBox.Show(text.ToString(), "Systeminformationen");
    }
}
