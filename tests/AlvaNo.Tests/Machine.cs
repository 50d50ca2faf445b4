using System;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Microsoft.Win32;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace AlvaNo.Tests
{
    /// <summary>
    /// An installation of the tests' own: registry, home and the FL folders under a temp folder,
    /// with the program catalogue of one program (Holzbalken, key 101).
    /// </summary>
    internal static class Machine
    {
        internal const string Directories = @"Software\Valsatec + Beldevan GmbH\Globals\Directories";
        internal static readonly string Root = Path.Combine(Path.GetTempPath(), "alvano-tests-" + Guid.NewGuid().ToString("N"));
        internal static readonly string ExePath = Folder("exe");
        internal static readonly string BasePath = Folder("base");
        internal static readonly string DataPath = Folder("data");
        internal static readonly string UserPath = Folder("user");
        internal static readonly string TmpPath = Folder("tmp");
        internal static readonly string UserBasePath = Folder("userbase");

        private static string Folder(string name)
        {
            string folder = Path.Combine(Root, name) + "/";
            Directory.CreateDirectory(folder);
            return folder;
        }

        static Machine()
        {
            System.Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Root, "registry"));
            System.Environment.SetEnvironmentVariable("HOME", Path.Combine(Root, "home"));
            // Mono took HKCU's folder from HOME at its start (~/.mono/registry, shared with the other test
            // assemblies CI runs at the same time, some of which delete the Valsatec keys): point it to ours
            FieldInfo userStore = typeof(RegistryKey).Assembly.GetType("Microsoft.Win32.KeyHandler")
                ?.GetField("user_store", BindingFlags.NonPublic | BindingFlags.Static);
            if (userStore != null)
                userStore.SetValue(null, Path.Combine(Root, "home", ".mono", "registry"));
            File.WriteAllText(Path.Combine(ExePath, "FLKeys.INI"),
                "[GRP1]\nGruppe=1\nName=Holzbau\n[PRG1]\nDBKey=101\nPrg=BALKEN\nName=Holzbalken\nExeName=Balken\nGruppe=1\nVersion=9.1\n");
            // the engine's files the start checks, the demo backup the first start restores
            foreach (string file in new string[] { "FLDB900.dll", "FLDB901.dll" })
                if (File.Exists(file))
                    File.Copy(file, Path.Combine(ExePath, file));
            File.Copy("FL-Manager Beispiel.FLBAK", Path.Combine(BasePath, "FL-Manager Beispiel.FLBAK"));
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(Directories))
            {
                key.SetValue("ExePath", ExePath);
                key.SetValue("BasePath", BasePath);
                key.SetValue("DataPath", DataPath);
                key.SetValue("UserPath", UserPath);
                key.SetValue("TmpPath", TmpPath);
            }
            using (RegistryKey key = Registry.CurrentUser.CreateSubKey(Directories))
                key.SetValue("BasePath", UserBasePath);
        }

        /// <summary>
        /// before each test: the program has one main window a process, so the pages of the windows that tests
        /// closed before still listen to the static events (database, sections, conversion); they go
        /// </summary>
        internal static void Ready()
        {
            foreach (Type type in new Type[] { typeof(Zennelia.DB.Notify), typeof(AlvaNo.Document.Sections.Section), typeof(AlvaNo.Common.Dialog.ConvertWizard) })
                foreach (FieldInfo field in type.GetFields(BindingFlags.NonPublic | BindingFlags.Static))
                    if (typeof(Delegate).IsAssignableFrom(field.FieldType))
                        field.SetValue(null, null);
        }

        private sealed class Stopper : IDisposable
        {
            internal volatile bool Stopped;
            internal Thread Presser;
            public void Dispose() { Stopped = true; Presser.Join(); }
        }

        /// <summary>
        /// for the next <paramref name="seconds"/> presses the button with one of the texts in every message box that opens
        /// (Mono's message boxes say "Yes"/"No"); disposing the result stops it sooner (when Dispose returns)
        /// </summary>
        internal static IDisposable Answer(int seconds, params string[] texts)
        {
            Stopper stopper = new Stopper();
            stopper.Presser = new Thread(delegate ()
            {
                for (int i = 0; i < seconds * 10; i++)
                {
                    Thread.Sleep(100);
                    if (stopper.Stopped)
                        return;
                    foreach (Form form in new System.Collections.ArrayList(Application.OpenForms))
                        foreach (Control control in form.Controls)
                        {
                            Button button = control as Button;
                            if (button != null && Array.IndexOf(texts, button.Text.Replace("&", "")) >= 0)
                            {
                                form.BeginInvoke((MethodInvoker)delegate { button.PerformClick(); });
                                Thread.Sleep(300);
                            }
                        }
                }
            });
            stopper.Presser.IsBackground = true;
            stopper.Presser.Start();
            return stopper;
        }
    }
}
