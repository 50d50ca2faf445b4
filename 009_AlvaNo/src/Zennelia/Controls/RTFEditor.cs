/*
 * Hosts a rich-text editor window whose menus and toolbar, built in InitializeComponent, route
 * each command to a handler that edits, formats, loads, saves or prints the RichTextBoxEx taken
 * from the embedded RFTControl. Selection changes flow back through SetControls, so the font box
 * and the bold, italic, underline and alignment toggles mirror the caret's formatting. Printing
 * pages through the text with FormatRange, carrying the next start index in _firstCharOnPage from
 * one PrintPage call to the next. Images are drawn into an enhanced metafile, converted to WMF
 * bytes through GDI+, hex-encoded and spliced into a small RTF fragment assigned to the selection.
 * Closing sets the form's DialogResult from whether the text was saved, tracked in _saved.
 */
using Zennelia.Controls;
using System;
using System.IO;
using System.Text;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.Collections.Specialized;
using System.Windows.Forms;

namespace Zennelia.Controls
{
	/// <summary>
	/// The _saved flag, _fileName and the selection-driven toggles are shared by the save, exit and
	/// close paths, so a change to one path has to be checked against the others.
	/// </summary>
	public class RTFEditor : System.Windows.Forms.Form
	{
		private C1.Win.C1Command.C1CommandLink _lnkMenGrfFromFile;
		private C1.Win.C1Command.C1Command _cmdGraficFromFile;

		#region private enums

		/// <summary>
		/// Flags passed to GdipEmfToWmfBits; both calls in GetRtfImage pass the default value.
		/// </summary>
		private enum EmfToWmfBitsFlags
		{
			EmfToWmfBitsFlagsDefault = 0x00000000,
			EmfToWmfBitsFlagsEmbedEmf = 0x00000001,
			EmfToWmfBitsFlagsIncludePlaceable = 0x00000002,
			EmfToWmfBitsFlagsNoXORClip = 0x00000004
		}

		#endregion


		#region Symbolic constants

		/// <summary>
		/// Of these mapping modes, GetRtfImage passes MM_ANISOTROPIC to the EMF-to-WMF conversion.
		/// </summary>
		private const int MM_TEXT = 1;
		private const int MM_LOMETRIC = 2;
		private const int MM_HIMETRIC = 3;
		private const int MM_LOENGLISH = 4;
		private const int MM_HIENGLISH = 5;
		private const int MM_TWIPS = 6;
		private const int MM_ISOTROPIC = 7;
		private const int MM_ANISOTROPIC = 8;

		/// <summary>
		/// Key of the fallback entry in _rtfFontFamily, used by GetFontTable when a family name is
		/// not in the table.
		/// </summary>
		private const string FF_UNKNOWN = "UNKNOWN";

		/// <summary>
		/// Unit factors for GetImagePrefix: one inch is 2540 hundredths of a millimetre, used for
		/// picw and pich, and 1440 twips, used for picwgoal and pichgoal.
		/// </summary>
		private const int HMM_PER_INCH = 2540;
		private const int TWIPS_PER_INCH = 1440;

		/// <summary>
		/// Opening of the RTF fragment that InsertImage builds, with the ANSI code page 1252 and
		/// the default font f0.
		/// </summary>
		private const string RTF_HEADER = "{\\rtf1\\ansi\\ansicpg1252\\deff0\\deflang1033";
		private const string RTF_DOCUMENT_PRE = "\\viewkind4\\uc1\\pard\\cf1\\f0\\fs20";
		private const string RTF_DOCUMENT_POST = "\\cf0\\fs17}";
		private string RTF_IMAGE_POST = "}";


		#endregion

		#region Pinvoke methods

		/// <summary>
		/// GetRtfImage calls this twice: with a null buffer and size 0 to learn the byte count,
		/// then with a buffer of that size to fill it with WMF data.
		/// </summary>
		[DllImport("gdiplus.dll")] 
		private static extern uint GdipEmfToWmfBits(IntPtr _hEmf,
			uint _bufferSize, byte[] _buffer, int _mappingMode,
			EmfToWmfBitsFlags _flags);

		#endregion

		#region Private members

		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.ImageList _imageList;
		private C1.Win.C1Command.C1CommandHolder _commandHolder;
		private System.Windows.Forms.FontDialog _fontDialog;
		private System.Windows.Forms.OpenFileDialog _openFileDialog;
		private System.Windows.Forms.SaveFileDialog _saveFileDialog;
		private System.Drawing.Printing.PrintDocument _printDocument;
		private System.Windows.Forms.PrintPreviewDialog _printPreviewDialog;
		private System.Windows.Forms.PrintDialog _printDialog;

		private C1.Win.C1Command.C1CommandLink _cmdMenFile;
		private C1.Win.C1Command.C1CommandLink _lnkMenFileOpen;
		private C1.Win.C1Command.C1Command _cmdFileOpen;
		private C1.Win.C1Command.C1CommandLink _lnkMenFileSave;
		private C1.Win.C1Command.C1Command _cmdFileSave;
		private C1.Win.C1Command.C1Command _cmdSaveAs;
		private C1.Win.C1Command.C1Command _cmdPrint;
		private C1.Win.C1Command.C1Command _cmdExit;
		private C1.Win.C1Command.C1Command _cmdCut;
		private C1.Win.C1Command.C1Command _cmdCopy;
		private C1.Win.C1Command.C1Command _cmdDelete;
		private C1.Win.C1Command.C1Command _cmdMarkAll;
		private C1.Win.C1Command.C1ContextMenu _menuEdit;
		private C1.Win.C1Command.C1CommandControl _cmdBold;
		private C1.Win.C1Command.C1CommandLink _lnkMenEdit;
		private C1.Win.C1Command.C1Command _cmdItalic;
		private C1.Win.C1Command.C1Command _cmdUnderline;
		private C1.Win.C1Command.C1Command _cmdFont;
		private C1.Win.C1Command.C1Command _cmdParagraph;
		private C1.Win.C1Command.C1Command _cmdTabstopps;
		private C1.Win.C1Command.C1Command _cmdFontDialog;
		private C1.Win.C1Command.C1CommandMenu _menuFileOpen;
		private C1.Win.C1Command.C1CommandLink _lnkMenSaveAs;
		private C1.Win.C1Command.C1CommandLink _lnkMenPrint;
		private C1.Win.C1Command.C1CommandLink _lnkMenExit;
		private C1.Win.C1Command.C1CommandLink _lnkMenCut;
		private C1.Win.C1Command.C1CommandLink _lnkMenCopy;
		private C1.Win.C1Command.C1CommandLink _lnkMenInsert;
		private C1.Win.C1Command.C1CommandLink _lnkMenDelete;
		private C1.Win.C1Command.C1CommandLink _lnkMenMarkAll;
		private C1.Win.C1Command.C1CommandMenu _menuFormat;
		private C1.Win.C1Command.C1CommandLink _lnkMenFont;
		private C1.Win.C1Command.C1CommandLink _lnkMenParagraph;
		private C1.Win.C1Command.C1CommandLink _lnkMenTabstopps;
		private C1.Win.C1Command.C1CommandLink _lnkMenFormat;
		private C1.Win.C1Command.C1CommandDock _commandDock;
		private C1.Win.C1Command.C1CommandLink _lnkBarColor;
		private C1.Win.C1Command.C1CommandLink _lnkBarBold;
		private C1.Win.C1Command.C1CommandLink _lnkBarItalic;
		private C1.Win.C1Command.C1CommandLink _lnkBarUnderline;
		private FontControl _fontControl;
		private RFTControl _rtfControl;
		private C1.Win.C1Command.C1Command _cmdUndo;
		private C1.Win.C1Command.C1Command _cmdRedo;
		private C1.Win.C1Command.C1Command _cmdAlignLeft;
		private C1.Win.C1Command.C1Command _cmdAlignCenter;
		private C1.Win.C1Command.C1Command _cmdAlignRight;
		private C1.Win.C1Command.C1Command _cmdBullet;
		private C1.Win.C1Command.C1CommandLink _lnkBarFontDialog;
		private C1.Win.C1Command.C1CommandLink _lnkBarAlignLeft;
		private C1.Win.C1Command.C1CommandLink _lnkBarAlignCenter;
		private C1.Win.C1Command.C1CommandLink _lnkBarAlignRight;
		private C1.Win.C1Command.C1CommandLink _lnkMenUndo;
		private C1.Win.C1Command.C1CommandLink _lnkMenRedo;
		private C1.Win.C1Command.C1Command _cmdSelectColor;
		private C1.Win.C1Command.C1Command _cmdPaste;
		private C1.Win.C1Command.C1ToolBar _toolBar;
		private C1.Win.C1Command.C1CommandLink _lnkBarCopy;
		private C1.Win.C1Command.C1CommandLink _lnkBarCut;
		private C1.Win.C1Command.C1CommandLink _lnkBarPaste;
		private C1.Win.C1Command.C1CommandLink _lnkMenPrintPreview;
		private C1.Win.C1Command.C1Command _cmdPrintPreview;
		private C1.Win.C1Command.C1MainMenu _mainMenu;
		private C1.Win.C1Command.C1CommandLink _lnkBarSaveExit;
		private C1.Win.C1Command.C1Command _cmdSaveAndExit;

