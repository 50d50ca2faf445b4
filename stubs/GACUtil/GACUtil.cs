// Stand-in for the Windows GAC tool GACUtil.EXE, which is not here. It takes the calls the suite
// makes ("/if <file>": install an assembly, replacing one that is there; "/l [name]": list the
// cache) and hands them on to Mono's gacutil ("-i <file> -f", "-l [name]").
using System;
using System.Diagnostics;
using System.Linq;

static class GACUtil
{
    static int Main(string[] args)
    {
        if (args.Length == 0)
        {
            Console.Error.WriteLine("GACUtil /if <assembly> | /l [name]");
            return 1;
        }
        string rest = string.Join(" ", args.Skip(1).Select(a => "\"" + a + "\""));
        string arguments;
        switch (args[0].ToLowerInvariant())
        {
            case "/if": arguments = "-i " + rest + " -f"; break;
            case "/i": arguments = "-i " + rest; break;
            case "/l": arguments = "-l " + rest; break;
            case "/u": arguments = "-u " + rest; break;
            default:
                Console.Error.WriteLine("GACUtil: unknown option " + args[0]);
                return 1;
        }
        var gacutil = Process.Start(new ProcessStartInfo("gacutil", arguments) { UseShellExecute = false });
        gacutil.WaitForExit();
        return gacutil.ExitCode;
    }
}
