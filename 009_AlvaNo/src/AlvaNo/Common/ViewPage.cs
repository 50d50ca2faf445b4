/*
 * ViewPage is a base user control for pages that a shared main frame shows in a tab control. On
 * the first show it runs a one-time setup: it opens the controller, raises PageInit and lays its
 * toolbars out to the right of the frame's docking bar. On every show it then installs its menus
 * in the main frame and enables the common menu commands for the events that have subscribers. It
 * also moves its toolbars into the frame's docking bar and raises PageShow. Hiding reverses the
 * menu-command and toolbar state and resets the caption. The static main frame is shared by every
 * page and must be set before any page is shown, because most members use it without a null check.
 */
using System;
using System.Drawing;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using C1.Win.C1Command;
using Zennelia.Common;
using Zennelia.Controls;
using Zennelia.Components;

namespace AlvaNo.Common
{
	/// <summary>
	/// Eine Basisklasse für alle Viewpages
	/// </summary>
	public class ViewPage : UserControl, IPersistent
	{
		/// <summary>
		/// Static, so one DBEvents instance is shared by every page.
		/// </summary>
		public static DBEvents DBEvents = new DBEvents();

		/// <summary>
		/// Assigned outside this class. ShowTitle, OnPageShow, OnPageHide and PrepareMenu
		/// dereference it directly, and only the ViewManager property checks it for null.
		/// </summary>
		internal static MainFrame	_mainFrame = null;

		#region private members
		/// <summary>
		/// Optional. When set, it is opened on the first show and closed in OnPageClose, and its
		/// Modified flag appends "*" to the caption.
		/// </summary>
		private Controller _controller = null;
		private Control _outerControl = null;

		/// <summary>
		/// Set on the first OnPageShow and never reset, so the one-time setup runs once per page
		/// instance.
		/// </summary>
		private bool _init = false;
		/// <summary>
		/// True from OnPageShow until OnPageHide. ShowTitle writes the caption only while it is
		/// set.
		/// </summary>
		private bool _visible = false;
		private bool _activate = false;
		private string _title;


		/// <summary>
		/// These menus are passed to the main frame on every show, including null ones, so they
		/// replace what the previously shown page installed.
		/// </summary>
		private C1ContextMenu	_subMenuNew = null;
		private C1ContextMenu	_menuFile = null;
		private C1ContextMenu	_menuEdit = null;
		private C1ContextMenu	_menuView = null;
		private C1ContextMenu	_menuOption = null;
		private C1ContextMenu	_menuExtra = null;

		private C1Command		_cmdToView = null;
		private C1CommandDock	_dockBar = null;
		/// <summary>
		/// Records each toolbar taken from DockBar on the first show, so show and hide can still
		/// reach them after they have been reparented into the frame's docking bar.
		/// </summary>
		private ArrayList		_toolBars = null;
		#endregion

		#region Events
		[Category("Gemeinsames Menü"), Description("Wird ausgelöst beim wählen von Öffnen im Hauptmenü")]
		public event ClickEventHandler FileOpen;

		[Category("Gemeinsames Menü"), Description("Wird ausgelöst beim wählen von Schliessen im Hauptmenü")]
		public event ClickEventHandler FileClose;

		[Category("Gemeinsames Menü"), Description("Wird ausgelöst beim wählen von Speichern im Hauptmenü")]
		public event ClickEventHandler FileSave;
		[Category("Gemeinsames Menü"), Description("Wird ausgelöst beim wählen von Speichern unter im Hauptmenü")]
		public event ClickEventHandler FileSaveAs;

