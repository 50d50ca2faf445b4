/*
 * Shows a dialog where the user picks a program to start, from a group tree on the left and a
 * program list on the right. The constructor builds the tree with CreateGroups, storing a
 * SortedList of programs in each node's Tag. Selecting a node, or toggling the radio filter,
 * rebuilds the list through CreateGroup from that Tag. Start or a double click stores the chosen
 * FLProgram and closes with OK, so callers read Selected and CreateOnly after ShowDialog returns.
 */
using System;
using System.ComponentModel;
using System.Collections;
using System.Windows.Forms;
using System.Drawing;
using System.Data;
using System.Resources;
using Zennelia.Common;
using Zennelia.Controls;


namespace AlvaNo.Common.Dialog
{
/// <summary>
/// Programm Start im neuen Fenster
/// </summary>
public class PositionStartNew : System.Windows.Forms.Form
{
    #region Declarations
    private bool _createOnly;
    /// <summary>
    /// Holds the chosen program, which the caller reads through Selected after the dialog closes.
    /// </summary>
    private FLProgram _programSelected;
    private string[] _groupNames = new string[] {"", "Stabwerke", "Stahlbeton", "Stahlbau", "Hausdächer", "Holzbau",
                                                 "Grundbau", "Platten und Scheiben", "Mauerwerk", "Verbundbau"};


    #region Constructor
    public PositionStartNew()
    {
        //
        // Required for Windows Form Designer support
        //
        InitializeComponent();

        // The groups must exist before a node is selected, because the selection below reads their
        // Tag lists.
        CreateGroups();
        _createOnly = false;
        _programSelected = null;
        _treeGroups.ExpandAll();
        // Selecting the first group fires AfterSelect, which fills the list. This runs before the
        // image lists and sorter below are assigned, and it throws if no group passed the filter
        // in CreateGroups.
        _treeGroups.SelectedNode = _treeGroups.Nodes[0].Nodes[0];

        _listProgramms.SmallImageList = ProgramList.ImageListSmall;
        _listProgramms.LargeImageList = ProgramList.ImageListLarge;
        _listProgramms.ListViewItemSorter = new AlvaNo.Controls.ListViewComparer();
    }
    #endregion Constructor

    #region Erstellung der Gruppe und Programmliste  
    /// <summary>
    /// Erstellung des TreeViews  und Programmlister der Gruppen und Unterprogramme
    /// </summary>
    private void CreateGroups()
    {
        ProgramList pl = MainFrame.ProgramList;
        SortedList allProg = new SortedList(100);
        _treeGroups.ImageList = ProgramList.ImageListGroups;

        ICollection groups = pl.Groups.Values;
        foreach(PrgGroup grp in groups)
        {
            // Service groups and groups without programs get no node.
            if(!grp.IsService && grp.ProgramList.Count > 0)
            {
                TreeNode node = new TreeNode(grp.Name, grp.IconID, grp.IconID);
                // Each group node keeps its own copy of the group's program list, which
                // treeView1_AfterSelect later hands to CreateGroup.
                node.Tag = new SortedList(grp.ProgramList); // Progremliste speichern
                _treeGroups.Nodes[0].Nodes.Add(node);

                // Alle Programme in alle Programm
                foreach(FLProgram prg in grp.ProgramList.Values)
                {
                    // A program listed in several groups appears once in the combined list, and
                    // the first group's instance is kept.
                    if(!allProg.ContainsKey(prg.Key))
                    {
                        allProg.Add(prg.Key, prg);
                    }
                }
            }
        }
        // The root node's Tag holds every program, so selecting the root lists all of them.
        _treeGroups.Nodes[0].Tag = allProg; // Programmliste mit allen Programmen speichern
    }
          

    /// <summary>
    /// Angegebene markieren
    /// </summary>
    public FLProgram Selected
    {
        get
        {
            return _programSelected;
        }
        set
        {
            // The value is stored before the lookup, so the getter returns it even when no group
            // contains the program.
            _programSelected = value;
            // Gruppe des Program auswählen
            PrgGroup group = MainFrame.ProgramList.GroupFromProgram(value);
            if(group == null)
            {
                return; // Programm nicht eingebunden
            }
            foreach(TreeNode node in _treeGroups.Nodes[0].Nodes)
            {
                if(node.Text == group.Name)
                {
                    node.EnsureVisible();
                    // Changing the selected node fires AfterSelect, which refills the list before
                    // the item search below. Groups are matched by display text.
                    _treeGroups.SelectedNode = node;
                    // Programm markieren
                    foreach(ListViewItem item in _listProgramms.Items)
                    {
                        // Items are matched by ShortName. If the program is hidden by the
                        // purchased-only filter, no item gets selected.
                        if(item.Text == _programSelected.ShortName)
                        {
                            item.Selected = true;
                            break;
                        }
                    }
                    break;
                }
            }
        }
    }