		/// <summary>
		/// Set to true only after a successful save in SaveOnExit or _cmdSaveAndExit_Click;
		/// SaveOnExit skips its prompt once it is true and returns it as its result.
		/// </summary>
		private bool	_saved;
		/// <summary>
		/// Index of the next character to print; reset in BeginPrint and advanced by each
		/// PrintPage.
		/// </summary>
		private int		_firstCharOnPage;
		private string	_fileName;
		/// <summary>
		/// Maps font family names to RTF family control words for GetFontTable.
		/// </summary>
		private HybridDictionary _rtfFontFamily;
		private PageSettings	_pageSettings;
		/// <summary>
		/// Screen DPI read once in the constructor; pixel sizes are divided by these values to get
		/// inches.
		/// </summary>
		private float			_xDpi;
		private float			_yDpi;
		/// <summary>
		/// The RichTextBoxEx inside _rtfControl; every edit, load, save and print call goes through
		/// it.
		/// </summary>
		private RichTextBoxEx _richTextBox;

		#endregion


		#region Constructor and Dispose

		public RTFEditor()
		{
			InitializeComponent();

			// Family table for GetFontTable, with FF_UNKNOWN as the fallback key.
			_rtfFontFamily = new HybridDictionary();
			_rtfFontFamily.Add(FontFamily.GenericMonospace.Name, RtfFontFamilyDef.Modern);
			_rtfFontFamily.Add(FontFamily.GenericSansSerif, RtfFontFamilyDef.Swiss);
			_rtfFontFamily.Add(FontFamily.GenericSerif, RtfFontFamilyDef.Roman);
			_rtfFontFamily.Add(FF_UNKNOWN, RtfFontFamilyDef.Unknown);

			// Reads the display DPI from a temporary Graphics; at 96 dpi a 192-pixel image later
			// counts as 2 inches.
			using (Graphics graphics = this.CreateGraphics())
			{
				_xDpi = graphics.DpiX;
				_yDpi = graphics.DpiY;
			}

			// Must follow InitializeComponent, which creates _rtfControl.
			_richTextBox = _rtfControl.RichTextBox;

			// Goes through the PageSettings setter so the control's page width matches the
			// printer's default paper and margins.
			this.PageSettings = _printDocument.DefaultPageSettings;

			_saved = false;
		}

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

		#endregion		