		[Category("Gemeinsames Menü"), Description("Wird ausgelöst beim wählen von Ausschneiden im Hauptmenü")]
		public event ClickEventHandler EditCut;
		[Category("Gemeinsames Menü"), Description("Wird ausgelöst beim wählen von Kopieren im Hauptmenü")]
		public event ClickEventHandler EditCopy;
		[Category("Gemeinsames Menü"), Description("Wird ausgelöst beim wählen von Einfügen im Hauptmenü")]
		public event ClickEventHandler EditPaste;
		[Category("Gemeinsames Menü"), Description("Wird ausgelöst beim wählen von Löschen im Hauptmenü")]
		public event ClickEventHandler EditDelete;


		[Category("Gemeinsames Menü"), Description("Wird ausgelöst beim wählen von ^Symbole im Hauptmenü")]
		public event ClickEventHandler ViewSymbol;
		[Category("Gemeinsames Menü"), Description("Wird ausgelöst beim wählen von Liste im Hauptmenü")]
		public event ClickEventHandler ViewList;
		[Category("Gemeinsames Menü"), Description("Wird ausgelöst beim wählen von Details im Hauptmenü")]
		public event ClickEventHandler ViewDetails;

		[Description("Wird ausgelöst bevor die Page zum ersten mal sichtbar wird")]
		public event EventHandler PageInit;
		[Description("Wird ausgelöst wenn die Page im Tabcontrol sichtbar wird")]
		public event EventHandler PageShow;
		[Description("Wird ausgelöst wenn die Page im Tabcontrol unsichtbar wird")]
		public event EventHandler PageHide;
		[Description("Wird ausgelöst bevor die Page zerstoehrt wird")]
		public event EventHandler PageClose;
		#endregion

		#region Contructor
		/// <summary>  
		/// Der Ctor der Viewpage.
		/// </summary>  
		public ViewPage()
		{
			_init = false;
			_visible = false;
			_activate = false;

			_controller = null;
			_subMenuNew = null;
			_menuFile = null;
			_menuEdit = null;
			_menuView = null;
			_menuOption = null;
			_menuExtra = null;
			_dockBar = null;
			_cmdToView = null;

			// Dieser Aufruf ist für den Windows Form-Designer erforderlich.
			InitializeComponent();
			_toolBars = new ArrayList();
		}
		#endregion

		#region public Properties
		[Category("Erweitert"), Description("Kommando mit dem diese Seite angezeigt wird")]
		public C1Command ViewCommand
		{
			get { return _cmdToView; }
			set { _cmdToView = value; }
		}
		[Description("Anbinden von Toolbars an Hauptrahmen")]
		public C1CommandDock DockBar
		{
			get { return _dockBar; }
			set { _dockBar = value; }
		}

		// Bereinigung der verwendeten Ressourcen.
		protected override void Dispose( bool disposing )
		{
			base.Dispose( disposing );
		}

		#region Vom Komponenten-Designer generierter Code
		/// <summary>
		///  Erforderliche Methode für die Designerunterstützung. Der Inhalt der Methode darf
		///  nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent()
		{
			this.Name = "ViewPage";
			this.Size = new System.Drawing.Size(856, 592);
			this.Load += new System.EventHandler(this.ViewPage_Load);
		}
		#endregion

		public Controller Controller
		{
			get { return _controller; }
			set { _controller = value; }
		}
		public string Title
		{
			get { return _title; }
			set { _title = value; }
		}

		public bool Init
		{
			get { return _init; }
		}
		#endregion

		#region Interface Object Shortcut
		/// <summary>
		/// Looks up the command with the same shortcut in the currently selected page's holder,
		/// which need not be this page. With the base GetCommandHolder returning null, nothing is
		/// forwarded.
		/// </summary>
		public void TranslateShortcut(object sender)
		{
			// führt die shortcuts für die Seite, falls definiert, selber aus
			C1Command cmd = sender as C1Command;
			if (cmd != null)
			{
				C1CommandHolder holder = ViewManager.SelectedPage.GetCommandHolder();
				// gibt es dieses Kommando in der Page?
				C1Command next = holder != null ? holder.FindCommand(cmd.Shortcut) : null;
				if (next != null)
				{
					// kommando der Page weiterleiten
					next.PerformClick();
				}
			}
		}
		#endregion

