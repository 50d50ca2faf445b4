/*
 * Tests of the projects page and the programs page that run against the real engine and a real
 * program run. Programs() prepares the executable folder and reads the catalogue once per process,
 * and each test builds its own project lists from that catalogue. Every project made through
 * NewProject is recorded in _made, and Dispose removes it when xUnit disposes the test instance.
 * Calculate runs program 101 silently to make or recalculate a position. Answers<T> clicks message
 * boxes and drives one dialog from a background thread, so calls that open modal windows can
 * return. Tests that need MainFrame swap its static lists and put them back in finally.
 */
using System;
using System.Collections;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using AlvaNo.Common.Dialog;
using Xunit;

namespace AlvaNo.Tests
{
    /// <summary>
    /// The projects page (projects and positions) and the programs page: positions made and changed by
    /// the FL program stand-in, copy and move between projects, rename, lock, filters, the list's position count,
    /// converting an older project, Nexus export; program groups, new programs, shortcuts, copy and paste.
    /// </summary>
    public class ProjectsTests : IDisposable
    {
        /// <summary>
        /// Cached for the whole process so that copying the files and reading the catalogue happen
        /// only once. It stays null until the first Programs() call.
        /// </summary>
        private static Zennelia.Common.ProgramList _programs;
        /// <summary>
        /// Kept per test instance, so Dispose removes only the projects that this test made.
        /// </summary>
        private readonly ArrayList _made = new ArrayList();

        /// <summary>the projects a test made leave the project list (the first start finds it empty)</summary>
        public void Dispose()
        {
            // Each name goes into a new EXCHANGE with only the data path and the project name
            // filled in. The removal's result is not checked.
            foreach (string name in _made)
            {
                Zennelia.API.DB.Structs.EXCHANGE exchange = new Zennelia.API.DB.Structs.EXCHANGE();
                exchange.DataPath = Machine.DataPath;
                exchange.ProjectName = name;
                Zennelia.API.DB.Interface.Project.Remove(ref exchange);
            }
        }

        /// <summary>
        /// the FL program stand-in as the catalogue's Holzbalken (ExePath/Balken.exe, silent runs allowed)
        /// with the engine beside it; the program list read from that catalogue
        /// </summary>
        private static Zennelia.Common.ProgramList Programs()
        {
            // Called on every call, not only the first, because each test must start with the
            // static event delegates of the earlier tests' pages cleared.
            Machine.Ready();
            if (_programs == null)
            {
                // Walks upward from the test output folder until it reaches a folder that holds
                // Zennelia.sln. For example, "/r/tests/bin/" becomes "/r/tests" and then "/r". If
                // no ancestor holds the file, GetDirectoryName eventually returns null and
                // Path.Combine throws.
                string here = AppDomain.CurrentDomain.BaseDirectory, root = here;
                while (!File.Exists(Path.Combine(root, "Zennelia.sln")))
                    root = Path.GetDirectoryName(root.TrimEnd('/'));
                // Copied under the name Balken.exe because the catalogue that Machine wrote gives
                // ExeName=Balken for key 101. The final true allows an existing copy to be
                // overwritten.
                File.Copy(Path.Combine(root, "bin", "FLProgram.exe"), Path.Combine(Machine.ExePath, "Balken.exe"), true);
                // The engine assembly, its config and the native libraries go next to the program,
                // in ExePath.
                foreach (string file in new string[] { "Zennelia.dll", "Zennelia.dll.config", "libfldb900.so", "libFLDBBase.so" })
                    File.Copy(Path.Combine(here, file), Path.Combine(Machine.ExePath, file), true);
                // Appended at the end of the INI, which Machine's text leaves inside the [PRG1]
                // section, so Silent=1 belongs to program 101. It must come before the ProgramList
                // below reads the catalogue.
                File.AppendAllText(Path.Combine(Machine.ExePath, "FLKeys.INI"), "Silent=1\n");
                // Reads the catalogue after the change above, so this list sees the silent
                // setting.
                _programs = new Zennelia.Common.ProgramList(true);
                // the start's checks as far as they go here (the demo licence is said once)
                using (new Answers<Form>(null, "OK"))
                    System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(MainFrame).TypeHandle);
            }
            // Set on every call, and after the class constructor has run, so MainFrame uses this
            // list even if a test or that constructor put another list there.
            MainFrame._programList = _programs;
            return _programs;
        }

