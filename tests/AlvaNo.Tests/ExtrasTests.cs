/*
 * Runs the program's Extras jobs in xunit tests, setting their dialogs' private controls and
 * pressing their buttons by reflection the way a user would. Each test first calls Started, which
 * readies the test machine, answers the message raised while the program starts, makes sure a
 * profile exists, and then hands back the shared project list. OldProjectFile makes a project,
 * copies its database out to a folder of its own and drops the project from the list, so the copy
 * stands for a file the list does not know. Field reads any private instance field of a control
 * owner. Where a test changes shared state, such as the project list file or the temp path, it
 * puts it back in a finally block.
 */
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Xunit;
using Zennelia.API;

namespace AlvaNo.Tests
{
    /// <summary>
    /// The Extras menu's jobs through their dialogs and processors: backup and restore, settings,
    /// conversion of an old project, page layouts, data recovery; the print list's margins.
    /// </summary>
    public class ExtrasTests
    {
        /// <summary>the start as far as the program gets here (demo licence), then the project list the main window keeps</summary>
        private static Zennelia.DB.ProjectList Started()
        {
            Machine.Ready();
            // The project list is first read inside the using scope, so a message shown during
            // that first access is answered; the answer scope ends right after.
            using (Machine.Answer(5, "OK"))   // the start's licence message, once a process
                Assert.NotNull(MainFrame.ProjectList);
            // The profile is set only when it is still null, so a profile made earlier in the same
            // process is kept; the private static field is written directly because nothing public
            // sets it.
            if (MainFrame.Profile == null)   // the main window makes it
                typeof(MainFrame).GetField("_profile", BindingFlags.NonPublic | BindingFlags.Static)
                    .SetValue(null, new Zennelia.Common.Profile(FileNames.SettingsFile, "1.0"));
            return MainFrame.ProjectList;
        }

        /// <summary>an old project: the database of a new project <paramref name="name"/> as <paramref name="file"/> in a folder of its own</summary>
        private static string OldProjectFile(Zennelia.DB.ProjectList list, string name, string folder, string file)
        {
            // The project is created through the list so that it gets a real database; only its
            // file is kept afterwards.
            Assert.True(list.New(Machine.DataPath, name, "Tester"));
            Zennelia.DB.Project project = list.ProjectFromName(name);
            // For example, folder "alt" and file "PRO00001.PRO" give Root/alt/PRO00001.PRO.
            // File.Copy does not overwrite, so the same folder and file name must not be used
            // twice in one run.
            string old = Path.Combine(Machine.Root, folder, file);
            Directory.CreateDirectory(Path.GetDirectoryName(old));
            // The copy has to come before Delete, because the source path is read from the project
            // that Delete takes off the list.
            File.Copy(project.PathAndFile, old);
            Assert.True(list.Delete(project));
            return old;
        }

        /// <summary>
        /// Reads a non-public instance field declared on the owner's runtime type. A misspelled
        /// name makes GetField return null, and GetValue then throws; a field of another type fails
        /// at the cast.
        /// </summary>
        private static T Field<T>(object owner, string name)
        {
            return (T)owner.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);
        }

        [Fact]
        public void Backup_DeleteAndRestore_GivesTheProjectBack()
        {
            Zennelia.DB.ProjectList list = Started();
            Assert.True(list.New(Machine.DataPath, "Halle Süd", "Tester"));
            Zennelia.DB.Project project = list.ProjectFromName("Halle Süd");
            // The bytes are read before the backup, so the later comparison shows that the
            // restored database is byte for byte the one that was backed up.
            byte[] data = File.ReadAllBytes(project.PathAndFile);
            string backup = Path.Combine(Machine.Root, "Halle Süd.FLBAK");

            Assert.True(AlvaNo.Common.Processor.Project.Backup(project, backup));
            Assert.True(list.Delete(project));
            // The name must be gone from the list here, otherwise finding it after the restore
            // would prove nothing.
            Assert.Null(list.ProjectFromName("Halle Süd"));

            RestoreThroughTheDialog(backup);

            Zennelia.DB.Project back = list.ProjectFromName("Halle Süd");
            Assert.NotNull(back);
            Assert.Equal(data, File.ReadAllBytes(back.PathAndFile));
            // The restored project is deleted so that the name is free again for the second
            // restore.
            Assert.True(list.Delete(back));

            // the backup file's name typed in instead of chosen
            RestoreThroughTheDialog(backup, true);
            back = list.ProjectFromName("Halle Süd");
            Assert.NotNull(back);
            Assert.True(list.Delete(back));
        }

