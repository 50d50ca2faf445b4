/*
 * A dialog for choosing a printer, paper size, orientation and four page margins, with the choices
 * exposed as properties for the caller to read after it closes. The constructor fills the printer
 * list from the installed printers and selects the default printer's name. Each change of printer
 * refills the paper list from that printer's own paper sizes. Margins are held only as text and
 * are parsed to integers when read.
 */
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;
using Zennelia.Controls;

namespace AlvaNo.Common.Dialog
{
	public class PrintList : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Label _labelPrinter;
		private System.Windows.Forms.Button _buttonESC;
		private System.Windows.Forms.ComboBox _comboPrinter;
		private System.Windows.Forms.ComboBox _comboPaper;
		private System.Windows.Forms.Label _labelPaper;
		private System.Windows.Forms.TextBox _textLeft;
		private System.Windows.Forms.TextBox _textBottom;
		private System.Windows.Forms.TextBox _textRight;
		private System.Windows.Forms.TextBox _textTop;
		private System.Windows.Forms.Label _labelLeft;
		private System.Windows.Forms.Label _labelBottom;
		private System.Windows.Forms.Label _labelTop;
		private System.Windows.Forms.Label _labelRight;
		private System.Windows.Forms.RadioButton _radioNormal;
		private System.Windows.Forms.RadioButton _radioLandscape;
		private System.Windows.Forms.Button _buttonOK;
		private RoundGroupBox _groupMargins;
		private RoundGroupBox _groupOrientation;
		/// <summary>
		/// Erforderliche Designervariable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public PrintList()
		{
			//
			// Erforderlich für die Windows Form-Designerunterstützung
			//
			InitializeComponent();

			System.Drawing.Printing.PrintDocument pd = new System.Drawing.Printing.PrintDocument();

			System.Drawing.Printing.PageSettings pageSettings;	
			pageSettings = pd.DefaultPageSettings;

			// The printers must be added before the default name is set below, or that name has no
			// entry to match.
			for ( int i = 0; i < PrinterSettings.InstalledPrinters.Count; ++i )
				_comboPrinter.Items.Add ( PrinterSettings.InstalledPrinters[i] );

			// Setting Text on this drop-down list selects the entry with that name, which raises
			// SelectedIndexChanged and so fills the paper list.
			_comboPrinter.Text = pd.PrinterSettings.PrinterName;
		}

		/// <summary>
		/// Die verwendeten Ressourcen bereinigen.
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

