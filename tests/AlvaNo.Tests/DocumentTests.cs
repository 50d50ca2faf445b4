using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Forms;
using AlvaNo.Document;
using Xunit;

namespace AlvaNo.Tests
{
    /// <summary>
    /// The document page with the demo project: a position and its page, chapters and an RTF note,
    /// the index's page numbers, moves, the PDF/RTF export (behind the licence check) and the header wizard.
    /// </summary>
    public class DocumentTests
    {
        private const int ColSheet = AlvaNo.Document.Sections.Manager.COL_SHEET;

        private static Controller OpenDemoDocument(out MainFrame frame)
        {
            Machine.Ready();
            // the demo message; the restore's question (the demo folder may be there)
            using (Machine.Answer(30, "OK", "Ja", "Yes"))
            {
                // each test starts from a new document of the demo project (the file of an earlier test goes), the project
                // list as its file has it (a test before may have restored the demo project into a list of its own)
                // and the demo project back from its backup, as the first start restores it, if a test before removed it
                MainFrame.ProjectList.Refresh(false);
                Zennelia.DB.Project demo = MainFrame.ProjectList.ProjectFromName("FL-Manager Beispiel");
                if (demo == null)
                {
                    Assert.True(AlvaNo.Common.Configuration.CreateDemoProject());
                    demo = MainFrame.ProjectList.ProjectFromName("FL-Manager Beispiel");
                }
                File.Delete(Path.Combine(demo.FilePath, Project.FileName));
                frame = new MainFrame();
                frame.Show();
                Application.DoEvents();
                Assert.True(frame.ViewManager.SelectPage(typeof(AlvaNo.Document.ViewPage)));
                Controller controller = ((AlvaNo.Document.ViewPage)frame.ViewManager.SelectedPage).DocumentController;
                Assert.True(controller.OpenProject(MainFrame.ProjectList.ProjectFromName("FL-Manager Beispiel")));
                WaitForIdle(frame, controller);
                return controller;
            }
        }

        /// <summary>
        /// waits until the document's task thread has been idle for a while (it renders the sections and numbers the
        /// pages; closing waits for it, which may wait for the window)
        /// </summary>
        private static void WaitForIdle(MainFrame frame, Controller controller)
        {
            object tasks = controller.Project.TaskManager;
            object status = Field(frame, "_statusMessage");
            int quiet = 0;
            WaitFor(delegate
            {
                bool idle = ((ArrayList)Field(tasks, "_pendingCommands")).Count == 0 && !(bool)Field(tasks, "_reflow")
                    && (string)status.GetType().GetProperty("Text").GetValue(status, null) == "";
                quiet = idle ? quiet + 1 : 0;
                return quiet > 25;
            });
        }

        /// <summary>runs the test on a new document of the demo project in a main window that closes once idle</summary>
        private static void WithDemoDocument(Action<MainFrame, Controller> test)
        {
            MainFrame frame;
            Controller controller = OpenDemoDocument(out frame);
            try
            {
                test(frame, controller);
            }
            finally
            {
                WaitForIdle(frame, controller);
                frame.Close();
            }
        }

        private static void WaitFor(Func<bool> done)
        {
            for (DateTime end = DateTime.Now.AddSeconds(20); !done() && DateTime.Now < end; Thread.Sleep(20))
                Application.DoEvents();
            Assert.True(done());
        }

        /// <summary>runs the action once on the first form of type T (with the title, if one is given) that opens within 20 seconds</summary>
        private static void OnDialog<T>(Action<T> action, string title = null) where T : Form
        {
            Thread thread = new Thread(delegate ()
            {
                for (int i = 0; i < 200; i++, Thread.Sleep(100))
                    foreach (Form form in new ArrayList(Application.OpenForms))
                        if (form is T && form.Visible && (title == null || form.Text == title))
                        {
                            form.BeginInvoke((MethodInvoker)delegate { action((T)form); });
                            return;
                        }
            });
            thread.IsBackground = true;
            thread.Start();
        }

