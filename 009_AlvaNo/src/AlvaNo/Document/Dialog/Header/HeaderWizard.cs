/*
 * A two-page wizard form that builds a new page header. The first page (PanelCommon) sets the
 * name, row and column counts, frame and bitmap. The second page (PanelRowText) edits cell texts
 * and shows a print preview. The constructor creates the Header, fills a fixed MaxRow×MaxCol grid
 * of TextItems plus a bitmap box, and attaches a renderer whose first page feeds the preview.
 * Design changes only set _rebuild, and entering the second page rebuilds, repositions and
 * re-renders. Cell edits re-render at once, and CheckName keeps Next and Finish disabled until the
 * name is non-empty and unused.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.Drawing.Printing;
using System.ComponentModel;
using System.Xml.Xsl;

using Crownwood.DotNetMagic.Controls;
using C1.Win.C1Command;
using Zennelia.Printing;
using Zennelia.Common;
using AlvaNo.Document.Sections.Render;

namespace AlvaNo.Document.Dialog.Header
{
	public class HeaderWizard : System.Windows.Forms.Form
	{
        public const int MaxRow = 5;    // Anzahl Zeilen
        public const int MaxCol = 3;    // Anzahl Spalten
        public const int TextSpace = 1; // Abstand Spalten
        /// <summary>
        /// Set by first-page design changes and checked when the rows page is entered to decide
        /// whether to rebuild.
        /// </summary>
        private bool _rebuild;
        private Page.Header _header;
        private Page.HeaderCollection _headers;
        /// <summary>
        /// Created in PresetHeader; UpdateHeader dereferences it, so it must not run before
        /// PresetHeader.
        /// </summary>
        private AlvaNo.Document.Sections.Render.Base _builder;
        /// <summary>
        /// Left offset of the text columns when a bitmap sits on the left, otherwise zero.
        /// </summary>
        private int      _offsetBitmap;
        /// <summary>
        /// Created once in PresetHeader; BuildHeader adds it to the header only while a bitmap is
        /// enabled.
        /// </summary>
        private Page.HeaderEntity.BoxItem _bitmapBox;
        /// <summary>
        /// Always holds all MaxRow×MaxCol items, but BuildHeader adds only the first
        /// RowCount×ColumnCount of them to the header.
        /// </summary>
        private Page.HeaderEntity.TextItem[,] _headerItems;

		private Crownwood.DotNetMagic.Controls.WizardControl _wizardControl;
        private Crownwood.DotNetMagic.Controls.WizardPage _wizardPageCommon;
        private Crownwood.DotNetMagic.Controls.WizardPage _wizardPageRows;
        private Zennelia.Controls.ColorButton _colorBack;
        private C1.Win.C1Command.C1ContextMenu _contextTable;
        private C1.Win.C1Command.C1CommandHolder _commandHolder;
        private C1.Win.C1Command.C1CommandLink _lnkConProjectName;
        private C1.Win.C1Command.C1CommandLink _lnkConPositionName;
        private C1.Win.C1Command.C1CommandLink _lnkConDescription;
        private C1.Win.C1Command.C1CommandLink _lnkConModifyDate;
        private C1.Win.C1Command.C1CommandLink _lnkConCurrentDate;
        private C1.Win.C1Command.C1CommandLink _lnkConPage;
        private C1.Win.C1Command.C1CommandLink _lnkConPageXfromY;
        private C1.Win.C1Command.C1CommandLink _lnkConSheet;
        private PanelRowText _panelRowText;
		private PanelCommon _panelCommon;
  		private System.Windows.Forms.FontDialog _fontDialog;
		private System.ComponentModel.Container components = null;

        private enum CheckResult {Empty, Exist, Valid};

		public HeaderWizard(PageSettings settings, Page.HeaderCollection headers)
		{
            _rebuild = false;
            _builder = null;
            _bitmapBox = null;
            _headers = headers;
			// Erforderlich für die Unterstützung des Windows Form-Designers
			InitializeComponent();
            // InitializeComponent must run first because the header is preset from the panels it
            // creates.
            _header = new Page.Header("new");
            _header.PageSettings = settings;
		    // Set before PresetHeader, which reads _panelRowText.PrintableWidth for the header
		    // width.
		    _panelRowText.PageSettings = settings;
            PresetHeader();
            // Runs once at start so the Next and Finish buttons reflect the initial name.
            CheckName(_panelCommon.HeaderNameCtrl.Text);
		}

		/// <summary>
		/// Die verwendeten Ressourcen bereinigen.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Vom Windows Form-Designer generierter Code
		/// <summary>
		/// Erforderliche Methode für die Designerunterstützung.
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert 
		/// werden.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(HeaderWizard));
			this._wizardControl = new Crownwood.DotNetMagic.Controls.WizardControl();
			this._wizardPageCommon = new Crownwood.DotNetMagic.Controls.WizardPage();
			this._panelCommon = new PanelCommon();
			this._wizardPageRows = new Crownwood.DotNetMagic.Controls.WizardPage();
			this._panelRowText = new PanelRowText();
			this._colorBack = new Zennelia.Controls.ColorButton();
			this._contextTable = new C1.Win.C1Command.C1ContextMenu();
			this._lnkConProjectName = new C1.Win.C1Command.C1CommandLink();
			this._lnkConPositionName = new C1.Win.C1Command.C1CommandLink();
			this._lnkConDescription = new C1.Win.C1Command.C1CommandLink();
			this._lnkConModifyDate = new C1.Win.C1Command.C1CommandLink();
			this._lnkConCurrentDate = new C1.Win.C1Command.C1CommandLink();
			this._lnkConPage = new C1.Win.C1Command.C1CommandLink();
			this._lnkConPageXfromY = new C1.Win.C1Command.C1CommandLink();
			this._lnkConSheet = new C1.Win.C1Command.C1CommandLink();
			this._commandHolder = new C1.Win.C1Command.C1CommandHolder();
			this._fontDialog = new System.Windows.Forms.FontDialog();
			this._wizardPageCommon.SuspendLayout();
			this._wizardPageRows.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this._commandHolder)).BeginInit();
			this.SuspendLayout();
			// 
			// _wizardControl
			// 
			this._wizardControl.AssignDefaultButton = true;
			this._wizardControl.ButtonBackText = "< Zurück";
			this._wizardControl.ButtonCancelText = "Abbrechen";
			this._wizardControl.ButtonCloseText = "Schliessen";
			this._wizardControl.ButtonFinishText = "Beenden";
			this._wizardControl.ButtonHelpText = "Hilfe";
			this._wizardControl.ButtonNextText = "Weiter >";
			this._wizardControl.Dock = System.Windows.Forms.DockStyle.Fill;
			this._wizardControl.Location = new System.Drawing.Point(0, 0);
			this._wizardControl.Name = "_wizardControl";
			this._wizardControl.Picture = ((System.Drawing.Image)(resources.GetObject("_wizardControl.Picture")));
			this._wizardControl.SelectedIndex = 0;
			this._wizardControl.Size = new System.Drawing.Size(648, 438);
			this._wizardControl.TabIndex = 0;
			this._wizardControl.Title = "Erstellen eines Seitenkopfes";
			this._wizardControl.WizardPages.AddRange(new Crownwood.DotNetMagic.Controls.WizardPage[] {
																										  this._wizardPageCommon,
																										  this._wizardPageRows});
			this._wizardControl.CancelClick += new System.EventHandler(this._wizardControl_CancelClick);
			this._wizardControl.FinishClick += new System.EventHandler(this._wizardControl_FinishClick);
			this._wizardControl.WizardPageEnter += new Crownwood.DotNetMagic.Controls.WizardControl.WizardPageHandler(this._wizardControl_WizardPageEnter);
			this._wizardControl.WizardPageLeave += new Crownwood.DotNetMagic.Controls.WizardControl.WizardPageHandler(this._wizardControl_WizardPageLeave);
			// 
			// _wizardPageCommon
			// 
			this._wizardPageCommon.CaptionTitle = "Kopf Anordnung";
			this._wizardPageCommon.Controls.Add(this._panelCommon);
			this._wizardPageCommon.FullPage = false;
			this._wizardPageCommon.Location = new System.Drawing.Point(0, 0);
			this._wizardPageCommon.Name = "_wizardPageCommon";
			this._wizardPageCommon.Size = new System.Drawing.Size(648, 309);
			this._wizardPageCommon.SubTitle = "Startseite";
			this._wizardPageCommon.TabIndex = 3;
			// 
			// _panelCommon
			// 
			this._panelCommon.BitmapWidth = 20;
			this._panelCommon.ColumnCount = 3;
			this._panelCommon.HeaderColor = System.Drawing.Color.Transparent;
			this._panelCommon.Location = new System.Drawing.Point(0, 0);
			this._panelCommon.Name = "_panelCommon";
			this._panelCommon.RowCount = 3;
			this._panelCommon.Size = new System.Drawing.Size(648, 312);
			this._panelCommon.TabIndex = 0;
			this._panelCommon.DesignChanged += new AlvaNo.Document.Dialog.Header.PanelCommon.DesignChangedEvent(this._panelCommon_DesignChanged);
			// 
			// _wizardPageRows
			// 
			this._wizardPageRows.CaptionTitle = "Zeilen u. Bitmap";
			this._wizardPageRows.Controls.Add(this._panelRowText);
			this._wizardPageRows.FullPage = false;
			this._wizardPageRows.Location = new System.Drawing.Point(0, 0);
			this._wizardPageRows.Name = "_wizardPageRows";
			this._wizardPageRows.Selected = false;
			this._wizardPageRows.Size = new System.Drawing.Size(648, 309);
			this._wizardPageRows.SubTitle = "Zeilentexte mit Vorschau";
			this._wizardPageRows.TabIndex = 4;
			// 
			// _panelRowText
			// 
			this._panelRowText.Frame = false;
			this._panelRowText.Location = new System.Drawing.Point(0, 0);
			this._panelRowText.Name = "_panelRowText";
			this._panelRowText.Size = new System.Drawing.Size(698, 312);
			this._panelRowText.TabIndex = 0;
			this._panelRowText.RowColChanged += new AlvaNo.Document.Dialog.Header.PanelRowText.RowColChangedEvent(this._panelRowText_RowColChanged);
			// 
			// _colorBack
			// 
			this._colorBack.CenterColor = System.Drawing.Color.Black;
			this._colorBack.Location = new System.Drawing.Point(184, 136);
			this._colorBack.Name = "_colorBack";
			this._colorBack.Size = new System.Drawing.Size(88, 23);
			this._colorBack.TabIndex = 91;
			// 
			// _contextTable
			// 
			this._contextTable.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
																							  this._lnkConProjectName,
																							  this._lnkConPositionName,
																							  this._lnkConDescription,
																							  this._lnkConModifyDate,
																							  this._lnkConCurrentDate,
																							  this._lnkConPage,
																							  this._lnkConPageXfromY,
																							  this._lnkConSheet});
			this._contextTable.Font = new System.Drawing.Font("Tahoma", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World);
			this._contextTable.Name = "_contextTable";
			// 
			// _lnkConProjectName
			// 
			this._lnkConProjectName.Text = "Projektname";
			// 
			// _lnkConPositionName
			// 
			this._lnkConPositionName.Text = "Positionsname";
			// 
			// _lnkConDescription
			// 
			this._lnkConDescription.Text = "Beschreibung";
			// 
			// _lnkConModifyDate
			// 
			this._lnkConModifyDate.Text = "Datum letzte Änderung";
			// 
			// _lnkConCurrentDate
			// 
			this._lnkConCurrentDate.Text = "Aktuelles Datum";
			// 
			// _lnkConPage
			// 
			this._lnkConPage.Text = "Seite";
			// 
			// _lnkConPageXfromY
			// 
			this._lnkConPageXfromY.Text = "Seite X von Y";
			// 
			// _lnkConSheet
			// 
			this._lnkConSheet.Text = "Blatt";
			// 
			// _commandHolder
			// 
			this._commandHolder.Commands.AddRange(new System.ComponentModel.Component[] {
																							this._contextTable});
			this._commandHolder.Owner = this;
			// 
			// _fontDialog
			// 
			this._fontDialog.MaxSize = 20;
			this._fontDialog.MinSize = 8;
			this._fontDialog.ShowColor = true;
			// 
			// HeaderWizard
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(648, 438);
			this.Controls.Add(this._wizardControl);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.Name = "HeaderWizard";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Seitenkopfassistent";
			this._wizardPageCommon.ResumeLayout(false);
			this._wizardPageRows.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this._commandHolder)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion

        public Page.Header Header
        {
            get {return _header;}
        }

        /// <summary>
        /// Renders the whole header through the builder and replaces the preview content with the
        /// first rendered page.
        /// </summary>
        private void UpdateHeader()
        {
            _builder.RenderStart();
            _builder.RenderEnd();
            _panelRowText.PrintPreview.Pages.Clear();
            _panelRowText.PrintPreview.AddPage((Image)_builder.PrintDocument.Pages[0]);
        }

        /// <summary>
        /// Row 0 is 8 units high and later rows are 6, so tops run 0, 8, 14, 20, 26. The item font
        /// switches to the second font after the first cell, so only cell (0,0) gets 14 pt bold.
        /// </summary>
        private void PresetHeader()
        {
            _headerItems = new Page.HeaderEntity.TextItem[MaxRow,MaxCol];
            Font first = new Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point, 0);
            Font second = new Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point, 0);
            Font item = first;

            _offsetBitmap = 0;
            if(_panelCommon.IsBitmap() && (!_panelCommon.BitmapAlignRight))
            {
                _offsetBitmap = _panelCommon.BitmapWidth;
            }
            int widthBitmap = _panelCommon.BitmapWidth;

            _header.Width = _panelRowText.PrintableWidth;
            int height = 8;
            int top = 0;
            for(int row = 0; row < MaxRow; row++)
            {
                int left = _offsetBitmap;
                for(int column = 0; column < MaxCol; column++)
                {
                    ContentAlignment align = _panelRowText.ColumnCtrl(column).Alignment;
                    int width = _panelRowText.ColumnWidth(column, widthBitmap);

                    // Column 0 is anchored Links and every other column Rechts.
                    int  anc = (column == 0)? (int)Page.HeaderEntity.Anchor.Links : (int)Page.HeaderEntity.Anchor.Rechts;
                    _headerItems[row, column] = new Page.HeaderEntity.TextItem(_header, _panelRowText.RowColText(row, column), item, 
                        align,
                        new Rectangle(left, top, (int)width, height),
                        (Page.HeaderEntity.Anchor)anc);
                    // A column separator becomes the right side of the cell's border.
                    if(_panelRowText.ColumnSeperator(row, column))
                    {
                        _headerItems[row, column].Border.Side = EnumBorderSide.Right;
                    }
                    left += width;
                    item = second;
                }
                top += height;
                height = 6;
            }
            // The box takes the header's height at this moment; RepositionBitmap later resizes it.
            _bitmapBox = _header.AddBox(new Rectangle(0, 0, _panelCommon.BitmapWidth, _header.Bounds.Height));
            _bitmapBox.Bitmap = (System.Drawing.Bitmap)_panelCommon.Image;
            _bitmapBox.Anchor = (_panelCommon.BitmapAlignRight)? 
                Page.HeaderEntity.Anchor.Rechts : Page.HeaderEntity.Anchor.Links;

            // Header height is the larger of the summed row heights and the bitmap width, e.g.
            // three rows give 8+6+6=20, and a bitmap width of 20 keeps it at 20.
            top = System.Math.Max(HeaderHeight, _panelCommon.BitmapWidth);
            _header.Height = top;

            // Built only after items and height exist, and stored on the header so the header
            // knows its renderer.
            _builder = new AlvaNo.Document.Sections.Render.Base(_header, _header.PageSettings); 
            _header.DocumentBuilder = _builder;

            _header.Border.Frame = true;
            // BuildHeader may turn the frame set just above off again, depending on the panel's
            // frame setting.
            BuildHeader(true);
            UpdateHeader();
        }

        /// <summary>
        /// Height of the tallest item among the first ColumnCount columns of the row.
        /// </summary>
        private int RowHeight(int row)
        {
            int prev = _headerItems[row, 0].Bounds.Height;
            for(int column = 1; column < _panelCommon.ColumnCount; column++)
            {
                prev = System.Math.Max(prev, _headerItems[row, column].Bounds.Height);
            }
            return prev;
        }

        /// <summary>
        /// Sum of RowHeight over the rows currently shown, e.g. 8+6+6=20 for three preset rows.
        /// </summary>
        private int HeaderHeight
        {
            get
            {
                int prev = 0;
                for(int row = 0; row < _panelCommon.RowCount; row++)
                {
                    prev += RowHeight(row);
                }
                return prev;
            }
        }

        /// <summary>
        /// Resets the header height to HeaderHeight and makes the box span it, e.g. a header 180
        /// wide and a bitmap 20 wide aligned right give X=160.
        /// </summary>
        private void RepositionBitmap()
        {
            _header.Height = HeaderHeight;
            _bitmapBox.Bounds.X = (_panelCommon.BitmapAlignRight)? 
                _header.Bounds.Width-_panelCommon.BitmapWidth : 0;
            _bitmapBox.Bounds.Height = _header.Bounds.Height;
            _bitmapBox.Bounds.Width = _panelCommon.BitmapWidth;
        }

        /// <summary>
        /// Lays out all MaxRow×MaxCol items row by row, and each row's top is the sum of the
        /// previous row heights. Items sit on the bottom of their row (curTop = top + rowHeight −
        /// itemHeight), so a 6-high item in an 8-high row sits 2 lower. Text starts after the
        /// bitmap only when it is left-aligned, and the bitmap width passed to ColumnWidth is zero
        /// when no bitmap is shown.
        /// </summary>
        private void RepositionEntities(bool bitmapChange)
        {
            if(bitmapChange)
            {
                RepositionBitmap();
            }
            int left = 0;
            int widthBitmap = 0;
            if(_panelCommon.IsBitmap())
            {
                widthBitmap = _panelCommon.BitmapWidth;
                if(!_panelCommon.BitmapAlignRight)
                {
                     left = widthBitmap;
                }
                RepositionBitmap();
            }
            int top = 0;
            for(int row = 0; row < MaxRow; row++)
            {
                int curLeft = left;
                int height = RowHeight(row);
                for(int column = 0; column < MaxCol; column++)
                {
                    Page.HeaderEntity.BaseItem item = _headerItems[row,column];
                    int curTop = top+(height-item.Bounds.Height);
                    int width = _panelRowText.ColumnWidth(column, widthBitmap);
                    item.Bounds.Y = curTop;
                    item.Bounds.X = curLeft;
                    item.Bounds.Width = width;
                    curLeft += width;
                }
                top += height;
            }
        }

        private void BuildHeader(bool bitmapChange)
        {
            if(bitmapChange)
            {
                RepositionBitmap();
            }
            // The header's item list is emptied and refilled from the current panel settings, so
            // items for hidden rows or columns drop out.
            _header.Clear();
            if(_panelCommon.IsFrame())
            {
                // Turning the frame on replaces the whole Border object, while turning it off only
                // clears the Frame flag.
                _header.Border = new Border(true);
            }
            else
            {
                _header.Border.Frame = false;
            }
            if(_panelCommon.IsBitmap())
            {
                Image bitmap = _panelCommon.Image;
                // A new Bitmap of the same size is made from the panel image instead of assigning
                // the panel's image itself.
                _bitmapBox.Bitmap = new Bitmap(bitmap, bitmap.Size);
                _header.AddItem(_bitmapBox);
            }
            for(int row = 0; row < _panelCommon.RowCount; row++)
            {
                for(int column = 0; column < _panelCommon.ColumnCount; column++)
                {
                    if(_headerItems[row,column] != null)
                    {
                        _header.AddItem(_headerItems[row, column]);
                    }
                }
            }
        }

        /// <summary>
        /// Returns true only when the name is non-empty and no existing key matches it ignoring
        /// case, e.g. "Kopf" against an existing "kopf" gives false. With no collection, any
        /// non-empty name passes. The result enables Next and Finish and hides the warning label.
        /// </summary>
        private bool CheckName(string newName)
        {
            bool empty  = true;
            if(newName.Length > 0)
            {
                if(_headers != null)
                {
                    foreach(string name in _headers.Keys)
                    {
                        if(String.Compare(newName, name, true) == 0)
                        {
                            empty = false;
                            break;
                        }                    
                    }
                }
            }
            else
            {
                empty = false;
            }
            _wizardControl.NextButton.Enabled = empty;
            _wizardControl.FinishButton.Enabled = empty;
            _panelCommon._labelHeadName.Visible = !empty;
            return empty;
        }

        /// <summary>
        /// Most changes only mark the header for a rebuild on the next entry to the rows page.
        /// BitmapAlign also recomputes the text offset, FrameOffset is ignored, and a name change
        /// is rechecked at once.
        /// </summary>
        private void _panelCommon_DesignChanged(object sender, PanelCommon.DesignChangedEventArgs e)
        {
            switch(e.Changed)
            {
                case EnumDesignChange.BackColor: 
                    _rebuild = true;
                    break;
                case EnumDesignChange.Bitmap: 
                    _rebuild = true;
                    break;
                case EnumDesignChange.BitmapAlign:
                    int offset = (!_panelCommon.BitmapAlignRight)?_panelCommon.BitmapWidth : 0;
                    _offsetBitmap = offset;
                    _rebuild = true;
                    break;
                case EnumDesignChange.BitmapState:
                    _rebuild = true;
                    break;
                case EnumDesignChange.BitmapWidth:
                    _rebuild = true;
                    break;
                case EnumDesignChange.CountColumns:
                    _rebuild = true;
                    break;
                case EnumDesignChange.CountRows:
                    _rebuild = true;
                    break;
                case EnumDesignChange.FrameOffset:
                    break;
                case EnumDesignChange.FrameState:
                    _rebuild = true;
                    break;
                case EnumDesignChange.HeadNameChanged:
                    CheckName(_panelCommon.HeaderNameCtrl.Text);
                    break;
            }
        }

        /// <summary>
        /// Applies one cell, column or row change to the item grid and then always re-renders the
        /// preview.
        /// </summary>
        private void _panelRowText_RowColChanged(object sender, PanelRowText.RowColChangedEventArgs e)
        {
            switch(e.Changed)
            {
                case EnumRowColChange.TextEdit: 
                    _headerItems[e.Row, e.Column].Text = _panelRowText.RowColText(e.Row, e.Column);
                    break;
                case EnumRowColChange.Separator: 

                    if(_panelRowText.ColumnSeperator(e.Row, e.Column))
                    {
                        // Bitwise set and clear change only the Right side and leave the other
                        // border sides as they are.
                        _headerItems[e.Row, e.Column].Border.Side |= EnumBorderSide.Right;
                    }
                    else
                    {
                        _headerItems[e.Row, e.Column].Border.Side &= (~EnumBorderSide.Right);
                    }
                    break;
                case EnumRowColChange.ColumnAlign:
                    ContentAlignment align = _panelRowText.ColumnCtrl(e.Column).Alignment;
                    for(int row = 0; row < MaxRow; row++)
                    {
                        // Alignment is column-wide, so it is written to all MaxRow rows of that
                        // column.
                        _headerItems[row, e.Column].Alignment = align;
                    }
                    break;
                case EnumRowColChange.ColumnWidth:
                    RepositionEntities(false);
                    break;
                case EnumRowColChange.Font:
                    Font oldFont = _headerItems[e.Row, e.Column].Font;
                    // The dialog limits sizes to 8–20 as set in InitializeComponent. After OK,
                    // repositioning with the bitmap refresh lets header height and bitmap box
                    // follow the row heights.
                    _fontDialog.Font = oldFont;
                    if(_fontDialog.ShowDialog() == DialogResult.OK)
                    {
                        _headerItems[e.Row, e.Column].Font = _fontDialog.Font;
                        RepositionEntities(true);
                    }
                    break;
                case EnumRowColChange.Underline:
                    EnumBorderSide newSide = _panelRowText.BorderSide(e.Row);
                    for(int column = 0; column < MaxCol; column++)
                    {
                        // Keeps only the Left and Right bits, which belong to column separators,
                        // and then adds the row's new underline side.
                        _headerItems[e.Row, column].BorderSide &= (EnumBorderSide.Left | EnumBorderSide.Right);
                        _headerItems[e.Row, column].BorderSide |= newSide;
                    }
                    break;
            }
            UpdateHeader();
        }

        private void _wizardControl_FinishClick(object sender, System.EventArgs e)
        {
            // The header is named only here, because Finish is enabled only while CheckName
            // accepts the panel's name.
            _header.Name = _panelCommon.HeaderNameCtrl.Text;
            DialogResult = DialogResult.OK; 
			Close();
        }

        private void _wizardControl_WizardPageEnter(Crownwood.DotNetMagic.Controls.WizardPage wp, Crownwood.DotNetMagic.Controls.WizardControl wc)
        {
            // Only entering the rows page (index 1) rebuilds, and only when a design change has
            // set _rebuild.
            if(wc.SelectedIndex == 1)
            {
                if(_rebuild)
                {
                    BuildHeader(true);
                    RepositionEntities(false);
                    UpdateHeader();
                }
            }
        }

        private void _wizardControl_WizardPageLeave(Crownwood.DotNetMagic.Controls.WizardPage wp, Crownwood.DotNetMagic.Controls.WizardControl wc)
        {
        }

        private void _wizardControl_CancelClick(object sender, System.EventArgs e)
        {
            DialogResult = DialogResult.Cancel; 
			Close();
        }
    }
}
