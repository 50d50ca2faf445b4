/*
 * A settings panel that edits a PageSettings object: paper source, paper format, custom width and
 * height in millimetres, orientation, color and duplex. On Load, SetPageSettings fills the combos
 * and checkboxes from the stored PageSettings and its printer. Reading the PageSettings property
 * runs GetPageSettings, which clones the stored object and writes the control values into the
 * clone. The printer button picks a printer through a PrintDialog; when the name changes, it calls
 * GetPageSettings then SetPageSettings to rebuild the lists for the new printer. Format, source
 * and printer changes set Modified.
 */
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.ComponentModel;
using System.Windows.Forms;

using Zennelia.Printing;
using Zennelia.Controls;

namespace AlvaNo.Document.Dialog.Layout
{
    public class PanelPaper : Zennelia.Controls.ButtonListPanel
    {

        #region Designer

        private System.Windows.Forms.Label _labelSource;
        private System.Windows.Forms.ComboBox _comboSource;
		private System.Windows.Forms.CheckBox _checkFooter;
		private System.Windows.Forms.CheckBox _checkDupplex;

		private System.Windows.Forms.Label _labelHeight;
		/// <summary>
		/// Custom paper height in millimetres. SetPaperSize fills it from hundredths of an inch,
		/// and GetPageSettings reads it back only when the chosen size is custom.
		/// </summary>
		private System.Windows.Forms.NumericUpDown _upDownHeight;
		private System.Windows.Forms.Label _labelWidth;
		private System.Windows.Forms.NumericUpDown _upDownWidth;

		private System.Windows.Forms.PictureBox _pictureLandscape;
		private System.Windows.Forms.RadioButton _radioLandscapeYes;
		private System.Windows.Forms.RadioButton _radioLandscapeNo;

		private System.Windows.Forms.Label _labelFormat;
		private System.Windows.Forms.ComboBox _comboFormat;

		private System.Windows.Forms.Button _buttonPrinter;
        private System.Windows.Forms.PrintDialog _printDialog;

        private RoundGroupBox _groupPrint;
        private RoundGroupBox _groupLandscape;
        private RoundGroupBox _groupPaper;
        private System.Windows.Forms.CheckBox _checkColor;
        /// <summary>
        /// Erforderliche Designervariable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

		/// <inheritdoc/>
        protected override void Dispose( bool disposing )
        {
            if( disposing && components != null )
                components.Dispose();
            base.Dispose( disposing );
        }