        /// <summary>presses the button with the text somewhere in the control (the file dialog's "Save")</summary>
        private static bool Press(Control control, string text)
        {
            foreach (Control child in control.Controls)
                if (child is Button && child.Text.Replace("&", "") == text)
                {
                    ((Button)child).PerformClick();
                    return true;
                }
                else if (Press(child, text))
                    return true;
            return false;
        }

        private static object Field(object owner, string name)
        {
            return owner.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);
        }

        /// <summary>the demo project's position with the output the FL program writes beside the project, taken into the document</summary>
        private static Zennelia.DB.Position DemoPositionInTheDocument(Controller controller)
        {
            Zennelia.DB.Position position = null;
            foreach (Zennelia.DB.Position dbPosition in controller.Project.DBProject.Positions.Values)
                position = dbPosition;
            File.WriteAllText(Path.Combine(controller.Project.DBProject.FilePath, position.FileIdent + ".XML"),
                "<position><info><program>Holzbalken 9.1</program><name>" + position.Name + "</name></info>"
                + "<session Id=\"1\"><content Id=\"1\" Name=\"Eingabe\"><line>Spannweite 4,50 m</line></content></session></position>");
            Assert.True(controller.CreatePosition(position, false));
            return position;
        }

        private static string RowText(Controller controller, AlvaNo.Document.Sections.Section section, int col)
        {
            C1.Win.C1FlexGrid.C1FlexGrid tree = controller.Project.SectionManager.TreeControl;
            object text = tree[controller.Project.SectionManager.RowFromSection(section), col];
            return text == null ? null : text.ToString();
        }

        /// <summary>a new chapter through its dialog (an empty name is refused, the dialog stays), an RTF note written in the editor into it</summary>
        private static AlvaNo.Document.Sections.Section ChapterWithNote(Controller controller, AlvaNo.Document.ViewPage page)
        {
            bool refused = false;
            OnDialog<AlvaNo.Document.Dialog.ChapterEdit>(delegate (AlvaNo.Document.Dialog.ChapterEdit dialog)
            {
                dialog.ChapterName = "";
                ((Button)Field(dialog, "_buttonOK")).PerformClick();
                refused = dialog.Visible;
                dialog.ChapterName = "Statik";
                ((Button)Field(dialog, "_buttonOK")).PerformClick();
            });
            controller.CmdNewChapter();
            Assert.True(refused);
            int chapterRow = controller.Project.SectionManager.TreeControl.Row;
            Assert.Equal("Statik", controller.Project.SectionManager.TreeControl[chapterRow, 0]);

            OnDialog<Zennelia.Controls.RTFEditor>(delegate (Zennelia.Controls.RTFEditor editor)
            {
                ((RichTextBox)Field(editor, "_richTextBox")).Text = "Nutzungsklasse 1";
                ((C1.Win.C1Command.C1Command)Field(editor, "_cmdSaveAndExit")).PerformClick();
            });
            page.NavigateCtrl.Tree.Row = chapterRow;
            ArrayList before = new ArrayList(controller.Project.Sections.Values);
            page.SelectedProcessor.Create(AlvaNo.Document.Processor.EnumCreate.RtfNew, false);
            foreach (AlvaNo.Document.Sections.Section section in controller.Project.Sections.Values)
                if (!before.Contains(section))
                    return section;
            return null;
        }