		#region Interface Object Show
		/// <summary>
		/// The caption is the fixed prefix, then the parent tab's text, then the title, then "*" if
		/// the controller is modified. For example, tab "Kunden", title "Liste" and a modified
		/// controller give "... - Kunden - Liste*". Without a title, only the tab text is added.
		/// </summary>
		public void ShowTitle()
		{
			if (_visible)
			{
				_mainFrame.Text = "FL Manager - " + this.Parent.Text;
				if (_title != null)
					_mainFrame.Text += " - " + _title + (_controller != null && _controller.Modified ? "*" : "");
			}
		}

		internal void OnPageShow(EventArgs e)
		{
			_visible = true;
			// Event feuern wenn erst mal Init
			if (!_init)
			{
				_init = true;

				ShowTitle();
				if (_controller != null)
					_controller.Open();
				if (PageInit != null)
					PageInit(this, e);
				// DockBar von Page quer verschieben
				if (DockBar != null)
				{
					// Page toolbars are placed left to right after the last control in the frame's
					// docking bar, with a 12-pixel gap. A last toolbar at Left 100 and width 200
					// puts the first page toolbar at 312; if that one is 150 wide, the next starts
					// at 462. The docking bar must hold at least one control, and every child is
					// cast to C1ToolBar.
					int nextLeft;
					// letztes DockControl suchen
					Control fixControl = (Control)MainFrame.DockingBar;
					C1ToolBar lastControl = (C1ToolBar)fixControl.Controls[fixControl.Controls.Count - 1];
					nextLeft = lastControl.Left + lastControl.Width + 12;
					foreach(C1ToolBar ctrl in DockBar.Controls)
					{
						ctrl.Left = nextLeft;
						nextLeft += ctrl.Width + 12;
						_toolBars.Add(ctrl);
					}
				}
				// The splash is hidden only after the first page setup has finished.
				MainFrame.HideSplash();
			}
			if (_cmdToView != null)
			{
				_cmdToView.Pressed = true;
				_cmdToView.Checked = true;
			}
			// allgemeines Menu Ein
			ShowTitle();
			MainFrame.SetNewMenu(_subMenuNew);
			MainFrame.SetMenuFile(_menuFile);
			MainFrame.SetMenuEdit(_menuEdit);
			MainFrame.SetMenuView(_menuView);
			MainFrame.SetMenuOption(_menuOption);
			MainFrame.SetMenuExtra(_menuExtra);
			// Must run after the menus are set and on every show, because command enablement
			// depends on which events this page has handlers for.
			PrepareMenu();
			if (DockBar != null)
			{
				// DockControl in Toolbar verschieben
				foreach(C1ToolBar ctrl in new ArrayList(DockBar.Controls))
				{
					((Control)MainFrame.DockingBar).Controls.Add(ctrl);
				}
				// floating controls anzeigen
				foreach(C1ToolBar ctrl in _toolBars)
				{
					ctrl.Visible = true;
					ctrl.Show();
					// A floating toolbar lives in its own form, so that form is made visible and
					// brought to the front.
					if (ctrl.Floating)
					{
						Form form = ctrl.FindForm();
						form.Visible = true;
						form.BringToFront();
						form.Show();
					}
				}
			}
			if (PageShow != null)
				PageShow(this, e);
		}
		#endregion