        /// <summary>Wiederherstellen: the file as chosen with "..." (or typed in), the data folder, the restore button</summary>
        private static void RestoreThroughTheDialog(string backup, bool typed = false)
        {
            AlvaNo.Common.Dialog.Restore restore = new AlvaNo.Common.Dialog.Restore();
            // DataPath is set before Show, so the dialog has the target folder when it opens.
            restore.DataPath = Machine.DataPath;
            restore.Show();
            // Only the chosen path goes through the private SetZipInfo, as the "..." button would;
            // the typed path relies on the combo text alone.
            if (!typed)
                typeof(AlvaNo.Common.Dialog.Restore).GetMethod("SetZipInfo", BindingFlags.NonPublic | BindingFlags.Instance)
                    .Invoke(restore, new object[] { backup });
            // Setting the text is the whole of the typed case and also follows the chosen case, so
            // the combo shows the file either way.
            Field<ComboBox>(restore, "_comboSelect").Text = backup;
            Field<Button>(restore, "_buttonRestore").PerformClick();
            // The dialog is closed after the click, so each call opens a fresh one.
            restore.Close();
        }

        [Fact]
        public void Restore_OfAnOldFormatBackup_ListsItsProjectFile()
        {
            Zennelia.DB.ProjectList list = Started();
            // the project list as it was: an old-format project is no FLProjekt_ folder that the list can delete
            string listFile = Path.Combine(Zennelia.Environment.BasePath, FileNames.ProjectListFileName);
            // Null records that no list file existed, so the finally block deletes the file
            // instead of writing old bytes back.
            byte[] before = File.Exists(listFile) ? File.ReadAllBytes(listFile) : null;
            try
            {
                // a backup of the older format: "V0", the name and the folder in its comment, the PRO file in it
                string pro = OldProjectFile(list, "Scheune", "alt0", "PRO00007.PRO");
                C1.C1Zip.C1ZipFile zip = new C1.C1Zip.C1ZipFile();
                zip.Create(Path.Combine(Machine.Root, "Scheune.FLBAK"));
                zip.Comment = "V0\nScheune\n" + Path.GetDirectoryName(pro);
                // The entry holds the PRO file itself; the restore has to find the folder it
                // belongs to from the comment.
                zip.Entries.Add(pro, 0);
                zip.Close();
                // The original is deleted, so the only copy lives in the backup and the restore
                // must write it back to that folder.
                File.Delete(pro);

                RestoreThroughTheDialog(Path.Combine(Machine.Root, "Scheune.FLBAK"));

                Zennelia.DB.Project back = list.ProjectFromName("Scheune");
                Assert.NotNull(back);
                Assert.Equal(Path.GetFullPath(pro), Path.GetFullPath(back.PathAndFile));   // back in its own folder
            }
            finally
            {
                // The list file is put back whether the assertions pass or fail, and Refresh then
                // reloads the list from it, so later tests see the list as it was.
                if (before != null)
                    File.WriteAllBytes(listFile, before);
                else
                    File.Delete(listFile);
                list.Refresh(false);
            }
        }

        [Fact]
        public void Restore_OfAMissingBackupFile_CannotBeStarted()
        {
            Started();
            // The dialog is never shown here; the button state is checked straight after the text
            // changes.
            AlvaNo.Common.Dialog.Restore restore = new AlvaNo.Common.Dialog.Restore();
            restore.DataPath = Machine.DataPath;
            ComboBox select = Field<ComboBox>(restore, "_comboSelect");

            // This file is never created, so the dialog has to recognise a path that does not
            // exist.
            select.Text = Path.Combine(Machine.Root, "fehlt.FLBAK");
            Assert.False(Field<Button>(restore, "_buttonRestore").Enabled);
            restore.Close();
        }

