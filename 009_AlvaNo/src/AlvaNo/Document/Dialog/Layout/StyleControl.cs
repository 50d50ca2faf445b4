/*
 * A WinForms user control edits a Style's font, text and background colours and line spacing, and
 * previews the result in a sample label. On Load, SetStyle copies the assigned Style into the
 * child controls with _init raised, so the handlers those writes fire do not mark the control
 * modified. User edits go through handlers that update the sample label and call SetModified.
 * GetStyle runs on Leave and on every read of the Style property; it replaces _style with a new
 * Style built from the sample label and spacing combo, but only when something changed. All
 * instances share one static FontDialog, which each click reconfigures from instance fields before
 * showing it.
 */
namespace AlvaNo.Document.Dialog.Layout { 
    

    #region using...

    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;

    using Zennelia.Common;
    using Zennelia.Controls;
    using Zennelia.Printing;

    #endregion
    /// <summary>
    /// Summary description for StyleControl.
    /// </summary>
    public class StyleControl : UserControl, System.ComponentModel.ISupportInitialize {
		#region Attribute..

        /// <summary>
        /// Shared by every instance, so _buttonFont_Click re-applies this instance's colour, font,
        /// pitch and size limit before each show.
        /// </summary>
        private static FontDialog _fontDialog;
        
        /// <summary>
        /// While true, SetModified ignores changes; raised by SetStyle and between BeginInit and
        /// EndInit.
        /// </summary>
        private bool   _init;
        /// <summary>
        /// Set by user edits and cleared by GetStyle once it has written a new Style.
        /// </summary>
        private bool   _modified;
        private Style  _style;
        private bool   _fixedPitchOnly;
        /// <summary>
        /// The initial 20 is only stored; the size list and dialog limit are rebuilt only when the
        /// MaxSize setter runs.
        /// </summary>
        private int    _maxSize = 20;

		#endregion
		#region EventHandler...

        public delegate void FontSizeChanged(object sender, System.EventArgs e);
        /// <summary>
        /// Raised by CreateFont after each new sample font, whether from the size combo, the style
        /// check boxes or the FontSize setter.
        /// </summary>
        public event FontSizeChanged OnFontSizeChanged;

        #endregion
		#region Windows-Designer-Code...

        private Zennelia.Controls.RoundGroupBox _groupBox;
        private Zennelia.Controls.XPButton _buttonFont;
        private System.Windows.Forms.ComboBox _comboSize;
        private System.Windows.Forms.Label _labelUnit;
        private System.Windows.Forms.Label _labelSample;
        private System.Windows.Forms.Label _labelSpace;
        private Zennelia.Controls.ColorButton _colorBack;
        private System.Windows.Forms.Label _labelBack;
        private System.Windows.Forms.Label _labelSize;
        private System.Windows.Forms.CheckBox _checkItalic;
        private System.Windows.Forms.CheckBox _checkBold;
        private Zennelia.Controls.ColorButton _colorFore;
        private System.Windows.Forms.ComboBox _comboSpace;
        private System.Windows.Forms.Label _labelFore;
        private System.ComponentModel.IContainer components;

        #endregion
        #region Ctor....

		/// <summary>
		/// Dialog defaults set once per process; FixedPitchOnly and MaxSize are overwritten per
		/// click.
		/// </summary>
		static StyleControl() {
            _fontDialog                   = new FontDialog();
            _fontDialog.FixedPitchOnly    = true;
			_fontDialog.ShowColor         = true;
            _fontDialog.ShowEffects       = true;
		}

        public StyleControl() {
            // This call is required by the Windows.Forms Designer.
            InitializeComponent();

            // _fixedPitchOnly starts true, matching the dialog's static default.
            _init          = false;
            _modified      = false;
            _fixedPitchOnly = true;	    
		}
		#endregion
        #region Benutzte Ressourcen bereinigen...

        protected override void Dispose( bool disposing ) {
            if(disposing && components != null) {
                    components.Dispose();
            }
            base.Dispose(disposing);
        }

        #endregion
        #region Designer-generierter Code...

