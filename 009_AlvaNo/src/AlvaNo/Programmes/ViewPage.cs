/*
 * Displays program groups as a tree on the left and the programs of the selected group as a
 * sortable list on the right, with C1 commands shared by the toolbar, the File and View menus and
 * two context menus. Selecting a tree node fills the list through Group.ShowGroup and stores that
 * group in the list's Tag, which the paste, drop, delete, property and rename handlers read back.
 * The Controller handles the group collection, the held program selection, new groups and
 * programs, and launching. Files dropped on the list or on a tree node become programs through
 * AddProgramms. Programs dragged from the list carry the controller's selection to a group through
 * AddSelected. Column widths are written to the profile when the page closes and read back when it
 * initializes.
 */
using System;
using System.Data;
using System.Drawing;
using System.IO;
using System.ComponentModel;
using System.Text;
using System.Windows.Forms;

using System.Collections.Generic;
using Zennelia.Common;
using Zennelia.Controls;
using Zennelia.Components;
using Zennelia.Dialog;
using AlvaNo.Common;
using AlvaNo.Controls;
using AlvaNo.Programmes.Dialog;

using C1.C1PrintDocument;
using C1.Win.C1Command;
using C1.Win.C1PrintPreview;

namespace AlvaNo.Programmes
{
	/// <summary>
	/// Page showing the program groups and their programs.
	/// </summary>
	[Bindable(false)]
		public class ViewPage : AlvaNo.Common.ViewPage
	{
		/// <summary>
		/// Built in the constructor with this page, so it can reach the tree and list; it carries
		/// out the group and program operations the handlers ask for.
		/// </summary>
		Controller _controller;					//controller
		/// <summary>
		/// The tree's drag handlers test dropped data against this type, which lets them tell
		/// programs dragged out of the list apart from files dragged in from outside.
		/// </summary>
		internal Type typeProgramms=typeof(FLProgram []);	//type of the program array format
		/// <summary>
		/// Path of the RTF info file for the selected program; set by
		/// _listProgram_SelectedIndexChanged and read by _cmdShowInfo_Click, which checks that the
		/// file exists because the path can name a file that is not there.
		/// </summary>
		private string _infoFile;				//info file for the program

		//controls
		private C1.Win.C1Command.C1CommandHolder _commandHolder;
		private C1.Win.C1Command.C1ContextMenu _contextProgram;
		/// <summary>
		/// Each node's Tag holds its Group; nodes whose Tag is null are ignored by the popup, drag
		/// and command handlers.
		/// </summary>
		internal System.Windows.Forms.TreeView _treeGroup;
		private C1.Win.C1Command.C1CommandLink _lnkGroupNew;
		private C1.Win.C1Command.C1CommandLink _lnkNewProgram;
		private C1.Win.C1Command.C1CommandLink _lnkOpen;
		private C1.Win.C1Command.C1CommandLink _lnkPrint;
		private C1.Win.C1Command.C1ContextMenu _contextGroup;
		private C1.Win.C1Command.C1ContextMenu _submenNew;
		private C1.Win.C1Command.C1ContextMenu _submenFile;
		private C1.Win.C1Command.C1CommandDock _commandDock;
		private System.Windows.Forms.Panel _panelLeft;
		private System.Windows.Forms.Panel _panelRight;
		private System.Windows.Forms.Splitter _splitterV;
		private C1.Win.C1Command.C1Command _cmdViewList;
		private C1.Win.C1Command.C1Command _cmdViewLarge;
		private C1.Win.C1Command.C1Command _cmdViewSmall;
		private C1.Win.C1Command.C1Command _cmdViewDetail;
		private C1.Win.C1Command.C1ToolBar _toolBar;
		private C1.Win.C1Command.C1CommandLink _lnkBarViewLarge;
		private C1.Win.C1Command.C1CommandLink _lnkConViewLarge;
		private C1.Win.C1Command.C1CommandLink _lnkConViewDetail;
		private C1.Win.C1Command.C1Command _cmdShowInfo;
		private C1.Win.C1Command.C1CommandLink _lnkBarShowInfo;
		private C1.Win.C1Command.C1CommandLink _lnkBarViewDetail;
		private System.Windows.Forms.ImageList _imageGroup;
		private C1.Win.C1Command.C1Command _cmdShowAll;
		private System.Windows.Forms.ImageList _imageGroups;
		private C1.Win.C1Command.C1CommandLink _lnkBarShowAll;
		private C1.Win.C1Command.C1CommandLink _lnkConShowAll;
		private C1.Win.C1Command.C1CommandLink _lnkConProperty;
		private C1.Win.C1Command.C1Command _cmdGroupNew;
		private C1.Win.C1Command.C1Command _cmdProgramNew;
		private C1.Win.C1Command.C1Command _cmdProgramPrint;
		private C1.Win.C1Command.C1Command _cmdProgramProperty;
		private C1.Win.C1Command.C1Command _cmdGroupDelete;
		private C1.Win.C1Command.C1CommandLink _lnkConGroupNew;
		private C1.Win.C1Command.C1Command _cmdGroupRename;
		private C1.Win.C1Command.C1Command _cmdProgramDelete;
		private C1.Win.C1Command.C1CommandLink _lnkConGroupDelete;
		private C1.Win.C1Command.C1CommandLink _lnkConGroupRename;
		private System.Windows.Forms.Label _labelProramms;
		private System.Windows.Forms.Label _labelGroups;
		private C1.Win.C1Command.C1CommandLink _lnkConProgramNew;
		private C1.Win.C1Command.C1CommandLink _lnkConProgramStart;
		private C1.Win.C1Command.C1CommandLink _lnkConProgramDelete;
		private C1.Win.C1Command.C1Command _cmdProgramRename;
		private C1.Win.C1Command.C1CommandLink _lnkConProgramRename;
		private C1.Win.C1Command.C1CommandLink _lnkConProgramOpen;
		private C1.Win.C1Command.C1Command _cmdProgramOpen;
		private C1.Win.C1Command.C1CommandLink _lnkMenProgramDelete;
		private C1.Win.C1Command.C1ContextMenu _submenView;
		private C1.Win.C1Command.C1CommandLink _lnkMenViewDetail;
		private C1.Win.C1Command.C1CommandLink _lnkMenViewLarge;
		/// <summary>
		/// Each item's Tag holds its FLProgram, while the list's own Tag holds the Group it is
		/// currently showing.
		/// </summary>
		internal SortListView _listProgram;
		private ColumnHeader _columnProgram;
		private ColumnHeader _columnName;
		private ColumnHeader _columnVersion;
		private ColumnHeader _columnDate;
		private C1.Win.C1Command.C1CommandLink _lnkMenGroupNew;
		private C1.Win.C1Command.C1CommandLink _lnkMenProgramNew;
		private C1.Win.C1Command.C1CommandLink _lnkBarGroupNew;
		private C1.Win.C1Command.C1CommandLink _lnkBarGroupDelete;
		private C1.Win.C1Command.C1CommandLink _lnkBarProgramNew;
		/// <summary>
		/// Restores the left panel's location and the list's column widths, as registered through
		/// SetRestoreLocation and SetRestoreColumnsWidth.
		/// </summary>
		private LayoutManager _layoutManager;
		private System.Windows.Forms.ImageList _imageMenu;
		private System.Windows.Forms.ColumnHeader _columnInstalled;
		private System.Windows.Forms.ColumnHeader _columnPurchase;
		System.ComponentModel.IContainer components;