        [Fact]
        public void Settings_TempFolderSavedWithOK_IsShownAgain()
        {
            Started();
            // The path ends in "/" and the assertion compares strings exactly, so TmpPath must
            // keep the folder exactly as it was given, separator included.
            string folder = Path.Combine(Machine.Root, "tmp-settings") + "/";
            Directory.CreateDirectory(folder);
            try
            {
                AlvaNo.Common.Dialog.Settings.Settings settings = new AlvaNo.Common.Dialog.Settings.Settings();
                settings.Show();
                AlvaNo.Common.Dialog.Settings.PanelDirectories directories = Field<AlvaNo.Common.Dialog.Settings.PanelDirectories>(settings, "_panelDirectories");
                Field<Zennelia.Controls.PathSelect>(directories, "_ctrlTmp").SelectedLocation = folder;
                // The shell language is read before OK and compared afterwards, so visiting the
                // empty language page must not change it.
                uint language = FLDisk.LanguageShell();
                Field<Zennelia.Controls.ButtonListBar>(settings, "_listBar").SelectedItem = 2;   // Sprachen: no language folder here, empty lists
                Field<Button>(settings, "_buttonOK").PerformClick();
                // FLDisk.TmpPath is read straight after OK, so the dialog stores the folder while
                // handling OK.
                Assert.Equal(folder, FLDisk.TmpPath);
                Assert.Equal(language, FLDisk.LanguageShell());

                // A second, fresh dialog shows that the value comes from what was saved, not from
                // the first dialog's controls.
                AlvaNo.Common.Dialog.Settings.Settings again = new AlvaNo.Common.Dialog.Settings.Settings();
                again.Show();
                directories = Field<AlvaNo.Common.Dialog.Settings.PanelDirectories>(again, "_panelDirectories");
                Assert.Equal(folder, Field<Zennelia.Controls.PathSelect>(directories, "_ctrlTmp").SelectedLocation);
                again.Close();
            }
            finally
            {
                // The machine's own temp path is put back even when an assertion fails, because
                // other tests use it.
                FLDisk.TmpPath = Machine.TmpPath;
            }
        }

        [Fact]
        public void BackupFolderOfTheSettings_IsProposedByDatensicherungAfterARestart()
        {
            Started();
            string folder = Path.Combine(Machine.Root, "sicherung");
            Directory.CreateDirectory(folder);
            MainFrame frame = MainWindowTests.Open();
            // The delegate is run on the Settings dialog that the command opens: it sets the
            // backup folder and presses OK.
            using (new ProjectsTests.Answers<AlvaNo.Common.Dialog.Settings.Settings>(delegate (AlvaNo.Common.Dialog.Settings.Settings settings)
            {
                AlvaNo.Common.Dialog.Settings.PanelDirectories directories = Field<AlvaNo.Common.Dialog.Settings.PanelDirectories>(settings, "_panelDirectories");
                Field<Zennelia.Controls.PathSelect>(directories, "_ctrlBackup").SelectedLocation = folder;
                Field<Button>(settings, "_buttonOK").PerformClick();
            }))
                MainWindowTests.Command(frame, "_cmdSettings").PerformClick();
            // Closing the main window and opening a new one stands for the restart, so the
            // proposal has to come from the saved settings.
            frame.Close();

            frame = MainWindowTests.Open();
            string proposed = null;
            // The delegate only copies the proposed path and closes the dialog, so no backup is
            // made.
            using (new ProjectsTests.Answers<AlvaNo.Common.Dialog.Backup>(delegate (AlvaNo.Common.Dialog.Backup backup) { proposed = backup.BackupPath; backup.Close(); }))
                MainWindowTests.Command(frame, "_cmdBackup").PerformClick();
            frame.Close();
            Assert.Equal(folder, proposed);
        }