        [Fact]
        public void PositionSavedByTheProgram_AppearsWithItsPage_AndTheIndexNumbersItAfterItself()
        {
            // the FL program stand-in as the projects tests install it (before the window: it clears the events)
            Zennelia.Common.ProgramList programs = (Zennelia.Common.ProgramList)typeof(ProjectsTests)
                .GetMethod("Programs", BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, null);
            WithDemoDocument(delegate (MainFrame frame, Controller controller)
            {
                // "Neue Position": the FL program saves a new position, the page waiting for it takes it in on the engine's message
                Zennelia.DB.Project demo = controller.Project.DBProject;
                ArrayList known = new ArrayList(demo.Positions.Values);
                controller.WaitForPosition = true;
                Assert.True(programs[101].Execute(demo.DataPath, demo.Name, null, true, true));
                WaitFor(delegate { return !controller.WaitForPosition; });
                Zennelia.DB.Position dbPosition = null;
                foreach (Zennelia.DB.Position made in demo.Positions.Values)
                    if (!known.Contains(made))
                        dbPosition = made;
                AlvaNo.Document.Sections.Section position = controller.Project[dbPosition.FileIdent];
                Assert.NotNull(position);
                WaitFor(delegate { return position.PageCount == 1 && RowText(controller, position, ColSheet) == "2"; });
                Assert.Equal("1", RowText(controller, controller.Project.Index, ColSheet));

                // choosing its row shows its page in the preview
                AlvaNo.Document.ViewPage page = (AlvaNo.Document.ViewPage)frame.ViewManager.SelectedPage;
                page.NavigateCtrl.Tree.Row = controller.Project.SectionManager.RowFromSection(position);
                WaitFor(delegate { return page.PrintPreview.Pages.Count == 1; });

                controller.SaveProject();
                string saved = File.ReadAllText(Path.Combine(controller.Project.DBProject.FilePath, Project.FileName));
                Assert.Contains("ID=\"" + dbPosition.FileIdent + "\"", saved);
            });
        }
    
        [Fact]
        public void Position_OfAProgramWithAMixedCaseShortName_IsKeptOnReopen_WithItsOutput()
        {
            WithDemoDocument(delegate (MainFrame frame, Controller controller)
            {
                Zennelia.Common.FLProgram program = MainFrame.ProgramList[101];
                string shortName = program.Name;
                try
                {
                    // the section's ID is read back upper-cased; the catalogue spells the program "Balken"
                    program.Name = "Balken";
                    Zennelia.DB.Position dbPosition = DemoPositionInTheDocument(controller);
                    controller.SaveProject();
                    controller.CloseProject();
                    Assert.True(controller.OpenProject(MainFrame.ProjectList.ProjectFromName("FL-Manager Beispiel")));
                    AlvaNo.Document.Sections.Position position = (AlvaNo.Document.Sections.Position)controller.Project[dbPosition.FileIdent];
                    Assert.NotNull(position);
                    Assert.True(File.Exists(position.XmlFileName));

                    // the document file cannot be written (a folder in its place): the save after the pages are
                    // numbered anew names it in the status line
                    WaitForIdle(frame, controller);
                    string document = Path.Combine(controller.Project.DBProject.FilePath, Project.FileName);
                    File.Delete(document);
                    Directory.CreateDirectory(document);
                    object status = Field(frame, "_statusMessage");
                    try
                    {
                        controller.Project.SetModified();
                        controller.Project.TaskManager.ReflowPages();
                        WaitFor(delegate { return ((string)status.GetType().GetProperty("Text").GetValue(status, null)).Contains(Project.FileName); });
                    }
                    finally
                    {
                        Directory.Delete(document);
                        frame.ShowTaskStatus("", false);
                    }

                    // a document file cut short, without a backup: the project is opened with the error messages
                    controller.CloseProject();
                    string file = Path.Combine(MainFrame.ProjectList.ProjectFromName("FL-Manager Beispiel").FilePath, Project.FileName);
                    File.WriteAllText(file, "<Document");
                    File.Delete(file + ".bak");
                    using (Machine.Answer(10, "OK"))
                        Assert.True(controller.OpenProject(MainFrame.ProjectList.ProjectFromName("FL-Manager Beispiel")));
                }
                finally
                {
                    program.Name = shortName;
                }
            });
        }

        /// <summary>the section's first page as PNG bytes</summary>
        private static byte[] PageBytes(AlvaNo.Document.Sections.Section section)
        {
            using (MemoryStream stream = new MemoryStream())
            {
                ((Image)section.PrintDocument.Pages[0]).Save(stream, ImageFormat.Png);
                return stream.ToArray();
            }
        }