		/// <summary>
		/// InitializeComponent has to run first because the lines after it touch the controls it
		/// creates, and the controller is given this page only once those controls exist.
		/// </summary>
		public ViewPage()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
			//initialize member
			_controller=new Controller(this);
			_infoFile=null;
			// The list starts in Details view, so the detail command is checked to match.
			_cmdViewDetail.Checked=true;
			// The list sorts its items with this comparer.
			_listProgram.ListViewItemSorter=new ListViewComparer();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Contained components, such as the image lists and the layout manager, are released
			// only when Dispose is called explicitly, not from a finalizer.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(ViewPage));
			this._treeGroup = new System.Windows.Forms.TreeView();
			this._imageGroups = new System.Windows.Forms.ImageList(this.components);
			this._imageGroup = new System.Windows.Forms.ImageList(this.components);
			this._panelLeft = new System.Windows.Forms.Panel();
			this._labelGroups = new System.Windows.Forms.Label();
			this._cmdGroupNew = new C1.Win.C1Command.C1Command();
			this._cmdProgramNew = new C1.Win.C1Command.C1Command();
			this._submenNew = new C1.Win.C1Command.C1ContextMenu();
			this._lnkGroupNew = new C1.Win.C1Command.C1CommandLink();
			this._lnkNewProgram = new C1.Win.C1Command.C1CommandLink();
			this._submenFile = new C1.Win.C1Command.C1ContextMenu();
			this._lnkMenGroupNew = new C1.Win.C1Command.C1CommandLink();
			this._lnkMenProgramNew = new C1.Win.C1Command.C1CommandLink();
			this._lnkOpen = new C1.Win.C1Command.C1CommandLink();
			this._cmdProgramOpen = new C1.Win.C1Command.C1Command();
			this._lnkPrint = new C1.Win.C1Command.C1CommandLink();
			this._cmdProgramPrint = new C1.Win.C1Command.C1Command();
			this._cmdProgramProperty = new C1.Win.C1Command.C1Command();
			this._contextProgram = new C1.Win.C1Command.C1ContextMenu();
			this._lnkConProgramStart = new C1.Win.C1Command.C1CommandLink();
			this._lnkConViewLarge = new C1.Win.C1Command.C1CommandLink();
			this._cmdViewLarge = new C1.Win.C1Command.C1Command();
			this._lnkConViewDetail = new C1.Win.C1Command.C1CommandLink();
			this._cmdViewDetail = new C1.Win.C1Command.C1Command();
			this._lnkConShowAll = new C1.Win.C1Command.C1CommandLink();
			this._cmdShowAll = new C1.Win.C1Command.C1Command();
			this._lnkConProgramNew = new C1.Win.C1Command.C1CommandLink();
			this._lnkConProgramDelete = new C1.Win.C1Command.C1CommandLink();
			this._cmdProgramDelete = new C1.Win.C1Command.C1Command();
			this._lnkConProgramRename = new C1.Win.C1Command.C1CommandLink();
			this._cmdProgramRename = new C1.Win.C1Command.C1Command();
			this._lnkConProperty = new C1.Win.C1Command.C1CommandLink();
			this._cmdViewSmall = new C1.Win.C1Command.C1Command();
			this._cmdViewList = new C1.Win.C1Command.C1Command();
			this._commandHolder = new C1.Win.C1Command.C1CommandHolder();
			this._contextGroup = new C1.Win.C1Command.C1ContextMenu();
			this._lnkConGroupNew = new C1.Win.C1Command.C1CommandLink();
			this._lnkConGroupDelete = new C1.Win.C1Command.C1CommandLink();
			this._cmdGroupDelete = new C1.Win.C1Command.C1Command();
			this._lnkConGroupRename = new C1.Win.C1Command.C1CommandLink();
			this._cmdGroupRename = new C1.Win.C1Command.C1Command();
			this._cmdShowInfo = new C1.Win.C1Command.C1Command();
			this._submenView = new C1.Win.C1Command.C1ContextMenu();
			this._lnkMenViewDetail = new C1.Win.C1Command.C1CommandLink();
			this._lnkMenViewLarge = new C1.Win.C1Command.C1CommandLink();
			this._imageMenu = new System.Windows.Forms.ImageList(this.components);
			this._listProgram = new Zennelia.Controls.SortListView();
			this._columnProgram = new System.Windows.Forms.ColumnHeader();
			this._columnName = new System.Windows.Forms.ColumnHeader();
			this._columnVersion = new System.Windows.Forms.ColumnHeader();
			this._columnDate = new System.Windows.Forms.ColumnHeader();
			this._columnInstalled = new System.Windows.Forms.ColumnHeader();
			this._columnPurchase = new System.Windows.Forms.ColumnHeader();
			this._panelRight = new System.Windows.Forms.Panel();
			this._labelProramms = new System.Windows.Forms.Label();
			this._commandDock = new C1.Win.C1Command.C1CommandDock();
			this._toolBar = new C1.Win.C1Command.C1ToolBar();
			this._lnkBarGroupNew = new C1.Win.C1Command.C1CommandLink();
			this._lnkBarGroupDelete = new C1.Win.C1Command.C1CommandLink();
			this._lnkBarViewLarge = new C1.Win.C1Command.C1CommandLink();
			this._lnkBarViewDetail = new C1.Win.C1Command.C1CommandLink();
			this._lnkConProgramOpen = new C1.Win.C1Command.C1CommandLink();
			this._lnkMenProgramDelete = new C1.Win.C1Command.C1CommandLink();
			this._lnkBarProgramNew = new C1.Win.C1Command.C1CommandLink();
			this._lnkBarShowAll = new C1.Win.C1Command.C1CommandLink();
			this._lnkBarShowInfo = new C1.Win.C1Command.C1CommandLink();
			this._splitterV = new System.Windows.Forms.Splitter();
			this._layoutManager = new Zennelia.Components.LayoutManager(this.components);
			this._panelLeft.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this._commandHolder)).BeginInit();
			this._panelRight.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this._commandDock)).BeginInit();
			this._commandDock.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this._layoutManager)).BeginInit();
			this.SuspendLayout();
			// 
			// _treeGroup
			// 
			this._treeGroup.AccessibleDescription = resources.GetString("_treeGroup.AccessibleDescription");
			this._treeGroup.AccessibleName = resources.GetString("_treeGroup.AccessibleName");
			this._treeGroup.AllowDrop = true;
			this._treeGroup.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_treeGroup.Anchor")));
			this._treeGroup.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_treeGroup.BackgroundImage")));
			this._commandHolder.SetC1ContextMenu(this._treeGroup, this._contextGroup);
			this._treeGroup.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_treeGroup.Dock")));
			this._treeGroup.Enabled = ((bool)(resources.GetObject("_treeGroup.Enabled")));
			this._treeGroup.Font = ((System.Drawing.Font)(resources.GetObject("_treeGroup.Font")));
			this._treeGroup.ForeColor = System.Drawing.SystemColors.MenuText;
			this._treeGroup.FullRowSelect = true;
			this._treeGroup.ImageIndex = ((int)(resources.GetObject("_treeGroup.ImageIndex")));
			this._treeGroup.ImageList = this._imageGroups;
			this._treeGroup.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_treeGroup.ImeMode")));
			this._treeGroup.Indent = ((int)(resources.GetObject("_treeGroup.Indent")));
			this._treeGroup.ItemHeight = ((int)(resources.GetObject("_treeGroup.ItemHeight")));
			this._treeGroup.Location = ((System.Drawing.Point)(resources.GetObject("_treeGroup.Location")));
			this._treeGroup.Name = "_treeGroup";
			this._treeGroup.Nodes.AddRange(new System.Windows.Forms.TreeNode[] {
#region Nodes
																																(System.Windows.Forms.TreeNode)(resources.GetObject("_treeGroup.Nodes")),
																																(System.Windows.Forms.TreeNode)(resources.GetObject("_treeGroup.Nodes1"))
#endregion
																															});
			this._treeGroup.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_treeGroup.RightToLeft")));
			this._treeGroup.SelectedImageIndex = ((int)(resources.GetObject("_treeGroup.SelectedImageIndex")));
			this._treeGroup.ShowPlusMinus = false;
			this._treeGroup.Size = ((System.Drawing.Size)(resources.GetObject("_treeGroup.Size")));
			this._treeGroup.TabIndex = ((int)(resources.GetObject("_treeGroup.TabIndex")));
			this._treeGroup.Text = resources.GetString("_treeGroup.Text");
			this._treeGroup.Visible = ((bool)(resources.GetObject("_treeGroup.Visible")));
			this._treeGroup.DragOver += new System.Windows.Forms.DragEventHandler(this._treeGroup_DragOver);
			this._treeGroup.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this._treeGroup_AfterSelect);
			this._treeGroup.DragDrop += new System.Windows.Forms.DragEventHandler(this._treeGroup_DragDrop);
			// 
			// _imageGroups
			// 
			this._imageGroups.ImageSize = ((System.Drawing.Size)(resources.GetObject("_imageGroups.ImageSize")));
			this._imageGroups.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("_imageGroups.ImageStream")));
			this._imageGroups.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// _imageGroup
			// 
			this._imageGroup.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit;
			this._imageGroup.ImageSize = ((System.Drawing.Size)(resources.GetObject("_imageGroup.ImageSize")));
			this._imageGroup.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("_imageGroup.ImageStream")));
			this._imageGroup.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// _panelLeft
			// 
			this._panelLeft.AccessibleDescription = resources.GetString("_panelLeft.AccessibleDescription");
			this._panelLeft.AccessibleName = resources.GetString("_panelLeft.AccessibleName");
			this._panelLeft.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_panelLeft.Anchor")));
			this._panelLeft.AutoScroll = ((bool)(resources.GetObject("_panelLeft.AutoScroll")));
			this._panelLeft.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_panelLeft.AutoScrollMargin")));
			this._panelLeft.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_panelLeft.AutoScrollMinSize")));
			this._panelLeft.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_panelLeft.BackgroundImage")));
			this._panelLeft.Controls.Add(this._treeGroup);
			this._panelLeft.Controls.Add(this._labelGroups);
			this._panelLeft.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_panelLeft.Dock")));
			this._panelLeft.Enabled = ((bool)(resources.GetObject("_panelLeft.Enabled")));
			this._panelLeft.Font = ((System.Drawing.Font)(resources.GetObject("_panelLeft.Font")));
			this._panelLeft.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_panelLeft.ImeMode")));
			this._panelLeft.Location = ((System.Drawing.Point)(resources.GetObject("_panelLeft.Location")));
			this._panelLeft.Name = "_panelLeft";
			this._layoutManager.SetRestoreLocation(this._panelLeft, true);
			this._panelLeft.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_panelLeft.RightToLeft")));
			this._panelLeft.Size = ((System.Drawing.Size)(resources.GetObject("_panelLeft.Size")));
			this._panelLeft.TabIndex = ((int)(resources.GetObject("_panelLeft.TabIndex")));
			this._panelLeft.Text = resources.GetString("_panelLeft.Text");
			this._panelLeft.Visible = ((bool)(resources.GetObject("_panelLeft.Visible")));
			// 
			// _labelGroups
			// 
			this._labelGroups.AccessibleDescription = resources.GetString("_labelGroups.AccessibleDescription");
			this._labelGroups.AccessibleName = resources.GetString("_labelGroups.AccessibleName");
			this._labelGroups.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelGroups.Anchor")));
			this._labelGroups.AutoSize = ((bool)(resources.GetObject("_labelGroups.AutoSize")));
			this._labelGroups.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this._labelGroups.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelGroups.Dock")));
			this._labelGroups.Enabled = ((bool)(resources.GetObject("_labelGroups.Enabled")));
			this._labelGroups.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this._labelGroups.Font = ((System.Drawing.Font)(resources.GetObject("_labelGroups.Font")));
			this._labelGroups.Image = ((System.Drawing.Image)(resources.GetObject("_labelGroups.Image")));
			this._labelGroups.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelGroups.ImageAlign")));
			this._labelGroups.ImageIndex = ((int)(resources.GetObject("_labelGroups.ImageIndex")));
			this._labelGroups.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelGroups.ImeMode")));
			this._labelGroups.Location = ((System.Drawing.Point)(resources.GetObject("_labelGroups.Location")));
			this._labelGroups.Name = "_labelGroups";
			this._labelGroups.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelGroups.RightToLeft")));
			this._labelGroups.Size = ((System.Drawing.Size)(resources.GetObject("_labelGroups.Size")));
			this._labelGroups.TabIndex = ((int)(resources.GetObject("_labelGroups.TabIndex")));
			this._labelGroups.Text = resources.GetString("_labelGroups.Text");
			this._labelGroups.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelGroups.TextAlign")));
			this._labelGroups.Visible = ((bool)(resources.GetObject("_labelGroups.Visible")));
			// 
			// _cmdGroupNew
			// 
			this._cmdGroupNew.Category = resources.GetString("_cmdGroupNew.Category");
			this._cmdGroupNew.ImageIndex = 3;
			this._cmdGroupNew.Name = "_cmdGroupNew";
			this._cmdGroupNew.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdGroupNew.Shortcut")));
			this._cmdGroupNew.Text = resources.GetString("_cmdGroupNew.Text");
			this._cmdGroupNew.ToolTipText = resources.GetString("_cmdGroupNew.ToolTipText");
			this._cmdGroupNew.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdGroupNew_Click);
			// 
			// _cmdProgramNew
			// 
			this._cmdProgramNew.Category = resources.GetString("_cmdProgramNew.Category");
			this._cmdProgramNew.ImageIndex = 5;
			this._cmdProgramNew.Name = "_cmdProgramNew";
			this._cmdProgramNew.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProgramNew.Shortcut")));
			this._cmdProgramNew.Text = resources.GetString("_cmdProgramNew.Text");
			this._cmdProgramNew.ToolTipText = resources.GetString("_cmdProgramNew.ToolTipText");
			this._cmdProgramNew.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProgramNew_Click);
			// 
			// _submenNew
			// 
			this._submenNew.Category = resources.GetString("_submenNew.Category");
			this._submenNew.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
																									this._lnkGroupNew,
																									this._lnkNewProgram});
			this._submenNew.Name = "_submenNew";
			this._submenNew.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_submenNew.Shortcut")));
			this._submenNew.Text = resources.GetString("_submenNew.Text");
			this._submenNew.ToolTipText = resources.GetString("_submenNew.ToolTipText");
			// 
			// _lnkGroupNew
			// 
			this._lnkGroupNew.Command = this._cmdGroupNew;
			// 
			// _lnkNewProgram
			// 
			this._lnkNewProgram.Command = this._cmdProgramNew;
			this._lnkNewProgram.Text = resources.GetString("_lnkNewProgram.Text");
			// 
			// _submenFile
			// 
			this._submenFile.Category = resources.GetString("_submenFile.Category");
			this._submenFile.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
																									   this._lnkMenGroupNew,
																									   this._lnkMenProgramNew,
																									   this._lnkOpen,
																									   this._lnkPrint});
			this._submenFile.Name = "_submenFile";
			this._submenFile.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_submenFile.Shortcut")));
			this._submenFile.Text = resources.GetString("_submenFile.Text");
			this._submenFile.ToolTipText = resources.GetString("_submenFile.ToolTipText");
			// 
			// _lnkMenGroupNew
			// 
			this._lnkMenGroupNew.Command = this._cmdGroupNew;
			// 
			// _lnkMenProgramNew
			// 
			this._lnkMenProgramNew.Command = this._cmdProgramNew;
			// 
			// _lnkOpen
			// 
			this._lnkOpen.Command = this._cmdProgramOpen;
			this._lnkOpen.Text = resources.GetString("_lnkOpen.Text");
			// 
			// _cmdProgramOpen
			// 
			this._cmdProgramOpen.Category = resources.GetString("_cmdProgramOpen.Category");
			this._cmdProgramOpen.ImageIndex = 4;
			this._cmdProgramOpen.Name = "_cmdProgramOpen";
			this._cmdProgramOpen.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProgramOpen.Shortcut")));
			this._cmdProgramOpen.Text = resources.GetString("_cmdProgramOpen.Text");
			this._cmdProgramOpen.ToolTipText = resources.GetString("_cmdProgramOpen.ToolTipText");
			this._cmdProgramOpen.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProgramOpen_Click);
			// 
			// _lnkPrint
			// 
			this._lnkPrint.Command = this._cmdProgramPrint;
			this._lnkPrint.Text = resources.GetString("_lnkPrint.Text");
			// 
			// _cmdProgramPrint
			// 
			this._cmdProgramPrint.Category = resources.GetString("_cmdProgramPrint.Category");
			this._cmdProgramPrint.Enabled = false;
			this._cmdProgramPrint.ImageIndex = 9;
			this._cmdProgramPrint.Name = "_cmdProgramPrint";
			this._cmdProgramPrint.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProgramPrint.Shortcut")));
			this._cmdProgramPrint.Text = resources.GetString("_cmdProgramPrint.Text");
			this._cmdProgramPrint.ToolTipText = resources.GetString("_cmdProgramPrint.ToolTipText");
			// 
			// _cmdProgramProperty
			// 
			this._cmdProgramProperty.Category = resources.GetString("_cmdProgramProperty.Category");
			this._cmdProgramProperty.ImageIndex = 8;
			this._cmdProgramProperty.Name = "_cmdProgramProperty";
			this._cmdProgramProperty.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProgramProperty.Shortcut")));
			this._cmdProgramProperty.Text = resources.GetString("_cmdProgramProperty.Text");
			this._cmdProgramProperty.ToolTipText = resources.GetString("_cmdProgramProperty.ToolTipText");
			this._cmdProgramProperty.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProgramProperty_Click);
			// 
			// _contextProgram
			// 
			this._contextProgram.Category = resources.GetString("_contextProgram.Category");
			this._contextProgram.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
																										 this._lnkConProgramStart,
																										 this._lnkConViewLarge,
																										 this._lnkConViewDetail,
																										 this._lnkConShowAll,
																										 this._lnkConProgramNew,
																										 this._lnkConProgramDelete,
																										 this._lnkConProgramRename,
																										 this._lnkConProperty});
			this._contextProgram.DropDown = true;
			this._contextProgram.Name = "_contextProgram";
			this._contextProgram.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_contextProgram.Shortcut")));
			this._contextProgram.Text = resources.GetString("_contextProgram.Text");
			this._contextProgram.ToolTipText = resources.GetString("_contextProgram.ToolTipText");
			this._contextProgram.Popup += new System.EventHandler(this._contextProgram_Popup);
			// 
			// _lnkConProgramStart
			// 
			this._lnkConProgramStart.Command = this._cmdProgramOpen;
			// 
			// _lnkConViewLarge
			// 
			this._lnkConViewLarge.Command = this._cmdViewLarge;
			this._lnkConViewLarge.Delimiter = true;
			// 
			// _cmdViewLarge
			// 
			this._cmdViewLarge.Category = resources.GetString("_cmdViewLarge.Category");
			this._cmdViewLarge.ImageIndex = 2;
			this._cmdViewLarge.Name = "_cmdViewLarge";
			this._cmdViewLarge.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdViewLarge.Shortcut")));
			this._cmdViewLarge.Text = resources.GetString("_cmdViewLarge.Text");
			this._cmdViewLarge.ToolTipText = resources.GetString("_cmdViewLarge.ToolTipText");
			this._cmdViewLarge.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdViewLarge_Click);
			// 
			// _lnkConViewDetail
			// 
			this._lnkConViewDetail.Command = this._cmdViewDetail;
			// 
			// _cmdViewDetail
			// 
			this._cmdViewDetail.Category = resources.GetString("_cmdViewDetail.Category");
			this._cmdViewDetail.ImageIndex = 1;
			this._cmdViewDetail.Name = "_cmdViewDetail";
			this._cmdViewDetail.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdViewDetail.Shortcut")));
			this._cmdViewDetail.Text = resources.GetString("_cmdViewDetail.Text");
			this._cmdViewDetail.ToolTipText = resources.GetString("_cmdViewDetail.ToolTipText");
			this._cmdViewDetail.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdViewDetail_Click);
			// 
			// _lnkConShowAll
			// 
			this._lnkConShowAll.Command = this._cmdShowAll;
			this._lnkConShowAll.Delimiter = true;
			// 
			// _cmdShowAll
			// 
			this._cmdShowAll.Category = resources.GetString("_cmdShowAll.Category");
			this._cmdShowAll.CheckAutoToggle = true;
			this._cmdShowAll.ImageIndex = 6;
			this._cmdShowAll.Name = "_cmdShowAll";
			this._cmdShowAll.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdShowAll.Shortcut")));
			this._cmdShowAll.Text = resources.GetString("_cmdShowAll.Text");
			this._cmdShowAll.ToolTipText = resources.GetString("_cmdShowAll.ToolTipText");
			this._cmdShowAll.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdShowAll_Click);
			// 
			// _lnkConProgramNew
			// 
			this._lnkConProgramNew.Command = this._cmdProgramNew;
			this._lnkConProgramNew.Delimiter = true;
			// 
			// _lnkConProgramDelete
			// 
			this._lnkConProgramDelete.Command = this._cmdProgramDelete;
			// 
			// _cmdProgramDelete
			// 
			this._cmdProgramDelete.Category = resources.GetString("_cmdProgramDelete.Category");
			this._cmdProgramDelete.ImageIndex = 0;
			this._cmdProgramDelete.Name = "_cmdProgramDelete";
			this._cmdProgramDelete.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProgramDelete.Shortcut")));
			this._cmdProgramDelete.Text = resources.GetString("_cmdProgramDelete.Text");
			this._cmdProgramDelete.ToolTipText = resources.GetString("_cmdProgramDelete.ToolTipText");
			this._cmdProgramDelete.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProgramDelete_Click);
			// 
			// _lnkConProgramRename
			// 
			this._lnkConProgramRename.Command = this._cmdProgramRename;
			// 
			// _cmdProgramRename
			// 
			this._cmdProgramRename.Category = resources.GetString("_cmdProgramRename.Category");
			this._cmdProgramRename.Enabled = false;
			this._cmdProgramRename.Name = "_cmdProgramRename";
			this._cmdProgramRename.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProgramRename.Shortcut")));
			this._cmdProgramRename.Text = resources.GetString("_cmdProgramRename.Text");
			this._cmdProgramRename.ToolTipText = resources.GetString("_cmdProgramRename.ToolTipText");
			this._cmdProgramRename.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProgramRename_Click);
			// 
			// _lnkConProperty
			// 
			this._lnkConProperty.Command = this._cmdProgramProperty;
			this._lnkConProperty.Delimiter = true;
			// 
			// _cmdViewSmall
			// 
			this._cmdViewSmall.Category = resources.GetString("_cmdViewSmall.Category");
			this._cmdViewSmall.ImageIndex = 1;
			this._cmdViewSmall.Name = "_cmdViewSmall";
			this._cmdViewSmall.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdViewSmall.Shortcut")));
			this._cmdViewSmall.Text = resources.GetString("_cmdViewSmall.Text");
			this._cmdViewSmall.ToolTipText = resources.GetString("_cmdViewSmall.ToolTipText");
			// 
			// _cmdViewList
			// 
			this._cmdViewList.Category = resources.GetString("_cmdViewList.Category");
			this._cmdViewList.ImageIndex = 1;
			this._cmdViewList.Name = "_cmdViewList";
			this._cmdViewList.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdViewList.Shortcut")));
			this._cmdViewList.Text = resources.GetString("_cmdViewList.Text");
			this._cmdViewList.ToolTipText = resources.GetString("_cmdViewList.ToolTipText");
			// 
			// _commandHolder
			// 
			this._commandHolder.Commands.Add(this._submenFile);
			this._commandHolder.Commands.Add(this._submenNew);
			this._commandHolder.Commands.Add(this._contextGroup);
			this._commandHolder.Commands.Add(this._cmdGroupDelete);
			this._commandHolder.Commands.Add(this._cmdGroupNew);
			this._commandHolder.Commands.Add(this._cmdGroupRename);
			this._commandHolder.Commands.Add(this._contextProgram);
			this._commandHolder.Commands.Add(this._cmdProgramDelete);
			this._commandHolder.Commands.Add(this._cmdProgramNew);
			this._commandHolder.Commands.Add(this._cmdProgramOpen);
			this._commandHolder.Commands.Add(this._cmdProgramProperty);
			this._commandHolder.Commands.Add(this._cmdProgramPrint);
			this._commandHolder.Commands.Add(this._cmdProgramRename);
			this._commandHolder.Commands.Add(this._cmdShowInfo);
			this._commandHolder.Commands.Add(this._cmdShowAll);
			this._commandHolder.Commands.Add(this._cmdViewList);
			this._commandHolder.Commands.Add(this._cmdViewLarge);
			this._commandHolder.Commands.Add(this._cmdViewSmall);
			this._commandHolder.Commands.Add(this._cmdViewDetail);
			this._commandHolder.Commands.Add(this._submenView);
			this._commandHolder.ImageList = this._imageMenu;
			this._commandHolder.Owner = this;
			this._commandHolder.SmoothImages = false;
			this._commandHolder.UIStrings.Content = ((string[])(resources.GetObject("_commandHolder.UIStrings.Content")));
			// 
			// _contextGroup
			// 
			this._contextGroup.Category = resources.GetString("_contextGroup.Category");
			this._contextGroup.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
																									  this._lnkConGroupNew,
																									  this._lnkConGroupDelete,
																									  this._lnkConGroupRename});
			this._contextGroup.Name = "_contextGroup";
			this._contextGroup.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_contextGroup.Shortcut")));
			this._contextGroup.Text = resources.GetString("_contextGroup.Text");
			this._contextGroup.ToolTipText = resources.GetString("_contextGroup.ToolTipText");
			this._contextGroup.Popup += new System.EventHandler(this._contextGroup_Popup);
			// 
			// _lnkConGroupNew
			// 
			this._lnkConGroupNew.Command = this._cmdGroupNew;
			// 
			// _lnkConGroupDelete
			// 
			this._lnkConGroupDelete.Command = this._cmdGroupDelete;
			// 
			// _cmdGroupDelete
			// 
			this._cmdGroupDelete.Category = resources.GetString("_cmdGroupDelete.Category");
			this._cmdGroupDelete.ImageIndex = 0;
			this._cmdGroupDelete.Name = "_cmdGroupDelete";
			this._cmdGroupDelete.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdGroupDelete.Shortcut")));
			this._cmdGroupDelete.Text = resources.GetString("_cmdGroupDelete.Text");
			this._cmdGroupDelete.ToolTipText = resources.GetString("_cmdGroupDelete.ToolTipText");
			this._cmdGroupDelete.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdGroupDelete_Click);
			// 
			// _lnkConGroupRename
			// 
			this._lnkConGroupRename.Command = this._cmdGroupRename;
			// 
			// _cmdGroupRename
			// 
			this._cmdGroupRename.Category = resources.GetString("_cmdGroupRename.Category");
			this._cmdGroupRename.Name = "_cmdGroupRename";
			this._cmdGroupRename.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdGroupRename.Shortcut")));
			this._cmdGroupRename.Text = resources.GetString("_cmdGroupRename.Text");
			this._cmdGroupRename.ToolTipText = resources.GetString("_cmdGroupRename.ToolTipText");
			this._cmdGroupRename.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdGroupRename_Click);
			// 
			// _cmdShowInfo
			// 
			this._cmdShowInfo.Category = resources.GetString("_cmdShowInfo.Category");
			this._cmdShowInfo.Enabled = false;
			this._cmdShowInfo.ImageIndex = 7;
			this._cmdShowInfo.Name = "_cmdShowInfo";
			this._cmdShowInfo.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdShowInfo.Shortcut")));
			this._cmdShowInfo.Text = resources.GetString("_cmdShowInfo.Text");
			this._cmdShowInfo.ToolTipText = resources.GetString("_cmdShowInfo.ToolTipText");
			this._cmdShowInfo.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdShowInfo_Click);
			// 
			// _submenView
			// 
			this._submenView.Category = resources.GetString("_submenView.Category");
			this._submenView.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
																									 this._lnkMenViewDetail,
																									 this._lnkMenViewLarge});
			this._submenView.Name = "_submenView";
			this._submenView.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_submenView.Shortcut")));
			this._submenView.Text = resources.GetString("_submenView.Text");
			this._submenView.ToolTipText = resources.GetString("_submenView.ToolTipText");
			// 
			// _lnkMenViewDetail
			// 
			this._lnkMenViewDetail.Command = this._cmdViewDetail;
			this._lnkMenViewDetail.Delimiter = true;
			// 
			// _lnkMenViewLarge
			// 
			this._lnkMenViewLarge.Command = this._cmdViewLarge;
			// 
			// _imageMenu
			// 
			this._imageMenu.ImageSize = ((System.Drawing.Size)(resources.GetObject("_imageMenu.ImageSize")));
			this._imageMenu.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("_imageMenu.ImageStream")));
			this._imageMenu.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// _listProgram
			// 
			this._listProgram.AccessibleDescription = resources.GetString("_listProgram.AccessibleDescription");
			this._listProgram.AccessibleName = resources.GetString("_listProgram.AccessibleName");
			this._listProgram.Alignment = ((System.Windows.Forms.ListViewAlignment)(resources.GetObject("_listProgram.Alignment")));
			this._listProgram.AllowDrop = true;
			this._commandHolder.SetC1ContextMenu(this._listProgram, this._contextProgram);
			this._listProgram.AllwaysHighlight = true;
			this._listProgram.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_listProgram.Anchor")));
			this._listProgram.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_listProgram.BackgroundImage")));
			this._listProgram.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
																							 this._columnProgram,
																							 this._columnName,
																							 this._columnVersion,
																							 this._columnDate,
																							 this._columnInstalled,
																							 this._columnPurchase});
			this._listProgram.ColumnSorters = new Zennelia.Controls.EnumSorter[] {
																				 Zennelia.Controls.EnumSorter.NoSort,
																				 Zennelia.Controls.EnumSorter.NoSort,
																				 Zennelia.Controls.EnumSorter.NoSort,
																				 Zennelia.Controls.EnumSorter.NoSort,
																				 Zennelia.Controls.EnumSorter.NoSort,
																				 Zennelia.Controls.EnumSorter.NoSort};
			this._listProgram.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_listProgram.Dock")));
			this._listProgram.Enabled = ((bool)(resources.GetObject("_listProgram.Enabled")));
			this._listProgram.Font = ((System.Drawing.Font)(resources.GetObject("_listProgram.Font")));
			this._listProgram.FullRowSelect = true;
			this._listProgram.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_listProgram.ImeMode")));
			this._listProgram.LabelWrap = ((bool)(resources.GetObject("_listProgram.LabelWrap")));
			this._listProgram.Location = ((System.Drawing.Point)(resources.GetObject("_listProgram.Location")));
			this._listProgram.Name = "_listProgram";
			this._layoutManager.SetRestoreColumnsWidth(this._listProgram, true);
			this._listProgram.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_listProgram.RightToLeft")));
			this._listProgram.ShadeColor = System.Drawing.SystemColors.ControlLight;
			this._listProgram.Size = ((System.Drawing.Size)(resources.GetObject("_listProgram.Size")));
			this._listProgram.SortColumn = 1;
			this._listProgram.TabIndex = ((int)(resources.GetObject("_listProgram.TabIndex")));
			this._listProgram.Text = resources.GetString("_listProgram.Text");
			this._listProgram.View = System.Windows.Forms.View.Details;
			this._listProgram.Visible = ((bool)(resources.GetObject("_listProgram.Visible")));
			this._listProgram.ItemActivate += new System.EventHandler(this._listProgram_ItemActivate);
			this._listProgram.SizeChanged += new System.EventHandler(this._listProgram_SizeChanged);
			this._listProgram.DoubleClick += new System.EventHandler(this._listProgram_DoubleClick);
			this._listProgram.SelectedIndexChanged += new System.EventHandler(this._listProgram_SelectedIndexChanged);
			this._listProgram.DragOver += new System.Windows.Forms.DragEventHandler(this._listProgram_DragOver);
			this._listProgram.DragDrop += new System.Windows.Forms.DragEventHandler(this._listProgram_DragDrop);
			this._listProgram.Click += new System.EventHandler(this._listProgram_Click);
			this._listProgram.ItemDrag += new System.Windows.Forms.ItemDragEventHandler(this._listProgram_ItemDrag);
			this._listProgram.Leave += new System.EventHandler(this._listProgram_Leave);
			this._listProgram.Enter += new System.EventHandler(this._listProgram_Enter);
			// 
			// _columnProgram
			// 
			this._columnProgram.Text = resources.GetString("_columnProgram.Text");
			this._columnProgram.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_columnProgram.TextAlign")));
			this._columnProgram.Width = ((int)(resources.GetObject("_columnProgram.Width")));
			// 
			// _columnName
			// 
			this._columnName.Text = resources.GetString("_columnName.Text");
			this._columnName.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_columnName.TextAlign")));
			this._columnName.Width = ((int)(resources.GetObject("_columnName.Width")));
			// 
			// _columnVersion
			// 
			this._columnVersion.Text = resources.GetString("_columnVersion.Text");
			this._columnVersion.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_columnVersion.TextAlign")));
			this._columnVersion.Width = ((int)(resources.GetObject("_columnVersion.Width")));
			// 
			// _columnDate
			// 
			this._columnDate.Text = resources.GetString("_columnDate.Text");
			this._columnDate.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_columnDate.TextAlign")));
			this._columnDate.Width = ((int)(resources.GetObject("_columnDate.Width")));
			// 
			// _columnInstalled
			// 
			this._columnInstalled.Text = resources.GetString("_columnInstalled.Text");
			this._columnInstalled.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_columnInstalled.TextAlign")));
			this._columnInstalled.Width = ((int)(resources.GetObject("_columnInstalled.Width")));
			// 
			// _columnPurchase
			// 
			this._columnPurchase.Text = resources.GetString("_columnPurchase.Text");
			this._columnPurchase.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_columnPurchase.TextAlign")));
			this._columnPurchase.Width = ((int)(resources.GetObject("_columnPurchase.Width")));
			// 
			// _panelRight
			// 
			this._panelRight.AccessibleDescription = resources.GetString("_panelRight.AccessibleDescription");
			this._panelRight.AccessibleName = resources.GetString("_panelRight.AccessibleName");
			this._panelRight.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_panelRight.Anchor")));
			this._panelRight.AutoScroll = ((bool)(resources.GetObject("_panelRight.AutoScroll")));
			this._panelRight.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_panelRight.AutoScrollMargin")));
			this._panelRight.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_panelRight.AutoScrollMinSize")));
			this._panelRight.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_panelRight.BackgroundImage")));
			this._panelRight.Controls.Add(this._listProgram);
			this._panelRight.Controls.Add(this._labelProramms);
			this._panelRight.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_panelRight.Dock")));
			this._panelRight.Enabled = ((bool)(resources.GetObject("_panelRight.Enabled")));
			this._panelRight.Font = ((System.Drawing.Font)(resources.GetObject("_panelRight.Font")));
			this._panelRight.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_panelRight.ImeMode")));
			this._panelRight.Location = ((System.Drawing.Point)(resources.GetObject("_panelRight.Location")));
			this._panelRight.Name = "_panelRight";
			this._panelRight.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_panelRight.RightToLeft")));
			this._panelRight.Size = ((System.Drawing.Size)(resources.GetObject("_panelRight.Size")));
			this._panelRight.TabIndex = ((int)(resources.GetObject("_panelRight.TabIndex")));
			this._panelRight.Text = resources.GetString("_panelRight.Text");
			this._panelRight.Visible = ((bool)(resources.GetObject("_panelRight.Visible")));
			// 
			// _labelProramms
			// 
			this._labelProramms.AccessibleDescription = resources.GetString("_labelProramms.AccessibleDescription");
			this._labelProramms.AccessibleName = resources.GetString("_labelProramms.AccessibleName");
			this._labelProramms.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelProramms.Anchor")));
			this._labelProramms.AutoSize = ((bool)(resources.GetObject("_labelProramms.AutoSize")));
			this._labelProramms.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this._labelProramms.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelProramms.Dock")));
			this._labelProramms.Enabled = ((bool)(resources.GetObject("_labelProramms.Enabled")));
			this._labelProramms.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this._labelProramms.Font = ((System.Drawing.Font)(resources.GetObject("_labelProramms.Font")));
			this._labelProramms.Image = ((System.Drawing.Image)(resources.GetObject("_labelProramms.Image")));
			this._labelProramms.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelProramms.ImageAlign")));
			this._labelProramms.ImageIndex = ((int)(resources.GetObject("_labelProramms.ImageIndex")));
			this._labelProramms.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelProramms.ImeMode")));
			this._labelProramms.Location = ((System.Drawing.Point)(resources.GetObject("_labelProramms.Location")));
			this._labelProramms.Name = "_labelProramms";
			this._labelProramms.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelProramms.RightToLeft")));
			this._labelProramms.Size = ((System.Drawing.Size)(resources.GetObject("_labelProramms.Size")));
			this._labelProramms.TabIndex = ((int)(resources.GetObject("_labelProramms.TabIndex")));
			this._labelProramms.Text = resources.GetString("_labelProramms.Text");
			this._labelProramms.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelProramms.TextAlign")));
			this._labelProramms.Visible = ((bool)(resources.GetObject("_labelProramms.Visible")));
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
			this._commandDock.Visible = ((bool)(resources.GetObject("_commandDock.Visible")));
			// 
			// _toolBar
			// 
			this._toolBar.AccessibleDescription = resources.GetString("_toolBar.AccessibleDescription");
			this._toolBar.AccessibleName = resources.GetString("_toolBar.AccessibleName");
			this._toolBar.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_toolBar.Anchor")));
			this._toolBar.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_toolBar.BackgroundImage")));
			this._toolBar.ButtonLayoutHorz = ((C1.Win.C1Command.ButtonLayoutEnum)(2));
			this._toolBar.ButtonLookEnforceVert = true;
			this._toolBar.ButtonLookHorz = C1.Win.C1Command.ButtonLookFlags.Image;
			this._toolBar.CommandHolder = this._commandHolder;
			this._toolBar.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
																								  this._lnkBarGroupNew,
																								  this._lnkBarGroupDelete,
																								  this._lnkBarViewLarge,
																								  this._lnkBarViewDetail,
																								  this._lnkConProgramOpen,
																								  this._lnkMenProgramDelete,
																								  this._lnkBarProgramNew,
																								  this._lnkBarShowAll,
																								  this._lnkBarShowInfo});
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
			this._toolBar.Visible = ((bool)(resources.GetObject("_toolBar.Visible")));
			// 
			// _lnkBarGroupNew
			// 
			this._lnkBarGroupNew.Command = this._cmdGroupNew;
			// 
			// _lnkBarGroupDelete
			// 
			this._lnkBarGroupDelete.Command = this._cmdGroupDelete;
			// 
			// _lnkBarViewLarge
			// 
			this._lnkBarViewLarge.Command = this._cmdViewLarge;
			this._lnkBarViewLarge.Delimiter = true;
			// 
			// _lnkBarViewDetail
			// 
			this._lnkBarViewDetail.Command = this._cmdViewDetail;
			this._lnkBarViewDetail.Text = resources.GetString("_lnkBarViewDetail.Text");
			this._lnkBarViewDetail.ToolTipText = resources.GetString("_lnkBarViewDetail.ToolTipText");
			// 
			// _lnkConProgramOpen
			// 
			this._lnkConProgramOpen.Command = this._cmdProgramOpen;
			this._lnkConProgramOpen.Delimiter = true;
			// 
			// _lnkMenProgramDelete
			// 
			this._lnkMenProgramDelete.Command = this._cmdProgramDelete;
			// 
			// _lnkBarProgramNew
			// 
			this._lnkBarProgramNew.Command = this._cmdProgramNew;
			// 
			// _lnkBarShowAll
			// 
			this._lnkBarShowAll.Command = this._cmdShowAll;
			this._lnkBarShowAll.Delimiter = true;
			// 
			// _lnkBarShowInfo
			// 
			this._lnkBarShowInfo.Command = this._cmdShowInfo;
			this._lnkBarShowInfo.Delimiter = true;
			// 
			// _splitterV
			// 
			this._splitterV.AccessibleDescription = resources.GetString("_splitterV.AccessibleDescription");
			this._splitterV.AccessibleName = resources.GetString("_splitterV.AccessibleName");
			this._splitterV.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_splitterV.Anchor")));
			this._splitterV.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_splitterV.BackgroundImage")));
			this._splitterV.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._splitterV.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_splitterV.Dock")));
			this._splitterV.Enabled = ((bool)(resources.GetObject("_splitterV.Enabled")));
			this._splitterV.Font = ((System.Drawing.Font)(resources.GetObject("_splitterV.Font")));
			this._splitterV.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_splitterV.ImeMode")));
			this._splitterV.Location = ((System.Drawing.Point)(resources.GetObject("_splitterV.Location")));
			this._splitterV.MinExtra = ((int)(resources.GetObject("_splitterV.MinExtra")));
			this._splitterV.MinSize = ((int)(resources.GetObject("_splitterV.MinSize")));
			this._splitterV.Name = "_splitterV";
			this._splitterV.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_splitterV.RightToLeft")));
			this._splitterV.Size = ((System.Drawing.Size)(resources.GetObject("_splitterV.Size")));
			this._splitterV.TabIndex = ((int)(resources.GetObject("_splitterV.TabIndex")));
			this._splitterV.TabStop = false;
			this._splitterV.Visible = ((bool)(resources.GetObject("_splitterV.Visible")));
			// 
			// _layoutManager
			// 
			this._layoutManager.Parent = null;
			// 
			// ViewPage
			// 
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.Controls.Add(this._panelRight);
			this.Controls.Add(this._splitterV);
			this.Controls.Add(this._panelLeft);
			this.Controls.Add(this._commandDock);
			base.DockBar = this._commandDock;
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			base.FileMenu = this._submenFile;
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.Name = "ViewPage";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.Size = ((System.Drawing.Size)(resources.GetObject("$this.Size")));
			base.ViewMenu = this._submenView;
			this.PageClose += new System.EventHandler(this.ViewPage_PageClose);
			this.PageInit += new System.EventHandler(this.ViewPage_PageInit);
			this.EditCut += new C1.Win.C1Command.ClickEventHandler(this._cmdProgramCut_Click);
			this.EditCopy += new C1.Win.C1Command.ClickEventHandler(this._cmdProgramCopy_Click);
			this.EditPaste += new C1.Win.C1Command.ClickEventHandler(this._cmdProgramPaste_Click);
			this._panelLeft.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this._commandHolder)).EndInit();
			this._panelRight.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this._commandDock)).EndInit();
			this._commandDock.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this._layoutManager)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion
		#region properities
		/// <summary>
		/// Reads and writes the check state of the show-all command; setting it does not refill the
		/// list, because the list is only refilled by the handlers that call ShowGroup.
		/// </summary>
		public bool AllVisible
		{
			get {return this._cmdShowAll.Checked;}
			set{this._cmdShowAll.Checked=value;}
		}
		#endregion
		#region methods & events
		/// <summary>
		/// Widens the last column to fill whatever width the other columns leave. Example: in a
		/// 600-pixel list whose first five columns add up to 450, the last column gets 600 - 450 -
		/// 5 = 145. If 50 pixels or fewer would remain, the last column keeps its width.
		/// </summary>
		public void AdjustProgramView()
		{
			ListView.ColumnHeaderCollection columns=this._listProgram.Columns;
			int width=0;
			int last=columns.Count-1;
			Size size=this._listProgram.Size;
			for(int i=0; i<last; i++)
			{
				ColumnHeader column=columns[i];
				width+=column.Width;
			}
			// Five pixels are held back from the list width before the remainder is given to the
			// last column.
			width=size.Width-width-5;
			if(width>50)
				columns[last].Width=width;
		}

		/// <summary>
		/// updates the delete command and the info file if a program is selected
		/// </summary>
		//---------------------------------------------------------------------------
		private void _listProgram_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// The show-info command is enabled only if one of the two candidate info files is
			// found.
			bool visible=false;
			FLProgram program=this.SelectedProgram;
			if(program !=null)
			{
				// Delete is allowed only when the group selected in the tree is not protected.
				Group group=this._treeGroup.SelectedNode.Tag as Group;
				this._cmdProgramDelete.Enabled= !group.Protected;
				// The first candidate is "fl-info-" plus the full program name plus ".rtf" in the
				// language shell path. The fallback drops the first two characters of the name, so
				// a program named "XYCalc" is tried as fl-info-XYCalc.rtf and then as
				// fl-info-Calc.rtf.
				this._infoFile=Zennelia.Environment.LanguageShellPath + @"\" + @"fl-info-" + program.Name + @".rtf";
				if(!File.Exists(this._infoFile))
				{
					this._infoFile=Zennelia.Environment.LanguageShellPath + @"\" + @"fl-info-" + program.Name.Substring(2) + @".rtf";
					if(File.Exists(this._infoFile))
						visible=true;
				}
				else
					visible=true;
			}
			else
				this._cmdProgramDelete.Enabled=false;
			this._cmdShowInfo.Enabled=visible;
		}

		//---------------------------by drag & drop------
		private void _listProgram_DragDrop(object sender, System.Windows.Forms.DragEventArgs e)
		{
			// The data holds the paths of the files dropped from outside the application.
			string[]  pathList=(string[])e.Data.GetData(DataFormats.FileDrop,false);
			// Files land in the group the list is showing, not in a group chosen by the drop
			// position.
			Group group=this._listProgram.Tag as Group;
			if(group!=null)
			{
				// Suspends repainting while the controller adds one program per path.
				this._listProgram.BeginUpdate();
				this._controller.AddProgramms(pathList, group);
				this._listProgram.EndUpdate();
			}
		}
		
		//-------------------------------------------
		private void _listProgram_DragOver(object sender, System.Windows.Forms.DragEventArgs e)
		{
			// The drop is refused by default. A Link drop is allowed only when the selected group
			// is unprotected and the data holds files, so programs dragged within the list itself
			// cannot be dropped there.
			e.Effect=DragDropEffects.None;
			TreeNode node=this._treeGroup.SelectedNode;
			if(node!=null && node.Tag!=null)
			{
				Group group=node.Tag as Group;
				if(!group.Protected)
				{
					if (!e.Data.GetDataPresent(DataFormats.FileDrop))
					{
						e.Effect = DragDropEffects.None;
						return;
					}
					e.Effect=DragDropEffects.Link;
				}
			}
		}
		//-----------------------------
		private void _listProgram_DoubleClick(object sender, System.EventArgs e)
		{
			// Only the first selected item is launched, even when more are selected.
			ListView view=(ListView)sender;
			ListView.SelectedListViewItemCollection select=view.SelectedItems;
			int count=select.Count;
			if(count>0)
			{
				ListViewItem viewItem=select[0];
				FLProgram program=(FLProgram)viewItem.Tag;
				this._controller.ExecuteProcess(program);
			}
		}
		//-------------------------------
		private void _listProgram_SizeChanged(object sender, System.EventArgs e)
		{
			AdjustProgramView();
		}
		//
		private void _listProgram_ItemActivate(object sender, System.EventArgs e)
		{
		}
		//
		private void _listProgram_Click(object sender, System.EventArgs e)
		{
		}
		//---------------------------------------------------------------------------
		private void _listProgram_ItemDrag(object sender, System.Windows.Forms.ItemDragEventArgs e)
		{
			// Uses the same selection call as Copy; a drag starts only when at least one program
			// was taken, and it offers Link, which the tree's DragOver accepts.
			int number=_controller.SetSelected(false);
			if(number>0)
				this._listProgram.DoDragDrop(this._controller.Selected, DragDropEffects.Link);
		}

		/// <summary>
		/// disable the show info
		/// </summary>
		//---------------------------------------------------------------------------
		private void _listProgram_Leave(object sender, System.EventArgs e)
		{
			// Disabled when focus leaves the list; _listProgram_Enter enables it again.
			this._cmdShowInfo.Enabled=false;
		}

		/// <summary>
		/// enable the show info
		/// </summary>
		//---------------------------------------------------------------------------
		private void _listProgram_Enter(object sender, System.EventArgs e)
		{
			// Enabled whenever something is selected, without checking for the info file again;
			// the click handler performs that check.
			if(this._listProgram.SelectedItems.Count>0)
				this._cmdShowInfo.Enabled=true;
		}

		/// <summary>
		///filled the list view from the selected group
		/// </summary>
		//---------------------------------------------------------------------------
		private void _treeGroup_AfterSelect(object sender, System.Windows.Forms.TreeViewEventArgs e)
		{
			// Selecting a node that has no Group tag leaves the list and its Tag unchanged.
			Group group=e.Node.Tag as Group;
			if(group!=null)
			{
				this._listProgram.BeginUpdate();
				// Fills the list with the group's programs, passing the show-all flag along.
				group.ShowGroup(this._listProgram,this._cmdShowAll.Checked);
				this._cmdGroupDelete.Enabled=!group.Protected;
				this._cmdGroupDelete.Enabled=!group.Protected;
				if(group.ProgramList.Count==0)
					this._cmdProgramDelete.Enabled=false;
				// The new list has no selection, so delete starts disabled; SelectedIndexChanged
				// enables it when a program is picked.
				this._cmdProgramDelete.Enabled=false;
				// Records the group now shown, for the handlers that act on the list.
				this._listProgram.Tag=group;
				this._listProgram.EndUpdate();
			}
		}

		//------------------------------------------------------
		private void _treeGroup_DragDrop(object sender, System.Windows.Forms.DragEventArgs e)
		{
			// Drag coordinates are in screen space and are converted to the tree's client space
			// before the hit test.
			Point point=new Point(e.X, e.Y);
			TreeNode node=this._treeGroup.GetNodeAt(this._treeGroup.PointToClient(point));
			if (node!=null && node.Tag!=null)
			{
				Group group=node.Tag as Group;
				// Files from outside become new programs; otherwise dragged programs are added
				// through the controller's held selection.
				if (e.Data.GetDataPresent(DataFormats.FileDrop))
				{
					string[]  pathList=(string[])e.Data.GetData(DataFormats.FileDrop);
					this._listProgram.BeginUpdate();
					this._controller.AddProgramms(pathList, group);
					this._listProgram.EndUpdate();
				}
				else if (e.Data.GetDataPresent(this.typeProgramms))
				{
					this._controller.AddSelected(group, this._cmdShowAll.Checked);
				}
				// Repaints the list once the drop has been handled.
				this._listProgram.Invalidate();
			}
		}

		//------------------------------------------------------
		private void _treeGroup_DragOver(object sender, System.Windows.Forms.DragEventArgs e)
		{
			// Only program arrays and file drops are accepted, and only over a node that has an
			// unprotected group.
			Point point=new Point(e.X, e.Y);
			if(e.Data.GetDataPresent(this.typeProgramms) || e.Data.GetDataPresent(DataFormats.FileDrop))
			{
				TreeNode node=this._treeGroup.GetNodeAt(this._treeGroup.PointToClient(point));
				Group group=node!=null ? node.Tag as Group : null;
				if(group!=null && !group.Protected)
				{
					// Selecting the hovered node raises AfterSelect, so the list switches to that
					// group while the user drags over it.
					this._treeGroup.SelectedNode=node;
					e.Effect=DragDropEffects.Link;
				}
				else
				{
					e.Effect=DragDropEffects.None;
				}
			}
			else
				e.Effect=DragDropEffects.None;
		}

		//--------------------------------------
		private void _cmdProgramPaste_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// Pastes into the group the list is showing; nothing is pasted into the controller's
			// default group.
			Group group=this._listProgram.Tag as Group;
			if(group==this._controller.UserGroups.Default)
				return;
			this._controller.AddSelected(group, this._cmdShowAll.Checked);
		}

		//---------------------------
		private void _cmdProgramCut_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// Cut passes true and Copy passes false, so the controller can tell which of the two
			// took the selection.
			_controller.SetSelected(true);
		}

		//--------------------------
		private void _cmdProgramCopy_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_controller.SetSelected(false);
		}

		//-----------------
		private void _cmdGroupNew_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// Expands the whole tree after the group is created, so the new node is visible.
			this._controller.CreateGroup();
			this._treeGroup.ExpandAll();
			this._treeGroup.Invalidate(true);
		}

		/// <summary>
		/// saves the list view columns width
		/// </summary>
		//---------------------------------------------------------------------------
		private void ViewPage_PageClose(object sender, System.EventArgs e)
		{
			// Stores every column width, in column order, under the list's "Width" key.
			Profile profile=MainFrame.Profile;
			int [] width=new int[this._listProgram.Columns.Count];
			int count=this._listProgram.Columns.Count;
			for(int i=0; i<count; i++)
				width[i]= this._listProgram.Columns[i].Width;
			profile.SaveInteger(this._listProgram,"Width",width);
		}

		/// <summary>
		/// restores the list view columns width
		/// </summary>
		//---------------------------------------------------------------------------
		private void ViewPage_PageInit(object sender, System.EventArgs e)
		{
			Profile profile=MainFrame.Profile;
			// Nothing is restored when no widths are stored or when fewer are stored than there
			// are columns; stored values beyond the column count are ignored.
			int [] width=profile.LoadInteger(this._listProgram,"Width");
			if(width==null)
				return;
			if(width.Length < this._listProgram.Columns.Count)
				return;
			int count=this._listProgram.Columns.Count;
			for(int i=0; i<count; i++)
				this._listProgram.Columns[i].Width=width[i];
		}

		/// <summary>
		///enable the program menu commands
		/// </summary>
		//---------------------------------------------------------------------------
		private void _contextProgram_Popup(object sender, System.EventArgs e)
		{
			// Stays true unless exactly one program is selected under a selected node; in that
			// case the single-item commands are disabled at the end. Example: with two items
			// selected in an unprotected group, New and Delete are enabled while Property, Rename
			// and Open are disabled.
			bool modified=true;
			if(this._treeGroup.SelectedNode !=null)
			{
				Group group=this._treeGroup.SelectedNode.Tag as Group;
				this._cmdProgramNew.Enabled= !group.Protected;
				this._cmdProgramDelete.Enabled= this._listProgram.SelectedItems.Count>0 ? !group.Protected : false;
				if(this._listProgram.SelectedItems.Count==1)
				{
					FLProgram program=this._listProgram.SelectedItems[0].Tag as FLProgram;
					this._cmdProgramProperty.Enabled=true;
					// Programs flagged IsZennelia cannot be renamed from this menu.
					this._cmdProgramRename.Enabled= !program.IsZennelia;
					this._cmdProgramOpen.Enabled=true;
					modified=false;
				}
			}
			else
			{
				this._cmdProgramNew.Enabled=false;
				this._cmdProgramDelete.Enabled=false;
			}
			if(modified)
			{
				this._cmdProgramProperty.Enabled=false;
				this._cmdProgramRename.Enabled=false;
				this._cmdProgramOpen.Enabled=false;
			}
		}
		/// <summary>
		///displayed the info of the selected program
		/// </summary>
		//---------------------------------------------------------------------------
		private void _cmdShowInfo_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			FLProgram program=this.SelectedProgram;
			if(program!=null) 
			{
				// The stored path may name a missing fallback file, so the file's existence is
				// checked before the dialog opens.
				if(this._infoFile!=null && File.Exists(this._infoFile))
				{
					InfoBox infoBox=new InfoBox();
					infoBox.CheckShowRTF=false;
					infoBox.LoadRTF(this._infoFile);
					infoBox.ShowDialog(this);
				}
			}
		}
		//---
		private void _cmdViewDetail_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// All view checks are cleared first, so only the chosen view stays checked.
			this.RemoveCheck();
			this._cmdViewDetail.Checked=true;
			this._listProgram.View= View.Details;
		}
		//---
		private void _cmdViewLarge_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			this.RemoveCheck();
			this._cmdViewLarge.Checked=true;
			this._listProgram.View= View.LargeIcon;
		}
		//----
		private void RemoveCheck()
		{
			this._cmdViewDetail.Checked=false;
			this._cmdViewList.Checked=false;
			this._cmdViewSmall.Checked=false;
			this._cmdViewLarge.Checked=false;
		}
		//----
		private void EnableIcons(bool enable)
		{
			// Gives all four view commands the same check state.
			this._cmdViewDetail.Checked=enable;
			this._cmdViewList.Checked=enable;
			this._cmdViewSmall.Checked=enable;
			this._cmdViewLarge.Checked=enable;
		}

		/// <summary>
		///enable/disable the group context menu commands
		/// </summary>
		//---------------------------------------------------------------------------
		private void _contextGroup_Popup(object sender, System.EventArgs e)
		{
			TreeNode node=this._treeGroup.SelectedNode;
			if (node!=null && node.Tag!=null)
			{
				Group group=node.Tag as Group;
				// A protected group cannot be deleted.
				this._cmdGroupDelete.Enabled = group.Protected ? false : true;
				// Rename is enabled for any group here, but _cmdGroupRename_Click itself does
				// nothing for a protected group.
				this._cmdGroupRename.Enabled = true;
			}
			else
			{
				this._cmdGroupDelete.Enabled=false;
				this._cmdGroupRename.Enabled=false;
			}
		}

		//-------------------------------
		private void _cmdGroupDelete_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			TreeNode node=this._treeGroup.SelectedNode;
			if (node!=null && node.Tag!=null)
			{
				DialogResult result= DialogResult.OK;
				// A non-empty list gets the stronger warning. Both dialogs default to the second
				// button, so pressing Enter cancels.
				if(this._listProgram.Items.Count!=0)
				{
					result=MessageBox.Show(this, "Die Programmgruppe ist nicht leer !\nSoll trotzdem gelöscht werden ?","Warnung",
						MessageBoxButtons.OKCancel,MessageBoxIcon.Question,MessageBoxDefaultButton.Button2);
				}
				else
				{
					result=MessageBox.Show(this, "Soll die Programmgruppe wirklich gelöscht werden ?","Warnung",
						MessageBoxButtons.OKCancel,MessageBoxIcon.Question,MessageBoxDefaultButton.Button2);
				}
				if(result==DialogResult.OK)
				{
					Group group=node.Tag as Group;
					// The tree node is removed only when the controller reports that it removed
					// the group.
					if(this._controller.UserGroups.RemoveGroup(group))
						node.Remove();
				}
			}
		}

		//-------------------------------
		private void _cmdProgramNew_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			TreeNode node=this._treeGroup.SelectedNode;
			if (node!=null && node.Tag!=null)
			{
				Group group=node.Tag as Group;
				if(!group.Protected)
				{
					// Programs can be created only in unprotected groups.
					this._controller.CreateProgram();
				}
			}
		}

		/// <summary>
		/// opens the program property dialog box
		/// </summary>
		//---------------------------------------------------------------------------
		private void _cmdProgramProperty_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			FLProgram program=this.SelectedProgram;
			Group group=this._listProgram.Tag as Group;
			if(program!=null && group!=null)
			{
				ProgramProperty dlg=new ProgramProperty();
				dlg.Program=program;
				if(dlg.ShowDialog(this)==DialogResult.OK)
				{
					// Name and ShortName both take the dialog's name; the working directory is
					// updated only for programs that are not IsZennelia.
					program.Name=dlg.ProgramName;
					program.ShortName=dlg.ProgramName;
					program.Description=dlg.Description;
					program.Arguments=dlg.Argument;
					if(!program.IsZennelia)
					{
						program.WorkingDirectory=dlg.Directory;
					}
				// Refills the list so the edited values are shown.
				group.ShowGroup(this._listProgram,this._cmdShowAll.Checked);
				}
			}
		}

		//---------------------
		private void _cmdProgramOpen_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			FLProgram program=this.SelectedProgram;
			if(program!=null)
			{
				this._controller.ExecuteProcess(program);
			}
		}

		//-------------------------------
		private void _cmdProgramDelete_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			Group group=this._listProgram.Tag as Group;
			int selected=this._listProgram.SelectedItems.Count;
			if(group!=null && !group.Protected && selected >0)
			{
				// The selected items are copied to an array first, because removing items from the
				// list changes SelectedItems while the loop runs.
				ListViewItem [] temp=new ListViewItem[selected];
				this._listProgram.SelectedItems.CopyTo(temp,0);
				this._listProgram.SelectedItems.Clear();
				for(int i=0; i< selected; i++)
				{
					ListViewItem item=temp[i];
					FLProgram program=(FLProgram)item.Tag;
					this._listProgram.Items.Remove(item);
					// Each program is removed from both the list and the group, so the two stay in
					// step.
					group.Remove(program);
				}
				this._listProgram.Invalidate();
			}
		}

		//----------------------------------------
		private void _cmdGroupRename_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			TreeNode node=this._treeGroup.SelectedNode;
			if (node!=null)
			{
				Group group=node.Tag as Group;
				// Protected groups cannot be renamed; a cancelled dialog or an empty name leaves
				// both the group and the node unchanged.
				if(!group.Protected)
				{
					Rename rename=new Rename(Rename.EnumDialog.GroupName);
					rename.ElementName=node.Text;
					DialogResult result=rename.ShowDialog();
					string name=rename.ElementName;
					if(result==DialogResult.OK && name.Length >0)
					{
						group.Name=name;
						node.Text=name;
					}
				}
			}
		}

		//------------------------------------------------
		private void _cmdProgramRename_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			FLProgram program=this.SelectedProgram;
			Group group=this._listProgram.Tag as Group;
			if(program!=null && group!=null)
			{
				Rename rename=new Rename(Rename.EnumDialog.ProgramName);
				rename.ElementName=program.Name;
				DialogResult result=rename.ShowDialog();
				string name=rename.ElementName;
				if(result==DialogResult.OK && name.Length >0)
				{
					group.Remove(program);		// die Gruppe führt das Programm unter seinem Namen
					program.Name=name;
					program.ShortName=name;
					// The program is added back only after both names have changed, so the group
					// holds it under the new name.
					group.Add(program);
					group.ShowGroup(this._listProgram,this._cmdShowAll.Checked);
				}
			}
		}

		//--------
		private FLProgram SelectedProgram
		{
			// Returns the program of the first selected item, or null when nothing is selected;
			// when several items are selected, only the first counts.
			get
			{
				FLProgram program=null;
				if(this._listProgram.SelectedItems.Count>0)
				{
					program=(FLProgram)this._listProgram.SelectedItems[0].Tag;
				}
				return program;
			}
		}

		//---------
		public override C1.Win.C1Command.C1CommandHolder GetCommandHolder()
		{
			// Hands out the holder that owns every command and menu on this page.
			return this._commandHolder;
		}

		//----------------------------
		private void _cmdShowAll_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// Refills the list in the same way as _treeGroup_AfterSelect, using the current
			// show-all check state.
			TreeNode node=this._treeGroup.SelectedNode;
			Group group=node!=null ? node.Tag as Group : null;
			if(group!=null)
			{
				this._listProgram.BeginUpdate();
				group.ShowGroup(this._listProgram,this._cmdShowAll.Checked);
				this._cmdGroupDelete.Enabled=!group.Protected;
				this._cmdGroupDelete.Enabled=!group.Protected;
				if(group.ProgramList.Count==0)
					this._cmdProgramDelete.Enabled=false;
				this._cmdProgramDelete.Enabled=false;
				this._listProgram.Tag=group;
				this._listProgram.EndUpdate();
			}
		}
		#endregion
	}
}
