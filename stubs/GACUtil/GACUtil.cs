// Stand-in for the Windows GAC tool GACUtil.EXE, which is not here. It takes the calls the suite
// makes ("/if <file>": install an assembly, replacing one that is there; "/l [name]": list the
// cache) and hands them on to Mono's gacutil ("-i <file> -f", "-l [name]").
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;

static class GACUtil
{
    static int Main(string[] args)
    {
        if (args.Length == 0)
        {
            Console.Error.WriteLine("GACUtil /if <assembly> | /l [name]");
            return 1;
        }
        string copy = null;
        if (args[0].StartsWith("/i", StringComparison.OrdinalIgnoreCase) && args.Length > 1)
            args[1] = AsDll(args[1], ref copy);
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
        if (copy != null)
            Directory.Delete(copy, true);
        return gacutil.ExitCode;
    }

    // Mono's gacutil stores the file under its own name, but gacutil -l and the runtime look for
    // "<assembly name>.dll" only (a Windows medium's FL.F.DLL would never be found): such a file goes
    // in as a copy of that name, made in a folder of its own.
    static string AsDll(string file, ref string copy)
    {
        string name = AssemblyName.GetAssemblyName(file).Name + ".dll";
        if (Path.GetFileName(file) == name)
            return file;
        copy = Path.Combine(Path.GetTempPath(), "GACUtil." + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(copy);
        File.Copy(file, Path.Combine(copy, name));
        return Path.Combine(copy, name);
    }
}
