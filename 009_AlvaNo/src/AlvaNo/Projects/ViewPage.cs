/*
 * Builds the project page: a project list docked on the left with a metafile preview below it, the
 * position table filling the rest, and a toolbar, menus and context menus made of C1 commands.
 * Selecting a project pushes it into the Controller, the positions panel and the ViewManager.
 * Selecting a position updates the controller, the preview and a few command states. Most command
 * handlers just forward to the Controller's CmdProject or CmdPosition processors. Change
 * notifications from Zennelia.DB.Notify and the convert wizard refresh the panels in place. The
 * docking layout and both grids' layouts are saved and restored as one XML section through the
 * LayoutState event.
 */
using System;
using System.Drawing;
using System.Collections;
using Crownwood.DotNetMagic.Common;
using Crownwood.DotNetMagic.Docking;
using VisualStyle = Crownwood.DotNetMagic.Common.VisualStyle;

using C1.Win.C1Command;
using Zennelia.Controls;

namespace AlvaNo.Projects
{
	/// <summary>
	/// Title, ShowTitle, ViewManager, DockBar, FileMenu, EditMenu, ViewMenu, Activate,
	/// TranslateShortcut and the Page* and LayoutState events are not declared in this class, so
	/// they come from AlvaNo.Common.ViewPage or its bases.
	/// </summary>
	public class ViewPage : AlvaNo.Common.ViewPage
	{
		/// <summary>
		/// Holds the current project and position (DBProject, DBPosition) and the CmdProject and
		/// CmdPosition processors that most handlers call; it is created first in the constructor
		/// and receives this page.
		/// </summary>
		private Controller _controller;

		/// <summary>
		/// Background of the preview box whenever a metafile is shown; it is Transparent only until
		/// the constructor replaces it with the color from FLDisk.RegColor(0).
		/// </summary>
		private System.Drawing.Color _previewBackColor = System.Drawing.Color.Transparent;
		/// <summary>
		/// Arranges the project list and the preview as docked contents; its configuration is what
		/// ViewPage_LayoutState stores under DockState.
		/// </summary>
		DockingManager _dockingManager;

		/// <summary>
		/// Docking content that wraps _metafileBox; _cmdPreviewShow shows or hides this content
		/// rather than the box, and its close button lets the user hide it too.
		/// </summary>
		private Content _contentPreview;

		private AlvaNo.Controls.MetafileBox _metafileBox;
		private AlvaNo.Projects.Controls.PanelProjects _panelProjects;

		/// <summary>
		/// File, Edit and View are handed to the base page as FileMenu, EditMenu and ViewMenu in
		/// InitializeComponent; the other menus are panel context menus or nested submenus.
		/// </summary>
		private C1ContextMenu _submenFile;
		private C1ContextMenu _submenEdit;
		private C1ContextMenu _submenView;
		private C1ContextMenu _contextProject;
		private C1ContextMenu _contextPosition;
		private C1CommandLink _lnkConProOpen;
		private C1CommandLink _lnkConPosOpen;
		private C1CommandLink _lnkConProPrint;
		private C1CommandLink _lnkConProNew;
		private C1CommandLink _lnkConProRename;
		private C1CommandLink _lnkConProAttribute;
		private C1CommandLink _lnkConProCopy;
		private C1CommandLink _lnkConProMove;
		private C1CommandLink _lnkConProProperty;
		private C1CommandLink _lnkConPosDelete;
		private C1CommandLink _lnkConPosNew;
		private C1CommandLink _lnkConPosRename;
		private C1CommandLink _lnkConPosExport;
		private C1CommandLink _lnkConPosImport;
		private C1CommandLink _lnkConPosProperty;
		private C1ContextMenu _submenNew;
		private C1ContextMenu _submenDelete;
		/// <summary>
		/// One command can be linked from several places (context menu, File or Edit menu,
		/// toolbar), so setting Enabled or Visible on a command changes every link to it at once.
		/// </summary>
		private C1Command _cmdProjectNew;
		private C1Command _cmdProjectFind;
		private C1Command _cmdProjectOpen;
		private C1Command _cmdPrintList;
		private C1Command _cmdProjectDelete;
		private C1Command _cmdProjectRemove;
		private C1Command _cmdProjectProperty;
		private C1Command _cmdProjectCopy;
		private C1Command _cmdProjectMove;
		private C1Command _cmdProjectRename;
		private C1Command _cmdProjectLock;
		private C1Command _cmdPositionNew;
		private C1Command _cmdPositionOpen;
		private C1Command _cmdPositionDelete;
		private C1Command _cmdPositionRename;
		private C1Command _cmdPositionProperty;
		private C1CommandHolder _commandHolder;
		private C1CommandLink _lnkMenNew;
		private C1CommandLink _lnkMenNewNew;
		private C1CommandLink _lnkMenNewFind;
		private C1CommandLink _lnkMenOpen;
		private C1CommandLink _lnkMenPrint;
		private C1CommandLink _lnkMenProjectDelete;
		private C1CommandLink _lnkMenRemove;
		private C1CommandLink _lnkMenDelete;
		private C1CommandLink _lnkMenProperty;
		private C1CommandLink _lnkMenCopy;
		private C1CommandLink _lnkMenMove;
		private C1CommandLink _lnkMenRename;
		private C1CommandLink _lnkMenLock;
		private C1CommandLink _lnkMenColumns;
		private C1CommandLink _lnkMenPreview;
		private C1ContextMenu _submenExport;
		private C1CommandLink _lnkMenExportEmail;
		private C1CommandLink _lnkMenExportFloppy;
		private C1CommandLink _lnkMenExportFile;
		private C1ContextMenu _submenImport;
		private C1CommandLink _lnkImportFloppy;
		private C1CommandLink _lnkImportFile;
		private C1CommandLink _lnkConProDelete;
		private C1ContextMenu _submenColumns;
		private C1CommandLink _lnkMenColumnProject;
		private C1CommandLink _lnkMenColumnPosition;

		private C1CommandLink _lnkConLock;
		private C1ContextMenu _submenLock;
		private C1CommandLink _lnkSubLockOn;
		private C1Command _cmdPositionLockOn;
		private C1Command _cmdPositionLockOff;
		private C1CommandLink _lnkSubLockOff;
		private C1CommandLink _lnkConPosMove;
		private C1Command _cmdPositionCopy;
		private C1Command _cmdPositionMove;
		private C1CommandLink _lnkConPosDuplicate;
		private C1Command _cmdPositionDuplicate;
		private C1CommandDock _commandDock;
		private C1CommandLink _lnkConPosCopy;
		private C1ToolBar _toolBar;
		private C1Command _cmdPositionExportFile;
		private C1Command _cmdPositionExportFloppy;
		private C1Command _cmdPositionExportEmail;
		private C1Command _cmdPositionImportFile;
		private C1Command _cmdPositionImportFloppy;
		private System.Windows.Forms.SaveFileDialog _saveFileDialog;
		private C1CommandLink _lnkBarProjectNew;
		private C1CommandLink _lnkBarProjectCopy;
		private C1CommandLink _lnkBarProjectDelete;
		private C1CommandLink _lnkBarPositionNew;
		private C1CommandLink _lnkBarPositionCopy;
		private C1CommandLink _lnkPositionMove;
		private C1CommandLink _lnkBarPositionDelete;
		private C1Command _cmdShowAll;
		private C1Command _cmdInDocument;
		private C1Command _cmdInArchiv;
		private AlvaNo.Projects.Controls.PanelPositions _panelPositions;
		private C1CommandLink _lnkBarPositionOpen;
		private C1ContextMenu _contextPositionHead;
		private C1CommandLink _lnkConPositionHead;
		private C1ContextMenu _contextProjectHead;
		private C1Command _cmdPreviewShow;
 
		private C1CommandLink _lnkProjectColumnSettings;
		private C1ContextMenu _submenFilter;
		private C1CommandLink _lnkMenInArchiv;
		private C1CommandLink _lnkMenShowAll;
		private C1CommandLink _lnkMenInDocument;
		/// <summary>
		/// These View-menu links point at the same filter commands as the _submenFilter links, so
		/// the check marks set by UpdateFilter appear in both menus.
		/// </summary>
		private C1CommandLink c1CommandLink2;
		private C1CommandLink c1CommandLink3;
		private C1CommandLink c1CommandLink4;
		private C1Command _cmdInsertDocument;
		private C1CommandLink _lnkConInsertDoc;
		private C1CommandLink _lnkBarInsertDoc;

		private Zennelia.Components.LayoutManager _layoutManager;
		private System.Windows.Forms.ToolTip _toolTip;
		/// <summary>
		/// Assigned to _panelProjects as its drop menu; its Copy and Move entries call DoDragDrop
		/// with false and true, and Cancel has no click handler.
		/// </summary>
		private C1ContextMenu _contextDrop;
		private C1CommandLink _lnkConContextCopy;
		private C1Command _cmdContextCopy;
		private C1Command _cmdContextMove;
		private C1Command _cmdContextCancel;
		private C1CommandLink _lnkConContextMove;
		private C1CommandLink _lnkConContextCancel;
		private C1CommandLink _lnkBarSubMenFilter;

		private C1CommandLink _lnkConProConvert;
		private C1Command _cmdProjectConvert;

		private C1CommandLink _lnkConPosRefresh;
		private C1Command _cmdPositionRefresh;
		private C1Command _cmdProjectColSettings;
		private C1Command _cmdPositionColSettings;
		private C1CommandLink _lnkConProRefresh;
		private C1Command _cmdProjectRefresh;
		private C1Command _cmdProjectAsMail;
		private C1CommandLink _lnkConProMail;
		private System.Windows.Forms.ImageList _imageMenu;

		/// <summary>
		/// Nexus, Pluto and Tagged are made visible only when the matching file built from
		/// Zennelia.Environment.ExePath exists, as checked in the constructor.
		/// </summary>
		private C1CommandLink _lnkConNexus;
		private C1Command _cmdPositionNexus;
		private C1Command _cmdPositionPluto;
		private C1CommandLink _lnkConPluto;
		private C1Command _cmdPositionCalculate;
		private C1CommandLink _lnkConCalculate;
		private C1CommandLink _lnkConTagged;
		private C1Command _cmdPositionTagged;
		/// <summary>
		/// Container for the ImageList, layout manager and tooltip created in InitializeComponent;
		/// Dispose releases them through it.
		/// </summary>
		private System.ComponentModel.IContainer components;
	 
		#region constructor & dispose
		/// ===============================================================
		/// <summary>
		/// Constructor.
		/// </summary>
		/// ===============================================================
		public ViewPage()
		{
			// The controller is created before InitializeComponent and before the subscriptions,
			// so no handler of this page sees it null.
			_controller = new Controller(this);
			InitializeComponent();

			// These events fire for changes to any project; OnPositionEvent filters for the
			// current project itself.
			Zennelia.DB.Notify.OnPositionEvent += new Zennelia.DB.Notify.PositionEvent(OnPositionEvent);
			Zennelia.DB.Notify.OnProjectEvent += new Zennelia.DB.Notify.ProjectEvent(OnProjectEvent);
			AlvaNo.Common.Dialog.ConvertWizard.OnProjectsChanged 
				+= new AlvaNo.Common.Dialog.ConvertWizard.ProjectsChanged(OnProjectListChanged);
			// Must follow InitializeComponent because it reads _panelPositions.Filter; with the
			// designer's ShowAll value it checks _cmdShowAll.
			UpdateFilter();

			// Color.FromArgb takes red, green, blue in that order, so the low byte becomes red,
			// bits 8-15 green and bits 16-23 blue; e.g. 0x00336699 gives red 153, green 102, blue
			// 51, whatever the local names say.
			int color = (int)Zennelia.API.FLDisk.RegColor(0);
			int blue = (color & 0xff); 
			int green = (color >> 8) & 0xff;
			int red = (color >> 16) & 0xff;
			_previewBackColor = Color.FromArgb(blue, green, red);

			// Forces the preview box visible, whatever Visible value the resources gave it, before
			// it is added to the docking manager.
			_metafileBox.Visible = true;
		
			// Docked contents are laid out between the outer control (_commandDock) and the inner
			// control (_panelPositions), which keeps the remaining space.
			_dockingManager = new DockingManager(this, VisualStyle.Office2003);
			_dockingManager.InnerControl = _panelPositions;
			_dockingManager.OuterControl = _commandDock;

			// Contents can neither float nor be resized automatically by the manager.
			_dockingManager.AllowFloating = false;
			_dockingManager.AutoResize = false;

			// The project list is docked left at 300 by 600 and offers no close or hide button;
			// its window's zone is the one the preview joins.
			Content con1 = _dockingManager.Contents.Add(_panelProjects, "Projektliste");
			con1.CloseButton = false;
			con1.DisplaySize = new Size(300, 600);  
			con1.HideButton = false;

			WindowContent window = _dockingManager.AddContentWithState( 
			  con1, State.DockLeft);

			_contentPreview = _dockingManager.Contents.Add( 
			  _metafileBox , "Vorschau");
			_contentPreview.CloseButton = true;
			  
			// Index 1 places the preview after the project list inside the same zone, so both
			// share the left dock.
			_dockingManager.AddContentToZone( 
			  _contentPreview, window.ParentZone, 1);

			// The visibility set in InitializeComponent is overridden here for all three commands;
			// e.g. Pluto starts hidden and becomes visible only if its file exists.
			String s = Zennelia.Environment.ExePath + "_NEXUS";
			_cmdPositionNexus.Visible = System.IO.File.Exists(s);
			s = Zennelia.Environment.ExePath + "_PLUTO";
			_cmdPositionPluto.Visible = System.IO.File.Exists(s);
			s = Zennelia.Environment.ExePath + "_TAGS";
			_cmdPositionTagged.Visible = System.IO.File.Exists(s);

			// Floppy import and export stay enabled only if some logical drive name equals A:\
			// ignoring case; otherwise both commands are disabled for the page's lifetime.
			string[] ls = System.IO.Directory.GetLogicalDrives();
			bool flag = false;
			foreach (string s1 in ls)
			{
				if (string.Compare(s1, "A:\\", true) == 0) flag = true;
			}
			if (!flag)
			{
				this._cmdPositionImportFloppy.Enabled = false;
				this._cmdPositionExportFloppy.Enabled = false;
			}
		}