		#region Windows Forms Designer generated code
		/// <summary>
		/// Builds the toolbar, menus and command holder from the form's resources and connects the
		/// commands' Click events and the print document's events to the handlers further down.
		/// </summary>
		private void InitializeComponent()
		{
            this.components = new System.ComponentModel.Container();
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(RTFEditor));
            this._toolBar = new C1.Win.C1Command.C1ToolBar();
            this._lnkBarCut = new C1.Win.C1Command.C1CommandLink();
            this._lnkBarCopy = new C1.Win.C1Command.C1CommandLink();
            this._lnkBarPaste = new C1.Win.C1Command.C1CommandLink();
            this._lnkBarBold = new C1.Win.C1Command.C1CommandLink();
            this._lnkBarItalic = new C1.Win.C1Command.C1CommandLink();
            this._lnkBarUnderline = new C1.Win.C1Command.C1CommandLink();
            this._lnkBarAlignLeft = new C1.Win.C1Command.C1CommandLink();
            this._lnkBarAlignCenter = new C1.Win.C1Command.C1CommandLink();
            this._lnkBarAlignRight = new C1.Win.C1Command.C1CommandLink();
            this._lnkBarColor = new C1.Win.C1Command.C1CommandLink();
            this._lnkBarFontDialog = new C1.Win.C1Command.C1CommandLink();
            this._lnkBarSaveExit = new C1.Win.C1Command.C1CommandLink();
            this._mainMenu = new C1.Win.C1Command.C1MainMenu();
            this._commandHolder = new C1.Win.C1Command.C1CommandHolder();
            this._menuFileOpen = new C1.Win.C1Command.C1CommandMenu();
            this._lnkMenFileOpen = new C1.Win.C1Command.C1CommandLink();
            this._cmdFileOpen = new C1.Win.C1Command.C1Command();
            this._lnkMenFileSave = new C1.Win.C1Command.C1CommandLink();
            this._cmdFileSave = new C1.Win.C1Command.C1Command();
            this._lnkMenGrfFromFile = new C1.Win.C1Command.C1CommandLink();
            this._cmdGraficFromFile = new C1.Win.C1Command.C1Command();
            this._lnkMenSaveAs = new C1.Win.C1Command.C1CommandLink();
            this._cmdSaveAs = new C1.Win.C1Command.C1Command();
            this._lnkMenPrintPreview = new C1.Win.C1Command.C1CommandLink();
            this._cmdPrintPreview = new C1.Win.C1Command.C1Command();
            this._lnkMenPrint = new C1.Win.C1Command.C1CommandLink();
            this._cmdPrint = new C1.Win.C1Command.C1Command();
            this._lnkMenExit = new C1.Win.C1Command.C1CommandLink();
            this._cmdExit = new C1.Win.C1Command.C1Command();
            this._menuEdit = new C1.Win.C1Command.C1ContextMenu();
            this._lnkMenUndo = new C1.Win.C1Command.C1CommandLink();
            this._cmdUndo = new C1.Win.C1Command.C1Command();
            this._lnkMenRedo = new C1.Win.C1Command.C1CommandLink();
            this._cmdRedo = new C1.Win.C1Command.C1Command();
            this._lnkMenCut = new C1.Win.C1Command.C1CommandLink();
            this._cmdCut = new C1.Win.C1Command.C1Command();
            this._lnkMenCopy = new C1.Win.C1Command.C1CommandLink();
            this._cmdCopy = new C1.Win.C1Command.C1Command();
            this._lnkMenInsert = new C1.Win.C1Command.C1CommandLink();
            this._cmdPaste = new C1.Win.C1Command.C1Command();
            this._lnkMenDelete = new C1.Win.C1Command.C1CommandLink();
            this._cmdDelete = new C1.Win.C1Command.C1Command();
            this._lnkMenMarkAll = new C1.Win.C1Command.C1CommandLink();
            this._cmdMarkAll = new C1.Win.C1Command.C1Command();
            this._cmdBold = new C1.Win.C1Command.C1CommandControl();
            this._cmdItalic = new C1.Win.C1Command.C1Command();
            this._cmdUnderline = new C1.Win.C1Command.C1Command();
            this._menuFormat = new C1.Win.C1Command.C1CommandMenu();
            this._lnkMenFont = new C1.Win.C1Command.C1CommandLink();
            this._cmdFontDialog = new C1.Win.C1Command.C1Command();
            this._lnkMenParagraph = new C1.Win.C1Command.C1CommandLink();
            this._cmdParagraph = new C1.Win.C1Command.C1Command();
            this._lnkMenTabstopps = new C1.Win.C1Command.C1CommandLink();
            this._cmdTabstopps = new C1.Win.C1Command.C1Command();
            this._cmdFont = new C1.Win.C1Command.C1Command();
            this._cmdAlignLeft = new C1.Win.C1Command.C1Command();
            this._cmdAlignCenter = new C1.Win.C1Command.C1Command();
            this._cmdAlignRight = new C1.Win.C1Command.C1Command();
            this._cmdBullet = new C1.Win.C1Command.C1Command();
            this._cmdSelectColor = new C1.Win.C1Command.C1Command();
            this._cmdSaveAndExit = new C1.Win.C1Command.C1Command();
            this._imageList = new System.Windows.Forms.ImageList(this.components);
            this._cmdMenFile = new C1.Win.C1Command.C1CommandLink();
            this._lnkMenEdit = new C1.Win.C1Command.C1CommandLink();
            this._lnkMenFormat = new C1.Win.C1Command.C1CommandLink();
            this._fontControl = new Zennelia.Controls.FontControl();
            this._commandDock = new C1.Win.C1Command.C1CommandDock();
            this._rtfControl = new Zennelia.Controls.RFTControl();
            this._fontDialog = new System.Windows.Forms.FontDialog();
            this._openFileDialog = new System.Windows.Forms.OpenFileDialog();
            this._saveFileDialog = new System.Windows.Forms.SaveFileDialog();
            this._printDocument = new System.Drawing.Printing.PrintDocument();
            this._printPreviewDialog = new System.Windows.Forms.PrintPreviewDialog();
            this._printDialog = new System.Windows.Forms.PrintDialog();
            ((System.ComponentModel.ISupportInitialize)(this._commandHolder)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this._commandDock)).BeginInit();
            this._commandDock.SuspendLayout();
            this.SuspendLayout();
            // 
            // _toolBar
            // 
            this._toolBar.AccessibleDescription = resources.GetString("_toolBar.AccessibleDescription");
            this._toolBar.AccessibleName = resources.GetString("_toolBar.AccessibleName");
            this._toolBar.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_toolBar.Anchor")));
            this._toolBar.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_toolBar.BackgroundImage")));
            this._toolBar.CommandHolder = this._commandHolder;
            this._toolBar.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
                                                                                         this._lnkBarBold,
                                                                                         this._lnkBarItalic,
                                                                                         this._lnkBarUnderline,
                                                                                         this._lnkBarColor,
                                                                                         this._lnkBarCut,
                                                                                         this._lnkBarCopy,
                                                                                         this._lnkBarPaste,
                                                                                         this._lnkBarAlignLeft,
                                                                                         this._lnkBarAlignCenter,
                                                                                         this._lnkBarAlignRight,
                                                                                         this._lnkBarFontDialog,
                                                                                         this._lnkBarSaveExit});
            this._toolBar.CustomizeOptions = ((C1.Win.C1Command.CustomizeOptionsFlags)(resources.GetObject("_toolBar.CustomizeOptions")));
            this._toolBar.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_toolBar.Dock")));
            this._toolBar.Enabled = ((bool)(resources.GetObject("_toolBar.Enabled")));
            this._toolBar.Font = ((System.Drawing.Font)(resources.GetObject("_toolBar.Font")));
            this._toolBar.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_toolBar.ImeMode")));
            this._toolBar.Location = ((System.Drawing.Point)(resources.GetObject("_toolBar.Location")));
            this._toolBar.Movable = false;
            this._toolBar.Name = "_toolBar";
            this._toolBar.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_toolBar.RightToLeft")));
            this._toolBar.Size = ((System.Drawing.Size)(resources.GetObject("_toolBar.Size")));
            this._toolBar.TabIndex = ((int)(resources.GetObject("_toolBar.TabIndex")));
            this._toolBar.Text = resources.GetString("_toolBar.Text");
            this._toolBar.Visible = ((bool)(resources.GetObject("_toolBar.Visible")));
            // 
            // _lnkBarCut
            // 
            this._lnkBarCut.Command = this._cmdCut;
            this._lnkBarCut.Delimiter = true;
            // 
            // _lnkBarCopy
            // 
            this._lnkBarCopy.Command = this._cmdCopy;
            // 
            // _lnkBarPaste
            // 
            this._lnkBarPaste.Command = this._cmdPaste;
            // 
            // _lnkBarBold
            // 
            this._lnkBarBold.Command = this._cmdBold;
            // 
            // _lnkBarItalic
            // 
            this._lnkBarItalic.Command = this._cmdItalic;
            // 
            // _lnkBarUnderline
            // 
            this._lnkBarUnderline.Command = this._cmdUnderline;
            // 
            // _lnkBarAlignLeft
            // 
            this._lnkBarAlignLeft.Command = this._cmdAlignLeft;
            this._lnkBarAlignLeft.Delimiter = true;
            this._lnkBarAlignLeft.Text = resources.GetString("_lnkBarAlignLeft.Text");
            // 
            // _lnkBarAlignCenter
            // 
            this._lnkBarAlignCenter.Command = this._cmdAlignCenter;
            this._lnkBarAlignCenter.Text = resources.GetString("_lnkBarAlignCenter.Text");
            // 
            // _lnkBarAlignRight
            // 
            this._lnkBarAlignRight.Command = this._cmdAlignRight;
            this._lnkBarAlignRight.Text = resources.GetString("_lnkBarAlignRight.Text");
            // 
            // _lnkBarColor
            // 
            this._lnkBarColor.Command = this._cmdSelectColor;
            // 
            // _lnkBarFontDialog
            // 
            this._lnkBarFontDialog.Command = this._cmdFontDialog;
            this._lnkBarFontDialog.Delimiter = true;
            // 
            // _lnkBarSaveExit
            // 
            this._lnkBarSaveExit.Command = this._cmdSaveAndExit;
            // 
            // _mainMenu
            // 
            this._mainMenu.AccessibleDescription = resources.GetString("_mainMenu.AccessibleDescription");
            this._mainMenu.AccessibleName = resources.GetString("_mainMenu.AccessibleName");
            this._mainMenu.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_mainMenu.Anchor")));
            this._mainMenu.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_mainMenu.BackgroundImage")));
            this._mainMenu.CommandHolder = this._commandHolder;
            this._mainMenu.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
                                                                                          this._cmdMenFile,
                                                                                          this._lnkMenEdit,
                                                                                          this._lnkMenFormat});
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
            // _commandHolder
            // 
            this._commandHolder.Commands.Add(this._menuFileOpen);
            this._commandHolder.Commands.Add(this._menuEdit);
            this._commandHolder.Commands.Add(this._cmdFileOpen);
            this._commandHolder.Commands.Add(this._cmdFileSave);
            this._commandHolder.Commands.Add(this._cmdSaveAs);
            this._commandHolder.Commands.Add(this._cmdPrint);
            this._commandHolder.Commands.Add(this._cmdExit);
            this._commandHolder.Commands.Add(this._cmdCut);
            this._commandHolder.Commands.Add(this._cmdCopy);
            this._commandHolder.Commands.Add(this._cmdPaste);
            this._commandHolder.Commands.Add(this._cmdDelete);
            this._commandHolder.Commands.Add(this._cmdMarkAll);
            this._commandHolder.Commands.Add(this._cmdBold);
            this._commandHolder.Commands.Add(this._cmdItalic);
            this._commandHolder.Commands.Add(this._cmdUnderline);
            this._commandHolder.Commands.Add(this._menuFormat);
            this._commandHolder.Commands.Add(this._cmdFont);
            this._commandHolder.Commands.Add(this._cmdParagraph);
            this._commandHolder.Commands.Add(this._cmdTabstopps);
            this._commandHolder.Commands.Add(this._cmdFontDialog);
            this._commandHolder.Commands.Add(this._cmdUndo);
            this._commandHolder.Commands.Add(this._cmdRedo);
            this._commandHolder.Commands.Add(this._cmdAlignLeft);
            this._commandHolder.Commands.Add(this._cmdAlignCenter);
            this._commandHolder.Commands.Add(this._cmdAlignRight);
            this._commandHolder.Commands.Add(this._cmdBullet);
            this._commandHolder.Commands.Add(this._cmdSelectColor);
            this._commandHolder.Commands.Add(this._cmdPrintPreview);
            this._commandHolder.Commands.Add(this._cmdSaveAndExit);
            this._commandHolder.Commands.Add(this._cmdGraficFromFile);
            this._commandHolder.ImageList = this._imageList;
            this._commandHolder.Owner = this;
            this._commandHolder.UIStrings.Content = ((string[])(resources.GetObject("_commandHolder.UIStrings.Content")));
            // 
            // _menuFileOpen
            // 
            this._menuFileOpen.Category = resources.GetString("_menuFileOpen.Category");
            this._menuFileOpen.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
                                                                                              this._lnkMenFileOpen,
                                                                                              this._lnkMenFileSave,
                                                                                              this._lnkMenGrfFromFile,                                
                                                                                              this._lnkMenSaveAs,
                                                                                              this._lnkMenPrintPreview, 
                                                                                              this._lnkMenPrint,
                                                                                              this._lnkMenExit});
            this._menuFileOpen.HideNonRecentLinks = false;
            this._menuFileOpen.Name = "_menuFileOpen";
            this._menuFileOpen.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_menuFileOpen.Shortcut")));
            this._menuFileOpen.Text = resources.GetString("_menuFileOpen.Text");
            this._menuFileOpen.ToolTipText = resources.GetString("_menuFileOpen.ToolTipText");
            // 
            // _lnkMenFileOpen
            // 
            this._lnkMenFileOpen.Command = this._cmdFileOpen;
            // 
            // _cmdFileOpen
            // 
            this._cmdFileOpen.Category = resources.GetString("_cmdFileOpen.Category");
            this._cmdFileOpen.ImageIndex = 0;
            this._cmdFileOpen.Name = "_cmdFileOpen";
            this._cmdFileOpen.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdFileOpen.Shortcut")));
            this._cmdFileOpen.Text = resources.GetString("_cmdFileOpen.Text");
            this._cmdFileOpen.ToolTipText = resources.GetString("_cmdFileOpen.ToolTipText");
            this._cmdFileOpen.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdFileOpen_Click);
            // 
            // _lnkMenFileSave
            // 
            this._lnkMenFileSave.Command = this._cmdFileSave;
            // 
            // _cmdFileSave
            // 
            this._cmdFileSave.Category = resources.GetString("_cmdFileSave.Category");
            this._cmdFileSave.ImageIndex = 1;
            this._cmdFileSave.Name = "_cmdFileSave";
            this._cmdFileSave.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdFileSave.Shortcut")));
            this._cmdFileSave.Text = resources.GetString("_cmdFileSave.Text");
            this._cmdFileSave.ToolTipText = resources.GetString("_cmdFileSave.ToolTipText");
            this._cmdFileSave.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdFileSave_Click);
            // 
            // _lnkMenGrfFromFile
            // 
            this._lnkMenGrfFromFile.Command = this._cmdGraficFromFile;
            this._lnkMenGrfFromFile.Delimiter = true;
            // 
            // _cmdGraficFromFile
            // 
            this._cmdGraficFromFile.Category = resources.GetString("_cmdGraficFromFile.Category");
            this._cmdGraficFromFile.Name = "_cmdGraficFromFile";
            this._cmdGraficFromFile.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdGraficFromFile.Shortcut")));
            this._cmdGraficFromFile.Text = resources.GetString("_cmdGraficFromFile.Text");
            this._cmdGraficFromFile.ToolTipText = resources.GetString("_cmdGraficFromFile.ToolTipText");
            this._cmdGraficFromFile.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdGraficFromFile_Click);
            // 
            // _lnkMenSaveAs
            // 
            this._lnkMenSaveAs.Command = this._cmdSaveAs;
            // 
            // _cmdSaveAs
            // 
            this._cmdSaveAs.Category = resources.GetString("_cmdSaveAs.Category");
            this._cmdSaveAs.Name = "_cmdSaveAs";
            this._cmdSaveAs.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdSaveAs.Shortcut")));
            this._cmdSaveAs.Text = resources.GetString("_cmdSaveAs.Text");
            this._cmdSaveAs.ToolTipText = resources.GetString("_cmdSaveAs.ToolTipText");
            this._cmdSaveAs.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdSaveAs_Click);
            // 
            // _lnkMenPrintPreview
            // 
            this._lnkMenPrintPreview.Command = this._cmdPrintPreview;
            this._lnkMenPrintPreview.Delimiter = true;
            // 
            // _cmdPrintPreview
            // 
            this._cmdPrintPreview.Category = resources.GetString("_cmdPrintPreview.Category");
            this._cmdPrintPreview.Name = "_cmdPrintPreview";
            this._cmdPrintPreview.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPrintPreview.Shortcut")));
            this._cmdPrintPreview.Text = resources.GetString("_cmdPrintPreview.Text");
            this._cmdPrintPreview.ToolTipText = resources.GetString("_cmdPrintPreview.ToolTipText");
            this._cmdPrintPreview.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPrintPreview_Click);
            // 
            // _lnkMenPrint
            // 
            this._lnkMenPrint.Command = this._cmdPrint;
            // 
            // _cmdPrint
            // 
            this._cmdPrint.Category = resources.GetString("_cmdPrint.Category");
            this._cmdPrint.ImageIndex = 2;
            this._cmdPrint.Name = "_cmdPrint";
            this._cmdPrint.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPrint.Shortcut")));
            this._cmdPrint.Text = resources.GetString("_cmdPrint.Text");
            this._cmdPrint.ToolTipText = resources.GetString("_cmdPrint.ToolTipText");
            this._cmdPrint.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPrint_Click);
            // 
            // _lnkMenExit
            // 
            this._lnkMenExit.Command = this._cmdExit;
            this._lnkMenExit.Delimiter = true;
            // 
            // _cmdExit
            // 
            this._cmdExit.Category = resources.GetString("_cmdExit.Category");
            this._cmdExit.Name = "_cmdExit";
            this._cmdExit.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdExit.Shortcut")));
            this._cmdExit.Text = resources.GetString("_cmdExit.Text");
            this._cmdExit.ToolTipText = resources.GetString("_cmdExit.ToolTipText");
            this._cmdExit.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdExit_Click);
            // 
            // _menuEdit
            // 
            this._menuEdit.Category = resources.GetString("_menuEdit.Category");
            this._menuEdit.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
                                                                                          this._lnkMenUndo,
                                                                                          this._lnkMenRedo,
                                                                                          this._lnkMenCut,
                                                                                          this._lnkMenCopy,
                                                                                          this._lnkMenInsert,
                                                                                          this._lnkMenDelete,
                                                                                          this._lnkMenMarkAll});
            this._menuEdit.Name = "_menuEdit";
            this._menuEdit.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_menuEdit.Shortcut")));
            this._menuEdit.Text = resources.GetString("_menuEdit.Text");
            this._menuEdit.ToolTipText = resources.GetString("_menuEdit.ToolTipText");
            // 
            // _lnkMenUndo
            // 
            this._lnkMenUndo.Command = this._cmdUndo;
            this._lnkMenUndo.Text = resources.GetString("_lnkMenUndo.Text");
            // 
            // _cmdUndo
            // 
            this._cmdUndo.Category = resources.GetString("_cmdUndo.Category");
            this._cmdUndo.ImageIndex = 13;
            this._cmdUndo.Name = "_cmdUndo";
            this._cmdUndo.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdUndo.Shortcut")));
            this._cmdUndo.Text = resources.GetString("_cmdUndo.Text");
            this._cmdUndo.ToolTipText = resources.GetString("_cmdUndo.ToolTipText");
            this._cmdUndo.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdUndo_Click);
            // 
            // _lnkMenRedo
            // 
            this._lnkMenRedo.Command = this._cmdRedo;
            this._lnkMenRedo.Text = resources.GetString("_lnkMenRedo.Text");
            // 
            // _cmdRedo
            // 
            this._cmdRedo.Category = resources.GetString("_cmdRedo.Category");
            this._cmdRedo.ImageIndex = 12;
            this._cmdRedo.Name = "_cmdRedo";
            this._cmdRedo.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdRedo.Shortcut")));
            this._cmdRedo.Text = resources.GetString("_cmdRedo.Text");
            this._cmdRedo.ToolTipText = resources.GetString("_cmdRedo.ToolTipText");
            this._cmdRedo.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdRedo_Click);
            // 
            // _lnkMenCut
            // 
            this._lnkMenCut.Command = this._cmdCut;
            this._lnkMenCut.Delimiter = true;
            // 
            // _cmdCut
            // 
            this._cmdCut.Category = resources.GetString("_cmdCut.Category");
            this._cmdCut.ImageIndex = 16;
            this._cmdCut.Name = "_cmdCut";
            this._cmdCut.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdCut.Shortcut")));
            this._cmdCut.Text = resources.GetString("_cmdCut.Text");
            this._cmdCut.ToolTipText = resources.GetString("_cmdCut.ToolTipText");
            this._cmdCut.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdCut_Click);
            // 
            // _lnkMenCopy
            // 
            this._lnkMenCopy.Command = this._cmdCopy;
            // 
            // _cmdCopy
            // 
            this._cmdCopy.Category = resources.GetString("_cmdCopy.Category");
            this._cmdCopy.ImageIndex = 15;
            this._cmdCopy.Name = "_cmdCopy";
            this._cmdCopy.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdCopy.Shortcut")));
            this._cmdCopy.Text = resources.GetString("_cmdCopy.Text");
            this._cmdCopy.ToolTipText = resources.GetString("_cmdCopy.ToolTipText");
            this._cmdCopy.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdCopy_Click);
            // 
            // _lnkMenInsert
            // 
            this._lnkMenInsert.Command = this._cmdPaste;
            // 
            // _cmdPaste
            // 
            this._cmdPaste.Category = resources.GetString("_cmdPaste.Category");
            this._cmdPaste.ImageIndex = 17;
            this._cmdPaste.Name = "_cmdPaste";
            this._cmdPaste.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdPaste.Shortcut")));
            this._cmdPaste.Text = resources.GetString("_cmdPaste.Text");
            this._cmdPaste.ToolTipText = resources.GetString("_cmdPaste.ToolTipText");
            this._cmdPaste.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPaste_Click);
            // 
            // _lnkMenDelete
            // 
            this._lnkMenDelete.Command = this._cmdDelete;
            // 
            // _cmdDelete
            // 
            this._cmdDelete.Category = resources.GetString("_cmdDelete.Category");
            this._cmdDelete.ImageIndex = 14;
            this._cmdDelete.Name = "_cmdDelete";
            this._cmdDelete.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdDelete.Shortcut")));
            this._cmdDelete.Text = resources.GetString("_cmdDelete.Text");
            this._cmdDelete.ToolTipText = resources.GetString("_cmdDelete.ToolTipText");
            this._cmdDelete.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdDelete_Click);
            // 
            // _lnkMenMarkAll
            // 
            this._lnkMenMarkAll.Command = this._cmdMarkAll;
            this._lnkMenMarkAll.Delimiter = true;
            // 
            // _cmdMarkAll
            // 
            this._cmdMarkAll.Category = resources.GetString("_cmdMarkAll.Category");
            this._cmdMarkAll.Name = "_cmdMarkAll";
            this._cmdMarkAll.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdMarkAll.Shortcut")));
            this._cmdMarkAll.Text = resources.GetString("_cmdMarkAll.Text");
            this._cmdMarkAll.ToolTipText = resources.GetString("_cmdMarkAll.ToolTipText");
            this._cmdMarkAll.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdMarkAll_Click);
            // 
            // _cmdBold
            // 
            this._cmdBold.Category = resources.GetString("_cmdBold.Category");
            this._cmdBold.CheckAutoToggle = true;
            this._cmdBold.ImageIndex = 3;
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
            this._cmdItalic.ImageIndex = 4;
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
            this._cmdUnderline.ImageIndex = 5;
            this._cmdUnderline.Name = "_cmdUnderline";
            this._cmdUnderline.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdUnderline.Shortcut")));
            this._cmdUnderline.Text = resources.GetString("_cmdUnderline.Text");
            this._cmdUnderline.ToolTipText = resources.GetString("_cmdUnderline.ToolTipText");
            this._cmdUnderline.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdUnderline_Click);
            // 
            // _menuFormat
            // 
            this._menuFormat.Category = resources.GetString("_menuFormat.Category");
            this._menuFormat.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
                                                                                            this._lnkMenFont,
                                                                                            this._lnkMenParagraph,
                                                                                            this._lnkMenTabstopps});
            this._menuFormat.Name = "_menuFormat";
            this._menuFormat.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_menuFormat.Shortcut")));
            this._menuFormat.Text = resources.GetString("_menuFormat.Text");
            this._menuFormat.ToolTipText = resources.GetString("_menuFormat.ToolTipText");
            // 
            // _lnkMenFont
            // 
            this._lnkMenFont.Command = this._cmdFontDialog;
            this._lnkMenFont.Text = resources.GetString("_lnkMenFont.Text");
            // 
            // _cmdFontDialog
            // 
            this._cmdFontDialog.Category = resources.GetString("_cmdFontDialog.Category");
            this._cmdFontDialog.ImageIndex = 7;
            this._cmdFontDialog.Name = "_cmdFontDialog";
            this._cmdFontDialog.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdFontDialog.Shortcut")));
            this._cmdFontDialog.Text = resources.GetString("_cmdFontDialog.Text");
            this._cmdFontDialog.ToolTipText = resources.GetString("_cmdFontDialog.ToolTipText");
            this._cmdFontDialog.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdFontDialog_Click);
            // 
            // _lnkMenParagraph
            // 
            this._lnkMenParagraph.Command = this._cmdParagraph;
            // 
            // _cmdParagraph
            // 
            this._cmdParagraph.Category = resources.GetString("_cmdParagraph.Category");
            this._cmdParagraph.Name = "_cmdParagraph";
            this._cmdParagraph.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdParagraph.Shortcut")));
            this._cmdParagraph.Text = resources.GetString("_cmdParagraph.Text");
            this._cmdParagraph.ToolTipText = resources.GetString("_cmdParagraph.ToolTipText");
            // 
            // _lnkMenTabstopps
            // 
            this._lnkMenTabstopps.Command = this._cmdTabstopps;
            // 
            // _cmdTabstopps
            // 
            this._cmdTabstopps.Category = resources.GetString("_cmdTabstopps.Category");
            this._cmdTabstopps.Name = "_cmdTabstopps";
            this._cmdTabstopps.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdTabstopps.Shortcut")));
            this._cmdTabstopps.Text = resources.GetString("_cmdTabstopps.Text");
            this._cmdTabstopps.ToolTipText = resources.GetString("_cmdTabstopps.ToolTipText");
            // 
            // _cmdFont
            // 
            this._cmdFont.Category = resources.GetString("_cmdFont.Category");
            this._cmdFont.Name = "_cmdFont";
            this._cmdFont.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdFont.Shortcut")));
            this._cmdFont.Text = resources.GetString("_cmdFont.Text");
            this._cmdFont.ToolTipText = resources.GetString("_cmdFont.ToolTipText");
            // 
            // _cmdAlignLeft
            // 
            this._cmdAlignLeft.Category = resources.GetString("_cmdAlignLeft.Category");
            this._cmdAlignLeft.CheckAutoToggle = true;
            this._cmdAlignLeft.ImageIndex = 8;
            this._cmdAlignLeft.Name = "_cmdAlignLeft";
            this._cmdAlignLeft.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdAlignLeft.Shortcut")));
            this._cmdAlignLeft.Text = resources.GetString("_cmdAlignLeft.Text");
            this._cmdAlignLeft.ToolTipText = resources.GetString("_cmdAlignLeft.ToolTipText");
            this._cmdAlignLeft.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdAlignLeft_Click);
            // 
            // _cmdAlignCenter
            // 
            this._cmdAlignCenter.Category = resources.GetString("_cmdAlignCenter.Category");
            this._cmdAlignCenter.CheckAutoToggle = true;
            this._cmdAlignCenter.ImageIndex = 9;
            this._cmdAlignCenter.Name = "_cmdAlignCenter";
            this._cmdAlignCenter.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdAlignCenter.Shortcut")));
            this._cmdAlignCenter.Text = resources.GetString("_cmdAlignCenter.Text");
            this._cmdAlignCenter.ToolTipText = resources.GetString("_cmdAlignCenter.ToolTipText");
            this._cmdAlignCenter.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdAlignCenter_Click);
            // 
            // _cmdAlignRight
            // 
            this._cmdAlignRight.Category = resources.GetString("_cmdAlignRight.Category");
            this._cmdAlignRight.CheckAutoToggle = true;
            this._cmdAlignRight.ImageIndex = 10;
            this._cmdAlignRight.Name = "_cmdAlignRight";
            this._cmdAlignRight.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdAlignRight.Shortcut")));
            this._cmdAlignRight.Text = resources.GetString("_cmdAlignRight.Text");
            this._cmdAlignRight.ToolTipText = resources.GetString("_cmdAlignRight.ToolTipText");
            this._cmdAlignRight.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdAlignRight_Click);
            // 
            // _cmdBullet
            // 
            this._cmdBullet.Category = resources.GetString("_cmdBullet.Category");
            this._cmdBullet.ImageIndex = 11;
            this._cmdBullet.Name = "_cmdBullet";
            this._cmdBullet.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdBullet.Shortcut")));
            this._cmdBullet.Text = resources.GetString("_cmdBullet.Text");
            this._cmdBullet.ToolTipText = resources.GetString("_cmdBullet.ToolTipText");
            // 
            // _cmdSelectColor
            // 
            this._cmdSelectColor.Category = resources.GetString("_cmdSelectColor.Category");
            this._cmdSelectColor.CheckAutoToggle = true;
            this._cmdSelectColor.DropDown = true;
            this._cmdSelectColor.ImageIndex = 6;
            this._cmdSelectColor.Name = "_cmdSelectColor";
            this._cmdSelectColor.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdSelectColor.Shortcut")));
            this._cmdSelectColor.Text = resources.GetString("_cmdSelectColor.Text");
            this._cmdSelectColor.ToolTipText = resources.GetString("_cmdSelectColor.ToolTipText");
            this._cmdSelectColor.CheckedChanged += new C1.Win.C1Command.CheckedChangedEventHandler(this._cmdSelectColor_CheckedChanged);
            this._cmdSelectColor.DropDownClicked += new C1.Win.C1Command.DropDownEventHandler(this._cmdSelectColor_DropDownClicked);
            this._cmdSelectColor.CommandStateQuery += new C1.Win.C1Command.CommandStateQueryEventHandler(this._cmdSelectColor_CommandStateQuery);
            // 
            // _cmdSaveAndExit
            // 
            this._cmdSaveAndExit.Category = resources.GetString("_cmdSaveAndExit.Category");
            this._cmdSaveAndExit.ImageIndex = 18;
            this._cmdSaveAndExit.Name = "_cmdSaveAndExit";
            this._cmdSaveAndExit.Shortcut = ((System.Windows.Forms.Shortcut)(resources.GetObject("_cmdSaveAndExit.Shortcut")));
            this._cmdSaveAndExit.Text = resources.GetString("_cmdSaveAndExit.Text");
            this._cmdSaveAndExit.ToolTipText = resources.GetString("_cmdSaveAndExit.ToolTipText");
            this._cmdSaveAndExit.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdSaveAndExit_Click);
            // 
            // _imageList
            // 
            this._imageList.ImageSize = ((System.Drawing.Size)(resources.GetObject("_imageList.ImageSize")));
            this._imageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("_imageList.ImageStream")));
            this._imageList.TransparentColor = System.Drawing.Color.Transparent;
            // 
            // _cmdMenFile
            // 
            this._cmdMenFile.Command = this._menuFileOpen;
            this._cmdMenFile.Text = resources.GetString("_cmdMenFile.Text");
            // 
            // _lnkMenEdit
            // 
            this._lnkMenEdit.Command = this._menuEdit;
            // 
            // _lnkMenFormat
            // 
            this._lnkMenFormat.Command = this._menuFormat;
            // 
            // _fontControl
            // 
            this._fontControl.AccessibleDescription = resources.GetString("_fontControl.AccessibleDescription");
            this._fontControl.AccessibleName = resources.GetString("_fontControl.AccessibleName");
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
            this._fontControl.OnFontSizeChanged += new Zennelia.Controls.FontControl.SizeChangedEvent(this._fontControl_OnFontSizeChanged);
            this._fontControl.OnFontNameChanged += new Zennelia.Controls.FontControl.FontNameChangedEvent(this._fontControl_OnFontNameChanged);
            // 
            // _commandDock
            // 
            this._commandDock.AccessibleDescription = resources.GetString("_commandDock.AccessibleDescription");
            this._commandDock.AccessibleName = resources.GetString("_commandDock.AccessibleName");
            this._commandDock.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_commandDock.Anchor")));
            this._commandDock.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_commandDock.BackgroundImage")));
            this._commandDock.Controls.Add(this._toolBar);
            this._commandDock.Controls.Add(this._fontControl);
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
            // _rtfControl
            // 
            this._rtfControl.AccessibleDescription = resources.GetString("_rtfControl.AccessibleDescription");
            this._rtfControl.AccessibleName = resources.GetString("_rtfControl.AccessibleName");
            this._rtfControl.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_rtfControl.Anchor")));
            this._rtfControl.AutoScroll = ((bool)(resources.GetObject("_rtfControl.AutoScroll")));
            this._rtfControl.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_rtfControl.AutoScrollMargin")));
            this._rtfControl.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_rtfControl.AutoScrollMinSize")));
            this._rtfControl.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_rtfControl.BackgroundImage")));
            this._rtfControl.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_rtfControl.Dock")));
            this._rtfControl.Enabled = ((bool)(resources.GetObject("_rtfControl.Enabled")));
            this._rtfControl.Font = ((System.Drawing.Font)(resources.GetObject("_rtfControl.Font")));
            this._rtfControl.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_rtfControl.ImeMode")));
            this._rtfControl.Location = ((System.Drawing.Point)(resources.GetObject("_rtfControl.Location")));
            this._rtfControl.Name = "_rtfControl";
            this._rtfControl.PageWidth = 18F;
            this._rtfControl.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_rtfControl.RightToLeft")));
            this._rtfControl.Size = ((System.Drawing.Size)(resources.GetObject("_rtfControl.Size")));
            this._rtfControl.TabIndex = ((int)(resources.GetObject("_rtfControl.TabIndex")));
            this._rtfControl.Visible = ((bool)(resources.GetObject("_rtfControl.Visible")));
            this._rtfControl.OnSelectiomChanged += new Zennelia.Controls.RFTControl.SelectionChangeEvent(this._rtfControl_OnSelectiomChanged);
            // 
            // _fontDialog
            // 
            this._fontDialog.FontMustExist = true;
            this._fontDialog.MaxSize = 48;
            this._fontDialog.MinSize = 8;
            this._fontDialog.ShowColor = true;
            // 
            // _openFileDialog
            // 
            this._openFileDialog.DefaultExt = "RTF";
            this._openFileDialog.Filter = resources.GetString("_openFileDialog.Filter");
            this._openFileDialog.ShowReadOnly = true;
            this._openFileDialog.Title = resources.GetString("_openFileDialog.Title");
            // 
            // _saveFileDialog
            // 
            this._saveFileDialog.DefaultExt = "RTF";
            this._saveFileDialog.Filter = resources.GetString("_saveFileDialog.Filter");
            this._saveFileDialog.Title = resources.GetString("_saveFileDialog.Title");
            // 
            // _printDocument
            // 
            this._printDocument.BeginPrint += new System.Drawing.Printing.PrintEventHandler(this._printDocument_BeginPrint);
            this._printDocument.EndPrint += new System.Drawing.Printing.PrintEventHandler(this._printDocument_EndPrint);
            this._printDocument.PrintPage += new System.Drawing.Printing.PrintPageEventHandler(this._printDocument_PrintPage);
            // 
            // _printPreviewDialog
            // 
            this._printPreviewDialog.AccessibleDescription = resources.GetString("_printPreviewDialog.AccessibleDescription");
            this._printPreviewDialog.AccessibleName = resources.GetString("_printPreviewDialog.AccessibleName");
            this._printPreviewDialog.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_printPreviewDialog.Anchor")));
            this._printPreviewDialog.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("_printPreviewDialog.AutoScaleBaseSize")));
            this._printPreviewDialog.AutoScroll = ((bool)(resources.GetObject("_printPreviewDialog.AutoScroll")));
            this._printPreviewDialog.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_printPreviewDialog.AutoScrollMargin")));
            this._printPreviewDialog.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_printPreviewDialog.AutoScrollMinSize")));
            this._printPreviewDialog.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_printPreviewDialog.BackgroundImage")));
            this._printPreviewDialog.ClientSize = ((System.Drawing.Size)(resources.GetObject("_printPreviewDialog.ClientSize")));
            this._printPreviewDialog.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_printPreviewDialog.Dock")));
            this._printPreviewDialog.Document = this._printDocument;
            this._printPreviewDialog.Enabled = ((bool)(resources.GetObject("_printPreviewDialog.Enabled")));
            this._printPreviewDialog.Font = ((System.Drawing.Font)(resources.GetObject("_printPreviewDialog.Font")));
            this._printPreviewDialog.Icon = ((System.Drawing.Icon)(resources.GetObject("_printPreviewDialog.Icon")));
            this._printPreviewDialog.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_printPreviewDialog.ImeMode")));
            this._printPreviewDialog.Location = ((System.Drawing.Point)(resources.GetObject("_printPreviewDialog.Location1")));
            this._printPreviewDialog.MaximumSize = ((System.Drawing.Size)(resources.GetObject("_printPreviewDialog.MaximumSize")));
            this._printPreviewDialog.MinimumSize = ((System.Drawing.Size)(resources.GetObject("_printPreviewDialog.MinimumSize")));
            this._printPreviewDialog.Name = "_printPreviewDialog";
            this._printPreviewDialog.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_printPreviewDialog.RightToLeft")));
            this._printPreviewDialog.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("_printPreviewDialog.StartPosition")));
            this._printPreviewDialog.Text = resources.GetString("_printPreviewDialog.Text");
            this._printPreviewDialog.TransparencyKey = System.Drawing.Color.Empty;
            this._printPreviewDialog.Visible = ((bool)(resources.GetObject("_printPreviewDialog.Visible")));
            // 
            // _printDialog
            // 
            this._printDialog.AllowSomePages = true;
            this._printDialog.Document = this._printDocument;
            // 
            // RTFEditor
            // 
            this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
            this.AccessibleName = resources.GetString("$this.AccessibleName");
            this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
            this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
            this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
            this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
            this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
            this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
            this.Controls.Add(this._rtfControl);
            this.Controls.Add(this._commandDock);
            this.Controls.Add(this._mainMenu);
            this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
            this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
            this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
            this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
            this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
            this.Name = "RTFEditor";
            this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
            this.ShowInTaskbar = false;
            this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
            this.Text = resources.GetString("$this.Text");
            this.Load += new System.EventHandler(this.RTFEditor_Load);
            this.Closed += new System.EventHandler(this.RTFEditor_Closed);
            ((System.ComponentModel.ISupportInitialize)(this._commandHolder)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this._commandDock)).EndInit();
            this._commandDock.ResumeLayout(false);
            this.ResumeLayout(false);
        }
		#endregion		

		#region Public properties

		public PageSettings PageSettings
		{
			set
			{
				_pageSettings = value;

				// PaperSize and Margins are in hundredths of an inch; for example, 827 wide with
				// 100 left and 100 right leaves 627.
				float printableWidth = _pageSettings.PaperSize.Width - _pageSettings.Margins.Left - _pageSettings.Margins.Right;
				printableWidth = Zennelia.Printing.UnitConverter.Convert(printableWidth,
					Zennelia.Printing.MetricUnit.HundredthsOfAnIch,
					Zennelia.Printing.MetricUnit.Millimeter);
				// The width is converted to the unit named Millimeter and multiplied by 0.1; for
				// 627 that is about 159.3 mm and a PageWidth of about 15.93, the centimetre scale
				// that Scale compares against.
				_rtfControl.PageWidth = printableWidth*0.1f;
			}
		}

		public string FileName
		{
			get { return _fileName; }
			set { _fileName = value; }
		}

		#endregion

		#region Public methods

		/// <summary>
		/// Loads fileName into the editor, remembers it for Save and Save-and-exit, and presets the
		/// save dialog; when the file does not exist it returns false and changes nothing.
		/// </summary>
		public bool OpenFile(string fileName)
		{
			if (File.Exists(fileName))
			{
				_fileName = fileName;
				try
				{
					_richTextBox.LoadFile(fileName);
					_saveFileDialog.FileName = fileName;
					// Clearing Modified after loading keeps SaveOnExit from prompting for a file
					// that has not been edited.
					_richTextBox.Modified = false;
				}
				catch(System.Exception ex)
				{
					MessageBox.Show(ex.Message);
				}
				return true;
			}
			return false;
		}

		/// <summary>
		/// Applies font to the selection, then refreshes the toolbar to match it.
		/// </summary>
		public void SetFont(Font font)
		{
			_richTextBox.SelectionFont = font;
			SetControls(font);
		}

		#endregion

		#region Private methods

		/// <summary>
		/// Mirrors the given font and the box's current undo, redo, alignment and bullet state onto
		/// the font box and toggle commands; at most one alignment toggle ends up checked.
		/// </summary>
		private void SetControls(Font font)
		{
			_fontControl.SelectedFont = font;
			_cmdBold.Checked = font.Bold;
			_cmdItalic.Checked = font.Italic;
			_cmdUnderline.Checked = font.Underline;
			_cmdUndo.Enabled = _richTextBox.CanUndo;
			_cmdRedo.Enabled = _richTextBox.CanRedo;
			_cmdAlignLeft.Checked = 
				(_richTextBox.SelectionAlignment == HorizontalAlignment.Left);
			_cmdAlignCenter.Checked = 
				(_richTextBox.SelectionAlignment == HorizontalAlignment.Center);
			_cmdAlignRight.Checked = 
				(_richTextBox.SelectionAlignment == HorizontalAlignment.Right);
			_cmdBullet.Checked = _richTextBox.SelectionBullet;
		}

		/// <summary>
		/// Prompts only when the text is modified and not yet saved, with the second button (No) as
		/// the default. With no file name yet it asks for one through the save dialog, and
		/// cancelling that dialog saves nothing. It returns _saved, so after a successful save
		/// later calls return true without prompting.
		/// </summary>
		private bool SaveOnExit()
		{
			if (_richTextBox.Modified && !_saved)
			{
				DialogResult result = MessageBox.Show("Sollen die Änderungen gespeichert werden", 
					"AlvaNo",
					MessageBoxButtons.YesNo,
					MessageBoxIcon.Exclamation,
					MessageBoxDefaultButton.Button2);
				if (result == DialogResult.Yes)
				{
					if (_fileName == null && _saveFileDialog.ShowDialog() == DialogResult.OK)
					{
						_fileName = _saveFileDialog.FileName;
					}
					if (_fileName != null)
					{
						try
						{
							_richTextBox.SaveFile(_fileName);
							_saved = true;
						}
						catch (Exception ex)
						{
							MessageBox.Show(ex.Message);
						}
					}
				}
			}
			return _saved;
		}

		#endregion

		#region EventHandlers 

		/// <summary>
		/// Clears _saved for this showing, focuses the text box and syncs the toolbar with the
		/// caret's font.
		/// </summary>
		private void RTFEditor_Load(object sender, EventArgs e)
		{
			_saved = false;
			_rtfControl.RichTextBox.Select();
			SetControls(_rtfControl.RichTextBox.SelectionFont);
		}

		/// <summary>
		/// A null font in the event leaves the toolbar as it was.
		/// </summary>
		private void _rtfControl_OnSelectiomChanged(object sender, RFTControl.SelectionChangeEventArgs e)
		{
			if (e.Font != null)
			{
				SetControls(e.Font);
			}
		}

		/// <summary>
		/// Applies the new name to the selection and returns focus to the text, so typing continues
		/// there.
		/// </summary>
		private void _fontControl_OnFontNameChanged(object sender, System.EventArgs e)
		{
			_richTextBox.SetSelectionFont(_fontControl.FontName);
			_richTextBox.Focus();
		}

		/// <summary>
		/// Applies the new size to the selection and returns focus to the text.
		/// </summary>
		private void _fontControl_OnFontSizeChanged(object sender, EventArgs e)
		{
			_richTextBox.SetSelectionSize(_fontControl.FontSize);
			_richTextBox.Focus();
		}


		/// <summary>
		/// Passes the command's Checked state, so the toolbar toggle decides between setting and
		/// clearing bold.
		/// </summary>
		private void _cmdBold_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_richTextBox.SetSelectionBold(_cmdBold.Checked);
		}

		private void _cmdItalic_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_richTextBox.SetSelectionItalic(_cmdItalic.Checked);
		}

		private void _cmdUnderline_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_richTextBox.SetSelectionUnderlined(_cmdUnderline.Checked);
		}

		private void _cmdUndo_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_richTextBox.Undo();
		}

		private void _cmdRedo_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_richTextBox.Redo();
		}

		/// <summary>
		/// The align commands toggle themselves, so each align handler unchecks the other two to
		/// keep a single alignment checked.
		/// </summary>
		private void _cmdAlignLeft_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_richTextBox.SelectionAlignment = HorizontalAlignment.Left;
			_cmdAlignRight.Checked = false;
			_cmdAlignCenter.Checked = false;
		}

		private void _cmdAlignCenter_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_richTextBox.SelectionAlignment = HorizontalAlignment.Center;
			_cmdAlignLeft.Checked = false;
			_cmdAlignRight.Checked = false;
		}

		private void _cmdAlignRight_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_richTextBox.SelectionAlignment = HorizontalAlignment.Right;
			_cmdAlignLeft.Checked = false;
			_cmdAlignCenter.Checked = false;
		}

		/// <summary>
		/// Opens the colour dialog just below the toolbar link, using the link rectangle's left and
		/// bottom edges, and applies the colour only on OK; focus then returns to the text and the
		/// dialog is disposed.
		/// </summary>
		private void _cmdSelectColor_DropDownClicked(object sender, C1.Win.C1Command.DropDownEventArgs e)
		{
			Point pos = new Point(e.LinkRect.Left, e.LinkRect.Bottom);
			ColorDialog cd = new ColorDialog(pos.X, pos.Y);
			cd.ShowDialog();
			if (cd.DialogResult == System.Windows.Forms.DialogResult.OK)
			{
				_richTextBox.SelectionColor = cd.Color;
			}
			this.Invalidate();
			_richTextBox.Focus();
			cd.Dispose();
		}

		private void _cmdSelectColor_CheckedChanged(object sender, C1.Win.C1Command.CheckedChangedEventArgs e)
		{		
		}

		private void _cmdSelectColor_CommandStateQuery(object sender, C1.Win.C1Command.CommandStateQueryEventArgs e)
		{
		}
		
		private void _cmdCopy_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_richTextBox.Copy();
		}

		private void _cmdCut_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_richTextBox.Cut();
		}

		private void _cmdPaste_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_richTextBox.Paste();
		}

		private void _cmdMarkAll_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_richTextBox.SelectAll();
		}

		private void _cmdDelete_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			// Assigning an empty string removes the selected text.
			_richTextBox.SelectedText = "";
		}

		/// <summary>
		/// Seeds the dialog with the selection's font and colour so it opens on the current
		/// formatting; both are written back only on OK.
		/// </summary>
		private void _cmdFontDialog_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_fontDialog.Font = _richTextBox.SelectionFont;
			_fontDialog.Color = _richTextBox.SelectionColor;
			if (_fontDialog.ShowDialog() == DialogResult.OK)
			{
				_richTextBox.SelectionFont = _fontDialog.Font;
				_richTextBox.SelectionColor = _fontDialog.Color;
			}
		}

		/// <summary>
		/// Print raises BeginPrint, then PrintPage for each page, then EndPrint, all handled below.
		/// </summary>
		private void _cmdPrint_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			if (_printDialog.ShowDialog() == DialogResult.OK)
			{
				_printDocument.Print();
			}
		}

		/// <summary>
		/// The preview renders through the same print events, so BeginPrint's reset is what lets
		/// any later run start again at the first character.
		/// </summary>
		private void _cmdPrintPreview_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			if (_printPreviewDialog.ShowDialog() == DialogResult.OK)
			{
				_printDocument.Print();
			}
		}

		/// <summary>
		/// Loads the chosen file and presets the save dialog's file name to it; a load error is
		/// shown in a message box.
		/// </summary>
		private void _cmdFileOpen_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			if (_openFileDialog.ShowDialog() == DialogResult.OK)
			{
				try
				{
					_richTextBox.LoadFile(_openFileDialog.FileName);
					_saveFileDialog.FileName = _openFileDialog.FileName;
				}
				catch(System.Exception ex)
				{
					MessageBox.Show(ex.Message);
				}
			}
		}

		/// <summary>
		/// Saves only when a file name is known from OpenFile, the FileName property or SaveOnExit;
		/// otherwise the command does nothing.
		/// </summary>
		private void _cmdFileSave_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			if (_fileName != null)
			{
				try
				{
					_richTextBox.SaveFile(_fileName);
				}
				catch (Exception ex)
				{
					MessageBox.Show(ex.Message);
				}
			}
		}

		/// <summary>
		/// Writes to the chosen path without changing _fileName or _saved.
		/// </summary>
		private void _cmdSaveAs_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			if (_saveFileDialog.ShowDialog() == DialogResult.OK)
			{
				try
				{
					_richTextBox.SaveFile(_saveFileDialog.FileName);
				}
				catch (Exception ex)
				{
					MessageBox.Show(ex.Message);
				}
			}
		}

		/// <summary>
		/// Resets the start index, so every print or preview run begins at character 0.
		/// </summary>
		private void _printDocument_BeginPrint(object sender, PrintEventArgs e)
		{
			_firstCharOnPage = 0;
		}

		/// <summary>
		/// FormatRange renders from _firstCharOnPage to the end of the text on this page and
		/// returns the index where the next page starts. For example, with 5000 characters of which
		/// 2100 fit, the first page returns 2100 and asks for another page; printing stops once the
		/// returned index reaches TextLength.
		/// </summary>
		private void _printDocument_PrintPage(object sender, PrintPageEventArgs e)
		{
			_firstCharOnPage = _richTextBox.FormatRange(false, e, 
				_firstCharOnPage, 
				_richTextBox.TextLength);
			if (_firstCharOnPage < _richTextBox.TextLength)
			{
				e.HasMorePages = true;
				return;
			}
			e.HasMorePages = false;
		}

		/// <summary>
		/// Called once after the last page so the box can finish its FormatRange work.
		/// </summary>
		private void _printDocument_EndPrint(object sender, System.Drawing.Printing.PrintEventArgs e)
		{
			_richTextBox.FormatRangeDone();
		}

		/// <summary>
		/// Sets DialogResult from SaveOnExit only if the text changed, then closes; the Closed
		/// handler calls SaveOnExit again, which returns at once if the first call saved.
		/// </summary>
		private void _cmdExit_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			if (_richTextBox.Modified)
			{
				DialogResult = SaveOnExit() ? DialogResult.OK : DialogResult.Cancel;
			}
			Close();
		}

		/// <summary>
		/// Saves to the given path without touching _fileName or _saved; errors are shown in a
		/// message box.
		/// </summary>
		public bool FileSaveAs(string fileName)
		{
			try
			{
				_richTextBox.SaveFile(fileName);
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message);
			}
			return true;

		}

		/// <summary>
		/// Each close ends here, so the form's DialogResult is OK exactly when _saved is true after
		/// SaveOnExit has run.
		/// </summary>
		private void RTFEditor_Closed(object sender, EventArgs e)
		{
			DialogResult = SaveOnExit() ? DialogResult.OK : DialogResult.Cancel;
		}

		/// <summary>
		/// Saves to the known file name and sets _saved, so the Closed handler reports OK without
		/// prompting; with no file name it just closes and the Closed handler's prompt decides.
		/// </summary>
		private void _cmdSaveAndExit_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			if (_fileName != null)
			{
				try
				{
					_richTextBox.SaveFile(_fileName);
					_saved = true;
				}
				catch (Exception ex)
				{
					MessageBox.Show(ex.Message);
				}
			}
			Close();
		}

		/// <summary>
		/// Builds an RTF fragment from the header, a font table, the picture group opening and the
		/// hex WMF data, then assigns it to SelectedRtf, which replaces the selection with the
		/// picture.
		/// </summary>
		public void InsertImage(Image image) 
		{ 
			StringBuilder rtf = new StringBuilder(); 

			// Append Header 
			rtf.Append(RTF_HEADER); 

			// Append Font Table 
			rtf.Append(GetFontTable(this.Font)); 

			// Append Image Prefix 
			rtf.Append(GetImagePrefix(image)); 

			// Append RTF Data 
			rtf.Append(GetRtfImage(image)); 

			// Close Tags 
			rtf.Append(RTF_IMAGE_POST); 

			// Assign RTF to Rich TextBox 
			_richTextBox.SelectedRtf = rtf.ToString(); 
		} 

		/// <summary>
		/// Produces a one-entry font table for f0: the family control word looked up by the font's
		/// family name (falling back to the FF_UNKNOWN entry), then charset 0 and the font name,
		/// closed by ;}}.
		/// </summary>
		private string GetFontTable(Font font) 
		{ 
			// Create string builder 
			StringBuilder fontTableBuilder = new StringBuilder(); 

			// Open Tag 
			fontTableBuilder.Append(@"{\fonttbl{\f0");

			// \fnil \fswiss or whatever depending on requested font 
			fontTableBuilder.Append(@"\");
			if(_rtfFontFamily.Contains(font.FontFamily.Name))
			{
				fontTableBuilder.Append(_rtfFontFamily[font.FontFamily.Name]);
			}
			else
			{
				fontTableBuilder.Append(_rtfFontFamily[FF_UNKNOWN]);
			}

			// \fcharset0 for ANSI
			fontTableBuilder.Append(@"\fcharset0 ");

			// finally the font name, selected font, and closing delimiters
			fontTableBuilder.Append(font.Name);
			fontTableBuilder.Append(";}}");

			// Return the string 
			return fontTableBuilder.ToString(); 
		}

		/// <summary>
		/// Writes the opening of the picture group: picw and pich in hundredths of a millimetre,
		/// picwgoal and pichgoal in twips, both from pixel size over screen DPI. A 192 x 96 pixel
		/// image at 96 dpi is 2 x 1 inches, giving picw 5080, pich 2540, picwgoal 2880 and pichgoal
		/// 1440.
		/// </summary>
		private string GetImagePrefix(Image image)
		{
			StringBuilder rtf = new StringBuilder();

			int width = (int)Math.Round((image.Width/_xDpi)*HMM_PER_INCH);
			int height = (int)Math.Round((image.Height/_yDpi)*HMM_PER_INCH);
			int twipsPerInch = (int)Math.Round((image.Width/_xDpi)*TWIPS_PER_INCH); 
			int twipsh = (int)Math.Round((image.Height/_yDpi)*TWIPS_PER_INCH);  

			rtf.Append(@"{\pict\wmetafile8");
			rtf.Append(@"\picw");
			rtf.Append(width);
			rtf.Append(@"\pich");
			rtf.Append(height);    
			rtf.Append(@"\picwgoal");
			rtf.Append(twipsPerInch);
			rtf.Append(@"\pichgoal");
			rtf.Append(twipsh);
			rtf.Append(" ");

			return rtf.ToString();
		}

		/// <summary>
		/// Returns the image as hex text of WMF bytes. The image is drawn into an enhanced metafile
		/// recorded against the screen DC, GDI+ converts that to WMF bytes, and each byte becomes
		/// two uppercase hex digits, so the text is twice as long as the WMF data.
		/// </summary>
		private string GetRtfImage(Image image)
		{
			StringBuilder rtf = null;
			MemoryStream stream = null;
			Graphics graphics = null;
			Metafile metafile = null;

			try
			{
				// Used to store the enhanced metafile
				//
				rtf = new StringBuilder(); 
				stream = new MemoryStream(); 

				// Get Graphics
				//
				using (graphics = this.CreateGraphics())
				{
					// The screen DC serves only as the reference device for the new metafile and
					// is released right after.
					IntPtr handle = graphics.GetHdc();
					metafile = new Metafile(stream, handle);

					// release hdc allocated
					//
					graphics.ReleaseHdc(handle);
				} 

				// Disposing this Graphics ends the recording, which has to happen before the
				// metafile handle is taken below.
				using (graphics = Graphics.FromImage(metafile)) 
				{ 
					// write image to graphics
					//
                    graphics.DrawImage(image, new System.Drawing.Rectangle(0, 0, image.Width, image.Height)); 
				}

				IntPtr hEmf = metafile.GetHenhmetafile();
				// The first call, with no buffer, returns the needed size; the second fills a
				// buffer of that size.
				uint bufferSize = GdipEmfToWmfBits(hEmf, 0, null, MM_ANISOTROPIC,
					EmfToWmfBitsFlags.EmfToWmfBitsFlagsDefault); 
				byte[] buffer = new byte[bufferSize];
				GdipEmfToWmfBits(hEmf, bufferSize, buffer, MM_ANISOTROPIC,
					EmfToWmfBitsFlags.EmfToWmfBitsFlagsDefault); 
				// {0:X2} pads each byte to two digits; 10 becomes 0A.
				for (int i=0; i<buffer.Length; ++i)
				{
					rtf.Append(String.Format("{0:X2}", buffer[i]));
				}
				return rtf.ToString();
			}
			finally
			{
				// Disposes whichever objects were created, even if an earlier step threw.
				if (graphics != null) 
				{
					graphics.Dispose();
				}
				if (metafile != null) 
				{
					metafile.Dispose();
				}
				if (stream != null) 
				{
					stream.Close();
				}
			}
		}

		/// <summary>
		/// Asks for an EMF, BMP or JPG file, loads it, shrinks BMP and JPG images to the page width
		/// through Scale, and inserts the result at the selection; any other extension inserts
		/// nothing.
		/// </summary>
		private void _cmdGraficFromFile_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
		{
			_openFileDialog.Title = "Grafik einfügen";
			_openFileDialog.Filter = "EMF-Dateien|*.emf|BMP-Dateien|*.bmp|JPG-Dateien|*.jpg";
			DialogResult result = _openFileDialog.ShowDialog(this);
			Image image = null;

			if (result == DialogResult.OK && _openFileDialog.FileName != null)
			{
				// check extension
				string extension = Path.GetExtension(_openFileDialog.FileName); 
				// Extensions are compared ignoring case, so .EMF matches as well.
				if (String.Compare(extension, ".emf", true) == 0)
				{
					image = Image.FromFile(_openFileDialog.FileName);
				}
				// must scale image, because every pixel is scaled in RTFControl
				else if (String.Compare(extension, ".bmp", true) == 0)
				{
					image = Image.FromFile(_openFileDialog.FileName);
					image = Scale(image, image.HorizontalResolution);
				}
				// must scale image, because every pixel is scaled in RTFControl
				else if (String.Compare(extension, ".jpg", true) == 0)
				{
					image = Image.FromFile(_openFileDialog.FileName);
					image = Scale(image, _xDpi);
				}
				if (image != null)
				{
					InsertImage(image);
				}
			}
		}

		#endregion

		/// <summary>
		/// Width in centimetres is pixels divided by screen DPI times 2.54; if it exceeds
		/// _rtfControl.PageWidth, the image is resampled to a new Bitmap scaled by PageWidth over
		/// that width. For example, 1920 px at 96 dpi is 50.8 cm, so against 18 the factor is about
		/// 0.354 and the width becomes 680 px. Images that fit are returned unchanged.
		/// </summary>
		private Image Scale(Image image, float resolution)
		{
			float factor = 1/_xDpi;
			float imagewidth = (image.Width*factor)*2.54F;
			if (imagewidth > _rtfControl.PageWidth)
			{
				factor = _rtfControl.PageWidth/imagewidth;
				int width = (int)(image.Width*factor);
				int height = (int)(image.Height*factor);
				image = new Bitmap(image, width, height);
			}
			return image;
		}

		/// <summary>
		/// RTF font family control words used as the values stored in _rtfFontFamily.
		/// </summary>
		private struct RtfFontFamilyDef
		{
			public const string Unknown = "\\fnil";
			public const string Roman = "\\froman";
			public const string Swiss = "\\fswiss";
			public const string Modern = "\\fmodern";
			public const string Script = "\\fscript";
			public const string Decor = "\\fdecor";
			public const string Technical = "\\ftech";
			public const string BiDirect = "\\fbidi";
		}
	}
}