    private void CreateGroup(SortedList programList)
    {
        // The list is cleared first, so a null list leaves it empty.
        _listProgramms.Items.Clear(); // Alle Datenzeilen löschen
        if(programList == null) return;

        foreach(FLProgram prg in programList.Values)
        {
            // Nur angeschafften Programme in gekaufter Liste
            if(_radioAvailable.Checked || prg.Purchased)
            {
                ListViewItem item = _listProgramms.Items.Add(prg.ShortName);
                item.ImageIndex = prg.IconID;
                item.Tag = prg;

                item.SubItems.Add(prg.Description); // Beschreibung
                // Sub-items follow the item text in the order short name, description, version.
                item.SubItems.Add(prg.Version);
            }
        }
    }
    #endregion Erstellung der Gruppe

    /// <summary>
    /// Programm nur erstellen, nicht starten
    /// </summary>
    public bool CreateOnly
    {
        // Only ever set to false in this class.
        get{return _createOnly;}
    }
    #endregion Declarations

    #region WindowForm-Designer
    protected override void Dispose( bool disposing )
    {
        if( disposing )
        {
            if (components != null) 
            {
                components.Dispose();
            }
        }
        base.Dispose( disposing );
    }

#region Vom Windows Form-Designer generierter Code

    //Erforderliche Designervariable.
    private System.ComponentModel.IContainer components;

    //Anmerkung: Die folgende Prozedur ist für den Windows FormDesigner erforderlich.
    //Sie kann mit dem Windows FormDesigner modifiziert werden. Verwenden Sie nicht
    //den 'code Editor.
    private System.Windows.Forms.ImageList _imageGroup;
    private System.Windows.Forms.ColumnHeader _columnDescript;
    private System.Windows.Forms.ColumnHeader _columnProgram;
    private System.Windows.Forms.Panel _panelLayer;
    private System.Windows.Forms.RadioButton _radioInstalled;
    private System.Windows.Forms.ColumnHeader _columnVersion;
    private System.Windows.Forms.RadioButton _radioAvailable;
    private C1.Win.C1Command.C1CommandDock _docBar;
    private System.Windows.Forms.Label _labelDirectory;
    private System.Windows.Forms.Button _buttonEmpty;
    private System.Windows.Forms.Button _buttonESC;
    private System.Windows.Forms.Button _buttonStart;
    private System.Windows.Forms.Splitter splitter1;
    private System.Windows.Forms.TreeView _treeGroups;
    private Zennelia.Components.LayoutManager _layoutManager;
    private Zennelia.Controls.SortListView _listProgramms;