		/// ===============================================================
		/// <summary>
		/// Dispose resources.
		/// </summary>
		/// ===============================================================
		protected override void Dispose(bool disposing)
		{
			// Only the container is disposed here; the ImageList, layout manager and tooltip were
			// created with it, and child controls are released by base.Dispose.
			if (disposing) {if (components != null) {components.Dispose();}}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Designer-generated setup: creates every command, link and menu, reads texts, shortcuts
		/// and layout values from the ViewPage resources, and wires all handlers. ImageIndex values
		/// refer into _imageMenu, which _commandHolder uses as its ImageList. Initial states set
		/// here include the checked, auto-toggling _cmdPreviewShow, the ShowAll filter, an inactive
		/// tooltip and hidden project Lock and Move commands. Layout is suspended for the whole
		/// setup, and the constructor relies on all fields being set when this returns.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources 
				= new System.Resources.ResourceManager(typeof(ViewPage));
			this.components = new System.ComponentModel.Container();
			this._panelProjects = new AlvaNo.Projects.Controls.PanelProjects();
			this._contextDrop = new C1.Win.C1Command.C1ContextMenu();
			this._lnkConContextCopy = new C1.Win.C1Command.C1CommandLink();
			this._cmdContextCopy = new C1.Win.C1Command.C1Command();
			this._lnkConContextMove = new C1.Win.C1Command.C1CommandLink();
			this._cmdContextMove = new C1.Win.C1Command.C1Command();
			this._lnkConContextCancel = new C1.Win.C1Command.C1CommandLink();
			this._cmdContextCancel = new C1.Win.C1Command.C1Command();
			this._contextProjectHead = new C1.Win.C1Command.C1ContextMenu();
			this._lnkProjectColumnSettings = new C1.Win.C1Command.C1CommandLink();
			this._cmdProjectColSettings = new C1.Win.C1Command.C1Command();
			this._contextProject = new C1.Win.C1Command.C1ContextMenu();
			this._lnkConProOpen = new C1.Win.C1Command.C1CommandLink();
			this._cmdProjectOpen = new C1.Win.C1Command.C1Command();
			this._lnkConProPrint = new C1.Win.C1Command.C1CommandLink();
			this._cmdPrintList = new C1.Win.C1Command.C1Command();
			this._lnkConProDelete = new C1.Win.C1Command.C1CommandLink();
			this._submenDelete = new C1.Win.C1Command.C1ContextMenu();
			this._lnkMenRemove = new C1.Win.C1Command.C1CommandLink();
			this._cmdProjectRemove = new C1.Win.C1Command.C1Command();
			this._lnkMenDelete = new C1.Win.C1Command.C1CommandLink();
			this._cmdProjectDelete = new C1.Win.C1Command.C1Command();
			this._lnkConProNew = new C1.Win.C1Command.C1CommandLink();
			this._submenNew = new C1.Win.C1Command.C1ContextMenu();
			this._lnkMenNewNew = new C1.Win.C1Command.C1CommandLink();
			this._cmdProjectNew = new C1.Win.C1Command.C1Command();
			this._lnkMenNewFind = new C1.Win.C1Command.C1CommandLink();
			this._cmdProjectFind = new C1.Win.C1Command.C1Command();
			this._lnkConProRename = new C1.Win.C1Command.C1CommandLink();
			this._cmdProjectRename = new C1.Win.C1Command.C1Command();
			this._lnkConProAttribute = new C1.Win.C1Command.C1CommandLink();
			this._cmdProjectLock = new C1.Win.C1Command.C1Command();
			this._lnkConProCopy = new C1.Win.C1Command.C1CommandLink();
			this._cmdProjectCopy = new C1.Win.C1Command.C1Command();
			this._lnkConProMove = new C1.Win.C1Command.C1CommandLink();
			this._cmdProjectMove = new C1.Win.C1Command.C1Command();
			this._lnkConProConvert = new C1.Win.C1Command.C1CommandLink();
			this._cmdProjectConvert = new C1.Win.C1Command.C1Command();
			this._lnkConProRefresh = new C1.Win.C1Command.C1CommandLink();
			this._cmdProjectRefresh = new C1.Win.C1Command.C1Command();
			this._lnkConProMail = new C1.Win.C1Command.C1CommandLink();
			this._cmdProjectAsMail = new C1.Win.C1Command.C1Command();
			this._lnkConProProperty = new C1.Win.C1Command.C1CommandLink();
			this._cmdProjectProperty = new C1.Win.C1Command.C1Command();
			this._metafileBox = new AlvaNo.Controls.MetafileBox();
			this._submenFile = new C1.Win.C1Command.C1ContextMenu();
			this._lnkMenNew = new C1.Win.C1Command.C1CommandLink();
			this._lnkMenOpen = new C1.Win.C1Command.C1CommandLink();
			this._lnkMenPrint = new C1.Win.C1Command.C1CommandLink();
			this._lnkMenProjectDelete = new C1.Win.C1Command.C1CommandLink();
			this._lnkMenProperty = new C1.Win.C1Command.C1CommandLink();
			this._commandHolder = new C1.Win.C1Command.C1CommandHolder();
			this._submenEdit = new C1.Win.C1Command.C1ContextMenu();
			this._lnkMenCopy = new C1.Win.C1Command.C1CommandLink();
			this._lnkMenMove = new C1.Win.C1Command.C1CommandLink();
			this._lnkMenRename = new C1.Win.C1Command.C1CommandLink();
			this._lnkMenLock = new C1.Win.C1Command.C1CommandLink();
			this._submenView = new C1.Win.C1Command.C1ContextMenu();
			this.c1CommandLink2 = new C1.Win.C1Command.C1CommandLink();
			this._cmdShowAll = new C1.Win.C1Command.C1Command();
			this.c1CommandLink3 = new C1.Win.C1Command.C1CommandLink();
			this._cmdInArchiv = new C1.Win.C1Command.C1Command();
			this.c1CommandLink4 = new C1.Win.C1Command.C1CommandLink();
			this._cmdInDocument = new C1.Win.C1Command.C1Command();
			this._lnkMenColumns = new C1.Win.C1Command.C1CommandLink();
			this._submenColumns = new C1.Win.C1Command.C1ContextMenu();
			this._lnkMenColumnProject = new C1.Win.C1Command.C1CommandLink();
			this._lnkMenColumnPosition = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionColSettings = new C1.Win.C1Command.C1Command();
			this._lnkMenPreview = new C1.Win.C1Command.C1CommandLink();
			this._cmdPreviewShow = new C1.Win.C1Command.C1Command();
			this._submenExport = new C1.Win.C1Command.C1ContextMenu();
			this._lnkMenExportFile = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionExportFile = new C1.Win.C1Command.C1Command();
			this._lnkMenExportFloppy = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionExportFloppy = new C1.Win.C1Command.C1Command();
			this._lnkMenExportEmail = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionExportEmail = new C1.Win.C1Command.C1Command();
			this._submenImport = new C1.Win.C1Command.C1ContextMenu();
			this._lnkImportFile = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionImportFile = new C1.Win.C1Command.C1Command();
			this._lnkImportFloppy = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionImportFloppy = new C1.Win.C1Command.C1Command();
			this._submenLock = new C1.Win.C1Command.C1ContextMenu();
			this._lnkSubLockOff = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionLockOff = new C1.Win.C1Command.C1Command();
			this._lnkSubLockOn = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionLockOn = new C1.Win.C1Command.C1Command();
			this._contextPosition = new C1.Win.C1Command.C1ContextMenu();
			this._lnkConPosNew = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionNew = new C1.Win.C1Command.C1Command();
			this._lnkConPosOpen = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionOpen = new C1.Win.C1Command.C1Command();
			this._lnkConInsertDoc = new C1.Win.C1Command.C1CommandLink();
			this._cmdInsertDocument = new C1.Win.C1Command.C1Command();
			this._lnkConNexus = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionNexus = new C1.Win.C1Command.C1Command();
			this._lnkConTagged = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionTagged = new C1.Win.C1Command.C1Command();
			this._lnkConPluto = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionPluto = new C1.Win.C1Command.C1Command();
			this._lnkConCalculate = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionCalculate = new C1.Win.C1Command.C1Command();
			this._lnkConPosDelete = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionDelete = new C1.Win.C1Command.C1Command();
			this._lnkConPosRename = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionRename = new C1.Win.C1Command.C1Command();
			this._lnkConLock = new C1.Win.C1Command.C1CommandLink();
			this._lnkConPosExport = new C1.Win.C1Command.C1CommandLink();
			this._lnkConPosImport = new C1.Win.C1Command.C1CommandLink();
			this._lnkConPosDuplicate = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionDuplicate = new C1.Win.C1Command.C1Command();
			this._lnkConPosCopy = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionCopy = new C1.Win.C1Command.C1Command();
			this._lnkConPosMove = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionMove = new C1.Win.C1Command.C1Command();
			this._lnkConPosRefresh = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionRefresh = new C1.Win.C1Command.C1Command();
			this._lnkConPosProperty = new C1.Win.C1Command.C1CommandLink();
			this._cmdPositionProperty = new C1.Win.C1Command.C1Command();
			this._contextPositionHead = new C1.Win.C1Command.C1ContextMenu();
			this._lnkConPositionHead = new C1.Win.C1Command.C1CommandLink();
			this._submenFilter = new C1.Win.C1Command.C1ContextMenu();
			this._lnkMenShowAll = new C1.Win.C1Command.C1CommandLink();
			this._lnkMenInArchiv = new C1.Win.C1Command.C1CommandLink();
			this._lnkMenInDocument = new C1.Win.C1Command.C1CommandLink();
			this._imageMenu = new System.Windows.Forms.ImageList(this.components);
			this._commandDock = new C1.Win.C1Command.C1CommandDock();
			this._toolBar = new C1.Win.C1Command.C1ToolBar();
			this._lnkBarProjectNew = new C1.Win.C1Command.C1CommandLink();
			this._lnkBarProjectCopy = new C1.Win.C1Command.C1CommandLink();
			this._lnkBarProjectDelete = new C1.Win.C1Command.C1CommandLink();
			this._lnkBarPositionNew = new C1.Win.C1Command.C1CommandLink();
			this._lnkBarInsertDoc = new C1.Win.C1Command.C1CommandLink();
			this._lnkBarPositionOpen = new C1.Win.C1Command.C1CommandLink();
			this._lnkBarPositionCopy = new C1.Win.C1Command.C1CommandLink();
			this._lnkPositionMove = new C1.Win.C1Command.C1CommandLink();
			this._lnkBarPositionDelete = new C1.Win.C1Command.C1CommandLink();
			this._lnkBarSubMenFilter = new C1.Win.C1Command.C1CommandLink();
			this._saveFileDialog = new System.Windows.Forms.SaveFileDialog();
			this._panelPositions = new AlvaNo.Projects.Controls.PanelPositions();
			this._layoutManager = new Zennelia.Components.LayoutManager(this.components);
			this._toolTip = new System.Windows.Forms.ToolTip(this.components);
			((System.ComponentModel.ISupportInitialize)(this._commandHolder)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this._commandDock)).BeginInit();
			this._commandDock.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this._layoutManager)).BeginInit();
			this.SuspendLayout();
			// 
			// _panelProjects
			// 
			this._panelProjects.AccessibleDescription = resources.GetString("_panelProjects.AccessibleDescription");
			this._panelProjects.AccessibleName = resources.GetString("_panelProjects.AccessibleName");
			this._panelProjects.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_panelProjects.Anchor")));
			this._panelProjects.AutoScroll = ((bool)(resources.GetObject("_panelProjects.AutoScroll")));
			this._panelProjects.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_panelProjects.AutoScrollMargin")));
			this._panelProjects.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_panelProjects.AutoScrollMinSize")));
			this._panelProjects.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_panelProjects.BackgroundImage")));
			this._panelProjects.ContextMenuDrop = this._contextDrop;
			this._panelProjects.ContextMenuHead = this._contextProjectHead;
			this._panelProjects.ContextMenuRows = this._contextProject;
			this._panelProjects.DBProject = null;
			this._panelProjects.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_panelProjects.Dock")));
			this._panelProjects.Enabled = ((bool)(resources.GetObject("_panelProjects.Enabled")));
			this._panelProjects.Font = ((System.Drawing.Font)(resources.GetObject("_panelProjects.Font")));
			this._panelProjects.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_panelProjects.ImeMode")));
			this._panelProjects.Location = ((System.Drawing.Point)(resources.GetObject("_panelProjects.Location")));
			this._panelProjects.Name = "_panelProjects";
			this._layoutManager.SetRestoreLocation(this._panelProjects, true);
			this._panelProjects.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_panelProjects.RightToLeft")));
			this._panelProjects.Size = ((System.Drawing.Size)(resources.GetObject("_panelProjects.Size")));
			this._panelProjects.TabIndex = ((int)(resources.GetObject("_panelProjects.TabIndex")));
			this._toolTip.SetToolTip(this._panelProjects, resources.GetString("_panelProjects.ToolTip"));
			this._panelProjects.Visible = ((bool)(resources.GetObject("_panelProjects.Visible")));
			this._panelProjects.OnProjectOpen += new AlvaNo.Projects.Controls.PanelProjects.ProjectOpen(this._panelProjects_OnProjectOpen);
			this._panelProjects.Click += new System.EventHandler(this._panelProjects_Click);
			this._panelProjects.ProjectHover += new AlvaNo.Projects.Controls.PanelProjects.ProjectEvent(this._panelProjects_ProjectHover);
			this._panelProjects.ProjectChanged += new AlvaNo.Projects.Controls.PanelProjects.ProjectEvent(this._panelProjects_ProjectChanged);
			this._panelProjects.MouseUp += new System.Windows.Forms.MouseEventHandler(this._panelProjects_MouseUp);
			// 
			// _contextDrop
			// 
			this._contextDrop.Category = resources.GetString("_contextDrop.Category");
			this._contextDrop.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkConContextCopy,
            this._lnkConContextMove,
            this._lnkConContextCancel});
			this._contextDrop.Name = "_contextDrop";
			this._contextDrop.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_contextDrop.Shortcut")));
			this._contextDrop.Text = resources.GetString("_contextDrop.Text");
			this._contextDrop.ToolTipText = resources.GetString("_contextDrop.ToolTipText");
			// 
			// _lnkConContextCopy
			// 
			this._lnkConContextCopy.Command = this._cmdContextCopy;
			// 
			// _cmdContextCopy
			// 
			this._cmdContextCopy.Category = resources.GetString("_cmdContextCopy.Category");
			this._cmdContextCopy.Name = "_cmdContextCopy";
			this._cmdContextCopy.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdContextCopy.Shortcut")));
			this._cmdContextCopy.Text = resources.GetString("_cmdContextCopy.Text");
			this._cmdContextCopy.ToolTipText = resources.GetString("_cmdContextCopy.ToolTipText");
			this._cmdContextCopy.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdContextCopy_Click);
			// 
			// _lnkConContextMove
			// 
			this._lnkConContextMove.Command = this._cmdContextMove;
			// 
			// _cmdContextMove
			// 
			this._cmdContextMove.Category = resources.GetString("_cmdContextMove.Category");
			this._cmdContextMove.Name = "_cmdContextMove";
			this._cmdContextMove.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdContextMove.Shortcut")));
			this._cmdContextMove.Text = resources.GetString("_cmdContextMove.Text");
			this._cmdContextMove.ToolTipText = resources.GetString("_cmdContextMove.ToolTipText");
			this._cmdContextMove.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdContextMove_Click);
			// 
			// _lnkConContextCancel
			// 
			this._lnkConContextCancel.Command = this._cmdContextCancel;
			this._lnkConContextCancel.Delimiter = true;
			// 
			// _cmdContextCancel
			// 
			this._cmdContextCancel.Category = resources.GetString("_cmdContextCancel.Category");
			this._cmdContextCancel.Name = "_cmdContextCancel";
			this._cmdContextCancel.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdContextCancel.Shortcut")));
			this._cmdContextCancel.Text = resources.GetString("_cmdContextCancel.Text");
			this._cmdContextCancel.ToolTipText = resources.GetString("_cmdContextCancel.ToolTipText");
			// 
			// _contextProjectHead
			// 
			this._contextProjectHead.Category = resources.GetString("_contextProjectHead.Category");
			this._contextProjectHead.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkProjectColumnSettings});
			this._contextProjectHead.Name = "_contextProjectHead";
			this._contextProjectHead.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_contextProjectHead.Shortcut")));
			this._contextProjectHead.Text = resources.GetString("_contextProjectHead.Text");
			this._contextProjectHead.ToolTipText = resources.GetString("_contextProjectHead.ToolTipText");
			// 
			// _lnkProjectColumnSettings
			// 
			this._lnkProjectColumnSettings.Command = this._cmdProjectColSettings;
			this._lnkProjectColumnSettings.Text = resources.GetString("_lnkProjectColumnSettings.Text");
			// 
			// _cmdProjectColSettings
			// 
			this._cmdProjectColSettings.Category = resources.GetString("_cmdProjectColSettings.Category");
			this._cmdProjectColSettings.Name = "_cmdProjectColSettings";
			this._cmdProjectColSettings.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProjectColSettings.Shortcut")));
			this._cmdProjectColSettings.Text = resources.GetString("_cmdProjectColSettings.Text");
			this._cmdProjectColSettings.ToolTipText = resources.GetString("_cmdProjectColSettings.ToolTipText");
			this._cmdProjectColSettings.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectColumnSettings_Click);
			// 
			// _contextProject
			// 
			this._contextProject.Category = resources.GetString("_contextProject.Category");
			this._contextProject.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkConProOpen,
            this._lnkConProPrint,
            this._lnkConProDelete,
            this._lnkConProNew,
            this._lnkConProRename,
            this._lnkConProAttribute,
            this._lnkConProCopy,
            this._lnkConProMove,
            this._lnkConProConvert,
            this._lnkConProRefresh,
            this._lnkConProMail,
            this._lnkConProProperty});
			this._contextProject.Name = "_contextProject";
			this._contextProject.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_contextProject.Shortcut")));
			this._contextProject.Text = resources.GetString("_contextProject.Text");
			this._contextProject.ToolTipText = resources.GetString("_contextProject.ToolTipText");
			this._contextProject.Popup += new System.EventHandler(this._contextProject_Popup);
			// 
			// _lnkConProOpen
			// 
			this._lnkConProOpen.Command = this._cmdProjectOpen;
			// 
			// _cmdProjectOpen
			// 
			this._cmdProjectOpen.Category = resources.GetString("_cmdProjectOpen.Category");
			this._cmdProjectOpen.ImageIndex = 0;
			this._cmdProjectOpen.Name = "_cmdProjectOpen";
			this._cmdProjectOpen.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProjectOpen.Shortcut")));
			this._cmdProjectOpen.Text = resources.GetString("_cmdProjectOpen.Text");
			this._cmdProjectOpen.ToolTipText = resources.GetString("_cmdProjectOpen.ToolTipText");
			this._cmdProjectOpen.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectOpen_Click);
			// 
			// _lnkConProPrint
			// 
			this._lnkConProPrint.Command = this._cmdPrintList;
			// 
			// _cmdPrintList
			// 
			this._cmdPrintList.Category = resources.GetString("_cmdPrintList.Category");
			this._cmdPrintList.ImageIndex = 1;
			this._cmdPrintList.Name = "_cmdPrintList";
			this._cmdPrintList.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPrintList.Shortcut")));
			this._cmdPrintList.Text = resources.GetString("_cmdPrintList.Text");
			this._cmdPrintList.ToolTipText = resources.GetString("_cmdPrintList.ToolTipText");
			this._cmdPrintList.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPrintList_Click);
			// 
			// _lnkConProDelete
			// 
			this._lnkConProDelete.Command = this._submenDelete;
			this._lnkConProDelete.Text = resources.GetString("_lnkConProDelete.Text");
			// 
			// _submenDelete
			// 
			this._submenDelete.Category = resources.GetString("_submenDelete.Category");
			this._submenDelete.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkMenRemove,
            this._lnkMenDelete});
			this._submenDelete.Name = "_submenDelete";
			this._submenDelete.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_submenDelete.Shortcut")));
			this._submenDelete.Text = resources.GetString("_submenDelete.Text");
			this._submenDelete.ToolTipText = resources.GetString("_submenDelete.ToolTipText");
			// 
			// _lnkMenRemove
			// 
			this._lnkMenRemove.Command = this._cmdProjectRemove;
			// 
			// _cmdProjectRemove
			// 
			this._cmdProjectRemove.Category = resources.GetString("_cmdProjectRemove.Category");
			this._cmdProjectRemove.ImageIndex = 8;
			this._cmdProjectRemove.Name = "_cmdProjectRemove";
			this._cmdProjectRemove.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProjectRemove.Shortcut")));
			this._cmdProjectRemove.Text = resources.GetString("_cmdProjectRemove.Text");
			this._cmdProjectRemove.ToolTipText = resources.GetString("_cmdProjectRemove.ToolTipText");
			this._cmdProjectRemove.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectRemove_Click);
			// 
			// _lnkMenDelete
			// 
			this._lnkMenDelete.Command = this._cmdProjectDelete;
			// 
			// _cmdProjectDelete
			// 
			this._cmdProjectDelete.Category = resources.GetString("_cmdProjectDelete.Category");
			this._cmdProjectDelete.ImageIndex = 3;
			this._cmdProjectDelete.Name = "_cmdProjectDelete";
			this._cmdProjectDelete.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProjectDelete.Shortcut")));
			this._cmdProjectDelete.Text = resources.GetString("_cmdProjectDelete.Text");
			this._cmdProjectDelete.ToolTipText = resources.GetString("_cmdProjectDelete.ToolTipText");
			this._cmdProjectDelete.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectDelete_Click);
			// 
			// _lnkConProNew
			// 
			this._lnkConProNew.Command = this._submenNew;
			// 
			// _submenNew
			// 
			this._submenNew.Category = resources.GetString("_submenNew.Category");
			this._submenNew.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkMenNewNew,
            this._lnkMenNewFind});
			this._submenNew.Name = "_submenNew";
			this._submenNew.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_submenNew.Shortcut")));
			this._submenNew.Text = resources.GetString("_submenNew.Text");
			this._submenNew.ToolTipText = resources.GetString("_submenNew.ToolTipText");
			// 
			// _lnkMenNewNew
			// 
			this._lnkMenNewNew.Command = this._cmdProjectNew;
			// 
			// _cmdProjectNew
			// 
			this._cmdProjectNew.Category = resources.GetString("_cmdProjectNew.Category");
			this._cmdProjectNew.ImageIndex = 4;
			this._cmdProjectNew.Name = "_cmdProjectNew";
			this._cmdProjectNew.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProjectNew.Shortcut")));
			this._cmdProjectNew.Text = resources.GetString("_cmdProjectNew.Text");
			this._cmdProjectNew.ToolTipText = resources.GetString("_cmdProjectNew.ToolTipText");
			this._cmdProjectNew.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectNew_Click);
			// 
			// _lnkMenNewFind
			// 
			this._lnkMenNewFind.Command = this._cmdProjectFind;
			// 
			// _cmdProjectFind
			// 
			this._cmdProjectFind.Category = resources.GetString("_cmdProjectFind.Category");
			this._cmdProjectFind.Name = "_cmdProjectFind";
			this._cmdProjectFind.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProjectFind.Shortcut")));
			this._cmdProjectFind.Text = resources.GetString("_cmdProjectFind.Text");
			this._cmdProjectFind.ToolTipText = resources.GetString("_cmdProjectFind.ToolTipText");
			this._cmdProjectFind.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectFind_Click);
			// 
			// _lnkConProRename
			// 
			this._lnkConProRename.Command = this._cmdProjectRename;
			this._lnkConProRename.Delimiter = true;
			// 
			// _cmdProjectRename
			// 
			this._cmdProjectRename.Category = resources.GetString("_cmdProjectRename.Category");
			this._cmdProjectRename.Name = "_cmdProjectRename";
			this._cmdProjectRename.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProjectRename.Shortcut")));
			this._cmdProjectRename.Text = resources.GetString("_cmdProjectRename.Text");
			this._cmdProjectRename.ToolTipText = resources.GetString("_cmdProjectRename.ToolTipText");
			this._cmdProjectRename.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectRename_Click);
			// 
			// _lnkConProAttribute
			// 
			this._lnkConProAttribute.Command = this._cmdProjectLock;
			this._lnkConProAttribute.Text = resources.GetString("_lnkConProAttribute.Text");
			// 
			// _cmdProjectLock
			// 
			this._cmdProjectLock.Category = resources.GetString("_cmdProjectLock.Category");
			this._cmdProjectLock.Name = "_cmdProjectLock";
			this._cmdProjectLock.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProjectLock.Shortcut")));
			this._cmdProjectLock.Text = resources.GetString("_cmdProjectLock.Text");
			this._cmdProjectLock.ToolTipText = resources.GetString("_cmdProjectLock.ToolTipText");
			this._cmdProjectLock.Visible = false;
			this._cmdProjectLock.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectLock_Click);
			// 
			// _lnkConProCopy
			// 
			this._lnkConProCopy.Command = this._cmdProjectCopy;
			this._lnkConProCopy.Delimiter = true;
			// 
			// _cmdProjectCopy
			// 
			this._cmdProjectCopy.Category = resources.GetString("_cmdProjectCopy.Category");
			this._cmdProjectCopy.ImageIndex = 2;
			this._cmdProjectCopy.Name = "_cmdProjectCopy";
			this._cmdProjectCopy.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProjectCopy.Shortcut")));
			this._cmdProjectCopy.Text = resources.GetString("_cmdProjectCopy.Text");
			this._cmdProjectCopy.ToolTipText = resources.GetString("_cmdProjectCopy.ToolTipText");
			this._cmdProjectCopy.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectCopy_Click);
			// 
			// _lnkConProMove
			// 
			this._lnkConProMove.Command = this._cmdProjectMove;
			// 
			// _cmdProjectMove
			// 
			this._cmdProjectMove.Category = resources.GetString("_cmdProjectMove.Category");
			this._cmdProjectMove.ImageIndex = 5;
			this._cmdProjectMove.Name = "_cmdProjectMove";
			this._cmdProjectMove.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProjectMove.Shortcut")));
			this._cmdProjectMove.Text = resources.GetString("_cmdProjectMove.Text");
			this._cmdProjectMove.ToolTipText = resources.GetString("_cmdProjectMove.ToolTipText");
			this._cmdProjectMove.Visible = false;
			this._cmdProjectMove.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectMove_Click);
			// 
			// _lnkConProConvert
			// 
			this._lnkConProConvert.Command = this._cmdProjectConvert;
			// 
			// _cmdProjectConvert
			// 
			this._cmdProjectConvert.Category = resources.GetString("_cmdProjectConvert.Category");
			this._cmdProjectConvert.Name = "_cmdProjectConvert";
			this._cmdProjectConvert.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProjectConvert.Shortcut")));
			this._cmdProjectConvert.Text = resources.GetString("_cmdProjectConvert.Text");
			this._cmdProjectConvert.ToolTipText = resources.GetString("_cmdProjectConvert.ToolTipText");
			this._cmdProjectConvert.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectConvert_Click);
			// 
			// _lnkConProRefresh
			// 
			this._lnkConProRefresh.Command = this._cmdProjectRefresh;
			this._lnkConProRefresh.Delimiter = true;
			// 
			// _cmdProjectRefresh
			// 
			this._cmdProjectRefresh.Category = resources.GetString("_cmdProjectRefresh.Category");
			this._cmdProjectRefresh.ImageIndex = 6;
			this._cmdProjectRefresh.Name = "_cmdProjectRefresh";
			this._cmdProjectRefresh.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProjectRefresh.Shortcut")));
			this._cmdProjectRefresh.Text = resources.GetString("_cmdProjectRefresh.Text");
			this._cmdProjectRefresh.ToolTipText = resources.GetString("_cmdProjectRefresh.ToolTipText");
			this._cmdProjectRefresh.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectRefresh_Click);
			// 
			// _lnkConProMail
			// 
			this._lnkConProMail.Command = this._cmdProjectAsMail;
			// 
			// _cmdProjectAsMail
			// 
			this._cmdProjectAsMail.Category = resources.GetString("_cmdProjectAsMail.Category");
			this._cmdProjectAsMail.ImageIndex = 11;
			this._cmdProjectAsMail.Name = "_cmdProjectAsMail";
			this._cmdProjectAsMail.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProjectAsMail.Shortcut")));
			this._cmdProjectAsMail.Text = resources.GetString("_cmdProjectAsMail.Text");
			this._cmdProjectAsMail.ToolTipText = resources.GetString("_cmdProjectAsMail.ToolTipText");
			this._cmdProjectAsMail.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectAsMail_Click);
			// 
			// _lnkConProProperty
			// 
			this._lnkConProProperty.Command = this._cmdProjectProperty;
			this._lnkConProProperty.Delimiter = true;
			// 
			// _cmdProjectProperty
			// 
			this._cmdProjectProperty.Category = resources.GetString("_cmdProjectProperty.Category");
			this._cmdProjectProperty.ImageIndex = 7;
			this._cmdProjectProperty.Name = "_cmdProjectProperty";
			this._cmdProjectProperty.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProjectProperty.Shortcut")));
			this._cmdProjectProperty.Text = resources.GetString("_cmdProjectProperty.Text");
			this._cmdProjectProperty.ToolTipText = resources.GetString("_cmdProjectProperty.ToolTipText");
			this._cmdProjectProperty.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectProperty_Click);
			// 
			// _metafileBox
			// 
			this._metafileBox.AccessibleDescription = resources.GetString("_metafileBox.AccessibleDescription");
			this._metafileBox.AccessibleName = resources.GetString("_metafileBox.AccessibleName");
			this._metafileBox.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_metafileBox.Anchor")));
			this._metafileBox.BackColor = System.Drawing.SystemColors.Control;
			this._metafileBox.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_metafileBox.BackgroundImage")));
			this._metafileBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._metafileBox.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_metafileBox.Dock")));
			this._metafileBox.Enabled = ((bool)(resources.GetObject("_metafileBox.Enabled")));
			this._metafileBox.Font = ((System.Drawing.Font)(resources.GetObject("_metafileBox.Font")));
			this._metafileBox.Image = ((System.Drawing.Image)(resources.GetObject("_metafileBox.Image")));
			this._metafileBox.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_metafileBox.ImeMode")));
			this._metafileBox.Location = ((System.Drawing.Point)(resources.GetObject("_metafileBox.Location")));
			this._metafileBox.Metafile = null;
			this._metafileBox.Name = "_metafileBox";
			this._metafileBox.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_metafileBox.RightToLeft")));
			this._metafileBox.Size = ((System.Drawing.Size)(resources.GetObject("_metafileBox.Size")));
			this._metafileBox.SizeMode = ((System.Windows.Forms.PictureBoxSizeMode)(resources.GetObject("_metafileBox.SizeMode")));
			this._metafileBox.TabIndex = ((int)(resources.GetObject("_metafileBox.TabIndex")));
			this._metafileBox.TabStop = false;
			this._metafileBox.Text = resources.GetString("_metafileBox.Text");
			this._toolTip.SetToolTip(this._metafileBox, resources.GetString("_metafileBox.ToolTip"));
			this._metafileBox.Visible = ((bool)(resources.GetObject("_metafileBox.Visible")));
			// 
			// _submenFile
			// 
			this._submenFile.Category = resources.GetString("_submenFile.Category");
			this._submenFile.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkMenNew,
            this._lnkMenOpen,
            this._lnkMenPrint,
            this._lnkMenProjectDelete,
            this._lnkMenProperty});
			this._submenFile.Name = "_submenFile";
			this._submenFile.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_submenFile.Shortcut")));
			this._submenFile.Text = resources.GetString("_submenFile.Text");
			this._submenFile.ToolTipText = resources.GetString("_submenFile.ToolTipText");
			// 
			// _lnkMenNew
			// 
			this._lnkMenNew.Command = this._submenNew;
			// 
			// _lnkMenOpen
			// 
			this._lnkMenOpen.Command = this._cmdProjectOpen;
			this._lnkMenOpen.Text = resources.GetString("_lnkMenOpen.Text");
			// 
			// _lnkMenPrint
			// 
			this._lnkMenPrint.Command = this._cmdPrintList;
			// 
			// _lnkMenProjectDelete
			// 
			this._lnkMenProjectDelete.Command = this._submenDelete;
			this._lnkMenProjectDelete.Text = resources.GetString("_lnkMenProjectDelete.Text");
			// 
			// _lnkMenProperty
			// 
			this._lnkMenProperty.Command = this._cmdProjectProperty;
			this._lnkMenProperty.Text = resources.GetString("_lnkMenProperty.Text");
			// 
			// _commandHolder
			// 
			this._commandHolder.Commands.Add(this._submenFile);
			this._commandHolder.Commands.Add(this._submenEdit);
			this._commandHolder.Commands.Add(this._submenView);
			this._commandHolder.Commands.Add(this._submenNew);
			this._commandHolder.Commands.Add(this._submenDelete);
			this._commandHolder.Commands.Add(this._submenExport);
			this._commandHolder.Commands.Add(this._submenImport);
			this._commandHolder.Commands.Add(this._submenColumns);
			this._commandHolder.Commands.Add(this._submenLock);
			this._commandHolder.Commands.Add(this._contextProject);
			this._commandHolder.Commands.Add(this._contextPosition);
			this._commandHolder.Commands.Add(this._contextPositionHead);
			this._commandHolder.Commands.Add(this._contextProjectHead);
			this._commandHolder.Commands.Add(this._cmdProjectFind);
			this._commandHolder.Commands.Add(this._cmdProjectOpen);
			this._commandHolder.Commands.Add(this._cmdPrintList);
			this._commandHolder.Commands.Add(this._cmdProjectAsMail);
			this._commandHolder.Commands.Add(this._cmdProjectColSettings);
			this._commandHolder.Commands.Add(this._cmdProjectConvert);
			this._commandHolder.Commands.Add(this._cmdProjectCopy);
			this._commandHolder.Commands.Add(this._cmdProjectDelete);
			this._commandHolder.Commands.Add(this._cmdProjectLock);
			this._commandHolder.Commands.Add(this._cmdProjectNew);
			this._commandHolder.Commands.Add(this._cmdProjectMove);
			this._commandHolder.Commands.Add(this._cmdProjectRefresh);
			this._commandHolder.Commands.Add(this._cmdProjectRename);
			this._commandHolder.Commands.Add(this._cmdProjectProperty);
			this._commandHolder.Commands.Add(this._cmdProjectRemove);
			this._commandHolder.Commands.Add(this._cmdPositionColSettings);
			this._commandHolder.Commands.Add(this._cmdPositionCopy);
			this._commandHolder.Commands.Add(this._cmdPositionDelete);
			this._commandHolder.Commands.Add(this._cmdPositionDuplicate);
			this._commandHolder.Commands.Add(this._cmdPositionExportEmail);
			this._commandHolder.Commands.Add(this._cmdPositionExportFile);
			this._commandHolder.Commands.Add(this._cmdPositionExportFloppy);
			this._commandHolder.Commands.Add(this._cmdPositionImportFile);
			this._commandHolder.Commands.Add(this._cmdPositionImportFloppy);
			this._commandHolder.Commands.Add(this._cmdPositionLockOff);
			this._commandHolder.Commands.Add(this._cmdPositionLockOn);
			this._commandHolder.Commands.Add(this._cmdPositionMove);
			this._commandHolder.Commands.Add(this._cmdPositionNew);
			this._commandHolder.Commands.Add(this._cmdPositionOpen);
			this._commandHolder.Commands.Add(this._cmdPositionProperty);
			this._commandHolder.Commands.Add(this._cmdPositionRefresh);
			this._commandHolder.Commands.Add(this._cmdPositionRename);
			this._commandHolder.Commands.Add(this._cmdPreviewShow);
			this._commandHolder.Commands.Add(this._cmdShowAll);
			this._commandHolder.Commands.Add(this._cmdInDocument);
			this._commandHolder.Commands.Add(this._cmdInArchiv);
			this._commandHolder.Commands.Add(this._submenFilter);
			this._commandHolder.Commands.Add(this._cmdInsertDocument);
			this._commandHolder.Commands.Add(this._contextDrop);
			this._commandHolder.Commands.Add(this._cmdContextCopy);
			this._commandHolder.Commands.Add(this._cmdContextMove);
			this._commandHolder.Commands.Add(this._cmdContextCancel);
			this._commandHolder.Commands.Add(this._cmdPositionNexus);
			this._commandHolder.Commands.Add(this._cmdPositionPluto);
			this._commandHolder.Commands.Add(this._cmdPositionTagged);
			this._commandHolder.Commands.Add(this._cmdPositionCalculate);
			this._commandHolder.ImageList = this._imageMenu;
			this._commandHolder.Owner = this;
			this._commandHolder.SmoothImages = false;
			this._commandHolder.UIStrings.Content = ((string[])(resources.GetObject("_commandHolder.UIStrings.Content")));
			// 
			// _submenEdit
			// 
			this._submenEdit.Category = resources.GetString("_submenEdit.Category");
			this._submenEdit.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkMenCopy,
            this._lnkMenMove,
            this._lnkMenRename,
            this._lnkMenLock});
			this._submenEdit.Name = "_submenEdit";
			this._submenEdit.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_submenEdit.Shortcut")));
			this._submenEdit.Text = resources.GetString("_submenEdit.Text");
			this._submenEdit.ToolTipText = resources.GetString("_submenEdit.ToolTipText");
			// 
			// _lnkMenCopy
			// 
			this._lnkMenCopy.Command = this._cmdProjectCopy;
			// 
			// _lnkMenMove
			// 
			this._lnkMenMove.Command = this._cmdProjectMove;
			// 
			// _lnkMenRename
			// 
			this._lnkMenRename.Command = this._cmdProjectRename;
			// 
			// _lnkMenLock
			// 
			this._lnkMenLock.Command = this._cmdProjectLock;
			// 
			// _submenView
			// 
			this._submenView.Category = resources.GetString("_submenView.Category");
			this._submenView.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this.c1CommandLink2,
            this.c1CommandLink3,
            this.c1CommandLink4,
            this._lnkMenColumns,
            this._lnkMenPreview});
			this._submenView.Name = "_submenView";
			this._submenView.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_submenView.Shortcut")));
			this._submenView.Text = resources.GetString("_submenView.Text");
			this._submenView.ToolTipText = resources.GetString("_submenView.ToolTipText");
			// 
			// c1CommandLink2
			// 
			this.c1CommandLink2.Command = this._cmdShowAll;
			this.c1CommandLink2.Delimiter = true;
			// 
			// _cmdShowAll
			// 
			this._cmdShowAll.Category = resources.GetString("_cmdShowAll.Category");
			this._cmdShowAll.Name = "_cmdShowAll";
			this._cmdShowAll.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdShowAll.Shortcut")));
			this._cmdShowAll.Text = resources.GetString("_cmdShowAll.Text");
			this._cmdShowAll.ToolTipText = resources.GetString("_cmdShowAll.ToolTipText");
			this._cmdShowAll.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdShowAll_Click);
			// 
			// c1CommandLink3
			// 
			this.c1CommandLink3.Command = this._cmdInArchiv;
			// 
			// _cmdInArchiv
			// 
			this._cmdInArchiv.Category = resources.GetString("_cmdInArchiv.Category");
			this._cmdInArchiv.Name = "_cmdInArchiv";
			this._cmdInArchiv.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdInArchiv.Shortcut")));
			this._cmdInArchiv.Text = resources.GetString("_cmdInArchiv.Text");
			this._cmdInArchiv.ToolTipText = resources.GetString("_cmdInArchiv.ToolTipText");
			this._cmdInArchiv.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdInArchiv_Click);
			// 
			// c1CommandLink4
			// 
			this.c1CommandLink4.Command = this._cmdInDocument;
			// 
			// _cmdInDocument
			// 
			this._cmdInDocument.Category = resources.GetString("_cmdInDocument.Category");
			this._cmdInDocument.Name = "_cmdInDocument";
			this._cmdInDocument.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdInDocument.Shortcut")));
			this._cmdInDocument.Text = resources.GetString("_cmdInDocument.Text");
			this._cmdInDocument.ToolTipText = resources.GetString("_cmdInDocument.ToolTipText");
			this._cmdInDocument.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdInDocument_Click);
			// 
			// _lnkMenColumns
			// 
			this._lnkMenColumns.Command = this._submenColumns;
			this._lnkMenColumns.Delimiter = true;
			this._lnkMenColumns.Text = resources.GetString("_lnkMenColumns.Text");
			// 
			// _submenColumns
			// 
			this._submenColumns.Category = resources.GetString("_submenColumns.Category");
			this._submenColumns.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkMenColumnProject,
            this._lnkMenColumnPosition});
			this._submenColumns.Name = "_submenColumns";
			this._submenColumns.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_submenColumns.Shortcut")));
			this._submenColumns.Text = resources.GetString("_submenColumns.Text");
			this._submenColumns.ToolTipText = resources.GetString("_submenColumns.ToolTipText");
			// 
			// _lnkMenColumnProject
			// 
			this._lnkMenColumnProject.Command = this._cmdProjectColSettings;
			// 
			// _lnkMenColumnPosition
			// 
			this._lnkMenColumnPosition.Command = this._cmdPositionColSettings;
			// 
			// _cmdPositionColSettings
			// 
			this._cmdPositionColSettings.Category = resources.GetString("_cmdPositionColSettings.Category");
			this._cmdPositionColSettings.Name = "_cmdPositionColSettings";
			this._cmdPositionColSettings.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionColSettings.Shortcut")));
			this._cmdPositionColSettings.Text = resources.GetString("_cmdPositionColSettings.Text");
			this._cmdPositionColSettings.ToolTipText = resources.GetString("_cmdPositionColSettings.ToolTipText");
			this._cmdPositionColSettings.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionColumnSettings_Click);
			// 
			// _lnkMenPreview
			// 
			this._lnkMenPreview.Command = this._cmdPreviewShow;
			// 
			// _cmdPreviewShow
			// 
			this._cmdPreviewShow.Category = resources.GetString("_cmdPreviewShow.Category");
			this._cmdPreviewShow.CheckAutoToggle = true;
			this._cmdPreviewShow.Checked = true;
			this._cmdPreviewShow.Name = "_cmdPreviewShow";
			this._cmdPreviewShow.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPreviewShow.Shortcut")));
			this._cmdPreviewShow.Text = resources.GetString("_cmdPreviewShow.Text");
			this._cmdPreviewShow.ToolTipText = resources.GetString("_cmdPreviewShow.ToolTipText");
			this._cmdPreviewShow.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPreviewShow_Click);
			// 
			// _submenExport
			// 
			this._submenExport.Category = resources.GetString("_submenExport.Category");
			this._submenExport.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkMenExportFile,
            this._lnkMenExportFloppy,
            this._lnkMenExportEmail});
			this._submenExport.Name = "_submenExport";
			this._submenExport.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_submenExport.Shortcut")));
			this._submenExport.Text = resources.GetString("_submenExport.Text");
			this._submenExport.ToolTipText = resources.GetString("_submenExport.ToolTipText");
			// 
			// _lnkMenExportFile
			// 
			this._lnkMenExportFile.Command = this._cmdPositionExportFile;
			// 
			// _cmdPositionExportFile
			// 
			this._cmdPositionExportFile.Category = resources.GetString("_cmdPositionExportFile.Category");
			this._cmdPositionExportFile.ImageIndex = 12;
			this._cmdPositionExportFile.Name = "_cmdPositionExportFile";
			this._cmdPositionExportFile.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionExportFile.Shortcut")));
			this._cmdPositionExportFile.Text = resources.GetString("_cmdPositionExportFile.Text");
			this._cmdPositionExportFile.ToolTipText = resources.GetString("_cmdPositionExportFile.ToolTipText");
			this._cmdPositionExportFile.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionExportFile_Click);
			// 
			// _lnkMenExportFloppy
			// 
			this._lnkMenExportFloppy.Command = this._cmdPositionExportFloppy;
			// 
			// _cmdPositionExportFloppy
			// 
			this._cmdPositionExportFloppy.Category = resources.GetString("_cmdPositionExportFloppy.Category");
			this._cmdPositionExportFloppy.ImageIndex = 13;
			this._cmdPositionExportFloppy.Name = "_cmdPositionExportFloppy";
			this._cmdPositionExportFloppy.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionExportFloppy.Shortcut")));
			this._cmdPositionExportFloppy.Text = resources.GetString("_cmdPositionExportFloppy.Text");
			this._cmdPositionExportFloppy.ToolTipText = resources.GetString("_cmdPositionExportFloppy.ToolTipText");
			this._cmdPositionExportFloppy.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionExportFloppy_Click);
			// 
			// _lnkMenExportEmail
			// 
			this._lnkMenExportEmail.Command = this._cmdPositionExportEmail;
			this._lnkMenExportEmail.Text = resources.GetString("_lnkMenExportEmail.Text");
			// 
			// _cmdPositionExportEmail
			// 
			this._cmdPositionExportEmail.Category = resources.GetString("_cmdPositionExportEmail.Category");
			this._cmdPositionExportEmail.ImageIndex = 11;
			this._cmdPositionExportEmail.Name = "_cmdPositionExportEmail";
			this._cmdPositionExportEmail.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionExportEmail.Shortcut")));
			this._cmdPositionExportEmail.Text = resources.GetString("_cmdPositionExportEmail.Text");
			this._cmdPositionExportEmail.ToolTipText = resources.GetString("_cmdPositionExportEmail.ToolTipText");
			this._cmdPositionExportEmail.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionExportEmail_Click);
			// 
			// _submenImport
			// 
			this._submenImport.Category = resources.GetString("_submenImport.Category");
			this._submenImport.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkImportFile,
            this._lnkImportFloppy});
			this._submenImport.Name = "_submenImport";
			this._submenImport.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_submenImport.Shortcut")));
			this._submenImport.Text = resources.GetString("_submenImport.Text");
			this._submenImport.ToolTipText = resources.GetString("_submenImport.ToolTipText");
			// 
			// _lnkImportFile
			// 
			this._lnkImportFile.Command = this._cmdPositionImportFile;
			// 
			// _cmdPositionImportFile
			// 
			this._cmdPositionImportFile.Category = resources.GetString("_cmdPositionImportFile.Category");
			this._cmdPositionImportFile.ImageIndex = 12;
			this._cmdPositionImportFile.Name = "_cmdPositionImportFile";
			this._cmdPositionImportFile.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionImportFile.Shortcut")));
			this._cmdPositionImportFile.Text = resources.GetString("_cmdPositionImportFile.Text");
			this._cmdPositionImportFile.ToolTipText = resources.GetString("_cmdPositionImportFile.ToolTipText");
			this._cmdPositionImportFile.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionImportFile_Click);
			// 
			// _lnkImportFloppy
			// 
			this._lnkImportFloppy.Command = this._cmdPositionImportFloppy;
			// 
			// _cmdPositionImportFloppy
			// 
			this._cmdPositionImportFloppy.Category = resources.GetString("_cmdPositionImportFloppy.Category");
			this._cmdPositionImportFloppy.ImageIndex = 13;
			this._cmdPositionImportFloppy.Name = "_cmdPositionImportFloppy";
			this._cmdPositionImportFloppy.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionImportFloppy.Shortcut")));
			this._cmdPositionImportFloppy.Text = resources.GetString("_cmdPositionImportFloppy.Text");
			this._cmdPositionImportFloppy.ToolTipText = resources.GetString("_cmdPositionImportFloppy.ToolTipText");
			this._cmdPositionImportFloppy.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionImportFloppy_Click);
			// 
			// _submenLock
			// 
			this._submenLock.Category = resources.GetString("_submenLock.Category");
			this._submenLock.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkSubLockOff,
            this._lnkSubLockOn});
			this._submenLock.Name = "_submenLock";
			this._submenLock.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_submenLock.Shortcut")));
			this._submenLock.Text = resources.GetString("_submenLock.Text");
			this._submenLock.ToolTipText = resources.GetString("_submenLock.ToolTipText");
			// 
			// _lnkSubLockOff
			// 
			this._lnkSubLockOff.Command = this._cmdPositionLockOff;
			this._lnkSubLockOff.Text = resources.GetString("_lnkSubLockOff.Text");
			// 
			// _cmdPositionLockOff
			// 
			this._cmdPositionLockOff.Category = resources.GetString("_cmdPositionLockOff.Category");
			this._cmdPositionLockOff.Name = "_cmdPositionLockOff";
			this._cmdPositionLockOff.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionLockOff.Shortcut")));
			this._cmdPositionLockOff.Text = resources.GetString("_cmdPositionLockOff.Text");
			this._cmdPositionLockOff.ToolTipText = resources.GetString("_cmdPositionLockOff.ToolTipText");
			this._cmdPositionLockOff.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionLockOff_Click);
			// 
			// _lnkSubLockOn
			// 
			this._lnkSubLockOn.Command = this._cmdPositionLockOn;
			this._lnkSubLockOn.Text = resources.GetString("_lnkSubLockOn.Text");
			// 
			// _cmdPositionLockOn
			// 
			this._cmdPositionLockOn.Category = resources.GetString("_cmdPositionLockOn.Category");
			this._cmdPositionLockOn.Name = "_cmdPositionLockOn";
			this._cmdPositionLockOn.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionLockOn.Shortcut")));
			this._cmdPositionLockOn.Text = resources.GetString("_cmdPositionLockOn.Text");
			this._cmdPositionLockOn.ToolTipText = resources.GetString("_cmdPositionLockOn.ToolTipText");
			this._cmdPositionLockOn.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionLockOn_Click);
			// 
			// _contextPosition
			// 
			this._contextPosition.Category = resources.GetString("_contextPosition.Category");
			this._contextPosition.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkConPosNew,
            this._lnkConPosOpen,
            this._lnkConInsertDoc,
            this._lnkConNexus,
            this._lnkConTagged,
            this._lnkConPluto,
            this._lnkConCalculate,
            this._lnkConPosDelete,
            this._lnkConPosRename,
            this._lnkConLock,
            this._lnkConPosExport,
            this._lnkConPosImport,
            this._lnkConPosDuplicate,
            this._lnkConPosCopy,
            this._lnkConPosMove,
            this._lnkConPosRefresh,
            this._lnkConPosProperty});
			this._contextPosition.Name = "_contextPosition";
			this._contextPosition.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_contextPosition.Shortcut")));
			this._contextPosition.Text = resources.GetString("_contextPosition.Text");
			this._contextPosition.ToolTipText = resources.GetString("_contextPosition.ToolTipText");
			this._contextPosition.Popup += new System.EventHandler(this._contextPosition_Popup);
			// 
			// _lnkConPosNew
			// 
			this._lnkConPosNew.Command = this._cmdPositionNew;
			// 
			// _cmdPositionNew
			// 
			this._cmdPositionNew.Category = resources.GetString("_cmdPositionNew.Category");
			this._cmdPositionNew.ImageIndex = 15;
			this._cmdPositionNew.Name = "_cmdPositionNew";
			this._cmdPositionNew.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionNew.Shortcut")));
			this._cmdPositionNew.Text = resources.GetString("_cmdPositionNew.Text");
			this._cmdPositionNew.ToolTipText = resources.GetString("_cmdPositionNew.ToolTipText");
			this._cmdPositionNew.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionNew_Click);
			// 
			// _lnkConPosOpen
			// 
			this._lnkConPosOpen.Command = this._cmdPositionOpen;
			this._lnkConPosOpen.SortOrder = 1;
			// 
			// _cmdPositionOpen
			// 
			this._cmdPositionOpen.Category = resources.GetString("_cmdPositionOpen.Category");
			this._cmdPositionOpen.ImageIndex = 16;
			this._cmdPositionOpen.Name = "_cmdPositionOpen";
			this._cmdPositionOpen.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionOpen.Shortcut")));
			this._cmdPositionOpen.Text = resources.GetString("_cmdPositionOpen.Text");
			this._cmdPositionOpen.ToolTipText = resources.GetString("_cmdPositionOpen.ToolTipText");
			this._cmdPositionOpen.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionOpen_Click);
			// 
			// _lnkConInsertDoc
			// 
			this._lnkConInsertDoc.Command = this._cmdInsertDocument;
			this._lnkConInsertDoc.SortOrder = 2;
			// 
			// _cmdInsertDocument
			// 
			this._cmdInsertDocument.Category = resources.GetString("_cmdInsertDocument.Category");
			this._cmdInsertDocument.ImageIndex = 18;
			this._cmdInsertDocument.Name = "_cmdInsertDocument";
			this._cmdInsertDocument.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdInsertDocument.Shortcut")));
			this._cmdInsertDocument.Text = resources.GetString("_cmdInsertDocument.Text");
			this._cmdInsertDocument.ToolTipText = resources.GetString("_cmdInsertDocument.ToolTipText");
			this._cmdInsertDocument.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdInsertDocument_Click);
			// 
			// _lnkConNexus
			// 
			this._lnkConNexus.Command = this._cmdPositionNexus;
			this._lnkConNexus.SortOrder = 3;
			// 
			// _cmdPositionNexus
			// 
			this._cmdPositionNexus.Category = resources.GetString("_cmdPositionNexus.Category");
			this._cmdPositionNexus.Name = "_cmdPositionNexus";
			this._cmdPositionNexus.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionNexus.Shortcut")));
			this._cmdPositionNexus.Text = resources.GetString("_cmdPositionNexus.Text");
			this._cmdPositionNexus.ToolTipText = resources.GetString("_cmdPositionNexus.ToolTipText");
			this._cmdPositionNexus.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionNexus_Click);
			// 
			// _lnkConTagged
			// 
			this._lnkConTagged.Command = this._cmdPositionTagged;
			this._lnkConTagged.SortOrder = 4;
			// 
			// _cmdPositionTagged
			// 
			this._cmdPositionTagged.Category = resources.GetString("_cmdPositionTagged.Category");
			this._cmdPositionTagged.Name = "_cmdPositionTagged";
			this._cmdPositionTagged.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionTagged.Shortcut")));
			this._cmdPositionTagged.Text = resources.GetString("_cmdPositionTagged.Text");
			this._cmdPositionTagged.ToolTipText = resources.GetString("_cmdPositionTagged.ToolTipText");
			this._cmdPositionTagged.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionTagged_Click);
			// 
			// _lnkConPluto
			// 
			this._lnkConPluto.Command = this._cmdPositionPluto;
			this._lnkConPluto.SortOrder = 5;
			// 
			// _cmdPositionPluto
			// 
			this._cmdPositionPluto.Category = resources.GetString("_cmdPositionPluto.Category");
			this._cmdPositionPluto.Name = "_cmdPositionPluto";
			this._cmdPositionPluto.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionPluto.Shortcut")));
			this._cmdPositionPluto.Text = resources.GetString("_cmdPositionPluto.Text");
			this._cmdPositionPluto.ToolTipText = resources.GetString("_cmdPositionPluto.ToolTipText");
			this._cmdPositionPluto.Visible = false;
			this._cmdPositionPluto.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionPluto_Click);
			// 
			// _lnkConCalculate
			// 
			this._lnkConCalculate.Command = this._cmdPositionCalculate;
			this._lnkConCalculate.SortOrder = 6;
			this._lnkConCalculate.Text = resources.GetString("_lnkConCalculate.Text");
			// 
			// _cmdPositionCalculate
			// 
			this._cmdPositionCalculate.Category = resources.GetString("_cmdPositionCalculate.Category");
			this._cmdPositionCalculate.Name = "_cmdPositionCalculate";
			this._cmdPositionCalculate.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionCalculate.Shortcut")));
			this._cmdPositionCalculate.Text = resources.GetString("_cmdPositionCalculate.Text");
			this._cmdPositionCalculate.ToolTipText = resources.GetString("_cmdPositionCalculate.ToolTipText");
			this._cmdPositionCalculate.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionCalculate_Click);
			// 
			// _lnkConPosDelete
			// 
			this._lnkConPosDelete.Command = this._cmdPositionDelete;
			this._lnkConPosDelete.Delimiter = true;
			this._lnkConPosDelete.SortOrder = 7;
			// 
			// _cmdPositionDelete
			// 
			this._cmdPositionDelete.Category = resources.GetString("_cmdPositionDelete.Category");
			this._cmdPositionDelete.ImageIndex = 10;
			this._cmdPositionDelete.Name = "_cmdPositionDelete";
			this._cmdPositionDelete.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionDelete.Shortcut")));
			this._cmdPositionDelete.Text = resources.GetString("_cmdPositionDelete.Text");
			this._cmdPositionDelete.ToolTipText = resources.GetString("_cmdPositionDelete.ToolTipText");
			this._cmdPositionDelete.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionDelete_Click);
			// 
			// _lnkConPosRename
			// 
			this._lnkConPosRename.Command = this._cmdPositionRename;
			this._lnkConPosRename.SortOrder = 8;
			// 
			// _cmdPositionRename
			// 
			this._cmdPositionRename.Category = resources.GetString("_cmdPositionRename.Category");
			this._cmdPositionRename.Name = "_cmdPositionRename";
			this._cmdPositionRename.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionRename.Shortcut")));
			this._cmdPositionRename.Text = resources.GetString("_cmdPositionRename.Text");
			this._cmdPositionRename.ToolTipText = resources.GetString("_cmdPositionRename.ToolTipText");
			this._cmdPositionRename.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionRename_Click);
			// 
			// _lnkConLock
			// 
			this._lnkConLock.Command = this._submenLock;
			this._lnkConLock.SortOrder = 9;
			this._lnkConLock.Text = resources.GetString("_lnkConLock.Text");
			// 
			// _lnkConPosExport
			// 
			this._lnkConPosExport.Command = this._submenExport;
			this._lnkConPosExport.Delimiter = true;
			this._lnkConPosExport.SortOrder = 10;
			this._lnkConPosExport.Text = resources.GetString("_lnkConPosExport.Text");
			// 
			// _lnkConPosImport
			// 
			this._lnkConPosImport.Command = this._submenImport;
			this._lnkConPosImport.SortOrder = 11;
			this._lnkConPosImport.Text = resources.GetString("_lnkConPosImport.Text");
			// 
			// _lnkConPosDuplicate
			// 
			this._lnkConPosDuplicate.Command = this._cmdPositionDuplicate;
			this._lnkConPosDuplicate.Delimiter = true;
			this._lnkConPosDuplicate.SortOrder = 12;
			// 
			// _cmdPositionDuplicate
			// 
			this._cmdPositionDuplicate.Category = resources.GetString("_cmdPositionDuplicate.Category");
			this._cmdPositionDuplicate.Name = "_cmdPositionDuplicate";
			this._cmdPositionDuplicate.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionDuplicate.Shortcut")));
			this._cmdPositionDuplicate.Text = resources.GetString("_cmdPositionDuplicate.Text");
			this._cmdPositionDuplicate.ToolTipText = resources.GetString("_cmdPositionDuplicate.ToolTipText");
			this._cmdPositionDuplicate.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionDuplicate_Click);
			// 
			// _lnkConPosCopy
			// 
			this._lnkConPosCopy.Command = this._cmdPositionCopy;
			this._lnkConPosCopy.SortOrder = 13;
			// 
			// _cmdPositionCopy
			// 
			this._cmdPositionCopy.Category = resources.GetString("_cmdPositionCopy.Category");
			this._cmdPositionCopy.ImageIndex = 9;
			this._cmdPositionCopy.Name = "_cmdPositionCopy";
			this._cmdPositionCopy.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionCopy.Shortcut")));
			this._cmdPositionCopy.Text = resources.GetString("_cmdPositionCopy.Text");
			this._cmdPositionCopy.ToolTipText = resources.GetString("_cmdPositionCopy.ToolTipText");
			this._cmdPositionCopy.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionCopy_Click);
			// 
			// _lnkConPosMove
			// 
			this._lnkConPosMove.Command = this._cmdPositionMove;
			this._lnkConPosMove.SortOrder = 14;
			// 
			// _cmdPositionMove
			// 
			this._cmdPositionMove.Category = resources.GetString("_cmdPositionMove.Category");
			this._cmdPositionMove.ImageIndex = 14;
			this._cmdPositionMove.Name = "_cmdPositionMove";
			this._cmdPositionMove.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionMove.Shortcut")));
			this._cmdPositionMove.Text = resources.GetString("_cmdPositionMove.Text");
			this._cmdPositionMove.ToolTipText = resources.GetString("_cmdPositionMove.ToolTipText");
			this._cmdPositionMove.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionMove_Click);
			// 
			// _lnkConPosRefresh
			// 
			this._lnkConPosRefresh.Command = this._cmdPositionRefresh;
			this._lnkConPosRefresh.Delimiter = true;
			this._lnkConPosRefresh.SortOrder = 15;
			// 
			// _cmdPositionRefresh
			// 
			this._cmdPositionRefresh.Category = resources.GetString("_cmdPositionRefresh.Category");
			this._cmdPositionRefresh.ImageIndex = 6;
			this._cmdPositionRefresh.Name = "_cmdPositionRefresh";
			this._cmdPositionRefresh.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionRefresh.Shortcut")));
			this._cmdPositionRefresh.Text = resources.GetString("_cmdPositionRefresh.Text");
			this._cmdPositionRefresh.ToolTipText = resources.GetString("_cmdPositionRefresh.ToolTipText");
			this._cmdPositionRefresh.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionRefresh_Click);
			// 
			// _lnkConPosProperty
			// 
			this._lnkConPosProperty.Command = this._cmdPositionProperty;
			this._lnkConPosProperty.Delimiter = true;
			this._lnkConPosProperty.SortOrder = 16;
			// 
			// _cmdPositionProperty
			// 
			this._cmdPositionProperty.Category = resources.GetString("_cmdPositionProperty.Category");
			this._cmdPositionProperty.ImageIndex = 7;
			this._cmdPositionProperty.Name = "_cmdPositionProperty";
			this._cmdPositionProperty.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionProperty.Shortcut")));
			this._cmdPositionProperty.Text = resources.GetString("_cmdPositionProperty.Text");
			this._cmdPositionProperty.ToolTipText = resources.GetString("_cmdPositionProperty.ToolTipText");
			this._cmdPositionProperty.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPositionProperty_Click);
			// 
			// _contextPositionHead
			// 
			this._contextPositionHead.Category = resources.GetString("_contextPositionHead.Category");
			this._contextPositionHead.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkConPositionHead});
			this._contextPositionHead.Name = "_contextPositionHead";
			this._contextPositionHead.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_contextPositionHead.Shortcut")));
			this._contextPositionHead.Text = resources.GetString("_contextPositionHead.Text");
			this._contextPositionHead.ToolTipText = resources.GetString("_contextPositionHead.ToolTipText");
			// 
			// _lnkConPositionHead
			// 
			this._lnkConPositionHead.Command = this._cmdPositionColSettings;
			this._lnkConPositionHead.Text = resources.GetString("_lnkConPositionHead.Text");
			// 
			// _submenFilter
			// 
			this._submenFilter.Category = resources.GetString("_submenFilter.Category");
			this._submenFilter.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkMenShowAll,
            this._lnkMenInArchiv,
            this._lnkMenInDocument});
			this._submenFilter.ImageIndex = 17;
			this._submenFilter.Name = "_submenFilter";
			this._submenFilter.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_submenFilter.Shortcut")));
			this._submenFilter.Text = resources.GetString("_submenFilter.Text");
			this._submenFilter.ToolTipText = resources.GetString("_submenFilter.ToolTipText");
			// 
			// _lnkMenShowAll
			// 
			this._lnkMenShowAll.Command = this._cmdShowAll;
			// 
			// _lnkMenInArchiv
			// 
			this._lnkMenInArchiv.Command = this._cmdInArchiv;
			// 
			// _lnkMenInDocument
			// 
			this._lnkMenInDocument.Command = this._cmdInDocument;
			// 
			// _imageMenu
			// 
			this._imageMenu.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit;
			this._imageMenu.ImageSize = ((System.Drawing.Size)(resources.GetObject("_imageMenu.ImageSize")));
			this._imageMenu.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("_imageMenu.ImageStream")));
			this._imageMenu.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// _commandDock
			// 
			this._commandDock.AccessibleDescription = resources.GetString("_commandDock.AccessibleDescription");
			this._commandDock.AccessibleName = resources.GetString("_commandDock.AccessibleName");
			this._commandDock.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_commandDock.Anchor")));
			this._commandDock.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_commandDock.BackgroundImage")));
			this._commandDock.Controls.Add(this._toolBar);
			this._commandDock.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_commandDock.Dock")));
			this._commandDock.Enabled = ((bool)(resources.GetObject("_commandDock.Enabled")));
			this._commandDock.Font = ((System.Drawing.Font)(resources.GetObject("_commandDock.Font")));
			this._commandDock.Id = 1;
			this._commandDock.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_commandDock.ImeMode")));
			this._commandDock.Location = ((System.Drawing.Point)(resources.GetObject("_commandDock.Location")));
			this._commandDock.Name = "_commandDock";
			this._commandDock.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_commandDock.RightToLeft")));
			this._commandDock.Size = ((System.Drawing.Size)(resources.GetObject("_commandDock.Size")));
			this._commandDock.TabIndex = ((int)(resources.GetObject("_commandDock.TabIndex")));
			this._commandDock.Text = resources.GetString("_commandDock.Text");
			this._toolTip.SetToolTip(this._commandDock, resources.GetString("_commandDock.ToolTip"));
			this._commandDock.Visible = ((bool)(resources.GetObject("_commandDock.Visible")));
			// 
			// _toolBar
			// 
			this._toolBar.AccessibleDescription = resources.GetString("_toolBar.AccessibleDescription");
			this._toolBar.AccessibleName = resources.GetString("_toolBar.AccessibleName");
			this._toolBar.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_toolBar.Anchor")));
			this._toolBar.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_toolBar.BackgroundImage")));
			this._toolBar.CommandHolder = this._commandHolder;
			this._toolBar.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkBarProjectNew,
            this._lnkBarProjectCopy,
            this._lnkBarProjectDelete,
            this._lnkBarPositionNew,
            this._lnkBarInsertDoc,
            this._lnkBarPositionOpen,
            this._lnkBarPositionCopy,
            this._lnkPositionMove,
            this._lnkBarPositionDelete,
            this._lnkBarSubMenFilter});
			this._toolBar.CustomizeOptions = ((C1.Win.C1Command.CustomizeOptionsFlags)(resources.GetObject("_toolBar.CustomizeOptions")));
			this._toolBar.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_toolBar.Dock")));
			this._toolBar.Enabled = ((bool)(resources.GetObject("_toolBar.Enabled")));
			this._toolBar.Font = ((System.Drawing.Font)(resources.GetObject("_toolBar.Font")));
			this._toolBar.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_toolBar.ImeMode")));
			this._toolBar.Location = ((System.Drawing.Point)(resources.GetObject("_toolBar.Location")));
			this._toolBar.MinButtonSize = 28;
			this._toolBar.Name = "_toolBar";
			this._toolBar.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_toolBar.RightToLeft")));
			this._toolBar.Size = ((System.Drawing.Size)(resources.GetObject("_toolBar.Size")));
			this._toolBar.TabIndex = ((int)(resources.GetObject("_toolBar.TabIndex")));
			this._toolBar.Text = resources.GetString("_toolBar.Text");
			this._toolTip.SetToolTip(this._toolBar, resources.GetString("_toolBar.ToolTip"));
			this._toolBar.Visible = ((bool)(resources.GetObject("_toolBar.Visible")));
			// 
			// _lnkBarProjectNew
			// 
			this._lnkBarProjectNew.Command = this._cmdProjectNew;
			// 
			// _lnkBarProjectCopy
			// 
			this._lnkBarProjectCopy.Command = this._cmdProjectCopy;
			// 
			// _lnkBarProjectDelete
			// 
			this._lnkBarProjectDelete.Command = this._cmdProjectDelete;
			// 
			// _lnkBarPositionNew
			// 
			this._lnkBarPositionNew.Command = this._cmdPositionNew;
			this._lnkBarPositionNew.Delimiter = true;
			// 
			// _lnkBarInsertDoc
			// 
			this._lnkBarInsertDoc.Command = this._cmdInsertDocument;
			// 
			// _lnkBarPositionOpen
			// 
			this._lnkBarPositionOpen.Command = this._cmdPositionOpen;
			// 
			// _lnkBarPositionCopy
			// 
			this._lnkBarPositionCopy.Command = this._cmdPositionCopy;
			// 
			// _lnkPositionMove
			// 
			this._lnkPositionMove.Command = this._cmdPositionMove;
			// 
			// _lnkBarPositionDelete
			// 
			this._lnkBarPositionDelete.Command = this._cmdPositionDelete;
			// 
			// _lnkBarSubMenFilter
			// 
			this._lnkBarSubMenFilter.ButtonLook = ((C1.Win.C1Command.ButtonLookFlags)((C1.Win.C1Command.ButtonLookFlags.Text | C1.Win.C1Command.ButtonLookFlags.Image)));
			this._lnkBarSubMenFilter.Command = this._submenFilter;
			this._lnkBarSubMenFilter.Delimiter = true;
			this._saveFileDialog.CheckFileExists = true;
			this._saveFileDialog.Filter = resources.GetString("_saveFileDialog.Filter");
			this._saveFileDialog.Title = resources.GetString("_saveFileDialog.Title");
			// 
			// _panelPositions
			// 
			this._panelPositions.AccessibleDescription = resources.GetString("_panelPositions.AccessibleDescription");
			this._panelPositions.AccessibleName = resources.GetString("_panelPositions.AccessibleName");
			this._panelPositions.ActivePosition = null;
			this._panelPositions.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_panelPositions.Anchor")));
			this._panelPositions.AutoScroll = ((bool)(resources.GetObject("_panelPositions.AutoScroll")));
			this._panelPositions.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_panelPositions.AutoScrollMargin")));
			this._panelPositions.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_panelPositions.AutoScrollMinSize")));
			this._panelPositions.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_panelPositions.BackgroundImage")));
			this._panelPositions.ContextMenuHead = this._contextPositionHead;
			this._panelPositions.ContextMenuRows = this._contextPosition;
			this._panelPositions.DBProject = null;
			this._panelPositions.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_panelPositions.Dock")));
			this._panelPositions.DockPadding.All = 4;
			this._panelPositions.Enabled = ((bool)(resources.GetObject("_panelPositions.Enabled")));
			this._panelPositions.Filter = AlvaNo.Projects.Controls.PanelPositions.EnumFilter.ShowAll;
			this._panelPositions.Font = ((System.Drawing.Font)(resources.GetObject("_panelPositions.Font")));
			this._panelPositions.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_panelPositions.ImeMode")));
			this._panelPositions.Location = ((System.Drawing.Point)(resources.GetObject("_panelPositions.Location")));
			this._panelPositions.Name = "_panelPositions";
			this._panelPositions.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_panelPositions.RightToLeft")));
			this._panelPositions.Size = ((System.Drawing.Size)(resources.GetObject("_panelPositions.Size")));
			this._panelPositions.TabIndex = ((int)(resources.GetObject("_panelPositions.TabIndex")));
			this._toolTip.SetToolTip(this._panelPositions, resources.GetString("_panelPositions.ToolTip"));
			this._panelPositions.Visible = ((bool)(resources.GetObject("_panelPositions.Visible")));
			this._panelPositions.PositionChanged += new AlvaNo.Projects.Controls.PanelPositions.PositionEvent(this._panelPositions_PositionChanged);
			this._panelPositions.SelectionChanged += new AlvaNo.Projects.Controls.PanelPositions.SelectEvent(this._panelPositions_SelectionChanged);
			// 
			// _layoutManager
			// 
			this._layoutManager.Parent = this;
			// 
			// _toolTip
			// 
			this._toolTip.Active = false;
			// 
			// ViewPage
			// 
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.Activate = true;
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.Controls.Add(this._panelPositions);
			this.Controls.Add(this._metafileBox);
			this.Controls.Add(this._panelProjects);
			this.Controls.Add(this._commandDock);
			this.DockBar = this._commandDock;
			this.EditMenu = this._submenEdit;
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.FileMenu = this._submenFile;
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.Name = "ViewPage";
			this._layoutManager.SetRestoreSpecific(this, true);
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.Size = ((System.Drawing.Size)(resources.GetObject("$this.Size")));
			this._toolTip.SetToolTip(this, resources.GetString("$this.ToolTip"));
			this.ViewMenu = this._submenView;
			this.PageClose += new System.EventHandler(this.ViewPage_PageClose);
			this.Load += new System.EventHandler(this.ViewPage_Load);
			this.PageShow += new System.EventHandler(this.ViewPage_PageShow);
			this.PageHide += new System.EventHandler(this.ViewPage_PageHide);
			this.LayoutState += new Zennelia.Components.LayoutStateDelegate(this.ViewPage_LayoutState);
			this.PageInit += new System.EventHandler(this.ViewPage_PageInit);
			((System.ComponentModel.ISupportInitialize)(this._commandHolder)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this._commandDock)).EndInit();
			this._commandDock.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this._layoutManager)).EndInit();
			this.ResumeLayout(false);

		}

		#endregion

		#region properties
		/// ==============================================================
		/// <summary>
		/// Die Panels der Positionen und Projekte.
		/// </summary>
		/// ==============================================================
		public AlvaNo.Projects.Controls.PanelPositions PanelPositions
		{
			get { return _panelPositions; }
		}
		public AlvaNo.Projects.Controls.PanelProjects PanelProjects
		{
			get { return _panelProjects; }
		}
		#endregion

		#region events
		/// ==============================================================
		/// <summary>
		/// Das Popup-Menu "Filter" zum ToolBar-Button "Filter" setzen.
		/// </summary>
		/// ==============================================================
		public void UpdateFilter()
		{
			// Works like a radio group: all three checks are cleared, then exactly one is set,
			// with any filter other than InDocument or InArchiv falling back to Show All; call it
			// after every change to _panelPositions.Filter.
			_cmdShowAll.Checked = false;
			_cmdInArchiv.Checked = false;
			_cmdInDocument.Checked = false;
			switch (_panelPositions.Filter)
			{
				case AlvaNo.Projects.Controls.PanelPositions.EnumFilter.InDocument: 
					_cmdInDocument.Checked = true;
					break;
				case AlvaNo.Projects.Controls.PanelPositions.EnumFilter.InArchiv: 
					_cmdInArchiv.Checked = true;
					break;
				default: 
					_cmdShowAll.Checked = true;
					break;
			}
		}

		/// ==============================================================
		/// <summary>
		/// Das Vorschaubild anzeigen.
		/// </summary>
		/// ==============================================================
		private void ShowPreview(Zennelia.DB.Position dbPosition)
		{
			// Stays null unless a position with a Program and a non-zero Preview handle is given;
			// a null metafile leaves the default control color as background.
			System.Drawing.Imaging.Metafile metafile = null;
			if (dbPosition != null)
			{
				if (dbPosition.Program != null)
				{
					IntPtr pMetafile = dbPosition.Preview;
					if (pMetafile != IntPtr.Zero)
					{
						// With deleteEmf true the Metafile takes over the handle and deletes it
						// when the Metafile is disposed.
						metafile = new System.Drawing.Imaging.Metafile(pMetafile, true);
					}
					else
					{
						// Only this branch clears Image; a null position or one without Program
						// leaves Image as it was and only sets Metafile to null below.
						_metafileBox.Image = null;
					}
				}
			}
			_metafileBox.BackColor = (metafile != null) ? _previewBackColor : System.Windows.Forms.Control.DefaultBackColor;
			_metafileBox.Metafile = metafile;
		}

		/// ==============================================================
		/// <summary>
		/// Die PositionPanels aktuallisieren.
		/// </summary>
		/// ==============================================================
		public void OnPositionEvent(object sender, Zennelia.DB.EventArgs e)
		{
			// Events for any project other than the controller's current one are dropped, compared
			// by reference, and nothing happens while no project is selected.
			Zennelia.DB.Project dbProject =  _controller.DBProject;
			if (dbProject == null) return;
			if (e.Project != dbProject) return;
			switch (e.Action)
			{
				// Actions that keep the set of rows (change, rename, visibility) redraw one row;
				// delete, save, new and archive reload the whole table.
				case Zennelia.DB.Action.PositionChanged: 
					_panelPositions.RefreshPosition(e.Position);
					break;
				case Zennelia.DB.Action.PositionDelete: 
					_panelPositions.RefreshTable();
					break;
				case Zennelia.DB.Action.PositionRename: 
					_panelPositions.RefreshPosition(e.Position);
					break;
				case Zennelia.DB.Action.PositionSave: 
					_panelPositions.RefreshTable();
					break;
				case Zennelia.DB.Action.PositionNew: 
					_panelPositions.RefreshTable();
					break;
				case Zennelia.DB.Action.PositionArchiv: 
					_panelPositions.RefreshTable();
					break;
				case Zennelia.DB.Action.PositionVisible: 
					_panelPositions.RefreshPosition(e.Position);
					break;
				case Zennelia.DB.Action.PositionLock: 
					// Unlocking re-renders the preview from the event's position, whether or not
					// that row is selected; locking leaves the preview unchanged.
					if (e.Position.Lock == false) ShowPreview(e.Position);
					_panelPositions.RefreshPosition(e.Position);
					break;
			}
			// Runs for every event of the current project, including actions not listed above, so
			// its row in the project list stays current.
			_panelProjects.Refresh(e.Project);
		}

		/// ==============================================================
		/// <summary>
		/// Anzeige aktuallisieren.
		/// </summary>
		/// ==============================================================
		public void OnProjectListChanged(System.Object sender, System.EventArgs e)
		{
			// Rebuilds the list from scratch, then enables the document page only while
			// AlvaNo.MainFrame.ProjectList holds at least one project.
			_panelProjects.CreateList();
			if (ViewManager.DocumentController != null)
			{
				ViewManager.DocumentController.ViewPage.SetEnabled(AlvaNo.MainFrame.ProjectList.Count > 0);
			}
		}

		/// ==============================================================
		/// <summary>
		/// Anzeige aktuallisieren.
		/// </summary>
		/// ==============================================================
		public void OnProjectEvent(object sender, Zennelia.DB.EventArgs e)
		{
			// The document page is updated only when the list holds 0 or 1 projects; e.g. a delete
			// leaving 0 projects disables it, and a first new project enables it.
			if (AlvaNo.MainFrame.ProjectList.Count < 2)
			{
				if (ViewManager.DocumentController != null)
				{
					ViewManager.DocumentController.ViewPage.SetEnabled(AlvaNo.MainFrame.ProjectList.Count > 0);
				}
			}
			switch (e.Action)
			{
				case Zennelia.DB.Action.ProjectChanged: 
					// Reloads the project with Update(false), redraws its row, reloads the
					// position table if this project is on display, and then keeps it selected.
					e.Project.Update(false);
					_panelProjects.Refresh(e.Project);
					if (e.Project == _panelProjects.DBProject)
					{
						_panelPositions.RefreshTable();
					}
					_panelProjects.SelectProject(e.Project);
					break;
				// Copy, delete, move, remove and list changes rebuild the whole list; a new
				// project is only appended, a rename redraws one row, and attribute changes do
				// nothing.
				case Zennelia.DB.Action.ProjectCopy: 
					_panelProjects.CreateList();
					break;
				case Zennelia.DB.Action.ProjectDelete: 
					_panelProjects.CreateList();
					break;
				case Zennelia.DB.Action.ProjectMove: 
					_panelProjects.CreateList();
					break;
				case Zennelia.DB.Action.ProjectNew: 
					_panelProjects.Append(e.Project);
					break;
				case Zennelia.DB.Action.ProjectRename: 
					_panelProjects.Refresh(e.Project);
					break;
				case Zennelia.DB.Action.ProjectRemove: 
					_panelProjects.CreateList();
					break;
				case Zennelia.DB.Action.ProjectList: 
					_panelProjects.CreateList();
					break;
				case Zennelia.DB.Action.ProjectAttribut: 
						break;
			}
			// The title follows the project the list panel holds, not e.Project; with none
			// selected Title keeps its last value, but ShowTitle still runs.
			if (_panelProjects.DBProject != null)
			{
				Title = _panelProjects.DBProject.Name;
			}
			ShowTitle();
		}

		/// ==============================================================
		/// <summary>
		/// Menü-Befehle.
		/// </summary>
		/// ==============================================================
		private void _cmdPositionNew_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// Creates the position in the current project and passes the current position along,
			// which is null while no row is selected.
			_controller.CmdPosition.New(_controller.DBProject, _controller.DBPosition);
		}

		private void _cmdPositionDelete_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdPosition.Delete();
		}

		private void _cmdPositionOpen_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdPosition.Edit();
		}

		private void _cmdPositionRename_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdPosition.Rename();
		}

		private void _cmdPositionDuplicate_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdPosition.Duplicate();
		}

		private void _cmdPositionMove_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdPosition.Move();
		}

		private void _cmdPositionCopy_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdPosition.Copy();
		}

		/// <summary>
		/// Both lock entries make the same processor call and differ only in the flag.
		/// </summary>
		private void _cmdPositionLockOff_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdPosition.Lock(false);
		}

		private void _cmdPositionLockOn_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdPosition.Lock(true);
		}

		private void _cmdPositionExport_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			Zennelia.Common.Facilities.MessageCommingSoon("PositionExport");
		}

		/// <summary>
		/// The three export entries differ only in the destination passed to CmdPosition.Export.
		/// </summary>
		private void _cmdPositionExportFile_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdPosition.Export(AlvaNo.Common.Processor.EnumDest.File);
		}

		private void _cmdPositionExportEmail_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdPosition.Export(AlvaNo.Common.Processor.EnumDest.Mail);
		}

		private void _cmdPositionExportFloppy_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdPosition.Export(AlvaNo.Common.Processor.EnumDest.Disk);
		}

		private void _cmdPositionImportFile_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// Imports go through CmdProject, not CmdPosition; the file and floppy entries differ
			// only in the source passed.
			_controller.CmdProject.Import(AlvaNo.Common.Processor.Source.File);
		}

		private void _cmdPositionImportFloppy_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdProject.Import(AlvaNo.Common.Processor.Source.Disk);
		}

		private void _cmdPositionProperty_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdPosition.ShowProperty();
		}

		private void _cmdPositionRefresh_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// A click raised by the keyboard shortcut is handed to the base page's
			// TranslateShortcut and does no refresh here; only menu and toolbar clicks reload the
			// current project with Refresh(true).
			if (e.ClickSource == ClickSourceEnum.Shortcut)
			{
				TranslateShortcut(sender);
				return;
			}
			

			if (_controller.DBProject != null)
			{
				_controller.DBProject.Refresh(true);
			}
		}

		/// ==============================================================
		/// <summary>
		/// ToolBar-Button "Vorschau" auslösen.
		/// </summary>
		/// ==============================================================
		private void _cmdPreviewShow_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// _cmdPreviewShow auto-toggles its check and starts checked with the preview shown, so
			// Checked is read as the wanted state: the first click unchecks and hides, the next
			// shows again.
			if (e.CallerLink.Command.Checked)
			{
				_dockingManager.ShowContent(_contentPreview);
			}
			else
			{
				_dockingManager.HideContent(_contentPreview);
			}
		}

		private void _cmdPrintList_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// The print entry of the project menus prints the positions panel's list.
			_panelPositions.PrintList();
		}

		private void _cmdProjectColumns_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			Zennelia.Common.Facilities.MessageCommingSoon("ProjectColumns");
		}

		private void _cmdProjectCopy_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdProject.Copy();
		}

		private void _cmdProjectDelete_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdProject.Delete();
		}

		private void _cmdProjectLock_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			Zennelia.Common.Facilities.MessageCommingSoon("ProjectLock");
		}

		private void _cmdProjectMove_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdProject.Move();
		}

		private void _cmdProjectNew_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdProject.New();
		}

		private void _cmdProjectFind_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdProject.AddSelected();
		}

		private void _cmdProjectOpen_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// Switches to the document page only when Open reports success; a double-click-style
			// open from the project list goes the same way.
			if (_controller.CmdProject.Open())
			{
				ViewManager.SelectPage(typeof(AlvaNo.Document.ViewPage));
			}
		}

		private void _cmdProjectProperty_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdProject.Property();
		}

		private void _cmdProjectRename_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdProject.Rename();
		}

		private void _cmdProjectRemove_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdProject.Remove();
		}

		private void _panelProjects_ProjectChanged(object sender, AlvaNo.Common.ProjectEventArgs e)
		{
			// The selected project goes to the controller, the positions panel and, when present,
			// ViewManager.ActiveProject, which ViewPage_PageShow reads back.
			_controller.DBProject = e.Project;
			_panelPositions.DBProject = e.Project;
			_panelPositions.Invalidate(true);
			_panelProjects.Refresh(e.Project);
			if (e.Project != null)
			{
				// ContextEnable(true) also enables Open, so the version check must follow it:
				// Version 0 leaves Open disabled and Convert enabled, and any other version the
				// reverse.
				ContextEnable(true);
				bool version0 = (e.Project.Version == 0);
				_cmdProjectOpen.Enabled = (!version0);
				_cmdProjectConvert.Enabled = version0;
				Title = e.Project.Name;
			}
			else
			{
				// With no project every project command is disabled and the title cleared; Convert
				// keeps whatever state it had.
				_cmdProjectOpen.Enabled = false;
				ContextEnable(false);
				Title = "";
			}
			if (ViewManager != null)
			{
				ViewManager.ActiveProject = e.Project;
			}
			ShowTitle();
		}

		private void _panelProjects_OnProjectOpen(object sender, EventArgs e)
		{
			if (_controller.CmdProject.Open())
			{
				ViewManager.SelectPage(typeof(AlvaNo.Document.ViewPage));
			}
		}

		private void ViewPage_PageInit(object sender, System.EventArgs e)
		{
			// Registers each position command, plus the Export and Lock submenus, with CmdPosition
			// under its action, so CmdPosition holds the commands for each action.
			_controller.CmdPosition.CommandAdd(AlvaNo.Common.Processor.Position.Action.Copy, 		_cmdPositionCopy);
			_controller.CmdPosition.CommandAdd(AlvaNo.Common.Processor.Position.Action.Delete, 		_cmdPositionDelete);
			_controller.CmdPosition.CommandAdd(AlvaNo.Common.Processor.Position.Action.Duplicate, 	_cmdPositionDuplicate);
			_controller.CmdPosition.CommandAdd(AlvaNo.Common.Processor.Position.Action.Edit, 		_cmdPositionOpen);
			_controller.CmdPosition.CommandAdd(AlvaNo.Common.Processor.Position.Action.Move, 		_cmdPositionMove);
			_controller.CmdPosition.CommandAdd(AlvaNo.Common.Processor.Position.Action.Property, 	_cmdPositionProperty);
			_controller.CmdPosition.CommandAdd(AlvaNo.Common.Processor.Position.Action.Rename, 		_cmdPositionRename);
			_controller.CmdPosition.CommandAdd(AlvaNo.Common.Processor.Position.Action.Export, 		_submenExport);
			_controller.CmdPosition.CommandAdd(AlvaNo.Common.Processor.Position.Action.Lock, 		_submenLock);
			// Hands the controller's current project to the list panel once the page is
			// initialised.
			_panelProjects.DBProject = _controller.DBProject;
		}

		/// ==============================================================
		/// <summary>
		/// Neue Position für die Vorschau ist markiert.
		/// </summary>
		/// ==============================================================
		private void _panelPositions_PositionChanged(object sender, AlvaNo.Projects.Controls.PositionEventArgs e)
		{
			// The controller's position is set before the preview and command states, so later
			// commands act on this row.
			_controller.DBPosition = e.DBPosition;
			ShowPreview(e.DBPosition);
			// No position, or one in a Version 0 project, disables insert and calculate; otherwise
			// insert follows the Archiv flag, e.g. Archiv false leaves Insert disabled and
			// Calculate enabled.
			if (e.DBPosition == null || e.DBPosition.Project.Version == 0)
			{
				_cmdInsertDocument.Enabled = false;
				_cmdPositionCalculate.Enabled = false;
				return;
			}
			_cmdInsertDocument.Enabled = e.DBPosition.Archiv;
			_cmdPositionCalculate.Enabled = true;
		}

		private void _cmdProjectAdd_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.CmdProject.AddSelected();
		}

		/// ==============================================================
		/// <summary>
		/// Auf die ViewsSeite wird umgeschaltet
		/// </summary>
		/// ==============================================================
		private void ViewPage_PageShow(object sender, System.EventArgs e)
		{
			// When the page is shown again, the list follows the project chosen elsewhere through
			// ViewManager; the assignment is skipped if nothing changed.
			Zennelia.DB.Project project = ViewManager.ActiveProject;
			if (_panelProjects.DBProject != project)
			{
				_panelProjects.DBProject = project;
			}
			// Open is enabled only for a non-null project whose Version is not 0, the same rule as
			// in _panelProjects_ProjectChanged.
			_cmdProjectOpen.Enabled = (project != null && project.Version != 0);
		}

		private void _contextProject_Popup(object sender, EventArgs e)
		{
		}

		/// ==============================================================
		/// <summary>
		/// Das ContextMenü "_contextPosition" wird angezeigt.
		/// </summary>
		/// ==============================================================
		private void _contextPosition_Popup(object sender, EventArgs e)
		{
			// With several rows marked, the selection list is handed to CmdPosition before
			// UpdateUI, so the command states reflect all of them.
			if (_panelPositions.MultiSelected)
			{
				_controller.CmdPosition.Selected = _panelPositions.Selected;
			}
			_controller.CmdPosition.UpdateUI();
			if (_controller.DBProject != null)
			{
				_contextPosition.Enabled = true;
				// For a Version 0 project, insert, calculate and export are disabled after
				// UpdateUI, so these states override what UpdateUI set; with no project the whole
				// menu is disabled.
				if (_controller.DBProject.Version == 0)
				{
					_cmdInsertDocument.Enabled = false;
					_cmdPositionCalculate.Enabled = false;
					_submenExport.Enabled = false;
					return;
				}
			}
			else
			{
				_contextPosition.Enabled = false;
			}
		}

		/// ==============================================================
		/// <summary>
		/// Von der ViewsSeite wird umgeschaltet
		/// </summary>
		/// ==============================================================
		private void ViewPage_PageHide(object sender, System.EventArgs e)
		{
		}

		/// ==============================================================
		/// <summary>
		/// Die Anwendung wurde gestartet.
		/// </summary>
		/// ==============================================================
		private void ViewPage_Load(object sender, System.EventArgs e)
		{
			// Skips startup work when the page runs inside the designer.
			if (DesignMode) return;
			AlvaNo.MainFrame.HideSplash();
			_panelProjects.CreateList();
			UpdateFilter();
			// The project list is sorted ascending on grid column 1 after it is built.
			_panelProjects.Grid.Sort(C1.Win.C1FlexGrid.SortFlags.Ascending, 1);
		}

		private void _cmdInDocument_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// Each filter entry sets the panel's filter first and then calls UpdateFilter, which
			// derives the check marks from that value.
			_panelPositions.Filter = AlvaNo.Projects.Controls.PanelPositions.EnumFilter.InDocument;
			UpdateFilter();
		}

		private void _cmdShowAll_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_panelPositions.Filter = AlvaNo.Projects.Controls.PanelPositions.EnumFilter.ShowAll;
			UpdateFilter();
		}

		private void _cmdInArchiv_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_panelPositions.Filter = AlvaNo.Projects.Controls.PanelPositions.EnumFilter.InArchiv;
			UpdateFilter();
		}

		private void _cmdPositionColumnSettings_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// Both column dialogs are modal and work on the grid handed to them; this one is
			// reached from the position header menu and the View menu's column submenu.
			AlvaNo.Common.Dialog.ColumnSettings dialog = new AlvaNo.Common.Dialog.ColumnSettings();
			dialog.Grid = _panelPositions.Grid;
			dialog.ShowDialog();
		}

		private void _cmdProjectColumnSettings_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			AlvaNo.Common.Dialog.ColumnSettings dialog = new AlvaNo.Common.Dialog.ColumnSettings();
			dialog.Grid = _panelProjects.Grid;
			dialog.ShowDialog();
		}

		private void _panelProjects_Click(object sender, System.EventArgs e)
		{
		}

		/// ==============================================================
		/// <summary>
		/// Alle ContextMenüs dieser Seite Ein- bzw. Ausschalten.
		/// </summary>
		/// ==============================================================
		private void ContextEnable(bool enable)
		{
			// Switches the listed project commands on or off together, and with them every menu
			// and toolbar link to them; New, Find, Convert, Refresh and Mail are not part of this
			// set.
			_cmdPrintList.Enabled = enable;
			_submenDelete.Enabled = enable;
			_cmdProjectOpen.Enabled = enable;
			_cmdProjectRename.Enabled = enable;
			_cmdProjectLock.Enabled = enable;
			_cmdProjectCopy.Enabled = enable;
			_cmdProjectMove.Enabled = enable;
			_cmdProjectProperty.Enabled = enable;
		}

		/// ==============================================================
		/// <summary>
		/// Popup-Menu der Projektliste.
		/// </summary>
		/// ==============================================================
		private void _panelProjects_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			// Runs for any mouse button: the project commands are switched off, then the project
			// menu is shown at the cursor in this page's client coordinates;
			// _panelProjects_ProjectChanged is the only caller that switches them back on.
			ContextEnable(false);
			_contextProject.ShowContextMenu(this, this.PointToClient(System.Windows.Forms.Cursor.Position));
		}

		/// ==============================================================
		/// <summary>
		/// Komunikation mit der "Document.ViewPage".
		/// </summary>
		/// ==============================================================
		private void _cmdInsertDocument_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			Zennelia.DB.Position dbPosition = _panelPositions.DBPosition;
			ArrayList selected = _panelPositions.Selected;
			// Nothing happens for an empty selection; otherwise all selected positions go to the
			// controller's DocumentInsert.
			if (selected.Count > 0)
			{
				_controller.DocumentInsert(selected);
			}
		}

		/// ==============================================================
		/// <summary>
		/// Speichern bzw. wiederherstellen der Formular-Attribute.
		/// </summary>
		/// ==============================================================
		private void ViewPage_LayoutState(object sender, Zennelia.Components.LayoutEventArgs e)
		{
			if (e.Action == Zennelia.Components.EnumStateAction.Restore)
			{
				// A missing DockState gives the empty default, and values of 5 characters or fewer
				// are skipped, so the docking layout built in the constructor stays.
				string state = e.XmlSection.ChildString("DockState", "");
				if (state.Length > 5)
				{
					// The value is Base64 text of the stream written by the store branch; a value
					// that is not valid Base64 throws FormatException, which this branch does not
					// catch.
					byte[] Buffer = System.Convert.FromBase64String(state);
					System.IO.MemoryStream ms = new System.IO.MemoryStream(Buffer);
					_dockingManager.LoadConfigFromStream(ms);
				}
			}
			else // Store
			{
				System.IO.MemoryStream ms = new System.IO.MemoryStream();
				try
				{
					ms.Seek(0, System.IO.SeekOrigin.Begin);
					// The docking configuration is written as ASCII bytes, then stored
					// Base64-encoded so it fits into one XML string.
					_dockingManager.SaveConfigToStream(ms, System.Text.Encoding.ASCII);
					byte[] Buffer = ms.ToArray();
					String state = System.Convert.ToBase64String(Buffer);
					ms.Close();
					e.XmlSection.AssureChildString("DockState", state);
				}
				catch (System.Exception)
				{
					// A failed store returns before the grid sections below, so neither grid
					// layout is stored in that case.
					return;
				}
			}
			// Each grid stores or restores its own layout in a child section named after its
			// panel; AssureChild is used for both directions.
			Zennelia.Common.XmlSection subSection = e.XmlSection.AssureChild("_panelProjects");
			this._panelProjects.Grid.OnLayoutState(subSection, e.Action);
			subSection = e.XmlSection.AssureChild("_panelPositions");
			this._panelPositions.Grid.OnLayoutState(subSection, e.Action);
		}

		/// ==============================================================
		/// <summary>
		/// Ein ToolTip anzeigen.
		/// </summary>
		/// ==============================================================
		private void _panelProjects_ProjectHover(object sender, AlvaNo.Common.ProjectEventArgs e)
		{
			// Shows the hovered project's file path as the grid's tooltip and turns the tooltip
			// off when the pointer is over no project; it starts inactive from
			// InitializeComponent.
			if (e.Project != null)
			{
				_toolTip.SetToolTip(_panelProjects.Grid, e.Project.FilePath);
				_toolTip.Active = true;
			}
			else
			{
				_toolTip.Active = false;
			}
		}

		private void ViewPage_PageClose(object sender, System.EventArgs e)
		{
		}

		private void _cmdContextCopy_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// Copy and Move in _contextDrop differ only in the flag passed to
			// _panelProjects.DoDragDrop: false for copy, true for move.
			_panelProjects.DoDragDrop(false);
		}

		private void _cmdContextMove_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_panelProjects.DoDragDrop(true);
		}

		#endregion

		private void _cmdProjectConvert_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			if (_controller.DBProject != null)
			{
				// The name is read before Convert runs and used afterwards to look the project up
				// in ProjectList, so the selection lands on whatever object the list holds under
				// that name; a failed Convert changes no selection.
				string name = _controller.DBProject.Name;
				if (_controller.CmdProject.Convert())
				{
					Zennelia.DB.Project project = AlvaNo.MainFrame.ProjectList.ProjectFromName(name);
					_panelProjects.SelectProject(project);
				}
			}

		}

		private void _panelPositions_SelectionChanged(object sender, EventArgs e)
		{
			// Only the multi-selection flag is passed here; the selected list itself is handed
			// over when the position context menu opens.
			_controller.CmdPosition.MultiSelected = _panelPositions.MultiSelected;
		}

		private void _cmdProjectRefresh_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// Refreshes the whole application project list, not only the selected project.
			AlvaNo.MainFrame.ProjectList.Refresh(true);
		}

		public override C1CommandHolder GetCommandHolder()
		{
			// Gives the base page the holder that owns all commands of this page.
			return _commandHolder;
		}

		private void _cmdProjectAsMail_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.SendMail();
		}

		private void _cmdPositionNexus_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// The Nexus, Pluto and Tagged entries send the selected positions with a format string
			// as it stands; an empty selection does nothing.
			ArrayList selected = _panelPositions.Selected;
			if (selected.Count > 0)
			{
				_controller.ExportPositions(selected, "NEXUS");
			}
		}

		private void _cmdPositionPluto_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			ArrayList selected = _panelPositions.Selected;
			if (selected.Count > 0)
			{
				_controller.ExportPositions(selected, "PLUTO");
			}
		}

		private void _cmdPositionTagged_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			ArrayList selected = _panelPositions.Selected;
			if (selected.Count > 0)
			{
				_controller.ExportPositions(selected, "tags");
			}
		}

		private void _cmdPositionCalculate_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// Works on the selected positions; the command is enabled only by
			// _panelPositions_PositionChanged, for a position whose project's Version is not 0.
			ArrayList selected = _panelPositions.Selected;
			if (selected.Count > 0)
			{
				_controller.Calculate(selected);
			}
		}
	}
}
