// Stand-in for Windows' regsvr32.exe, the COM server registration tool, which is not to be had
// here and has no COM to register into. Called as "regsvr32 [/u] [/s] <file>" (013 ZallaVo
// frmInstallAdaptation.SetRegister, 002 TorleLix Swap.SetRegistration), whose callers read only
// the exit code: 0 when the file is there and readable, 1 when it is not. /s keeps it quiet.
using System;
using System.IO;
using System.Linq;

static class Regsvr32
{
    static int Main(string[] args)
    {
        bool silent = args.Contains("/s", StringComparer.OrdinalIgnoreCase);
        bool unregister = args.Contains("/u", StringComparer.OrdinalIgnoreCase);
        string file = args.LastOrDefault(a => !(a.Length == 2 && a[0] == '/'));
        try
        {
            using (File.OpenRead(file)) { }
        }
        catch (Exception ex)
        {
            if (!silent) Console.Error.WriteLine("regsvr32: " + file + ": " + ex.Message);
            return 1;
        }
        if (!silent) Console.WriteLine((unregister ? "unregistered: " : "registered: ") + file);
        return 0;
    }
}