        /// <summary>the pixels of the section's first page that are of the one colour (channel 0 blue, 2 red) alone</summary>
        private static int Ink(AlvaNo.Document.Sections.Section section, int channel)
        {
            Bitmap page = new Bitmap((Image)section.PrintDocument.Pages[0]);
            BitmapData data = page.LockBits(new Rectangle(Point.Empty, page.Size), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb);
            byte[] bytes = new byte[data.Stride * data.Height];
            Marshal.Copy(data.Scan0, bytes, 0, bytes.Length);
            page.UnlockBits(data);
            int count = 0;
            for (int i = 0; i < bytes.Length; i += 4)
                if (bytes[i + channel] > 150 && bytes[i + 1] < 100 && bytes[i + 2 - channel] < 100)
                    count++;
            return count;
        }

        [Fact]
        public void FrozenDocument_AsksForTheRevisionLevel_WhenAPositionIsWrittenAnew_AndTheIndexShowsIt()
        {
            WithDemoDocument(delegate (MainFrame frame, Controller controller)
            {
                Zennelia.DB.Position dbPosition = DemoPositionInTheDocument(controller);
                AlvaNo.Document.Sections.Section position = controller.Project[dbPosition.FileIdent];
                OnDialog<AlvaNo.Document.Dialog.ProjectFreeze>(delegate (AlvaNo.Document.Dialog.ProjectFreeze dialog)
                {
                    dialog.Freeze = true;
                    ((Button)Field(dialog, "_buttonOK")).PerformClick();
                });
                controller.CmdFreeze();
                Assert.True(controller.Project.Freeze);
                // the position's row chosen, then the index's: its page drawn with the position's line
                C1.Win.C1FlexGrid.C1FlexGrid tree = ((AlvaNo.Document.ViewPage)frame.ViewManager.SelectedPage).NavigateCtrl.Tree;
                tree.Row = controller.Project.SectionManager.RowFromSection(position);
                tree.Row = controller.Project.SectionManager.RowFromSection(controller.Project.Index);
                WaitForIdle(frame, controller);
                byte[] index = PageBytes(controller.Project.Index);
                OnDialog<AlvaNo.Document.Dialog.RevisionLevel>(delegate (AlvaNo.Document.Dialog.RevisionLevel dialog)
                {
                    dialog.Revision = "b";
                    ((Button)Field(dialog, "_buttonOK")).PerformClick();
                });
                // the FL program has written the position's output anew
                Zennelia.DB.Notify.EventPosition(dbPosition, Zennelia.DB.Action.PositionWriteXML);
                WaitFor(delegate { return position.Revision == "b"; });
                Assert.Equal("b", controller.Project.Revision);
                // the index is drawn anew with the "b" beside the position's page
                WaitForIdle(frame, controller);
                Assert.NotEqual(index, PageBytes(controller.Project.Index));

                // the document file keeps the letter: reopened, the project is at "b" still
                controller.CloseProject();
                Assert.True(controller.OpenProject(MainFrame.ProjectList.ProjectFromName("FL-Manager Beispiel")));
                Assert.Equal("b", controller.Project.Revision);
            });
        }

        [Fact]
        public void SectionCommands_AreOfferedWhileTheSectionIsNotLocked()
        {
            WithDemoDocument(delegate (MainFrame frame, Controller controller)
            {
                Zennelia.DB.Position dbPosition = DemoPositionInTheDocument(controller);
                AlvaNo.Document.Sections.Section position = controller.Project[dbPosition.FileIdent];
                AlvaNo.Document.Processor.Base processor = (AlvaNo.Document.Processor.Base)controller.Project.SectionManager
                    .TreeControl.Rows[controller.Project.SectionManager.RowFromSection(position)].UserData;
                C1.Win.C1Command.C1Command command = new C1.Win.C1Command.C1Command();
                Assert.True(processor.CanCommand(command, AlvaNo.Document.Processor.EnumCommand.Rename));
                position.Locked = true;
                Assert.False(processor.CanCommand(command, AlvaNo.Document.Processor.EnumCommand.Rename));
                Assert.True(processor.CanCommand(command, AlvaNo.Document.Processor.EnumCommand.Lock));

                // the index is neither removed nor renamed, so it offers neither
                processor = (AlvaNo.Document.Processor.Base)controller.Project.SectionManager.TreeControl
                    .Rows[controller.Project.SectionManager.RowFromSection(controller.Project.Index)].UserData;
                Assert.False(processor.CanCommand(command, AlvaNo.Document.Processor.EnumCommand.Delete));
                Assert.False(processor.CanCommand(command, AlvaNo.Document.Processor.EnumCommand.Rename));
                Assert.True(processor.CanCommand(command, AlvaNo.Document.Processor.EnumCommand.InsertFile));
            });
        }