    /// <summary>
    /// Loads most control properties from the form's resources. The layout manager restores the
    /// list's column widths and the tree's and form's locations.
    /// </summary>
    private void InitializeComponent()
    {
        this.components = new System.ComponentModel.Container();
        System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(PositionStartNew));
        this._imageGroup = new System.Windows.Forms.ImageList(this.components);
        this._columnDescript = new System.Windows.Forms.ColumnHeader();
        this._columnProgram = new System.Windows.Forms.ColumnHeader();
        this._columnVersion = new System.Windows.Forms.ColumnHeader();
        this._panelLayer = new System.Windows.Forms.Panel();
        this._listProgramms = new Zennelia.Controls.SortListView();
        this.splitter1 = new System.Windows.Forms.Splitter();
        this._treeGroups = new System.Windows.Forms.TreeView();
        this._radioAvailable = new System.Windows.Forms.RadioButton();
        this._radioInstalled = new System.Windows.Forms.RadioButton();
        this._buttonEmpty = new System.Windows.Forms.Button();
        this._buttonESC = new System.Windows.Forms.Button();
        this._buttonStart = new System.Windows.Forms.Button();
        this._docBar = new C1.Win.C1Command.C1CommandDock();
        this._labelDirectory = new System.Windows.Forms.Label();
        this._layoutManager = new Zennelia.Components.LayoutManager(this.components);
        this._panelLayer.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)(this._docBar)).BeginInit();
        this._docBar.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)(this._layoutManager)).BeginInit();
        this.SuspendLayout();
        // 
        // _imageGroup
        // 
        this._imageGroup.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit;
        this._imageGroup.ImageSize = ((System.Drawing.Size)(resources.GetObject("_imageGroup.ImageSize")));
        this._imageGroup.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("_imageGroup.ImageStream")));
        this._imageGroup.TransparentColor = System.Drawing.Color.Transparent;
        // 
        // _columnDescript
        // 
        this._columnDescript.Text = resources.GetString("_columnDescript.Text");
        this._columnDescript.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_columnDescript.TextAlign")));
        this._columnDescript.Width = ((int)(resources.GetObject("_columnDescript.Width")));
        // 
        // _columnProgram
        // 
        this._columnProgram.Text = resources.GetString("_columnProgram.Text");
        this._columnProgram.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_columnProgram.TextAlign")));
        this._columnProgram.Width = ((int)(resources.GetObject("_columnProgram.Width")));
        // 
        // _columnVersion
        // 
        this._columnVersion.Text = resources.GetString("_columnVersion.Text");
        this._columnVersion.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_columnVersion.TextAlign")));
        this._columnVersion.Width = ((int)(resources.GetObject("_columnVersion.Width")));
        // 
        // _panelLayer
        // 
        this._panelLayer.AccessibleDescription = resources.GetString("_panelLayer.AccessibleDescription");
        this._panelLayer.AccessibleName = resources.GetString("_panelLayer.AccessibleName");
        this._panelLayer.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_panelLayer.Anchor")));
        this._panelLayer.AutoScroll = ((bool)(resources.GetObject("_panelLayer.AutoScroll")));
        this._panelLayer.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_panelLayer.AutoScrollMargin")));
        this._panelLayer.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_panelLayer.AutoScrollMinSize")));
        this._panelLayer.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_panelLayer.BackgroundImage")));
        this._panelLayer.Controls.Add(this._listProgramms);
        this._panelLayer.Controls.Add(this.splitter1);
        this._panelLayer.Controls.Add(this._treeGroups);
        this._panelLayer.Controls.Add(this._radioAvailable);
        this._panelLayer.Controls.Add(this._radioInstalled);
        this._panelLayer.Controls.Add(this._buttonEmpty);
        this._panelLayer.Controls.Add(this._buttonESC);
        this._panelLayer.Controls.Add(this._buttonStart);
        this._panelLayer.Controls.Add(this._docBar);
        this._panelLayer.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_panelLayer.Dock")));
        this._panelLayer.DockPadding.Bottom = 40;
        this._panelLayer.Enabled = ((bool)(resources.GetObject("_panelLayer.Enabled")));
        this._panelLayer.Font = ((System.Drawing.Font)(resources.GetObject("_panelLayer.Font")));
        this._panelLayer.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_panelLayer.ImeMode")));
        this._panelLayer.Location = ((System.Drawing.Point)(resources.GetObject("_panelLayer.Location")));
        this._panelLayer.Name = "_panelLayer";
        this._panelLayer.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_panelLayer.RightToLeft")));
        this._panelLayer.Size = ((System.Drawing.Size)(resources.GetObject("_panelLayer.Size")));
        this._panelLayer.TabIndex = ((int)(resources.GetObject("_panelLayer.TabIndex")));
        this._panelLayer.Text = resources.GetString("_panelLayer.Text");
        this._panelLayer.Visible = ((bool)(resources.GetObject("_panelLayer.Visible")));
        // 
        // _listProgramms
        // 
        this._listProgramms.AccessibleDescription = resources.GetString("_listProgramms.AccessibleDescription");
        this._listProgramms.AccessibleName = resources.GetString("_listProgramms.AccessibleName");
        this._listProgramms.Alignment = ((System.Windows.Forms.ListViewAlignment)(resources.GetObject("_listProgramms.Alignment")));
        this._listProgramms.AllwaysHighlight = true;
        this._listProgramms.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_listProgramms.Anchor")));
        this._listProgramms.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_listProgramms.BackgroundImage")));
        this._listProgramms.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {this._columnDescript,
                                                                                         this._columnProgram,
                                                                                         this._columnVersion});
        this._listProgramms.ColumnSorters = new Zennelia.Controls.EnumSorter[3];
        this._listProgramms.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_listProgramms.Dock")));
        this._listProgramms.Enabled = ((bool)(resources.GetObject("_listProgramms.Enabled")));
        this._listProgramms.Font = ((System.Drawing.Font)(resources.GetObject("_listProgramms.Font")));
        this._listProgramms.FullRowSelect = true;
        this._listProgramms.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_listProgramms.ImeMode")));
        this._listProgramms.LabelWrap = ((bool)(resources.GetObject("_listProgramms.LabelWrap")));
        this._listProgramms.Location = ((System.Drawing.Point)(resources.GetObject("_listProgramms.Location")));
        this._listProgramms.MultiSelect = false;
        this._listProgramms.Name = "_listProgramms";
        this._layoutManager.SetRestoreColumnsWidth(this._listProgramms, true);
        this._listProgramms.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_listProgramms.RightToLeft")));
        this._listProgramms.ShadeColor = System.Drawing.SystemColors.ControlLight;
        this._listProgramms.Size = ((System.Drawing.Size)(resources.GetObject("_listProgramms.Size")));
        this._listProgramms.SortColumn = 0;
        this._listProgramms.TabIndex = ((int)(resources.GetObject("_listProgramms.TabIndex")));
        this._listProgramms.Text = resources.GetString("_listProgramms.Text");
        this._listProgramms.View = System.Windows.Forms.View.Details;
        this._listProgramms.Visible = ((bool)(resources.GetObject("_listProgramms.Visible")));
        this._listProgramms.DoubleClick += new System.EventHandler(this._listProgramms_DoubleClick);
        this._listProgramms.SelectedIndexChanged += new System.EventHandler(this._listProgramms_SelectedIndexChanged);
        // 
        // splitter1
        // 
        this.splitter1.AccessibleDescription = resources.GetString("splitter1.AccessibleDescription");
        this.splitter1.AccessibleName = resources.GetString("splitter1.AccessibleName");
        this.splitter1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("splitter1.Anchor")));
        this.splitter1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("splitter1.BackgroundImage")));
        this.splitter1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("splitter1.Dock")));
        this.splitter1.Enabled = ((bool)(resources.GetObject("splitter1.Enabled")));
        this.splitter1.Font = ((System.Drawing.Font)(resources.GetObject("splitter1.Font")));
        this.splitter1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("splitter1.ImeMode")));
        this.splitter1.Location = ((System.Drawing.Point)(resources.GetObject("splitter1.Location")));
        this.splitter1.MinExtra = ((int)(resources.GetObject("splitter1.MinExtra")));
        this.splitter1.MinSize = ((int)(resources.GetObject("splitter1.MinSize")));
        this.splitter1.Name = "splitter1";
        this.splitter1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("splitter1.RightToLeft")));
        this.splitter1.Size = ((System.Drawing.Size)(resources.GetObject("splitter1.Size")));
        this.splitter1.TabIndex = ((int)(resources.GetObject("splitter1.TabIndex")));
        this.splitter1.TabStop = false;
        this.splitter1.Visible = ((bool)(resources.GetObject("splitter1.Visible")));
        // 
        // _treeGroups
        // 
        this._treeGroups.AccessibleDescription = resources.GetString("_treeGroups.AccessibleDescription");
        this._treeGroups.AccessibleName = resources.GetString("_treeGroups.AccessibleName");
        this._treeGroups.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_treeGroups.Anchor")));
        this._treeGroups.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_treeGroups.BackgroundImage")));
        this._treeGroups.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_treeGroups.Dock")));
        this._treeGroups.Enabled = ((bool)(resources.GetObject("_treeGroups.Enabled")));
        this._treeGroups.Font = ((System.Drawing.Font)(resources.GetObject("_treeGroups.Font")));
        this._treeGroups.FullRowSelect = true;
        this._treeGroups.HideSelection = false;
        this._treeGroups.ImageIndex = ((int)(resources.GetObject("_treeGroups.ImageIndex")));
        this._treeGroups.ImageList = this._imageGroup;
        this._treeGroups.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_treeGroups.ImeMode")));
        this._treeGroups.Indent = ((int)(resources.GetObject("_treeGroups.Indent")));
        this._treeGroups.ItemHeight = ((int)(resources.GetObject("_treeGroups.ItemHeight")));
        this._treeGroups.Location = ((System.Drawing.Point)(resources.GetObject("_treeGroups.Location")));
        this._treeGroups.Name = "_treeGroups";
        this._treeGroups.Nodes.AddRange(new System.Windows.Forms.TreeNode[] {
                                                                                ((System.Windows.Forms.TreeNode)(resources.GetObject("_treeGroups.Nodes")))});
        this._layoutManager.SetRestoreLocation(this._treeGroups, true);
        this._treeGroups.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_treeGroups.RightToLeft")));
        this._treeGroups.SelectedImageIndex = ((int)(resources.GetObject("_treeGroups.SelectedImageIndex")));
        this._treeGroups.ShowPlusMinus = false;
        this._treeGroups.ShowRootLines = false;
        this._treeGroups.Size = ((System.Drawing.Size)(resources.GetObject("_treeGroups.Size")));
        this._treeGroups.TabIndex = ((int)(resources.GetObject("_treeGroups.TabIndex")));
        this._treeGroups.Text = resources.GetString("_treeGroups.Text");
        this._treeGroups.Visible = ((bool)(resources.GetObject("_treeGroups.Visible")));
        this._treeGroups.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.treeView1_AfterSelect);
        // 
        // _radioAvailable
        // 
        this._radioAvailable.AccessibleDescription = resources.GetString("_radioAvailable.AccessibleDescription");
        this._radioAvailable.AccessibleName = resources.GetString("_radioAvailable.AccessibleName");
        this._radioAvailable.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_radioAvailable.Anchor")));
        this._radioAvailable.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_radioAvailable.Appearance")));
        this._radioAvailable.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_radioAvailable.BackgroundImage")));
        this._radioAvailable.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioAvailable.CheckAlign")));
        this._radioAvailable.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_radioAvailable.Dock")));
        this._radioAvailable.Enabled = ((bool)(resources.GetObject("_radioAvailable.Enabled")));
        this._radioAvailable.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_radioAvailable.FlatStyle")));
        this._radioAvailable.Font = ((System.Drawing.Font)(resources.GetObject("_radioAvailable.Font")));
        this._radioAvailable.Image = ((System.Drawing.Image)(resources.GetObject("_radioAvailable.Image")));
        this._radioAvailable.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioAvailable.ImageAlign")));
        this._radioAvailable.ImageIndex = ((int)(resources.GetObject("_radioAvailable.ImageIndex")));
        this._radioAvailable.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_radioAvailable.ImeMode")));
        this._radioAvailable.Location = ((System.Drawing.Point)(resources.GetObject("_radioAvailable.Location")));
        this._radioAvailable.Name = "_radioAvailable";
        this._radioAvailable.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_radioAvailable.RightToLeft")));
        this._radioAvailable.Size = ((System.Drawing.Size)(resources.GetObject("_radioAvailable.Size")));
        this._radioAvailable.TabIndex = ((int)(resources.GetObject("_radioAvailable.TabIndex")));
        this._radioAvailable.Text = resources.GetString("_radioAvailable.Text");
        this._radioAvailable.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioAvailable.TextAlign")));
        this._radioAvailable.Visible = ((bool)(resources.GetObject("_radioAvailable.Visible")));
        this._radioAvailable.CheckedChanged += new System.EventHandler(this._radioAvailable_CheckedChanged);
        // 
        // _radioInstalled
        // 
        this._radioInstalled.AccessibleDescription = resources.GetString("_radioInstalled.AccessibleDescription");
        this._radioInstalled.AccessibleName = resources.GetString("_radioInstalled.AccessibleName");
        this._radioInstalled.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_radioInstalled.Anchor")));
        this._radioInstalled.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_radioInstalled.Appearance")));
        this._radioInstalled.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_radioInstalled.BackgroundImage")));
        this._radioInstalled.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioInstalled.CheckAlign")));
        this._radioInstalled.Checked = true;
        this._radioInstalled.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_radioInstalled.Dock")));
        this._radioInstalled.Enabled = ((bool)(resources.GetObject("_radioInstalled.Enabled")));
        this._radioInstalled.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_radioInstalled.FlatStyle")));
        this._radioInstalled.Font = ((System.Drawing.Font)(resources.GetObject("_radioInstalled.Font")));
        this._radioInstalled.Image = ((System.Drawing.Image)(resources.GetObject("_radioInstalled.Image")));
        this._radioInstalled.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioInstalled.ImageAlign")));
        this._radioInstalled.ImageIndex = ((int)(resources.GetObject("_radioInstalled.ImageIndex")));
        this._radioInstalled.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_radioInstalled.ImeMode")));
        this._radioInstalled.Location = ((System.Drawing.Point)(resources.GetObject("_radioInstalled.Location")));
        this._radioInstalled.Name = "_radioInstalled";
        this._radioInstalled.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_radioInstalled.RightToLeft")));
        this._radioInstalled.Size = ((System.Drawing.Size)(resources.GetObject("_radioInstalled.Size")));
        this._radioInstalled.TabIndex = ((int)(resources.GetObject("_radioInstalled.TabIndex")));
        this._radioInstalled.TabStop = true;
        this._radioInstalled.Text = resources.GetString("_radioInstalled.Text");
        this._radioInstalled.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioInstalled.TextAlign")));
        this._radioInstalled.Visible = ((bool)(resources.GetObject("_radioInstalled.Visible")));
        // 
        // _buttonEmpty
        // 
        this._buttonEmpty.AccessibleDescription = resources.GetString("_buttonEmpty.AccessibleDescription");
        this._buttonEmpty.AccessibleName = resources.GetString("_buttonEmpty.AccessibleName");
        this._buttonEmpty.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonEmpty.Anchor")));
        this._buttonEmpty.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonEmpty.BackgroundImage")));
        this._buttonEmpty.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonEmpty.Dock")));
        this._buttonEmpty.Enabled = ((bool)(resources.GetObject("_buttonEmpty.Enabled")));
        this._buttonEmpty.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonEmpty.FlatStyle")));
        this._buttonEmpty.Font = ((System.Drawing.Font)(resources.GetObject("_buttonEmpty.Font")));
        this._buttonEmpty.Image = ((System.Drawing.Image)(resources.GetObject("_buttonEmpty.Image")));
        this._buttonEmpty.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonEmpty.ImageAlign")));
        this._buttonEmpty.ImageIndex = ((int)(resources.GetObject("_buttonEmpty.ImageIndex")));
        this._buttonEmpty.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonEmpty.ImeMode")));
        this._buttonEmpty.Location = ((System.Drawing.Point)(resources.GetObject("_buttonEmpty.Location")));
        this._buttonEmpty.Name = "_buttonEmpty";
        this._buttonEmpty.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonEmpty.RightToLeft")));
        this._buttonEmpty.Size = ((System.Drawing.Size)(resources.GetObject("_buttonEmpty.Size")));
        this._buttonEmpty.TabIndex = ((int)(resources.GetObject("_buttonEmpty.TabIndex")));
        this._buttonEmpty.Text = resources.GetString("_buttonEmpty.Text");
        this._buttonEmpty.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonEmpty.TextAlign")));
        this._buttonEmpty.Visible = ((bool)(resources.GetObject("_buttonEmpty.Visible")));
        this._buttonEmpty.Click += new System.EventHandler(this._buttonEmpty_Click);
        // 
        // _buttonESC
        // 
        this._buttonESC.AccessibleDescription = resources.GetString("_buttonESC.AccessibleDescription");
        this._buttonESC.AccessibleName = resources.GetString("_buttonESC.AccessibleName");
        this._buttonESC.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonESC.Anchor")));
        this._buttonESC.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonESC.BackgroundImage")));
        this._buttonESC.DialogResult = System.Windows.Forms.DialogResult.Cancel;
        this._buttonESC.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonESC.Dock")));
        this._buttonESC.Enabled = ((bool)(resources.GetObject("_buttonESC.Enabled")));
        this._buttonESC.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonESC.FlatStyle")));
        this._buttonESC.Font = ((System.Drawing.Font)(resources.GetObject("_buttonESC.Font")));
        this._buttonESC.Image = ((System.Drawing.Image)(resources.GetObject("_buttonESC.Image")));
        this._buttonESC.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonESC.ImageAlign")));
        this._buttonESC.ImageIndex = ((int)(resources.GetObject("_buttonESC.ImageIndex")));
        this._buttonESC.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonESC.ImeMode")));
        this._buttonESC.Location = ((System.Drawing.Point)(resources.GetObject("_buttonESC.Location")));
        this._buttonESC.Name = "_buttonESC";
        this._buttonESC.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonESC.RightToLeft")));
        this._buttonESC.Size = ((System.Drawing.Size)(resources.GetObject("_buttonESC.Size")));
        this._buttonESC.TabIndex = ((int)(resources.GetObject("_buttonESC.TabIndex")));
        this._buttonESC.Text = resources.GetString("_buttonESC.Text");
        this._buttonESC.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonESC.TextAlign")));
        this._buttonESC.Visible = ((bool)(resources.GetObject("_buttonESC.Visible")));
        // 
        // _buttonStart
        // 
        this._buttonStart.AccessibleDescription = resources.GetString("_buttonStart.AccessibleDescription");
        this._buttonStart.AccessibleName = resources.GetString("_buttonStart.AccessibleName");
        this._buttonStart.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonStart.Anchor")));
        this._buttonStart.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonStart.BackgroundImage")));
        this._buttonStart.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonStart.Dock")));
        this._buttonStart.Enabled = ((bool)(resources.GetObject("_buttonStart.Enabled")));
        this._buttonStart.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonStart.FlatStyle")));
        this._buttonStart.Font = ((System.Drawing.Font)(resources.GetObject("_buttonStart.Font")));
        this._buttonStart.Image = ((System.Drawing.Image)(resources.GetObject("_buttonStart.Image")));
        this._buttonStart.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonStart.ImageAlign")));
        this._buttonStart.ImageIndex = ((int)(resources.GetObject("_buttonStart.ImageIndex")));
        this._buttonStart.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonStart.ImeMode")));
        this._buttonStart.Location = ((System.Drawing.Point)(resources.GetObject("_buttonStart.Location")));
        this._buttonStart.Name = "_buttonStart";
        this._buttonStart.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonStart.RightToLeft")));
        this._buttonStart.Size = ((System.Drawing.Size)(resources.GetObject("_buttonStart.Size")));
        this._buttonStart.TabIndex = ((int)(resources.GetObject("_buttonStart.TabIndex")));
        this._buttonStart.Text = resources.GetString("_buttonStart.Text");
        this._buttonStart.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonStart.TextAlign")));
        this._buttonStart.Visible = ((bool)(resources.GetObject("_buttonStart.Visible")));
        this._buttonStart.Click += new System.EventHandler(this._buttonStart_Click);
        // 
        // _docBar
        // 
        this._docBar.AccessibleDescription = resources.GetString("_docBar.AccessibleDescription");
        this._docBar.AccessibleName = resources.GetString("_docBar.AccessibleName");
        this._docBar.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_docBar.Anchor")));
        this._docBar.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_docBar.BackgroundImage")));
        this._docBar.Controls.Add(this._labelDirectory);
        this._docBar.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_docBar.Dock")));
        this._docBar.Enabled = ((bool)(resources.GetObject("_docBar.Enabled")));
        this._docBar.Font = ((System.Drawing.Font)(resources.GetObject("_docBar.Font")));
        this._docBar.Id = 1;
        this._docBar.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_docBar.ImeMode")));
        this._docBar.Location = ((System.Drawing.Point)(resources.GetObject("_docBar.Location")));
        this._docBar.Name = "_docBar";
        this._docBar.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_docBar.RightToLeft")));
        this._docBar.Size = ((System.Drawing.Size)(resources.GetObject("_docBar.Size")));
        this._docBar.TabIndex = ((int)(resources.GetObject("_docBar.TabIndex")));
        this._docBar.Text = resources.GetString("_docBar.Text");
        this._docBar.Visible = ((bool)(resources.GetObject("_docBar.Visible")));
        // 
        // _labelDirectory
        // 
        this._labelDirectory.AccessibleDescription = resources.GetString("_labelDirectory.AccessibleDescription");
        this._labelDirectory.AccessibleName = resources.GetString("_labelDirectory.AccessibleName");
        this._labelDirectory.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelDirectory.Anchor")));
        this._labelDirectory.AutoSize = ((bool)(resources.GetObject("_labelDirectory.AutoSize")));
        this._labelDirectory.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelDirectory.Dock")));
        this._labelDirectory.Enabled = ((bool)(resources.GetObject("_labelDirectory.Enabled")));
        this._labelDirectory.Font = ((System.Drawing.Font)(resources.GetObject("_labelDirectory.Font")));
        this._labelDirectory.Image = ((System.Drawing.Image)(resources.GetObject("_labelDirectory.Image")));
        this._labelDirectory.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDirectory.ImageAlign")));
        this._labelDirectory.ImageIndex = ((int)(resources.GetObject("_labelDirectory.ImageIndex")));
        this._labelDirectory.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelDirectory.ImeMode")));
        this._labelDirectory.Location = ((System.Drawing.Point)(resources.GetObject("_labelDirectory.Location")));
        this._labelDirectory.Name = "_labelDirectory";
        this._labelDirectory.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelDirectory.RightToLeft")));
        this._labelDirectory.Size = ((System.Drawing.Size)(resources.GetObject("_labelDirectory.Size")));
        this._labelDirectory.TabIndex = ((int)(resources.GetObject("_labelDirectory.TabIndex")));
        this._labelDirectory.Text = resources.GetString("_labelDirectory.Text");
        this._labelDirectory.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDirectory.TextAlign")));
        this._labelDirectory.Visible = ((bool)(resources.GetObject("_labelDirectory.Visible")));
        // 
        // _layoutManager
        // 
        this._layoutManager.Parent = this;
        // 
        // PositionStartNew
        // 
        this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
        this.AccessibleName = resources.GetString("$this.AccessibleName");
        this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
        this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
        this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
        this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
        this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
        this.CancelButton = this._buttonESC;
        this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
        this.Controls.Add(this._panelLayer);
        this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
        this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
        this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
        this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
        this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
        this.MaximizeBox = false;
        this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
        this.MinimizeBox = false;
        this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
        this.Name = "PositionStartNew";
        this._layoutManager.SetRestoreLocation(this, true);
        this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
        this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
        this.Text = resources.GetString("$this.Text");
        this._panelLayer.ResumeLayout(false);
        ((System.ComponentModel.ISupportInitialize)(this._docBar)).EndInit();
        this._docBar.ResumeLayout(false);
        ((System.ComponentModel.ISupportInitialize)(this._layoutManager)).EndInit();
        this.ResumeLayout(false);

    }
    #endregion