        /// <summary>
        /// The name is recorded before New is called, so Dispose removes the project even when the
        /// assertion below fails.
        /// </summary>
        private Zennelia.DB.Project NewProject(Zennelia.DB.ProjectList list, string name)
        {
            _made.Add(name);
            Assert.True(list.New(Machine.DataPath, name, "Tester"));
            // Returns the project from the list that made it. That list is the one that sees later
            // changes.
            return list.ProjectFromName(name);
        }

        /// <summary>a new project in a project list of its own, with the position "Position 1" the program saved</summary>
        private Zennelia.DB.Project WithPosition(string name)
        {
            // Each call uses a fresh ProjectList, so the project is not part of the list MainFrame
            // holds.
            Zennelia.DB.Project project = NewProject(new Zennelia.DB.ProjectList(Programs()), name);
            // With a null position name the program makes a new position, and the first one it
            // saves is called "Position 1".
            Assert.NotNull(Calculate(project, null, "Position 1"));
            return project;
        }

        /// <summary>the program of the position runs silently on it (empty name: a new position), then the project reads its positions again</summary>
        private static Zennelia.DB.Position Calculate(Zennelia.DB.Project project, string positionName, string newName)
        {
            // The program writes the record through the engine itself, so the in-memory project
            // knows about the result only after Refresh.
            Assert.True(project.ProgramList[101].Execute(project.DataPath, project.Name, positionName, true, true));
            project.Refresh(false);
            // Looks the position up by name and program key 101. It gives null when the program
            // saved nothing under that name, which is why callers assert NotNull.
            return project.Position(newName, 101);
        }

