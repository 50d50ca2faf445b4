/*
 * A modal page-setup form that edits a page layout and a page header through eight panels, each
 * shown by picking its entry in the side list bar. Callers set PageLayout and PageHeader in either
 * order; each setter builds a new object from the value and calls LoadLayout, which fills the
 * panels only once both are non-null. In property mode the edited header joins the header
 * collection under the "Im Dokument aktiv" key so the header panel can offer it. Closing with OK
 * runs SaveLayout, which writes every panel back into the layout and sets Reflow; the placeholder
 * key is removed on every close.
 */
using Zennelia.Controls;
using Zennelia.Printing;
using AlvaNo.Document.Page;
using System;
using System.Drawing;
using System.Windows.Forms;

namespace AlvaNo.Document.Dialog.Layout
{
	using Header = AlvaNo.Document.Page.Header;
	public class Settings : System.Windows.Forms.Form
	{
		private AlvaNo.Document.Page.HeaderCollection _headers;

		private AlvaNo.Document.Page.LayoutCollection _layouts;

		private AlvaNo.Document.Page.Layout _layout;

		private AlvaNo.Document.Page.Header _header;

		/// <summary>
		/// Starts false in the constructor and becomes true only in SaveLayout, so callers can read
		/// Reflow to tell whether OK was pressed.
		/// </summary>
		private bool _reflow;

		/// <summary>
		/// Keeps the header's real name while the placeholder name stands in for it, so the
		/// PageHeader getter can put it back.
		/// </summary>
		private string _originalName;

		private System.Windows.Forms.Button _buttonLoadLayout;

		private System.Windows.Forms.Button _buttonOK;

		private System.Windows.Forms.Button _buttonESC;

		private Zennelia.Controls.ButtonListBar _listBar;

		private System.Windows.Forms.ImageList _imageList;

		private System.Windows.Forms.Panel _panelControls;

		private Zennelia.Controls.ButtonListItem _listItemPaper;

		private Zennelia.Controls.ButtonListItem _listItemBorder;

		private Zennelia.Controls.ButtonListItem _listItemHeader;

		private Zennelia.Controls.ButtonListItem _listItemDefault;

		private Zennelia.Controls.ButtonListItem _listItemTabel;

		private Zennelia.Controls.ButtonListItem _listItemHighlight;

		private Zennelia.Controls.ButtonListItem _listItemTitle;

		private PanelHeader _panelHeader;

		private PanelMargins _panelMargins;

		private PanelPaper _panelPaper;

		private PanelStandard _panelStandard;

		private PanelTable _panelTable;

		private PanelStyles _panelHighlight;

		private PanelTitle _panelTitle;

		private Zennelia.Controls.TitleBar _titleBar;

		private PanelPattern _panelPattern;

		private Zennelia.Controls.ButtonListItem _listItemPattern;

		private System.ComponentModel.IContainer components;

		/// <summary>
		/// Read by the PageHeader accessors and by LoadLayout, so SetPropertyMode has to be called
		/// before PageHeader or PageLayout is set.
		/// </summary>
		private bool _propertyMode = true;

		public HeaderCollection HeaderCollection
		{
			get
			{
				return this._headers;
			}
		}

		public LayoutCollection LayoutCollection
		{
			get
			{
				return this._layouts;
			}
		}

		public Header PageHeader
		{
			get
			{
				// The name is restored only while the header still carries the placeholder. After
				// an OK close, _header is whichever header the panel had selected, and a named
				// header is returned as it is.
				if (this._propertyMode && this._header.Name.CompareTo("Im Dokument aktiv") == 0)
				{
					this._header.Name = this._originalName;
				}
				return this._header;
			}
			set
			{
				// The placeholder name is set on the new object, not on the caller's header.
				this._header = new Header(value);
				if (this._propertyMode)
				{
					this._originalName = value.Name;
					this._header.Name = "Im Dokument aktiv";
				}
				this.LoadLayout();
			}
		}

		public AlvaNo.Document.Page.Layout PageLayout
		{
			get
			{
				return this._layout;
			}
			set
			{
				this._layout = new AlvaNo.Document.Page.Layout(value);
				this.LoadLayout();
			}
		}

