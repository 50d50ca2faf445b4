using System;
using System.Diagnostics;
using System.IO;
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
            foreach (string file in new[] { "FL.Tools.dll", "sub/FL.Base.DLL", "C1.Win.dll", "sub/C1.Zip.dll", "Other.dll", "FL.Notes.txt" })
                File.WriteAllText(Path.Combine(folder, file), "");
            // A GACUtil.EXE of the test's own that writes down what it is given.
            string log = Path.Combine(folder, "gacutil.log");
            File.WriteAllText(Path.Combine(folder, "GACUtil.EXE"), "#!/bin/sh\necho \"$@\" >> '" + log + "'\n");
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
                "/if " + Path.Combine(folder, "C1.Win.dll"),
                "/if " + Path.Combine(folder, "FL.Tools.dll"),
                "/if " + Path.Combine(folder, "sub/FL.Base.DLL"),
            }, calls);
        }
    }
}