        /// <summary>
        /// Reads a private instance field by name from the object's runtime type. A wrong name
        /// makes GetField return null, and the call then throws NullReferenceException.
        /// </summary>
        private static T Field<T>(object owner, string name)
        {
            return (T)owner.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);
        }

        /// <summary>
        /// until disposed: presses in each message box that opens the button with one of the texts and
        /// notes the box's text; runs the dialog action once on the first open form of type T
        /// </summary>
        internal sealed class Answers<T> : IDisposable where T : Form
        {
            /// <summary>
            /// Synchronized because the background thread adds to it while the test thread may read
            /// it.
            /// </summary>
            public readonly ArrayList Texts = ArrayList.Synchronized(new ArrayList());
            /// <summary>
            /// Volatile so that the polling thread sees the write made by Dispose on the test
            /// thread.
            /// </summary>
            private volatile bool _stop;

            public Answers(Action<T> dialog, params string[] buttons)
            {
                Thread thread = new Thread(delegate ()
                {
                    // With no dialog action, done starts true and the branch for T never runs.
                    bool done = dialog == null;
                    while (!_stop)
                    {
                        Thread.Sleep(100);
                        // Takes a snapshot of the open forms, because the UI thread opens and
                        // closes forms while this thread works through them.
                        ArrayList forms = new ArrayList();
                        foreach (Form open in Application.OpenForms)
                            forms.Add(open);
                        foreach (Form form in forms)
                        {
                            // A message box is recognised by its private msgbox_text field. Forms
                            // without that field are candidates for the dialog action.
                            FieldInfo text = form.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
                            if (text != null && form.Visible)
                            {
                                // Captions are compared exactly, so a caption with an "&" mnemonic
                                // has to be passed with the "&".
                                foreach (Control control in form.Controls)
                                    if (control is Button && Array.IndexOf(buttons, control.Text) >= 0)
                                    {
                                        // Records the box's message before the click closes the
                                        // box, so tests can check what was asked.
                                        Texts.Add(text.GetValue(form));
                                        Button button = (Button)control;
                                        // The click runs on the form's own thread through
                                        // BeginInvoke. The pause gives the box time to close
                                        // before the next pass, and break makes sure each box gets
                                        // only one click.
                                        form.BeginInvoke((MethodInvoker)delegate { button.PerformClick(); });
                                        Thread.Sleep(300);
                                        break;
                                    }
                            }
                            else if (!done && form is T && form.Visible)
                            {
                                // done is set before the action runs, so a dialog that is still
                                // open on the next pass 100 ms later is not driven a second time.
                                done = true;
                                T found = (T)form;
                                // The action runs on the dialog's UI thread. Setting DialogResult
                                // there closes the modal dialog and lets the waiting call return.
                                form.BeginInvoke((MethodInvoker)delegate { dialog(found); });
                            }
                        }
                    }
                });
                // A background thread, so an instance that is never disposed cannot keep the test
                // process alive.
                thread.IsBackground = true;
                thread.Start();
            }

            /// <summary>
            /// Does not join the thread. The 200 ms wait covers the 100 ms sleep after which the
            /// thread checks the flag.
            /// </summary>
            public void Dispose() { _stop = true; Thread.Sleep(200); }
        }

        /// <summary>
        /// The program saves a new position while a main window is open. The project's position
        /// count then rises without any Refresh.
        /// </summary>
        [Fact]
        public void ProgramStandIn_SavesANewPosition_AndTheOpenPageHearsOfIt()
        {
            Zennelia.Common.ProgramList programs = Programs();
            // Created outside a using block, so it stays active until the window has closed in
            // finally.
            Answers<Form> answers = new Answers<Form>(null, "OK", "Yes");
            // The list in use is saved here and put back in finally, so later tests find MainFrame
            // as it was.
            Zennelia.DB.ProjectList started = MainFrame._projectList;
            MainFrame._projectList = new Zennelia.DB.ProjectList(programs);
            MainFrame frame = new MainFrame();
            frame.Show();
            Application.DoEvents();
            try
            {
                Zennelia.DB.Project project = NewProject(MainFrame.ProjectList, "Halle Ereignis");
                Assert.Equal(0, project.Positions.Count);

                // as "Position berechnen" runs it: the program writes the record through the engine
                Assert.True(programs[101].Execute(project.DataPath, project.Name, null, true, true));
                // Polls for up to 5 s (50 × 100 ms) and pumps messages each time, so the
                // notification that updates the project can be handled on this thread.
                for (int i = 0; i < 50 && project.Positions.Count == 0; i++)
                {
                    Thread.Sleep(100);
                    Application.DoEvents();
                }
                Zennelia.DB.Position position = project.Position("Position 1", 101);
                Assert.NotNull(position);
                // The program's files are named after the position's FileIdent and sit in the
                // project's FilePath: the record XML and the first image, _img1.png.
                Assert.True(File.Exists(project.FilePath + position.FileIdent + ".XML"));
                Assert.True(File.Exists(project.FilePath + position.FileIdent + "_img1.png"));
            }
            finally
            {
                // The window is closed while the answers are still running, so any question it
                // asks on closing gets an answer.
                frame.Close();
                answers.Dispose();
                MainFrame._projectList = started;
            }
        }

        [Fact]
        public void Position_CopiedAndMoved_TakesItsFiles_AndATakenNameIsAskedFor()
        {
            Zennelia.DB.ProjectList list = new Zennelia.DB.ProjectList(Programs());
            Zennelia.DB.Project west = NewProject(list, "Halle West"), east = NewProject(list, "Halle Ost");
            Zennelia.DB.Position first = Calculate(west, null, "Position 1");
            Assert.NotNull(first);

            // The processor is created on a position, and Selected lists the positions that DoCopy
            // and DoMove act on.
            AlvaNo.Common.Processor.Position processor = new AlvaNo.Common.Processor.Position(first);
            processor.Selected = new ArrayList { first };
            // A copy leaves the source in place and keeps the name "Position 1" in the target
            // project.
            Assert.True(processor.DoCopy(east));
            Zennelia.DB.Position copy = east.Position("Position 1", 101);
            Assert.NotNull(copy);
            Assert.True(File.Exists(east.FilePath + copy.FileIdent + ".XML"));

            // the name is taken in the target: the confirmation takes the position under a new name
            processor.Selected = new ArrayList { first };
            // East already holds "Position 1", so the move opens PositionConfirm. Answering OK
            // lets the move take a new name, which gives east two positions.
            using (new Answers<PositionConfirm>(delegate (PositionConfirm confirm) { confirm.DialogResult = DialogResult.OK; }))
                Assert.True(processor.DoMove(east));
            // The move takes the position out of west.
            Assert.Null(west.Position("Position 1", 101));
            Assert.Equal(2, east.Positions.Count);
            // The moved position is the one that is not the earlier copy, whatever its new name
            // is.
            Zennelia.DB.Position moved = FindOther(east, copy);
            Assert.True(File.Exists(east.FilePath + moved.FileIdent + "_img1.png"));
        }

        /// <summary>
        /// Returns the first position that differs from the known one (compared with !=). Returns
        /// null when the project has none other.
        /// </summary>
        private static Zennelia.DB.Position FindOther(Zennelia.DB.Project project, Zennelia.DB.Position known)
        {
            foreach (Zennelia.DB.Position position in project.Positions.Values)
                if (position != known)
                    return position;
            return null;
        }

        [Fact]
        public void Rename_RefusesAnEmptyOrTakenName_AndTakesAFreeOne()
        {
            Zennelia.DB.Project project = WithPosition("Halle Nord");
            Zennelia.DB.Position first = project.Position("Position 1", 101);
            Assert.NotNull(Calculate(project, null, "Position 2"));

            // the check the rename dialog asks before it closes with OK
            AlvaNo.Common.Processor.Position processor = new AlvaNo.Common.Processor.Position(first);
            // The rename dialog's private validation handler is called directly with a null
            // sender. Its verdict is read from e.Valid.
            MethodInfo check = processor.GetType().GetMethod("positionRename_ValidateName", BindingFlags.NonPublic | BindingFlags.Instance);
            ArrayList valid = new ArrayList();
            // Rejected names raise a message box, and the OK answer lets Invoke return.
            using (Answers<Form> answers = new Answers<Form>(null, "OK"))
                foreach (string name in new string[] { "  ", "Position 2", "Pfette P1" })
                {
                    ValidateEventArgs e = new ValidateEventArgs(name);
                    check.Invoke(processor, new object[] { null, e });
                    valid.Add(e.Valid);
                }
            // A name of only blanks is rejected, a name already taken is rejected, and a free name
            // is accepted.
            Assert.Equal(new object[] { false, false, true }, valid.ToArray());

            Assert.False(first.Rename("Position 2", true));
            Assert.True(first.Rename("Pfette P1", true));
            // A project read from a fresh list shows that the rename reached the project file, not
            // only the object in memory.
            Assert.NotNull(new Zennelia.DB.ProjectList(Programs()).ProjectFromName("Halle Nord").Position("Pfette P1", 101));
        }

        [Fact]
        public void LockedPosition_IsNotDeleted_UntilUnlocked()
        {
            Zennelia.DB.Project project = WithPosition("Halle Sperre");
            Zennelia.DB.Position position = project.Position("Position 1", 101);
            AlvaNo.Common.Processor.Position processor = new AlvaNo.Common.Processor.Position(position);
            Assert.True(processor.Lock(true));
            // A fresh list shows that the lock was saved.
            Assert.True(new Zennelia.DB.ProjectList(Programs()).ProjectFromName("Halle Sperre").Position("Position 1", 101).Lock);

            // "Yes" answers the delete question, and "OK" dismisses any further message. The
            // locked position must still exist afterwards.
            using (new Answers<Form>(null, "Yes", "OK"))
                processor.Delete();   // asked, answered Yes
            Assert.NotNull(project.Position("Position 1", 101));

            // After unlocking, the delete runs again on a new processor.
            processor = new AlvaNo.Common.Processor.Position(position);
            processor.Lock(false);
            // Appending "0" to the ident gives a file name that begins with this position's ident.
            // Checking it afterwards shows that the delete removes only this position's own files.
            string tenth = project.FilePath + position.FileIdent + "0.XML";   // a file of position 10
            File.WriteAllText(tenth, "");
            using (new Answers<Form>(null, "Yes"))
                processor.Delete();
            Assert.Null(project.Position("Position 1", 101));
            Assert.False(File.Exists(project.FilePath + position.FileIdent + ".XML"));
            Assert.True(File.Exists(tenth));
        }

        [Fact]
        public void Filter_ShowsAllOrTheDocumentsOrTheArchivesPositions()
        {
            Zennelia.DB.Project project = WithPosition("Halle Filter");
            // Position 2 is marked as not archived, which puts it in the document. Position 1
            // keeps its archive state.
            Calculate(project, null, "Position 2").Archiv = false;   // in the document

            AlvaNo.Projects.Controls.PanelPositions panel = new AlvaNo.Projects.Controls.PanelPositions();
            panel.DBProject = project;
            int[] rows = new int[3];
            foreach (AlvaNo.Projects.Controls.PanelPositions.EnumFilter filter in new[] {
                AlvaNo.Projects.Controls.PanelPositions.EnumFilter.ShowAll,
                AlvaNo.Projects.Controls.PanelPositions.EnumFilter.InDocument,
                AlvaNo.Projects.Controls.PanelPositions.EnumFilter.InArchiv })
            {
                panel.Filter = filter;
                // Counts are stored by the enum's value. One grid row is not a position, so two
                // positions under ShowAll give 3 rows and a count of 2.
                rows[(int)filter] = panel.Grid.Rows.Count - 1;
            }
            // With one position in the archive and one in the document, InArchiv and InDocument
            // each count 1, and ShowAll counts 2.
            Assert.Equal(new int[] { 1, 1, 2 }, rows);   // InArchiv, InDocument, ShowAll
        }

        [Fact]
        public void NewProject_RefusesAnEmptyOrTakenName()
        {
            Zennelia.DB.ProjectList list = new Zennelia.DB.ProjectList(Programs());
            NewProject(list, "Halle Alt");
            ProjectNew dialog = new ProjectNew();
            dialog.ProjectList = list;
            dialog.ProjectName = " ";
            // CheckName returns null for an acceptable name and something else otherwise, here
            // because the name is blank.
            Assert.NotNull(dialog.CheckName());
            dialog.ProjectName = "halle alt";
            // "halle alt" is rejected against "Halle Alt", so the name comparison ignores case.
            Assert.NotNull(dialog.CheckName());
            dialog.ProjectName = "Halle Neu";
            Assert.Null(dialog.CheckName());
        }

        [Fact]
        public void ProgramGroups_SavedAndRead_KeepTheirPrograms()
        {
            Zennelia.Common.ProgramList programs = Programs();
            string file = Path.Combine(Machine.Root, "groups.xml");
            TreeView tree = new TreeView();
            AlvaNo.Programmes.GroupList groups = new AlvaNo.Programmes.GroupList(tree.Nodes);
            // The group is written to XML and then read into a new tree, which shows that its
            // program entry survives the round trip.
            AlvaNo.Programmes.Group roof = groups.CreateGroup("Dach", 0, false);
            roof.Add(programs[101]);
            groups.Write(file);

            TreeView again = new TreeView();
            AlvaNo.Programmes.GroupList read = new AlvaNo.Programmes.GroupList(again.Nodes);
            read.Read(file);
            AlvaNo.Programmes.Group found = read.FindGroup("Dach");
            Assert.NotNull(found);
            Assert.NotNull(found.FindProgram(programs[101].Name));
        }

        [Fact]
        public void ProjectList_CountsThePositions_TheProgramSavedAfterTheListWasWritten()
        {
            WithPosition("Halle Zahl");
            // The count comes from a freshly built list, after the program saved the position.
            Assert.Equal(1, new Zennelia.DB.ProjectList(Programs()).ProjectFromName("Halle Zahl").CountPositions);
        }

        [Fact]
        public void ProjectRemovedFromTheList_IsFoundInItsDataFolder_AndAddedAgain()
        {
            Zennelia.DB.Project project = WithPosition("Halle Suche");
            Zennelia.API.DB.Structs.EXCHANGE exchange = project.Exchange();
            // Removes only the project's entry from the list. The test then finds the project
            // again in its data folder.
            Zennelia.API.DB.Interface.Project.Remove(ref exchange);   // "Projekt entfernen": the folder stays
            Zennelia.DB.ProjectList started = MainFrame._projectList;
            MainFrame._projectList = new Zennelia.DB.ProjectList(Programs());
            try
            {
                // the search of "Projekt hinzufügen" in the data folder
                AlvaNo.Projects.Dialog.ProjectAdd dialog = new AlvaNo.Projects.Dialog.ProjectAdd();
                // The dialog's private search is run on the data folder with a busy indicator. Its
                // results are ProjectRecords held in the private _pathList.
                dialog.GetType().GetMethod("FindProjectsNew", BindingFlags.NonPublic | BindingFlags.Instance)
                    .Invoke(dialog, new object[] { Machine.DataPath, new ProgessBusy() });
                string found = null;
                foreach (Zennelia.API.DB.Structs.ProjectRecord record in Field<ArrayList>(dialog, "_pathList"))
                    if (record.Name == "Halle Suche")
                        found = record.Path;
                // The search must report the same path and file as the removed project's entry,
                // and adding that path again brings back its one position.
                Assert.Equal(project.PathAndFile, found);
                Assert.True(MainFrame.ProjectList.AddExisting(found, null));
                Assert.Equal(1, MainFrame.ProjectList.ProjectFromName("Halle Suche").Positions.Count);
            }
            finally
            {
                MainFrame._projectList = started;
            }
        }

        [Fact]
        public void ProjectFilePutBack_WithoutIdent_KeepsTheIdentOfItsListEntry()
        {
            Zennelia.DB.Project project = WithPosition("Halle Rueck");
            using (Zennelia.API.FLDB db = new Zennelia.API.FLDB())
            {
                // as a backup's project file: no ident in its header
                Assert.True(db.Open(project.PathAndFile, false));
                // Key1 K_PROINFO with Key2 0 selects the project's header record at index 0. Its
                // Ident is cleared and written back.
                db.Key1 = Zennelia.API.FLDB.K_PROINFO;
                db.Key2 = 0;
                Zennelia.API.DB.Structs.PROINFO info = (Zennelia.API.DB.Structs.PROINFO)db.Read(0, typeof(Zennelia.API.DB.Structs.PROINFO));
                info.Ident = 0;
                db.Write(0, info);
                db.Close();
            }
            // ToActiv must hand back the ident that the list entry already has for this file.
            Assert.Equal(int.Parse(project.Ident), Zennelia.API.DB.Interface.Project.ToActiv(project.PathAndFile));
            Assert.NotNull(new Zennelia.DB.ProjectList(Programs()).ProjectFromName("Halle Rueck"));
        }

        [Fact]
        public void OlderProject_ConvertedFromTheList_BecomesAProjectFolderWithItsPositions()
        {
            Zennelia.DB.Project made = WithPosition("Halle Vorlage");
            string folder = Path.Combine(Machine.Root, "scheune-alt") + "/";
            Directory.CreateDirectory(folder);
            // The project file is copied under the name PRO00002.PRO into a new folder, and then
            // listed under a name of its own.
            File.Copy(made.PathAndFile, folder + "PRO00002.PRO", true);
            // listed as the search for older projects or a restore of an old backup lists it
            Assert.True(Zennelia.API.DB.Interface.Project.ToActiv(folder + "PRO00002.PRO", "Scheune Alt") > 0);
            Zennelia.DB.ProjectList list = new Zennelia.DB.ProjectList(Programs());
            Zennelia.DB.Project older = list.ProjectFromName("Scheune Alt");
            // Version 0 marks the project as older and in need of conversion. After Convert, a
            // fresh list shows version 1.
            Assert.Equal(0u, older.Version);

            Assert.True(list.Convert(older, older.DataPath));
            Zennelia.DB.Project converted = new Zennelia.DB.ProjectList(Programs()).ProjectFromName("Scheune Alt");
            Assert.Equal(1u, converted.Version);
            // Conversion places a file starting with FLProjekt_ in the same folder.
            Assert.StartsWith(folder + "FLProjekt_", converted.PathAndFile);
            Assert.Equal(1, converted.Positions.Count);
            Zennelia.API.DB.Structs.EXCHANGE exchange = converted.Exchange();
            // "Scheune Alt" was never added to _made, so it is removed here.
            Zennelia.API.DB.Interface.Project.Remove(ref exchange);
        }

        [Fact]
        public void NexusExport_WritesTheProgramsOutput_AndListsAPositionWhoseProgramCannotRunSilently()
        {
            Zennelia.DB.Project project = WithPosition("Halle Nexus");
            Zennelia.Common.ProgramList programs = Programs();
            Zennelia.DB.ProjectList started = MainFrame._projectList;
            MainFrame._projectList = new Zennelia.DB.ProjectList(programs);
            MainFrame frame = new MainFrame();
            frame.Show();
            Application.DoEvents();
            // The private _ctrl of FLProgram is set to 0 to make the program unable to run
            // silently, and it is set back to 1 in finally.
            FieldInfo control = typeof(Zennelia.Common.FLProgram).GetField("_ctrl", BindingFlags.NonPublic | BindingFlags.Instance);
            try
            {
                Assert.True(frame.ViewManager.SelectPage(typeof(AlvaNo.Projects.ViewPage)));
                AlvaNo.Projects.Controller controller = Field<AlvaNo.Projects.Controller>(frame.ViewManager.SelectedPage, "_controller");
                ArrayList positions = new ArrayList { project.Position("Position 1", 101) };
                // The export of the program named "NEXUS" writes one text file per position into
                // ExePath/NEXUS.
                string output = Path.Combine(Machine.ExePath, "NEXUS", "Position 1.txt");
                controller.ExportPositions(positions, "NEXUS");
                Assert.Contains("Position: Position 1", File.ReadAllText(output));

                // a program that cannot run silently: nothing is written, the position is listed (the work ends before its window is up)
                File.Delete(output);
                control.SetValue(programs[101], 0u);
                ListBox failed = null;
                // The failure list dialog is captured and closed by the dialog action. It must
                // list exactly the one position.
                using (new Answers<AlvaNo.Projects.Dialog.ProjectList>(delegate (AlvaNo.Projects.Dialog.ProjectList dialog) { failed = dialog.ListBox; dialog.Close(); }))
                    controller.ExportPositions(positions, "NEXUS");
                Assert.False(File.Exists(output));
                Assert.Equal(1, failed.Items.Count);
            }
            finally
            {
                // Restored because _programs is shared, so every later test in the process would
                // otherwise get a program that cannot run silently.
                control.SetValue(programs[101], 1u);
                frame.Close();
                MainFrame._projectList = started;
            }
        }

        /// <summary>
        /// Set by ProgramsPage for the test that called it: the page, the test's own group and the
        /// path of GalnoRio.exe.
        /// </summary>
        private AlvaNo.Programmes.ViewPage _page;
        private AlvaNo.Programmes.Group _tools;
        private string _exe;

        /// <summary>the programs page with its groups read and a new group of its own selected; the suite's GalnoRio.exe</summary>
        private AlvaNo.Programmes.Controller ProgramsPage(string group)
        {
            // Called for its side effects: it clears the static events and sets MainFrame's
            // program list.
            Programs();
            string root = AppDomain.CurrentDomain.BaseDirectory;
            while (!File.Exists(Path.Combine(root, "Zennelia.sln")))
                root = Path.GetDirectoryName(root.TrimEnd('/'));
            _exe = Path.Combine(root, "bin", "GalnoRio.exe");
            _page = new AlvaNo.Programmes.ViewPage();
            AlvaNo.Programmes.Controller controller = Field<AlvaNo.Programmes.Controller>(_page, "_controller");
            controller.Open();
            // The new group's node is looked for among the children of the tree's last top node
            // and selected there. The list's Tag points to the same group, so commands act on it.
            _tools = controller.UserGroups.CreateGroup(group, 0, false);
            TreeView tree = Field<TreeView>(_page, "_treeGroup");
            foreach (TreeNode node in tree.Nodes[tree.Nodes.Count - 1].Nodes)
                if (node.Tag == _tools)
                    tree.SelectedNode = node;
            Field<ListView>(_page, "_listProgram").Tag = _tools;
            return controller;
        }

        [Fact]
        public void NewProgram_TakesTheVersionOfTheFileChosenInItsDialog()
        {
            AlvaNo.Programmes.Controller controller = ProgramsPage("Werkzeuge Neu");
            string exe = _exe;
            using (new Answers<AlvaNo.Programmes.Dialog.Program>(delegate (AlvaNo.Programmes.Dialog.Program dialog)
            {
                // the file is chosen in the file dialog as the user does it
                OpenFileDialog open = Field<OpenFileDialog>(dialog, "openFileDialog");
                // The file dialog's private form is read here. The helper thread waits until that
                // form is visible and then fills in the file name and clicks open on the form's
                // thread.
                Form chooser = (Form)typeof(FileDialog).GetField("form", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(open);
                Thread choose = new Thread(delegate ()
                {
                    while (!chooser.Visible)
                        Thread.Sleep(100);
                    chooser.BeginInvoke((MethodInvoker)delegate
                    {
                        ((ComboBox)typeof(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(open)).Text = exe;
                        ((Button)typeof(FileDialog).GetField("openSaveButton", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(open)).PerformClick();
                    });
                });
                choose.IsBackground = true;
                choose.Start();
                // Calling the button handler blocks this callback until the file dialog closes,
                // which is why the chooser runs on a thread of its own.
                dialog.GetType().GetMethod("_buttonFileSelect_Click", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(dialog, new object[] { null, EventArgs.Empty });
                Field<Button>(dialog, "_buttonOK").PerformClick();
            }))
                controller.CreateProgram();
            // The new program must carry the ProductVersion of the executable that was chosen.
            Assert.Equal(System.Diagnostics.FileVersionInfo.GetVersionInfo(exe).ProductVersion, _tools.FindProgram("GalnoRio").Version);
        }

        [Fact]
        public void Shortcut_DroppedOnAGroup_AddsItsProgram_WhichTheGroupKeepsWhenReadAgain()
        {
            AlvaNo.Programmes.Controller controller = ProgramsPage("Werkzeuge Verknuepfung");
            string link = Path.Combine(Machine.Root, "Starter.lnk");
            Zennelia.Common.ShellShortcut shortcut = new Zennelia.Common.ShellShortcut(link);
            shortcut.Path = _exe;
            shortcut.Arguments = "/Deu";
            shortcut.Description = "Starter";
            shortcut.Save();
            // Adding the saved shortcut takes its target's arguments and version into a program in
            // the group.
            controller.AddProgramms(new string[] { link }, _tools);
            Zennelia.Common.FLProgram program = _tools.FindProgram("GalnoRio");
            Assert.Equal("/Deu", program.Arguments);
            Assert.Equal(System.Diagnostics.FileVersionInfo.GetVersionInfo(_exe).ProductVersion, program.Version);

            // the page's next start reads the groups: its own program is listed again
            string file = Path.Combine(Machine.Root, "own-groups.xml");
            controller.UserGroups.Write(file);
            AlvaNo.Programmes.GroupList read = new AlvaNo.Programmes.GroupList(new TreeView().Nodes);
            read.Read(file);
            ListView list = new ListView();
            // Filling a list from the group read back from the file shows the one program again.
            read.FindGroup("Werkzeuge Verknuepfung").ShowGroup(list, false);
            Assert.Equal(1, list.Items.Count);
        }

        [Fact]
        public void ProgramsPage_CutAndPasteOfTheMainMenu_PutTheSelectedProgramsIntoAnotherGroup()
        {
            AlvaNo.Programmes.Controller controller = ProgramsPage("Werkzeuge Kopie");
            // Two programs are added to the group, so the list holds GalnoRio first and ZallaVo
            // second.
            controller.AddProgram("GalnoRio", "", "Starter", "1", _exe, Machine.Root, _tools);
            controller.AddProgram("ZallaVo", "", "Starter", "1", Path.Combine(Path.GetDirectoryName(_exe), "ZallaVo.exe"), Machine.Root, _tools);
            AlvaNo.Programmes.Group roof = controller.UserGroups.CreateGroup("Dach Kopie", 0, false);
            Form window = new Form();
            window.Controls.Add(_page);
            window.Show();
            ListView list = Field<ListView>(_page, "_listProgram");
            // Item 0 is GalnoRio, the program added first. After the rename the list shows
            // "Starter", while FindProgram still finds it as "GalnoRio".
            list.Items[0].Selected = true;   // GalnoRio renamed first: its group keeps it under the new name
            C1.Win.C1Command.C1Command renameCommand = Field<C1.Win.C1Command.C1Command>(_page, "_cmdProgramRename");
            renameCommand.Enabled = true;   // as the list's context menu enables it for one own program
            using (new Answers<AlvaNo.Programmes.Dialog.Rename>(delegate (AlvaNo.Programmes.Dialog.Rename rename) { rename.ElementName = "Starter"; rename.DialogResult = DialogResult.OK; }))
                renameCommand.PerformClick();
            Assert.Equal("Starter", list.Items[0].Text);
            foreach (ListViewItem item in list.Items)
                item.Selected = true;

            // The methods are looked up on the base ViewPage class, where reflection finds them
            // even when they are private there.
            MethodInfo cut = typeof(AlvaNo.Common.ViewPage).GetMethod("OnEditCut", BindingFlags.NonPublic | BindingFlags.Instance);
            MethodInfo paste = typeof(AlvaNo.Common.ViewPage).GetMethod("OnEditPaste", BindingFlags.NonPublic | BindingFlags.Instance);
            // The cut empties the list. The paste then goes to the group set in the list's Tag.
            cut.Invoke(_page, new object[] { null });
            Assert.Empty(list.Items);
            list.Tag = roof;   // the other group chosen in the tree
            paste.Invoke(_page, new object[] { null });
            Assert.NotNull(roof.FindProgram("GalnoRio"));
            Assert.NotNull(roof.FindProgram("ZallaVo"));
            // After a cut and paste, the programs are in the new group and no longer in the first
            // one.
            Assert.Null(_tools.FindProgram("GalnoRio"));   // moved: the first group has them no more
            Assert.Null(_tools.FindProgram("ZallaVo"));
            window.Close();
        }
    }
}
