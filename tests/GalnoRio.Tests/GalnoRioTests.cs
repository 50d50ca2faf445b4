/*
 * Drives the GalnoRio main window through reflection and direct handler calls, on a throwaway
 * installation under a unique temp root. The static constructor points Mono's registry and data
 * folders there, writes a four-program catalogue, compiles a stub executable that logs each start
 * to started.txt, and copies it under several program names. Open rebuilds the program list with
 * licensed twins and shows a MainFrame. Dialog closes every modal form a timer finds and returns
 * the texts it showed, and StartedLines lets tests poll for stub starts. The tests share the root,
 * started.txt and the language shell; the two tests that change the language set it back to 1031.
 */
using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using C1.Win.C1Ribbon;
using Microsoft.Win32;
using Xunit;
using Zennelia.API;
using Zennelia.Common;
using Zennelia.UI.Controls;

namespace GalnoRio.Tests
{
    // GalnoRio's jobs as its user runs them: the main window on a test installation with a registry of its own.
    // The machine holds no licence; the tests begin behind the licence check with licensed twins of the catalogue's programs.
    public class GalnoRioTests
    {
        /// <summary>
        /// Binding flags that reach private, public, instance and static members; every reflection
        /// lookup in this class uses them.
        /// </summary>
        private const BindingFlags Any = BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance | BindingFlags.Static;
        /// <summary>
        /// A fresh Guid per run keeps files and the registry of one run apart from any other; every
        /// other path here lies below it.
        /// </summary>
        private static readonly string Root = Path.Combine(Path.GetTempPath(), "GalnoRio.Tests." + Guid.NewGuid().ToString("N"));
        private static readonly string Exe = Path.Combine(Root, "Zennelia", "Bin");
        /// <summary>
        /// Each stub start appends one line here, and tests search it for executable names or
        /// arguments.
        /// </summary>
        private static readonly string Started = Path.Combine(Root, "started.txt");