        private void InitializeComponent() {
            System.Resources.ResourceManager resources =
                new System.Resources.ResourceManager(typeof (StyleControl));
            this._groupBox = new Zennelia.Controls.RoundGroupBox();
            this._comboSize = new System.Windows.Forms.ComboBox();
            this._buttonFont = new Zennelia.Controls.XPButton();
            this._labelUnit = new System.Windows.Forms.Label();
            this._labelSample = new System.Windows.Forms.Label();
            this._labelSpace = new System.Windows.Forms.Label();
            this._colorBack = new Zennelia.Controls.ColorButton();
            this._labelBack = new System.Windows.Forms.Label();
            this._labelSize = new System.Windows.Forms.Label();
            this._checkItalic = new System.Windows.Forms.CheckBox();
            this._checkBold = new System.Windows.Forms.CheckBox();
            this._colorFore = new Zennelia.Controls.ColorButton();
            this._comboSpace = new System.Windows.Forms.ComboBox();
            this._labelFore = new System.Windows.Forms.Label();
            this._groupBox.SuspendLayout();
            this.SuspendLayout();
            // 
            // _groupBox
            // 
            this._groupBox.AccessibleDescription = resources.GetString("_groupBox.AccessibleDescription");
            this._groupBox.AccessibleName = resources.GetString("_groupBox.AccessibleName");
            this._groupBox.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("_groupBox.Anchor")));
            this._groupBox.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("_groupBox.BackgroundImage")));
            this._groupBox.BorderColor = System.Drawing.SystemColors.ControlDark;
            this._groupBox.Controls.Add(this._comboSize);
            this._groupBox.Controls.Add(this._buttonFont);
            this._groupBox.Controls.Add(this._labelUnit);
            this._groupBox.Controls.Add(this._labelSample);
            this._groupBox.Controls.Add(this._labelSpace);
            this._groupBox.Controls.Add(this._colorBack);
            this._groupBox.Controls.Add(this._labelBack);
            this._groupBox.Controls.Add(this._labelSize);
            this._groupBox.Controls.Add(this._checkItalic);
            this._groupBox.Controls.Add(this._checkBold);
            this._groupBox.Controls.Add(this._colorFore);
            this._groupBox.Controls.Add(this._comboSpace);
            this._groupBox.Controls.Add(this._labelFore);
            this._groupBox.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("_groupBox.Dock")));
            this._groupBox.Enabled = ((bool) (resources.GetObject("_groupBox.Enabled")));
            this._groupBox.Font = ((System.Drawing.Font) (resources.GetObject("_groupBox.Font")));
            this._groupBox.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("_groupBox.ImeMode")));
            this._groupBox.Location = ((System.Drawing.Point) (resources.GetObject("_groupBox.Location")));
            this._groupBox.Name = "_groupBox";
            this._groupBox.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("_groupBox.RightToLeft")));
            this._groupBox.Size = ((System.Drawing.Size) (resources.GetObject("_groupBox.Size")));
            this._groupBox.TabIndex = ((int) (resources.GetObject("_groupBox.TabIndex")));
            this._groupBox.TabStop = false;
            this._groupBox.Text = resources.GetString("_groupBox.Text");
            this._groupBox.Visible = ((bool) (resources.GetObject("_groupBox.Visible")));
            // 
            // _comboSize
            // 
            this._comboSize.AccessibleDescription = resources.GetString("_comboSize.AccessibleDescription");
            this._comboSize.AccessibleName = resources.GetString("_comboSize.AccessibleName");
            this._comboSize.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("_comboSize.Anchor")));
            this._comboSize.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("_comboSize.BackgroundImage")));
            this._comboSize.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("_comboSize.Dock")));
            this._comboSize.Enabled = ((bool) (resources.GetObject("_comboSize.Enabled")));
            this._comboSize.Font = ((System.Drawing.Font) (resources.GetObject("_comboSize.Font")));
            this._comboSize.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("_comboSize.ImeMode")));
            this._comboSize.IntegralHeight = ((bool) (resources.GetObject("_comboSize.IntegralHeight")));
            this._comboSize.ItemHeight = ((int) (resources.GetObject("_comboSize.ItemHeight")));
            this._comboSize.Items.AddRange(new object[] {
            resources.GetString("_comboSize.Items"),
            resources.GetString("_comboSize.Items1"),
            resources.GetString("_comboSize.Items2"),
            resources.GetString("_comboSize.Items3"),
            resources.GetString("_comboSize.Items4")});
            this._comboSize.Location = ((System.Drawing.Point) (resources.GetObject("_comboSize.Location")));
            this._comboSize.MaxDropDownItems = ((int) (resources.GetObject("_comboSize.MaxDropDownItems")));
            this._comboSize.MaxLength = ((int) (resources.GetObject("_comboSize.MaxLength")));
            this._comboSize.Name = "_comboSize";
            this._comboSize.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("_comboSize.RightToLeft")));
            this._comboSize.Size = ((System.Drawing.Size) (resources.GetObject("_comboSize.Size")));
            this._comboSize.TabIndex = ((int) (resources.GetObject("_comboSize.TabIndex")));
            this._comboSize.Text = resources.GetString("_comboSize.Text");
            this._comboSize.Visible = ((bool) (resources.GetObject("_comboSize.Visible")));
            this._comboSize.TextChanged += new System.EventHandler(this._comboSize_TextChanged);
            // 
            // _buttonFont
            // 
            this._buttonFont.AccessibleDescription = resources.GetString("_buttonFont.AccessibleDescription");
            this._buttonFont.AccessibleName = resources.GetString("_buttonFont.AccessibleName");
            this._buttonFont.AdjustImageLocation = new System.Drawing.Point(0, 0);
            this._buttonFont.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("_buttonFont.Anchor")));
            this._buttonFont.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("_buttonFont.BackgroundImage")));
            this._buttonFont.BtnShape = Zennelia.Controls.XPButton.EnumBtnShape.Rectangle;
            this._buttonFont.BtnStyle = Zennelia.Controls.XPButton.EnumXPStyle.Default;
            this._buttonFont.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("_buttonFont.Dock")));
            this._buttonFont.Enabled = ((bool) (resources.GetObject("_buttonFont.Enabled")));
            this._buttonFont.FlatStyle = ((System.Windows.Forms.FlatStyle) (resources.GetObject("_buttonFont.FlatStyle")));
            this._buttonFont.Font = ((System.Drawing.Font) (resources.GetObject("_buttonFont.Font")));
            this._buttonFont.Image = ((System.Drawing.Image) (resources.GetObject("_buttonFont.Image")));
            this._buttonFont.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_buttonFont.ImageAlign")));
            this._buttonFont.ImageIndex = ((int) (resources.GetObject("_buttonFont.ImageIndex")));
            this._buttonFont.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("_buttonFont.ImeMode")));
            this._buttonFont.Location = ((System.Drawing.Point) (resources.GetObject("_buttonFont.Location")));
            this._buttonFont.Name = "_buttonFont";
            this._buttonFont.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("_buttonFont.RightToLeft")));
            this._buttonFont.Size = ((System.Drawing.Size) (resources.GetObject("_buttonFont.Size")));
            this._buttonFont.TabIndex = ((int) (resources.GetObject("_buttonFont.TabIndex")));
            this._buttonFont.Text = resources.GetString("_buttonFont.Text");
            this._buttonFont.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_buttonFont.TextAlign")));
            this._buttonFont.Visible = ((bool) (resources.GetObject("_buttonFont.Visible")));
            this._buttonFont.Click += new System.EventHandler(this._buttonFont_Click);
            // 
            // _labelUnit
            // 
            this._labelUnit.AccessibleDescription = resources.GetString("_labelUnit.AccessibleDescription");
            this._labelUnit.AccessibleName = resources.GetString("_labelUnit.AccessibleName");
            this._labelUnit.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("_labelUnit.Anchor")));
            this._labelUnit.AutoSize = ((bool) (resources.GetObject("_labelUnit.AutoSize")));
            this._labelUnit.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("_labelUnit.Dock")));
            this._labelUnit.Enabled = ((bool) (resources.GetObject("_labelUnit.Enabled")));
            this._labelUnit.Font = ((System.Drawing.Font) (resources.GetObject("_labelUnit.Font")));
            this._labelUnit.Image = ((System.Drawing.Image) (resources.GetObject("_labelUnit.Image")));
            this._labelUnit.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_labelUnit.ImageAlign")));
            this._labelUnit.ImageIndex = ((int) (resources.GetObject("_labelUnit.ImageIndex")));
            this._labelUnit.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("_labelUnit.ImeMode")));
            this._labelUnit.Location = ((System.Drawing.Point) (resources.GetObject("_labelUnit.Location")));
            this._labelUnit.Name = "_labelUnit";
            this._labelUnit.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("_labelUnit.RightToLeft")));
            this._labelUnit.Size = ((System.Drawing.Size) (resources.GetObject("_labelUnit.Size")));
            this._labelUnit.TabIndex = ((int) (resources.GetObject("_labelUnit.TabIndex")));
            this._labelUnit.Text = resources.GetString("_labelUnit.Text");
            this._labelUnit.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_labelUnit.TextAlign")));
            this._labelUnit.Visible = ((bool) (resources.GetObject("_labelUnit.Visible")));
            // 
            // _labelSample
            // 
            this._labelSample.AccessibleDescription = resources.GetString("_labelSample.AccessibleDescription");
            this._labelSample.AccessibleName = resources.GetString("_labelSample.AccessibleName");
            this._labelSample.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("_labelSample.Anchor")));
            this._labelSample.AutoSize = ((bool) (resources.GetObject("_labelSample.AutoSize")));
            this._labelSample.BackColor = System.Drawing.SystemColors.Window;
            this._labelSample.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this._labelSample.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("_labelSample.Dock")));
            this._labelSample.Enabled = ((bool) (resources.GetObject("_labelSample.Enabled")));
            this._labelSample.Font = ((System.Drawing.Font) (resources.GetObject("_labelSample.Font")));
            this._labelSample.Image = ((System.Drawing.Image) (resources.GetObject("_labelSample.Image")));
            this._labelSample.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_labelSample.ImageAlign")));
            this._labelSample.ImageIndex = ((int) (resources.GetObject("_labelSample.ImageIndex")));
            this._labelSample.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("_labelSample.ImeMode")));
            this._labelSample.Location = ((System.Drawing.Point) (resources.GetObject("_labelSample.Location")));
            this._labelSample.Name = "_labelSample";
            this._labelSample.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("_labelSample.RightToLeft")));
            this._labelSample.Size = ((System.Drawing.Size) (resources.GetObject("_labelSample.Size")));
            this._labelSample.TabIndex = ((int) (resources.GetObject("_labelSample.TabIndex")));
            this._labelSample.Text = resources.GetString("_labelSample.Text");
            this._labelSample.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_labelSample.TextAlign")));
            this._labelSample.Visible = ((bool) (resources.GetObject("_labelSample.Visible")));
            // 
            // _labelSpace
            // 
            this._labelSpace.AccessibleDescription = resources.GetString("_labelSpace.AccessibleDescription");
            this._labelSpace.AccessibleName = resources.GetString("_labelSpace.AccessibleName");
            this._labelSpace.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("_labelSpace.Anchor")));
            this._labelSpace.AutoSize = ((bool) (resources.GetObject("_labelSpace.AutoSize")));
            this._labelSpace.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("_labelSpace.Dock")));
            this._labelSpace.Enabled = ((bool) (resources.GetObject("_labelSpace.Enabled")));
            this._labelSpace.Font = ((System.Drawing.Font) (resources.GetObject("_labelSpace.Font")));
            this._labelSpace.Image = ((System.Drawing.Image) (resources.GetObject("_labelSpace.Image")));
            this._labelSpace.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_labelSpace.ImageAlign")));
            this._labelSpace.ImageIndex = ((int) (resources.GetObject("_labelSpace.ImageIndex")));
            this._labelSpace.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("_labelSpace.ImeMode")));
            this._labelSpace.Location = ((System.Drawing.Point) (resources.GetObject("_labelSpace.Location")));
            this._labelSpace.Name = "_labelSpace";
            this._labelSpace.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("_labelSpace.RightToLeft")));
            this._labelSpace.Size = ((System.Drawing.Size) (resources.GetObject("_labelSpace.Size")));
            this._labelSpace.TabIndex = ((int) (resources.GetObject("_labelSpace.TabIndex")));
            this._labelSpace.Text = resources.GetString("_labelSpace.Text");
            this._labelSpace.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_labelSpace.TextAlign")));
            this._labelSpace.Visible = ((bool) (resources.GetObject("_labelSpace.Visible")));
            // 
            // _colorBack
            // 
            this._colorBack.AccessibleDescription = resources.GetString("_colorBack.AccessibleDescription");
            this._colorBack.AccessibleName = resources.GetString("_colorBack.AccessibleName");
            this._colorBack.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("_colorBack.Anchor")));
            this._colorBack.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("_colorBack.BackgroundImage")));
            this._colorBack.CenterColor = System.Drawing.Color.White;
            this._colorBack.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("_colorBack.Dock")));
            this._colorBack.Enabled = ((bool) (resources.GetObject("_colorBack.Enabled")));
            this._colorBack.FlatStyle = ((System.Windows.Forms.FlatStyle) (resources.GetObject("_colorBack.FlatStyle")));
            this._colorBack.Font = ((System.Drawing.Font) (resources.GetObject("_colorBack.Font")));
            this._colorBack.Image = ((System.Drawing.Image) (resources.GetObject("_colorBack.Image")));
            this._colorBack.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_colorBack.ImageAlign")));
            this._colorBack.ImageIndex = ((int) (resources.GetObject("_colorBack.ImageIndex")));
            this._colorBack.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("_colorBack.ImeMode")));
            this._colorBack.Location = ((System.Drawing.Point) (resources.GetObject("_colorBack.Location")));
            this._colorBack.Name = "_colorBack";
            this._colorBack.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("_colorBack.RightToLeft")));
            this._colorBack.Size = ((System.Drawing.Size) (resources.GetObject("_colorBack.Size")));
            this._colorBack.TabIndex = ((int) (resources.GetObject("_colorBack.TabIndex")));
            this._colorBack.Text = resources.GetString("_colorBack.Text");
            this._colorBack.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_colorBack.TextAlign")));
            this._colorBack.Visible = ((bool) (resources.GetObject("_colorBack.Visible")));
            this._colorBack.OnColorChanged += new Zennelia.Controls.ColorButton.ColorChanged(this._colorBack_OnColorChanged);
            // 
            // _labelBack
            // 
            this._labelBack.AccessibleDescription = resources.GetString("_labelBack.AccessibleDescription");
            this._labelBack.AccessibleName = resources.GetString("_labelBack.AccessibleName");
            this._labelBack.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("_labelBack.Anchor")));
            this._labelBack.AutoSize = ((bool) (resources.GetObject("_labelBack.AutoSize")));
            this._labelBack.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("_labelBack.Dock")));
            this._labelBack.Enabled = ((bool) (resources.GetObject("_labelBack.Enabled")));
            this._labelBack.Font = ((System.Drawing.Font) (resources.GetObject("_labelBack.Font")));
            this._labelBack.Image = ((System.Drawing.Image) (resources.GetObject("_labelBack.Image")));
            this._labelBack.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_labelBack.ImageAlign")));
            this._labelBack.ImageIndex = ((int) (resources.GetObject("_labelBack.ImageIndex")));
            this._labelBack.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("_labelBack.ImeMode")));
            this._labelBack.Location = ((System.Drawing.Point) (resources.GetObject("_labelBack.Location")));
            this._labelBack.Name = "_labelBack";
            this._labelBack.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("_labelBack.RightToLeft")));
            this._labelBack.Size = ((System.Drawing.Size) (resources.GetObject("_labelBack.Size")));
            this._labelBack.TabIndex = ((int) (resources.GetObject("_labelBack.TabIndex")));
            this._labelBack.Text = resources.GetString("_labelBack.Text");
            this._labelBack.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_labelBack.TextAlign")));
            this._labelBack.Visible = ((bool) (resources.GetObject("_labelBack.Visible")));
            // 
            // _labelSize
            // 
            this._labelSize.AccessibleDescription = resources.GetString("_labelSize.AccessibleDescription");
            this._labelSize.AccessibleName = resources.GetString("_labelSize.AccessibleName");
            this._labelSize.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("_labelSize.Anchor")));
            this._labelSize.AutoSize = ((bool) (resources.GetObject("_labelSize.AutoSize")));
            this._labelSize.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("_labelSize.Dock")));
            this._labelSize.Enabled = ((bool) (resources.GetObject("_labelSize.Enabled")));
            this._labelSize.Font = ((System.Drawing.Font) (resources.GetObject("_labelSize.Font")));
            this._labelSize.Image = ((System.Drawing.Image) (resources.GetObject("_labelSize.Image")));
            this._labelSize.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_labelSize.ImageAlign")));
            this._labelSize.ImageIndex = ((int) (resources.GetObject("_labelSize.ImageIndex")));
            this._labelSize.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("_labelSize.ImeMode")));
            this._labelSize.Location = ((System.Drawing.Point) (resources.GetObject("_labelSize.Location")));
            this._labelSize.Name = "_labelSize";
            this._labelSize.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("_labelSize.RightToLeft")));
            this._labelSize.Size = ((System.Drawing.Size) (resources.GetObject("_labelSize.Size")));
            this._labelSize.TabIndex = ((int) (resources.GetObject("_labelSize.TabIndex")));
            this._labelSize.Text = resources.GetString("_labelSize.Text");
            this._labelSize.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_labelSize.TextAlign")));
            this._labelSize.Visible = ((bool) (resources.GetObject("_labelSize.Visible")));
            // 
            // _checkItalic
            // 
            this._checkItalic.AccessibleDescription = resources.GetString("_checkItalic.AccessibleDescription");
            this._checkItalic.AccessibleName = resources.GetString("_checkItalic.AccessibleName");
            this._checkItalic.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("_checkItalic.Anchor")));
            this._checkItalic.Appearance = ((System.Windows.Forms.Appearance) (resources.GetObject("_checkItalic.Appearance")));
            this._checkItalic.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("_checkItalic.BackgroundImage")));
            this._checkItalic.CheckAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_checkItalic.CheckAlign")));
            this._checkItalic.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("_checkItalic.Dock")));
            this._checkItalic.Enabled = ((bool) (resources.GetObject("_checkItalic.Enabled")));
            this._checkItalic.FlatStyle = ((System.Windows.Forms.FlatStyle) (resources.GetObject("_checkItalic.FlatStyle")));
            this._checkItalic.Font = ((System.Drawing.Font) (resources.GetObject("_checkItalic.Font")));
            this._checkItalic.Image = ((System.Drawing.Image) (resources.GetObject("_checkItalic.Image")));
            this._checkItalic.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_checkItalic.ImageAlign")));
            this._checkItalic.ImageIndex = ((int) (resources.GetObject("_checkItalic.ImageIndex")));
            this._checkItalic.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("_checkItalic.ImeMode")));
            this._checkItalic.Location = ((System.Drawing.Point) (resources.GetObject("_checkItalic.Location")));
            this._checkItalic.Name = "_checkItalic";
            this._checkItalic.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("_checkItalic.RightToLeft")));
            this._checkItalic.Size = ((System.Drawing.Size) (resources.GetObject("_checkItalic.Size")));
            this._checkItalic.TabIndex = ((int) (resources.GetObject("_checkItalic.TabIndex")));
            this._checkItalic.Text = resources.GetString("_checkItalic.Text");
            this._checkItalic.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_checkItalic.TextAlign")));
            this._checkItalic.Visible = ((bool) (resources.GetObject("_checkItalic.Visible")));
            this._checkItalic.CheckedChanged += new System.EventHandler(this._checkStyle_CheckedChanged);
            // 
            // _checkBold
            // 
            this._checkBold.AccessibleDescription = resources.GetString("_checkBold.AccessibleDescription");
            this._checkBold.AccessibleName = resources.GetString("_checkBold.AccessibleName");
            this._checkBold.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("_checkBold.Anchor")));
            this._checkBold.Appearance = ((System.Windows.Forms.Appearance) (resources.GetObject("_checkBold.Appearance")));
            this._checkBold.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("_checkBold.BackgroundImage")));
            this._checkBold.CheckAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_checkBold.CheckAlign")));
            this._checkBold.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("_checkBold.Dock")));
            this._checkBold.Enabled = ((bool) (resources.GetObject("_checkBold.Enabled")));
            this._checkBold.FlatStyle = ((System.Windows.Forms.FlatStyle) (resources.GetObject("_checkBold.FlatStyle")));
            this._checkBold.Font = ((System.Drawing.Font) (resources.GetObject("_checkBold.Font")));
            this._checkBold.Image = ((System.Drawing.Image) (resources.GetObject("_checkBold.Image")));
            this._checkBold.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_checkBold.ImageAlign")));
            this._checkBold.ImageIndex = ((int) (resources.GetObject("_checkBold.ImageIndex")));
            this._checkBold.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("_checkBold.ImeMode")));
            this._checkBold.Location = ((System.Drawing.Point) (resources.GetObject("_checkBold.Location")));
            this._checkBold.Name = "_checkBold";
            this._checkBold.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("_checkBold.RightToLeft")));
            this._checkBold.Size = ((System.Drawing.Size) (resources.GetObject("_checkBold.Size")));
            this._checkBold.TabIndex = ((int) (resources.GetObject("_checkBold.TabIndex")));
            this._checkBold.Text = resources.GetString("_checkBold.Text");
            this._checkBold.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_checkBold.TextAlign")));
            this._checkBold.Visible = ((bool) (resources.GetObject("_checkBold.Visible")));
            this._checkBold.CheckedChanged += new System.EventHandler(this._checkStyle_CheckedChanged);
            // 
            // _colorFore
            // 
            this._colorFore.AccessibleDescription = resources.GetString("_colorFore.AccessibleDescription");
            this._colorFore.AccessibleName = resources.GetString("_colorFore.AccessibleName");
            this._colorFore.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("_colorFore.Anchor")));
            this._colorFore.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("_colorFore.BackgroundImage")));
            this._colorFore.CenterColor = System.Drawing.Color.Black;
            this._colorFore.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("_colorFore.Dock")));
            this._colorFore.Enabled = ((bool) (resources.GetObject("_colorFore.Enabled")));
            this._colorFore.FlatStyle = ((System.Windows.Forms.FlatStyle) (resources.GetObject("_colorFore.FlatStyle")));
            this._colorFore.Font = ((System.Drawing.Font) (resources.GetObject("_colorFore.Font")));
            this._colorFore.Image = ((System.Drawing.Image) (resources.GetObject("_colorFore.Image")));
            this._colorFore.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_colorFore.ImageAlign")));
            this._colorFore.ImageIndex = ((int) (resources.GetObject("_colorFore.ImageIndex")));
            this._colorFore.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("_colorFore.ImeMode")));
            this._colorFore.Location = ((System.Drawing.Point) (resources.GetObject("_colorFore.Location")));
            this._colorFore.Name = "_colorFore";
            this._colorFore.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("_colorFore.RightToLeft")));
            this._colorFore.Size = ((System.Drawing.Size) (resources.GetObject("_colorFore.Size")));
            this._colorFore.TabIndex = ((int) (resources.GetObject("_colorFore.TabIndex")));
            this._colorFore.Text = resources.GetString("_colorFore.Text");
            this._colorFore.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_colorFore.TextAlign")));
            this._colorFore.Visible = ((bool) (resources.GetObject("_colorFore.Visible")));
            this._colorFore.OnColorChanged += new Zennelia.Controls.ColorButton.ColorChanged(this._colorFore_OnColorChanged);
            // 
            // _comboSpace
            // 
            this._comboSpace.AccessibleDescription = resources.GetString("_comboSpace.AccessibleDescription");
            this._comboSpace.AccessibleName = resources.GetString("_comboSpace.AccessibleName");
            this._comboSpace.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("_comboSpace.Anchor")));
            this._comboSpace.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("_comboSpace.BackgroundImage")));
            this._comboSpace.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("_comboSpace.Dock")));
            this._comboSpace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this._comboSpace.Enabled = ((bool) (resources.GetObject("_comboSpace.Enabled")));
            this._comboSpace.Font = ((System.Drawing.Font) (resources.GetObject("_comboSpace.Font")));
            this._comboSpace.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("_comboSpace.ImeMode")));
            this._comboSpace.IntegralHeight = ((bool) (resources.GetObject("_comboSpace.IntegralHeight")));
            this._comboSpace.ItemHeight = ((int) (resources.GetObject("_comboSpace.ItemHeight")));
            this._comboSpace.Items.AddRange(new object[] {
            resources.GetString("_comboSpace.Items"),
            resources.GetString("_comboSpace.Items1"),
            resources.GetString("_comboSpace.Items2"),
            resources.GetString("_comboSpace.Items3"),
            resources.GetString("_comboSpace.Items4"),
            resources.GetString("_comboSpace.Items5"),
            resources.GetString("_comboSpace.Items6"),
            resources.GetString("_comboSpace.Items7"),
            resources.GetString("_comboSpace.Items8"),
            resources.GetString("_comboSpace.Items9"),
            resources.GetString("_comboSpace.Items10"),
            resources.GetString("_comboSpace.Items11"),
            resources.GetString("_comboSpace.Items12")});
            this._comboSpace.Location = ((System.Drawing.Point) (resources.GetObject("_comboSpace.Location")));
            this._comboSpace.MaxDropDownItems = ((int) (resources.GetObject("_comboSpace.MaxDropDownItems")));
            this._comboSpace.MaxLength = ((int) (resources.GetObject("_comboSpace.MaxLength")));
            this._comboSpace.Name = "_comboSpace";
            this._comboSpace.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("_comboSpace.RightToLeft")));
            this._comboSpace.Size = ((System.Drawing.Size) (resources.GetObject("_comboSpace.Size")));
            this._comboSpace.TabIndex = ((int) (resources.GetObject("_comboSpace.TabIndex")));
            this._comboSpace.Text = resources.GetString("_comboSpace.Text");
            this._comboSpace.Visible = ((bool) (resources.GetObject("_comboSpace.Visible")));
            this._comboSpace.SelectedIndexChanged += new System.EventHandler(this._comboSpace_SelectedIndexChanged);
            // 
            // _labelFore
            // 
            this._labelFore.AccessibleDescription = resources.GetString("_labelFore.AccessibleDescription");
            this._labelFore.AccessibleName = resources.GetString("_labelFore.AccessibleName");
            this._labelFore.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("_labelFore.Anchor")));
            this._labelFore.AutoSize = ((bool) (resources.GetObject("_labelFore.AutoSize")));
            this._labelFore.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("_labelFore.Dock")));
            this._labelFore.Enabled = ((bool) (resources.GetObject("_labelFore.Enabled")));
            this._labelFore.Font = ((System.Drawing.Font) (resources.GetObject("_labelFore.Font")));
            this._labelFore.Image = ((System.Drawing.Image) (resources.GetObject("_labelFore.Image")));
            this._labelFore.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_labelFore.ImageAlign")));
            this._labelFore.ImageIndex = ((int) (resources.GetObject("_labelFore.ImageIndex")));
            this._labelFore.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("_labelFore.ImeMode")));
            this._labelFore.Location = ((System.Drawing.Point) (resources.GetObject("_labelFore.Location")));
            this._labelFore.Name = "_labelFore";
            this._labelFore.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("_labelFore.RightToLeft")));
            this._labelFore.Size = ((System.Drawing.Size) (resources.GetObject("_labelFore.Size")));
            this._labelFore.TabIndex = ((int) (resources.GetObject("_labelFore.TabIndex")));
            this._labelFore.Text = resources.GetString("_labelFore.Text");
            this._labelFore.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("_labelFore.TextAlign")));
            this._labelFore.Visible = ((bool) (resources.GetObject("_labelFore.Visible")));
            // 
            // StyleControl
            // 
            this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
            this.AccessibleName = resources.GetString("$this.AccessibleName");
            this.AutoScroll = ((bool) (resources.GetObject("$this.AutoScroll")));
            this.AutoScrollMargin = ((System.Drawing.Size) (resources.GetObject("$this.AutoScrollMargin")));
            this.AutoScrollMinSize = ((System.Drawing.Size) (resources.GetObject("$this.AutoScrollMinSize")));
            this.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("$this.BackgroundImage")));
            this.Controls.Add(this._groupBox);
            this.Enabled = ((bool) (resources.GetObject("$this.Enabled")));
            this.Font = ((System.Drawing.Font) (resources.GetObject("$this.Font")));
            this.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("$this.ImeMode")));
            this.Location = ((System.Drawing.Point) (resources.GetObject("$this.Location")));
            this.Name = "StyleControl";
            this.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("$this.RightToLeft")));
            this.Size = ((System.Drawing.Size) (resources.GetObject("$this.Size")));
            this.Load += new System.EventHandler(this.StyleControl_Load);
            this.Leave += new System.EventHandler(this.StyleControl_Leave);
            this._groupBox.ResumeLayout(false);
            this.ResumeLayout(false);
        }


        #endregion
		#region Properties...

		/// <summary>
		/// Reading has a side effect: GetStyle may replace _style, so the getter can return a
		/// different instance than was assigned. The setter only stores the value; the child
		/// controls are filled from it only by SetStyle on Load.
		/// </summary>
		public Style Style {
			get {
                this.GetStyle();
                return _style;
			}
			set {
				_style = value; 
			}
		}

        [System.ComponentModel.Description("Grösse dea Fonts"),
        System.ComponentModel.Category("Behavior"),
        System.ComponentModel.DefaultValue(13)]
        public int MaxSize {
            get { 
                return _maxSize; 
            }
            // Rebuilds the size list from 8 up to _maxSize - 1. For example, 12 gives 8, 9, 10,
            // 11, and any value of 8 or less leaves the list empty. It also replaces the designer
            // items.
            set {
                _maxSize = value; 
                _comboSize.Items.Clear();
                for (int i=8; i<_maxSize; i++) {
                    _comboSize.Items.Add(i.ToString());
                }
                _fontDialog.MaxSize = _maxSize;
            }
        }

        [System.ComponentModel.Description("Grösse des aktuell eingestellten Fonts"),
        System.ComponentModel.Category("Behavior")]
        public float FontSize {
            // Reads the live preview font, not the stored Style.
            get
            {
                return _labelSample.Font.Size;
            }
            set
            {
                // Goes through CreateFont, so OnFontSizeChanged fires; the change counts as a
                // modification unless _init is set.
                this.CreateFont(value);
                this.SetModified();
            }
        }

        [System.ComponentModel.Category("Behavior"), 
        System.ComponentModel.Description("Nur Fonts mit fester Buchstabenbreite")]
        public bool FixedPitchOnly {
            get { 
                return _fixedPitchOnly; 
            }
            set {
                _fixedPitchOnly = value; 
            }
        }

        [System.ComponentModel.Category("Behavior"), 
        System.ComponentModel.Description("Hintergrundfarbe anzeigen ?")]
        public bool BackColorVisible {
            // The getter reads only the button; the setter toggles the button and its label
            // together.
            get { 
                return _colorBack.Visible; 
            }
            set {
                _labelBack.Visible = value;
                _colorBack.Visible = value;
            }
        }

        [System.ComponentModel.Description("Fontfarbe anzeigen ?"),
        System.ComponentModel.Category("Behavior")]
        public bool FontColorVisible {
            get { 
                return _colorFore.Visible; 
            }
            set {
                _colorFore.Visible  = value;
                _labelFore.Visible = value;
            }
        }

        [System.ComponentModel.Description("Zeilenabstand anzeigen ?"),
        System.ComponentModel.Category("Behavior")]
        public bool SpaceVisible {
            // Hides or shows the spacing label, combo and unit label as one group.
            get {
                return _comboSpace.Visible;
            }
            set {
                _labelSpace.Visible = value;
                _comboSpace.Visible = value;
                _labelUnit.Visible = value;
            }
        }

        [System.ComponentModel.Description("Zeilenabstand anzeigen ?"),
        System.ComponentModel.Category("Behavior")]
        public bool FontVisible {
            // Covers the font button, size combo and size label; the bold and italic boxes are not
            // affected.
            get {
                return _buttonFont.Visible;
            }
            set {
                _buttonFont.Visible = value;
                _comboSize.Visible = value;
                _labelSize.Visible = value;
            }
        }

        public string Title {
            get {
                return _groupBox.Text;
            }
            set {
                _groupBox.Text = value;
            }
        }

        #endregion
		#region Privates...

        /// <summary>
        /// Does nothing when no Style is set. _init is held so the check box, size and spacing
        /// writes, which fire handlers that call SetModified, leave _modified false.
        /// </summary>
        private void SetStyle() {
            if (_style != null) {
                _init = true;
                this.SetFont(_style.Font);
                _colorFore.CenterColor = _style.TextColor;
                _colorBack.CenterColor = _style.BackColor;
                _labelSample.BackColor = _style.BackColor;
                _labelSample.ForeColor = _style.TextColor;

                // LineSpacing is kept in tenths, so a stored 12 shows as "1.2"; GetStyle
                // multiplies by 10 on the way back.
                double dSpace  = _style.LineSpacing * 0.1;
                string s = string.Format(Facilities.PointFormatter, "{0:0.0}", dSpace);
                _comboSpace.Text = s;
                _init = false;
            }
        }

        /// <summary>
        /// Order matters. Setting the check boxes can fire CreateFont using the old sample font,
        /// then the real font replaces it. Setting the size text then triggers another CreateFont
        /// with the new family and the checked style.
        /// </summary>
        private void SetFont(Font font) {
            _checkItalic.Checked = font.Italic;
            _checkBold.Checked   = font.Bold;
            _labelSample.Font    = font;
            _labelSample.Text    = font.Name;
            // Written with the current culture, which matches the float.TryParse in
            // _comboSize_TextChanged.
            _comboSize.Text      = font.Size.ToString();
        }

        private void SetModified() {
            if (!_init) {
                _modified = true;
            }
        }

        /// <summary>
        /// Creates a new Style from the current one, so the previously returned instance is not
        /// altered. The spacing text must parse under Facilities.PointFormatter.
        /// </summary>
        private void GetStyle() {
            if (_modified && _style != null) {
                _style = new Style(_style);
                _style.Font = _labelSample.Font;
                _style.TextColor = _labelSample.ForeColor;
                _style.BackColor = _labelSample.BackColor;

                // The value is truncated to whole tenths. For example, "1.5" gives 15.0f.
                _style.LineSpacing = (float)((int)(double.Parse(_comboSpace.Text, Facilities.PointFormatter) * 10.0));
                _modified = false;
            }
        }

        /// <summary>
        /// Keeps only the family name and rebuilds the style from the two check boxes, so the
        /// font's other style flags are not carried over.
        /// </summary>
        private void CreateFont(float size) {
            string     name  = _labelSample.Font.FontFamily.Name;
            FontStyle  style = FontStyle.Regular;
            
            if (_checkBold.Checked) {
                style |= FontStyle.Bold;
            }
            if (_checkItalic.Checked) {
                style |= FontStyle.Italic;
            }
            _labelSample.Font = new Font(name, size, style);
            if (OnFontSizeChanged!=null) OnFontSizeChanged(this, System.EventArgs.Empty);
        }

        #endregion
        #region Event-Handler...

        /// <summary>
        /// Fills the controls from the assigned Style once the control loads.
        /// </summary>
        private void StyleControl_Load(object sender, System.EventArgs e) {
            this.SetStyle();
        }

        /// <summary>
        /// Commits pending edits to _style when focus leaves the control.
        /// </summary>
        private void StyleControl_Leave(object sender, System.EventArgs e) {
            this.GetStyle();
        }

        /// <summary>
        /// The dialog starts from the current preview font and foreground colour.
        /// </summary>
        private void _buttonFont_Click(object sender, System.EventArgs e) {
            _fontDialog.Color      = _colorFore.CenterColor;
            _fontDialog.Font       = new Font(_labelSample.Font,_labelSample.Font.Style);
            _fontDialog.FixedPitchOnly = _fixedPitchOnly;
            _fontDialog.MaxSize    = _maxSize;
            if (_fontDialog.ShowDialog() == DialogResult.OK) {
                _labelSample.Font = _fontDialog.Font;
                _labelSample.ForeColor = _fontDialog.Color;
                _colorFore.CenterColor = _fontDialog.Color;
                // These writes fire the check box and size handlers, which rebuild the sample font
                // through CreateFont and mark the control modified.
                _checkBold.Checked = _fontDialog.Font.Bold;
                _checkItalic.Checked = _fontDialog.Font.Italic;
                _comboSize.Text = _fontDialog.Font.Size.ToString();
                _labelSample.Text = _labelSample.Font.Name;
                this.SetModified();
            }
        }

        /// <summary>
        /// Copies both colour buttons into the preview.
        /// </summary>
        private void UpdateSample() {
            _labelSample.BackColor = _colorBack.CenterColor;    
            _labelSample.ForeColor = _colorFore.CenterColor;    
        }

        private void _colorFore_OnColorChanged(object sender, System.EventArgs e) {

            _labelSample.ForeColor = _colorFore.CenterColor;

            SetModified();
        }

        private void _colorBack_OnColorChanged(object sender, System.EventArgs e) {

            _labelSample.BackColor = _colorBack.CenterColor;

            SetModified();
        }

        private void _checkStyle_CheckedChanged(object sender, System.EventArgs e) {
            this.CreateFont(_labelSample.Font.Size);                    
            this.SetModified();
        }

        private void _comboSize_TextChanged(object sender, System.EventArgs e) {
            float f;
            // Empty, unparsable or non-positive text, such as "" or "0" while typing, leaves the
            // font unchanged.
            if (!float.TryParse(_comboSize.Text, out f) || f <= 0) {
                return;
            }
            this.CreateFont(f);                    
            this.SetModified();
        }
        /// <summary>
        /// Only flags the change; GetStyle reads the spacing text later.
        /// </summary>
        private void _comboSpace_SelectedIndexChanged(object sender, System.EventArgs e) {
            this.SetModified();
        }
        #endregion

        #region ISupportInitialize

        /// <summary>
        /// Brackets initialization so property changes made in between do not set _modified.
        /// </summary>
        public void BeginInit() {
            _init = true;
        }

        public void EndInit() {
            _init = false;
        }

        #endregion
    }
}