		#region Interface Object Hide
		/// <summary>
		/// PageHide is raised before any state changes, so handlers still see the toolbars and view
		/// command as they were while shown.
		/// </summary>
		internal void OnPageHide(EventArgs e)
		{
			// PageHide Event rufen
			if (PageHide != null)
				PageHide(this, e);
			// Command aufhelligen
			if (_cmdToView != null)
			{
				_cmdToView.Pressed = false;
				_cmdToView.Checked = false;
			}

			_visible = false;
			if (DockBar != null)
			{
				// Docking Control um verschieben
				foreach(C1ToolBar ctrl in new ArrayList(DockBar.Controls))
					((Control)MainFrame.DockingBar).Controls.Add(ctrl);
				// floating controls wieder verstecken
				foreach(C1ToolBar ctrl in _toolBars)
				{
					int i = ((Control)MainFrame.DockingBar).Controls.IndexOf(ctrl);
					if (i >= 0)
						DockBar.Controls.Add(((Control)MainFrame.DockingBar).Controls[i]);
					// A floating toolbar is hidden through its own form; a docked one is hidden
					// directly.
					if (ctrl.Floating)
					{
						Form form = ctrl.FindForm();
						form.Visible = false;
					}
					else
					{
						ctrl.Visible = false;
						ctrl.Hide();
					}
				}
			}
			// Resets the caption to the fixed prefix alone, dropping the tab text and title.
			_mainFrame.Text = "FL Manager";
		}

		/// <summary>
		/// PageClose is raised before the controller is closed, so handlers can still use the
		/// controller.
		/// </summary>
		internal void OnPageClose(EventArgs e)
		{
			// PageClose Event rufen
			if (PageClose != null)
				PageClose(this, e);
			// Controller informieren
			if (_controller != null)
			{
				_controller.Close();
			}
		}
		#endregion

		#region Interface Object Menu
		/// <summary>
		/// A shared menu command is enabled only when this page has a subscriber for the matching
		/// event. FileClose and FileSaveAs have no command set here.
		/// </summary>
		private void PrepareMenu()
		{
			_mainFrame._cmdFileOpen.Enabled = FileOpen != null ? true : false;
			_mainFrame._cmdFileSave.Enabled = FileSave != null ? true : false;

			_mainFrame._cmdEditCut.Enabled = EditCut != null ? true : false;
			_mainFrame._cmdEditCopy.Enabled = EditCopy != null ? true : false;
			_mainFrame._cmdEditPaste.Enabled = EditPaste != null ? true : false;
			_mainFrame._cmdEditDelete.Enabled = EditDelete != null ? true : false;

			_mainFrame._cmdViewSymbol.Enabled = ViewSymbol != null ? true : false;
			_mainFrame._cmdViewList.Enabled = ViewList != null ? true : false;
			_mainFrame._cmdViewDetails.Enabled = ViewDetails != null ? true : false;
		}

		/// <summary>
		/// The main frame routes menu clicks through these methods. Each raises its event only if
		/// it has a subscriber; otherwise the click has no effect.
		/// </summary>
		internal void OnFileOpen(ClickEventArgs e)
		{
			if (FileOpen != null) FileOpen(this, e);
		}
		internal void OnFileClose(ClickEventArgs e)
		{
			if (FileClose != null) FileClose(this, e);
		}
		internal void OnFileSave(ClickEventArgs e)
		{
			if (FileSave != null) FileSave(this, e);
		}
		internal void OnFileSaveAs(ClickEventArgs e)
		{
			if (FileSaveAs != null) FileSaveAs(this, e);
		}

		internal void OnEditCut(ClickEventArgs e)
		{
			if (EditCut != null) EditCut(this, e);
		}
		internal void OnEditCopy(ClickEventArgs e)
		{
			if (EditCopy != null) EditCopy(this, e);
		}
		internal void OnEditPaste(ClickEventArgs e)
		{
			if (EditPaste != null) EditPaste(this, e);
		}
		internal void OnEditDelete(ClickEventArgs e)
		{
			if (EditDelete != null) EditDelete(this, e);
		}

		internal void OnViewSymbol(ClickEventArgs e)
		{
			if (ViewSymbol != null) ViewSymbol(this, e);
		}
		internal void OnViewList(ClickEventArgs e)
		{
			if (ViewList != null) ViewList(this, e);
		}
		internal void OnViewDetails(ClickEventArgs e)
		{
			if (ViewDetails != null) ViewDetails(this, e);
		}
		#endregion