		public OptionsEnum PrintOptions
		{
			get
			{
				return this._panelPattern.PrintOptions;
			}
			set
			{
				this._panelPattern.PrintOptions = value;
			}
		}

		public OptionsEnum IndexOptions
		{
			get
			{
				return this._panelPattern.IndexOptions;
			}
			set
			{
				this._panelPattern.IndexOptions = value;
			}
		}

		public bool NotesExist
		{
			set
			{
			}
		}

		public bool Reflow
		{
			get
			{
				return this._reflow;
			}
		}

		public Settings(LayoutCollection layouts, HeaderCollection headers)
		{
			this.InitializeComponent();
			this._layouts = layouts;
			// The layouts are kept as passed, but the headers go into a new collection, so the
			// placeholder entry is added to and removed from that collection.
			this._headers = new HeaderCollection(headers);
			this._reflow = false;
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && this.components != null)
			{
				this.components.Dispose();
			}
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Settings));
			this._buttonLoadLayout = new System.Windows.Forms.Button();
			this._buttonOK = new System.Windows.Forms.Button();
			this._buttonESC = new System.Windows.Forms.Button();
			this._listBar = new Zennelia.Controls.ButtonListBar();
			this._imageList = new System.Windows.Forms.ImageList(this.components);
			this._listItemPattern = new Zennelia.Controls.ButtonListItem();
			this._panelPattern = new PanelPattern();
			this._listItemPaper = new Zennelia.Controls.ButtonListItem();
			this._panelPaper = new PanelPaper();
			this._listItemBorder = new Zennelia.Controls.ButtonListItem();
			this._panelMargins = new PanelMargins();
			this._listItemHeader = new Zennelia.Controls.ButtonListItem();
			this._panelHeader = new PanelHeader();
			this._listItemDefault = new Zennelia.Controls.ButtonListItem();
			this._panelStandard = new PanelStandard();
			this._listItemTabel = new Zennelia.Controls.ButtonListItem();
			this._panelTable = new PanelTable();
			this._listItemHighlight = new Zennelia.Controls.ButtonListItem();
			this._panelHighlight = new PanelStyles();
			this._listItemTitle = new Zennelia.Controls.ButtonListItem();
			this._panelTitle = new PanelTitle();
			this._titleBar = new Zennelia.Controls.TitleBar();
			this._panelControls = new System.Windows.Forms.Panel();
			((System.ComponentModel.ISupportInitialize)this._panelPattern).BeginInit();
			((System.ComponentModel.ISupportInitialize)this._panelPaper).BeginInit();
			((System.ComponentModel.ISupportInitialize)this._panelMargins).BeginInit();
			((System.ComponentModel.ISupportInitialize)this._panelHeader).BeginInit();
			((System.ComponentModel.ISupportInitialize)this._panelStandard).BeginInit();
			((System.ComponentModel.ISupportInitialize)this._panelTable).BeginInit();
			((System.ComponentModel.ISupportInitialize)this._panelHighlight).BeginInit();
			((System.ComponentModel.ISupportInitialize)this._panelTitle).BeginInit();
			this._panelControls.SuspendLayout();
			this.SuspendLayout();
			// 
			// _buttonLoadLayout
			// 
			this._buttonLoadLayout.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left;
			this._buttonLoadLayout.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this._buttonLoadLayout.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this._buttonLoadLayout.Location = new System.Drawing.Point(212, 344);
			this._buttonLoadLayout.Name = "_buttonLoadLayout";
			this._buttonLoadLayout.Size = new System.Drawing.Size(104, 23);
			this._buttonLoadLayout.TabIndex = 2;
			this._buttonLoadLayout.Text = "Vorlage laden ...";
			this._buttonLoadLayout.Click += new System.EventHandler(this._buttonLoadLayout_Click);
			// 
			// _buttonOK
			// 
			this._buttonOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			this._buttonOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this._buttonOK.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this._buttonOK.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this._buttonOK.Location = new System.Drawing.Point(350, 344);
			this._buttonOK.Name = "_buttonOK";
			this._buttonOK.TabIndex = 3;
			this._buttonOK.Text = "&OK";
			// 
			// _buttonESC
			// 
			this._buttonESC.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			this._buttonESC.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this._buttonESC.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this._buttonESC.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this._buttonESC.Location = new System.Drawing.Point(438, 344);
			this._buttonESC.Name = "_buttonESC";
			this._buttonESC.TabIndex = 4;
			this._buttonESC.Text = "Abbrechen";
			// 
			// _listBar
			// 
			this._listBar.AutoScroll = true;
			this._listBar.AutoScrollMinSize = new System.Drawing.Size(0, 277);
			this._listBar.BackColor = System.Drawing.SystemColors.ControlLight;
			this._listBar.DockPadding.All = 2;
			this._listBar.ImageList = this._imageList;
			this._listBar.ItemAlign = Zennelia.Controls.ButtonListBar.EnumItemAlign.Top;
			this._listBar.Items.AddRange(new Zennelia.Controls.ButtonListItem[] {
				this._listItemPattern,
				this._listItemPaper,
				this._listItemBorder,
				this._listItemHeader,
				this._listItemDefault,
				this._listItemTabel,
				this._listItemHighlight,
				this._listItemTitle});
			this._listBar.Location = new System.Drawing.Point(0, 4);
			this._listBar.Name = "_listBar";
			this._listBar.SelectedItem = 3;
			this._listBar.Size = new System.Drawing.Size(120, 332);
			this._listBar.TabIndex = 0;
			this._listBar.Title = "Seite einrichten";
			this._listBar.TitleControl = this._titleBar;
			this._listBar.SelectionChanged += new Zennelia.Controls.SelectionChangedEventHandler(this._listBar_SelectionChanged);
			// 
			// _imageList
			// 
			this._imageList.ImageSize = new System.Drawing.Size(20, 20);
			this._imageList.ImageStream = (System.Windows.Forms.ImageListStreamer)resources.GetObject("_imageList.ImageStream");
			this._imageList.TransparentColor = System.Drawing.Color.White;
			// 
			// _listItemPattern
			// 
			this._listItemPattern.AllwaysVisible = false;
			this._listItemPattern.Enabled = true;
			this._listItemPattern.ImageIndex = 4;
			this._listItemPattern.Panel = this._panelPattern;
			this._listItemPattern.Selected = false;
			this._listItemPattern.Tag = null;
			this._listItemPattern.Text = "Struktur";
			this._listItemPattern.ToolTip = "";
			// 
			// _panelPattern
			// 
			this._panelPattern.ButtonListItem = null;
			this._panelPattern.ChapterRows = 1;
			this._panelPattern.Dock = System.Windows.Forms.DockStyle.Fill;
			this._panelPattern.IndexOptions = OptionsEnum.Sections;
			this._panelPattern.Location = new System.Drawing.Point(0, 0);
			this._panelPattern.Modified = false;
			this._panelPattern.Name = "_panelPattern";
			this._panelPattern.PrintOptions = OptionsEnum.None;
			this._panelPattern.SectionRows = 1;
			this._panelPattern.Size = new System.Drawing.Size(402, 298);
			this._panelPattern.TabIndex = 6;
			// 
			// _listItemPaper
			// 
			this._listItemPaper.AllwaysVisible = false;
			this._listItemPaper.Enabled = true;
			this._listItemPaper.ImageIndex = 0;
			this._listItemPaper.Panel = this._panelPaper;
			this._listItemPaper.Selected = false;
			this._listItemPaper.Tag = null;
			this._listItemPaper.Text = "Papier";
			this._listItemPaper.ToolTip = "";
			// 
			// _panelPaper
			// 
			this._panelPaper.ButtonListItem = null;
			this._panelPaper.Dock = System.Windows.Forms.DockStyle.Fill;
			this._panelPaper.Duplex = false;
			this._panelPaper.Location = new System.Drawing.Point(0, 0);
			this._panelPaper.Modified = false;
			this._panelPaper.Name = "_panelPaper";
			this._panelPaper.PageSettings = null;
			this._panelPaper.Size = new System.Drawing.Size(402, 298);
			this._panelPaper.TabIndex = 2;
			// 
			// _listItemBorder
			// 
			this._listItemBorder.AllwaysVisible = false;
			this._listItemBorder.Enabled = true;
			this._listItemBorder.ImageIndex = 1;
			this._listItemBorder.Panel = this._panelMargins;
			this._listItemBorder.Selected = false;
			this._listItemBorder.Tag = null;
			this._listItemBorder.Text = "Seitenränder";
			this._listItemBorder.ToolTip = "";
			// 
			// _panelMargins
			// 
			this._panelMargins.Border = null;
			this._panelMargins.ButtonListItem = null;
			this._panelMargins.Dock = System.Windows.Forms.DockStyle.Fill;
			this._panelMargins.Location = new System.Drawing.Point(0, 0);
			this._panelMargins.Margins = null;
			this._panelMargins.Modified = false;
			this._panelMargins.Name = "_panelMargins";
			this._panelMargins.Size = new System.Drawing.Size(402, 298);
			this._panelMargins.TabIndex = 1;
			// 
			// _listItemHeader
			// 
			this._listItemHeader.AllwaysVisible = false;
			this._listItemHeader.Enabled = true;
			this._listItemHeader.ImageIndex = 2;
			this._listItemHeader.Panel = this._panelHeader;
			this._listItemHeader.Selected = true;
			this._listItemHeader.Tag = null;
			this._listItemHeader.Text = "Seitenkopf";
			this._listItemHeader.ToolTip = "";
			// 
			// _panelHeader
			// 
			this._panelHeader.ButtonListItem = null;
			this._panelHeader.Dock = System.Windows.Forms.DockStyle.Fill;
			this._panelHeader.HeaderList = null;
			this._panelHeader.Location = new System.Drawing.Point(0, 0);
			this._panelHeader.Modified = true;
			this._panelHeader.Name = "_panelHeader";
			this._panelHeader.Size = new System.Drawing.Size(402, 304);
			this._panelHeader.TabIndex = 0;
			// 
			// _listItemDefault
			// 
			this._listItemDefault.AllwaysVisible = false;
			this._listItemDefault.Enabled = true;
			this._listItemDefault.ImageIndex = 3;
			this._listItemDefault.Panel = this._panelStandard;
			this._listItemDefault.Selected = false;
			this._listItemDefault.Tag = null;
			this._listItemDefault.Text = "Standard Stil";
			this._listItemDefault.ToolTip = "";
			// 
			// _panelStandard
			// 
			this._panelStandard.ButtonListItem = null;
			this._panelStandard.Dock = System.Windows.Forms.DockStyle.Fill;
			this._panelStandard.HighlightStyle = null;
			this._panelStandard.Location = new System.Drawing.Point(0, 0);
			this._panelStandard.Modified = false;
			this._panelStandard.Name = "_panelStandard";
			this._panelStandard.Size = new System.Drawing.Size(402, 304);
			this._panelStandard.StandardStyle = null;
			this._panelStandard.TabIndex = 3;
			// 
			// _listItemTabel
			// 
			this._listItemTabel.AllwaysVisible = false;
			this._listItemTabel.Enabled = true;
			this._listItemTabel.ImageIndex = 3;
			this._listItemTabel.Panel = this._panelTable;
			this._listItemTabel.Selected = false;
			this._listItemTabel.Tag = null;
			this._listItemTabel.Text = "Tabellen Stil";
			this._listItemTabel.ToolTip = "";
			// 
			// _panelTable
			// 
			this._panelTable.BodyStyle = null;
			this._panelTable.ButtonListItem = null;
			this._panelTable.Dock = System.Windows.Forms.DockStyle.Fill;
			this._panelTable.HeadStyle = null;
			this._panelTable.Location = new System.Drawing.Point(0, 0);
			this._panelTable.Modified = false;
			this._panelTable.Name = "_panelTable";
			this._panelTable.Size = new System.Drawing.Size(402, 298);
			this._panelTable.TabIndex = 4;
			// 
			// _listItemHighlight
			// 
			this._listItemHighlight.AllwaysVisible = false;
			this._listItemHighlight.Enabled = true;
			this._listItemHighlight.ImageIndex = 3;
			this._listItemHighlight.Panel = this._panelHighlight;
			this._listItemHighlight.Selected = false;
			this._listItemHighlight.Tag = null;
			this._listItemHighlight.Text = "Hervorhebungen";
			this._listItemHighlight.ToolTip = "";
			// 
			// _panelHighlight
			// 
			this._panelHighlight.ButtonListItem = null;
			this._panelHighlight.Dock = System.Windows.Forms.DockStyle.Fill;
			this._panelHighlight.Location = new System.Drawing.Point(0, 0);
			this._panelHighlight.Modified = false;
			this._panelHighlight.Name = "_panelHighlight";
			this._panelHighlight.SelectStyle = null;
			this._panelHighlight.Size = new System.Drawing.Size(402, 298);
			this._panelHighlight.TabIndex = 5;
			this._panelHighlight.WarningStyle = null;
			// 
			// _listItemTitle
			// 
			this._listItemTitle.AllwaysVisible = false;
			this._listItemTitle.Enabled = true;
			this._listItemTitle.ImageIndex = 3;
			this._listItemTitle.Panel = this._panelTitle;
			this._listItemTitle.Selected = false;
			this._listItemTitle.Tag = null;
			this._listItemTitle.Text = "Titel Stile";
			this._listItemTitle.ToolTip = "Tabellenstil festlegen";
			// 
			// _panelTitle
			// 
			this._panelTitle.ButtonListItem = null;
			this._panelTitle.Dock = System.Windows.Forms.DockStyle.Fill;
			this._panelTitle.Location = new System.Drawing.Point(0, 0);
			this._panelTitle.Modified = false;
			this._panelTitle.Name = "_panelTitle";
			this._panelTitle.Size = new System.Drawing.Size(402, 298);
			this._panelTitle.TabIndex = 0;
			this._panelTitle.Title1Style = null;
			this._panelTitle.Title2Style = null;
			// 
			// _titleBar
			// 
			this._titleBar.BackColor = System.Drawing.SystemColors.ActiveCaption;
			this._titleBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._titleBar.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75f, System.Drawing.FontStyle.Bold);
			this._titleBar.ForeColor = System.Drawing.SystemColors.ActiveCaptionText;
			this._titleBar.Location = new System.Drawing.Point(124, 5);
			this._titleBar.Name = "_titleBar";
			this._titleBar.Size = new System.Drawing.Size(404, 20);
			this._titleBar.TabIndex = 1;
			// 
			// _panelControls
			// 
			this._panelControls.Controls.Add(this._panelStandard);
			this._panelControls.Controls.Add(this._panelPattern);
			this._panelControls.Controls.Add(this._panelTitle);
			this._panelControls.Controls.Add(this._panelMargins);
			this._panelControls.Controls.Add(this._panelHighlight);
			this._panelControls.Controls.Add(this._panelTable);
			this._panelControls.Controls.Add(this._panelPaper);
			this._panelControls.Controls.Add(this._panelHeader);
			this._panelControls.Location = new System.Drawing.Point(124, 28);
			this._panelControls.Name = "_panelControls";
			this._panelControls.Size = new System.Drawing.Size(402, 304);
			this._panelControls.TabIndex = 72;
			// 
			// Settings
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(530, 374);
			this.Controls.Add(this._titleBar);
			this.Controls.Add(this._panelControls);
			this.Controls.Add(this._listBar);
			this.Controls.Add(this._buttonLoadLayout);
			this.Controls.Add(this._buttonOK);
			this.Controls.Add(this._buttonESC);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Icon = (System.Drawing.Icon)resources.GetObject("$this.Icon");
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "Settings";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Seitenlayout";
			this.Load += new System.EventHandler(this.Settings_Load);
			this.Closed += new System.EventHandler(this.Settings_Closed);
			((System.ComponentModel.ISupportInitialize)this._panelPattern).EndInit();
			((System.ComponentModel.ISupportInitialize)this._panelPaper).EndInit();
			((System.ComponentModel.ISupportInitialize)this._panelMargins).EndInit();
			((System.ComponentModel.ISupportInitialize)this._panelHeader).EndInit();
			((System.ComponentModel.ISupportInitialize)this._panelStandard).EndInit();
			((System.ComponentModel.ISupportInitialize)this._panelTable).EndInit();
			((System.ComponentModel.ISupportInitialize)this._panelHighlight).EndInit();
			((System.ComponentModel.ISupportInitialize)this._panelTitle).EndInit();
			this._panelControls.ResumeLayout(false);
			this.ResumeLayout(false);
		}

		/// <summary>
		/// Outside property mode, the template-load button is hidden as well.
		/// </summary>
		public void SetPropertyMode(bool propertyMode)
		{
			this._propertyMode = propertyMode;
			this._buttonLoadLayout.Visible = propertyMode;
		}

		private void LoadLayout()
		{
			if (this._layout != null && this._header != null)
			{
				// Any earlier placeholder is removed first. Each setter and each template load
				// calls LoadLayout, and without this the second Add would hit an existing key.
				if (this._headers.ContainsKey("Im Dokument aktiv"))
				{
					this._headers.Remove("Im Dokument aktiv");
				}
				if (this._propertyMode)
				{
					this._headers.Add("Im Dokument aktiv", this._header);
				}
				this._panelHeader.HeaderList = this._headers;
				// The header panel and the margins panel work from this clone, while the paper
				// panel gets the layout's own PageSettings object.
				System.Drawing.Printing.PageSettings pageSettings = (System.Drawing.Printing.PageSettings)this._layout.PageSettings.Clone();
				if (this._propertyMode)
				{
					this._panelHeader.HeaderName = "Im Dokument aktiv";
				}
				else
				{
					this._panelHeader.HeaderName = this._layout.PageHeaderName;
				}
				this._panelHeader.PageSettings = pageSettings;
				// The style is cast straight from the Styles table, so switching its frame off
				// changes the layout's own Standard entry.
				Zennelia.Printing.Style style = (Zennelia.Printing.Style)this._layout.Styles[AlvaNo.Document.Page.Layout.Standard];
				style.Border.Frame = false;
				this._panelMargins.Border = new Zennelia.Printing.Border(this._layout.PageBorder);
				this._panelMargins.Margins = pageSettings.Margins;
				this._panelPaper.PageSettings = this._layout.PageSettings;
				this._panelPaper.Duplex = this._layout.Duplex;
				this._panelHighlight.SelectStyle = (Zennelia.Printing.Style)this._layout.Styles[AlvaNo.Document.Page.Layout.Selected];
				this._panelHighlight.WarningStyle = (Zennelia.Printing.Style)this._layout.Styles[AlvaNo.Document.Page.Layout.Warning];
				this._panelStandard.StandardStyle = style;
				this._panelStandard.HighlightStyle = (Zennelia.Printing.Style)this._layout.Styles[AlvaNo.Document.Page.Layout.Highlight];
				this._panelTitle.Title1Style = (Zennelia.Printing.Style)this._layout.Styles[AlvaNo.Document.Page.Layout.Title];
				this._panelTitle.Title2Style = (Zennelia.Printing.Style)this._layout.Styles[AlvaNo.Document.Page.Layout.Title2];
				// Only the two table styles are handed over as new Style objects built from the
				// stored ones. The other panels get the stored instances.
				this._panelTable.BodyStyle = new Zennelia.Printing.Style((Zennelia.Printing.Style)this._layout.Styles[AlvaNo.Document.Page.Layout.TableBody]);
				this._panelTable.HeadStyle = new Zennelia.Printing.Style((Zennelia.Printing.Style)this._layout.Styles[AlvaNo.Document.Page.Layout.TableHead]);
				this._panelPattern.PrintOptions = this._layout.Options.Print;
				this._panelPattern.IndexOptions = this._layout.Options.Index;
				this._panelPattern.SectionRows = this._layout.Options.SectionRows;
				this._panelPattern.ChapterRows = this._layout.Options.ChapterRows;
			}
		}

		private void SaveLayout()
		{
			// The header is looked up by the name the header panel has selected. That can be the
			// placeholder entry or any named header.
			this._header = this._headers[this._panelHeader.HeaderName];
			// The placeholder name is never stored as PageHeaderName. While the in-document header
			// stays selected, the layout keeps its earlier header name.
			if (this._header.Name.CompareTo("Im Dokument aktiv") != 0)
			{
				this._layout.PageHeaderName = this._header.Name;
			}
			// Margins from the margins panel are merged into the paper panel's settings. That one
			// object is then shared by the layout and the header.
			System.Drawing.Printing.PageSettings pageSettings = this._panelPaper.PageSettings;
			pageSettings.Margins = this._panelMargins.Margins;
			this._layout.PageSettings = pageSettings;
			this._header.PageSettings = pageSettings;
			// From here on, _headers is the panel's list. The placeholder removal in
			// Settings_Closed acts on that list.
			this._headers = this._panelHeader.HeaderList;
			Zennelia.Printing.Style standardStyle = this._panelStandard.StandardStyle;
			this._layout.PageBorder = this._panelMargins.Border;
			this._layout.Duplex = this._panelPaper.Duplex;
			this._layout.Styles[AlvaNo.Document.Page.Layout.Standard] = standardStyle;
			// Grafic receives the same style object as Standard.
			this._layout.Styles[AlvaNo.Document.Page.Layout.Grafic] = standardStyle;
			this._layout.Styles[AlvaNo.Document.Page.Layout.Highlight] = this._panelStandard.HighlightStyle;
			this._layout.Styles[AlvaNo.Document.Page.Layout.Title] = this._panelTitle.Title1Style;
			this._layout.Styles[AlvaNo.Document.Page.Layout.Title2] = this._panelTitle.Title2Style;
			this._layout.Styles[AlvaNo.Document.Page.Layout.Selected] = this._panelHighlight.SelectStyle;
			this._layout.Styles[AlvaNo.Document.Page.Layout.Warning] = this._panelHighlight.WarningStyle;
			this._layout.Styles[AlvaNo.Document.Page.Layout.TableBody] = this._panelTable.BodyStyle;
			this._layout.Styles[AlvaNo.Document.Page.Layout.TableHead] = this._panelTable.HeadStyle;
			this._layout.Options.Print = this._panelPattern.PrintOptions;
			this._layout.Options.Index = this._panelPattern.IndexOptions;
			this._layout.Options.SectionRows = this._panelPattern.SectionRows;
			this._layout.Options.ChapterRows = this._panelPattern.ChapterRows;
			this._reflow = true;
		}

		/// <summary>
		/// Changes are saved only on OK. The placeholder entry is removed whether the dialog was
		/// confirmed or cancelled.
		/// </summary>
		private void Settings_Closed(object sender, EventArgs e)
		{
			if (this.DialogResult == DialogResult.OK)
			{
				this.SaveLayout();
				this.HeaderCollection.Modify = true;
			}
			this._headers.Remove("Im Dokument aktiv");
		}

		private void Settings_Load(object sender, EventArgs e)
		{
		}

		private void _listBar_SelectionChanged(object sender, SelectionChangedEventArgs e)
		{
			// On opening the header page, the header panel gets the paper settings with the
			// current margins. Edits made on the paper and margin pages then show up there.
			if (e.Item == this._listItemHeader)
			{
				System.Drawing.Printing.PageSettings pageSettings = this._panelPaper.PageSettings;
				pageSettings.Margins = this._panelMargins.Margins;
				this._panelHeader.PageSettings = pageSettings;
			}
		}

		/// <summary>
		/// The layout is replaced only after the template dialog returns OK and the user answers
		/// Yes. The selected layout object is assigned as is.
		/// </summary>
		private void _buttonLoadLayout_Click(object sender, EventArgs e)
		{
			LayoutLoad layoutLoad = new LayoutLoad(this._layouts);
			if (layoutLoad.ShowDialog(this) == DialogResult.OK)
			{
				if (MessageBox.Show(this, "Soll die aktuelle Einstellung wirklich überschrieben werden ?", "Frage", MessageBoxButtons.YesNo) == DialogResult.Yes)
				{
					AlvaNo.Document.Page.Layout layoutSelected = layoutLoad.LayoutSelected;
					if (layoutSelected != null)
					{
						this._layout = layoutSelected;
						// The header changes only when a header with the template's name exists in
						// the collection; otherwise the current header stays.
						if (this._headers.ContainsKey(layoutSelected.PageHeaderName))
						{
							this._header = this._headers[layoutSelected.PageHeaderName];
						}
						this.LoadLayout();
					}
				}
			}
		}
	}
}
