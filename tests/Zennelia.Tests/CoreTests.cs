/*
 * Checks the core library against a throwaway machine that Machine sets up: paths read from the
 * registry, the licence and language calls of FLDisk, the program catalogue read from an INI or
 * XML file, IniFile and Profile persistence, LayoutManager storing and restoring form and panel
 * state, shell shortcuts, and the record database. Most tests write their files into a fresh
 * folder from Machine.NewFolder, so they cannot see each other's files. The XML catalogue has to
 * sit in the shared ExePath, so its test deletes it again. Tests run one at a time, which matters
 * because LayoutManager.Path, LayoutManager.FileName and the current language shell are shared
 * between tests.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;
using Zennelia.API;
using Zennelia.Common;
using Zennelia.Components;

namespace Zennelia.Tests
{
    public class CoreTests
    {
        public CoreTests()
        {
            // Touching Machine runs its static constructor once, so the registry keys, environment
            // variables and folders exist before any code under test reads them; later calls do
            // nothing.
            Machine.Ready();
        }

        [Fact]
        public void PathsComeFromTheRegistryTheInstallerWrites()
        {
            Assert.Equal(Machine.ExePath, Zennelia.Environment.ExePath);
            // These asserts fix which properties end in '/': UserPath has the separator trimmed,
            // IniPath keeps it, and RootPath adds one to Machine.Root.
            Assert.Equal(Machine.UserPath.TrimEnd('/'), Zennelia.Environment.UserPath);
            Assert.Equal(Machine.UserPath, Zennelia.Environment.IniPath);
            Assert.True(Zennelia.Environment.AssureIniPath());
            Assert.Equal(Machine.Root + "/", Zennelia.Environment.RootPath);
        }

        [Fact]
        public void MachineHasNoLicence()
        {
            // The licence file holds three arbitrary bytes, so Open must return nonzero, and the
            // environment must then report demo mode, no version for program 101 and a refused
            // start.
            string licence = Path.Combine(Machine.NewFolder(), "FLDisk.BIN");
            File.WriteAllBytes(licence, new byte[] { 1, 2, 3 });
            Assert.NotEqual(0, FLDisk.Open(licence));
            Assert.True(Zennelia.Environment.IsDemo);
            Assert.False(Zennelia.Environment.IsSSV);
            Assert.Null(FLDisk.ProgramVersion(101));
            // limit is passed by ref; only the return value of CheckProgramStart is checked, not
            // what ends up in limit.
            uint limit = 0;
            Assert.NotEqual(0u, FLDisk.CheckProgramStart(101, "1.0", ref limit));
        }

        [Fact]
        public void LanguagesAreTheLanguageFoldersOfTheInstallation()
        {
            // Machine creates the language folders "Deu" and "Fra" under ExePath; the walk yields
            // 0x407, then 0x40C, then 0 to mark its end.
            uint first = FLDisk.FirstLanguageID(), second = FLDisk.NextLanguageID();
            Assert.Equal(new[] { 0x407u, 0x40Cu, 0u }, new[] { first, second, FLDisk.NextLanguageID() });
            FLDisk.SetLanguageShell(0x40C);
            Assert.Equal(0x40Cu, FLDisk.LanguageShellID());
            Assert.Equal(Path.Combine(Machine.ExePath, "Fra") + "/", Zennelia.Environment.LanguageShellPath);
            // Sets the shell back to 0x407 (1031 in decimal), which the catalogue tests rely on
            // when they expect the Name_1031 and de-DE names.
            FLDisk.SetLanguageShell(0x407);
        }

        [Fact]
        public void CatalogueIsReadFromFLKeysIni()
        {
            string ini = Path.Combine(Machine.NewFolder(), "FLKeys.INI");
            // GRP2 has HasData=False and is expected to come out as a service group. Program 101
            // has a Name_1031 entry that wins over Name under shell 1031, while program 102 has
            // none and keeps "Stütze".
            File.WriteAllLines(ini, new[] {
                "[GRP1]", "Gruppe=2", "Name=Holzbau", "Name_1031=Holzbau DE", "HasData=True",
                "[GRP2]", "Gruppe=9", "Name=Service", "HasData=False",
                "[PRG1]", "DBKey=101", "Prg=FLHolz", "Name=Holzbalken", "Name_1031=Holzbalken DE", "ExeName=FLHolz",
                "TitelShort=Balken", "Gruppe=2", "Version=\"2.1\"", "Silent=1",
                "[PRG2]", "DBKey=102", "Prg=FLStuetze", "Name=Stütze", "ExeName=FLStuetze", "Gruppe=2" },
                System.Text.Encoding.GetEncoding(1252));   // as the profile functions on Windows write it
            // With false the list starts empty and CreateFromIni fills it; the XML test passes
            // true and gets its catalogue from the installation folder without any further call.
            ProgramList list = new ProgramList(false);
            list.CreateFromIni(ini);

            Assert.Equal(new[] { "2", "9" }, list.Groups.Keys.OrderBy(k => k).ToArray());
            Assert.Equal("Holzbau DE", list.Groups["2"].Name);
            Assert.True(list.Groups["9"].IsService);
            Assert.Equal(new[] { 101, 102 }, list.Groups["2"].ProgramList.Keys.OrderBy(k => k).ToArray());
            FLProgram program = list[101];
            Assert.Equal("FLHolz", program.Name);
            Assert.Equal("Holzbalken DE", program.Description);
            // The INI stores the version as "2.1" in quotes; it is read back without them.
            Assert.Equal("2.1", program.Version);
            // FileName is ExePath + ExeName + ".exe".
            Assert.Equal(Machine.ExePath + "FLHolz.exe", program.FileName);
            Assert.Equal("Stütze", list[102].Description);
            Assert.Equal(1u, program.Control);
            Assert.False(program.Licensed);
            // FromName finds "FLHolz" from "flholz", so the match ignores case, and it returns the
            // same instance as the indexer.
            Assert.Same(program, list.FromName("flholz"));
        }

        [Fact]
        public void CatalogueIsReadFromFLKeysXmlInTheInstallation()
        {
            // The file must sit in ExePath, which every test shares, so it is deleted in the
            // finally block even when an assert fails.
            string xml = Path.Combine(Machine.ExePath, "FLKeys.XML");
            File.WriteAllText(xml,
                "<FLKeys><Groups><Group><Name><Default>Stahlbau</Default><de-DE>Stahlbau DE</de-DE></Name><Ident>4</Ident></Group></Groups>" +
                "<Programs><Program External=\"True\"><Name><Default>Träger</Default></Name><Key>301</Key><DataName>FLTraeger</DataName>" +
                "<FileName>FLTraeger.exe</FileName><GroupId>4</GroupId><Version>3/1</Version><RefProgram><Key>101</Key><Key>102</Key></RefProgram></Program></Programs></FLKeys>");
            // Under the German shell the group takes its de-DE name, while the program has only a
            // Default name and keeps "Träger". External="True" is expected to make IsZennelia
            // false, and the RefProgram keys become RefProgs.
            FLDisk.SetLanguageShell(0x407);
            try
            {
                ProgramList list = new ProgramList(true);   // as AlvaNo makes it
                Assert.Equal("Stahlbau DE", list.Groups["4"].Name);
                FLProgram program = list.Groups["4"].ProgramList[301];
                Assert.Equal("Träger", program.Description);
                Assert.False(program.IsZennelia);
                Assert.Equal(new[] { 101, 102 }, program.RefProgs);
                // Programms (spelt as in the API) gives the same program object as the group's own
                // list.
                Assert.Equal(list.Programms[301], program);
            }
            finally
            {
                File.Delete(xml);
            }
        }

        [Fact]
        public void IniFileWritesAndReadsBack()
        {
            string path = Path.Combine(Machine.NewFolder(), "test.ini");
            IniFile ini = new IniFile(path);
            ini.WriteValue("Options", "Client", "Manager");
            ini.WriteValue("Options", "Count", 7);
            // The quotes written here are stripped again on read.
            ini.WriteValue("Other", "Name", "\"quoted value\"");
            // The key differs only in case from the earlier one, yet it replaces the value instead
            // of adding a new section or key. The file keeps the first spelling, "[Options]" and
            // "Client", as the final assert shows.
            ini.WriteValue("options", "client", "Classic");

            Assert.Equal("Classic", ini.ReadValue("Options", "Client", ""));
            Assert.Equal(7, ini.ReadValue<int>("Options", "Count", 0));
            Assert.Equal("quoted value", ini.ReadValue<string>("Other", "Name", ""));
            // A key that does not exist gives back the default, here -1.
            Assert.Equal(-1, ini.ReadValue("Options", "Missing", -1));
            ini.DeleteSection("Other");
            Assert.Equal("gone", ini.ReadValue("Other", "Name", "gone"));
            // After DeleteSection only [Options] remains, written with no blank lines between
            // entries.
            Assert.Equal(new[] { "[Options]", "Client=Classic", "Count=7" }, File.ReadAllLines(path));
            Assert.Equal((byte)'[', File.ReadAllBytes(path)[0]);   // no byte-order mark
        }

        [Fact]
        public void DocManJobFileIsWritten()
        {
            string path = Path.Combine(Machine.NewFolder(), "DocMan.INI");
            // The job constructor takes a data path and two names; the checks below expect "Pos 3"
            // under [Position1] as PosName, with the data path beside it.
            IniFile job = new IniFile("/data/projects", "Haus 1", "Pos 3");
            IniSection section = new IniSection("Extra");
            section.Add("Mode", "Print");
            job.Add(section);
            // Silent is written under [Options] as "True".
            job.Silent = true;
            job.Write(path);

            IniFile read = new IniFile(path);
            Assert.Equal("True", read.ReadValue("Options", "Silent", ""));
            Assert.Equal("Pos 3", read.ReadValue("Position1", "PosName", ""));
            Assert.Equal("/data/projects", read.ReadValue("Position1", "DataPath", ""));
            Assert.Equal("Print", read.ReadValue("Extra", "Mode", ""));
        }

        [Fact]
        public void ProfileIsSavedLoadedAndDeleted()
        {
            string path = Path.Combine(Machine.NewFolder(), "App.Settings.xml");
            Profile profile = new Profile(path, "1.0");
            // The value goes into the in-memory profile, and the parameterless Save after it
            // writes the file that the second Profile reads.
            profile.Save("Path", "Backup", "/backup", false);
            profile.AppendRecentFile("/data/a.prj");
            profile.Save();

            Profile read = new Profile(path, "1.0");
            Assert.Equal("/backup", read.Load("Path", "Backup", ""));
            Assert.Equal("/data/a.prj", read.RecentFiles[0]);

            // A truncated file must not throw: the constructor gives an empty profile that still
            // accepts recent files and returns defaults.
            File.WriteAllText(path, "<Profile><Layout>");     // a broken file: an empty profile
            Profile broken = new Profile(path, "1.0");
            broken.AppendRecentFile("/data/b.prj");
            Assert.Equal("", broken.Load("Path", "Backup", ""));
            // Delete removes the one file that all three Profile instances used.
            read.Delete();
            Assert.False(File.Exists(path));
        }

        /// <summary>
        /// Panel that writes its Value into the layout section on Store and reads it back on Load,
        /// then raises LayoutState when anyone is subscribed.
        /// </summary>
        private class PersistentPanel : Panel, IPersistent
        {
            public string Value = "";
            public event LayoutStateDelegate LayoutState;
            public void OnLayoutState(XmlSection section, EnumStateAction action)
            {
                if (action == EnumStateAction.Load)
                    Value = section.ChildString("Value", "");
                else if (action == EnumStateAction.Store)
                    section.AppendChild("Value", Value);
                if (LayoutState != null)
                    LayoutState(this, new Zennelia.Components.LayoutEventArgs(section, action));
            }
        }

        /// <summary>
        /// Both runs of the layout test build the form here with the same form and control names.
        /// StartPosition Manual lets a restored location apply instead of the system choosing one.
        /// </summary>
        private static Form LayoutForm(out PersistentPanel panel)
        {
            Form form = new Form { Name = "LayoutForm", StartPosition = FormStartPosition.Manual, ShowInTaskbar = false };
            panel = new PersistentPanel { Name = "Panel" };
            form.Controls.Add(panel);
            // BeginInit/EndInit wrap the setup as designer-generated code does, so the manager
            // gets its Parent and restore flags before initialisation ends.
            LayoutManager manager = new LayoutManager(new System.ComponentModel.Container());
            ((System.ComponentModel.ISupportInitialize)manager).BeginInit();
            manager.Parent = form;
            // The form has its bounds restored; the panel gets its own state through
            // IPersistent.OnLayoutState.
            manager.SetRestoreLocation(form, true);
            manager.SetRestoreSpecific(panel, true);
            ((System.ComponentModel.ISupportInitialize)manager).EndInit();
            return form;
        }

        [Fact]
        public void LayoutIsSavedOnCloseAndRestoredOnLoad()
        {
            // Path and FileName are static and shared by every LayoutManager, so each layout test
            // sets its own folder.
            LayoutManager.Path = Machine.NewFolder();
            LayoutManager.FileName = "Layout.xml";
            PersistentPanel panel;
            using (Form form = LayoutForm(out panel))
            {
                form.Bounds = new System.Drawing.Rectangle(40, 50, 420, 330);
                form.Show();
                panel.Value = "kept";
                // Closing the form is what stores the layout; the assert after the using block
                // checks that the file was written.
                form.Close();
            }
            Assert.True(File.Exists(Path.Combine(LayoutManager.Path, "Layout.xml")));

            LayoutManager.Path = LayoutManager.Path;   // read the file anew
            using (Form form = LayoutForm(out panel))
            {
                // Showing the second form restores the stored size of 420 by 330 and the panel's
                // "kept" value; the location is not checked.
                form.Show();
                Assert.Equal(new System.Drawing.Size(420, 330), form.Size);
                Assert.Equal("kept", panel.Value);
                form.Close();
            }
        }

        [Fact]
        public void StaticSaveCollectsTheLayoutOfEveryManager()
        {
            LayoutManager.Path = Machine.NewFolder();
            LayoutManager.FileName = "Pages.xml";
            PersistentPanel page = new PersistentPanel { Name = "Page", Value = "page state" };
            // The manager's parent is a bare panel, not a form. The static Save still collects it
            // while it is alive, so Save must run before the manager is disposed.
            using (LayoutManager manager = new LayoutManager { Parent = page })
            {
                manager.SetRestoreSpecific(page, true);
                LayoutManager.Save();
            }
            Assert.Contains("page state", File.ReadAllText(Path.Combine(LayoutManager.Path, "Pages.xml")));
        }

        [Fact]
        public void ShortcutIsSavedAndReadBack()
        {
            // HOME and XDG_DATA_HOME point into Machine.Root, so the all-users start menu resolves
            // there, as the last assert checks.
            string link = Path.Combine(Zennelia.Environment.GetSpecialFolderPath(Zennelia.Environment.SpecialFolder.AllUsersStartMenu), "FLHolz.lnk");
            ShellShortcut shortcut = new ShellShortcut(link);
            shortcut.Path = Machine.ExePath + "FLHolz.exe";
            // The embedded quotes and space in the arguments have to survive the round trip
            // unchanged.
            shortcut.Arguments = "/C \"job file.ini\"";
            shortcut.Description = "Holzbalken";
            shortcut.WorkingDirectory = Machine.ExePath;
            shortcut.Save();

            ShellShortcut read = new ShellShortcut(link);
            Assert.Equal(Machine.ExePath + "FLHolz.exe", read.Path);
            Assert.Equal("/C \"job file.ini\"", read.Arguments);
            Assert.Equal("Holzbalken", read.Description);
            Assert.Equal(Machine.ExePath, read.WorkingDirectory);
            Assert.StartsWith(Machine.Root, link);
        }

        [Fact]
        public void PositionRecordsAreWrittenAndWalked()
        {
            string file = Path.Combine(Machine.NewFolder(), "project.fldb");
            using (Zennelia.API.DB.PositionReader writer = new Zennelia.API.DB.PositionReader())
            {
                Assert.True(writer.Open(file));
                for (ushort id = 1; id <= 3; id++)
                {
                    writer.PrgKey = (short)(100 + id);
                    // The record fields are set directly on _record before each Write(0); PrgKey
                    // values 101 to 103 come back later as the number key from GetKeys.
                    writer._record.Base.Id = id;
                    writer._record.Extend.Name = "Pos " + id;
                    Assert.Equal(0, writer.Write(0));
                }
                writer.Close();
            }

            using (Zennelia.API.DB.PositionReader reader = new Zennelia.API.DB.PositionReader())
            {
                // K_WILD lets the reader match records of any program key.
                reader.PrgKey = Zennelia.API.FLDB.K_WILD;
                Assert.True(reader.Open(file, true));
                string walked = "";
                // Read(-1) starts the walk and ReadNext continues it; a positive state means a
                // record was read, and anything else ends the loop. The expected string shows the
                // walk returns the records in key order.
                for (short state = reader.Read(-1); state > 0; state = reader.ReadNext())
                {
                    short group = 0, number = 0;
                    reader.GetKeys(ref group, ref number);
                    walked += number + ":" + reader._record.Extend.Name + ";";
                }
                reader.Close();
                Assert.Equal("101:Pos 1;102:Pos 2;103:Pos 3;", walked);
            }
        }

        [Fact]
        public void RecordIsReadRewrittenAndMissed()
        {
            using (FLDB db = new FLDB())
            {
                Assert.True(db.Open(Path.Combine(Machine.NewFolder(), "project.fldb")));
                // K_PROINFO with Key2 0 selects the project info record; a return of 0 from Write
                // means success.
                db.Key1 = FLDB.K_PROINFO;
                db.Key2 = 0;
                Zennelia.API.DB.Structs.PROINFO info = new Zennelia.API.DB.Structs.PROINFO();
                info.Name = "Halle";
                Assert.Equal(0, db.Write(0, info));
                info = (Zennelia.API.DB.Structs.PROINFO)db.Read(0, info.GetType());
                info.Name = "Scheune";
                // WriteNext rewrites the record just read instead of adding one: the walk then
                // ends, and index 0 reads back as "Scheune".
                Assert.Equal(0, db.WriteNext(info));
                Assert.Null(db.ReadNext());                 // end of the walk
                Assert.Equal("Scheune", ((Zennelia.API.DB.Structs.PROINFO)db.Read(0, info.GetType())).Name);
                // Index 1 was never written, so Read returns null instead of throwing.
                Assert.Null(db.Read(1, info.GetType()));    // no such record
            }
        }

        [Fact]
        public void DatabaseRefusesWhatItCannotOpen()
        {
            string folder = Machine.NewFolder();
            string foreign = Path.Combine(folder, "foreign.fldb");
            // Text in a foreign format is refused, and a missing file is refused too, even when
            // Open is given true.
            File.WriteAllText(foreign, "not a database of this engine");
            using (Zennelia.API.FLDB db = new Zennelia.API.FLDB())
            {
                Assert.False(db.Open(foreign));
                Assert.False(db.Open(Path.Combine(folder, "missing.fldb"), true));
            }
        }
    }
}