        /// <summary>
        /// Builds the installation once, before the first test; the environment variables are set
        /// before anything below writes to the registry.
        /// </summary>
        static GalnoRioTests()
        {
            // Mono reads these once the registry or a special folder is first asked for (HOME: GalnoRio.runsettings).
            System.Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Root, "registry"));
            System.Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Root, "data"));
            // Deu holds the info file and PDF used by Job04 and Job05; Enu is only created, empty.
            Directory.CreateDirectory(Path.Combine(Exe, "Deu", "PDF"));
            Directory.CreateDirectory(Path.Combine(Exe, "Enu"));
            Directory.CreateDirectory(Path.Combine(Root, "user"));
            Directory.CreateDirectory(Path.Combine(Root, "Zennelia", "Zennelia.Service"));
            // Two groups and four programs: keys 101 to 103 in group 1 (Holzbau) and 201 in group
            // 2 (Stahlbau); these DBKey values are the keys the tests pass to Open.
            File.WriteAllText(Path.Combine(Exe, "FLKeys.INI"),
                "[GRP1]\nGruppe=1\nName=Holzbau\n[GRP2]\nGruppe=2\nName=Stahlbau\n" +
                "[PRG1]\nDBKey=101\nPrg=Balken\nName=Holzbalken\nExeName=Balken\nGruppe=1\n" +
                "[PRG2]\nDBKey=102\nPrg=Stuetze\nName=Holzstuetze\nExeName=Stuetze\nGruppe=1\n" +
                "[PRG3]\nDBKey=103\nPrg=Schwelle\nName=Holzschwelle\nExeName=Schwelle\nGruppe=1\n" +
                "[PRG4]\nDBKey=201\nPrg=Rahmen\nName=Stahlrahmen\nExeName=Rahmen\nGruppe=2\n");
            // a program stand-in that notes its start; Rahmen.exe is missing
            var options = new CompilerParameters { GenerateExecutable = true, OutputAssembly = Path.Combine(Exe, "Balken.exe") };
            // The stub's Main appends the running domain's friendly name, which is the
            // executable's file name, followed by its arguments as one line, so a copy named
            // Stuetze.exe logs "Stuetze.exe ...".
            var result = new Microsoft.CSharp.CSharpCodeProvider().CompileAssemblyFromSource(options,
                "class P { static void Main(string[] a) { System.IO.File.AppendAllText(@\"" + Started + "\", System.AppDomain.CurrentDomain.FriendlyName + \" \" + string.Join(\" \", a) + \"\\n\"); } }");
            // Without a successful compile there would be no Balken.exe to copy below.
            Assert.False(result.Errors.HasErrors);
            // Every catalogue program except Rahmen gets a copy, as do FLExplorer and
            // ZenneliaConfig; ZenneliaConfig goes one folder up, into Zennelia.Service.
            foreach (string copy in new[] { "Stuetze.exe", "Schwelle.exe", "FLExplorer.exe", Path.Combine("..", "Zennelia.Service", "ZenneliaConfig.exe") })
                File.Copy(options.OutputAssembly, Path.Combine(Exe, copy));
            // An 800000-byte FLDB900.DLL; the last test expects this file on its own to read as
            // Express.
            using (FileStream db = File.Create(Path.Combine(Exe, "FLDB900.DLL")))
                db.SetLength(800000);
            // Job12 expects the first line to be shown and the second not.
            File.WriteAllText(Path.Combine(Exe, "LABEL.ID"), "Zennelia 2026.1\nBuild 4711\n");
            // Job12 expects this log to be named in the sent mail.
            File.WriteAllText(Path.Combine(Exe, "ZenneliaSetup.log"), "setup log\n");
            // Only Balken gets an info file, so Job04 finds the info item disabled for Stuetze.
            File.WriteAllText(Path.Combine(Exe, "Deu", "fl-info-Balken.rtf"), @"{\rtf1\ansi Holzbalken nach EC 5\par}");
            // Only Balken gets a PDF, so Job05 gets the no-help-file message for Stuetze.
            File.WriteAllText(Path.Combine(Exe, "Deu", "PDF", "Balken.pdf"), "%PDF-1.1\n");
            // Machine-wide directories: ExePath is the stub folder; user, data and temp paths all
            // share one folder, each written with a trailing slash.
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(@"Software\Valsatec + Beldevan GmbH\Globals\Directories"))
            {
                key.SetValue("ExePath", Exe + "/");
                key.SetValue("UserPath", Path.Combine(Root, "user") + "/");
                key.SetValue("DataPath", Path.Combine(Root, "user") + "/");
                key.SetValue("TmpPath", Path.Combine(Root, "user") + "/");
            }
            // German is the default shell language; tests that switch language restore 1031.
            FLDisk.SetLanguageShell(1031);
            // the profile that GalnoRio.exe as entry assembly gets: <IniPath>/GalnoRio.Settings.xml
            Shared.CreateProfile("GalnoRio", "1.0.0.0");
        }

        #region helpers
        /// <summary>
        /// Passing a Type reads a static field with a null target; any other object reads the field
        /// from its runtime type. A wrong name makes GetField return null, so GetValue then throws
        /// NullReferenceException.
        /// </summary>
        private static T Field<T>(object o, string name)
        {
            return (T)(o as Type ?? o.GetType()).GetField(name, Any).GetValue(o is Type ? null : o);
        }

        /// <summary>
        /// Calls the item's OnClick directly with empty event args, so no visible ribbon or mouse
        /// input is needed.
        /// </summary>
        private static void Click(RibbonItem item)
        {
            typeof(RibbonItem).GetMethod("OnClick", Any).Invoke(item, new object[] { EventArgs.Empty });
        }

        /// <summary>
        /// Returns an empty string before any stub has started, so the polling Contains checks work
        /// before the file exists.
        /// </summary>
        private static string StartedLines()
        {
            return File.Exists(Started) ? File.ReadAllText(Started) : "";
        }

        // The catalogue as GalnoRio reads it, with licensed twins of the given programs (behind the licence check).
        private static MainFrame Open(params int[] licensed)
        {
            // Nulls the shared list and reads it back, so each Open starts from the list as it is
            // obtained again rather than from one patched by an earlier test.
            Shared.ProgramList = null;
            ProgramList list = Shared.ProgramList;
            foreach (int key in licensed)
            {
                FLProgram p = list.Programms[key];
                // The twin keeps key, description, name and group, and uses the name for all three
                // name slots. It is swapped into both the flat Programms map and the group's
                // ProgramList so both views see the same object.
                FLProgram twin = new FLProgram(p.Key, p.Description, p.Name, p.Name, p.Name, "", p.Group, 0u, "9.1");
                list.Programms[key] = twin;
                list.Groups[p.Group].ProgramList[key] = twin;
            }
            MainFrame frame = new MainFrame();
            // Show runs inside Dialog, so any modal box opened while the window starts is closed
            // by the timer instead of blocking the test.
            Dialog(() => { frame.Show(); Application.DoEvents(); });
            return frame;
        }

        private static PanelProgram Programs(MainFrame frame)
        {
            return Field<PanelProgram>(frame, "_panelProgram");
        }

        /// <summary>
        /// Always moves the group grid to the Holzbau row; name only picks the list item. DoEvents
        /// lets the program panel refill before items are matched.
        /// </summary>
        private static void Select(MainFrame frame, string name)
        {
            PanelGroups groups = Field<PanelGroups>(frame, "_panelGroups");
            for (int row = 0; row < groups.GroupCtrl.Rows.Count; row++)
                if (groups.GroupCtrl.Rows[row].UserData is PrgGroup && ((PrgGroup)groups.GroupCtrl.Rows[row].UserData).Name == "Holzbau")
                    groups.GroupCtrl.Row = row;
            Application.DoEvents();
            // Each item is selected only when its text equals name, so a null name leaves every
            // item unselected.
            foreach (ListViewItem item in Programs(frame).ListView.Items)
                item.Selected = item.Text == name;
            Application.DoEvents();
        }

        // Runs the action and closes the dialog it opens; returns the texts the dialog showed.
        private static string Dialog(Action action)
        {
            StringBuilder shown = new StringBuilder();
            Timer timer = new Timer { Interval = 200 };
            timer.Tick += delegate
            {
                foreach (Form form in Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToList())
                {
                    Collect(form, shown);
                    form.Close();
                }
            };
            timer.Start();
            try { action(); }
            finally { timer.Dispose(); }
            return shown.ToString();
        }

        /// <summary>
        /// Walks the control and all its descendants depth first, one text per line, and adds every
        /// ListView subitem, which is where a properties dialog shows its values.
        /// </summary>
        private static void Collect(Control c, StringBuilder shown)
        {
            shown.Append(c.Text).Append('\n');
            ListView list = c as ListView;
            if (list != null)
                foreach (ListViewItem item in list.Items)
                    foreach (ListViewItem.ListViewSubItem sub in item.SubItems)
                        shown.Append(sub.Text).Append('\n');
            foreach (Control child in c.Controls)
                Collect(child, shown);
        }

        private static ToolStripMenuItem Menu(MainFrame frame, string name)
        {
            ToolStripMenuItem item = Field<ToolStripMenuItem>(frame, name);
            // The context menu is shown first, so whatever its opening runs has happened before
            // the caller clicks the item or reads its Enabled state (Job04).
            Field<ContextMenuStrip>(frame, "_contextMenu").Show(frame, 10, 10);
            return item;
        }
        #endregion

        /// <summary>
        /// Runs the real Program.Main on this thread. A 300 ms timer closes modal boxes until the
        /// MainFrame appears, then stops itself and records the title. It then starts a second
        /// process that calls LockInstance and prints the result, and finally closes the main
        /// window so that Main returns.
        /// </summary>
        [Fact]
        public void Job01_StartShowsTheDemoMainWindowInTheInstallationLanguageAndRefusesASecondStart()
        {
            string title = null, second = null;
            Timer timer = new Timer { Interval = 300 };
            timer.Tick += delegate
            {
                foreach (Form box in Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToList())
                    box.Close();
                Form main = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f is MainFrame);
                if (main == null)
                    return;
                timer.Stop();
                title = main.Text;
                // a second GalnoRio process asks for the instance lock
                var options = new CompilerParameters { GenerateExecutable = true, OutputAssembly = Path.Combine(Root, "second.exe") };
                Assert.False(new Microsoft.CSharp.CSharpCodeProvider().CompileAssemblyFromSource(options,
                    "class P { static void Main() { System.Console.Write(System.Reflection.Assembly.LoadFrom(@\"" + typeof(MainFrame).Assembly.Location + "\").GetType(\"GalnoRio.Program\")" +
                    ".GetMethod(\"LockInstance\", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Static).Invoke(null, null)); } }").Errors.HasErrors);
                // The standard output is read to the end before WaitForExit, so a full pipe cannot
                // stall the child.
                Process process = Process.Start(new ProcessStartInfo("mono", "\"" + options.OutputAssembly + "\"") { UseShellExecute = false, RedirectStandardOutput = true });
                second = process.StandardOutput.ReadToEnd();
                process.WaitForExit();
                main.Close();
            };
            timer.Start();
            // English is set before Main, which is why the UI culture read afterwards should be
            // 1033; German is restored right after.
            FLDisk.SetLanguageShell(1033);
            typeof(MainFrame).Assembly.GetType("GalnoRio.Program").GetMethod("Main", Any).Invoke(null, null);
            timer.Dispose();
            int language = System.Threading.Thread.CurrentThread.CurrentUICulture.LCID;
            FLDisk.SetLanguageShell(1031);

            Assert.EndsWith("( Demo )", title);
            // Console.Write of false prints "False": the second process is refused the lock while
            // this one holds it.
            Assert.Equal("False", second);
            Assert.Equal(1033, language);
        }

        [Fact]
        public void Job02_GroupsWithProgramsShowAndOnlyLicensedExistingProgramsOfTheGroupAreListed()
        {
            // 101 and 102 are licensed; 201 (Rahmen) is licensed but has no executable, so
            // Stahlbau has nothing to list; 103 exists but stays unlicensed.
            MainFrame frame = Open(101, 102, 201);
            PanelGroups groups = Field<PanelGroups>(frame, "_panelGroups");
            List<string> names = new List<string>();
            for (int row = 0; row < groups.GroupCtrl.Rows.Count; row++)
                if (groups.GroupCtrl.Rows[row].UserData is PrgGroup)
                    names.Add(((PrgGroup)groups.GroupCtrl.Rows[row].UserData).Name);
            // A null name selects the Holzbau row with no program item selected.
            Select(frame, null);
            string[] listed = Programs(frame).ListView.Items.Cast<ListViewItem>().Select(i => i.Text).ToArray();
            frame.Close();

            Assert.Contains("Holzbau", names);
            Assert.DoesNotContain("Stahlbau", names);          // its only program's file is missing
            Assert.Equal(new[] { "Balken", "Stuetze" }, listed); // Schwelle is not licensed
        }

        [Fact]
        public void Job03_EnterStartsTheProgramAndAMissingProgramIsReported()
        {
            MainFrame frame = Open(101, 201);
            Select(frame, "Balken");
            // Invokes the list's key handler with Return and a null sender, as a keypress on the
            // selected Balken would.
            typeof(PanelProgram).GetMethod("_listViewProgram_PreviewKeyDown", Any).Invoke(Programs(frame), new object[] { null, new PreviewKeyDownEventArgs(Keys.Return) });
            // The stub runs in another process, so the test polls up to 50 × 100 ms = 5 s for its
            // line.
            for (int i = 0; i < 50 && !StartedLines().Contains("Balken.exe"); i++)
                System.Threading.Thread.Sleep(100);
            // Starts program 201 directly; its missing executable should raise a message box,
            // which Dialog captures.
            string missing = Dialog(() => Programs(frame).Start(Shared.ProgramList.Programms[201]));
            frame.Close();

            Assert.Contains("Balken.exe", StartedLines());
            Assert.Contains("Das Programm \"Rahmen\" ist nicht vorhanden.", missing);
        }

        [Fact]
        public void Job04_InfoShowsTheProgramsInfoFileFromTheLanguageFolder()
        {
            MainFrame frame = Open(101, 102);
            Select(frame, "Stuetze");
            // Opening the menu with Stuetze selected, which has no info file, should leave the
            // info item disabled.
            Menu(frame, "_menuItemInfo");
            bool withoutInfo = Field<ToolStripMenuItem>(frame, "_menuItemInfo").Enabled;
            Select(frame, "Balken");
            ToolStripMenuItem info = Menu(frame, "_menuItemInfo");
            string shown = Dialog(() => info.PerformClick());
            frame.Close();

            Assert.False(withoutInfo);
            Assert.Contains("Holzbalken nach EC 5", shown);
        }

        [Fact]
        public void Job05_HelpOpensThePdfOrSaysThereIsNone()
        {
            // Swaps the static opener for the stub, so opening a file logs "FLExplorer.exe
            // <path>"; "xdg-open" is written back afterwards.
            FieldInfo opener = typeof(ShellExecute).GetField("Opener", Any);
            opener.SetValue(null, Path.Combine(Exe, "FLExplorer.exe"));
            MainFrame frame = Open(101, 102);
            Select(frame, "Balken");
            Menu(frame, "_menuItemProgHelp").PerformClick();
            for (int i = 0; i < 50 && !StartedLines().Contains("Balken.pdf"); i++)
                System.Threading.Thread.Sleep(100);
            Select(frame, "Stuetze");
            // Stuetze has no PDF, so DoHelp should show the no-help-file message.
            string none = Dialog(() => Programs(frame).DoHelp());
            frame.Close();
            opener.SetValue(null, "xdg-open");

            Assert.Contains(Path.Combine(Exe, "Deu", "PDF", "Balken.pdf"), StartedLines());
            Assert.Contains("Zum Programm \"Stuetze\" gibt es keine Hilfedatei.", none);
        }

        [Fact]
        public void Job06_PropertiesShowTheSelectedProgram()
        {
            MainFrame frame = Open(101);
            Select(frame, "Balken");
            ToolStripMenuItem property = Menu(frame, "_menuItemProperty");
            // The properties dialog should show the description and the full executable path.
            string shown = Dialog(() => property.PerformClick());
            frame.Close();

            Assert.Contains("Holzbalken", shown);
            Assert.Contains(Path.Combine(Exe, "Balken.exe"), shown);
        }

        [Fact]
        public void Job07_ShortcutOfTheProgramInTheStartMenu()
        {
            MainFrame frame = Open(101);
            Select(frame, "Balken");
            Menu(frame, "_menuItemShortCut").PerformClick();
            frame.Close();

            // The shortcut is read back from the all-users start menu and must target the stub
            // executable.
            string link = Path.Combine(Zennelia.Environment.GetSpecialFolderPath(Zennelia.Environment.SpecialFolder.AllUsersStartMenu), "Balken.lnk");
            Assert.Equal(Path.Combine(Exe, "Balken.exe"), new ShellShortcut(link).Path);
        }

        [Fact]
        public void Job08_ViewModeIsSavedInTheProfileAndRestored()
        {
            MainFrame frame = Open(101);
            // Pressing the symbol toggle switches to LargeIcon; closing the frame and opening it
            // again must restore the view mode and the group row.
            Click(Field<RibbonToggleButton>(frame, "_toggleBtnSymbol"));
            View chosen = Programs(frame).ViewMode;
            Select(frame, "Holzbalken");
            frame.Close();
            frame = Open(101);
            View restored = Programs(frame).ViewMode;
            FlexGridEx grid = Field<PanelGroups>(frame, "_panelGroups").GroupCtrl;
            string group = ((PrgGroup)grid.Rows[grid.Row].UserData).Name;
            bool[] highlighted = grid.Rows.Cast<C1.Win.C1FlexGrid.Row>().Select(r => r.Selected).ToArray();
            // The detail menu item must switch the view back to Details.
            Menu(frame, "_menuItemViewDetail").PerformClick();
            View byMenu = Programs(frame).ViewMode;
            frame.Close();

            Assert.Equal(View.LargeIcon, chosen);
            Assert.Equal(View.LargeIcon, restored);
            Assert.Equal("Holzbau", group);
            Assert.Equal(new[] { false, true }, highlighted);   // the restored group row is the one selected
            Assert.Equal(View.Details, byMenu);
        }

        [Fact]
        public void Job09_StartTheMainApplicationAndItsStartMenuShortcut()
        {
            MainFrame frame = Open(101);
            RibbonToggleButton toggle = Field<RibbonToggleButton>(frame, "_rbnTglMyDesktopIcon");
            string link = Path.Combine(Zennelia.Environment.GetSpecialFolderPath(Zennelia.Environment.SpecialFolder.AllUsersStartMenu), "FLExplorer.lnk");
            // Pressing the toggle creates FLExplorer.lnk and releasing it removes it again; the
            // split button then starts FLExplorer.exe and disposes the main window.
            toggle.Pressed = true;
            bool created = File.Exists(link);
            toggle.Pressed = false;
            bool removed = !File.Exists(link);
            Click(Field<RibbonSplitButton>(frame, "_rbnSplitStartApp"));

            Assert.Equal("  FLExplorer  ", Field<RibbonSplitButton>(frame, "_rbnSplitStartApp").Text);
            Assert.True(created && removed);
            Assert.Contains("FLExplorer.exe", StartedLines());
            Assert.True(frame.IsDisposed);
        }

        [Fact]
        public void Job10_ZenneliaConfigStartsFromTheApplicationMenu()
        {
            // The working directory is saved and restored, so whatever the click does to it cannot
            // reach later tests.
            string current = Directory.GetCurrentDirectory();
            MainFrame frame = Open(101);
            Click(Field<RibbonButton>(frame, "_rbnBtnZenneliaConfig"));
            for (int i = 0; i < 50 && !StartedLines().Contains("ZenneliaConfig.exe"); i++)
                System.Threading.Thread.Sleep(100);
            Directory.SetCurrentDirectory(current);

            Assert.Contains("ZenneliaConfig.exe", StartedLines());
            Assert.True(frame.IsDisposed);
        }

        [Fact]
        public void Job11_LanguageSwitchRestartsTheMainWindowInTheNewLanguage()
        {
            MainFrame frame = Open(101);
            RibbonComboBox languages = Field<RibbonComboBox>(frame, "_rbnComboLanguages");
            // Finds the combo item whose Tag is 1033; selecting it switches to English and
            // disposes the window.
            int english = languages.Items.Cast<RibbonButton>().ToList().FindIndex(i => (int)i.Tag == 1033);
            languages.SelectedIndex = english;
            Type program = typeof(MainFrame).Assembly.GetType("GalnoRio.Program");
            bool restart = Field<bool>(program, "Restart");
            // The static Restart flag is read and then reset to false, so it does not carry over
            // into later tests.
            program.GetField("Restart").SetValue(null, false);
            // The language shell is read before 1031 is restored.
            long language = FLDisk.LanguageShellID();
            FLDisk.SetLanguageShell(1031);

            Assert.Equal(2, languages.Items.Count);
            Assert.Equal(1033, language);
            Assert.True(restart);
            Assert.True(frame.IsDisposed);
        }

        [Fact]
        public void Job12_InfoMenuShowsTheInstallationSendsTheLogsAndTheAbout()
        {
            // Port 0 lets the OS pick a free port; the listener stops at once so the mail sink can
            // bind it.
            TcpListener free = new TcpListener(IPAddress.Loopback, 0);
            free.Start();
            int port = ((IPEndPoint)free.LocalEndpoint).Port;
            free.Stop();
            string mails = Path.Combine(Root, "mails");
            // MailSink.exe is started from the test assembly's folder with the mail folder and
            // port, and its first output line is awaited before sending.
            Process sink = Process.Start(new ProcessStartInfo("mono", "\"" + Path.Combine(Path.GetDirectoryName(new Uri(typeof(GalnoRioTests).Assembly.CodeBase).LocalPath), "MailSink.exe") + "\" \"" + mails + "\" " + port) { UseShellExecute = false, RedirectStandardOutput = true });
            sink.StandardOutput.ReadLine();
            // The MailPort setting directs the send button at the local sink.
            FLDisk.SetSetting("MailPort", port);
            MainFrame frame = Open(101);
            string install = Dialog(() => Click(Field<RibbonButton>(frame, "_rbnBtnInstall")));
            Click(Field<RibbonButton>(frame, "_rbnBtnSendMail"));
            string about = Dialog(() => Click(Field<RibbonButton>(frame, "_rbnBtnAbout")));
            FieldInfo opener = typeof(ShellExecute).GetField("Opener", Any);
            opener.SetValue(null, Path.Combine(Exe, "FLExplorer.exe"));
            // The home button opens its URL through the stub opener, and the test polls until the
            // URL is logged.
            Click(Field<RibbonButton>(frame, "_rbnBtnZenneliaHome"));
            for (int i = 0; i < 50 && !StartedLines().Contains("http://www.zennelia.example"); i++)
                System.Threading.Thread.Sleep(100);
            opener.SetValue(null, "xdg-open");
            frame.Close();
            sink.Kill();

            Assert.Contains("Zennelia 2026.1", install);
            Assert.DoesNotContain("Build 4711", install);
            // Exactly one mail file is expected; Single throws on none or several.
            string mail = File.ReadAllText(Directory.GetFiles(mails).Single());
            Assert.Contains("info@zennelia.example", mail);
            Assert.Contains("ZenneliaSetup.log", mail);
            Assert.Contains("Startprogramm", about);
            Assert.Contains("FLS", about);
            Assert.Contains("http://www.zennelia.example", StartedLines());
        }

        [Fact]
        public void Job13_StatusBarClockAndClose()
        {
            MainFrame frame = Open(101);
            // Calling the tick handler directly fills the clock label without waiting for the
            // timer.
            typeof(MainFrame).GetMethod("_timer_Tick", Any).Invoke(frame, new object[] { null, EventArgs.Empty });
            string clock = Field<RibbonLabel>(frame, "_rbnLblTime").Text;
            Click(Field<RibbonButton>(frame, "_rbnBtnClose"));

            Assert.Contains(DateTime.Now.ToShortDateString(), clock);
            Assert.True(frame.IsDisposed);
        }

        /// <summary>
        /// Walks file states to expected results. FLDB900 alone gives Express. An identical FLDB901
        /// added gives DocumentManagement. FLDB900 with the same "9x" content as FLDB9X gives
        /// CustomerAndContactManagement. Without FLDB9X the result is Unknown, and with no FLDB900
        /// it is Missing.
        /// </summary>
        [Fact]
        public void CurrentDatabaseFollowsTheDatabaseDriverCopiedOverFLDB900()
        {
            string db900 = Path.Combine(Exe, "FLDB900.DLL"), db901 = Path.Combine(Exe, "FLDB901.DLL"), db9x = Path.Combine(Exe, "FLDB9X.DLL");
            Zennelia.Database express = Configuration.GetCurrentDatabase();
            File.Copy(db900, db901);
            Zennelia.Database manager = Configuration.GetCurrentDatabase();
            File.Delete(db901);
            // The original driver is moved aside and restored at the end, so the other tests keep
            // the 800000-byte file.
            File.Move(db900, db900 + ".keep");
            File.WriteAllText(db900, "9x");
            File.WriteAllText(db9x, "9x");
            Zennelia.Database sql = Configuration.GetCurrentDatabase();
            File.Delete(db9x);
            Zennelia.Database unknown = Configuration.GetCurrentDatabase();
            File.Delete(db900);
            Zennelia.Database missing = Configuration.GetCurrentDatabase();
            File.Move(db900 + ".keep", db900);

            Assert.Equal(new[] { Zennelia.Database.Express, Zennelia.Database.DocumentManagement, Zennelia.Database.CustomerAndContactManagement, Zennelia.Database.Unknown, Zennelia.Database.Missing },
                         new[] { express, manager, sql, unknown, missing });
        }
    }
}