        [Fact]
        public void RtfFileInserted_DrawsEachRunOfALineInItsOwnFontAndColour()
        {
            WithDemoDocument(delegate (MainFrame frame, Controller controller)
            {
                // "RTF-Datei einfügen..." on the index row: a bold red word and a plain blue one in one line
                string rtf = Path.Combine(Machine.TmpPath, "Fett.rtf");
                File.WriteAllText(rtf, @"{\rtf1\ansi{\fonttbl{\f0 Arial;}}{\colortbl;\red255\green0\blue0;\red0\green0\blue255;}"
                    + @"\f0\fs28 {\b\cf1 WWWWWWWW} {\cf2 WWWWWWWW}\par}");
                AlvaNo.Document.ViewPage page = (AlvaNo.Document.ViewPage)frame.ViewManager.SelectedPage;
                page.NavigateCtrl.Tree.Row = controller.Project.SectionManager.RowFromSection(controller.Project.Index);
                ArrayList before = new ArrayList(controller.Project.Sections.Values);
                OnDialog<Form>(delegate (Form dialog)
                {
                    foreach (Control control in dialog.Controls)
                        if (control is ComboBox && control.Text == "")   // the file name
                            control.Text = rtf;
                    Press(dialog, "Open");
                }, "Open");
                page.SelectedProcessor.Create(AlvaNo.Document.Processor.EnumCreate.RtfFile, false);
                AlvaNo.Document.Sections.Section inserted = null;
                foreach (AlvaNo.Document.Sections.Section section in controller.Project.Sections.Values)
                    if (!before.Contains(section))
                        inserted = section;
                WaitFor(delegate { return inserted.PrintDocument != null; });
                int bold = Ink(inserted, 2), plain = Ink(inserted, 0);
                Assert.True(plain > 0 && bold > plain * 1.2, "red (bold) " + bold + ", blue (plain) " + plain);
            });
        }

        [Fact]
        public void NewChapter_RefusesAnEmptyName_AndTheRtfNoteWrittenIntoItGetsAPage()
        {
            WithDemoDocument(delegate (MainFrame frame, Controller controller)
            {
                AlvaNo.Document.Sections.Section note = ChapterWithNote(controller, (AlvaNo.Document.ViewPage)frame.ViewManager.SelectedPage);
                Assert.NotNull(note);
                WaitFor(delegate { return note.PageCount == 1; });
                using (RichTextBox text = new RichTextBox())
                {
                    text.Rtf = File.ReadAllText(((AlvaNo.Document.Sections.Content.RTF)note.Contents.Default).PathAndFile());
                    Assert.Equal("Nutzungsklasse 1", text.Text.Trim());
                }

                // its properties with "Sichtbar" unticked: the section is hidden
                AlvaNo.Document.Sections.Manager manager = controller.Project.SectionManager;
                OnDialog<AlvaNo.Document.Dialog.FolderProperty>(delegate (AlvaNo.Document.Dialog.FolderProperty dialog)
                {
                    ((CheckBox)Field(dialog, "_checkVisible")).Checked = false;
                    ((Button)Field(dialog, "_buttonOK")).PerformClick();
                });
                ((AlvaNo.Document.Processor.Base)manager.TreeControl.Rows[manager.RowFromSection(note)].UserData).Property();
                Assert.False(note.Visible);
            });
        }

