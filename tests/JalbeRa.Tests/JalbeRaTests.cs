/*
 * Runs xUnit tests against the installer library on media the tests build themselves. Each test
 * copies a medium and a zipped program set into its own folder under a per-run temp root, then
 * drives one of these parts directly: the catalogue reader, the licence search, the install
 * engine, the registry writer or the installer window. The static constructor points the runtime's
 * registry and data folder into that root before any test touches them. Private fields and methods
 * of the forms are reached through the reflection helpers Get, Set and Call. Tests that need the
 * machine-wide medium go through OnMachineMedium, which serialises them with a file lock and
 * restores the previous folder afterwards.
 */
using System;
using System.CodeDom.Compiler;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using C1.Win.C1Ribbon;
using JALDERO.Install;
using JALDERO.Install.Const;
using JALDERO.Install.Directories;
using JALDERO.Install.Interface;
using JALDERO.Install.License;
using JALDERO.Install.PreInstall;
using JALDERO.Regedit;
using Microsoft.Win32;
using Xunit;

namespace JalbeRa.Tests
{
    // JalbeRa's jobs on media of the tests' own (the files of 012_JALDERO/medium, FLInstall.zip zipped here), each in a
    // temp folder, installed into a folder beside it, with a registry of its own. The machine holds no licence: the
    // licence search refuses, and the install tests begin behind it with the install engine.
    public class JalbeRaTests
    {
        /// <summary>
        /// Covers private and public instance members only, so Get, Set and Call cannot reach
        /// static members of the forms.
        /// </summary>
        private const BindingFlags Any = BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance;
        /// <summary>
        /// Built once per test run from a fresh GUID, so two runs never share folders; every
        /// medium, install folder, registry and data folder the tests create lives under it.
        /// </summary>
        private static readonly string Root = Path.Combine(Path.GetTempPath(), "JalbeRa.Tests." + Guid.NewGuid().ToString("N"));