		#region Vom Windows Form-Designer generierter Code
		/// <summary>
		/// Erforderliche Methode für die Designerunterstützung.
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(PrintList));
			this._labelPrinter = new System.Windows.Forms.Label();
			this._buttonESC = new System.Windows.Forms.Button();
			this._comboPrinter = new System.Windows.Forms.ComboBox();
			this._comboPaper = new System.Windows.Forms.ComboBox();
			this._labelPaper = new System.Windows.Forms.Label();
			this._radioLandscape = new System.Windows.Forms.RadioButton();
			this._radioNormal = new System.Windows.Forms.RadioButton();
			this._labelRight = new System.Windows.Forms.Label();
			this._labelTop = new System.Windows.Forms.Label();
			this._labelBottom = new System.Windows.Forms.Label();
			this._labelLeft = new System.Windows.Forms.Label();
			this._textTop = new System.Windows.Forms.TextBox();
			this._textRight = new System.Windows.Forms.TextBox();
			this._textBottom = new System.Windows.Forms.TextBox();
			this._textLeft = new System.Windows.Forms.TextBox();
			this._buttonOK = new System.Windows.Forms.Button();
			this._groupMargins = new Zennelia.Controls.RoundGroupBox();
			this._groupOrientation = new Zennelia.Controls.RoundGroupBox();
			this._groupMargins.SuspendLayout();
			this._groupOrientation.SuspendLayout();
			this.SuspendLayout();
			// 
			// _labelPrinter
			// 
			this._labelPrinter.AccessibleDescription = resources.GetString("_labelPrinter.AccessibleDescription");
			this._labelPrinter.AccessibleName = resources.GetString("_labelPrinter.AccessibleName");
			this._labelPrinter.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelPrinter.Anchor")));
			this._labelPrinter.AutoSize = ((bool)(resources.GetObject("_labelPrinter.AutoSize")));
			this._labelPrinter.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelPrinter.Dock")));
			this._labelPrinter.Enabled = ((bool)(resources.GetObject("_labelPrinter.Enabled")));
			this._labelPrinter.Font = ((System.Drawing.Font)(resources.GetObject("_labelPrinter.Font")));
			this._labelPrinter.Image = ((System.Drawing.Image)(resources.GetObject("_labelPrinter.Image")));
			this._labelPrinter.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPrinter.ImageAlign")));
			this._labelPrinter.ImageIndex = ((int)(resources.GetObject("_labelPrinter.ImageIndex")));
			this._labelPrinter.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelPrinter.ImeMode")));
			this._labelPrinter.Location = ((System.Drawing.Point)(resources.GetObject("_labelPrinter.Location")));
			this._labelPrinter.Name = "_labelPrinter";
			this._labelPrinter.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelPrinter.RightToLeft")));
			this._labelPrinter.Size = ((System.Drawing.Size)(resources.GetObject("_labelPrinter.Size")));
			this._labelPrinter.TabIndex = ((int)(resources.GetObject("_labelPrinter.TabIndex")));
			this._labelPrinter.Text = resources.GetString("_labelPrinter.Text");
			this._labelPrinter.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPrinter.TextAlign")));
			this._labelPrinter.Visible = ((bool)(resources.GetObject("_labelPrinter.Visible")));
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
			// _comboPrinter
			// 
			this._comboPrinter.AccessibleDescription = resources.GetString("_comboPrinter.AccessibleDescription");
			this._comboPrinter.AccessibleName = resources.GetString("_comboPrinter.AccessibleName");
			this._comboPrinter.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_comboPrinter.Anchor")));
			this._comboPrinter.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_comboPrinter.BackgroundImage")));
			this._comboPrinter.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_comboPrinter.Dock")));
			this._comboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this._comboPrinter.Enabled = ((bool)(resources.GetObject("_comboPrinter.Enabled")));
			this._comboPrinter.Font = ((System.Drawing.Font)(resources.GetObject("_comboPrinter.Font")));
			this._comboPrinter.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_comboPrinter.ImeMode")));
			this._comboPrinter.IntegralHeight = ((bool)(resources.GetObject("_comboPrinter.IntegralHeight")));
			this._comboPrinter.ItemHeight = ((int)(resources.GetObject("_comboPrinter.ItemHeight")));
			this._comboPrinter.Location = ((System.Drawing.Point)(resources.GetObject("_comboPrinter.Location")));
			this._comboPrinter.MaxDropDownItems = ((int)(resources.GetObject("_comboPrinter.MaxDropDownItems")));
			this._comboPrinter.MaxLength = ((int)(resources.GetObject("_comboPrinter.MaxLength")));
			this._comboPrinter.Name = "_comboPrinter";
			this._comboPrinter.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_comboPrinter.RightToLeft")));
			this._comboPrinter.Size = ((System.Drawing.Size)(resources.GetObject("_comboPrinter.Size")));
			this._comboPrinter.TabIndex = ((int)(resources.GetObject("_comboPrinter.TabIndex")));
			this._comboPrinter.Text = resources.GetString("_comboPrinter.Text");
			this._comboPrinter.Visible = ((bool)(resources.GetObject("_comboPrinter.Visible")));
			this._comboPrinter.SelectedIndexChanged += new System.EventHandler(this._comboPrinter_SelectedIndexChanged);
			// 
			// _comboPaper
			// 
			this._comboPaper.AccessibleDescription = resources.GetString("_comboPaper.AccessibleDescription");
			this._comboPaper.AccessibleName = resources.GetString("_comboPaper.AccessibleName");
			this._comboPaper.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_comboPaper.Anchor")));
			this._comboPaper.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_comboPaper.BackgroundImage")));
			this._comboPaper.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_comboPaper.Dock")));
			this._comboPaper.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this._comboPaper.Enabled = ((bool)(resources.GetObject("_comboPaper.Enabled")));
			this._comboPaper.Font = ((System.Drawing.Font)(resources.GetObject("_comboPaper.Font")));
			this._comboPaper.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_comboPaper.ImeMode")));
			this._comboPaper.IntegralHeight = ((bool)(resources.GetObject("_comboPaper.IntegralHeight")));
			this._comboPaper.ItemHeight = ((int)(resources.GetObject("_comboPaper.ItemHeight")));
			this._comboPaper.Location = ((System.Drawing.Point)(resources.GetObject("_comboPaper.Location")));
			this._comboPaper.MaxDropDownItems = ((int)(resources.GetObject("_comboPaper.MaxDropDownItems")));
			this._comboPaper.MaxLength = ((int)(resources.GetObject("_comboPaper.MaxLength")));
			this._comboPaper.Name = "_comboPaper";
			this._comboPaper.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_comboPaper.RightToLeft")));
			this._comboPaper.Size = ((System.Drawing.Size)(resources.GetObject("_comboPaper.Size")));
			this._comboPaper.TabIndex = ((int)(resources.GetObject("_comboPaper.TabIndex")));
			this._comboPaper.Text = resources.GetString("_comboPaper.Text");
			this._comboPaper.Visible = ((bool)(resources.GetObject("_comboPaper.Visible")));
			// 
			// _labelPaper
			// 
			this._labelPaper.AccessibleDescription = resources.GetString("_labelPaper.AccessibleDescription");
			this._labelPaper.AccessibleName = resources.GetString("_labelPaper.AccessibleName");
			this._labelPaper.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelPaper.Anchor")));
			this._labelPaper.AutoSize = ((bool)(resources.GetObject("_labelPaper.AutoSize")));
			this._labelPaper.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelPaper.Dock")));
			this._labelPaper.Enabled = ((bool)(resources.GetObject("_labelPaper.Enabled")));
			this._labelPaper.Font = ((System.Drawing.Font)(resources.GetObject("_labelPaper.Font")));
			this._labelPaper.Image = ((System.Drawing.Image)(resources.GetObject("_labelPaper.Image")));
			this._labelPaper.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPaper.ImageAlign")));
			this._labelPaper.ImageIndex = ((int)(resources.GetObject("_labelPaper.ImageIndex")));
			this._labelPaper.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelPaper.ImeMode")));
			this._labelPaper.Location = ((System.Drawing.Point)(resources.GetObject("_labelPaper.Location")));
			this._labelPaper.Name = "_labelPaper";
			this._labelPaper.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelPaper.RightToLeft")));
			this._labelPaper.Size = ((System.Drawing.Size)(resources.GetObject("_labelPaper.Size")));
			this._labelPaper.TabIndex = ((int)(resources.GetObject("_labelPaper.TabIndex")));
			this._labelPaper.Text = resources.GetString("_labelPaper.Text");
			this._labelPaper.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPaper.TextAlign")));
			this._labelPaper.Visible = ((bool)(resources.GetObject("_labelPaper.Visible")));
			// 
			// _radioLandscape
			// 
			this._radioLandscape.AccessibleDescription = resources.GetString("_radioLandscape.AccessibleDescription");
			this._radioLandscape.AccessibleName = resources.GetString("_radioLandscape.AccessibleName");
			this._radioLandscape.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_radioLandscape.Anchor")));
			this._radioLandscape.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_radioLandscape.Appearance")));
			this._radioLandscape.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_radioLandscape.BackgroundImage")));
			this._radioLandscape.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioLandscape.CheckAlign")));
			this._radioLandscape.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_radioLandscape.Dock")));
			this._radioLandscape.Enabled = ((bool)(resources.GetObject("_radioLandscape.Enabled")));
			this._radioLandscape.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_radioLandscape.FlatStyle")));
			this._radioLandscape.Font = ((System.Drawing.Font)(resources.GetObject("_radioLandscape.Font")));
			this._radioLandscape.Image = ((System.Drawing.Image)(resources.GetObject("_radioLandscape.Image")));
			this._radioLandscape.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioLandscape.ImageAlign")));
			this._radioLandscape.ImageIndex = ((int)(resources.GetObject("_radioLandscape.ImageIndex")));
			this._radioLandscape.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_radioLandscape.ImeMode")));
			this._radioLandscape.Location = ((System.Drawing.Point)(resources.GetObject("_radioLandscape.Location")));
			this._radioLandscape.Name = "_radioLandscape";
			this._radioLandscape.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_radioLandscape.RightToLeft")));
			this._radioLandscape.Size = ((System.Drawing.Size)(resources.GetObject("_radioLandscape.Size")));
			this._radioLandscape.TabIndex = ((int)(resources.GetObject("_radioLandscape.TabIndex")));
			this._radioLandscape.Text = resources.GetString("_radioLandscape.Text");
			this._radioLandscape.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioLandscape.TextAlign")));
			this._radioLandscape.Visible = ((bool)(resources.GetObject("_radioLandscape.Visible")));
			// 
			// _radioNormal
			// 
			this._radioNormal.AccessibleDescription = resources.GetString("_radioNormal.AccessibleDescription");
			this._radioNormal.AccessibleName = resources.GetString("_radioNormal.AccessibleName");
			this._radioNormal.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_radioNormal.Anchor")));
			this._radioNormal.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_radioNormal.Appearance")));
			this._radioNormal.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_radioNormal.BackgroundImage")));
			this._radioNormal.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioNormal.CheckAlign")));
			this._radioNormal.Checked = true;
			this._radioNormal.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_radioNormal.Dock")));
			this._radioNormal.Enabled = ((bool)(resources.GetObject("_radioNormal.Enabled")));
			this._radioNormal.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_radioNormal.FlatStyle")));
			this._radioNormal.Font = ((System.Drawing.Font)(resources.GetObject("_radioNormal.Font")));
			this._radioNormal.Image = ((System.Drawing.Image)(resources.GetObject("_radioNormal.Image")));
			this._radioNormal.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioNormal.ImageAlign")));
			this._radioNormal.ImageIndex = ((int)(resources.GetObject("_radioNormal.ImageIndex")));
			this._radioNormal.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_radioNormal.ImeMode")));
			this._radioNormal.Location = ((System.Drawing.Point)(resources.GetObject("_radioNormal.Location")));
			this._radioNormal.Name = "_radioNormal";
			this._radioNormal.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_radioNormal.RightToLeft")));
			this._radioNormal.Size = ((System.Drawing.Size)(resources.GetObject("_radioNormal.Size")));
			this._radioNormal.TabIndex = ((int)(resources.GetObject("_radioNormal.TabIndex")));
			this._radioNormal.TabStop = true;
			this._radioNormal.Text = resources.GetString("_radioNormal.Text");
			this._radioNormal.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioNormal.TextAlign")));
			this._radioNormal.Visible = ((bool)(resources.GetObject("_radioNormal.Visible")));
			// 
			// _labelRight
			// 
			this._labelRight.AccessibleDescription = resources.GetString("_labelRight.AccessibleDescription");
			this._labelRight.AccessibleName = resources.GetString("_labelRight.AccessibleName");
			this._labelRight.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelRight.Anchor")));
			this._labelRight.AutoSize = ((bool)(resources.GetObject("_labelRight.AutoSize")));
			this._labelRight.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelRight.Dock")));
			this._labelRight.Enabled = ((bool)(resources.GetObject("_labelRight.Enabled")));
			this._labelRight.Font = ((System.Drawing.Font)(resources.GetObject("_labelRight.Font")));
			this._labelRight.Image = ((System.Drawing.Image)(resources.GetObject("_labelRight.Image")));
			this._labelRight.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelRight.ImageAlign")));
			this._labelRight.ImageIndex = ((int)(resources.GetObject("_labelRight.ImageIndex")));
			this._labelRight.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelRight.ImeMode")));
			this._labelRight.Location = ((System.Drawing.Point)(resources.GetObject("_labelRight.Location")));
			this._labelRight.Name = "_labelRight";
			this._labelRight.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelRight.RightToLeft")));
			this._labelRight.Size = ((System.Drawing.Size)(resources.GetObject("_labelRight.Size")));
			this._labelRight.TabIndex = ((int)(resources.GetObject("_labelRight.TabIndex")));
			this._labelRight.Text = resources.GetString("_labelRight.Text");
			this._labelRight.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelRight.TextAlign")));
			this._labelRight.Visible = ((bool)(resources.GetObject("_labelRight.Visible")));
			// 
			// _labelTop
			// 
			this._labelTop.AccessibleDescription = resources.GetString("_labelTop.AccessibleDescription");
			this._labelTop.AccessibleName = resources.GetString("_labelTop.AccessibleName");
			this._labelTop.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelTop.Anchor")));
			this._labelTop.AutoSize = ((bool)(resources.GetObject("_labelTop.AutoSize")));
			this._labelTop.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelTop.Dock")));
			this._labelTop.Enabled = ((bool)(resources.GetObject("_labelTop.Enabled")));
			this._labelTop.Font = ((System.Drawing.Font)(resources.GetObject("_labelTop.Font")));
			this._labelTop.Image = ((System.Drawing.Image)(resources.GetObject("_labelTop.Image")));
			this._labelTop.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelTop.ImageAlign")));
			this._labelTop.ImageIndex = ((int)(resources.GetObject("_labelTop.ImageIndex")));
			this._labelTop.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelTop.ImeMode")));
			this._labelTop.Location = ((System.Drawing.Point)(resources.GetObject("_labelTop.Location")));
			this._labelTop.Name = "_labelTop";
			this._labelTop.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelTop.RightToLeft")));
			this._labelTop.Size = ((System.Drawing.Size)(resources.GetObject("_labelTop.Size")));
			this._labelTop.TabIndex = ((int)(resources.GetObject("_labelTop.TabIndex")));
			this._labelTop.Text = resources.GetString("_labelTop.Text");
			this._labelTop.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelTop.TextAlign")));
			this._labelTop.Visible = ((bool)(resources.GetObject("_labelTop.Visible")));
			// 
			// _labelBottom
			// 
			this._labelBottom.AccessibleDescription = resources.GetString("_labelBottom.AccessibleDescription");
			this._labelBottom.AccessibleName = resources.GetString("_labelBottom.AccessibleName");
			this._labelBottom.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelBottom.Anchor")));
			this._labelBottom.AutoSize = ((bool)(resources.GetObject("_labelBottom.AutoSize")));
			this._labelBottom.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelBottom.Dock")));
			this._labelBottom.Enabled = ((bool)(resources.GetObject("_labelBottom.Enabled")));
			this._labelBottom.Font = ((System.Drawing.Font)(resources.GetObject("_labelBottom.Font")));
			this._labelBottom.Image = ((System.Drawing.Image)(resources.GetObject("_labelBottom.Image")));
			this._labelBottom.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelBottom.ImageAlign")));
			this._labelBottom.ImageIndex = ((int)(resources.GetObject("_labelBottom.ImageIndex")));
			this._labelBottom.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelBottom.ImeMode")));
			this._labelBottom.Location = ((System.Drawing.Point)(resources.GetObject("_labelBottom.Location")));
			this._labelBottom.Name = "_labelBottom";
			this._labelBottom.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelBottom.RightToLeft")));
			this._labelBottom.Size = ((System.Drawing.Size)(resources.GetObject("_labelBottom.Size")));
			this._labelBottom.TabIndex = ((int)(resources.GetObject("_labelBottom.TabIndex")));
			this._labelBottom.Text = resources.GetString("_labelBottom.Text");
			this._labelBottom.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelBottom.TextAlign")));
			this._labelBottom.Visible = ((bool)(resources.GetObject("_labelBottom.Visible")));
			// 
			// _labelLeft
			// 
			this._labelLeft.AccessibleDescription = resources.GetString("_labelLeft.AccessibleDescription");
			this._labelLeft.AccessibleName = resources.GetString("_labelLeft.AccessibleName");
			this._labelLeft.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelLeft.Anchor")));
			this._labelLeft.AutoSize = ((bool)(resources.GetObject("_labelLeft.AutoSize")));
			this._labelLeft.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelLeft.Dock")));
			this._labelLeft.Enabled = ((bool)(resources.GetObject("_labelLeft.Enabled")));
			this._labelLeft.Font = ((System.Drawing.Font)(resources.GetObject("_labelLeft.Font")));
			this._labelLeft.Image = ((System.Drawing.Image)(resources.GetObject("_labelLeft.Image")));
			this._labelLeft.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelLeft.ImageAlign")));
			this._labelLeft.ImageIndex = ((int)(resources.GetObject("_labelLeft.ImageIndex")));
			this._labelLeft.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelLeft.ImeMode")));
			this._labelLeft.Location = ((System.Drawing.Point)(resources.GetObject("_labelLeft.Location")));
			this._labelLeft.Name = "_labelLeft";
			this._labelLeft.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelLeft.RightToLeft")));
			this._labelLeft.Size = ((System.Drawing.Size)(resources.GetObject("_labelLeft.Size")));
			this._labelLeft.TabIndex = ((int)(resources.GetObject("_labelLeft.TabIndex")));
			this._labelLeft.Text = resources.GetString("_labelLeft.Text");
			this._labelLeft.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelLeft.TextAlign")));
			this._labelLeft.Visible = ((bool)(resources.GetObject("_labelLeft.Visible")));
			// 
			// _textTop
			// 
			this._textTop.AccessibleDescription = resources.GetString("_textTop.AccessibleDescription");
			this._textTop.AccessibleName = resources.GetString("_textTop.AccessibleName");
			this._textTop.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textTop.Anchor")));
			this._textTop.AutoSize = ((bool)(resources.GetObject("_textTop.AutoSize")));
			this._textTop.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textTop.BackgroundImage")));
			this._textTop.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textTop.Dock")));
			this._textTop.Enabled = ((bool)(resources.GetObject("_textTop.Enabled")));
			this._textTop.Font = ((System.Drawing.Font)(resources.GetObject("_textTop.Font")));
			this._textTop.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textTop.ImeMode")));
			this._textTop.Location = ((System.Drawing.Point)(resources.GetObject("_textTop.Location")));
			this._textTop.MaxLength = ((int)(resources.GetObject("_textTop.MaxLength")));
			this._textTop.Multiline = ((bool)(resources.GetObject("_textTop.Multiline")));
			this._textTop.Name = "_textTop";
			this._textTop.PasswordChar = ((char)(resources.GetObject("_textTop.PasswordChar")));
			this._textTop.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textTop.RightToLeft")));
			this._textTop.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textTop.ScrollBars")));
			this._textTop.Size = ((System.Drawing.Size)(resources.GetObject("_textTop.Size")));
			this._textTop.TabIndex = ((int)(resources.GetObject("_textTop.TabIndex")));
			this._textTop.Text = resources.GetString("_textTop.Text");
			this._textTop.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textTop.TextAlign")));
			this._textTop.Visible = ((bool)(resources.GetObject("_textTop.Visible")));
			this._textTop.WordWrap = ((bool)(resources.GetObject("_textTop.WordWrap")));
			// 
			// _textRight
			// 
			this._textRight.AccessibleDescription = resources.GetString("_textRight.AccessibleDescription");
			this._textRight.AccessibleName = resources.GetString("_textRight.AccessibleName");
			this._textRight.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textRight.Anchor")));
			this._textRight.AutoSize = ((bool)(resources.GetObject("_textRight.AutoSize")));
			this._textRight.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textRight.BackgroundImage")));
			this._textRight.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textRight.Dock")));
			this._textRight.Enabled = ((bool)(resources.GetObject("_textRight.Enabled")));
			this._textRight.Font = ((System.Drawing.Font)(resources.GetObject("_textRight.Font")));
			this._textRight.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textRight.ImeMode")));
			this._textRight.Location = ((System.Drawing.Point)(resources.GetObject("_textRight.Location")));
			this._textRight.MaxLength = ((int)(resources.GetObject("_textRight.MaxLength")));
			this._textRight.Multiline = ((bool)(resources.GetObject("_textRight.Multiline")));
			this._textRight.Name = "_textRight";
			this._textRight.PasswordChar = ((char)(resources.GetObject("_textRight.PasswordChar")));
			this._textRight.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textRight.RightToLeft")));
			this._textRight.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textRight.ScrollBars")));
			this._textRight.Size = ((System.Drawing.Size)(resources.GetObject("_textRight.Size")));
			this._textRight.TabIndex = ((int)(resources.GetObject("_textRight.TabIndex")));
			this._textRight.Text = resources.GetString("_textRight.Text");
			this._textRight.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textRight.TextAlign")));
			this._textRight.Visible = ((bool)(resources.GetObject("_textRight.Visible")));
			this._textRight.WordWrap = ((bool)(resources.GetObject("_textRight.WordWrap")));
			// 
			// _textBottom
			// 
			this._textBottom.AccessibleDescription = resources.GetString("_textBottom.AccessibleDescription");
			this._textBottom.AccessibleName = resources.GetString("_textBottom.AccessibleName");
			this._textBottom.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textBottom.Anchor")));
			this._textBottom.AutoSize = ((bool)(resources.GetObject("_textBottom.AutoSize")));
			this._textBottom.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textBottom.BackgroundImage")));
			this._textBottom.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textBottom.Dock")));
			this._textBottom.Enabled = ((bool)(resources.GetObject("_textBottom.Enabled")));
			this._textBottom.Font = ((System.Drawing.Font)(resources.GetObject("_textBottom.Font")));
			this._textBottom.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textBottom.ImeMode")));
			this._textBottom.Location = ((System.Drawing.Point)(resources.GetObject("_textBottom.Location")));
			this._textBottom.MaxLength = ((int)(resources.GetObject("_textBottom.MaxLength")));
			this._textBottom.Multiline = ((bool)(resources.GetObject("_textBottom.Multiline")));
			this._textBottom.Name = "_textBottom";
			this._textBottom.PasswordChar = ((char)(resources.GetObject("_textBottom.PasswordChar")));
			this._textBottom.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textBottom.RightToLeft")));
			this._textBottom.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textBottom.ScrollBars")));
			this._textBottom.Size = ((System.Drawing.Size)(resources.GetObject("_textBottom.Size")));
			this._textBottom.TabIndex = ((int)(resources.GetObject("_textBottom.TabIndex")));
			this._textBottom.Text = resources.GetString("_textBottom.Text");
			this._textBottom.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textBottom.TextAlign")));
			this._textBottom.Visible = ((bool)(resources.GetObject("_textBottom.Visible")));
			this._textBottom.WordWrap = ((bool)(resources.GetObject("_textBottom.WordWrap")));
			// 
			// _textLeft
			// 
			this._textLeft.AccessibleDescription = resources.GetString("_textLeft.AccessibleDescription");
			this._textLeft.AccessibleName = resources.GetString("_textLeft.AccessibleName");
			this._textLeft.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textLeft.Anchor")));
			this._textLeft.AutoSize = ((bool)(resources.GetObject("_textLeft.AutoSize")));
			this._textLeft.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textLeft.BackgroundImage")));
			this._textLeft.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textLeft.Dock")));
			this._textLeft.Enabled = ((bool)(resources.GetObject("_textLeft.Enabled")));
			this._textLeft.Font = ((System.Drawing.Font)(resources.GetObject("_textLeft.Font")));
			this._textLeft.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textLeft.ImeMode")));
			this._textLeft.Location = ((System.Drawing.Point)(resources.GetObject("_textLeft.Location")));
			this._textLeft.MaxLength = ((int)(resources.GetObject("_textLeft.MaxLength")));
			this._textLeft.Multiline = ((bool)(resources.GetObject("_textLeft.Multiline")));
			this._textLeft.Name = "_textLeft";
			this._textLeft.PasswordChar = ((char)(resources.GetObject("_textLeft.PasswordChar")));
			this._textLeft.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textLeft.RightToLeft")));
			this._textLeft.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textLeft.ScrollBars")));
			this._textLeft.Size = ((System.Drawing.Size)(resources.GetObject("_textLeft.Size")));
			this._textLeft.TabIndex = ((int)(resources.GetObject("_textLeft.TabIndex")));
			this._textLeft.Text = resources.GetString("_textLeft.Text");
			this._textLeft.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textLeft.TextAlign")));
			this._textLeft.Visible = ((bool)(resources.GetObject("_textLeft.Visible")));
			this._textLeft.WordWrap = ((bool)(resources.GetObject("_textLeft.WordWrap")));
			// 
			// _buttonOK
			// 
			this._buttonOK.AccessibleDescription = resources.GetString("_buttonOK.AccessibleDescription");
			this._buttonOK.AccessibleName = resources.GetString("_buttonOK.AccessibleName");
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
			// _groupMargins
			// 
			this._groupMargins.AccessibleDescription = resources.GetString("_groupMargins.AccessibleDescription");
			this._groupMargins.AccessibleName = resources.GetString("_groupMargins.AccessibleName");
			this._groupMargins.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupMargins.Anchor")));
			this._groupMargins.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupMargins.BackgroundImage")));
			this._groupMargins.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._groupMargins.Controls.Add(this._textLeft);
			this._groupMargins.Controls.Add(this._textBottom);
			this._groupMargins.Controls.Add(this._textRight);
			this._groupMargins.Controls.Add(this._textTop);
			this._groupMargins.Controls.Add(this._labelLeft);
			this._groupMargins.Controls.Add(this._labelBottom);
			this._groupMargins.Controls.Add(this._labelTop);
			this._groupMargins.Controls.Add(this._labelRight);
			this._groupMargins.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_groupMargins.Dock")));
			this._groupMargins.Enabled = ((bool)(resources.GetObject("_groupMargins.Enabled")));
			this._groupMargins.Font = ((System.Drawing.Font)(resources.GetObject("_groupMargins.Font")));
			this._groupMargins.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_groupMargins.ImeMode")));
			this._groupMargins.Location = ((System.Drawing.Point)(resources.GetObject("_groupMargins.Location")));
			this._groupMargins.Name = "_groupMargins";
			this._groupMargins.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_groupMargins.RightToLeft")));
			this._groupMargins.Size = ((System.Drawing.Size)(resources.GetObject("_groupMargins.Size")));
			this._groupMargins.TabIndex = ((int)(resources.GetObject("_groupMargins.TabIndex")));
			this._groupMargins.TabStop = false;
			this._groupMargins.Text = resources.GetString("_groupMargins.Text");
			this._groupMargins.Visible = ((bool)(resources.GetObject("_groupMargins.Visible")));
			// 
			// _groupOrientation
			// 
			this._groupOrientation.AccessibleDescription = resources.GetString("_groupOrientation.AccessibleDescription");
			this._groupOrientation.AccessibleName = resources.GetString("_groupOrientation.AccessibleName");
			this._groupOrientation.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupOrientation.Anchor")));
			this._groupOrientation.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupOrientation.BackgroundImage")));
			this._groupOrientation.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._groupOrientation.Controls.Add(this._radioNormal);
			this._groupOrientation.Controls.Add(this._radioLandscape);
			this._groupOrientation.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_groupOrientation.Dock")));
			this._groupOrientation.Enabled = ((bool)(resources.GetObject("_groupOrientation.Enabled")));
			this._groupOrientation.Font = ((System.Drawing.Font)(resources.GetObject("_groupOrientation.Font")));
			this._groupOrientation.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_groupOrientation.ImeMode")));
			this._groupOrientation.Location = ((System.Drawing.Point)(resources.GetObject("_groupOrientation.Location")));
			this._groupOrientation.Name = "_groupOrientation";
			this._groupOrientation.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_groupOrientation.RightToLeft")));
			this._groupOrientation.Size = ((System.Drawing.Size)(resources.GetObject("_groupOrientation.Size")));
			this._groupOrientation.TabIndex = ((int)(resources.GetObject("_groupOrientation.TabIndex")));
			this._groupOrientation.TabStop = false;
			this._groupOrientation.Text = resources.GetString("_groupOrientation.Text");
			this._groupOrientation.Visible = ((bool)(resources.GetObject("_groupOrientation.Visible")));
			// 
			// PrintList
			// 
			this.AcceptButton = this._buttonOK;
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.CancelButton = this._buttonESC;
			this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
			this.Controls.Add(this._groupOrientation);
			this.Controls.Add(this._groupMargins);
			this.Controls.Add(this._buttonOK);
			this.Controls.Add(this._comboPaper);
			this.Controls.Add(this._labelPaper);
			this.Controls.Add(this._comboPrinter);
			this.Controls.Add(this._buttonESC);
			this.Controls.Add(this._labelPrinter);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
			this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
			this.Name = "PrintList";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this._groupMargins.ResumeLayout(false);
			this._groupOrientation.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		private void _comboPrinter_SelectedIndexChanged(object sender, EventArgs e)
		{
			// Clearing first keeps the previous printer's paper sizes from piling up with the new
			// ones.
			_comboPaper.Items.Clear ();

			PrinterSettings ps = new PrinterSettings ();
			// A new PrinterSettings targets the default printer; naming the chosen one makes
			// PaperSizes and DefaultPageSettings describe that printer instead.
			ps.PrinterName = _comboPrinter.Text;

			for ( int i = 0; i < ps.PaperSizes.Count; ++i )
				_comboPaper.Items.Add ( ps.PaperSizes[i].PaperName );

			_comboPaper.Text = ps.DefaultPageSettings.PaperSize.PaperName;
		}

		#region Properties

		public string PrinterName
		{
			get
			{
				return _comboPrinter.Text;
			}
			set
			{
				_comboPrinter.Text = value;
			}
		}

		public bool Landscape
		{
			get
			{
				return _radioLandscape.Checked;
			}
			set
			{
				_radioLandscape.Checked = value;
			}
		}

		public Margins Margins
		{
			get
			{
				// The Margins constructor takes left, right, top, bottom in that order, not the
				// order of the text boxes.
				Margins m = new Margins ( ParseMargin ( _textLeft.Text ), ParseMargin ( _textRight.Text ), ParseMargin ( _textTop.Text ), ParseMargin ( _textBottom.Text ) );
				return m;
			}
			set
			{
				// Plain integer text is what ParseMargin reads back, so set and get round-trip.
				_textLeft.Text = value.Left.ToString ();
				_textRight.Text = value.Right.ToString ();
				_textTop.Text = value.Top.ToString ();
				_textBottom.Text = value.Bottom.ToString ();
			}
		}

		/// <summary>
		/// Returns "12" as 12, and returns empty or non-numeric text such as "abc" as 0. Digits too
		/// large for an int raise OverflowException, which is not caught here.
		/// </summary>
		private static int ParseMargin ( string text )
		{
			try
			{
				return int.Parse ( text );
			}
			catch ( FormatException )
			{
				return 0;
			}
		}
		#endregion
	}
}