		private void ViewPage_Load(object sender, System.EventArgs e)
		{
		}

		#region public Properties
		public static MainFrame MainFrame
		{
			get { return _mainFrame; }
		}
		/// <summary>
		/// Returns null while no main frame is set, and callers that check it then do nothing.
		/// </summary>
		public ViewManager ViewManager
		{
			get
			{
				if (_mainFrame == null)
					return null;
				return _mainFrame.ViewManager;
			}
		}

		#region MenuCommands
		[Category("Menü Erweiterung"), Description("Diese Einträge werden beim aktivieren der Page im Menü <Datei> dynamisch angezeigt")]
		public C1ContextMenu FileMenu
		{
			get { return _menuFile; }
			set { _menuFile = value; }
		}
		[Category("Menü Erweiterung"), Description("Diese Einträge werden beim aktivieren der Page im Menü <Bearbeiten> dynamisch angezeigt")]
		public C1ContextMenu EditMenu
		{
			get { return _menuEdit; }
			set { _menuEdit = value; }
		}
		[Category("Menü Erweiterung"), Description("Diese Einträge werden beim aktivieren der Page im Menü <Ansicht> dynamisch angezeigt")]
		public C1ContextMenu ViewMenu
		{
			get { return _menuView; }
			set { _menuView = value; }
		}
		[Category("Menü Erweiterung"), Description("Diese Einträge werden beim aktivieren der Pageim Menü <Optionen>  dynamisch angezeigt")]
		public C1ContextMenu OptionMenu
		{
			get { return _menuOption; }
			set { _menuOption = value; }
		}
		[Category("Menü Erweiterung"), Description("Diese Einträge werden beim aktivieren der Page im Menü <Extras> dynamisch angezeigt")]
		public C1ContextMenu ExtraMenu
		{
			get { return _menuExtra; }
			set { _menuExtra = value; }
		}
		[Category("Submenü"), Description("Diese Einträge werden beim aktivieren der Page im Menü <Datei->Neu> dynamisch angezeigt")]
		public C1ContextMenu SubMenuNew
		{
			get { return _subMenuNew; }
			set { _subMenuNew = value; }
		}
		#endregion

		#region Page active
		/// <summary>
		/// The getter is true only when the selected page is this one. The setter selects this page
		/// for any assigned value, including false.
		/// </summary>
		public bool Active
		{
			get { return ViewManager != null && ViewManager.SelectedPage == this; }
			set { if (ViewManager != null) ViewManager.SelectPage(this); }
		}
		[Category("Erweitert"), Description("Wenn -true- diese Page zuerst aktivieren")]
		public bool Activate
		{
			get { return _activate; }
			set { _activate = value; }
		}
		#endregion

		/// <summary>
		/// Uses ViewManager without a null check, so a main frame must be set. It disables the tab
		/// by its index and mirrors the state on the view command.
		/// </summary>
		public void SetEnabled(bool enable)
		{
			int i = ViewManager.IndexFromPage(this);
			ViewManager.EnablePage(i, enable);
			if (_cmdToView != null)
				_cmdToView.Enabled = enable;
		}
		/// <summary>
		/// Subclasses override this to supply commands for TranslateShortcut to forward shortcuts
		/// to.
		/// </summary>
		public virtual C1CommandHolder GetCommandHolder()
		{
			return null;
		}
		#endregion

		#region Layout States
		public event LayoutStateDelegate LayoutState;
		/// <summary>
		/// Wraps the section and action in a LayoutEventArgs and does nothing when there is no
		/// subscriber.
		/// </summary>
		public void OnLayoutState(XmlSection section, EnumStateAction action)
		{
			if (LayoutState != null) 
				LayoutState(this, new Zennelia.Components.LayoutEventArgs(section, action));
		}
		#endregion

	}
}
