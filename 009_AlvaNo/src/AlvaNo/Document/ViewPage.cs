/*
 * Builds the document page and routes its commands to the document Controller. The project tree (a
 * C1FlexGrid) sits on the left inside a NavigateControl, a splitter and the print preview fill the
 * rest, and the project combo sits on top. Commands are registered in one C1CommandHolder and
 * linked into the toolbar and menus. Row commands are kept by EnumCommand in a SortedList that is
 * shared with the controller; they run on the processor stored in the selected row's UserData, and
 * then OnTreeSelect refreshes the enabled commands and the preview. Dragging one row onto another
 * with the mouse moves a section or content through the controller.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;

using C1.Win.C1Command;
using C1.Win.C1FlexGrid;
using C1.Win.C1PrintPreview;
using Zennelia.Printing;
using AlvaNo.Document.Processor;

namespace AlvaNo.Document
{
	/// <summary>
	/// Das Dokumentblatt: links der Baum des Projektdokuments (Kapitel, Positionen, Blätter)
	/// mit den Seitennummern, rechts die Seitenvorschau des gewählten Abschnitts; oben die
	/// Projektauswahl. Die Befehle der Seite rufen den Document.Controller.
	/// </summary>
	public class ViewPage : AlvaNo.Common.ViewPage
	{
		/// <summary>
		/// Navigation im Dokument: der Projektbaum und die Seitennummern seiner Abschnitte
		/// </summary>
		public class NavigateControl : Panel
		{
			private ViewPage _page;
			private C1FlexGrid _tree;

			/// <summary>
			/// The grid is the same instance as the page's _treeProject; filling the panel makes
			/// the tree take the whole navigation strip.
			/// </summary>
			public NavigateControl(ViewPage page, C1FlexGrid tree)
			{
				_page = page;
				_tree = tree;
				_tree.Dock = DockStyle.Fill;
				this.Controls.Add(_tree);
			}

			public C1FlexGrid Tree
			{
				get { return _tree; }
			}

			/// <summary>
			/// schreibt die erste Seite jedes sichtbaren Abschnitts in die Seitenspalte
			/// und liefert die erste Seite nach dem Dokument
			/// </summary>
			public int FormatPageNumbers()
			{
				// Without a controller or an open project nothing is numbered and 1 comes back.
				// For visible sections of 2, 0 and 3 pages, the first gets PageStart 1 and shows
				// "1", the second gets PageStart 3 and an empty cell, the third gets PageStart 3
				// and shows "3", and 6 is returned.
				Project project = _page.DocumentController != null ? _page.DocumentController.Project : null;
				int next = 1;
				if (project == null)
					return next;
				// Row 0 is the fixed header row set up in InitializeComponent, so numbering starts
				// at row 1.
				for (int row = 1; row < _tree.Rows.Count; row++)
				{
					// Rows that do not hold a section processor, such as content rows, are skipped
					// and their page cell is left as it is.
					Processor.Base processor = _tree.Rows[row].UserData as Processor.Base;
					if (processor == null || !processor.IsSection())
						continue;
					Sections.Section section = (Sections.Section)processor.Data;
					// A hidden section loses its page number and does not advance the count; its
					// PageStart keeps whatever value it had before.
					if (!section.Visible)
					{
						_tree[row, Sections.Manager.COL_SHEET] = null;
						continue;
					}
					// PageStart is set even for a section with no pages, so such a section shares
					// its start with the next one.
					section.PageStart = next;
					_tree[row, Sections.Manager.COL_SHEET] = section.PageCount > 0 ? next.ToString() : null;
					next += section.PageCount;
				}
				return next;
			}
		}

		internal C1FlexGrid _treeProject;
		internal C1PrintPreview _printPreview;
		internal ComboBox _comboProjects;
		private NavigateControl _navigate;
		private Panel _panelTop;
		private Label _labelProject;
		private Label _labelFreeze;
		private Label _labelArrow;
		private Splitter _splitter;
		/// <summary>
		/// Raised while the combo's own handler opens a project, so that selection events raised
		/// during that call do not open a project again.
		/// </summary>
		private bool _fillingCombo;

		private C1CommandHolder _commandHolder;
		private C1CommandDock _commandDock;
		private C1ToolBar _toolBar;
		private C1ContextMenu _menuFile;
		private C1ContextMenu _menuEdit;
		private C1ContextMenu _menuRecent;
		private C1Command _cmdOpen;
		private C1Command _cmdSave;
		private C1Command _cmdNewChapter;
		private C1Command _cmdNewPosition;
		private C1Command _cmdRefresh;
		private C1Command _cmdFreeze;
		private C1Command _cmdLayout;
		private C1Command _cmdSaveLayout;
		private C1Command _cmdSaveHeader;
		private C1Command _cmdPrint;
		private C1Command _cmdPDF;
		private C1Command _cmdPrintAll;
		private C1Command _cmdTitleSheet;
		private C1Command _cmdIndexSheet;
		private C1Command _cmdNotesSheet;
		private C1Command _cmdSectionRTF;
		private C1Command _cmdSectionHtml;
		private C1Command _cmdSectionPDF;
		private C1ContextMenu _menuTree;
		/// <summary>
		/// Keyed by EnumCommand, so the values come out in enum order. The same list is handed to
		/// the controller as its Commands.
		/// </summary>
		private SortedList _processorCommands;
		/// <summary>
		/// Row where a left-button press started on a data row; -1 when no drag is pending.
		/// </summary>
		private int _dragRow = -1;

		/// <summary>
		/// InitializeComponent must run first so that _processorCommands exists. The next line
		/// reads DocumentController, which is this.Controller cast, so it relies on the Controller
		/// constructor attaching itself to this page.
		/// </summary>
		public ViewPage()
		{
			InitializeComponent();
			new Controller(this);
			DocumentController.Commands = _processorCommands;
		}

		/// <summary>
		/// Every command goes into the one holder; the toolbar and menus only hold C1CommandLinks
		/// to these instances, so enabling a command affects every place it appears.
		/// </summary>
		private C1Command NewCommand(string name, string text, ClickEventHandler click)
		{
			C1Command command = new C1Command();
			command.Name = name;
			command.Text = text;
			command.Click += click;
			_commandHolder.Commands.Add(command);
			return command;
		}

		/// <summary>
		/// ein Befehl, den der Prozessor der gewählten Baumzeile ausführt und freigibt (CanCommand)
		/// </summary>
		private C1Command NewProcessorCommand(EnumCommand key, string text)
		{
			// The name is built from the enum value, for example "_cmdEdit". The delegate captures
			// the parameter, so each command dispatches its own key.
			C1Command command = NewCommand("_cmd" + key, text, delegate { DoProcessorCommand(key); });
			// Assigning through the indexer replaces any earlier command with the same key instead
			// of throwing.
			_processorCommands[key] = command;
			return command;
		}

		private static C1CommandLink[] Links(params C1Command[] commands)
		{
			C1CommandLink[] links = new C1CommandLink[commands.Length];
			for (int i = 0; i < commands.Length; i++)
				links[i] = new C1CommandLink(commands[i]);
			return links;
		}

		/// <summary>
		/// Controls are added fill-first, because WinForms docks the last added control first. That
		/// order gives the top panel, then the navigation strip on the left, then the splitter, and
		/// the preview takes what remains. The edit menu receives the processor commands in
		/// EnumCommand order, and the command dock stays hidden because it is handed to the base
		/// page as DockBar.
		/// </summary>
		private void InitializeComponent()
		{
			_commandHolder = new C1CommandHolder();
			_commandHolder.Owner = this;

			_cmdOpen = NewCommand("_cmdOpen", "Projekt öffnen...", delegate { DocumentController.CmdOpenProject(); });
			_cmdSave = NewCommand("_cmdSave", "Dokument speichern", delegate { DocumentController.SaveProject(); });
			_cmdNewChapter = NewCommand("_cmdNewChapter", "Neues Kapitel...", delegate { DocumentController.CmdNewChapter(); });
			_cmdNewPosition = NewCommand("_cmdNewPosition", "Neue Position...", delegate { DocumentController.CmdNewPosition(true); });
			_cmdRefresh = NewCommand("_cmdRefresh", "Aktualisieren", delegate { DocumentController.CmdRefresh(); });
			_cmdFreeze = NewCommand("_cmdFreeze", "Einfrieren...", delegate { DocumentController.CmdFreeze(); });
			_cmdLayout = NewCommand("_cmdLayout", "Seite einrichten...", delegate { DocumentController.CmdLayoutSettings(); });
			_cmdSaveLayout = NewCommand("_cmdSaveLayout", "Layout speichern...", delegate { DocumentController.CmdSaveLayout(); });
			_cmdSaveHeader = NewCommand("_cmdSaveHeader", "Kopfzeile speichern...", delegate { DocumentController.CmdSaveHeader(); });
			// printing is blocked in demo mode, like the controller's other print commands
			_cmdPrint = NewCommand("_cmdPrint", "Drucken...", delegate
			{
				if (MainFrame.IsDemo)
					MainFrame.ShowDemoMessage();
				else
					DocumentController.CmdPrintSections();
			});
			_cmdPDF = NewCommand("_cmdPDF", "PDF erstellen...", delegate { DocumentController.CmdCreatePDF(); });
			_cmdPrintAll = NewCommand("_cmdPrintAll", "Alles drucken...", delegate { DocumentController.CmdPrintAll(); });
			_cmdTitleSheet = NewCommand("_cmdTitleSheet", "Titelblatt einfügen", delegate { DocumentController.CmdInsertSheet(EnumSheet.TitleSheet); });
			_cmdIndexSheet = NewCommand("_cmdIndexSheet", "Inhaltsverzeichnis einfügen", delegate { DocumentController.CmdInsertSheet(EnumSheet.IndexSheet); });
			_cmdNotesSheet = NewCommand("_cmdNotesSheet", "Notizen einfügen", delegate { DocumentController.CmdInsertSheet(EnumSheet.NotesSheet); });
			_cmdSectionRTF = NewCommand("_cmdSectionRTF", "Abschnitt als RTF...", delegate { DocumentController.CmdCreateRTF(SelectedSection, -1); });
			_cmdSectionHtml = NewCommand("_cmdSectionHtml", "Abschnitt als HTML...", delegate { DocumentController.CmdCreateHtml(SelectedSection, -1); });
			_cmdSectionPDF = NewCommand("_cmdSectionPDF", "Abschnitt als PDF...", delegate { DocumentController.CmdCreatePDF(SelectedSection, -1); });
			_cmdSave.Shortcut = Shortcut.CtrlS;

			_processorCommands = new SortedList();
			_menuTree = new C1ContextMenu();
			_menuTree.CommandLinks.AddRange(Links(
				NewProcessorCommand(EnumCommand.Edit, "Bearbeiten"),
				NewProcessorCommand(EnumCommand.InsertNew, "Neuer Text (RTF)..."),
				NewProcessorCommand(EnumCommand.InsertFile, "RTF-Datei einfügen..."),
				NewProcessorCommand(EnumCommand.InsertVacant, "Leerseiten einfügen..."),
				NewProcessorCommand(EnumCommand.Rename, "Umbenennen..."),
				NewProcessorCommand(EnumCommand.Delete, "Entfernen"),
				NewProcessorCommand(EnumCommand.Lock, "Sperren"),
				NewProcessorCommand(EnumCommand.Visible, "Sichtbar"),
				NewProcessorCommand(EnumCommand.Print, "Abschnitt drucken..."),
				NewProcessorCommand(EnumCommand.Property, "Eigenschaften...")));

			_menuRecent = new C1ContextMenu();
			_menuRecent.Text = "Zuletzt geöffnet";

			_menuFile = new C1ContextMenu();
			_menuFile.CommandLinks.AddRange(Links(_cmdOpen, _cmdSave, _menuRecent, _cmdPrint, _cmdPrintAll, _cmdPDF,
				_cmdSectionPDF, _cmdSectionRTF, _cmdSectionHtml));
			_menuEdit = new C1ContextMenu();
			_menuEdit.CommandLinks.AddRange(Links(_cmdNewChapter, _cmdNewPosition, _cmdTitleSheet, _cmdIndexSheet, _cmdNotesSheet,
				_cmdRefresh, _cmdFreeze, _cmdLayout, _cmdSaveLayout, _cmdSaveHeader));
			_menuEdit.CommandLinks.AddRange(Links((C1Command[])new ArrayList(_processorCommands.Values).ToArray(typeof(C1Command))));

			_toolBar = new C1ToolBar();
			_toolBar.CommandHolder = _commandHolder;
			_toolBar.CommandLinks.AddRange(Links(_cmdOpen, _cmdSave, _cmdNewChapter, _cmdNewPosition, _cmdRefresh, _cmdPrint, _cmdPDF));
			_commandDock = new C1CommandDock();
			_commandDock.Controls.Add(_toolBar);
			_commandDock.Visible = false;

			_labelProject = new Label();
			_labelProject.Text = "Projekt:";
			_labelProject.SetBounds(6, 7, 56, 18);
			_comboProjects = new ComboBox();
			_comboProjects.DropDownStyle = ComboBoxStyle.DropDownList;
			_comboProjects.Sorted = false;
			_comboProjects.SetBounds(64, 4, 260, 22);
			_comboProjects.SelectedIndexChanged += new EventHandler(_comboProjects_SelectedIndexChanged);
			_labelFreeze = new Label();
			_labelFreeze.Text = "eingefroren";
			_labelFreeze.ForeColor = Color.DarkRed;
			_labelFreeze.Visible = false;
			_labelFreeze.SetBounds(336, 7, 100, 18);
			_labelArrow = new Label();
			_labelArrow.SetBounds(440, 7, 300, 18);
			_panelTop = new Panel();
			_panelTop.Dock = DockStyle.Top;
			_panelTop.Height = 30;
			_panelTop.Controls.AddRange(new Control[] { _labelProject, _comboProjects, _labelFreeze, _labelArrow });

			_treeProject = new C1FlexGrid();
			_treeProject.BeginInit();
			_treeProject.Cols.Count = 3;
			_treeProject.Rows.Count = 1;
			_treeProject.Rows.Fixed = 1;
			_treeProject.Cols.Fixed = 0;
			_treeProject.Cols[0].Width = 220;
			_treeProject.Cols[Sections.Manager.COL_SHEET].Width = 50;
			_treeProject.Cols[Sections.Manager.COL_CHECK].Width = 24;
			_treeProject.Tree.Column = 0;
			_treeProject[0, 0] = "Projekt";
			_treeProject[0, Sections.Manager.COL_SHEET] = "Seite";
			_treeProject.Cols[0].AllowEditing = false;
			_treeProject.Cols[Sections.Manager.COL_SHEET].AllowEditing = false;
			_treeProject.EndInit();
			_treeProject.AfterRowColChange += delegate { OnTreeSelect(); };
			_treeProject.AfterEdit += delegate(object sender, RowColEventArgs e)
			{
				if (e.Col == Sections.Manager.COL_CHECK && DocumentController.Project != null)
					DocumentController.CmdChangeState(e.Row);
			};
			_treeProject.MouseDown += new MouseEventHandler(_treeProject_MouseDown);
			_treeProject.MouseUp += new MouseEventHandler(_treeProject_MouseUp);
			_commandHolder.SetC1ContextMenu(_treeProject, _menuTree);

			_navigate = new NavigateControl(this, _treeProject);
			_navigate.Dock = DockStyle.Left;
			_navigate.Width = 320;

			_splitter = new Splitter();
			_splitter.Dock = DockStyle.Left;

			_printPreview = new C1PrintPreview();
			_printPreview.Dock = DockStyle.Fill;

			this.Controls.Add(_printPreview);
			this.Controls.Add(_splitter);
			this.Controls.Add(_navigate);
			this.Controls.Add(_panelTop);

			this.DockBar = _commandDock;
			this.FileMenu = _menuFile;
			this.EditMenu = _menuEdit;
			this.FileOpen += delegate { DocumentController.CmdOpenProject(); };
			this.FileSave += delegate { DocumentController.SaveProject(); };
			this.Name = "ViewPage";
		}

		/// <summary>
		/// Null when the page's Controller is not a document Controller. Most handlers call it
		/// without a check.
		/// </summary>
		public Controller DocumentController
		{
			get { return this.Controller as Controller; }
		}

		public NavigateControl NavigateCtrl
		{
			get { return _navigate; }
		}

		public C1PrintPreview PrintPreview
		{
			get { return _printPreview; }
		}

		public override C1CommandHolder GetCommandHolder()
		{
			return _commandHolder;
		}

		/// <summary>
		/// zeigt die Seiten eines formatierten Abschnitts (null: keine)
		/// </summary>
		public void ShowDocumentPages(PageDocument document)
		{
			// The old pages are cleared first, so passing null leaves an empty preview instead of
			// the previous section's pages.
			_printPreview.Pages.Clear();
			if (document != null)
				_printPreview.Pages.AddRange(document.Pages);
		}

		/// <summary>
		/// blättert die Vorschau auf die Seite <paramref name="index"/> (ab 1)
		/// </summary>
		public void ShowPreviewPage(int index)
		{
			_printPreview.StartPage = index;
		}

		/// <summary>
		/// zeigt, welcher Abschnitt in der Vorschau steht
		/// </summary>
		public void ShowArrow(Sections.Section section)
		{
			_labelArrow.Text = section != null ? "\u25BA " + section.Name : "";
		}

		/// <summary>
		/// zeigt den eingefrorenen Zustand und sperrt die Befehle, die das Dokument ändern
		/// </summary>
		public void ShowFreeze(bool freeze)
		{
			// Only the commands that create chapters and positions are locked here; every other
			// command keeps its state.
			_labelFreeze.Visible = freeze;
			_cmdNewChapter.Enabled = !freeze;
			_cmdNewPosition.Enabled = !freeze;
		}

		/// <summary>
		/// trägt das geöffnete Projekt in die zuletzt geöffneten ein und baut deren Menü neu auf
		/// </summary>
		public void UpdateRecentProjects()
		{
			// The open project is added to the recent list before the menu is rebuilt, so it
			// appears right away. Idents that the project list no longer knows are skipped.
			Controller controller = DocumentController;
			if (controller != null && controller.Project != null)
				MainFrame.Profile.AppendRecentFile(controller.Project.DBProject.Ident);

			_menuRecent.CommandLinks.Clear();
			string[] recent = MainFrame.Profile.RecentFiles;
			if (recent == null)
				return;
			foreach (string ident in recent)
			{
				Zennelia.DB.Project dbProject = MainFrame.ProjectList.Project(ident);
				if (dbProject == null)
					continue;
				C1Command command = new C1Command();
				command.Text = dbProject.Name;
				command.UserData = dbProject;
				// The sender is the command itself, and its UserData carries the project it was
				// built for.
				command.Click += delegate(object sender, ClickEventArgs e)
				{
					OpenProject((Zennelia.DB.Project)((C1Command)sender).UserData);
				};
				_menuRecent.CommandLinks.Add(new C1CommandLink(command));
			}
		}

		/// <summary>
		/// der Prozessor (Kapitel, Abschnitt oder Inhalt) der gewählten Baumzeile
		/// </summary>
		public Processor.Base SelectedProcessor
		{
			get
			{
				// Null without an open project or when the current row is the header row or
				// outside the grid, for example -1.
				int row = _treeProject.Row;
				if (DocumentController.Project == null || row < _treeProject.Rows.Fixed || row >= _treeProject.Rows.Count)
					return null;
				return _treeProject.Rows[row].UserData as Processor.Base;
			}
		}

		/// <summary>
		/// der Abschnitt der gewählten Baumzeile (bei einem Inhalt der Abschnitt, der ihn hält)
		/// </summary>
		public Sections.Section SelectedSection
		{
			// The section comes from the SectionManager's own selection, not from the row, so for
			// a content row it is the section that holds that content.
			get { return SelectedProcessor != null ? DocumentController.Project.SectionManager.SelectedSection : null; }
		}

		private void DoProcessorCommand(EnumCommand key)
		{
			// After any command, OnTreeSelect runs again, because the command may have changed
			// what the processor allows or which pages exist.
			Processor.Base processor = SelectedProcessor;
			if (processor == null)
				return;
			switch (key)
			{
				case EnumCommand.Edit: processor.Edit(); break;
				case EnumCommand.InsertNew: processor.Create(EnumCreate.RtfNew, false); break;
				case EnumCommand.InsertFile: processor.Create(EnumCreate.RtfFile, false); break;
				case EnumCommand.InsertVacant: processor.Create(EnumCreate.Vacant, false); break;
				case EnumCommand.Rename: processor.Rename(); break;
				case EnumCommand.Delete: processor.Delete(); break;
				case EnumCommand.Lock: processor.Lock(); break;
				case EnumCommand.Visible: processor.Visible(); break;
				case EnumCommand.Print: processor.Print(); break;
				case EnumCommand.Property: processor.Property(); break;
			}
			OnTreeSelect();
		}

		/// <summary>
		/// gibt die Befehle des gewählten Prozessors frei und zeigt die Seiten seines Abschnitts
		/// </summary>
		private void OnTreeSelect()
		{
			Processor.Base processor = SelectedProcessor;
			if (processor == null)
				return;
			// UpdateUI lets the processor enable or disable the shared commands for this row.
			processor.UpdateUI();
			Sections.Section section = SelectedSection;
			if (section != null)
				DocumentController.Project.SectionManager.ShowPreviewPage(section, _treeProject.Row);
		}

		private void _treeProject_MouseDown(object sender, MouseEventArgs e)
		{
			// Only a left press on a data row starts a drag; any other press resets it to -1.
			HitTestInfo hit = _treeProject.HitTest(e.X, e.Y);
			_dragRow = e.Button == MouseButtons.Left && hit.Row >= _treeProject.Rows.Fixed ? hit.Row : -1;
		}

		/// <summary>
		/// eine auf eine andere Zeile gezogene Zeile verschiebt ihren Abschnitt oder Inhalt dorthin
		/// </summary>
		private void _treeProject_MouseUp(object sender, MouseEventArgs e)
		{
			// The pending row is cleared before any check, so a later click cannot reuse an old
			// drag. Releasing on the same row or on the header does nothing.
			int source = _dragRow;
			_dragRow = -1;
			int dest = _treeProject.HitTest(e.X, e.Y).Row;
			if (source < 0 || dest < _treeProject.Rows.Fixed || dest == source)
				return;
			Processor.Base processor = _treeProject.Rows[source].UserData as Processor.Base;
			if (processor == null || !processor.IsMoveable())
				return;
			// Sections may be dropped on any data row; content moves only when it is dropped onto
			// a ContentFL row.
			if (processor.IsSection())
				DocumentController.CmdMoveSection(source, dest);
			else if (processor.IsContent() && _treeProject.Rows[dest].UserData is Processor.ContentFL)
				DocumentController.CmdMoveContent(source, dest);
		}

		private void OpenProject(Zennelia.DB.Project dbProject)
		{
			// The page is brought to the front only when the controller reports that the project
			// opened.
			if (DocumentController.OpenProject(dbProject))
				ViewManager.SelectPage(this);
		}

		private void _comboProjects_SelectedIndexChanged(object sender, EventArgs e)
		{
			if (_fillingCombo)
				return;
			Zennelia.DB.Project dbProject = _comboProjects.SelectedItem as Zennelia.DB.Project;
			Controller controller = DocumentController;
			// A project is opened only when the selected entry differs from the open one, so
			// selecting the current project again does nothing.
			if (dbProject != null && controller != null &&
				(controller.Project == null || controller.Project.DBProject != dbProject))
			{
				_fillingCombo = true;
				controller.OpenProject(dbProject);
				_fillingCombo = false;
			}
		}
	}
}