		#region Vom Komponenten-Designer generierter Code
        /// <summary>
        /// Erforderliche Methode für die Designerunterstützung. 
        /// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
        /// </summary>
        private void InitializeComponent()
        {
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(PanelPaper));
            this._labelSource = new System.Windows.Forms.Label();
            this._comboSource = new System.Windows.Forms.ComboBox();
            this._labelFormat = new System.Windows.Forms.Label();
            this._checkFooter = new System.Windows.Forms.CheckBox();
            this._checkDupplex = new System.Windows.Forms.CheckBox();
            this._labelHeight = new System.Windows.Forms.Label();
            this._upDownHeight = new System.Windows.Forms.NumericUpDown();
            this._labelWidth = new System.Windows.Forms.Label();
            this._upDownWidth = new System.Windows.Forms.NumericUpDown();
            this._comboFormat = new System.Windows.Forms.ComboBox();
            this._pictureLandscape = new System.Windows.Forms.PictureBox();
            this._radioLandscapeYes = new System.Windows.Forms.RadioButton();
            this._radioLandscapeNo = new System.Windows.Forms.RadioButton();
            this._buttonPrinter = new System.Windows.Forms.Button();
            this._printDialog = new System.Windows.Forms.PrintDialog();
            this._groupPrint = new Zennelia.Controls.RoundGroupBox();
            this._groupLandscape = new Zennelia.Controls.RoundGroupBox();
            this._groupPaper = new Zennelia.Controls.RoundGroupBox();
            this._checkColor = new System.Windows.Forms.CheckBox();
            ((System.ComponentModel.ISupportInitialize)(this._upDownHeight)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this._upDownWidth)).BeginInit();
            this._groupPrint.SuspendLayout();
            this._groupLandscape.SuspendLayout();
            this._groupPaper.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // _labelSource
            // 
            this._labelSource.AccessibleDescription = resources.GetString("_labelSource.AccessibleDescription");
            this._labelSource.AccessibleName = resources.GetString("_labelSource.AccessibleName");
            this._labelSource.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelSource.Anchor")));
            this._labelSource.AutoSize = ((bool)(resources.GetObject("_labelSource.AutoSize")));
            this._labelSource.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelSource.Dock")));
            this._labelSource.Enabled = ((bool)(resources.GetObject("_labelSource.Enabled")));
            this._labelSource.Font = ((System.Drawing.Font)(resources.GetObject("_labelSource.Font")));
            this._labelSource.Image = ((System.Drawing.Image)(resources.GetObject("_labelSource.Image")));
            this._labelSource.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelSource.ImageAlign")));
            this._labelSource.ImageIndex = ((int)(resources.GetObject("_labelSource.ImageIndex")));
            this._labelSource.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelSource.ImeMode")));
            this._labelSource.Location = ((System.Drawing.Point)(resources.GetObject("_labelSource.Location")));
            this._labelSource.Name = "_labelSource";
            this._labelSource.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelSource.RightToLeft")));
            this._labelSource.Size = ((System.Drawing.Size)(resources.GetObject("_labelSource.Size")));
            this._labelSource.TabIndex = ((int)(resources.GetObject("_labelSource.TabIndex")));
            this._labelSource.Text = resources.GetString("_labelSource.Text");
            this._labelSource.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelSource.TextAlign")));
            this._labelSource.Visible = ((bool)(resources.GetObject("_labelSource.Visible")));
            // 
            // _comboSource
            // 
            this._comboSource.AccessibleDescription = resources.GetString("_comboSource.AccessibleDescription");
            this._comboSource.AccessibleName = resources.GetString("_comboSource.AccessibleName");
            this._comboSource.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_comboSource.Anchor")));
            this._comboSource.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_comboSource.BackgroundImage")));
            this._comboSource.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_comboSource.Dock")));
            this._comboSource.Enabled = ((bool)(resources.GetObject("_comboSource.Enabled")));
            this._comboSource.Font = ((System.Drawing.Font)(resources.GetObject("_comboSource.Font")));
            this._comboSource.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_comboSource.ImeMode")));
            this._comboSource.IntegralHeight = ((bool)(resources.GetObject("_comboSource.IntegralHeight")));
            this._comboSource.ItemHeight = ((int)(resources.GetObject("_comboSource.ItemHeight")));
            this._comboSource.Location = ((System.Drawing.Point)(resources.GetObject("_comboSource.Location")));
            this._comboSource.MaxDropDownItems = ((int)(resources.GetObject("_comboSource.MaxDropDownItems")));
            this._comboSource.MaxLength = ((int)(resources.GetObject("_comboSource.MaxLength")));
            this._comboSource.Name = "_comboSource";
            this._comboSource.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_comboSource.RightToLeft")));
            this._comboSource.Size = ((System.Drawing.Size)(resources.GetObject("_comboSource.Size")));
            this._comboSource.TabIndex = ((int)(resources.GetObject("_comboSource.TabIndex")));
            this._comboSource.Text = resources.GetString("_comboSource.Text");
            this._comboSource.Visible = ((bool)(resources.GetObject("_comboSource.Visible")));
            this._comboSource.SelectedIndexChanged += new System.EventHandler(this._comboSource_SelectedIndexChanged);
            // 
            // _labelFormat
            // 
            this._labelFormat.AccessibleDescription = resources.GetString("_labelFormat.AccessibleDescription");
            this._labelFormat.AccessibleName = resources.GetString("_labelFormat.AccessibleName");
            this._labelFormat.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelFormat.Anchor")));
            this._labelFormat.AutoSize = ((bool)(resources.GetObject("_labelFormat.AutoSize")));
            this._labelFormat.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelFormat.Dock")));
            this._labelFormat.Enabled = ((bool)(resources.GetObject("_labelFormat.Enabled")));
            this._labelFormat.Font = ((System.Drawing.Font)(resources.GetObject("_labelFormat.Font")));
            this._labelFormat.Image = ((System.Drawing.Image)(resources.GetObject("_labelFormat.Image")));
            this._labelFormat.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelFormat.ImageAlign")));
            this._labelFormat.ImageIndex = ((int)(resources.GetObject("_labelFormat.ImageIndex")));
            this._labelFormat.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelFormat.ImeMode")));
            this._labelFormat.Location = ((System.Drawing.Point)(resources.GetObject("_labelFormat.Location")));
            this._labelFormat.Name = "_labelFormat";
            this._labelFormat.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelFormat.RightToLeft")));
            this._labelFormat.Size = ((System.Drawing.Size)(resources.GetObject("_labelFormat.Size")));
            this._labelFormat.TabIndex = ((int)(resources.GetObject("_labelFormat.TabIndex")));
            this._labelFormat.Text = resources.GetString("_labelFormat.Text");
            this._labelFormat.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelFormat.TextAlign")));
            this._labelFormat.Visible = ((bool)(resources.GetObject("_labelFormat.Visible")));
            // 
            // _checkFooter
            // 
            this._checkFooter.AccessibleDescription = resources.GetString("_checkFooter.AccessibleDescription");
            this._checkFooter.AccessibleName = resources.GetString("_checkFooter.AccessibleName");
            this._checkFooter.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkFooter.Anchor")));
            this._checkFooter.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkFooter.Appearance")));
            this._checkFooter.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkFooter.BackgroundImage")));
            this._checkFooter.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFooter.CheckAlign")));
            this._checkFooter.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkFooter.Dock")));
            this._checkFooter.Enabled = ((bool)(resources.GetObject("_checkFooter.Enabled")));
            this._checkFooter.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkFooter.FlatStyle")));
            this._checkFooter.Font = ((System.Drawing.Font)(resources.GetObject("_checkFooter.Font")));
            this._checkFooter.Image = ((System.Drawing.Image)(resources.GetObject("_checkFooter.Image")));
            this._checkFooter.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFooter.ImageAlign")));
            this._checkFooter.ImageIndex = ((int)(resources.GetObject("_checkFooter.ImageIndex")));
            this._checkFooter.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkFooter.ImeMode")));
            this._checkFooter.Location = ((System.Drawing.Point)(resources.GetObject("_checkFooter.Location")));
            this._checkFooter.Name = "_checkFooter";
            this._checkFooter.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkFooter.RightToLeft")));
            this._checkFooter.Size = ((System.Drawing.Size)(resources.GetObject("_checkFooter.Size")));
            this._checkFooter.TabIndex = ((int)(resources.GetObject("_checkFooter.TabIndex")));
            this._checkFooter.Text = resources.GetString("_checkFooter.Text");
            this._checkFooter.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFooter.TextAlign")));
            this._checkFooter.Visible = ((bool)(resources.GetObject("_checkFooter.Visible")));
            // 
            // _checkDupplex
            // 
            this._checkDupplex.AccessibleDescription = resources.GetString("_checkDupplex.AccessibleDescription");
            this._checkDupplex.AccessibleName = resources.GetString("_checkDupplex.AccessibleName");
            this._checkDupplex.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkDupplex.Anchor")));
            this._checkDupplex.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkDupplex.Appearance")));
            this._checkDupplex.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkDupplex.BackgroundImage")));
            this._checkDupplex.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkDupplex.CheckAlign")));
            this._checkDupplex.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkDupplex.Dock")));
            this._checkDupplex.Enabled = ((bool)(resources.GetObject("_checkDupplex.Enabled")));
            this._checkDupplex.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkDupplex.FlatStyle")));
            this._checkDupplex.Font = ((System.Drawing.Font)(resources.GetObject("_checkDupplex.Font")));
            this._checkDupplex.Image = ((System.Drawing.Image)(resources.GetObject("_checkDupplex.Image")));
            this._checkDupplex.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkDupplex.ImageAlign")));
            this._checkDupplex.ImageIndex = ((int)(resources.GetObject("_checkDupplex.ImageIndex")));
            this._checkDupplex.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkDupplex.ImeMode")));
            this._checkDupplex.Location = ((System.Drawing.Point)(resources.GetObject("_checkDupplex.Location")));
            this._checkDupplex.Name = "_checkDupplex";
            this._checkDupplex.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkDupplex.RightToLeft")));
            this._checkDupplex.Size = ((System.Drawing.Size)(resources.GetObject("_checkDupplex.Size")));
            this._checkDupplex.TabIndex = ((int)(resources.GetObject("_checkDupplex.TabIndex")));
            this._checkDupplex.Text = resources.GetString("_checkDupplex.Text");
            this._checkDupplex.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkDupplex.TextAlign")));
            this._checkDupplex.Visible = ((bool)(resources.GetObject("_checkDupplex.Visible")));
            // 
            // _labelHeight
            // 
            this._labelHeight.AccessibleDescription = resources.GetString("_labelHeight.AccessibleDescription");
            this._labelHeight.AccessibleName = resources.GetString("_labelHeight.AccessibleName");
            this._labelHeight.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelHeight.Anchor")));
            this._labelHeight.AutoSize = ((bool)(resources.GetObject("_labelHeight.AutoSize")));
            this._labelHeight.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelHeight.Dock")));
            this._labelHeight.Enabled = ((bool)(resources.GetObject("_labelHeight.Enabled")));
            this._labelHeight.Font = ((System.Drawing.Font)(resources.GetObject("_labelHeight.Font")));
            this._labelHeight.Image = ((System.Drawing.Image)(resources.GetObject("_labelHeight.Image")));
            this._labelHeight.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelHeight.ImageAlign")));
            this._labelHeight.ImageIndex = ((int)(resources.GetObject("_labelHeight.ImageIndex")));
            this._labelHeight.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelHeight.ImeMode")));
            this._labelHeight.Location = ((System.Drawing.Point)(resources.GetObject("_labelHeight.Location")));
            this._labelHeight.Name = "_labelHeight";
            this._labelHeight.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelHeight.RightToLeft")));
            this._labelHeight.Size = ((System.Drawing.Size)(resources.GetObject("_labelHeight.Size")));
            this._labelHeight.TabIndex = ((int)(resources.GetObject("_labelHeight.TabIndex")));
            this._labelHeight.Text = resources.GetString("_labelHeight.Text");
            this._labelHeight.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelHeight.TextAlign")));
            this._labelHeight.Visible = ((bool)(resources.GetObject("_labelHeight.Visible")));
            // 
            // _upDownHeight
            // 
            this._upDownHeight.AccessibleDescription = resources.GetString("_upDownHeight.AccessibleDescription");
            this._upDownHeight.AccessibleName = resources.GetString("_upDownHeight.AccessibleName");
            this._upDownHeight.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_upDownHeight.Anchor")));
            this._upDownHeight.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_upDownHeight.Dock")));
            this._upDownHeight.Enabled = ((bool)(resources.GetObject("_upDownHeight.Enabled")));
            this._upDownHeight.Font = ((System.Drawing.Font)(resources.GetObject("_upDownHeight.Font")));
            this._upDownHeight.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_upDownHeight.ImeMode")));
            this._upDownHeight.Location = ((System.Drawing.Point)(resources.GetObject("_upDownHeight.Location")));
            this._upDownHeight.Maximum = new decimal(new int[] {
                                                                   32000,
                                                                   0,
                                                                   0,
                                                                   0});
            this._upDownHeight.Name = "_upDownHeight";
            this._upDownHeight.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_upDownHeight.RightToLeft")));
            this._upDownHeight.Size = ((System.Drawing.Size)(resources.GetObject("_upDownHeight.Size")));
            this._upDownHeight.TabIndex = ((int)(resources.GetObject("_upDownHeight.TabIndex")));
            this._upDownHeight.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_upDownHeight.TextAlign")));
            this._upDownHeight.ThousandsSeparator = ((bool)(resources.GetObject("_upDownHeight.ThousandsSeparator")));
            this._upDownHeight.UpDownAlign = ((System.Windows.Forms.LeftRightAlignment)(resources.GetObject("_upDownHeight.UpDownAlign")));
            this._upDownHeight.Value = new decimal(new int[] {
                                                                 29,
                                                                 0,
                                                                 0,
                                                                 0});
            this._upDownHeight.Visible = ((bool)(resources.GetObject("_upDownHeight.Visible")));
            // 
            // _labelWidth
            // 
            this._labelWidth.AccessibleDescription = resources.GetString("_labelWidth.AccessibleDescription");
            this._labelWidth.AccessibleName = resources.GetString("_labelWidth.AccessibleName");
            this._labelWidth.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelWidth.Anchor")));
            this._labelWidth.AutoSize = ((bool)(resources.GetObject("_labelWidth.AutoSize")));
            this._labelWidth.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelWidth.Dock")));
            this._labelWidth.Enabled = ((bool)(resources.GetObject("_labelWidth.Enabled")));
            this._labelWidth.Font = ((System.Drawing.Font)(resources.GetObject("_labelWidth.Font")));
            this._labelWidth.Image = ((System.Drawing.Image)(resources.GetObject("_labelWidth.Image")));
            this._labelWidth.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelWidth.ImageAlign")));
            this._labelWidth.ImageIndex = ((int)(resources.GetObject("_labelWidth.ImageIndex")));
            this._labelWidth.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelWidth.ImeMode")));
            this._labelWidth.Location = ((System.Drawing.Point)(resources.GetObject("_labelWidth.Location")));
            this._labelWidth.Name = "_labelWidth";
            this._labelWidth.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelWidth.RightToLeft")));
            this._labelWidth.Size = ((System.Drawing.Size)(resources.GetObject("_labelWidth.Size")));
            this._labelWidth.TabIndex = ((int)(resources.GetObject("_labelWidth.TabIndex")));
            this._labelWidth.Text = resources.GetString("_labelWidth.Text");
            this._labelWidth.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelWidth.TextAlign")));
            this._labelWidth.Visible = ((bool)(resources.GetObject("_labelWidth.Visible")));
            // 
            // _upDownWidth
            // 
            this._upDownWidth.AccessibleDescription = resources.GetString("_upDownWidth.AccessibleDescription");
            this._upDownWidth.AccessibleName = resources.GetString("_upDownWidth.AccessibleName");
            this._upDownWidth.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_upDownWidth.Anchor")));
            this._upDownWidth.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_upDownWidth.Dock")));
            this._upDownWidth.Enabled = ((bool)(resources.GetObject("_upDownWidth.Enabled")));
            this._upDownWidth.Font = ((System.Drawing.Font)(resources.GetObject("_upDownWidth.Font")));
            this._upDownWidth.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_upDownWidth.ImeMode")));
            this._upDownWidth.Location = ((System.Drawing.Point)(resources.GetObject("_upDownWidth.Location")));
            this._upDownWidth.Maximum = new decimal(new int[] {
                                                                  32000,
                                                                  0,
                                                                  0,
                                                                  0});
            this._upDownWidth.Name = "_upDownWidth";
            this._upDownWidth.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_upDownWidth.RightToLeft")));
            this._upDownWidth.Size = ((System.Drawing.Size)(resources.GetObject("_upDownWidth.Size")));
            this._upDownWidth.TabIndex = ((int)(resources.GetObject("_upDownWidth.TabIndex")));
            this._upDownWidth.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_upDownWidth.TextAlign")));
            this._upDownWidth.ThousandsSeparator = ((bool)(resources.GetObject("_upDownWidth.ThousandsSeparator")));
            this._upDownWidth.UpDownAlign = ((System.Windows.Forms.LeftRightAlignment)(resources.GetObject("_upDownWidth.UpDownAlign")));
            this._upDownWidth.Value = new decimal(new int[] {
                                                                21,
                                                                0,
                                                                0,
                                                                0});
            this._upDownWidth.Visible = ((bool)(resources.GetObject("_upDownWidth.Visible")));
            // 
            // _comboFormat
            // 
            this._comboFormat.AccessibleDescription = resources.GetString("_comboFormat.AccessibleDescription");
            this._comboFormat.AccessibleName = resources.GetString("_comboFormat.AccessibleName");
            this._comboFormat.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_comboFormat.Anchor")));
            this._comboFormat.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_comboFormat.BackgroundImage")));
            this._comboFormat.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_comboFormat.Dock")));
            this._comboFormat.Enabled = ((bool)(resources.GetObject("_comboFormat.Enabled")));
            this._comboFormat.Font = ((System.Drawing.Font)(resources.GetObject("_comboFormat.Font")));
            this._comboFormat.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_comboFormat.ImeMode")));
            this._comboFormat.IntegralHeight = ((bool)(resources.GetObject("_comboFormat.IntegralHeight")));
            this._comboFormat.ItemHeight = ((int)(resources.GetObject("_comboFormat.ItemHeight")));
            this._comboFormat.Location = ((System.Drawing.Point)(resources.GetObject("_comboFormat.Location")));
            this._comboFormat.MaxDropDownItems = ((int)(resources.GetObject("_comboFormat.MaxDropDownItems")));
            this._comboFormat.MaxLength = ((int)(resources.GetObject("_comboFormat.MaxLength")));
            this._comboFormat.Name = "_comboFormat";
            this._comboFormat.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_comboFormat.RightToLeft")));
            this._comboFormat.Size = ((System.Drawing.Size)(resources.GetObject("_comboFormat.Size")));
            this._comboFormat.TabIndex = ((int)(resources.GetObject("_comboFormat.TabIndex")));
            this._comboFormat.Text = resources.GetString("_comboFormat.Text");
            this._comboFormat.Visible = ((bool)(resources.GetObject("_comboFormat.Visible")));
            this._comboFormat.SelectedIndexChanged += new System.EventHandler(this._comboFormat_SelectedIndexChanged);
            // 
            // _pictureLandscape
            // 
            this._pictureLandscape.AccessibleDescription = resources.GetString("_pictureLandscape.AccessibleDescription");
            this._pictureLandscape.AccessibleName = resources.GetString("_pictureLandscape.AccessibleName");
            this._pictureLandscape.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_pictureLandscape.Anchor")));
            this._pictureLandscape.BackColor = System.Drawing.SystemColors.Window;
            this._pictureLandscape.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_pictureLandscape.BackgroundImage")));
            this._pictureLandscape.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this._pictureLandscape.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_pictureLandscape.Dock")));
            this._pictureLandscape.Enabled = ((bool)(resources.GetObject("_pictureLandscape.Enabled")));
            this._pictureLandscape.Font = ((System.Drawing.Font)(resources.GetObject("_pictureLandscape.Font")));
            this._pictureLandscape.Image = ((System.Drawing.Image)(resources.GetObject("_pictureLandscape.Image")));
            this._pictureLandscape.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_pictureLandscape.ImeMode")));
            this._pictureLandscape.Location = ((System.Drawing.Point)(resources.GetObject("_pictureLandscape.Location")));
            this._pictureLandscape.Name = "_pictureLandscape";
            this._pictureLandscape.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_pictureLandscape.RightToLeft")));
            this._pictureLandscape.Size = ((System.Drawing.Size)(resources.GetObject("_pictureLandscape.Size")));
            this._pictureLandscape.SizeMode = ((System.Windows.Forms.PictureBoxSizeMode)(resources.GetObject("_pictureLandscape.SizeMode")));
            this._pictureLandscape.TabIndex = ((int)(resources.GetObject("_pictureLandscape.TabIndex")));
            this._pictureLandscape.TabStop = false;
            this._pictureLandscape.Text = resources.GetString("_pictureLandscape.Text");
            this._pictureLandscape.Visible = ((bool)(resources.GetObject("_pictureLandscape.Visible")));
            // 
            // _radioLandscapeYes
            // 
            this._radioLandscapeYes.AccessibleDescription = resources.GetString("_radioLandscapeYes.AccessibleDescription");
            this._radioLandscapeYes.AccessibleName = resources.GetString("_radioLandscapeYes.AccessibleName");
            this._radioLandscapeYes.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_radioLandscapeYes.Anchor")));
            this._radioLandscapeYes.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_radioLandscapeYes.Appearance")));
            this._radioLandscapeYes.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_radioLandscapeYes.BackgroundImage")));
            this._radioLandscapeYes.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioLandscapeYes.CheckAlign")));
            this._radioLandscapeYes.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_radioLandscapeYes.Dock")));
            this._radioLandscapeYes.Enabled = ((bool)(resources.GetObject("_radioLandscapeYes.Enabled")));
            this._radioLandscapeYes.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_radioLandscapeYes.FlatStyle")));
            this._radioLandscapeYes.Font = ((System.Drawing.Font)(resources.GetObject("_radioLandscapeYes.Font")));
            this._radioLandscapeYes.Image = ((System.Drawing.Image)(resources.GetObject("_radioLandscapeYes.Image")));
            this._radioLandscapeYes.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioLandscapeYes.ImageAlign")));
            this._radioLandscapeYes.ImageIndex = ((int)(resources.GetObject("_radioLandscapeYes.ImageIndex")));
            this._radioLandscapeYes.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_radioLandscapeYes.ImeMode")));
            this._radioLandscapeYes.Location = ((System.Drawing.Point)(resources.GetObject("_radioLandscapeYes.Location")));
            this._radioLandscapeYes.Name = "_radioLandscapeYes";
            this._radioLandscapeYes.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_radioLandscapeYes.RightToLeft")));
            this._radioLandscapeYes.Size = ((System.Drawing.Size)(resources.GetObject("_radioLandscapeYes.Size")));
            this._radioLandscapeYes.TabIndex = ((int)(resources.GetObject("_radioLandscapeYes.TabIndex")));
            this._radioLandscapeYes.Text = resources.GetString("_radioLandscapeYes.Text");
            this._radioLandscapeYes.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioLandscapeYes.TextAlign")));
            this._radioLandscapeYes.Visible = ((bool)(resources.GetObject("_radioLandscapeYes.Visible")));
            // 
            // _radioLandscapeNo
            // 
            this._radioLandscapeNo.AccessibleDescription = resources.GetString("_radioLandscapeNo.AccessibleDescription");
            this._radioLandscapeNo.AccessibleName = resources.GetString("_radioLandscapeNo.AccessibleName");
            this._radioLandscapeNo.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_radioLandscapeNo.Anchor")));
            this._radioLandscapeNo.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_radioLandscapeNo.Appearance")));
            this._radioLandscapeNo.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_radioLandscapeNo.BackgroundImage")));
            this._radioLandscapeNo.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioLandscapeNo.CheckAlign")));
            this._radioLandscapeNo.Checked = true;
            this._radioLandscapeNo.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_radioLandscapeNo.Dock")));
            this._radioLandscapeNo.Enabled = ((bool)(resources.GetObject("_radioLandscapeNo.Enabled")));
            this._radioLandscapeNo.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_radioLandscapeNo.FlatStyle")));
            this._radioLandscapeNo.Font = ((System.Drawing.Font)(resources.GetObject("_radioLandscapeNo.Font")));
            this._radioLandscapeNo.Image = ((System.Drawing.Image)(resources.GetObject("_radioLandscapeNo.Image")));
            this._radioLandscapeNo.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioLandscapeNo.ImageAlign")));
            this._radioLandscapeNo.ImageIndex = ((int)(resources.GetObject("_radioLandscapeNo.ImageIndex")));
            this._radioLandscapeNo.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_radioLandscapeNo.ImeMode")));
            this._radioLandscapeNo.Location = ((System.Drawing.Point)(resources.GetObject("_radioLandscapeNo.Location")));
            this._radioLandscapeNo.Name = "_radioLandscapeNo";
            this._radioLandscapeNo.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_radioLandscapeNo.RightToLeft")));
            this._radioLandscapeNo.Size = ((System.Drawing.Size)(resources.GetObject("_radioLandscapeNo.Size")));
            this._radioLandscapeNo.TabIndex = ((int)(resources.GetObject("_radioLandscapeNo.TabIndex")));
            this._radioLandscapeNo.TabStop = true;
            this._radioLandscapeNo.Text = resources.GetString("_radioLandscapeNo.Text");
            this._radioLandscapeNo.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_radioLandscapeNo.TextAlign")));
            this._radioLandscapeNo.Visible = ((bool)(resources.GetObject("_radioLandscapeNo.Visible")));
            this._radioLandscapeNo.CheckedChanged += new System.EventHandler(this._radioLandscapeNo_CheckedChanged);
            // 
            // _buttonPrinter
            // 
            this._buttonPrinter.AccessibleDescription = resources.GetString("_buttonPrinter.AccessibleDescription");
            this._buttonPrinter.AccessibleName = resources.GetString("_buttonPrinter.AccessibleName");
            this._buttonPrinter.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonPrinter.Anchor")));
            this._buttonPrinter.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonPrinter.BackgroundImage")));
            this._buttonPrinter.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonPrinter.Dock")));
            this._buttonPrinter.Enabled = ((bool)(resources.GetObject("_buttonPrinter.Enabled")));
            this._buttonPrinter.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonPrinter.FlatStyle")));
            this._buttonPrinter.Font = ((System.Drawing.Font)(resources.GetObject("_buttonPrinter.Font")));
            this._buttonPrinter.Image = ((System.Drawing.Image)(resources.GetObject("_buttonPrinter.Image")));
            this._buttonPrinter.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonPrinter.ImageAlign")));
            this._buttonPrinter.ImageIndex = ((int)(resources.GetObject("_buttonPrinter.ImageIndex")));
            this._buttonPrinter.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonPrinter.ImeMode")));
            this._buttonPrinter.Location = ((System.Drawing.Point)(resources.GetObject("_buttonPrinter.Location")));
            this._buttonPrinter.Name = "_buttonPrinter";
            this._buttonPrinter.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonPrinter.RightToLeft")));
            this._buttonPrinter.Size = ((System.Drawing.Size)(resources.GetObject("_buttonPrinter.Size")));
            this._buttonPrinter.TabIndex = ((int)(resources.GetObject("_buttonPrinter.TabIndex")));
            this._buttonPrinter.Text = resources.GetString("_buttonPrinter.Text");
            this._buttonPrinter.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonPrinter.TextAlign")));
            this._buttonPrinter.Visible = ((bool)(resources.GetObject("_buttonPrinter.Visible")));
            this._buttonPrinter.Click += new System.EventHandler(this._buttonPrinter_Click);
            // 
            // _groupPrint
            // 
            this._groupPrint.AccessibleDescription = resources.GetString("_groupPrint.AccessibleDescription");
            this._groupPrint.AccessibleName = resources.GetString("_groupPrint.AccessibleName");
            this._groupPrint.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupPrint.Anchor")));
            this._groupPrint.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupPrint.BackgroundImage")));
            this._groupPrint.BorderColor = System.Drawing.SystemColors.ControlDark;
            this._groupPrint.Controls.Add(this._checkDupplex);
            this._groupPrint.Controls.Add(this._checkFooter);
            this._groupPrint.Controls.Add(this._checkColor);
            this._groupPrint.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_groupPrint.Dock")));
            this._groupPrint.Enabled = ((bool)(resources.GetObject("_groupPrint.Enabled")));
            this._groupPrint.Font = ((System.Drawing.Font)(resources.GetObject("_groupPrint.Font")));
            this._groupPrint.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_groupPrint.ImeMode")));
            this._groupPrint.Location = ((System.Drawing.Point)(resources.GetObject("_groupPrint.Location")));
            this._groupPrint.Name = "_groupPrint";
            this._groupPrint.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_groupPrint.RightToLeft")));
            this._groupPrint.Size = ((System.Drawing.Size)(resources.GetObject("_groupPrint.Size")));
            this._groupPrint.TabIndex = ((int)(resources.GetObject("_groupPrint.TabIndex")));
            this._groupPrint.TabStop = false;
            this._groupPrint.Text = resources.GetString("_groupPrint.Text");
            this._groupPrint.Visible = ((bool)(resources.GetObject("_groupPrint.Visible")));
            // 
            // _groupLandscape
            // 
            this._groupLandscape.AccessibleDescription = resources.GetString("_groupLandscape.AccessibleDescription");
            this._groupLandscape.AccessibleName = resources.GetString("_groupLandscape.AccessibleName");
            this._groupLandscape.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupLandscape.Anchor")));
            this._groupLandscape.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupLandscape.BackgroundImage")));
            this._groupLandscape.BorderColor = System.Drawing.SystemColors.ControlDark;
            this._groupLandscape.Controls.Add(this._pictureLandscape);
            this._groupLandscape.Controls.Add(this._radioLandscapeYes);
            this._groupLandscape.Controls.Add(this._radioLandscapeNo);
            this._groupLandscape.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_groupLandscape.Dock")));
            this._groupLandscape.Enabled = ((bool)(resources.GetObject("_groupLandscape.Enabled")));
            this._groupLandscape.Font = ((System.Drawing.Font)(resources.GetObject("_groupLandscape.Font")));
            this._groupLandscape.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_groupLandscape.ImeMode")));
            this._groupLandscape.Location = ((System.Drawing.Point)(resources.GetObject("_groupLandscape.Location")));
            this._groupLandscape.Name = "_groupLandscape";
            this._groupLandscape.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_groupLandscape.RightToLeft")));
            this._groupLandscape.Size = ((System.Drawing.Size)(resources.GetObject("_groupLandscape.Size")));
            this._groupLandscape.TabIndex = ((int)(resources.GetObject("_groupLandscape.TabIndex")));
            this._groupLandscape.TabStop = false;
            this._groupLandscape.Text = resources.GetString("_groupLandscape.Text");
            this._groupLandscape.Visible = ((bool)(resources.GetObject("_groupLandscape.Visible")));
            // 
            // _groupPaper
            // 
            this._groupPaper.AccessibleDescription = resources.GetString("_groupPaper.AccessibleDescription");
            this._groupPaper.AccessibleName = resources.GetString("_groupPaper.AccessibleName");
            this._groupPaper.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupPaper.Anchor")));
            this._groupPaper.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupPaper.BackgroundImage")));
            this._groupPaper.BorderColor = System.Drawing.SystemColors.ControlDark;
            this._groupPaper.Controls.Add(this._labelSource);
            this._groupPaper.Controls.Add(this._comboSource);
            this._groupPaper.Controls.Add(this._labelFormat);
            this._groupPaper.Controls.Add(this._buttonPrinter);
            this._groupPaper.Controls.Add(this._labelHeight);
            this._groupPaper.Controls.Add(this._upDownHeight);
            this._groupPaper.Controls.Add(this._labelWidth);
            this._groupPaper.Controls.Add(this._upDownWidth);
            this._groupPaper.Controls.Add(this._comboFormat);
            this._groupPaper.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_groupPaper.Dock")));
            this._groupPaper.Enabled = ((bool)(resources.GetObject("_groupPaper.Enabled")));
            this._groupPaper.Font = ((System.Drawing.Font)(resources.GetObject("_groupPaper.Font")));
            this._groupPaper.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_groupPaper.ImeMode")));
            this._groupPaper.Location = ((System.Drawing.Point)(resources.GetObject("_groupPaper.Location")));
            this._groupPaper.Name = "_groupPaper";
            this._groupPaper.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_groupPaper.RightToLeft")));
            this._groupPaper.Size = ((System.Drawing.Size)(resources.GetObject("_groupPaper.Size")));
            this._groupPaper.TabIndex = ((int)(resources.GetObject("_groupPaper.TabIndex")));
            this._groupPaper.TabStop = false;
            this._groupPaper.Text = resources.GetString("_groupPaper.Text");
            this._groupPaper.Visible = ((bool)(resources.GetObject("_groupPaper.Visible")));
            // 
            // _checkColor
            // 
            this._checkColor.AccessibleDescription = resources.GetString("_checkColor.AccessibleDescription");
            this._checkColor.AccessibleName = resources.GetString("_checkColor.AccessibleName");
            this._checkColor.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkColor.Anchor")));
            this._checkColor.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkColor.Appearance")));
            this._checkColor.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkColor.BackgroundImage")));
            this._checkColor.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkColor.CheckAlign")));
            this._checkColor.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkColor.Dock")));
            this._checkColor.Enabled = ((bool)(resources.GetObject("_checkColor.Enabled")));
            this._checkColor.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkColor.FlatStyle")));
            this._checkColor.Font = ((System.Drawing.Font)(resources.GetObject("_checkColor.Font")));
            this._checkColor.Image = ((System.Drawing.Image)(resources.GetObject("_checkColor.Image")));
            this._checkColor.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkColor.ImageAlign")));
            this._checkColor.ImageIndex = ((int)(resources.GetObject("_checkColor.ImageIndex")));
            this._checkColor.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkColor.ImeMode")));
            this._checkColor.Location = ((System.Drawing.Point)(resources.GetObject("_checkColor.Location")));
            this._checkColor.Name = "_checkColor";
            this._checkColor.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkColor.RightToLeft")));
            this._checkColor.Size = ((System.Drawing.Size)(resources.GetObject("_checkColor.Size")));
            this._checkColor.TabIndex = ((int)(resources.GetObject("_checkColor.TabIndex")));
            this._checkColor.Text = resources.GetString("_checkColor.Text");
            this._checkColor.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkColor.TextAlign")));
            this._checkColor.Visible = ((bool)(resources.GetObject("_checkColor.Visible")));
            // 
            // PanelPaper
            // 
            this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
            this.AccessibleName = resources.GetString("$this.AccessibleName");
            this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
            this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
            this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
            this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
            this.Controls.Add(this._groupPaper);
            this.Controls.Add(this._groupLandscape);
            this.Controls.Add(this._groupPrint);
            this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
            this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
            this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
            this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
            this.Name = "PanelPaper";
            this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
            this.Size = ((System.Drawing.Size)(resources.GetObject("$this.Size")));
            this.Load += new System.EventHandler(this.PanelPaper_Load);
            ((System.ComponentModel.ISupportInitialize)(this._upDownHeight)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this._upDownWidth)).EndInit();
            this._groupPrint.ResumeLayout(false);
            this._groupLandscape.ResumeLayout(false);
            this._groupPaper.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }
		#endregion

		#endregion

        /// <summary>
        /// Preview bitmaps that _radioLandscapeNo_CheckedChanged switches between.
        /// </summary>
        private Image _imageHorizontal;
        private Image _imageVertical;

		/// <summary>
		/// Null until the setter runs; while it is null, SetPageSettings, GetPageSettings and
		/// SetPaperSize return without doing anything.
		/// </summary>
		private PageSettings _pageSettings;

        public PageSettings PageSettings
        {
            // Each read replaces the stored object with a new clone that carries the current
            // control values. The returned object is therefore not the one given to the setter.
            get 
            {
                GetPageSettings();
                return _pageSettings; 
            }
            set 
            { 
                // Stores the reference without refreshing the controls. They show it only after
                // the next SetPageSettings, which runs on Load and after a printer change.
                _pageSettings = value; 
            }
        }

        public bool Duplex
        {
            get
            {
                // An Indeterminate check state counts as false.
                return _checkDupplex.CheckState == CheckState.Checked;
            }
            set
            {
                _checkDupplex.CheckState = 
                    ( value ? CheckState.Checked : CheckState.Unchecked ) ;
            }
        }

        public PanelPaper()
        {
            InitializeComponent();

            System.Reflection.Assembly assembly = this.GetType().Module.Assembly;

            assembly.GetManifestResourceNames();

            // The manifest names must match the embedded resources exactly. Otherwise no stream is
            // found and creating the Bitmap fails.
            _imageHorizontal = new Bitmap(assembly.GetManifestResourceStream("AlvaNo.Document.Dialog.Layout.LandscapeYes.bmp"));
            _imageVertical = new Bitmap(assembly.GetManifestResourceStream("AlvaNo.Document.Dialog.Layout.LandscapeNo.bmp"));

            _checkFooter.CheckState = CheckState.Unchecked;

            _pageSettings = null;
        }


        private void SetPageSettings()
        {
            if (_pageSettings == null)
                return;

            // Monochrome printers get a cleared, disabled color box, and GetPageSettings then
            // forces Color to false.
            if (!_pageSettings.PrinterSettings.SupportsColor)
            {
                _checkColor.Checked = false;
                _checkColor.Enabled = false;
            }
            else
            {
                _checkColor.Checked = _pageSettings.Color;
                _checkColor.Enabled = true;
            }

           PrinterSettings pSettings = _pageSettings.PrinterSettings;

           // The dialog starts from the same PrinterSettings, so it opens on the current printer.
           _printDialog.PrinterSettings = pSettings;

            BeginInit();

           _comboFormat.Items.Clear();
           _comboSource.Items.Clear();

            foreach( PaperSize ps in pSettings.PaperSizes )
                _comboFormat.Items.Add(ps.PaperName);
            // The selection is made by name, not index; GetPageSettings later finds the PaperSize
            // again by comparing these names.
            _comboFormat.Text = _pageSettings.PaperSize.PaperName;

            foreach( PaperSource pc in pSettings.PaperSources )
                _comboSource.Items.Add(pc.SourceName);
            _comboSource.Text = _pageSettings.PaperSource.SourceName;

           // Only the Yes radio is set. The No radio in the same group box clears itself, and its
           // CheckedChanged handler updates the preview.
           _radioLandscapeYes.Checked = _pageSettings.Landscape;

            SetPaperSize(_pageSettings.PaperSize);

            EndInit();
        }

        private void GetPageSettings()
        {
            if (_pageSettings == null) 
                return;

            // Edits go into a clone rather than the object handed to the setter.
            _pageSettings = (PageSettings)_pageSettings.Clone();

            _pageSettings.Landscape = _radioLandscapeYes.Checked;
            _pageSettings.PrinterSettings = _printDialog.PrinterSettings;
            _pageSettings.Color = _pageSettings.PrinterSettings.SupportsColor ? _checkColor.Checked : false;

            // If no source name matches the combo text, the clone keeps the source it already had;
            // the paper size loop below behaves the same.
            foreach( PaperSource pc in _pageSettings.PrinterSettings.PaperSources )
            {
                if (pc.SourceName == _comboSource.Text)
                {
                    _pageSettings.PaperSource = pc;
                    break;
                }
            }

            foreach( PaperSize ps in _pageSettings.PrinterSettings.PaperSizes )
            {
                if ( ps.PaperName == _comboFormat.Text )
                {
                    _pageSettings.PaperSize = ps;
                    break;
                }
            }

            // Only custom paper takes the typed dimensions. The (int) cast drops any fraction, so
            // a conversion result of 826.77 becomes 826.
            if (_pageSettings.PaperSize.Kind == PaperKind.Custom)
            {
                _pageSettings.PaperSize.Width = (int)UnitConverter.Convert(
                    (float)_upDownWidth.Value,
                    MetricUnit.Millimeter,
                    MetricUnit.HundredthsOfAnIch);
            
                _pageSettings.PaperSize.Height = (int)UnitConverter.Convert(
                    (float)_upDownHeight.Value,
                    MetricUnit.Millimeter,
                    MetricUnit.HundredthsOfAnIch);
            }
        }

        /// <summary>
        /// Converts hundredths of an inch to millimetres for the up-downs. A result above the 32000
        /// Maximum or below Minimum makes the Value assignment throw.
        /// </summary>
        private void SetPaperSize(PaperSize size)
        {
            if (_pageSettings != null)
            {
                _upDownWidth.Value =
                    (decimal)UnitConverter.Convert(
                    (float)size.Width,
                    MetricUnit.HundredthsOfAnIch, 
                    MetricUnit.Millimeter);

                _upDownHeight.Value = 
                    (decimal)UnitConverter.Convert(
                    (float)size.Height,
                    MetricUnit.HundredthsOfAnIch, 
                    MetricUnit.Millimeter);
            }
        }

        /// <summary>
        /// First fill of the controls; before this the designer defaults 21 and 29 are shown.
        /// </summary>
        private void PanelPaper_Load(object sender, System.EventArgs e)
        {
            SetPageSettings();
        }

        private void _buttonPrinter_Click(object sender, System.EventArgs e)
        {
           // Kept so that only a real change of printer triggers the refresh below.
           string oldPrinterName = _pageSettings.PrinterSettings.PrinterName;
           _printDialog.PrinterSettings = _pageSettings.PrinterSettings;
            if ( _printDialog.ShowDialog() == DialogResult.OK && 
                _printDialog.PrinterSettings.PrinterName != oldPrinterName ) 
            { 
                // Order matters: GetPageSettings first captures the new printer and the current
                // choices in a fresh clone. SetPageSettings then rebuilds the combos from that
                // printer's paper sizes and sources.
                GetPageSettings();
                SetPageSettings();
                Modified = true;
            }
        }

        /// <summary>
        /// Runs on both checking and unchecking, so the picture always follows the No radio's
        /// state.
        /// </summary>
        private void _radioLandscapeNo_CheckedChanged(object sender, System.EventArgs e)
        {
            if (_radioLandscapeNo.Checked)
                _pictureLandscape.Image = _imageVertical;
            else
                _pictureLandscape.Image = _imageHorizontal;
        }

        private void _comboFormat_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            // Finds the chosen size by name to refresh the millimetre fields. If no name matches,
            // the fields keep their values, but Modified is still set.
            foreach( PaperSize size in _pageSettings.PrinterSettings.PaperSizes )
                if ( size.PaperName == _comboFormat.Text )
                {
                    SetPaperSize( size );
                    break;
                }
            Modified = true;
        }

        private void _comboSource_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            // The source is resolved only later by name in GetPageSettings; here it is just marked
            // as changed.
            Modified = true;
        }
    }
}