#endregion WindowProgrammer-Designer

    #region Add Event
    /// <summary>
    /// Dobbelklick auf ein Eintrag
    /// </summary>
    private void _listProgramms_DoubleClick(object sender, EventArgs e)
    {
        // The program is stored even when it does not exist, but the dialog only closes with OK
        // when Exist is true.
        _programSelected = (Zennelia.Common.FLProgram)_listProgramms.SelectedItems[0].Tag;
        if(_programSelected.Exist)
        {
            this.DialogResult = DialogResult.OK;
            this.Close();
        }
    }


    /// <summary>
    /// Ausführen
    /// </summary>
    private void _buttonStart_Click(object sender, EventArgs e)
    {
        // Double clicking needs Exist, but this path closes with OK for any selected program. The
        // button itself is enabled or disabled by _listProgramms_SelectedIndexChanged.
        if(_listProgramms.SelectedItems.Count > 0)
        {
            _programSelected = (Zennelia.Common.FLProgram)_listProgramms.SelectedItems[0].Tag;  
            _createOnly = false;
            this.DialogResult = DialogResult.OK;
            this.Close();
        }
        else
        {
            MessageBox.Show("Es wurde kein Programm ausgewählt", "Meldung",
                MessageBoxButtons.OK, MessageBoxIcon.Information);
        }
    }

    /// <summary>
    /// Programm erstellen
    /// </summary>
    private void _buttonEmpty_Click(object sender, System.EventArgs e)
    {
    }

    /// <summary>
    /// Treeview
    /// </summary>
    private void treeView1_AfterSelect(object sender, System.Windows.Forms.TreeViewEventArgs e)
    {
        // The root node yields all programs and a group node yields that group's programs. A Tag
        // that is not a SortedList yields null, and the list is cleared.
        SortedList pl = _treeGroups.SelectedNode.Tag as SortedList;
        CreateGroup(pl);        
    }


    /// <summary>
    /// Nur gekaufte Programme auswählen
    /// </summary>
    private void _radioAvailable_CheckedChanged(object sender, System.EventArgs e)
    {
        // Both radio buttons sit in the same panel, so switching either one changes
        // _radioAvailable.Checked. This handler therefore covers both directions and rebuilds the
        // current group under the new filter.
        SortedList pl = _treeGroups.SelectedNode.Tag as SortedList;
        CreateGroup(pl);        
    }


    /// <summary>
    /// Nach der Auswahl eines Programm, 
    /// Startbutton freischalten nur wenn Programm vorhanden
    /// </summary>
    private void _listProgramms_SelectedIndexChanged(object sender, System.EventArgs e)
    {
        // When the selection is cleared, the Start button keeps its last enabled state.
        if(_listProgramms.SelectedIndices.Count > 0)
        {
            FLProgram pos = (FLProgram)_listProgramms.SelectedItems[0].Tag;
            _buttonStart.Enabled = pos.Exist;
        }
    }
    #endregion Add Event
}
}