        [Fact]
        public void MovedSection_TakesTheOtherPlace_AndThePagesAreNumberedAnew()
        {
            WithDemoDocument(delegate (MainFrame frame, Controller controller)
            {
                Zennelia.DB.Position dbPosition = DemoPositionInTheDocument(controller);
                AlvaNo.Document.Sections.Section position = controller.Project[dbPosition.FileIdent];
                AlvaNo.Document.Sections.Section note = ChapterWithNote(controller, (AlvaNo.Document.ViewPage)frame.ViewManager.SelectedPage);
                WaitFor(delegate { return RowText(controller, position, ColSheet) == "2" && RowText(controller, note, ColSheet) == "3"; });

                AlvaNo.Document.Sections.Manager manager = controller.Project.SectionManager;
                controller.CmdMoveSection(manager.RowFromSection(note), manager.RowFromSection(position));
                Assert.True(manager.RowFromSection(note) < manager.RowFromSection(position));
                WaitFor(delegate { return RowText(controller, note, ColSheet) == "2" && RowText(controller, position, ColSheet) == "3"; });
            });
        }

        [Fact]
        public void PdfExport_IsRefusedInDemo_AndBehindTheLicenceCheckWritesEveryPage()
        {
            string pdf = Path.Combine(Machine.DataPath, "FL-Manager Beispiel.pdf");
            FieldInfo demo = typeof(AlvaNo.Common.Configuration).GetField("_isDemo", BindingFlags.NonPublic | BindingFlags.Instance);
            WithDemoDocument(delegate (MainFrame frame, Controller controller)
            {
                try
                {
                    DemoPositionInTheDocument(controller);
                    using (Machine.Answer(10, "OK"))   // the demo message
                        controller.CmdCreatePDF();
                    Assert.False(File.Exists(pdf));

                    demo.SetValue(MainFrame._config, false);
                    WaitForIdle(frame, controller);   // the position's page and the index rendered
                    OnDialog<Form>(delegate (Form dialog) { Press(dialog, "Save"); }, "Ausgabe als PDF-Datei speichern");
                    controller.CmdCreatePDF();
                    Assert.True(File.Exists(pdf));
                    Assert.Equal(2, Regex.Matches(File.ReadAllText(pdf), @"/Type\s*/Page\b").Count);
                }
                finally
                {
                    demo.SetValue(MainFrame._config, true);
                }
            });
        }
    
        [Fact]
        public void SavedHeader_IsKeptUnderItsName_AndItsMacrosAreFilledInOnThePage()
        {
            WithDemoDocument(delegate (MainFrame frame, Controller controller)
            {
                OnDialog<AlvaNo.Document.Dialog.HeaderSave>(delegate (AlvaNo.Document.Dialog.HeaderSave dialog)
                {
                    dialog.HeaderName = "Kopf Nord";
                    Press(dialog, "Speichern");
                });
                controller.CmdSaveHeader();
                Assert.NotNull(frame.ViewManager.HeaderCollection["Kopf Nord"]);
                Assert.Contains("Kopf Nord", File.ReadAllText(FileNames.HeaderFile));

                // a section given that header keeps it when the project is saved and opened again
                controller.Project.Index.Header = frame.ViewManager.HeaderCollection["Kopf Nord"];
                controller.Project.SetModified();
                controller.CloseProject();
                Assert.True(controller.OpenProject(MainFrame.ProjectList.ProjectFromName("FL-Manager Beispiel")));
                Assert.Equal("Kopf Nord", controller.Project.Index.Header.Name);

                // "<PR>" on a page of the project: the project's name in the macro's mask
                AlvaNo.Document.Page.Header header = (AlvaNo.Document.Page.Header)controller.Project.HeaderStandard.Clone();
                AlvaNo.Document.Page.HeaderEntity.TextItem item = header.AddText(new System.Drawing.Rectangle(0, 0, 60, 6));
                item.Text = "<PR>";
                AlvaNo.Document.Sections.Render.Base builder = new AlvaNo.Document.Sections.Render.Base(header, controller.Project.Layout.PageSettings);
                header.DocumentBuilder = builder;
                builder.ProjectName = "FL-Manager Beispiel";
                Assert.Equal("Projekt: FL-Manager Beispiel", typeof(AlvaNo.Document.Page.HeaderEntity.TextItem)
                    .GetMethod("Format", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(item, new object[] { item.Text }));
            });
        }

    }
}
