/*
 * Runs a dialog for editing a page header on a scaled, clickable preview. The constructor clones
 * the given header and stores a value in each command's UserData, so that shared click handlers
 * can tell which alignment, border side, element kind or macro was picked. When the form loads,
 * the header controls are built on the panel. From then on, entering a control shows its entity in
 * the property grid and marks it as _lastActive. Toolbar, menu and grid edits write into that
 * entity and then call IPropertyChanged on the active control so it redraws. Reading Header first
 * copies the four border checkboxes back into the header's border.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using C1.Win.C1Command;
using AlvaNo.Document.Dialog.Header.Controls;

using Zennelia.Common;
using Zennelia.Printing;
using Zennelia.Controls;

using AlvaNo.Document.Page;
using AlvaNo.Document.Page.HeaderEntity;
using Util=AlvaNo.Document.Dialog.Header.Controls.Util;

namespace AlvaNo.Document.Dialog.Header
{
  /// <summary>
  /// Summary description for HeaderEditor.
  /// </summary>
  public class HeaderEditor : Form
  {
    // UserData for the menu commands creating a new element
    public enum Action {Nothing, TextBox, EmptyBox, BitmapBox};

    // members
    private bool _initialize;
    /// <summary>
    /// Element kind carried by the new-element commands; it is declared here, but the create
    /// handlers read the kind from the clicked command's UserData instead.
    /// </summary>
    private Action _action;
    /// <summary>
    /// While true, OnLeaveControl, OnMouseDownControl and HeaderEditor_Load skip their work; the
    /// constructor starts it as false.
    /// </summary>
    private bool _insertMode;
    /// <summary>
    /// Converts between header millimetres and panel dots, and holds the zoom factor set in
    /// CreateHeaderControls.
    /// </summary>
    private Scale _scale;
    private InPlaceEdit _inplaceEdit;
    /// <summary>
    /// The element control currently highlighted, or null; most handlers act on this control and
    /// the grid's SelectedObject together.
    /// </summary>
    private Control _lastActive;
    private Cursor _cursorTxt;
    private Cursor _cursorBmp;
    /// <summary>
    /// Moves and resizes the wired controls, and reports the changes through OnPickBoxChanged and
    /// OnPickBoxSnap.
    /// </summary>
    private PickBox _pickBox;
    /// <summary>
    /// Working copy of the header; every change made in the dialog goes into this object.
    /// </summary>
    private AlvaNo.Document.Page.Header _header;
    private Button _buttonOK;
    private Button _buttonApply;
    private Button _buttonESC;
    private NumericUpDown _upDownHight;
    private C1.Win.C1Command.C1CommandHolder _commandHolder;
    private C1.Win.C1Command.C1Command _cmdNewText;
    private C1.Win.C1Command.C1Command _cmdNewBox;
    private System.Windows.Forms.ImageList _imageList;
    private System.Windows.Forms.Label _labelMM;
    private System.ComponentModel.IContainer components;
    private C1.Win.C1Command.C1CommandMenu _subMenNew;
    private C1.Win.C1Command.C1CommandLink _lnkMenNewText;
    private C1.Win.C1Command.C1CommandLink _lnkMenCurrentDate;
    private C1.Win.C1Command.C1CommandLink _lnkMenSheet;
    private C1.Win.C1Command.C1CommandLink _lnkMenPage;
    private C1.Win.C1Command.C1CommandLink _lnkMenPosition;
    private C1.Win.C1Command.C1CommandLink _lnkMenProject;
    private C1.Win.C1Command.C1CommandLink _lnkMenNewBitmap;
    private C1.Win.C1Command.C1Command _cmdNewBitmap;
    private C1.Win.C1Command.C1CommandMenu _subMenEdit;
    private C1.Win.C1Command.C1CommandLink _lnkMenDelete;
    private C1.Win.C1Command.C1Command _cmdDelete;
    private C1.Win.C1Command.C1CommandLink _lnkMenCopy;
    private C1.Win.C1Command.C1Command _cmdCopy;
    private C1.Win.C1Command.C1CommandLink _lnkSubMenNew;
    private C1.Win.C1Command.C1CommandLink _lnkSubMenEdit;
    private C1.Win.C1Command.C1CommandLink _lnkTextBox;
    private C1.Win.C1Command.C1MainMenu _mainMenu;
    private C1.Win.C1Command.C1Command _cmdMiddleCenter;
    private C1.Win.C1Command.C1Command _cmdBorderTop;
    private C1.Win.C1Command.C1Command _cmdBorderRight;
    private C1.Win.C1Command.C1Command _cmdBorderBottom;
    private C1.Win.C1Command.C1CommandLink _lnkBarNewBox;
    private C1.Win.C1Command.C1Command _cmdBold;
    private C1.Win.C1Command.C1Command _cmdItalic;
    private C1.Win.C1Command.C1Command _cmdUnderline;
    private C1.Win.C1Command.C1ToolBar _barHeaderElement;
    private C1.Win.C1Command.C1CommandLink _lnkBarNewBitmap;
    private C1.Win.C1Command.C1CommandLink _lnkBarDelete;
    private C1.Win.C1Command.C1CommandLink _lnkBarLeftTop;
    private C1.Win.C1Command.C1CommandLink _lnkBarLeftCenter;
    private C1.Win.C1Command.C1CommandLink _lnkBarLeftBottom;
    private C1.Win.C1Command.C1CommandLink _lnkBarMiddleTop;
    private C1.Win.C1Command.C1CommandLink _lnkBarMiddleCenter;
    private C1.Win.C1Command.C1CommandLink _lnkBarMiddleBottom;
    private C1.Win.C1Command.C1CommandLink _lnkBarRightTop;
    private C1.Win.C1Command.C1CommandLink _lnkBarRightCenter;
    private C1.Win.C1Command.C1CommandLink _lnkBarRightBottom;
    private C1.Win.C1Command.C1CommandLink _lnkBarBorderLeft;
    private C1.Win.C1Command.C1CommandLink _lnkBarBorderTop;
    private C1.Win.C1Command.C1CommandLink _lnkBarBorderRight;
    private C1.Win.C1Command.C1CommandLink _lnkBarBorderBottom;
    private C1.Win.C1Command.C1CommandControl _cmdBorderSize;
    private System.Windows.Forms.ComboBox _comboBorderSize;
    private C1.Win.C1Command.C1ToolBar _barTextProperty;
    private System.Windows.Forms.PropertyGrid _propertyGrid;
    private C1.Win.C1Command.C1Command _cmdBorderLeft;
    private C1.Win.C1Command.C1Command _cmdTopLeft;
    private C1.Win.C1Command.C1Command _cmdMiddleLeft;
    private C1.Win.C1Command.C1Command _cmdBottomLeft;
    private C1.Win.C1Command.C1Command _cmdTopCenter;
    private C1.Win.C1Command.C1Command _cmdBottomCenter;
    private C1.Win.C1Command.C1Command _cmdMiddleRight;
    private C1.Win.C1Command.C1Command _cmdTopRight;
    private C1.Win.C1Command.C1Command _cmdBottomRight;
    private C1.Win.C1Command.C1Command _cmdToBack;
    private C1.Win.C1Command.C1Command _cmdToFront;
    private System.Windows.Forms.CheckBox _checkTop;
    private System.Windows.Forms.CheckBox _checkLeft;
    private System.Windows.Forms.CheckBox _checkRight;
    private System.Windows.Forms.CheckBox _checkBottom;
    private Zennelia.Controls.RoundGroupBox _groupBorder;
    private Zennelia.Controls.RoundGroupBox _groupElement;
    private Zennelia.Controls.RoundGroupBox _groupHeight;
    private C1.Win.C1Command.C1CommandDock _commandDock;
    private C1.Win.C1Command.C1CommandLink _lnkMenMacros;
    private C1.Win.C1Command.C1CommandMenu _cmdMacros;
    private C1.Win.C1Command.C1CommandLink _lnkMenNewBox;
    private C1.Win.C1Command.C1Command _cmdCurrentDateMacro;
    private C1.Win.C1Command.C1Command _cmdSheetMacro;
    private C1.Win.C1Command.C1Command _cmdPageMacro;
    private C1.Win.C1Command.C1Command _cmdPositionMacro;
    private C1.Win.C1Command.C1Command _cmdProjectMacro;
    private C1.Win.C1Command.C1CommandLink _lnkConProjectMacro;
    private C1.Win.C1Command.C1CommandLink _lnkConPositionMacro;
    private C1.Win.C1Command.C1CommandLink _lnkConPageMacro;
    private C1.Win.C1Command.C1CommandLink _lnkConSheetMacro;
    private PanelHeader _panelHeader;
    private C1.Win.C1Command.C1CommandLink _lnkConDelText;
    private FontControl _fontControl;
    private C1.Win.C1Command.C1CommandControl _ctrlFontControl;
    private C1.Win.C1Command.C1CommandLink _lnkBarFont;
    private C1.Win.C1Command.C1CommandLink _lnkBarBold;
    private C1.Win.C1Command.C1CommandLink _lnkBarItalic;
    private C1.Win.C1Command.C1CommandLink _lnkBarUnderline;
    private C1.Win.C1Command.C1ContextMenu _contextText;
    private C1.Win.C1Command.C1CommandLink _lnkConTxtToFront;
    private C1.Win.C1Command.C1CommandLink _lnkConTxtToBack;
    private C1.Win.C1Command.C1ContextMenu _contextBitmap;
    private C1.Win.C1Command.C1CommandLink _lnkConBmpDelete;
    private C1.Win.C1Command.C1CommandLink _lnkConBmpInsert;
    private C1.Win.C1Command.C1CommandLink _lnkConBmpToFront;
    private C1.Win.C1Command.C1CommandLink _lnkConBmpToBack;
    internal System.Windows.Forms.OpenFileDialog _openFileDialog;
    private C1.Win.C1Command.C1Command _cmdBmpInsert;
    private C1.Win.C1Command.C1Command _cmdBmpDelete;
    private C1.Win.C1Command.C1Command _cmdTxtDelete;
    private C1.Win.C1Command.C1CommandLink _lnkConTxtDelElem;
    private C1.Win.C1Command.C1CommandLink _lnkConBmpDelElem;
    private C1.Win.C1Command.C1CommandLink _lnkBarBorderSize;
    private Zennelia.Controls.RoundGroupBox roundGroupBox1;
    private System.Windows.Forms.Panel _boxBackground;
    private C1.Win.C1Command.C1Command _cmdChangeDateMacro;
    private C1.Win.C1Command.C1CommandLink _lnkConChangeDate;
    private C1.Win.C1Command.C1CommandLink _lnkConCurDateMacro;


    public HeaderEditor(AlvaNo.Document.Page.Header header)
    {
      // While _initialize is true, _check_CheckedChanged ignores the checkbox changes that
      // SetBorder makes below.
      _initialize = true;
      InitializeComponent();

      // Edits go to the object returned by Clone; callers read the result back through the Header
      // property.
      _header = (AlvaNo.Document.Page.Header)header.Clone();
      // load the cursors
      System.Reflection.Assembly as1 = this.GetType().Module.Assembly;
      // The two insert cursors are loaded from embedded resources in this assembly.
      _cursorTxt = new Cursor(as1.GetManifestResourceStream("AlvaNo.InsertTxt.cur"));
      _cursorBmp = new Cursor(as1.GetManifestResourceStream("AlvaNo.InsertBmp.cur"));
      
      Graphics g = this.CreateGraphics();
      
      _insertMode = false;
      _lastActive = null;

      // The scale is built from a Graphics of this form, so dot sizes follow the form's device
      // resolution.
      _scale = new Scale( g);
      _pickBox = new PickBox();

      // Each alignment command carries its ContentAlignment, which _cmdAlign_Click writes straight
      // into the selected TextItem.
      _cmdBottomCenter.UserData = System.Drawing.ContentAlignment.BottomCenter;
      _cmdBottomLeft.UserData   = System.Drawing.ContentAlignment.BottomLeft;
      _cmdBottomRight.UserData  = System.Drawing.ContentAlignment.BottomRight;
      _cmdMiddleCenter.UserData = System.Drawing.ContentAlignment.MiddleCenter;
      _cmdMiddleLeft.UserData   = System.Drawing.ContentAlignment.MiddleLeft;
      _cmdMiddleRight.UserData  = System.Drawing.ContentAlignment.MiddleRight;
      _cmdTopCenter.UserData    = System.Drawing.ContentAlignment.TopCenter;
      _cmdTopLeft.UserData      = System.Drawing.ContentAlignment.TopLeft;
      _cmdTopRight.UserData     = System.Drawing.ContentAlignment.TopRight;

      // Border commands carry a single flag; _cmdBorder_Click passes it to ChangeBorder.
      _cmdBorderLeft.UserData   = Zennelia.Common.EnumBorderSide.Left;
      _cmdBorderRight.UserData  = Zennelia.Common.EnumBorderSide.Right;
      _cmdBorderTop.UserData    = Zennelia.Common.EnumBorderSide.Top;
      _cmdBorderBottom.UserData = Zennelia.Common.EnumBorderSide.Bottom;

      // These three values select the branch taken in CreateHeaderElement.
      _cmdNewBox.UserData = Action.EmptyBox;
      _cmdNewText.UserData = Action.TextBox;
      _cmdNewBitmap.UserData = Action.BitmapBox;

      // The macro value is used as an index into Macros._names in _cmdMacro_Click.
      _cmdProjectMacro.UserData  = EnumMacro.Project;
      _cmdPositionMacro.UserData = EnumMacro.Position;
      _cmdPageMacro.UserData = EnumMacro.Page;
      _cmdSheetMacro.UserData = EnumMacro.Sheet;
      _cmdCurrentDateMacro.UserData = EnumMacro.CurDate;
      _cmdChangeDateMacro.UserData = EnumMacro.ChangeDate;

      _inplaceEdit = new InPlaceEdit();

      // SetBorder must run after _header is assigned, because it reads _header.Border.
      SetBorder();
      _initialize = false;
    }

    /// <summary>
    /// Clean up any resources being used.
    /// </summary>
    protected override void Dispose( bool disposing )
    {
      if( disposing )
      {
        if( components != null )
            components.Dispose();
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
      System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(HeaderEditor));
      this._buttonOK = new System.Windows.Forms.Button();
      this._buttonApply = new System.Windows.Forms.Button();
      this._buttonESC = new System.Windows.Forms.Button();
      this._labelMM = new System.Windows.Forms.Label();
      this._upDownHight = new System.Windows.Forms.NumericUpDown();
      this._commandHolder = new C1.Win.C1Command.C1CommandHolder();
      this._subMenNew = new C1.Win.C1Command.C1CommandMenu();
      this._lnkMenNewText = new C1.Win.C1Command.C1CommandLink();
      this._cmdNewText = new C1.Win.C1Command.C1Command();
      this._lnkMenNewBitmap = new C1.Win.C1Command.C1CommandLink();
      this._cmdNewBitmap = new C1.Win.C1Command.C1Command();
      this._lnkMenNewBox = new C1.Win.C1Command.C1CommandLink();
      this._cmdNewBox = new C1.Win.C1Command.C1Command();
      this._lnkMenProject = new C1.Win.C1Command.C1CommandLink();
      this._cmdProjectMacro = new C1.Win.C1Command.C1Command();
      this._lnkMenPosition = new C1.Win.C1Command.C1CommandLink();
      this._cmdPositionMacro = new C1.Win.C1Command.C1Command();
      this._lnkMenPage = new C1.Win.C1Command.C1CommandLink();
      this._cmdPageMacro = new C1.Win.C1Command.C1Command();
      this._lnkMenSheet = new C1.Win.C1Command.C1CommandLink();
      this._cmdSheetMacro = new C1.Win.C1Command.C1Command();
      this._lnkMenCurrentDate = new C1.Win.C1Command.C1CommandLink();
      this._cmdCurrentDateMacro = new C1.Win.C1Command.C1Command();
      this._subMenEdit = new C1.Win.C1Command.C1CommandMenu();
      this._lnkMenDelete = new C1.Win.C1Command.C1CommandLink();
      this._cmdDelete = new C1.Win.C1Command.C1Command();
      this._lnkMenCopy = new C1.Win.C1Command.C1CommandLink();
      this._cmdCopy = new C1.Win.C1Command.C1Command();
      this._cmdTopLeft = new C1.Win.C1Command.C1Command();
      this._cmdMiddleLeft = new C1.Win.C1Command.C1Command();
      this._cmdBottomLeft = new C1.Win.C1Command.C1Command();
      this._cmdTopCenter = new C1.Win.C1Command.C1Command();
      this._cmdMiddleCenter = new C1.Win.C1Command.C1Command();
      this._cmdBottomCenter = new C1.Win.C1Command.C1Command();
      this._cmdMiddleRight = new C1.Win.C1Command.C1Command();
      this._cmdTopRight = new C1.Win.C1Command.C1Command();
      this._cmdBottomRight = new C1.Win.C1Command.C1Command();
      this._cmdChangeDateMacro = new C1.Win.C1Command.C1Command();
      this._cmdBorderLeft = new C1.Win.C1Command.C1Command();
      this._cmdBorderTop = new C1.Win.C1Command.C1Command();
      this._cmdBorderRight = new C1.Win.C1Command.C1Command();
      this._cmdBorderBottom = new C1.Win.C1Command.C1Command();
      this._cmdBold = new C1.Win.C1Command.C1Command();
      this._cmdItalic = new C1.Win.C1Command.C1Command();
      this._cmdUnderline = new C1.Win.C1Command.C1Command();
      this._cmdBorderSize = new C1.Win.C1Command.C1CommandControl();
      this._comboBorderSize = new System.Windows.Forms.ComboBox();
      this._contextText = new C1.Win.C1Command.C1ContextMenu();
      this._lnkConDelText = new C1.Win.C1Command.C1CommandLink();
      this._cmdTxtDelete = new C1.Win.C1Command.C1Command();
      this._lnkConTxtDelElem = new C1.Win.C1Command.C1CommandLink();
      this._lnkConProjectMacro = new C1.Win.C1Command.C1CommandLink();
      this._lnkConPositionMacro = new C1.Win.C1Command.C1CommandLink();
      this._lnkConPageMacro = new C1.Win.C1Command.C1CommandLink();
      this._lnkConSheetMacro = new C1.Win.C1Command.C1CommandLink();
      this._lnkConChangeDate = new C1.Win.C1Command.C1CommandLink();
      this._lnkConCurDateMacro = new C1.Win.C1Command.C1CommandLink();
      this._lnkConTxtToFront = new C1.Win.C1Command.C1CommandLink();
      this._cmdToFront = new C1.Win.C1Command.C1Command();
      this._lnkConTxtToBack = new C1.Win.C1Command.C1CommandLink();
      this._cmdToBack = new C1.Win.C1Command.C1Command();
      this._cmdMacros = new C1.Win.C1Command.C1CommandMenu();
      this._ctrlFontControl = new C1.Win.C1Command.C1CommandControl();
      this._fontControl = new Zennelia.Controls.FontControl();
      this._contextBitmap = new C1.Win.C1Command.C1ContextMenu();
      this._lnkConBmpDelete = new C1.Win.C1Command.C1CommandLink();
      this._cmdBmpDelete = new C1.Win.C1Command.C1Command();
      this._lnkConBmpInsert = new C1.Win.C1Command.C1CommandLink();
      this._cmdBmpInsert = new C1.Win.C1Command.C1Command();
      this._lnkConBmpDelElem = new C1.Win.C1Command.C1CommandLink();
      this._lnkConBmpToFront = new C1.Win.C1Command.C1CommandLink();
      this._lnkConBmpToBack = new C1.Win.C1Command.C1CommandLink();
      this._imageList = new System.Windows.Forms.ImageList(this.components);
      this._propertyGrid = new System.Windows.Forms.PropertyGrid();
      this._panelHeader = new AlvaNo.Document.Dialog.Header.Controls.PanelHeader();
      this._mainMenu = new C1.Win.C1Command.C1MainMenu();
      this._lnkSubMenNew = new C1.Win.C1Command.C1CommandLink();
      this._lnkSubMenEdit = new C1.Win.C1Command.C1CommandLink();
      this._lnkMenMacros = new C1.Win.C1Command.C1CommandLink();
      this._barHeaderElement = new C1.Win.C1Command.C1ToolBar();
      this._lnkTextBox = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarNewBox = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarNewBitmap = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarDelete = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarBorderLeft = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarBorderTop = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarBorderRight = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarBorderBottom = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarBorderSize = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarLeftTop = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarLeftCenter = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarLeftBottom = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarMiddleTop = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarMiddleCenter = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarMiddleBottom = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarRightTop = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarRightCenter = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarRightBottom = new C1.Win.C1Command.C1CommandLink();
      this._barTextProperty = new C1.Win.C1Command.C1ToolBar();
      this._lnkBarFont = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarBold = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarItalic = new C1.Win.C1Command.C1CommandLink();
      this._lnkBarUnderline = new C1.Win.C1Command.C1CommandLink();
      this._commandDock = new C1.Win.C1Command.C1CommandDock();
      this._checkTop = new System.Windows.Forms.CheckBox();
      this._checkLeft = new System.Windows.Forms.CheckBox();
      this._checkRight = new System.Windows.Forms.CheckBox();
      this._checkBottom = new System.Windows.Forms.CheckBox();
      this._groupBorder = new Zennelia.Controls.RoundGroupBox();
      this._groupElement = new Zennelia.Controls.RoundGroupBox();
      this._groupHeight = new Zennelia.Controls.RoundGroupBox();
      this._openFileDialog = new System.Windows.Forms.OpenFileDialog();
      this.roundGroupBox1 = new Zennelia.Controls.RoundGroupBox();
      this._boxBackground = new System.Windows.Forms.Panel();
      ((System.ComponentModel.ISupportInitialize)(this._upDownHight)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this._commandHolder)).BeginInit();
      this._barHeaderElement.SuspendLayout();
      this._barTextProperty.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this._commandDock)).BeginInit();
      this._commandDock.SuspendLayout();
      this._groupBorder.SuspendLayout();
      this._groupElement.SuspendLayout();
      this._groupHeight.SuspendLayout();
      this.roundGroupBox1.SuspendLayout();
      this._boxBackground.SuspendLayout();
      this.SuspendLayout();
      // 
      // _buttonOK
      // 
      this._buttonOK.AccessibleDescription = ((string)(resources.GetObject("_buttonOK.AccessibleDescription")));
      this._buttonOK.AccessibleName = ((string)(resources.GetObject("_buttonOK.AccessibleName")));
      this._buttonOK.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonOK.Anchor")));
      this._buttonOK.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonOK.BackgroundImage")));
      this._buttonOK.DialogResult = System.Windows.Forms.DialogResult.OK;
      this._buttonOK.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonOK.Dock")));
      this._buttonOK.Enabled = ((bool)(resources.GetObject("_buttonOK.Enabled")));
      this._buttonOK.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonOK.FlatStyle")));
      this._buttonOK.Font = ((System.Drawing.Font)(resources.GetObject("_buttonOK.Font")));
      this._buttonOK.Image = ((System.Drawing.Image)(resources.GetObject("_buttonOK.Image")));
      this._buttonOK.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonOK.ImageAlign")));
      this._buttonOK.ImageIndex = ((int)(resources.GetObject("_buttonOK.ImageIndex")));
      this._buttonOK.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonOK.ImeMode")));
      this._buttonOK.Location = ((System.Drawing.Point)(resources.GetObject("_buttonOK.Location")));
      this._buttonOK.Name = "_buttonOK";
      this._buttonOK.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonOK.RightToLeft")));
      this._buttonOK.Size = ((System.Drawing.Size)(resources.GetObject("_buttonOK.Size")));
      this._buttonOK.TabIndex = ((int)(resources.GetObject("_buttonOK.TabIndex")));
      this._buttonOK.Text = resources.GetString("_buttonOK.Text");
      this._buttonOK.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonOK.TextAlign")));
      this._buttonOK.Visible = ((bool)(resources.GetObject("_buttonOK.Visible")));
      // 
      // _buttonApply
      // 
      this._buttonApply.AccessibleDescription = ((string)(resources.GetObject("_buttonApply.AccessibleDescription")));
      this._buttonApply.AccessibleName = ((string)(resources.GetObject("_buttonApply.AccessibleName")));
      this._buttonApply.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonApply.Anchor")));
      this._buttonApply.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonApply.BackgroundImage")));
      this._buttonApply.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonApply.Dock")));
      this._buttonApply.Enabled = ((bool)(resources.GetObject("_buttonApply.Enabled")));
      this._buttonApply.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonApply.FlatStyle")));
      this._buttonApply.Font = ((System.Drawing.Font)(resources.GetObject("_buttonApply.Font")));
      this._buttonApply.Image = ((System.Drawing.Image)(resources.GetObject("_buttonApply.Image")));
      this._buttonApply.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonApply.ImageAlign")));
      this._buttonApply.ImageIndex = ((int)(resources.GetObject("_buttonApply.ImageIndex")));
      this._buttonApply.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonApply.ImeMode")));
      this._buttonApply.Location = ((System.Drawing.Point)(resources.GetObject("_buttonApply.Location")));
      this._buttonApply.Name = "_buttonApply";
      this._buttonApply.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonApply.RightToLeft")));
      this._buttonApply.Size = ((System.Drawing.Size)(resources.GetObject("_buttonApply.Size")));
      this._buttonApply.TabIndex = ((int)(resources.GetObject("_buttonApply.TabIndex")));
      this._buttonApply.Text = resources.GetString("_buttonApply.Text");
      this._buttonApply.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonApply.TextAlign")));
      this._buttonApply.Visible = ((bool)(resources.GetObject("_buttonApply.Visible")));
      // 
      // _buttonESC
      // 
      this._buttonESC.AccessibleDescription = ((string)(resources.GetObject("_buttonESC.AccessibleDescription")));
      this._buttonESC.AccessibleName = ((string)(resources.GetObject("_buttonESC.AccessibleName")));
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
      this._buttonESC.Click += new System.EventHandler(this._buttonESC_Click);
      // 
      // _labelMM
      // 
      this._labelMM.AccessibleDescription = ((string)(resources.GetObject("_labelMM.AccessibleDescription")));
      this._labelMM.AccessibleName = ((string)(resources.GetObject("_labelMM.AccessibleName")));
      this._labelMM.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelMM.Anchor")));
      this._labelMM.AutoSize = ((bool)(resources.GetObject("_labelMM.AutoSize")));
      this._labelMM.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelMM.Dock")));
      this._labelMM.Enabled = ((bool)(resources.GetObject("_labelMM.Enabled")));
      this._labelMM.Font = ((System.Drawing.Font)(resources.GetObject("_labelMM.Font")));
      this._labelMM.Image = ((System.Drawing.Image)(resources.GetObject("_labelMM.Image")));
      this._labelMM.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelMM.ImageAlign")));
      this._labelMM.ImageIndex = ((int)(resources.GetObject("_labelMM.ImageIndex")));
      this._labelMM.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelMM.ImeMode")));
      this._labelMM.Location = ((System.Drawing.Point)(resources.GetObject("_labelMM.Location")));
      this._labelMM.Name = "_labelMM";
      this._labelMM.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelMM.RightToLeft")));
      this._labelMM.Size = ((System.Drawing.Size)(resources.GetObject("_labelMM.Size")));
      this._labelMM.TabIndex = ((int)(resources.GetObject("_labelMM.TabIndex")));
      this._labelMM.Text = resources.GetString("_labelMM.Text");
      this._labelMM.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelMM.TextAlign")));
      this._labelMM.Visible = ((bool)(resources.GetObject("_labelMM.Visible")));
      // 
      // _upDownHight
      // 
      this._upDownHight.AccessibleDescription = ((string)(resources.GetObject("_upDownHight.AccessibleDescription")));
      this._upDownHight.AccessibleName = ((string)(resources.GetObject("_upDownHight.AccessibleName")));
      this._upDownHight.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_upDownHight.Anchor")));
      this._upDownHight.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_upDownHight.Dock")));
      this._upDownHight.Enabled = ((bool)(resources.GetObject("_upDownHight.Enabled")));
      this._upDownHight.Font = ((System.Drawing.Font)(resources.GetObject("_upDownHight.Font")));
      this._upDownHight.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_upDownHight.ImeMode")));
      this._upDownHight.Location = ((System.Drawing.Point)(resources.GetObject("_upDownHight.Location")));
      this._upDownHight.Maximum = new decimal(new int[] {
                                                          40,
                                                          0,
                                                          0,
                                                          0});
      this._upDownHight.Minimum = new decimal(new int[] {
                                                          1,
                                                          0,
                                                          0,
                                                          0});
      this._upDownHight.Name = "_upDownHight";
      this._upDownHight.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_upDownHight.RightToLeft")));
      this._upDownHight.Size = ((System.Drawing.Size)(resources.GetObject("_upDownHight.Size")));
      this._upDownHight.TabIndex = ((int)(resources.GetObject("_upDownHight.TabIndex")));
      this._upDownHight.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_upDownHight.TextAlign")));
      this._upDownHight.ThousandsSeparator = ((bool)(resources.GetObject("_upDownHight.ThousandsSeparator")));
      this._upDownHight.UpDownAlign = ((System.Windows.Forms.LeftRightAlignment)(resources.GetObject("_upDownHight.UpDownAlign")));
      this._upDownHight.Value = new decimal(new int[] {
                                                        25,
                                                        0,
                                                        0,
                                                        0});
      this._upDownHight.Visible = ((bool)(resources.GetObject("_upDownHight.Visible")));
      this._upDownHight.ValueChanged += new System.EventHandler(this._upDownHight_ValueChanged);
      // 
      // _commandHolder
      // 
      this._commandHolder.Commands.Add(this._subMenNew);
      this._commandHolder.Commands.Add(this._subMenEdit);
      this._commandHolder.Commands.Add(this._cmdNewText);
      this._commandHolder.Commands.Add(this._cmdNewBox);
      this._commandHolder.Commands.Add(this._cmdNewBitmap);
      this._commandHolder.Commands.Add(this._cmdTopLeft);
      this._commandHolder.Commands.Add(this._cmdMiddleLeft);
      this._commandHolder.Commands.Add(this._cmdBottomLeft);
      this._commandHolder.Commands.Add(this._cmdTopCenter);
      this._commandHolder.Commands.Add(this._cmdMiddleCenter);
      this._commandHolder.Commands.Add(this._cmdBottomCenter);
      this._commandHolder.Commands.Add(this._cmdMiddleRight);
      this._commandHolder.Commands.Add(this._cmdTopRight);
      this._commandHolder.Commands.Add(this._cmdBottomRight);
      this._commandHolder.Commands.Add(this._cmdCurrentDateMacro);
      this._commandHolder.Commands.Add(this._cmdChangeDateMacro);
      this._commandHolder.Commands.Add(this._cmdDelete);
      this._commandHolder.Commands.Add(this._cmdCopy);
      this._commandHolder.Commands.Add(this._cmdSheetMacro);
      this._commandHolder.Commands.Add(this._cmdPageMacro);
      this._commandHolder.Commands.Add(this._cmdPositionMacro);
      this._commandHolder.Commands.Add(this._cmdProjectMacro);
      this._commandHolder.Commands.Add(this._cmdBorderLeft);
      this._commandHolder.Commands.Add(this._cmdBorderTop);
      this._commandHolder.Commands.Add(this._cmdBorderRight);
      this._commandHolder.Commands.Add(this._cmdBorderBottom);
      this._commandHolder.Commands.Add(this._cmdBold);
      this._commandHolder.Commands.Add(this._cmdItalic);
      this._commandHolder.Commands.Add(this._cmdUnderline);
      this._commandHolder.Commands.Add(this._cmdBorderSize);
      this._commandHolder.Commands.Add(this._contextText);
      this._commandHolder.Commands.Add(this._cmdToBack);
      this._commandHolder.Commands.Add(this._cmdToFront);
      this._commandHolder.Commands.Add(this._cmdMacros);
      this._commandHolder.Commands.Add(this._ctrlFontControl);
      this._commandHolder.Commands.Add(this._contextBitmap);
      this._commandHolder.Commands.Add(this._cmdBmpInsert);
      this._commandHolder.Commands.Add(this._cmdBmpDelete);
      this._commandHolder.Commands.Add(this._cmdTxtDelete);
      this._commandHolder.ImageList = this._imageList;
      this._commandHolder.Owner = this;
      this._commandHolder.UIStrings.Content = ((string[])(resources.GetObject("_commandHolder.UIStrings.Content")));
      // 
      // _subMenNew
      // 
      this._subMenNew.Category = resources.GetString("_subMenNew.Category");
      this._subMenNew.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
                                                                                   this._lnkMenNewText,
                                                                                   this._lnkMenNewBitmap,
                                                                                   this._lnkMenNewBox,
                                                                                   this._lnkMenProject,
                                                                                   this._lnkMenPosition,
                                                                                   this._lnkMenPage,
                                                                                   this._lnkMenSheet,
                                                                                   this._lnkMenCurrentDate});
      this._subMenNew.Name = "_subMenNew";
      this._subMenNew.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_subMenNew.Shortcut")));
      this._subMenNew.Text = resources.GetString("_subMenNew.Text");
      this._subMenNew.ToolTipText = resources.GetString("_subMenNew.ToolTipText");
      // 
      // _lnkMenNewText
      // 
      this._lnkMenNewText.Command = this._cmdNewText;
      this._lnkMenNewText.Text = resources.GetString("_lnkMenNewText.Text");
      // 
      // _cmdNewText
      // 
      this._cmdNewText.Category = resources.GetString("_cmdNewText.Category");
      this._cmdNewText.CheckAutoToggle = true;
      this._cmdNewText.ImageIndex = 1;
      this._cmdNewText.Name = "_cmdNewText";
      this._cmdNewText.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdNewText.Shortcut")));
      this._cmdNewText.Text = resources.GetString("_cmdNewText.Text");
      this._cmdNewText.ToolTipText = resources.GetString("_cmdNewText.ToolTipText");
      this._cmdNewText.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdNew_Click);
      // 
      // _lnkMenNewBitmap
      // 
      this._lnkMenNewBitmap.Command = this._cmdNewBitmap;
      // 
      // _cmdNewBitmap
      // 
      this._cmdNewBitmap.Category = resources.GetString("_cmdNewBitmap.Category");
      this._cmdNewBitmap.CheckAutoToggle = true;
      this._cmdNewBitmap.ImageIndex = 2;
      this._cmdNewBitmap.Name = "_cmdNewBitmap";
      this._cmdNewBitmap.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdNewBitmap.Shortcut")));
      this._cmdNewBitmap.Text = resources.GetString("_cmdNewBitmap.Text");
      this._cmdNewBitmap.ToolTipText = resources.GetString("_cmdNewBitmap.ToolTipText");
      this._cmdNewBitmap.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdNew_Click);
      // 
      // _lnkMenNewBox
      // 
      this._lnkMenNewBox.Command = this._cmdNewBox;
      // 
      // _cmdNewBox
      // 
      this._cmdNewBox.Category = resources.GetString("_cmdNewBox.Category");
      this._cmdNewBox.CheckAutoToggle = true;
      this._cmdNewBox.ImageIndex = 3;
      this._cmdNewBox.Name = "_cmdNewBox";
      this._cmdNewBox.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdNewBox.Shortcut")));
      this._cmdNewBox.Text = resources.GetString("_cmdNewBox.Text");
      this._cmdNewBox.ToolTipText = resources.GetString("_cmdNewBox.ToolTipText");
      this._cmdNewBox.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdNew_Click);
      // 
      // _lnkMenProject
      // 
      this._lnkMenProject.Command = this._cmdProjectMacro;
      this._lnkMenProject.Text = resources.GetString("_lnkMenProject.Text");
      // 
      // _cmdProjectMacro
      // 
      this._cmdProjectMacro.Category = resources.GetString("_cmdProjectMacro.Category");
      this._cmdProjectMacro.Name = "_cmdProjectMacro";
      this._cmdProjectMacro.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdProjectMacro.Shortcut")));
      this._cmdProjectMacro.Text = resources.GetString("_cmdProjectMacro.Text");
      this._cmdProjectMacro.ToolTipText = resources.GetString("_cmdProjectMacro.ToolTipText");
      this._cmdProjectMacro.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdMacro_Click);
      // 
      // _lnkMenPosition
      // 
      this._lnkMenPosition.Command = this._cmdPositionMacro;
      this._lnkMenPosition.Text = resources.GetString("_lnkMenPosition.Text");
      // 
      // _cmdPositionMacro
      // 
      this._cmdPositionMacro.Category = resources.GetString("_cmdPositionMacro.Category");
      this._cmdPositionMacro.Name = "_cmdPositionMacro";
      this._cmdPositionMacro.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPositionMacro.Shortcut")));
      this._cmdPositionMacro.Text = resources.GetString("_cmdPositionMacro.Text");
      this._cmdPositionMacro.ToolTipText = resources.GetString("_cmdPositionMacro.ToolTipText");
      this._cmdPositionMacro.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdMacro_Click);
      // 
      // _lnkMenPage
      // 
      this._lnkMenPage.Command = this._cmdPageMacro;
      this._lnkMenPage.Text = resources.GetString("_lnkMenPage.Text");
      // 
      // _cmdPageMacro
      // 
      this._cmdPageMacro.Category = resources.GetString("_cmdPageMacro.Category");
      this._cmdPageMacro.Name = "_cmdPageMacro";
      this._cmdPageMacro.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPageMacro.Shortcut")));
      this._cmdPageMacro.Text = resources.GetString("_cmdPageMacro.Text");
      this._cmdPageMacro.ToolTipText = resources.GetString("_cmdPageMacro.ToolTipText");
      this._cmdPageMacro.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdMacro_Click);
      // 
      // _lnkMenSheet
      // 
      this._lnkMenSheet.Command = this._cmdSheetMacro;
      this._lnkMenSheet.Text = resources.GetString("_lnkMenSheet.Text");
      // 
      // _cmdSheetMacro
      // 
      this._cmdSheetMacro.Category = resources.GetString("_cmdSheetMacro.Category");
      this._cmdSheetMacro.Name = "_cmdSheetMacro";
      this._cmdSheetMacro.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdSheetMacro.Shortcut")));
      this._cmdSheetMacro.Text = resources.GetString("_cmdSheetMacro.Text");
      this._cmdSheetMacro.ToolTipText = resources.GetString("_cmdSheetMacro.ToolTipText");
      this._cmdSheetMacro.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdMacro_Click);
      // 
      // _lnkMenCurrentDate
      // 
      this._lnkMenCurrentDate.Command = this._cmdCurrentDateMacro;
      // 
      // _cmdCurrentDateMacro
      // 
      this._cmdCurrentDateMacro.Category = resources.GetString("_cmdCurrentDateMacro.Category");
      this._cmdCurrentDateMacro.Name = "_cmdCurrentDateMacro";
      this._cmdCurrentDateMacro.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdCurrentDateMacro.Shortcut")));
      this._cmdCurrentDateMacro.Text = resources.GetString("_cmdCurrentDateMacro.Text");
      this._cmdCurrentDateMacro.ToolTipText = resources.GetString("_cmdCurrentDateMacro.ToolTipText");
      this._cmdCurrentDateMacro.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdMacro_Click);
      // 
      // _subMenEdit
      // 
      this._subMenEdit.Category = resources.GetString("_subMenEdit.Category");
      this._subMenEdit.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
                                                                                    this._lnkMenDelete,
                                                                                    this._lnkMenCopy});
      this._subMenEdit.Name = "_subMenEdit";
      this._subMenEdit.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_subMenEdit.Shortcut")));
      this._subMenEdit.Text = resources.GetString("_subMenEdit.Text");
      this._subMenEdit.ToolTipText = resources.GetString("_subMenEdit.ToolTipText");
      // 
      // _lnkMenDelete
      // 
      this._lnkMenDelete.Command = this._cmdDelete;
      // 
      // _cmdDelete
      // 
      this._cmdDelete.Category = resources.GetString("_cmdDelete.Category");
      this._cmdDelete.ImageIndex = 0;
      this._cmdDelete.Name = "_cmdDelete";
      this._cmdDelete.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdDelete.Shortcut")));
      this._cmdDelete.Text = resources.GetString("_cmdDelete.Text");
      this._cmdDelete.ToolTipText = resources.GetString("_cmdDelete.ToolTipText");
      this._cmdDelete.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdDelete_Click);
      // 
      // _lnkMenCopy
      // 
      this._lnkMenCopy.Command = this._cmdCopy;
      // 
      // _cmdCopy
      // 
      this._cmdCopy.Category = resources.GetString("_cmdCopy.Category");
      this._cmdCopy.Name = "_cmdCopy";
      this._cmdCopy.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdCopy.Shortcut")));
      this._cmdCopy.Text = resources.GetString("_cmdCopy.Text");
      this._cmdCopy.ToolTipText = resources.GetString("_cmdCopy.ToolTipText");
      // 
      // _cmdTopLeft
      // 
      this._cmdTopLeft.Category = resources.GetString("_cmdTopLeft.Category");
      this._cmdTopLeft.ImageIndex = 4;
      this._cmdTopLeft.Name = "_cmdTopLeft";
      this._cmdTopLeft.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdTopLeft.Shortcut")));
      this._cmdTopLeft.Text = resources.GetString("_cmdTopLeft.Text");
      this._cmdTopLeft.ToolTipText = resources.GetString("_cmdTopLeft.ToolTipText");
      this._cmdTopLeft.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdAlign_Click);
      // 
      // _cmdMiddleLeft
      // 
      this._cmdMiddleLeft.Category = resources.GetString("_cmdMiddleLeft.Category");
      this._cmdMiddleLeft.CheckAutoToggle = true;
      this._cmdMiddleLeft.ImageIndex = 5;
      this._cmdMiddleLeft.Name = "_cmdMiddleLeft";
      this._cmdMiddleLeft.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdMiddleLeft.Shortcut")));
      this._cmdMiddleLeft.Text = resources.GetString("_cmdMiddleLeft.Text");
      this._cmdMiddleLeft.ToolTipText = resources.GetString("_cmdMiddleLeft.ToolTipText");
      this._cmdMiddleLeft.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdAlign_Click);
      // 
      // _cmdBottomLeft
      // 
      this._cmdBottomLeft.Category = resources.GetString("_cmdBottomLeft.Category");
      this._cmdBottomLeft.CheckAutoToggle = true;
      this._cmdBottomLeft.ImageIndex = 6;
      this._cmdBottomLeft.Name = "_cmdBottomLeft";
      this._cmdBottomLeft.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdBottomLeft.Shortcut")));
      this._cmdBottomLeft.Text = resources.GetString("_cmdBottomLeft.Text");
      this._cmdBottomLeft.ToolTipText = resources.GetString("_cmdBottomLeft.ToolTipText");
      this._cmdBottomLeft.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdAlign_Click);
      // 
      // _cmdTopCenter
      // 
      this._cmdTopCenter.Category = resources.GetString("_cmdTopCenter.Category");
      this._cmdTopCenter.CheckAutoToggle = true;
      this._cmdTopCenter.ImageIndex = 7;
      this._cmdTopCenter.Name = "_cmdTopCenter";
      this._cmdTopCenter.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdTopCenter.Shortcut")));
      this._cmdTopCenter.Text = resources.GetString("_cmdTopCenter.Text");
      this._cmdTopCenter.ToolTipText = resources.GetString("_cmdTopCenter.ToolTipText");
      this._cmdTopCenter.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdAlign_Click);
      // 
      // _cmdMiddleCenter
      // 
      this._cmdMiddleCenter.Category = resources.GetString("_cmdMiddleCenter.Category");
      this._cmdMiddleCenter.CheckAutoToggle = true;
      this._cmdMiddleCenter.ImageIndex = 8;
      this._cmdMiddleCenter.Name = "_cmdMiddleCenter";
      this._cmdMiddleCenter.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdMiddleCenter.Shortcut")));
      this._cmdMiddleCenter.Text = resources.GetString("_cmdMiddleCenter.Text");
      this._cmdMiddleCenter.ToolTipText = resources.GetString("_cmdMiddleCenter.ToolTipText");
      this._cmdMiddleCenter.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdAlign_Click);
      // 
      // _cmdBottomCenter
      // 
      this._cmdBottomCenter.Category = resources.GetString("_cmdBottomCenter.Category");
      this._cmdBottomCenter.CheckAutoToggle = true;
      this._cmdBottomCenter.ImageIndex = 9;
      this._cmdBottomCenter.Name = "_cmdBottomCenter";
      this._cmdBottomCenter.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdBottomCenter.Shortcut")));
      this._cmdBottomCenter.Text = resources.GetString("_cmdBottomCenter.Text");
      this._cmdBottomCenter.ToolTipText = resources.GetString("_cmdBottomCenter.ToolTipText");
      this._cmdBottomCenter.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdAlign_Click);
      // 
      // _cmdMiddleRight
      // 
      this._cmdMiddleRight.Category = resources.GetString("_cmdMiddleRight.Category");
      this._cmdMiddleRight.CheckAutoToggle = true;
      this._cmdMiddleRight.ImageIndex = 11;
      this._cmdMiddleRight.Name = "_cmdMiddleRight";
      this._cmdMiddleRight.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdMiddleRight.Shortcut")));
      this._cmdMiddleRight.Text = resources.GetString("_cmdMiddleRight.Text");
      this._cmdMiddleRight.ToolTipText = resources.GetString("_cmdMiddleRight.ToolTipText");
      this._cmdMiddleRight.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdAlign_Click);
      // 
      // _cmdTopRight
      // 
      this._cmdTopRight.Category = resources.GetString("_cmdTopRight.Category");
      this._cmdTopRight.CheckAutoToggle = true;
      this._cmdTopRight.ImageIndex = 10;
      this._cmdTopRight.Name = "_cmdTopRight";
      this._cmdTopRight.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdTopRight.Shortcut")));
      this._cmdTopRight.Text = resources.GetString("_cmdTopRight.Text");
      this._cmdTopRight.ToolTipText = resources.GetString("_cmdTopRight.ToolTipText");
      this._cmdTopRight.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdAlign_Click);
      // 
      // _cmdBottomRight
      // 
      this._cmdBottomRight.Category = resources.GetString("_cmdBottomRight.Category");
      this._cmdBottomRight.CheckAutoToggle = true;
      this._cmdBottomRight.ImageIndex = 12;
      this._cmdBottomRight.Name = "_cmdBottomRight";
      this._cmdBottomRight.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdBottomRight.Shortcut")));
      this._cmdBottomRight.Text = resources.GetString("_cmdBottomRight.Text");
      this._cmdBottomRight.ToolTipText = resources.GetString("_cmdBottomRight.ToolTipText");
      this._cmdBottomRight.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdAlign_Click);
      // 
      // _cmdChangeDateMacro
      // 
      this._cmdChangeDateMacro.Category = resources.GetString("_cmdChangeDateMacro.Category");
      this._cmdChangeDateMacro.Name = "_cmdChangeDateMacro";
      this._cmdChangeDateMacro.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdChangeDateMacro.Shortcut")));
      this._cmdChangeDateMacro.Text = resources.GetString("_cmdChangeDateMacro.Text");
      this._cmdChangeDateMacro.ToolTipText = resources.GetString("_cmdChangeDateMacro.ToolTipText");
      this._cmdChangeDateMacro.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdMacro_Click);
      // 
      // _cmdBorderLeft
      // 
      this._cmdBorderLeft.Category = resources.GetString("_cmdBorderLeft.Category");
      this._cmdBorderLeft.CheckAutoToggle = true;
      this._cmdBorderLeft.ImageIndex = 13;
      this._cmdBorderLeft.Name = "_cmdBorderLeft";
      this._cmdBorderLeft.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdBorderLeft.Shortcut")));
      this._cmdBorderLeft.Text = resources.GetString("_cmdBorderLeft.Text");
      this._cmdBorderLeft.ToolTipText = resources.GetString("_cmdBorderLeft.ToolTipText");
      this._cmdBorderLeft.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdBorder_Click);
      // 
      // _cmdBorderTop
      // 
      this._cmdBorderTop.Category = resources.GetString("_cmdBorderTop.Category");
      this._cmdBorderTop.CheckAutoToggle = true;
      this._cmdBorderTop.ImageIndex = 14;
      this._cmdBorderTop.Name = "_cmdBorderTop";
      this._cmdBorderTop.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdBorderTop.Shortcut")));
      this._cmdBorderTop.Text = resources.GetString("_cmdBorderTop.Text");
      this._cmdBorderTop.ToolTipText = resources.GetString("_cmdBorderTop.ToolTipText");
      this._cmdBorderTop.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdBorder_Click);
      // 
      // _cmdBorderRight
      // 
      this._cmdBorderRight.Category = resources.GetString("_cmdBorderRight.Category");
      this._cmdBorderRight.CheckAutoToggle = true;
      this._cmdBorderRight.ImageIndex = 15;
      this._cmdBorderRight.Name = "_cmdBorderRight";
      this._cmdBorderRight.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdBorderRight.Shortcut")));
      this._cmdBorderRight.Text = resources.GetString("_cmdBorderRight.Text");
      this._cmdBorderRight.ToolTipText = resources.GetString("_cmdBorderRight.ToolTipText");
      this._cmdBorderRight.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdBorder_Click);
      // 
      // _cmdBorderBottom
      // 
      this._cmdBorderBottom.Category = resources.GetString("_cmdBorderBottom.Category");
      this._cmdBorderBottom.CheckAutoToggle = true;
      this._cmdBorderBottom.ImageIndex = 16;
      this._cmdBorderBottom.Name = "_cmdBorderBottom";
      this._cmdBorderBottom.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdBorderBottom.Shortcut")));
      this._cmdBorderBottom.Text = resources.GetString("_cmdBorderBottom.Text");
      this._cmdBorderBottom.ToolTipText = resources.GetString("_cmdBorderBottom.ToolTipText");
      this._cmdBorderBottom.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdBorder_Click);
      // 
      // _cmdBold
      // 
      this._cmdBold.Category = resources.GetString("_cmdBold.Category");
      this._cmdBold.CheckAutoToggle = true;
      this._cmdBold.ImageIndex = 17;
      this._cmdBold.Name = "_cmdBold";
      this._cmdBold.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdBold.Shortcut")));
      this._cmdBold.Text = resources.GetString("_cmdBold.Text");
      this._cmdBold.ToolTipText = resources.GetString("_cmdBold.ToolTipText");
      this._cmdBold.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdBold_Click);
      // 
      // _cmdItalic
      // 
      this._cmdItalic.Category = resources.GetString("_cmdItalic.Category");
      this._cmdItalic.CheckAutoToggle = true;
      this._cmdItalic.ImageIndex = 18;
      this._cmdItalic.Name = "_cmdItalic";
      this._cmdItalic.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdItalic.Shortcut")));
      this._cmdItalic.Text = resources.GetString("_cmdItalic.Text");
      this._cmdItalic.ToolTipText = resources.GetString("_cmdItalic.ToolTipText");
      this._cmdItalic.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdItalic_Click);
      // 
      // _cmdUnderline
      // 
      this._cmdUnderline.Category = resources.GetString("_cmdUnderline.Category");
      this._cmdUnderline.CheckAutoToggle = true;
      this._cmdUnderline.ImageIndex = 19;
      this._cmdUnderline.Name = "_cmdUnderline";
      this._cmdUnderline.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdUnderline.Shortcut")));
      this._cmdUnderline.Text = resources.GetString("_cmdUnderline.Text");
      this._cmdUnderline.ToolTipText = resources.GetString("_cmdUnderline.ToolTipText");
      this._cmdUnderline.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdUnderline_Click);
      // 
      // _cmdBorderSize
      // 
      this._cmdBorderSize.Category = resources.GetString("_cmdBorderSize.Category");
      this._cmdBorderSize.Control = this._comboBorderSize;
      this._cmdBorderSize.Name = "_cmdBorderSize";
      this._cmdBorderSize.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdBorderSize.Shortcut")));
      this._cmdBorderSize.Text = resources.GetString("_cmdBorderSize.Text");
      this._cmdBorderSize.ToolTipText = resources.GetString("_cmdBorderSize.ToolTipText");
      // 
      // _comboBorderSize
      // 
      this._comboBorderSize.AccessibleDescription = ((string)(resources.GetObject("_comboBorderSize.AccessibleDescription")));
      this._comboBorderSize.AccessibleName = ((string)(resources.GetObject("_comboBorderSize.AccessibleName")));
      this._comboBorderSize.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_comboBorderSize.Anchor")));
      this._comboBorderSize.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_comboBorderSize.BackgroundImage")));
      this._comboBorderSize.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_comboBorderSize.Dock")));
      this._comboBorderSize.Enabled = ((bool)(resources.GetObject("_comboBorderSize.Enabled")));
      this._comboBorderSize.Font = ((System.Drawing.Font)(resources.GetObject("_comboBorderSize.Font")));
      this._comboBorderSize.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_comboBorderSize.ImeMode")));
      this._comboBorderSize.IntegralHeight = ((bool)(resources.GetObject("_comboBorderSize.IntegralHeight")));
      this._comboBorderSize.ItemHeight = ((int)(resources.GetObject("_comboBorderSize.ItemHeight")));
      this._comboBorderSize.Items.AddRange(new object[] {
                                                          resources.GetString("_comboBorderSize.Items"),
                                                          resources.GetString("_comboBorderSize.Items1"),
                                                          resources.GetString("_comboBorderSize.Items2"),
                                                          resources.GetString("_comboBorderSize.Items3"),
                                                          resources.GetString("_comboBorderSize.Items4"),
                                                          resources.GetString("_comboBorderSize.Items5"),
                                                          resources.GetString("_comboBorderSize.Items6"),
                                                          resources.GetString("_comboBorderSize.Items7")});
      this._comboBorderSize.Location = ((System.Drawing.Point)(resources.GetObject("_comboBorderSize.Location")));
      this._comboBorderSize.MaxDropDownItems = ((int)(resources.GetObject("_comboBorderSize.MaxDropDownItems")));
      this._comboBorderSize.MaxLength = ((int)(resources.GetObject("_comboBorderSize.MaxLength")));
      this._comboBorderSize.Name = "_comboBorderSize";
      this._comboBorderSize.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_comboBorderSize.RightToLeft")));
      this._comboBorderSize.Size = ((System.Drawing.Size)(resources.GetObject("_comboBorderSize.Size")));
      this._comboBorderSize.TabIndex = ((int)(resources.GetObject("_comboBorderSize.TabIndex")));
      this._comboBorderSize.TabStop = false;
      this._comboBorderSize.Text = resources.GetString("_comboBorderSize.Text");
      this._comboBorderSize.Visible = ((bool)(resources.GetObject("_comboBorderSize.Visible")));
      this._comboBorderSize.SelectedIndexChanged += new System.EventHandler(this._comboBorderSize_SelectedIndexChanged);
      // 
      // _contextText
      // 
      this._contextText.Category = resources.GetString("_contextText.Category");
      this._contextText.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
                                                                                     this._lnkConDelText,
                                                                                     this._lnkConTxtDelElem,
                                                                                     this._lnkConProjectMacro,
                                                                                     this._lnkConPositionMacro,
                                                                                     this._lnkConPageMacro,
                                                                                     this._lnkConSheetMacro,
                                                                                     this._lnkConChangeDate,
                                                                                     this._lnkConCurDateMacro,
                                                                                     this._lnkConTxtToFront,
                                                                                     this._lnkConTxtToBack});
      this._contextText.Name = "_contextText";
      this._contextText.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_contextText.Shortcut")));
      this._contextText.Text = resources.GetString("_contextText.Text");
      this._contextText.ToolTipText = resources.GetString("_contextText.ToolTipText");
      // 
      // _lnkConDelText
      // 
      this._lnkConDelText.Command = this._cmdTxtDelete;
      // 
      // _cmdTxtDelete
      // 
      this._cmdTxtDelete.Category = resources.GetString("_cmdTxtDelete.Category");
      this._cmdTxtDelete.Name = "_cmdTxtDelete";
      this._cmdTxtDelete.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdTxtDelete.Shortcut")));
      this._cmdTxtDelete.Text = resources.GetString("_cmdTxtDelete.Text");
      this._cmdTxtDelete.ToolTipText = resources.GetString("_cmdTxtDelete.ToolTipText");
      this._cmdTxtDelete.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdTxtDelete_Click);
      // 
      // _lnkConTxtDelElem
      // 
      this._lnkConTxtDelElem.Command = this._cmdDelete;
      this._lnkConTxtDelElem.SortOrder = 1;
      // 
      // _lnkConProjectMacro
      // 
      this._lnkConProjectMacro.Command = this._cmdProjectMacro;
      this._lnkConProjectMacro.Delimiter = true;
      this._lnkConProjectMacro.SortOrder = 2;
      // 
      // _lnkConPositionMacro
      // 
      this._lnkConPositionMacro.Command = this._cmdPositionMacro;
      this._lnkConPositionMacro.SortOrder = 3;
      // 
      // _lnkConPageMacro
      // 
      this._lnkConPageMacro.Command = this._cmdPageMacro;
      this._lnkConPageMacro.SortOrder = 4;
      // 
      // _lnkConSheetMacro
      // 
      this._lnkConSheetMacro.Command = this._cmdSheetMacro;
      this._lnkConSheetMacro.SortOrder = 5;
      // 
      // _lnkConChangeDate
      // 
      this._lnkConChangeDate.Command = this._cmdChangeDateMacro;
      this._lnkConChangeDate.SortOrder = 6;
      // 
      // _lnkConCurDateMacro
      // 
      this._lnkConCurDateMacro.Command = this._cmdCurrentDateMacro;
      this._lnkConCurDateMacro.SortOrder = 7;
      // 
      // _lnkConTxtToFront
      // 
      this._lnkConTxtToFront.Command = this._cmdToFront;
      this._lnkConTxtToFront.Delimiter = true;
      this._lnkConTxtToFront.SortOrder = 8;
      // 
      // _cmdToFront
      // 
      this._cmdToFront.Category = resources.GetString("_cmdToFront.Category");
      this._cmdToFront.Name = "_cmdToFront";
      this._cmdToFront.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdToFront.Shortcut")));
      this._cmdToFront.Text = resources.GetString("_cmdToFront.Text");
      this._cmdToFront.ToolTipText = resources.GetString("_cmdToFront.ToolTipText");
      this._cmdToFront.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdToFront_Click);
      // 
      // _lnkConTxtToBack
      // 
      this._lnkConTxtToBack.Command = this._cmdToBack;
      this._lnkConTxtToBack.SortOrder = 9;
      // 
      // _cmdToBack
      // 
      this._cmdToBack.Category = resources.GetString("_cmdToBack.Category");
      this._cmdToBack.Name = "_cmdToBack";
      this._cmdToBack.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdToBack.Shortcut")));
      this._cmdToBack.Text = resources.GetString("_cmdToBack.Text");
      this._cmdToBack.ToolTipText = resources.GetString("_cmdToBack.ToolTipText");
      this._cmdToBack.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdToBack_Click);
      // 
      // _cmdMacros
      // 
      this._cmdMacros.Category = resources.GetString("_cmdMacros.Category");
      this._cmdMacros.Name = "_cmdMacros";
      this._cmdMacros.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdMacros.Shortcut")));
      this._cmdMacros.Text = resources.GetString("_cmdMacros.Text");
      this._cmdMacros.ToolTipText = resources.GetString("_cmdMacros.ToolTipText");
      this._cmdMacros.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdMacros_Click);
      // 
      // _ctrlFontControl
      // 
      this._ctrlFontControl.Category = resources.GetString("_ctrlFontControl.Category");
      this._ctrlFontControl.Control = this._fontControl;
      this._ctrlFontControl.Name = "_ctrlFontControl";
      this._ctrlFontControl.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_ctrlFontControl.Shortcut")));
      this._ctrlFontControl.Text = resources.GetString("_ctrlFontControl.Text");
      this._ctrlFontControl.ToolTipText = resources.GetString("_ctrlFontControl.ToolTipText");
      // 
      // _fontControl
      // 
      this._fontControl.AccessibleDescription = ((string)(resources.GetObject("_fontControl.AccessibleDescription")));
      this._fontControl.AccessibleName = ((string)(resources.GetObject("_fontControl.AccessibleName")));
      this._fontControl.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_fontControl.Anchor")));
      this._fontControl.AutoScroll = ((bool)(resources.GetObject("_fontControl.AutoScroll")));
      this._fontControl.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_fontControl.AutoScrollMargin")));
      this._fontControl.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_fontControl.AutoScrollMinSize")));
      this._fontControl.BackColor = System.Drawing.SystemColors.Control;
      this._fontControl.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_fontControl.BackgroundImage")));
      this._fontControl.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_fontControl.Dock")));
      this._fontControl.Enabled = ((bool)(resources.GetObject("_fontControl.Enabled")));
      this._fontControl.Font = ((System.Drawing.Font)(resources.GetObject("_fontControl.Font")));
      this._fontControl.FontName = "Arial";
      this._fontControl.FontSize = 10;
      this._fontControl.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_fontControl.ImeMode")));
      this._fontControl.Location = ((System.Drawing.Point)(resources.GetObject("_fontControl.Location")));
      this._fontControl.Name = "_fontControl";
      this._fontControl.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_fontControl.RightToLeft")));
      this._fontControl.Size = ((System.Drawing.Size)(resources.GetObject("_fontControl.Size")));
      this._fontControl.TabIndex = ((int)(resources.GetObject("_fontControl.TabIndex")));
      this._fontControl.TabStop = false;
      this._fontControl.Visible = ((bool)(resources.GetObject("_fontControl.Visible")));
      this._fontControl.OnFontSizeChanged += new Zennelia.Controls.FontControl.SizeChangedEvent(this._fontControl_OnFontChanged);
      this._fontControl.OnFontNameChanged += new Zennelia.Controls.FontControl.FontNameChangedEvent(this._fontControl_OnFontChanged);
      // 
      // _contextBitmap
      // 
      this._contextBitmap.Category = resources.GetString("_contextBitmap.Category");
      this._contextBitmap.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
                                                                                       this._lnkConBmpDelete,
                                                                                       this._lnkConBmpInsert,
                                                                                       this._lnkConBmpDelElem,
                                                                                       this._lnkConBmpToFront,
                                                                                       this._lnkConBmpToBack});
      this._contextBitmap.Name = "_contextBitmap";
      this._contextBitmap.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_contextBitmap.Shortcut")));
      this._contextBitmap.Text = resources.GetString("_contextBitmap.Text");
      this._contextBitmap.ToolTipText = resources.GetString("_contextBitmap.ToolTipText");
      // 
      // _lnkConBmpDelete
      // 
      this._lnkConBmpDelete.Command = this._cmdBmpDelete;
      // 
      // _cmdBmpDelete
      // 
      this._cmdBmpDelete.Category = resources.GetString("_cmdBmpDelete.Category");
      this._cmdBmpDelete.Name = "_cmdBmpDelete";
      this._cmdBmpDelete.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdBmpDelete.Shortcut")));
      this._cmdBmpDelete.Text = resources.GetString("_cmdBmpDelete.Text");
      this._cmdBmpDelete.ToolTipText = resources.GetString("_cmdBmpDelete.ToolTipText");
      this._cmdBmpDelete.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdBmpDelete_Click);
      // 
      // _lnkConBmpInsert
      // 
      this._lnkConBmpInsert.Command = this._cmdBmpInsert;
      // 
      // _cmdBmpInsert
      // 
      this._cmdBmpInsert.Category = resources.GetString("_cmdBmpInsert.Category");
      this._cmdBmpInsert.Name = "_cmdBmpInsert";
      this._cmdBmpInsert.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdBmpInsert.Shortcut")));
      this._cmdBmpInsert.Text = resources.GetString("_cmdBmpInsert.Text");
      this._cmdBmpInsert.ToolTipText = resources.GetString("_cmdBmpInsert.ToolTipText");
      this._cmdBmpInsert.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdBmpInsert_Click);
      // 
      // _lnkConBmpDelElem
      // 
      this._lnkConBmpDelElem.Command = this._cmdDelete;
      // 
      // _lnkConBmpToFront
      // 
      this._lnkConBmpToFront.Command = this._cmdToFront;
      this._lnkConBmpToFront.Delimiter = true;
      // 
      // _lnkConBmpToBack
      // 
      this._lnkConBmpToBack.Command = this._cmdToBack;
      // 
      // _imageList
      // 
      this._imageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit;
      this._imageList.ImageSize = ((System.Drawing.Size)(resources.GetObject("_imageList.ImageSize")));
      this._imageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("_imageList.ImageStream")));
      this._imageList.TransparentColor = System.Drawing.Color.Transparent;
      // 
      // _propertyGrid
      // 
      this._propertyGrid.AccessibleDescription = ((string)(resources.GetObject("_propertyGrid.AccessibleDescription")));
      this._propertyGrid.AccessibleName = ((string)(resources.GetObject("_propertyGrid.AccessibleName")));
      this._propertyGrid.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_propertyGrid.Anchor")));
      this._propertyGrid.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_propertyGrid.BackgroundImage")));
      this._commandHolder.SetC1ContextMenu(this._propertyGrid, this._contextText);
      this._propertyGrid.CommandsVisibleIfAvailable = true;
      this._propertyGrid.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_propertyGrid.Dock")));
      this._propertyGrid.Enabled = ((bool)(resources.GetObject("_propertyGrid.Enabled")));
      this._propertyGrid.Font = ((System.Drawing.Font)(resources.GetObject("_propertyGrid.Font")));
      this._propertyGrid.HelpVisible = ((bool)(resources.GetObject("_propertyGrid.HelpVisible")));
      this._propertyGrid.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_propertyGrid.ImeMode")));
      this._propertyGrid.LargeButtons = false;
      this._propertyGrid.LineColor = System.Drawing.SystemColors.ScrollBar;
      this._propertyGrid.Location = ((System.Drawing.Point)(resources.GetObject("_propertyGrid.Location")));
      this._propertyGrid.Name = "_propertyGrid";
      this._propertyGrid.PropertySort = System.Windows.Forms.PropertySort.Alphabetical;
      this._propertyGrid.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_propertyGrid.RightToLeft")));
      this._propertyGrid.Size = ((System.Drawing.Size)(resources.GetObject("_propertyGrid.Size")));
      this._propertyGrid.TabIndex = ((int)(resources.GetObject("_propertyGrid.TabIndex")));
      this._propertyGrid.Text = resources.GetString("_propertyGrid.Text");
      this._propertyGrid.ToolbarVisible = false;
      this._propertyGrid.ViewBackColor = System.Drawing.SystemColors.Window;
      this._propertyGrid.ViewForeColor = System.Drawing.SystemColors.WindowText;
      this._propertyGrid.Visible = ((bool)(resources.GetObject("_propertyGrid.Visible")));
      this._propertyGrid.PropertyValueChanged += new System.Windows.Forms.PropertyValueChangedEventHandler(this._propertyGrid_PropertyValueChanged);
      // 
      // _panelHeader
      // 
      this._panelHeader.AccessibleDescription = ((string)(resources.GetObject("_panelHeader.AccessibleDescription")));
      this._panelHeader.AccessibleName = ((string)(resources.GetObject("_panelHeader.AccessibleName")));
      this._panelHeader.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_panelHeader.Anchor")));
      this._panelHeader.AutoScroll = ((bool)(resources.GetObject("_panelHeader.AutoScroll")));
      this._panelHeader.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_panelHeader.AutoScrollMargin")));
      this._panelHeader.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_panelHeader.AutoScrollMinSize")));
      this._panelHeader.BackColor = System.Drawing.SystemColors.Window;
      this._panelHeader.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_panelHeader.BackgroundImage")));
      this._commandHolder.SetC1ContextMenu(this._panelHeader, this._contextText);
      this._panelHeader.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_panelHeader.Dock")));
      this._panelHeader.Enabled = ((bool)(resources.GetObject("_panelHeader.Enabled")));
      this._panelHeader.Font = ((System.Drawing.Font)(resources.GetObject("_panelHeader.Font")));
      this._panelHeader.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_panelHeader.ImeMode")));
      this._panelHeader.Location = ((System.Drawing.Point)(resources.GetObject("_panelHeader.Location")));
      this._panelHeader.Name = "_panelHeader";
      this._panelHeader.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_panelHeader.RightToLeft")));
      this._panelHeader.Size = ((System.Drawing.Size)(resources.GetObject("_panelHeader.Size")));
      this._panelHeader.TabIndex = ((int)(resources.GetObject("_panelHeader.TabIndex")));
      this._panelHeader.Text = resources.GetString("_panelHeader.Text");
      this._panelHeader.Visible = ((bool)(resources.GetObject("_panelHeader.Visible")));
      this._panelHeader.MouseDown += new System.Windows.Forms.MouseEventHandler(this._panelHeader_MouseDown);
      // 
      // _mainMenu
      // 
      this._mainMenu.AccessibleDescription = ((string)(resources.GetObject("_mainMenu.AccessibleDescription")));
      this._mainMenu.AccessibleName = ((string)(resources.GetObject("_mainMenu.AccessibleName")));
      this._mainMenu.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_mainMenu.Anchor")));
      this._mainMenu.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_mainMenu.BackgroundImage")));
      this._mainMenu.CommandHolder = this._commandHolder;
      this._mainMenu.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
                                                                                  this._lnkSubMenNew,
                                                                                  this._lnkSubMenEdit,
                                                                                  this._lnkMenMacros});
      this._mainMenu.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_mainMenu.Dock")));
      this._mainMenu.Enabled = ((bool)(resources.GetObject("_mainMenu.Enabled")));
      this._mainMenu.Font = ((System.Drawing.Font)(resources.GetObject("_mainMenu.Font")));
      this._mainMenu.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_mainMenu.ImeMode")));
      this._mainMenu.Location = ((System.Drawing.Point)(resources.GetObject("_mainMenu.Location")));
      this._mainMenu.Name = "_mainMenu";
      this._mainMenu.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_mainMenu.RightToLeft")));
      this._mainMenu.Size = ((System.Drawing.Size)(resources.GetObject("_mainMenu.Size")));
      this._mainMenu.TabIndex = ((int)(resources.GetObject("_mainMenu.TabIndex")));
      this._mainMenu.Text = resources.GetString("_mainMenu.Text");
      this._mainMenu.Visible = ((bool)(resources.GetObject("_mainMenu.Visible")));
      // 
      // _lnkSubMenNew
      // 
      this._lnkSubMenNew.Command = this._subMenNew;
      this._lnkSubMenNew.Text = resources.GetString("_lnkSubMenNew.Text");
      // 
      // _lnkSubMenEdit
      // 
      this._lnkSubMenEdit.Command = this._subMenEdit;
      // 
      // _lnkMenMacros
      // 
      this._lnkMenMacros.Command = this._cmdMacros;
      // 
      // _barHeaderElement
      // 
      this._barHeaderElement.AccessibleDescription = ((string)(resources.GetObject("_barHeaderElement.AccessibleDescription")));
      this._barHeaderElement.AccessibleName = ((string)(resources.GetObject("_barHeaderElement.AccessibleName")));
      this._barHeaderElement.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_barHeaderElement.Anchor")));
      this._barHeaderElement.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_barHeaderElement.BackgroundImage")));
      this._barHeaderElement.CommandHolder = this._commandHolder;
      this._barHeaderElement.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
                                                                                          this._lnkTextBox,
                                                                                          this._lnkBarNewBox,
                                                                                          this._lnkBarNewBitmap,
                                                                                          this._lnkBarDelete,
                                                                                          this._lnkBarBorderLeft,
                                                                                          this._lnkBarBorderTop,
                                                                                          this._lnkBarBorderRight,
                                                                                          this._lnkBarBorderBottom,
                                                                                          this._lnkBarBorderSize});
      this._barHeaderElement.Controls.Add(this._comboBorderSize);
      this._barHeaderElement.CustomizeOptions = ((C1.Win.C1Command.CustomizeOptionsFlags)(resources.GetObject("_barHeaderElement.CustomizeOptions")));
      this._barHeaderElement.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_barHeaderElement.Dock")));
      this._barHeaderElement.Enabled = ((bool)(resources.GetObject("_barHeaderElement.Enabled")));
      this._barHeaderElement.Font = ((System.Drawing.Font)(resources.GetObject("_barHeaderElement.Font")));
      this._barHeaderElement.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_barHeaderElement.ImeMode")));
      this._barHeaderElement.Location = ((System.Drawing.Point)(resources.GetObject("_barHeaderElement.Location")));
      this._barHeaderElement.Movable = false;
      this._barHeaderElement.Name = "_barHeaderElement";
      this._barHeaderElement.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_barHeaderElement.RightToLeft")));
      this._barHeaderElement.Size = ((System.Drawing.Size)(resources.GetObject("_barHeaderElement.Size")));
      this._barHeaderElement.TabIndex = ((int)(resources.GetObject("_barHeaderElement.TabIndex")));
      this._barHeaderElement.Text = resources.GetString("_barHeaderElement.Text");
      this._barHeaderElement.Visible = ((bool)(resources.GetObject("_barHeaderElement.Visible")));
      // 
      // _lnkTextBox
      // 
      this._lnkTextBox.Command = this._cmdNewText;
      // 
      // _lnkBarNewBox
      // 
      this._lnkBarNewBox.Command = this._cmdNewBox;
      // 
      // _lnkBarNewBitmap
      // 
      this._lnkBarNewBitmap.Command = this._cmdNewBitmap;
      // 
      // _lnkBarDelete
      // 
      this._lnkBarDelete.Command = this._cmdDelete;
      this._lnkBarDelete.Delimiter = true;
      // 
      // _lnkBarBorderLeft
      // 
      this._lnkBarBorderLeft.Command = this._cmdBorderLeft;
      this._lnkBarBorderLeft.Delimiter = true;
      // 
      // _lnkBarBorderTop
      // 
      this._lnkBarBorderTop.Command = this._cmdBorderTop;
      // 
      // _lnkBarBorderRight
      // 
      this._lnkBarBorderRight.Command = this._cmdBorderRight;
      // 
      // _lnkBarBorderBottom
      // 
      this._lnkBarBorderBottom.Command = this._cmdBorderBottom;
      // 
      // _lnkBarBorderSize
      // 
      this._lnkBarBorderSize.Command = this._cmdBorderSize;
      // 
      // _lnkBarLeftTop
      // 
      this._lnkBarLeftTop.Command = this._cmdTopLeft;
      this._lnkBarLeftTop.Delimiter = true;
      // 
      // _lnkBarLeftCenter
      // 
      this._lnkBarLeftCenter.Command = this._cmdMiddleLeft;
      // 
      // _lnkBarLeftBottom
      // 
      this._lnkBarLeftBottom.Command = this._cmdBottomLeft;
      // 
      // _lnkBarMiddleTop
      // 
      this._lnkBarMiddleTop.Command = this._cmdTopCenter;
      // 
      // _lnkBarMiddleCenter
      // 
      this._lnkBarMiddleCenter.Command = this._cmdMiddleCenter;
      // 
      // _lnkBarMiddleBottom
      // 
      this._lnkBarMiddleBottom.Command = this._cmdBottomCenter;
      // 
      // _lnkBarRightTop
      // 
      this._lnkBarRightTop.Command = this._cmdTopRight;
      // 
      // _lnkBarRightCenter
      // 
      this._lnkBarRightCenter.Command = this._cmdMiddleRight;
      // 
      // _lnkBarRightBottom
      // 
      this._lnkBarRightBottom.Command = this._cmdBottomRight;
      // 
      // _barTextProperty
      // 
      this._barTextProperty.AccessibleDescription = ((string)(resources.GetObject("_barTextProperty.AccessibleDescription")));
      this._barTextProperty.AccessibleName = ((string)(resources.GetObject("_barTextProperty.AccessibleName")));
      this._barTextProperty.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_barTextProperty.Anchor")));
      this._barTextProperty.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_barTextProperty.BackgroundImage")));
      this._barTextProperty.CommandHolder = this._commandHolder;
      this._barTextProperty.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
                                                                                         this._lnkBarFont,
                                                                                         this._lnkBarBold,
                                                                                         this._lnkBarItalic,
                                                                                         this._lnkBarUnderline,
                                                                                         this._lnkBarLeftTop,
                                                                                         this._lnkBarLeftCenter,
                                                                                         this._lnkBarLeftBottom,
                                                                                         this._lnkBarMiddleTop,
                                                                                         this._lnkBarMiddleCenter,
                                                                                         this._lnkBarMiddleBottom,
                                                                                         this._lnkBarRightTop,
                                                                                         this._lnkBarRightCenter,
                                                                                         this._lnkBarRightBottom});
      this._barTextProperty.Controls.Add(this._fontControl);
      this._barTextProperty.CustomizeOptions = ((C1.Win.C1Command.CustomizeOptionsFlags)(resources.GetObject("_barTextProperty.CustomizeOptions")));
      this._barTextProperty.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_barTextProperty.Dock")));
      this._barTextProperty.Enabled = ((bool)(resources.GetObject("_barTextProperty.Enabled")));
      this._barTextProperty.Font = ((System.Drawing.Font)(resources.GetObject("_barTextProperty.Font")));
      this._barTextProperty.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_barTextProperty.ImeMode")));
      this._barTextProperty.Location = ((System.Drawing.Point)(resources.GetObject("_barTextProperty.Location")));
      this._barTextProperty.Movable = false;
      this._barTextProperty.Name = "_barTextProperty";
      this._barTextProperty.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_barTextProperty.RightToLeft")));
      this._barTextProperty.Size = ((System.Drawing.Size)(resources.GetObject("_barTextProperty.Size")));
      this._barTextProperty.TabIndex = ((int)(resources.GetObject("_barTextProperty.TabIndex")));
      this._barTextProperty.Text = resources.GetString("_barTextProperty.Text");
      this._barTextProperty.Visible = ((bool)(resources.GetObject("_barTextProperty.Visible")));
      // 
      // _lnkBarFont
      // 
      this._lnkBarFont.Command = this._ctrlFontControl;
      // 
      // _lnkBarBold
      // 
      this._lnkBarBold.Command = this._cmdBold;
      this._lnkBarBold.Delimiter = true;
      // 
      // _lnkBarItalic
      // 
      this._lnkBarItalic.Command = this._cmdItalic;
      // 
      // _lnkBarUnderline
      // 
      this._lnkBarUnderline.Command = this._cmdUnderline;
      // 
      // _commandDock
      // 
      this._commandDock.AccessibleDescription = ((string)(resources.GetObject("_commandDock.AccessibleDescription")));
      this._commandDock.AccessibleName = ((string)(resources.GetObject("_commandDock.AccessibleName")));
      this._commandDock.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_commandDock.Anchor")));
      this._commandDock.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_commandDock.BackgroundImage")));
      this._commandDock.Controls.Add(this._barHeaderElement);
      this._commandDock.Controls.Add(this._barTextProperty);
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
      // _checkTop
      // 
      this._checkTop.AccessibleDescription = ((string)(resources.GetObject("_checkTop.AccessibleDescription")));
      this._checkTop.AccessibleName = ((string)(resources.GetObject("_checkTop.AccessibleName")));
      this._checkTop.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkTop.Anchor")));
      this._checkTop.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkTop.Appearance")));
      this._checkTop.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkTop.BackgroundImage")));
      this._checkTop.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkTop.CheckAlign")));
      this._checkTop.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkTop.Dock")));
      this._checkTop.Enabled = ((bool)(resources.GetObject("_checkTop.Enabled")));
      this._checkTop.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkTop.FlatStyle")));
      this._checkTop.Font = ((System.Drawing.Font)(resources.GetObject("_checkTop.Font")));
      this._checkTop.Image = ((System.Drawing.Image)(resources.GetObject("_checkTop.Image")));
      this._checkTop.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkTop.ImageAlign")));
      this._checkTop.ImageIndex = ((int)(resources.GetObject("_checkTop.ImageIndex")));
      this._checkTop.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkTop.ImeMode")));
      this._checkTop.Location = ((System.Drawing.Point)(resources.GetObject("_checkTop.Location")));
      this._checkTop.Name = "_checkTop";
      this._checkTop.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkTop.RightToLeft")));
      this._checkTop.Size = ((System.Drawing.Size)(resources.GetObject("_checkTop.Size")));
      this._checkTop.TabIndex = ((int)(resources.GetObject("_checkTop.TabIndex")));
      this._checkTop.Text = resources.GetString("_checkTop.Text");
      this._checkTop.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkTop.TextAlign")));
      this._checkTop.Visible = ((bool)(resources.GetObject("_checkTop.Visible")));
      this._checkTop.CheckedChanged += new System.EventHandler(this._check_CheckedChanged);
      // 
      // _checkLeft
      // 
      this._checkLeft.AccessibleDescription = ((string)(resources.GetObject("_checkLeft.AccessibleDescription")));
      this._checkLeft.AccessibleName = ((string)(resources.GetObject("_checkLeft.AccessibleName")));
      this._checkLeft.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkLeft.Anchor")));
      this._checkLeft.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkLeft.Appearance")));
      this._checkLeft.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkLeft.BackgroundImage")));
      this._checkLeft.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkLeft.CheckAlign")));
      this._checkLeft.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkLeft.Dock")));
      this._checkLeft.Enabled = ((bool)(resources.GetObject("_checkLeft.Enabled")));
      this._checkLeft.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkLeft.FlatStyle")));
      this._checkLeft.Font = ((System.Drawing.Font)(resources.GetObject("_checkLeft.Font")));
      this._checkLeft.Image = ((System.Drawing.Image)(resources.GetObject("_checkLeft.Image")));
      this._checkLeft.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkLeft.ImageAlign")));
      this._checkLeft.ImageIndex = ((int)(resources.GetObject("_checkLeft.ImageIndex")));
      this._checkLeft.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkLeft.ImeMode")));
      this._checkLeft.Location = ((System.Drawing.Point)(resources.GetObject("_checkLeft.Location")));
      this._checkLeft.Name = "_checkLeft";
      this._checkLeft.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkLeft.RightToLeft")));
      this._checkLeft.Size = ((System.Drawing.Size)(resources.GetObject("_checkLeft.Size")));
      this._checkLeft.TabIndex = ((int)(resources.GetObject("_checkLeft.TabIndex")));
      this._checkLeft.Text = resources.GetString("_checkLeft.Text");
      this._checkLeft.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkLeft.TextAlign")));
      this._checkLeft.Visible = ((bool)(resources.GetObject("_checkLeft.Visible")));
      this._checkLeft.CheckedChanged += new System.EventHandler(this._check_CheckedChanged);
      // 
      // _checkRight
      // 
      this._checkRight.AccessibleDescription = ((string)(resources.GetObject("_checkRight.AccessibleDescription")));
      this._checkRight.AccessibleName = ((string)(resources.GetObject("_checkRight.AccessibleName")));
      this._checkRight.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkRight.Anchor")));
      this._checkRight.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkRight.Appearance")));
      this._checkRight.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkRight.BackgroundImage")));
      this._checkRight.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkRight.CheckAlign")));
      this._checkRight.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkRight.Dock")));
      this._checkRight.Enabled = ((bool)(resources.GetObject("_checkRight.Enabled")));
      this._checkRight.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkRight.FlatStyle")));
      this._checkRight.Font = ((System.Drawing.Font)(resources.GetObject("_checkRight.Font")));
      this._checkRight.Image = ((System.Drawing.Image)(resources.GetObject("_checkRight.Image")));
      this._checkRight.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkRight.ImageAlign")));
      this._checkRight.ImageIndex = ((int)(resources.GetObject("_checkRight.ImageIndex")));
      this._checkRight.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkRight.ImeMode")));
      this._checkRight.Location = ((System.Drawing.Point)(resources.GetObject("_checkRight.Location")));
      this._checkRight.Name = "_checkRight";
      this._checkRight.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkRight.RightToLeft")));
      this._checkRight.Size = ((System.Drawing.Size)(resources.GetObject("_checkRight.Size")));
      this._checkRight.TabIndex = ((int)(resources.GetObject("_checkRight.TabIndex")));
      this._checkRight.Text = resources.GetString("_checkRight.Text");
      this._checkRight.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkRight.TextAlign")));
      this._checkRight.Visible = ((bool)(resources.GetObject("_checkRight.Visible")));
      this._checkRight.CheckedChanged += new System.EventHandler(this._check_CheckedChanged);
      // 
      // _checkBottom
      // 
      this._checkBottom.AccessibleDescription = ((string)(resources.GetObject("_checkBottom.AccessibleDescription")));
      this._checkBottom.AccessibleName = ((string)(resources.GetObject("_checkBottom.AccessibleName")));
      this._checkBottom.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkBottom.Anchor")));
      this._checkBottom.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkBottom.Appearance")));
      this._checkBottom.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkBottom.BackgroundImage")));
      this._checkBottom.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkBottom.CheckAlign")));
      this._checkBottom.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkBottom.Dock")));
      this._checkBottom.Enabled = ((bool)(resources.GetObject("_checkBottom.Enabled")));
      this._checkBottom.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkBottom.FlatStyle")));
      this._checkBottom.Font = ((System.Drawing.Font)(resources.GetObject("_checkBottom.Font")));
      this._checkBottom.Image = ((System.Drawing.Image)(resources.GetObject("_checkBottom.Image")));
      this._checkBottom.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkBottom.ImageAlign")));
      this._checkBottom.ImageIndex = ((int)(resources.GetObject("_checkBottom.ImageIndex")));
      this._checkBottom.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkBottom.ImeMode")));
      this._checkBottom.Location = ((System.Drawing.Point)(resources.GetObject("_checkBottom.Location")));
      this._checkBottom.Name = "_checkBottom";
      this._checkBottom.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkBottom.RightToLeft")));
      this._checkBottom.Size = ((System.Drawing.Size)(resources.GetObject("_checkBottom.Size")));
      this._checkBottom.TabIndex = ((int)(resources.GetObject("_checkBottom.TabIndex")));
      this._checkBottom.Text = resources.GetString("_checkBottom.Text");
      this._checkBottom.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkBottom.TextAlign")));
      this._checkBottom.Visible = ((bool)(resources.GetObject("_checkBottom.Visible")));
      this._checkBottom.CheckedChanged += new System.EventHandler(this._check_CheckedChanged);
      // 
      // _groupBorder
      // 
      this._groupBorder.AccessibleDescription = ((string)(resources.GetObject("_groupBorder.AccessibleDescription")));
      this._groupBorder.AccessibleName = ((string)(resources.GetObject("_groupBorder.AccessibleName")));
      this._groupBorder.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupBorder.Anchor")));
      this._groupBorder.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupBorder.BackgroundImage")));
      this._groupBorder.BorderColor = System.Drawing.SystemColors.ControlDark;
      this._groupBorder.Controls.Add(this._checkRight);
      this._groupBorder.Controls.Add(this._checkLeft);
      this._groupBorder.Controls.Add(this._checkTop);
      this._groupBorder.Controls.Add(this._checkBottom);
      this._groupBorder.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_groupBorder.Dock")));
      this._groupBorder.Enabled = ((bool)(resources.GetObject("_groupBorder.Enabled")));
      this._groupBorder.Font = ((System.Drawing.Font)(resources.GetObject("_groupBorder.Font")));
      this._groupBorder.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_groupBorder.ImeMode")));
      this._groupBorder.Location = ((System.Drawing.Point)(resources.GetObject("_groupBorder.Location")));
      this._groupBorder.Name = "_groupBorder";
      this._groupBorder.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_groupBorder.RightToLeft")));
      this._groupBorder.Size = ((System.Drawing.Size)(resources.GetObject("_groupBorder.Size")));
      this._groupBorder.TabIndex = ((int)(resources.GetObject("_groupBorder.TabIndex")));
      this._groupBorder.TabStop = false;
      this._groupBorder.Text = resources.GetString("_groupBorder.Text");
      this._groupBorder.Visible = ((bool)(resources.GetObject("_groupBorder.Visible")));
      // 
      // _groupElement
      // 
      this._groupElement.AccessibleDescription = ((string)(resources.GetObject("_groupElement.AccessibleDescription")));
      this._groupElement.AccessibleName = ((string)(resources.GetObject("_groupElement.AccessibleName")));
      this._groupElement.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupElement.Anchor")));
      this._groupElement.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupElement.BackgroundImage")));
      this._groupElement.BorderColor = System.Drawing.SystemColors.ControlDark;
      this._groupElement.Controls.Add(this._propertyGrid);
      this._groupElement.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_groupElement.Dock")));
      this._groupElement.Enabled = ((bool)(resources.GetObject("_groupElement.Enabled")));
      this._groupElement.Font = ((System.Drawing.Font)(resources.GetObject("_groupElement.Font")));
      this._groupElement.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_groupElement.ImeMode")));
      this._groupElement.Location = ((System.Drawing.Point)(resources.GetObject("_groupElement.Location")));
      this._groupElement.Name = "_groupElement";
      this._groupElement.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_groupElement.RightToLeft")));
      this._groupElement.Size = ((System.Drawing.Size)(resources.GetObject("_groupElement.Size")));
      this._groupElement.TabIndex = ((int)(resources.GetObject("_groupElement.TabIndex")));
      this._groupElement.TabStop = false;
      this._groupElement.Text = resources.GetString("_groupElement.Text");
      this._groupElement.Visible = ((bool)(resources.GetObject("_groupElement.Visible")));
      // 
      // _groupHeight
      // 
      this._groupHeight.AccessibleDescription = ((string)(resources.GetObject("_groupHeight.AccessibleDescription")));
      this._groupHeight.AccessibleName = ((string)(resources.GetObject("_groupHeight.AccessibleName")));
      this._groupHeight.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupHeight.Anchor")));
      this._groupHeight.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupHeight.BackgroundImage")));
      this._groupHeight.BorderColor = System.Drawing.SystemColors.ControlDark;
      this._groupHeight.Controls.Add(this._upDownHight);
      this._groupHeight.Controls.Add(this._labelMM);
      this._groupHeight.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_groupHeight.Dock")));
      this._groupHeight.Enabled = ((bool)(resources.GetObject("_groupHeight.Enabled")));
      this._groupHeight.Font = ((System.Drawing.Font)(resources.GetObject("_groupHeight.Font")));
      this._groupHeight.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_groupHeight.ImeMode")));
      this._groupHeight.Location = ((System.Drawing.Point)(resources.GetObject("_groupHeight.Location")));
      this._groupHeight.Name = "_groupHeight";
      this._groupHeight.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_groupHeight.RightToLeft")));
      this._groupHeight.Size = ((System.Drawing.Size)(resources.GetObject("_groupHeight.Size")));
      this._groupHeight.TabIndex = ((int)(resources.GetObject("_groupHeight.TabIndex")));
      this._groupHeight.TabStop = false;
      this._groupHeight.Text = resources.GetString("_groupHeight.Text");
      this._groupHeight.Visible = ((bool)(resources.GetObject("_groupHeight.Visible")));
      // 
      // _openFileDialog
      // 
      this._openFileDialog.DefaultExt = "*.bmp";
      this._openFileDialog.Filter = resources.GetString("_openFileDialog.Filter");
      this._openFileDialog.Title = resources.GetString("_openFileDialog.Title");
      // 
      // roundGroupBox1
      // 
      this.roundGroupBox1.AccessibleDescription = ((string)(resources.GetObject("roundGroupBox1.AccessibleDescription")));
      this.roundGroupBox1.AccessibleName = ((string)(resources.GetObject("roundGroupBox1.AccessibleName")));
      this.roundGroupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("roundGroupBox1.Anchor")));
      this.roundGroupBox1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("roundGroupBox1.BackgroundImage")));
      this.roundGroupBox1.BorderColor = System.Drawing.SystemColors.ControlDark;
      this.roundGroupBox1.Controls.Add(this._boxBackground);
      this.roundGroupBox1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("roundGroupBox1.Dock")));
      this.roundGroupBox1.Enabled = ((bool)(resources.GetObject("roundGroupBox1.Enabled")));
      this.roundGroupBox1.Font = ((System.Drawing.Font)(resources.GetObject("roundGroupBox1.Font")));
      this.roundGroupBox1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("roundGroupBox1.ImeMode")));
      this.roundGroupBox1.Location = ((System.Drawing.Point)(resources.GetObject("roundGroupBox1.Location")));
      this.roundGroupBox1.Name = "roundGroupBox1";
      this.roundGroupBox1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("roundGroupBox1.RightToLeft")));
      this.roundGroupBox1.Size = ((System.Drawing.Size)(resources.GetObject("roundGroupBox1.Size")));
      this.roundGroupBox1.TabIndex = ((int)(resources.GetObject("roundGroupBox1.TabIndex")));
      this.roundGroupBox1.TabStop = false;
      this.roundGroupBox1.Text = resources.GetString("roundGroupBox1.Text");
      this.roundGroupBox1.Visible = ((bool)(resources.GetObject("roundGroupBox1.Visible")));
      // 
      // _boxBackground
      // 
      this._boxBackground.AccessibleDescription = ((string)(resources.GetObject("_boxBackground.AccessibleDescription")));
      this._boxBackground.AccessibleName = ((string)(resources.GetObject("_boxBackground.AccessibleName")));
      this._boxBackground.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_boxBackground.Anchor")));
      this._boxBackground.AutoScroll = ((bool)(resources.GetObject("_boxBackground.AutoScroll")));
      this._boxBackground.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_boxBackground.AutoScrollMargin")));
      this._boxBackground.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_boxBackground.AutoScrollMinSize")));
      this._boxBackground.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_boxBackground.BackgroundImage")));
      this._boxBackground.Controls.Add(this._panelHeader);
      this._boxBackground.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_boxBackground.Dock")));
      this._boxBackground.Enabled = ((bool)(resources.GetObject("_boxBackground.Enabled")));
      this._boxBackground.Font = ((System.Drawing.Font)(resources.GetObject("_boxBackground.Font")));
      this._boxBackground.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_boxBackground.ImeMode")));
      this._boxBackground.Location = ((System.Drawing.Point)(resources.GetObject("_boxBackground.Location")));
      this._boxBackground.Name = "_boxBackground";
      this._boxBackground.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_boxBackground.RightToLeft")));
      this._boxBackground.Size = ((System.Drawing.Size)(resources.GetObject("_boxBackground.Size")));
      this._boxBackground.TabIndex = ((int)(resources.GetObject("_boxBackground.TabIndex")));
      this._boxBackground.Text = resources.GetString("_boxBackground.Text");
      this._boxBackground.Visible = ((bool)(resources.GetObject("_boxBackground.Visible")));
      this._boxBackground.Paint += new System.Windows.Forms.PaintEventHandler(this._boxBackground_Paint);
      // 
      // HeaderEditor
      // 
      this.AccessibleDescription = ((string)(resources.GetObject("$this.AccessibleDescription")));
      this.AccessibleName = ((string)(resources.GetObject("$this.AccessibleName")));
      this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
      this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
      this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
      this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
      this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
      this._commandHolder.SetC1ContextMenu(this, this._contextText);
      this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
      this.Controls.Add(this.roundGroupBox1);
      this.Controls.Add(this._groupHeight);
      this.Controls.Add(this._groupElement);
      this.Controls.Add(this._groupBorder);
      this.Controls.Add(this._commandDock);
      this.Controls.Add(this._buttonOK);
      this.Controls.Add(this._buttonApply);
      this.Controls.Add(this._buttonESC);
      this.Controls.Add(this._mainMenu);
      this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
      this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
      this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
      this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
      this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
      this.KeyPreview = true;
      this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
      this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
      this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
      this.Name = "HeaderEditor";
      this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
      this.ShowInTaskbar = false;
      this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
      this.Text = resources.GetString("$this.Text");
      this.Load += new System.EventHandler(this.HeaderEditor_Load);
      this.Closed += new System.EventHandler(this.HeaderEditor_Closed);
      ((System.ComponentModel.ISupportInitialize)(this._upDownHight)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this._commandHolder)).EndInit();
      this._barHeaderElement.ResumeLayout(false);
      this._barTextProperty.ResumeLayout(false);
      ((System.ComponentModel.ISupportInitialize)(this._commandDock)).EndInit();
      this._commandDock.ResumeLayout(false);
      this._groupBorder.ResumeLayout(false);
      this._groupElement.ResumeLayout(false);
      this._groupHeight.ResumeLayout(false);
      this.roundGroupBox1.ResumeLayout(false);
      this._boxBackground.ResumeLayout(false);
      this.ResumeLayout(false);

    }
    #endregion
    

    // public properties
    public AlvaNo.Document.Page.Header Header
    {
      get
      { 
        // Before the header is returned, the checkbox state is written into its border, so the
        // caller gets the current check marks.
        GetBorder();
        return _header; 
      }
      set
      {
        // Assigning does not rebuild the panel or refresh the checkboxes.
        _header = value;
      }
    }

    public BaseItem ActiveEntity
    {
      get{ return (BaseItem)_propertyGrid.SelectedObject;}
    }

    
    public void ChangeFont( float size, FontStyle changeStyle, bool remove)
    {
      // The direct cast requires the grid's selected object to be a TextItem or null.
      TextItem item = (TextItem)_propertyGrid.SelectedObject;
      
      if( item != null)
      {
        Font oldFont = item.Font;
        FontStyle fontStyle = oldFont.Style;
        // Only the given style bits are cleared or set, and other bits are kept; for example,
        // Bold|Italic with remove on Bold gives Italic.
        if( remove)
        {
          fontStyle &= ~changeStyle; 
        }
        else
        {
          fontStyle |= changeStyle; 
        }
        // A new Font is built because a Font's style cannot be changed in place; the family comes
        // from the old font and the size from the argument.
        item.Font = new Font( oldFont.FontFamily, size, fontStyle);
        // Assigning the object to the grid again makes it show the new value.
        _propertyGrid.SelectedObject = item;
      }
    }
    
    /// <summary>
    /// Adds or clears one border flag on the selected item, then refreshes the grid and repaints
    /// the item's control.
    /// </summary>
    public void ChangeBorder( EnumBorderSide borderSide, bool remove)
    {
      BaseItem item = (BaseItem)_propertyGrid.SelectedObject;
      
      if( item != null)
      {
        if( remove)
        {
          item.BorderSide &= ~borderSide; 
        }
        else
        {
          item.BorderSide |= borderSide; 
        }
        _propertyGrid.SelectedObject = item;
        item.Control.Invalidate();
      }
    }
    
    private void CreateHeaderControls()
    {
      if( _header == null)
      {
        return;
      }

      // Set zoom factor and setup dimensions to 100% on panel
      // The pageheader panel is in 100 percent size
      Size size = _scale.ToDot( _header.Bounds).Size;
      // The panel is only ever zoomed down: if the header in dots is wider than the panel, the
      // zoom becomes their ratio. For example, a panel 600 wide and a header 800 dots wide give
      // 0.75, and the size is then measured again.
      if( size.Width > _panelHeader.Width)
      {
        _scale.ZoomFactor = ((float)_panelHeader.Width) / ((float)size.Width);
        size = _scale.ToDot( _header.Bounds).Size;
      }
      
      _panelHeader.Size = size;
      Control control; 
      foreach( BaseItem entity in _header.Entities)
      {
        // Only the exact TextItem type gets a HeaderText; every other entity is cast to BoxItem,
        // so another entity type would fail the cast.
        if( entity.GetType() == typeof( AlvaNo.Document.Page.HeaderEntity.TextItem))
        {
          control = new HeaderText( ( AlvaNo.Document.Page.HeaderEntity.TextItem)entity,
                                    _scale,
                                    _inplaceEdit);
        }
        else
        {
          control = new HeaderBox( ( AlvaNo.Document.Page.HeaderEntity.BoxItem)entity, 
                                   _scale);
        }
        PrepareControl(control, entity);
        _pickBox.WireControl( control);
        _panelHeader.Controls.Add( control);
      }

      // The shared in-place edit box is added after the elements, so it sits on the same panel as
      // the text controls it edits.
      _panelHeader.Controls.Add( _inplaceEdit.TextBox);
      // The pick-box handlers are subscribed here, so each call to this method adds them one more
      // time.
      _pickBox.OnPickBoxChanged += new PickBox.PickBoxChanged(OnPickBoxChanged);
      _pickBox.OnSnapToPoint += new PickBox.SnapToPoint(OnPickBoxSnap);
    }
    

    private void CreateHeaderElement( Action action)
    {      
      Control control;
      Point pt = _panelHeader.PointToClient( Control.MousePosition);
      _scale.ToMM( ref pt);
      
      switch( action)
      {
        case Action.EmptyBox:
        case Action.BitmapBox:
          // A new box is a square whose side is the header height, centred in the header; in a 200
          // x 25 mm header it becomes (87, 0, 25, 25).
          System.Drawing.Rectangle boxBounds = CenterToHeader( _header.Bounds.Height, _header.Bounds.Height);
          BoxItem boxItem = _header.AddBox( boxBounds);
          if( action == Action.BitmapBox)
          {
            LoadBitmap( boxItem);
          }
          control = new HeaderBox( boxItem, _scale);
          PrepareControl( control, boxItem);
          break;
        
        case Action.TextBox:
          Font newFont = CreateFont();
          // The font size in points times 0.35277778 (mm per point) plus 0.5 rounds to whole
          // millimetres; a 10 pt font gives 3.53 + 0.5, truncated to 4 mm.
          int height = (int)(newFont.Size * 0.35277778f + 0.5f); // heigth in mm
          int width = 100;
          
          // A text box is 100 mm wide and centred; in a 200 x 25 mm header, a 4 mm high box lands
          // at (50, 10).
          boxBounds = CenterToHeader( width, height);
          TextItem textItem = _header.AddText( boxBounds);
          textItem.Font = (newFont != null ? newFont : new System.Drawing.Font("Times New Roman", 12));
          textItem.Alignment = System.Drawing.ContentAlignment.MiddleLeft;
          textItem.Text = "Text";
          control = new HeaderText( textItem, _scale, _inplaceEdit);
          PrepareControl( control, textItem);
          break;
        
        default:
          return;
      }


      _panelHeader.Controls.Add( control);
      // The control is brought to the front and selected, which raises Enter, and OnEnterControl
      // then shows the new entity in the grid and highlights it.
      control.BringToFront();
      control.Select();
    }


    /// <summary>
    /// Returns a rectangle of the given size centred in the header, in millimetres, using integer
    /// division. A size larger than the header gives a negative offset.
    /// </summary>
    private System.Drawing.Rectangle CenterToHeader( int width, int height)
    {
      int offsetX, offsetY;
      
      System.Drawing.Rectangle cH = _header.Bounds;
      offsetX = ( cH.Width - width) / 2;
      offsetY = ( _header.Bounds.Height - height) / 2;

      return new System.Drawing.Rectangle( offsetX,
                                           offsetY, 
                                           width,
                                           height);
    }
    
    private void PrepareControl( Control control, BaseItem entity)
    {
      control.Bounds = _scale.ToDot( entity.Bounds);
      // Tag links the control to its entity; the Enter, pick-box and delete handlers all read the
      // entity back from Tag.
      control.Tag = entity;
      control.Enter += new EventHandler(OnEnterControl);
      control.Leave += new EventHandler(OnLeaveControl);
      // The right-click menu logic in OnMouseDownControl runs on mouse-up, because it is wired to
      // MouseUp here.
      control.MouseUp += new MouseEventHandler(OnMouseDownControl);
      control.DoubleClick +=new EventHandler(control_DoubleClick);
      
      control.BackColor = System.Drawing.SystemColors.Window;  
      // The tab order follows the number of controls on the form at the time the element is added.
      control.TabIndex = Controls.Count;
      control.Bounds = _scale.ToDot( entity.Bounds);
      _pickBox.WireControl( control);
    }

    /// <summary>
    /// Removes the entity from the header as well as the control from the panel, and disposes the
    /// control; the Tag must hold the entity for this to work.
    /// </summary>
    public void RemoveControl( Control control)
    {
      // remove related header item
      BaseItem item = control.Tag as BaseItem;
      _header.RemoveItem( item);
      _panelHeader.Controls.Remove( control);
      control.Dispose();
    }

    /// <summary>
    /// The active control gets the Control background and the inactive one the Window background.
    /// Only text controls come to the front and turn the macro commands on.
    /// </summary>
    private void Activate( Control control, bool enable)
    {
      if( enable)
      {
        if( control is HeaderText)
        {
          control.BringToFront();
          EnableMacros( true);
        }
        else
          EnableMacros( false);
        control.BackColor = System.Drawing.SystemColors.Control;
      }
      else
      {
        control.BackColor = System.Drawing.SystemColors.Window;
      }
      _lastActive = enable ? control : null;
    }

    private void _cmdNew_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
    {
      if( _header != null)
      {
        // UserData was set in the constructor to one of the Action values.
        Action action = (Action)e.CallerLink.Command.UserData;
        CreateHeaderElement( action);
      }
    }

    private void _cmdDelete_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
    {
      if( _lastActive != null)
      {
        RemoveControl( _lastActive);
        // The highlight and the grid are cleared so that no later command acts on the disposed
        // control.
        _lastActive = null;
        _propertyGrid.SelectedObject = null;
      }
    }

    private void _cmdAlign_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
    {
      // All nine alignment commands are cleared first and then only the clicked one is checked, so
      // they act as a group of radio buttons even when no text item is selected.
      DisableAlignment();
      e.CallerLink.Command.Checked = true;

      TextItem item = _propertyGrid.SelectedObject as TextItem;

      if( item != null)
      {
        item.Alignment = (System.Drawing.ContentAlignment)e.CallerLink.Command.UserData;
    
        // The control is told which property changed so it can redraw; box controls or a null
        // _lastActive are skipped.
        IPropertyChanged ipc = _lastActive as IPropertyChanged;
        if( ipc != null)
        {
          ipc.PropertyChanged( "Alignment");
        }
      }
    }
    
    private void _cmdBold_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
    {
      TextItem item = (TextItem)_propertyGrid.SelectedObject;
      if( item != null)
      {
        // The style is added when the command is checked and removed when it is not, and the
        // current size is kept.
        ChangeFont( item.Font.Size, FontStyle.Bold, !_cmdBold.Checked);
        IPropertyChanged ipc = _lastActive as IPropertyChanged;
        if( ipc != null)
        {
          ipc.PropertyChanged( "Font");
        }
      }
    }
    
    private void _cmdItalic_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
    {
      TextItem item = (TextItem)_propertyGrid.SelectedObject;

      if( item != null)
      {
        ChangeFont( item.Font.Size, FontStyle.Italic, !_cmdItalic.Checked);
        IPropertyChanged ipc = _lastActive as IPropertyChanged;
        if( ipc != null)
        {
          ipc.PropertyChanged( "Font");
        }
      }
    }

    private void _cmdUnderline_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
    {
      TextItem item = (TextItem)_propertyGrid.SelectedObject;

      if( item != null)
      {
        ChangeFont( item.Font.Size, FontStyle.Underline, !_cmdUnderline.Checked);

        IPropertyChanged ipc = _lastActive as IPropertyChanged;
        if( ipc != null)
        {
          ipc.PropertyChanged( "Font");
        }
      }
    }

    private void _cmdToFront_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
    {
      if( _lastActive != null)
      {
        _lastActive.BringToFront();
      }
    }

    private void _cmdToBack_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
    {
      if( _lastActive != null)
      {
        _lastActive.SendToBack();
      }
    }

    private void _cmdMacros_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
    {
      Macros dlg = new Macros();
      // The page macros are edited in a separate modal dialog and copied back only when it returns
      // OK.
      dlg.PageMacros = _header.Macros;
      if( dlg.ShowDialog( this) == System.Windows.Forms.DialogResult.OK)
      {
        _header.Macros = dlg.PageMacros;
      }
    }

    private void _cmdBorder_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
    {
      // The flag is set when the command is checked and cleared when it is unchecked.
      ChangeBorder( (EnumBorderSide)e.CallerLink.Command.UserData, 
                    !e.CallerLink.Command.Checked);
    }

    private void _cmdMacro_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
    {
      EnumMacro macroType = (EnumMacro)e.CallerLink.Command.UserData;
      // The macro name is looked up by the enum's integer value in Macros._names.
      string macro = AlvaNo.Document.Page.Macros._names[(int)macroType];
      
      TextItem item = ActiveEntity as TextItem;
      if( item != null)
      {
        // An empty text becomes the macro name alone; otherwise the name is appended after one
        // space.
        if( item.Text.Length == 0)
        {
          item.Text = macro;
        }
        else
        {
          item.Text = item.Text + " " + macro;
        }
        // The grid is refreshed and the HeaderText's own Text is set directly, so the preview
        // shows the macro at once.
        _propertyGrid.SelectedObject = item;
        ((HeaderText)item.Control).Text = item.Text;
      }
    }

    private void EnableControl( BaseItem entity, bool textItem)
    {
      _barTextProperty.Enabled = textItem;
    }

    protected override bool ProcessDialogKey(Keys keyData)
    {
      return base.ProcessDialogKey (keyData);
    }
    
    private void DisableAlignment()
    {
      _cmdBottomCenter.Checked = false;
      _cmdBottomLeft.Checked = false;
      _cmdBottomRight.Checked = false;
      _cmdMiddleCenter.Checked = false;
      _cmdMiddleLeft.Checked = false;
      _cmdMiddleRight.Checked = false;
      _cmdTopCenter.Checked = false;
      _cmdTopLeft.Checked = false;
      _cmdTopRight.Checked = false;
    }
    
    private void UpdateProperties( AlvaNo.Document.Page.HeaderEntity.BaseItem item)
    {
      // The border toggles are checked from the item's border flags, one command per side.
      _cmdBorderBottom.Checked = ( (item.Border.Side & EnumBorderSide.Bottom) != 0);
      _cmdBorderLeft.Checked   = ( (item.Border.Side & EnumBorderSide.Left) != 0);
      _cmdBorderRight.Checked  = ( (item.Border.Side & EnumBorderSide.Right) != 0);
      _cmdBorderTop.Checked    = ( (item.Border.Side & EnumBorderSide.Top) != 0);

      _comboBorderSize.Text = item.Border.Width.ToString();

      // The text toolbar is enabled only for the exact TextItem type; for any other item, the
      // style toggles are cleared and the toolbar is disabled.
      if( item.GetType() == typeof( TextItem))
      {
        // All alignments are cleared first, so only the alignment matching the item ends up
        // checked; an alignment outside the nine cases leaves none checked.
        DisableAlignment();
        _barTextProperty.Enabled = true;

        TextItem ti = (TextItem)item;
        switch( ti.Alignment)
        {
          case System.Drawing.ContentAlignment.BottomCenter:
            _cmdBottomCenter.Checked = true;
            break;

          case System.Drawing.ContentAlignment.BottomLeft:
            _cmdBottomLeft.Checked = true;
            break;

          case System.Drawing.ContentAlignment.BottomRight:
            _cmdBottomRight.Checked = true;
            break;

          case System.Drawing.ContentAlignment.MiddleCenter:
            _cmdMiddleCenter.Checked = true;
            break;

          case System.Drawing.ContentAlignment.MiddleLeft:
            _cmdMiddleLeft.Checked = true;
            break;

          case System.Drawing.ContentAlignment.MiddleRight:
            _cmdMiddleRight.Checked = true;
            break;

          case System.Drawing.ContentAlignment.TopCenter:
            _cmdTopCenter.Checked = true;
            break;

          case System.Drawing.ContentAlignment.TopLeft:
            _cmdTopLeft.Checked = true;
            break;

          case System.Drawing.ContentAlignment.TopRight:
            _cmdTopRight.Checked = true;
            break;
        }
        
        _cmdBold.Checked      = ti.Font.Bold;
        _cmdItalic.Checked    = ti.Font.Italic;
        _cmdUnderline.Checked = ti.Font.Underline;

        // The font control is synced to the item's font, so that CreateFont later builds fonts
        // from the item's current family and size.
        this._fontControl.SelectedFont = ti.Font;
      }
      else
      {
        _cmdBold.Checked      = false;
        _cmdItalic.Checked    = false;
        _cmdUnderline.Checked = false;
        _barTextProperty.Enabled = false;
      }
    }
    
    private void SetBorder()
    {
      Border border = _header.Border;
      
      // Each checkbox is on only when its flag is fully set in the header's border sides.
      _checkTop.Checked    = ( ( (int)border.Side & (int)EnumBorderSide.Top) == (int)EnumBorderSide.Top);
      _checkBottom.Checked = ( ( (int)border.Side & (int)EnumBorderSide.Bottom) == (int)EnumBorderSide.Bottom);
      _checkLeft.Checked   = ( ( (int)border.Side & (int)EnumBorderSide.Left) == (int)EnumBorderSide.Left);
      _checkRight.Checked  = ( ( (int)border.Side & (int)EnumBorderSide.Right) == (int)EnumBorderSide.Right);
    }
    
    private void GetBorder()
    {
      // Border.Side is rebuilt from None, so unchecking a box clears that side; for example, Top
      // and Left checked give Top|Left.
      _header.Border.Side = EnumBorderSide.None;
      if( _checkTop.Checked)
      {
        _header.Border.Side |= EnumBorderSide.Top;
      }
      if( _checkBottom.Checked)
      {
        _header.Border.Side |= EnumBorderSide.Bottom;
      }
      if( _checkLeft.Checked)
      {
        _header.Border.Side |= EnumBorderSide.Left;
      }
      if( _checkRight.Checked)
      {
        _header.Border.Side |= EnumBorderSide.Right;
      }
    }
    
    public void OnEnterControl( object sender, EventArgs e)
    {
      Control control = (Control)sender;
      AlvaNo.Document.Page.HeaderEntity.BaseItem entity = (AlvaNo.Document.Page.HeaderEntity.BaseItem)control.Tag;
      
      _propertyGrid.Visible = true;
      // The grid shows the entered element even before the null check, so every edit in the grid
      // goes straight to that entity.
      _propertyGrid.SelectedObject = entity;
      
      if( entity != null)
      {
        // The previous control is set back to normal before the new one is highlighted, so only
        // one control looks active.
        if( _lastActive != null && control != _lastActive)
        {
          Activate( _lastActive, false);
        }
        Activate( control, true);
      }

      UpdateProperties( entity);
    }
    
    public void OnLeaveControl( object sender, EventArgs e)
    {
      if( !_insertMode)
      {
        HeaderText ht = sender as HeaderText;
        if( ht != null)
        {
          // Leaving a text control ends in-place editing and lets the pick box move controls
          // again.
          ht.StopEdit();
          _pickBox.Enable = true;
        }
      }
    }

    private void OnMouseDownControl(object sender, MouseEventArgs e)
    {
      if( !_insertMode)
      {
        Control control = (Control)sender;
        if( e.Button == MouseButtons.Left)
        {
          // A left click on a control that is not active selects it, which raises Enter and makes
          // it active.
          if( control != _lastActive)
          {
            control.Select();
          }
        }
        else
        {
          if( control is HeaderText)
          {
            // The pick box is turned off while the context menu is shown; leaving a text control
            // or ending editing turns it back on.
            _pickBox.Enable = false;
            // The menu position is the mouse position in this form's client coordinates, because
            // the menu is shown for the form.
            _contextText.ShowContextMenu( this, this.PointToClient( Control.MousePosition));
          }
          else
          {
            _pickBox.Enable = false;
            _contextBitmap.ShowContextMenu( this, this.PointToClient( Control.MousePosition));
          }
        }
      }
    }

    private void OnPickBoxSnap( object sender, PickBox.SnapEventArgs e)
    {
      // Scale.Snap adjusts the dragged point in place, through ref, before the pick box applies
      // it.
      _scale.Snap( ref e.Point);
    }
    
    private void OnPickBoxChanged( object sender, PickBox.PickBoxEventArgs e)
    {
      Control control = (Control)sender;
      
      AlvaNo.Document.Page.HeaderEntity.BaseItem entity = (AlvaNo.Document.Page.HeaderEntity.BaseItem)control.Tag;

      // A move goes through MoveToMM with both rectangles passed by ref, while a resize converts
      // the whole dot rectangle to millimetres into the entity.
      if( e.Moved)
      {
        _scale.MoveToMM( ref e.Bounds, ref entity.Bounds);
      }
      else
      {
        entity.Bounds = _scale.ToMM( e.Bounds);
      }
  
      // Assigning the grid again shows the new position and size.
      _propertyGrid.SelectedObject = entity;
    }

    private void HeaderEditor_Load(object sender, System.EventArgs e)
    {
      if( !_insertMode)
      {
        if( _header != null)
        {
          // Convert to millimeter
          Zennelia.Printing.UnitConverter.Convert( _header.PageSettings.Margins,
                                       Zennelia.Printing.MetricUnit.HundredthsOfAnIch,
                                       Zennelia.Printing.MetricUnit.Millimeter);
          
          // Setting the up-down control raises _upDownHight_ValueChanged when the value differs,
          // which resizes the panel. NumericUpDown throws if the height is outside its range of 1
          // to 40.
          _upDownHight.Value = _header.Bounds.Height;
          // Create the header controls after form is loaded
          CreateHeaderControls();
        }
      }
    }

    private void HeaderEditor_Closed(object sender, System.EventArgs e)
    {
      if( _header != null)
      {
        // Disposing the panel also disposes the element controls it holds.
        _panelHeader.Dispose();
      }
      _propertyGrid.SelectedObject = null;
    }

    private void _comboBorderSize_SelectedIndexChanged(object sender, System.EventArgs e)
    {
    }

    private void _upDownHight_ValueChanged(object sender, System.EventArgs e)
    {
      // The header height is in millimetres and is converted to dots for the panel, so the preview
      // grows and shrinks with the value.
      _header.Height = (int)_upDownHight.Value;
      
      Size size = _scale.ToDot( _header.Bounds.Size);
      _panelHeader.Height = size.Height;
      // The background is invalidated so the border frame, which is drawn around the panel,
      // follows the new height.
      _boxBackground.Invalidate();
    }

    private void _buttonESC_Click(object sender, System.EventArgs e)
    {
      DialogResult = System.Windows.Forms.DialogResult.Cancel;
      Close(); 
    }

    private void _propertyGrid_PropertyValueChanged(object s, System.Windows.Forms.PropertyValueChangedEventArgs e)
    {
      IPropertyChanged ipc = _lastActive as IPropertyChanged;
      // The grid's property name is forwarded to the active control, which must implement
      // IPropertyChanged.
      ipc.PropertyChanged( e.ChangedItem.PropertyDescriptor.Name);
    }

    private void _boxBackground_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
    {
      // Paints the border over the panel
      System.Drawing.Rectangle rect = new System.Drawing.Rectangle( _panelHeader.Bounds.Left - 1,
                                     _panelHeader.Bounds.Top - 1,
                                     _panelHeader.Width + 2,
                                     _panelHeader.Height + 2);

      Util.PaintBorder( e.Graphics, rect, _header.Border, false);
    }

    private void _check_CheckedChanged(object sender, System.EventArgs e)
    {
      // Checkbox changes made during construction are ignored; later changes update the header
      // border and repaint the frame.
      if( !_initialize)
      {
        GetBorder();
        _boxBackground.Invalidate();
      }
    }

    private void _panelHeader_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
    {
    }
    
    private void EnableMacros( bool enable)
    {
      // Turns the project, position, page, sheet and current-date macro commands on or off
      // together.
      _cmdProjectMacro.Enabled = enable;
      _cmdPositionMacro.Enabled = enable;
      _cmdPageMacro.Enabled = enable;
      _cmdSheetMacro.Enabled = enable;
      _cmdCurrentDateMacro.Enabled = enable;
    }

    private void control_DoubleClick(object sender, EventArgs e)
    {
      HeaderText ht = _lastActive as HeaderText;
      if( ht != null)
      {
        // Double-clicking anywhere starts editing on the active control only if it is a
        // HeaderText; the pick box stays off until OnLeaveControl.
        ht.StartEdit();
        _pickBox.Enable = false;
      }
    }

    private void _fontControl_OnFontChanged(object sender, EventArgs e)
    {
      TextItem textItem = _propertyGrid.SelectedObject as TextItem;
      if( textItem != null)
      {
        // The font is rebuilt from the font control and the three style toggles, rather than from
        // the item's old font.
        textItem.Font = CreateFont();       
        ((IPropertyChanged)_lastActive).PropertyChanged("Font");
        _propertyGrid.SelectedObject = textItem;
      }
    }

    /// <summary>
    /// Builds a font from the font control's name and size plus the checked style toggles; for
    /// example, Bold and Underline checked give Bold|Underline.
    /// </summary>
    private Font CreateFont()
    {
      FontStyle fontStyle = FontStyle.Regular;
      if( _cmdBold.Checked)
      {
        fontStyle |= FontStyle.Bold;
      }
      if( _cmdItalic.Checked)
      {
        fontStyle |= FontStyle.Italic;
      }
      if( _cmdUnderline.Checked)
      {
        fontStyle |= FontStyle.Underline;
      }
      return new Font(_fontControl.FontName, (float)_fontControl.FontSize, fontStyle);
    }

    private void LoadBitmap( BoxItem boxItem)
    {
      if( boxItem != null)
      {
        if( _openFileDialog.ShowDialog() == System.Windows.Forms.DialogResult.OK)
        {
          try
          {
            // Create the bitmap and recalculate dimensions
            System.Drawing.Bitmap bitmap = new System.Drawing.Bitmap( _openFileDialog.FileName);
            // For a bitmap taller than it is wide, the box width is scaled to keep the aspect
            // ratio at the box height. For example, a box height of 25 and a 100 x 200 bitmap give
            // a width of 12.5, truncated to 12.
            if( bitmap.Height > bitmap.Width)
            {
              boxItem.Bounds.Width = (int)(((float)boxItem.Bounds.Height) / ((float)bitmap.Height) * ((float)bitmap.Width));
            }
            boxItem.Bitmap = bitmap;
          }
          catch( Exception exc)
          {
            // If the file cannot be loaded, the error message is shown and the box keeps its old
            // bitmap.
            MessageBox.Show(exc.Message);
          }
        }
      }
    }

    private void _cmdBmpDelete_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
    {
      BoxItem boxItem = _propertyGrid.SelectedObject as BoxItem;
      if( boxItem != null)
      {
        boxItem.Bitmap = null;
        ((IPropertyChanged)_lastActive).PropertyChanged("Bitmap");
        _propertyGrid.SelectedObject = boxItem;
      }
    }

    private void _cmdBmpInsert_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
    {
      BoxItem boxItem = _propertyGrid.SelectedObject as BoxItem;
      // LoadBitmap does nothing if boxItem is null or the file dialog is cancelled, but the
      // control is still told to redraw.
      LoadBitmap( boxItem);
      if( _lastActive != null)
      {
        ((IPropertyChanged)_lastActive).PropertyChanged("Bitmap");
        _propertyGrid.SelectedObject = boxItem;
      }
    }

    private void _cmdTxtDelete_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
    {
      TextItem textItem = _propertyGrid.SelectedObject as TextItem;
      if( textItem != null)
      {
        // Only the text is cleared; the element stays in the header with its bounds and font.
        textItem.Text = "";
        ((IPropertyChanged)_lastActive).PropertyChanged("Text");
        _propertyGrid.SelectedObject = textItem;
      }
    }
  }
}
