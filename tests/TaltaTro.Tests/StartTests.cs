using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using Xunit;

namespace TaltaTro.Tests
{
    // Runs TaltaTro.exe as the installer does: in a folder that holds the assemblies and GACUtil.EXE.
    // The tests run as root here, which Mono counts as administrator.
    public class StartTests
    {
        [Fact]
        public void HandsEachFLAndC1AssemblyToGacUtil()
        {
            string folder = Path.Combine(Path.GetTempPath(), "TaltaTro.Tests." + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Path.Combine(folder, "sub"));
            foreach (string file in new[] { "FL.Tools.dll", "sub/FL.Base.DLL", "C1.Win.dll", "C1.Slow.dll", "sub/C1.Zip.dll", "Other.dll", "FL.Notes.txt" })
                File.WriteAllText(Path.Combine(folder, file), "");
            // A GACUtil.EXE of the test's own that writes down what it is given; C1.Slow.dll takes it longer than TaltaTro waits.
            string log = Path.Combine(folder, "gacutil.log");
            File.WriteAllText(Path.Combine(folder, "GACUtil.EXE"), "#!/bin/sh\necho \"$@\" >> '" + log + "'\ncase \"$2\" in *Slow*) sleep 5;; esac\n");
            Process.Start("chmod", "+x \"" + Path.Combine(folder, "GACUtil.EXE") + "\"").WaitForExit();

            var start = new ProcessStartInfo("mono", "\"" + Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TaltaTro.exe") + "\"") { WorkingDirectory = folder, UseShellExecute = false };
            using (Process taltaTro = Process.Start(start))
            {
                Assert.True(taltaTro.WaitForExit(60000));
                Assert.Equal(0, taltaTro.ExitCode);
            }

            string[] calls = File.ReadAllLines(log);
            Array.Sort(calls);
            Assert.Equal(new[]
            {
                "/if " + Path.Combine(folder, "C1.Slow.dll"),
                "/if " + Path.Combine(folder, "C1.Win.dll"),
                "/if " + Path.Combine(folder, "FL.Tools.dll"),
                "/if " + Path.Combine(folder, "sub/FL.Base.DLL"),
            }, calls);
        }

        private static string Run(string folder, string program, string arguments)
        {
            var start = new ProcessStartInfo(program, arguments) { WorkingDirectory = folder, UseShellExecute = false, RedirectStandardOutput = true };
            using (Process process = Process.Start(start))
            {
                string output = process.StandardOutput.ReadToEnd();
                Assert.True(process.WaitForExit(60000));
                return output;
            }
        }

        // An FL.*.DLL of a Windows medium (upper-case extension) handed on by TaltaTro to the GACUtil.EXE stand-in lands in
        // Mono's GAC, which the machine shares: it is taken out again.
        [Fact]
        public void AnFLDllGoesIntoTheGacWhereGacutilListsItAndTheRuntimeLoadsIt()
        {
            string folder = Path.Combine(Path.GetTempPath(), "TaltaTro.Tests." + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            File.WriteAllText(Path.Combine(folder, "a.cs"), "[assembly: System.Reflection.AssemblyVersion(\"1.0.0.0\")] public class TaltaTroGac { }");
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GACUtil.EXE"), Path.Combine(folder, "GACUtil.EXE"));
            Run(folder, "sn", "-q -k k.snk");
            Run(folder, "mcs", "-nologo -target:library -keyfile:k.snk -out:FL.TaltaTroGacTest.DLL a.cs");
            string name = AssemblyName.GetAssemblyName(Path.Combine(folder, "FL.TaltaTroGacTest.DLL")).FullName;
            try
            {
                Run(folder, "mono", "\"" + Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TaltaTro.exe") + "\"");
                Assert.Contains(name, Run(folder, "gacutil", "-l FL.TaltaTroGacTest"));
                Assert.True(Assembly.Load(name).GlobalAssemblyCache);
            }
            finally
            {
                Run(folder, "gacutil", "-u FL.TaltaTroGacTest");
            }
        }
    }
}
