using System.Drawing;
using System.IO;
using System.Windows.Forms;
using AlvaNo.Common;
using Xunit;

namespace AlvaNo.Tests
{
    /// <summary>
    /// The main window as the program opens it: first run in demo mode, the view menu, the window state.
    /// </summary>
    public class MainWindowTests
    {
        internal static MainFrame Open(bool firstRun = false)
        {
            Machine.Ready();
            // the demo message, the restore of the demo project (its folder may be there already)
            using (Machine.Answer(30, "OK", "Ja", "Yes"))
            {
                if (firstRun)
                {
                    // no settings yet and an empty project list; the program reads the list once a process
                    // (MainFrame's static constructor, which says "demo") and other tests ran before
                    File.Delete(FileNames.SettingsFile);
                    File.Delete(Path.Combine(Zennelia.Environment.BasePath, FileNames.ProjectListFileName));
                    MainFrame._projectList = new Zennelia.DB.ProjectList(MainFrame.ProgramList);
                }
                MainFrame frame = new MainFrame();
                frame.Show();
                Application.DoEvents();
                return frame;
            }
        }

        [Fact]
        public void FirstRunInDemo_RestoresTheDemoProject()
        {
            MainFrame frame = Open(true);
            try
            {
                Assert.True(MainFrame.IsDemo);
                Assert.NotNull(MainFrame.ProjectList.ProjectFromName("FL-Manager Beispiel"));
            }
            finally
            {
                frame.Close();
            }
        }

        [Fact]
        public void ViewMenu_SelectsTheProgramAndTheProjectPage()
        {
            MainFrame frame = Open();
            try
            {
                ViewManager views = frame.ViewManager;
                Assert.IsType<AlvaNo.Projects.ViewPage>(views.SelectedPage);
                Assert.True(views.SelectPage(typeof(AlvaNo.Programmes.ViewPage)));
                Application.DoEvents();
                Assert.IsType<AlvaNo.Programmes.ViewPage>(views.SelectedPage);
                Assert.True(views.SelectPage(typeof(AlvaNo.Projects.ViewPage)));
                Application.DoEvents();
                Assert.IsType<AlvaNo.Projects.ViewPage>(views.SelectedPage);
            }
            finally
            {
                frame.Close();
            }
        }

        internal static C1.Win.C1Command.C1Command Command(MainFrame frame, string name)
        {
            return (C1.Win.C1Command.C1Command)typeof(MainFrame)
                .GetField(name, System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(frame);
        }

        [Fact]
        public void PageCommands_FollowTheSelectedPage_AndSaveAndExitCloses()
        {
            // with the demo project (without a project the document page opens the convert wizard, which waits for the user)
            MainFrame frame = Open(true);
            Assert.NotEqual(0, MainFrame.ProjectList.Count);
            bool closed = false;
            frame.FormClosed += delegate { closed = true; };
            try
            {
                // the view menu's page commands; File > Save where the page saves (the document)
                Command(frame, "_cmdDocumentPage").PerformClick();
                Application.DoEvents();
                Assert.IsType<AlvaNo.Document.ViewPage>(frame.ViewManager.SelectedPage);
                Assert.True(Command(frame, "_cmdFileSave").Enabled);
                Command(frame, "_cmdProgramPage").PerformClick();
                Application.DoEvents();
                Assert.IsType<AlvaNo.Programmes.ViewPage>(frame.ViewManager.SelectedPage);
                Command(frame, "_cmdProjectPage").PerformClick();
                Application.DoEvents();
                Assert.IsType<AlvaNo.Projects.ViewPage>(frame.ViewManager.SelectedPage);

                Command(frame, "_cmdSaveAndExit").PerformClick();
                Application.DoEvents();
                Assert.True(closed);
                Assert.True(File.Exists(FileNames.SettingsFile));
            }
            finally
            {
                if (!closed)
                    frame.Close();
            }
        }

        [Fact]
        public void Closing_KeepsWindowDockingAndColumnsForTheNextStart()
        {
            MainFrame frame = Open();
            frame.Bounds = new Rectangle(40, 50, 760, 520);
            frame.Close();
            Application.DoEvents();
            string state = File.ReadAllText(Path.Combine(Machine.UserPath, FileNames.StateFileName));
            Assert.Contains("<DockState>", state);      // the project page's docking
            Assert.Contains("<ColumnHeader>", state);   // and its grid columns

            MainFrame again = Open();
            try
            {
                Assert.Equal(new Size(760, 520), again.Size);
            }
            finally
            {
                again.Close();
            }
        }
    }
}