        [Fact]
        public void ConvertWizard_ConvertsAnOldProjectFile()
        {
            Zennelia.DB.ProjectList list = Started();
            string old = Path.GetDirectoryName(OldProjectFile(list, "Altbau", "alt", "PRO00001.PRO"));
            string target = Path.Combine(Machine.Root, "neu");

            AlvaNo.Common.Dialog.ConvertWizard wizard = new AlvaNo.Common.Dialog.ConvertWizard();
            wizard.SearchPath = old;
            C1.Win.C1FlexGrid.C1FlexGrid projects = Field<C1.Win.C1FlexGrid.C1FlexGrid>(wizard, "_listProjects");
            int found = 0;
            // The grid is worked on in Shown because it is filled only by then, and ShowDialog
            // blocks until the handler's Finish click closes the wizard.
            wizard.Shown += delegate
            {
                // Row 0 is not counted and data is read from row 1 on, so one old file in the
                // search folder gives 1.
                found = projects.Rows.Count - 1;
                projects[1, 0] = true;   // the user's check, which ends in CheckSelected
                typeof(AlvaNo.Common.Dialog.ConvertWizard).GetMethod("CheckSelected", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(wizard, null);
                Field<Zennelia.Controls.PathSelect>(wizard, "_pathDestination").SelectedLocation = target;
                Field<Crownwood.DotNetMagic.Controls.WizardControl>(wizard, "_wizardControl").FinishButton.PerformClick();
            };
            // The answers cover the messages raised while the conversion runs inside ShowDialog.
            using (Machine.Answer(5, "OK", "Ja", "Yes"))
                wizard.ShowDialog();

            Assert.Equal(1, found);
            Zennelia.DB.Project converted = list.ProjectFromName("Altbau");
            Assert.NotNull(converted);
            // The full paths are compared, so the converted database must lie under the chosen
            // destination folder.
            Assert.StartsWith(Path.GetFullPath(target), Path.GetFullPath(converted.PathAndFile));
            Assert.True(list.Delete(converted));
        }

        [Fact]
        public void ConvertWizard_AfterALookAtTheLastPage_ConvertsTheProjectTickedSince()
        {
            Zennelia.DB.ProjectList list = Started();
            string first = OldProjectFile(list, "Stadel", "alt2", "PRO00002.PRO");
            // Both files share the folder "alt2", so the wizard lists two projects.
            OldProjectFile(list, "Remise", "alt2", "PRO00003.PRO");

            AlvaNo.Common.Dialog.ConvertWizard wizard = new AlvaNo.Common.Dialog.ConvertWizard();
            wizard.SearchPath = Path.GetDirectoryName(first);
            C1.Win.C1FlexGrid.C1FlexGrid projects = Field<C1.Win.C1FlexGrid.C1FlexGrid>(wizard, "_listProjects");
            Crownwood.DotNetMagic.Controls.WizardControl pages = Field<Crownwood.DotNetMagic.Controls.WizardControl>(wizard, "_wizardControl");
            wizard.Shown += delegate
            {
                // The rows are not in a fixed order, so Stadel's row is found by the file name in
                // column 2: row 1 if that row holds PRO00002.PRO, else row 2.
                int stadel = Path.GetFileName((string)projects[1, 2]) == "PRO00002.PRO" ? 1 : 2;
                projects[stadel, 0] = true;
                pages.SelectedIndex = 2;   // the last page lists Stadel; back, Remise instead
                pages.SelectedIndex = 1;
                projects[stadel, 0] = false;
                // 3 - stadel is the other row: 1 gives 2 and 2 gives 1, so Remise is ticked.
                projects[3 - stadel, 0] = true;
                Field<Zennelia.Controls.PathSelect>(wizard, "_pathDestination").SelectedLocation = Path.Combine(Machine.Root, "neu2");
                pages.FinishButton.PerformClick();
            };
            using (Machine.Answer(5, "OK", "Ja", "Yes"))
                wizard.ShowDialog();

            // Stadel was taken off the list in OldProjectFile, so it appears only if the wizard
            // converts it after all.
            Assert.Null(list.ProjectFromName("Stadel"));
            Zennelia.DB.Project converted = list.ProjectFromName("Remise");
            Assert.NotNull(converted);
            Assert.True(list.Delete(converted));
        }

        [Fact]
        public void PrintList_AnEmptyOrWrongMargin_ReadsAsNone()
        {
            Started();
            AlvaNo.Common.Dialog.PrintList print = new AlvaNo.Common.Dialog.PrintList();
            // An empty left margin and a top margin with text in it ("2 cm") must both read as 0,
            // while right and bottom keep the dialog's values of 10 and 15.
            Field<TextBox>(print, "_textLeft").Text = "";
            Field<TextBox>(print, "_textTop").Text = "2 cm";
            System.Drawing.Printing.Margins margins = print.Margins;
            // The arrays compare Left, Right, Top and Bottom in that order.
            Assert.Equal(new int[] { 0, 10, 0, 15 }, new int[] { margins.Left, margins.Right, margins.Top, margins.Bottom });
            print.Close();
        }

        [Fact]
        public void LayoutSavedUnderANewName_IsOfferedByLayoutLoad()
        {
            Started();
            AlvaNo.Document.Page.LayoutCollection layouts = new AlvaNo.Document.Page.LayoutCollection();
            // The copy starts from the default layout and has its orientation flipped, so it
            // differs from the default in one known setting.
            AlvaNo.Document.Page.Layout copy = new AlvaNo.Document.Page.Layout(layouts.Default);
            copy.Name = "Querformat";
            copy.PageSettings.Landscape = !copy.PageSettings.Landscape;
            layouts.Add(copy.Name, copy);
            Assert.True(layouts.Save());

            // LayoutLoad gets a new collection, so it can offer "Querformat" only if it reads what
            // Save wrote.
            AlvaNo.Document.Dialog.Layout.LayoutLoad load = new AlvaNo.Document.Dialog.Layout.LayoutLoad(new AlvaNo.Document.Page.LayoutCollection());
            ListBox names = Field<ListBox>(load, "_listLayouts");
            names.SelectedIndex = names.FindStringExact("Querformat");
            AlvaNo.Document.Page.Layout selected = load.LayoutSelected;
            Assert.Equal("Querformat", selected.Name);
            Assert.Equal(copy.PageSettings.Landscape, selected.PageSettings.Landscape);
        }

        [Fact]
        public void Recovery_ListsTheProgramsFilesLeftInTheTempFolder()
        {
            Started();
            string trash = Path.Combine(Machine.Root, "trash");
            Directory.CreateDirectory(trash);
            // Two files are left in the folder, but only the .pos one is expected in the list;
            // Notiz.txt must not be listed.
            File.WriteAllText(Path.Combine(trash, "Balken_3.pos"), "x");
            File.WriteAllText(Path.Combine(trash, "Notiz.txt"), "x");

            AlvaNo.Common.Dialog.Recovery recovery = new AlvaNo.Common.Dialog.Recovery();
            recovery.CreateTrash(MainFrame.ProgramList, trash);
            ListView files = Field<ListView>(recovery, "_listFiles");
            // Exactly one item is required, so listing the text file fails the test.
            Assert.Single(files.Items);
            Assert.Equal("Balken_3.pos", files.Items[0].Text);
        }

        [Fact]
        public void ProgramInfo_ShowsTheDatabaseVersionAndNoSSV()
        {
            Started();
            AlvaNo.Common.Dialog.ProgramInfo info = new AlvaNo.Common.Dialog.ProgramInfo();
            info.Show();
            ListView properties = Field<ListView>(info, "_listProperty");
            // The rows are checked at fixed indexes 4 and 6, so a change in the dialog's row order
            // changes what is compared.
            Assert.Equal("Nein", properties.Items[4].SubItems[1].Text);
            Assert.Equal("9, 0, 1, 0", properties.Items[6].SubItems[1].Text);
            info.Close();
        }

        [Fact]
        public void Repair_RemovesAPositionWithoutName()
        {
            Zennelia.DB.ProjectList list = Started();
            Assert.True(list.New(Machine.DataPath, "Stall", "Tester"));
            // a position whose name got lost: the demo project's position imported, then renamed to nothing
            string source = Path.Combine(Machine.Root, "stall.fldb");
            C1.C1Zip.C1ZipFile zip = new C1.C1Zip.C1ZipFile();
            // The demo backup is opened by a relative name, so it is looked for in the working
            // directory; its first entry becomes the import source.
            zip.Open("FL-Manager Beispiel.FLBAK");
            zip.Entries.Extract(0, source);
            zip.Close();
            Zennelia.API.DB.Structs.EXCHANGE position = new Zennelia.API.DB.Structs.EXCHANGE();
            position.DataPath = Machine.DataPath;
            position.ProjectName = "Stall";
            position.ProgramName = MainFrame.ProgramList[101].Name;
            position.TmpFile = source;
            position.PositionName = "Pos. 1";
            // Import reports success with a value above 0.
            Assert.True(Zennelia.API.DB.Interface.Position.Import(ref position) > 0);
            // The copy keeps every field of the imported position and only its name is cleared, so
            // Rename turns "Pos. 1" into a position with an empty name.
            Zennelia.API.DB.Structs.EXCHANGE nameless = new Zennelia.API.DB.Structs.EXCHANGE(ref position);
            nameless.PositionName = "";
            Assert.True(Zennelia.API.DB.Interface.Position.Rename(ref position, ref nameless) > 0);
            Zennelia.DB.Project project = list.ProjectFromName("Stall");
            Zennelia.API.DB.Structs.PositionRecord record = new Zennelia.API.DB.Structs.PositionRecord();
            // The nameless position is found before the repair, so the later negative result shows
            // that the repair removed it.
            Assert.True(Zennelia.API.DB.Interface.Position.GetProperty(ref nameless, ref record) > 0);

            AlvaNo.Common.Dialog.ProjectRepair repair = new AlvaNo.Common.Dialog.ProjectRepair();
            repair.ProjectList = list;
            repair.SelectedProject = project;
            repair.Show();
            Field<Button>(repair, "_buttonRepair").PerformClick();

            // A negative result from GetProperty after the repair means the position with the
            // empty name no longer exists.
            Assert.True(Zennelia.API.DB.Interface.Position.GetProperty(ref nameless, ref record) < 0);
            Assert.True(list.Delete(project));
        }
    }
}