        /// <summary>
        /// Static field initialisers run before this body, so Root already holds its value when the
        /// two paths are combined here.
        /// </summary>
        static JalbeRaTests()
        {
            // Mono reads these once the registry or a special folder is first asked for; HOME it takes at the
            // start of the test host, which JalbeRa.runsettings gives a home of its own.
            System.Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Root, "registry"));
            System.Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Root, "data"));
        }

        // <Root>/<name>/Zennelia is the medium, <Root>/<name>/inst the program folder, <Root>/<name>/root the data root
        private static InstallPath Medium(string name)
        {
            // Walks upward from the test binary's folder until one holds 012_JALDERO; if no
            // ancestor has it, source ends up null and Path.Combine throws.
            string source = AppDomain.CurrentDomain.BaseDirectory;
            while (!Directory.Exists(Path.Combine(source, "012_JALDERO")))
                source = Path.GetDirectoryName(source);
            source = Path.Combine(source, "012_JALDERO", "medium");
            string dir = Path.Combine(Root, name);
            foreach (string file in Directory.GetFiles(Path.Combine(source, "Zennelia"), "*", SearchOption.AllDirectories))
            {
                // Cutting off source plus its separator keeps the Zennelia prefix, so
                // <source>/Zennelia/a/b.txt lands at <dir>/Zennelia/a/b.txt.
                string to = Path.Combine(dir, file.Substring(source.Length + 1));
                Directory.CreateDirectory(Path.GetDirectoryName(to));
                // File.Copy does not overwrite, so each name passed to Medium must be unique
                // within a run or the copy throws.
                File.Copy(file, to);
            }
            // The FLInstall folder becomes FLInstall.zip inside the copied medium;
            // CreateFromDirectory throws if that zip already exists.
            ZipFile.CreateFromDirectory(Path.Combine(source, "FLInstall"), Path.Combine(dir, "Zennelia", "FLInstall.zip"));
            // The paths are derived from dir, then EXE and ROOT are overridden so installs go
            // beside the medium rather than into machine folders.
            InstallPath dirs = new InstallPath(dir);
            dirs.EXE = Path.Combine(dir, "inst");
            dirs.ROOT = Path.Combine(dir, "root");
            return dirs;
        }

        // the installer window as Load leaves it for the medium (Load itself reads the machine's medium)
        private static frmInstall Form(InstallPath dirs)
        {
            // The fields set below replace the form's registry access, pre-installer, log and
            // clean-up switch, so the form works on the test medium without running Load.
            frmInstall form = new frmInstall("");
            Set(form, "_reg", new FL_Regedit());
            Set(form, "_PreInstaller", new PreInstaller { FLDIR = dirs });
            // The log goes to the medium's InstallTmp folder, as in Install below.
            Set(form, "_log", new Logger(Path.Combine(dirs.InstallTmp, "JalbeRa.log")));
            Set(form, "_cleanUp", false);   // the Extras switch: closing leaves the medium alone
            return form;
        }

        /// <summary>
        /// These libc imports tie the lock in OnMachineMedium to Unix-like hosts.
        /// </summary>
        [DllImport("libc")] private static extern int open(string path, int flags, int mode);
        [DllImport("libc")] private static extern int flock(int fd, int operation);
        [DllImport("libc")] private static extern int close(int fd);

        // Load and the MSI custom action use the machine's medium /usr/share/Zennelia, which the tries share: it is
        // taken under their lock (flock /tmp/usrshare.lock), filled with the test's medium and put back as it was.
        private static void OnMachineMedium(InstallPath dirs, Action run)
        {
            string medium = Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData), "Zennelia");
            // An existing machine medium is moved aside under this suffixed name and moved back in
            // the finally block.
            string saved = medium + ".JalbeRa.Tests";
            int fd = open("/tmp/usrshare.lock", 0x42, 0x1b6);   // O_RDWR | O_CREAT, 0666
            flock(fd, 2);                                     // LOCK_EX
            try
            {
                if (Directory.Exists(medium))
                    Directory.Move(medium, saved);
                // The whole test medium is copied file by file into the machine folder while the
                // lock is held.
                foreach (string file in Directory.GetFiles(dirs.Zennelia, "*", SearchOption.AllDirectories))
                {
                    // dirs.Zennelia has no trailing separator, so the relative part starts with
                    // '/' and must be trimmed; otherwise Path.Combine would return it as a rooted
                    // path.
                    string to = Path.Combine(medium, file.Substring(dirs.Zennelia.Length).TrimStart('/'));
                    Directory.CreateDirectory(Path.GetDirectoryName(to));
                    File.Copy(file, to);
                }
                // run sees the machine folder filled with the test medium; any exception it throws
                // still reaches the finally block.
                run();
            }
            finally
            {
                // The filled folder is deleted even when run failed; if there was no medium
                // before, none is left afterwards.
                Directory.Delete(medium, true);
                if (Directory.Exists(saved))
                    Directory.Move(saved, medium);
                // Closing the descriptor releases the flock, so this has to come after the folder
                // is restored or another process could see it half-restored.
                close(fd);
            }
        }

        /// <summary>
        /// Throws NullReferenceException when the field name is wrong and InvalidCastException when
        /// T does not match the field's value.
        /// </summary>
        private static T Get<T>(object o, string field) { return (T)o.GetType().GetField(field, Any).GetValue(o); }
        private static void Set(object o, string field, object value) { o.GetType().GetField(field, Any).SetValue(o, value); }
        /// <summary>
        /// An exception in the called method arrives wrapped in TargetInvocationException, and an
        /// overloaded name makes GetMethod throw AmbiguousMatchException.
        /// </summary>
        private static object Call(object o, string method, params object[] args) { return o.GetType().GetMethod(method, Any).Invoke(o, args); }

        /// <summary>
        /// Progress callback that ignores all progress and text and records only the end;
        /// IsAborting is always false, so the engine is never asked to stop.
        /// </summary>
        private class Progress : InstallCallback
        {
            /// <summary>
            /// Install blocks on this event until End has set it, whichever thread End is called
            /// from.
            /// </summary>
            public readonly ManualResetEvent Ended = new ManualResetEvent(false);
            public bool Success;
            public void Begin(int minimum, int maximum) { }
            public void Begin() { }
            public void SetPartRange(int minimum, int maximum) { }
            public void SetRange(int minimum, int maximum) { }
            public string Title { get; set; }
            public string InfoText { get; set; }
            public string PartInfoText { get; set; }
            public void StepTo(int val) { }
            public void PartStepTo(int val) { }
            public void Increment(int val) { }
            public void PartIncrement(int val) { }
            public bool IsAborting { get { return false; } }
            public void End(bool success) { Success = success; Ended.Set(); }
            public object UserData { get; set; }
            public string AddLog { get; set; }
            public string AddMessage { get; set; }
            public string AddLogMessage { get; set; }
            public void ChangeLastMessage(string text) { }
            /// <summary>
            /// Appends comp to the caller's string through the ref parameter.
            /// </summary>
            public void ChangeLastMessage(ref string value, string comp) { value += comp; }
        }

        // what frmInstall._install hands to the install engine
        private static void Install(InstallPath dirs, string oldVersion, bool backup, FLConst.update update, params string[] programs)
        {
            // The engine gets its own zip reader and log on the same paths before InstallSelection
            // is called.
            JALDERO.Install.JalbeRa installer = new JALDERO.Install.JalbeRa(dirs);
            installer.ZIP = new ZIP_Install(dirs);
            installer._instLog = new Logger(Path.Combine(dirs.InstallTmp, "JalbeRa.log"));
            Progress progress = new Progress();
            installer.InstallSelection(dirs, new List<string>(programs), backup, update, oldVersion, progress);
            // Waits at most 60 seconds for End; if End never comes, the assertion fails.
            Assert.True(progress.Ended.WaitOne(60000));
            // The log is closed before Success is checked, so a failed install still leaves it
            // closed.
            installer._instLog.close();
            Assert.True(progress.Success);
        }

        [Fact]
        public void StartupAnalysis_ReadsTheCatalogueAndTheZipOfTheMedium()
        {
            InstallPath dirs = Medium("startup");
            PreInstaller pre = new PreInstaller { FLDIR = dirs };
            Assert.Equal(0, pre.GetError());
            // Assert.Equal compares sequences in order, so the catalogue must list key 101 before
            // 102.
            Assert.Equal(new[] { 101, 102 }, pre.flKeys.PrgList.Keys);
            Assert.Equal(2026120, pre.flKeys.ID);
            ZIP_Install zip = new ZIP_Install(dirs);
            // The medium's zip holds GalnoRio and ALVANO, while FCC is neither a short program
            // name nor an exe in it.
            Assert.True(zip.ZIP_ShortPrgs("GalnoRio"));
            Assert.True(zip.ZIP_ShortPrgs("ALVANO"));
            Assert.False(zip.ZIP_ShortPrgs("FCC"));
            Assert.False(zip.ZIP_Exist("FCC.exe"));
        }

        // an INI catalogue as older media and installations have it: a group section without HasData
        [Fact]
        public void StartupAnalysis_ReadsAnIniCatalogue()
        {
            InstallPath dirs = Medium("startupini");
            // With the XML catalogue gone, the only catalogue left in the service folder is the
            // INI written next.
            File.Delete(Path.Combine(dirs.Service, "FLKeys.XML"));
            // One group and one program with DBKey 101, so the program list read back holds
            // exactly that key.
            File.WriteAllText(Path.Combine(dirs.Service, "FLKeys.INI"), "[HEADER]\nID=2026120\nVersion=Release-2026.1\nDatum=01.12.2026\n" +
                "[GRP1]\nGruppe=1\nName=Allgemein\n[PRG1]\nDBKey=101\nPrg=GR\nName=GalnoRio\nExeName=GalnoRio.exe\nGruppe=1\nVersion=12/26\n");
            PreInstaller pre = new PreInstaller { FLDIR = dirs };
            Assert.Equal(0, pre.GetError());
            Assert.Equal(new[] { 101 }, pre.flKeys.PrgList.Keys);
        }

        // the data root is cut back to the folder above Basis, User, Tmp, Daten or Projekte, and only there
        [Fact]
        public void DataRoot_TakesTheChosenFolderAndItsSubfolders()
        {
            // Pure path logic; the test needs neither a medium nor files.
            InstallPath dirs = new InstallPath(Root);
            string root = Path.Combine(Root, "Users", "anna", "Zennelia");
            dirs.ROOT = root;
            Assert.Equal(Path.Combine(root, "Basis"), dirs.BASE);
            // Per the comment above, a Daten subfolder is cut back to the chosen folder, so TEMP
            // still resolves to <root>/Tmp.
            dirs.ROOT = Path.Combine(root, "Daten");
            Assert.Equal(Path.Combine(root, "Tmp"), dirs.TEMP);
        }

        [Theory]
        [InlineData(1, FLConst.ERR_NOT_SSV)]  // a licence file that cannot be read is no SSV licence
        [InlineData(2, FLConst.ERR_2FLZ)]     // only one licence file on the medium
        public void LicenceSearch_RefusesWhatItCannotRead(int files, int expected)
        {
            InstallPath dirs = Medium("licence" + files);
            for (int i = 0; i < files; i++)
                File.WriteAllBytes(Path.Combine(dirs.Zennelia, i == 0 ? "FLDisk.FLZ" : "Alt.FLZ"), new byte[] { 1, 2, 3 });
            PreInstaller pre = new PreInstaller { FLDIR = dirs };
            Assert.Equal(expected, pre.SearchFLZ());
            // A refused search leaves the licence's program list null.
            Assert.Null(pre.FLZ.Programs);
        }

        [Fact]
        public void LicenceDialog_RefusesALicenceFileItCannotRead()
        {
            // Plain folder holding only an unreadable FLDisk.FLZ, with no medium around it.
            string dir = Path.Combine(Root, "licencedialog");
            Directory.CreateDirectory(dir);
            File.WriteAllBytes(Path.Combine(dir, "FLDisk.FLZ"), new byte[] { 1, 2, 3 });
            List<string> shown = new List<string>();
            using (LicenseDialog dialog = new LicenseDialog(dir))
            using (System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer { Interval = 100 })
            {
                // Mono's message box is a form whose text is in msgbox_text; the timer ticks in its modal loop
                timer.Tick += (sender, e) =>
                {
                    // The open forms are copied with ToList because closing a box changes
                    // Application.OpenForms during the loop.
                    foreach (Form box in Application.OpenForms.Cast<Form>().ToList())
                    {
                        shown.Add((string)box.GetType().GetField("msgbox_text", Any).GetValue(box));
                        box.Close();
                    }
                };
                timer.Start();
                // Setting KUNR is expected to show a message box modally; the timer created before
                // it is what closes that box.
                dialog.KUNR = 4711;
            }
            // Exactly one box must have been shown, with exactly this text.
            Assert.Equal(new[] { "Keine gültige ZENNELIA-Lizenz gewählt." }, shown);
        }

        [Fact]
        public void Window_OpensWithTheShellLanguageWhenTheLicenceFileIsRefused()
        {
            InstallPath dirs = Medium("window");
            // Text that is not a licence, so the licence file is refused and the window falls back
            // to the shell language.
            File.WriteAllText(Path.Combine(dirs.Zennelia, "FLDisk.FLZ"), "made-up, not a licence");
            FL_Regedit reg = new FL_Regedit();
            reg.EXEPATH = dirs.EXE;   // creates <EXE>/Zennelia.Aktuell: the program folder is there
            reg.ROOTPATH = dirs.ROOT;
            // Writes the program and data folders into the test registry, which the form reads on
            // load.
            reg.WriteDirs();
            OnMachineMedium(dirs, () =>
            {
                using (frmInstall form = new frmInstall(""))
                {
                    // Show runs Load, which reads the machine medium, so this has to happen inside
                    // OnMachineMedium.
                    form.Show();
                    // The expected item comes from a fresh FL_Regedit reading the shell language
                    // from the registry.
                    Assert.Equal(Languages.language(new FL_Regedit().SHELL), Get<ComboBox>(form, "_cbLanguageScr").SelectedItem);
                    Assert.False(Get<Button>(form, "_cmdInstallAll").Enabled);
                    Get<TabControl>(form, "_tabCtrl").SelectedTab = Get<TabPage>(form, "_pgProgramme");
                    // A single row means only the fixed header row and no program rows.
                    Assert.Equal(1, Get<C1FlexGrid>(form, "_fgProgramme").Rows.Count);
                }
            });
        }

        [Fact]
        public void MsiCommit_StartsTheMsiZapOfTheMediumThatRemovesTheUninstallEntry()
        {
            InstallPath dirs = Medium("msi");
            // MsiZap.exe comes from the test output folder and is placed only in the medium.
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MsiZap.exe"), Path.Combine(dirs.Zennelia, "MsiZap.exe"));
            const string entry = @"SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\{9B7A87BB-BB10-4991-A89C-E38660A76B05}";
            // The uninstall entry is created in the test's own registry so that its removal can be
            // observed.
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(entry))
                key.SetValue("DisplayName", "Zennelia Setup");
            string cwd = System.Environment.CurrentDirectory;
            System.Environment.CurrentDirectory = Path.Combine(Root, "msi");   // as installutil runs from the root: no MsiZap.exe here
            // OnCommitted is non-public and is reached through Call, with an empty state table.
            try { OnMachineMedium(dirs, () => Call(new ClassLibrary1.FLInstaller(), "OnCommitted", new Hashtable())); }
            finally { System.Environment.CurrentDirectory = cwd; }
            // The entry must be gone once OnCommitted returns, which the test takes as proof that
            // the medium's MsiZap ran.
            Assert.Null(Registry.LocalMachine.OpenSubKey(entry));
        }

        [Fact]
        public void ChosenFolders_RefuseRootAndSpecialFoldersAndNeedFreeSpace()
        {
            Assert.True(FL_Regedit.IsSpecial("/"));
            // The personal folder counts as a special root and is refused, while folders under the
            // test root are accepted.
            Assert.True(FL_Regedit.IsSpecialRoot(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)));
            Assert.False(FL_Regedit.IsSpecial(Path.Combine(Root, "inst")));
            Assert.False(FL_Regedit.IsSpecialRoot(Path.Combine(Root, "root")));
            using (frmInstall form = new frmInstall(""))
                Assert.Equal(0, Call(form, "CheckAvailableFreeSpace", Path.GetTempPath()));
        }

        [Fact]
        public void LanguageChoice_IsWrittenForTheUser()
        {
            // The UI culture is saved because changing the language selection can change it, and
            // it is restored after the form is disposed.
            System.Globalization.CultureInfo culture = Thread.CurrentThread.CurrentUICulture;
            using (frmInstall form = new frmInstall(""))
            {
                Set(form, "_reg", new FL_Regedit());
                Languages languages = new Languages();
                Set(form, "lngs", languages);
                ComboBox combo = Get<ComboBox>(form, "_cbLanguageScr");
                combo.Items.Clear();
                for (int i = 0; i < languages.Count(); i++)
                    combo.Items.Add(languages.Get(i).LONG);
                // Selecting the second language writes it for the user; a fresh FL_Regedit then
                // reads 1033 as SHELL.
                combo.SelectedIndex = 1;
            }
            Thread.CurrentThread.CurrentUICulture = culture;
            Assert.Equal(1033, new FL_Regedit().SHELL);
        }

        [Fact]
        public void ProgramsGrid_ContextMenuSelectsAllNoneGroupAndInverts()
        {
            using (frmInstall form = new frmInstall(""))
            {
                C1FlexGrid grid = Get<C1FlexGrid>(form, "_fgProgramme");
                // Each row sets column 1 to checked and editable, column 2 to the name before the
                // colon and column 6 to the group after it: A and B in Holz, C in Stahl.
                foreach (string program in new[] { "A:Holz", "B:Holz", "C:Stahl" })
                {
                    Row row = grid.Rows.Add();
                    row[1] = true;
                    row.AllowEditing = true;
                    row[2] = program.Split(':')[0];
                    row[6] = program.Split(':')[1];
                }
                // One character per data row, skipping header row 0; for example "001" means A and
                // B are unchecked and C is checked.
                Func<string> checks = () => string.Concat(Enumerable.Range(1, grid.Rows.Count - 1).Select(i => (bool)grid.Rows[i][1] ? "1" : "0"));
                Action<string> click = item => Get<ToolStripMenuItem>(form, item).PerformClick();
                // Trace: item 2 gives 000 and item 5 gives 111; with row 1 (group Holz) current,
                // item 4 gives 001 and item 3 gives 111; items 2 then 1 end at 111.
                click("_menuItem2");
                Assert.Equal("000", checks());
                click("_menuItem5");
                Assert.Equal("111", checks());
                grid.Row = 1;
                click("_menuItem4");
                Assert.Equal("001", checks());
                click("_menuItem3");
                Assert.Equal("111", checks());
                click("_menuItem2");
                click("_menuItem1");
                Assert.Equal("111", checks());
            }
        }

        [Fact]
        public void Install_UnzipsTheChosenProgramsTheCommonFoldersAndCopiesTheService()
        {
            InstallPath dirs = Medium("install");
            // No old version and no backup, in replace mode, with GALNORIO alone chosen, in a
            // different casing from the exe name.
            Install(dirs, "", false, FLConst.update.ersetzen, "GALNORIO");
            Assert.True(File.Exists(Path.Combine(dirs.EXE, "GalnoRio.EXE")));
            Assert.False(File.Exists(Path.Combine(dirs.EXE, "AlvaNo.EXE")));
            // Besides the chosen program, the common DLL, the language and PDF folders, the
            // catalogue and LABEL.ID must land in the program folder.
            foreach (string file in new[] { "FLCommon.dll", Path.Combine("DEU", "Texte.scr"), Path.Combine("PDF", "Handbuch.pdf"), "FLKeys.XML", "LABEL.ID" })
                Assert.True(File.Exists(Path.Combine(dirs.EXE, file)), file);
            // The catalogue must also be copied into Zennelia.Service beside the program folder.
            Assert.True(File.Exists(Path.Combine(dirs.EXERoot, "Zennelia.Service", "FLKeys.XML")));
        }

        [Fact]
        public void InstallEnd_LinksTheInstalledProgramsInTheProgramsMenu()
        {
            InstallPath dirs = Medium("links");
            Directory.CreateDirectory(dirs.EXE);
            // An empty GalnoRio.EXE is enough for a shortcut to be expected for it.
            File.WriteAllText(Path.Combine(dirs.EXE, "GalnoRio.EXE"), "");
            using (frmInstall form = Form(dirs))
                form.FL_Shortcut(dirs, false);
            // The common programs folder is resolved the same way the installer resolves it, so
            // the test looks where the link is written.
            string programs = Zennelia.Environment.GetSpezialFolderPath(Zennelia.Environment.SpecialFolder.CommonPrograms);
            Assert.True(File.Exists(Path.Combine(programs, "Zennelia", "GalnoRio.lnk")));
        }

        [Fact]
        public void ConfigButton_StartsZenneliaConfigOfTheInstallation()
        {
            InstallPath dirs = Medium("config");
            string service = Path.Combine(dirs.EXERoot, "Zennelia.Service");
            string started = Path.Combine(Root, "config", "started.txt");
            Directory.CreateDirectory(service);
            // Compiles a tiny program into Zennelia.Service that writes started.txt, so the file's
            // presence shows it was started.
            CompilerParameters options = new CompilerParameters { GenerateExecutable = true, OutputAssembly = Path.Combine(service, "ZenneliaConfig.Exe") };
            Assert.False(new Microsoft.CSharp.CSharpCodeProvider().CompileAssemblyFromSource(options,
                "class P { static void Main() { System.IO.File.WriteAllText(@\"" + started + "\", \"gestartet\"); } }").Errors.HasErrors);
            using (frmInstall form = Form(dirs))
            {
                RibbonButton install = Get<RibbonButton>(form, "_sbInstall");
                // The button is given the text ZenneliaConfig before the click; the test expects
                // that click to start the compiled program.
                install.Text = "ZenneliaConfig";
                install.PerformClick();
            }
            // The program starts in its own process, so the test polls for up to 100 × 200 ms = 20
            // seconds.
            for (int i = 0; i < 100 && !File.Exists(started); i++)
                Thread.Sleep(200);
            Assert.True(File.Exists(started));
        }

        [Fact]
        public void Update_BacksTheOldVersionUpAndAddsBackWhatTheNewOneLacks()
        {
            InstallPath dirs = Medium("update");
            Directory.CreateDirectory(dirs.EXE);
            // The old exe holds "alt", and Eigene.txt is a user file that the medium does not
            // contain.
            File.WriteAllText(Path.Combine(dirs.EXE, "GalnoRio.EXE"), "alt");
            File.WriteAllText(Path.Combine(dirs.EXE, "Eigene.txt"), "eigene Daten");
            // Setting the backup version fixes BACKUP_DIR, where the old files are expected.
            dirs.BACKUP_VERSION = "Release-2025";
            // Runs with backup on and in complete mode, so the old exe is backed up and replaced
            // while Eigene.txt is kept.
            Install(dirs, "Release-2025", true, FLConst.update.ergaenzen, "GALNORIO");
            Assert.Equal("alt", File.ReadAllText(Path.Combine(dirs.BACKUP_DIR, "GalnoRio.EXE")));
            Assert.NotEqual("alt", File.ReadAllText(Path.Combine(dirs.EXE, "GalnoRio.EXE")));
            Assert.Equal("eigene Daten", File.ReadAllText(Path.Combine(dirs.EXE, "Eigene.txt")));
        }

        [Fact]
        public void CancelDuringInstall_RollsTheBackupBack()
        {
            InstallPath dirs = Medium("rollback");
            // The backup holds Alt.txt and the program folder holds Neu.txt, which rolling back
            // must swap.
            dirs.BACKUP_VERSION = "Release-2025";
            Directory.CreateDirectory(dirs.BACKUP_DIR);
            File.WriteAllText(Path.Combine(dirs.BACKUP_DIR, "Alt.txt"), "alt");
            Directory.CreateDirectory(dirs.EXE);
            File.WriteAllText(Path.Combine(dirs.EXE, "Neu.txt"), "neu");
            using (frmInstall form = Form(dirs))
            {
                form.IsAborting = true;
                // DoEnd with IsAborting set must restore the backup into the program folder and
                // remove the new file.
                Call(form, "DoEnd");
            }
            Assert.True(File.Exists(Path.Combine(dirs.EXE, "Alt.txt")));
            Assert.False(File.Exists(Path.Combine(dirs.EXE, "Neu.txt")));
        }

        [Fact]
        public void DetailsTab_ShowsTheLinesOfEachLogView()
        {
            using (frmInstall form = Form(Medium("details")))
            {
                Logger log = Get<Logger>(form, "_log");
                // Four lines with different leading marks, of which each view filters its own.
                foreach (string line in new[] { "Installation", ".intern", "> ergänzt", "# Fehler" })
                    log.Add(line);
                ListBox list = Get<ListBox>(form, "_lbMsgDiagnose");
                Get<RadioButton>(form, "_rbUpdate").Checked = true;
                // The first two list items are skipped; after them the update view must hold only
                // the "> ergänzt" line.
                Assert.Equal(new object[] { "> ergänzt" }, list.Items.Cast<object>().Skip(2));
                Get<RadioButton>(form, "_rbError").Checked = true;
                Assert.Equal(new object[] { "# Fehler" }, list.Items.Cast<object>().Skip(2));
            }
        }

        [Theory]
        [InlineData(1031, 1033, 1031, 1033)]
        [InlineData(127, 127, 1031, 1031)]    // LANG=C, a language outside the list: the first one
        public void ExtrasDialog_HandsBackLanguagesDatabaseUpdateModeAndCleanUp(int shell, int output, int shellBack, int outputBack)
        {
            using (ExtrasDlg dialog = new ExtrasDlg())
            {
                // With FIREBIRD off, the server flag and name passed in come back as false and
                // empty.
                dialog.FIREBIRD = false;
                // The arguments are the shell and output languages, the server flag and name, the
                // update flag and clean-up; update true and clean-up false come back unchanged.
                dialog.SetValues(shell, output, true, "server", true, false);
                int lcidIn, lcidOut;
                bool server, update, cleanUp;
                string name;
                dialog.GetValues(out lcidIn, out lcidOut, out server, out name, out update, out cleanUp);
                Assert.Equal(new object[] { shellBack, outputBack, false, "", true, false }, new object[] { lcidIn, lcidOut, server, name, update, cleanUp });
            }
        }

        [Theory]
        [InlineData("127.0.0.1", true)]   // the Firebird server of this machine (README: start-firebird.sh)
        [InlineData("127.0.0.2", false)]  // no server there
        public void ExtrasDialog_ChecksTheDatabaseServerByName(string server, bool accepted)
        {
            using (ExtrasDlg dialog = new ExtrasDlg())
            {
                dialog.SetValues(1031, 1031, true, server, false, true);
                // Calls the key handler directly with Return, as if Enter had been pressed in the
                // server field.
                Call(dialog, "_txtServer_KeyDown", null, new KeyEventArgs(Keys.Return));
                // The install button is enabled only when the named server answered.
                Assert.Equal(accepted, Get<RibbonButton>(dialog, "_sbInstall").Enabled);
            }
        }

        [Fact]
        public void Close_CleansTheMediumAndNothingOutsideIt()
        {
            InstallPath dirs = Medium("cleanup");
            // A file beside the medium, in the test folder, that clean-up must leave alone.
            string outside = Path.Combine(Root, "cleanup", "outside.txt");
            File.WriteAllText(outside, "bleibt");
            File.WriteAllText(Path.Combine(dirs.Zennelia, "JalbeRa.log"), "log");
            // CleanUp also deletes the installer's copy in <EXERoot>/Zennelia.Service, named from the running program
            Assert.StartsWith(Application.StartupPath, Application.ExecutablePath);
            using (frmInstall form = Form(dirs))
                Call(form, "CleanUp");
            // Only the log written beforehand may remain in the medium folder.
            Assert.Equal(new[] { "JalbeRa.log" }, Directory.GetFileSystemEntries(dirs.Zennelia).Select(Path.GetFileName));
            Assert.True(File.Exists(outside));
        }

        [Fact]
        public void RegistryFolders_AreWrittenWhereTheSuiteReadsThem()
        {
            FL_Regedit reg = new FL_Regedit();
            reg.EXEPATH = Path.Combine(Root, "registered", "inst");
            reg.ROOTPATH = Path.Combine(Root, "registered", "root");
            reg.WriteDirs();
            // Opens the registry key of directories that the suite reads, in the test's own
            // registry.
            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(@"Software\Valsatec + Beldevan GmbH\Globals\Directories"))
            {
                // StartsWith, because the stored values begin with these folders and may carry
                // more after them.
                Assert.StartsWith(Path.Combine(Root, "registered", "inst", "Zennelia.Aktuell"), (string)key.GetValue("ExePath"));
                Assert.StartsWith(Path.Combine(Root, "registered", "root", "Basis"), (string)key.GetValue("BasePath"));
            }
        }
    }
}
