using System;
using System.IO;
using Microsoft.Win32;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Zennelia.Tests
{
    /// <summary>
    /// A machine of the tests' own: registry, home and data folders under a temp folder, and an
    /// installation folder (ExePath) that the registry points at, as the installer writes it.
    /// </summary>
    internal static class Machine
    {
        internal const string Directories = @"Software\Valsatec + Beldevan GmbH\Globals\Directories";
        internal static readonly string Root = Path.Combine(Path.GetTempPath(), "zennelia-core-tests-" + Guid.NewGuid().ToString("N"));
        internal static readonly string ExePath = Path.Combine(Root, "exe") + "/";
        internal static readonly string UserPath = Path.Combine(Root, "user") + "/";

        static Machine()
        {
            System.Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Root, "registry"));
            System.Environment.SetEnvironmentVariable("HOME", Path.Combine(Root, "home"));
            System.Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Root, "data"));
            System.Environment.SetEnvironmentVariable("TMPDIR", Path.Combine(Root, "tmp"));   // the engine's change log
            Directory.CreateDirectory(Path.Combine(Root, "tmp"));
            Directory.CreateDirectory(Path.Combine(ExePath, "Deu"));
            Directory.CreateDirectory(Path.Combine(ExePath, "Fra"));
            Directory.CreateDirectory(UserPath);
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(Directories))
            {
                key.SetValue("ExePath", ExePath);
                key.SetValue("UserPath", UserPath);
                key.SetValue("DataPath", Path.Combine(Root, "data") + "/");
                key.SetValue("RootPath", Root + "/");
            }
        }

        /// <summary>Makes sure the machine is set up before the code under test reads it.</summary>
        internal static void Ready() { }

        internal static string NewFolder()
        {
            string folder = Path.Combine(Root, Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            return folder;
        }
    }
}
