/*
 * A settings panel that edits page margins in millimetres and a page border made of sides, width
 * and colour. On Load, SetValues copies the assigned Margins and Border into the controls, and
 * then Modified is cleared. Control events set Modified again, and the Margins and Border getters
 * rebuild their values from the controls only while Modified is set.
 */
using System;
using System.Drawing.Printing;
using System.Windows.Forms;
using Zennelia;
using Zennelia.Common;
using Zennelia.Controls;
using Zennelia.Printing;

namespace AlvaNo.Document.Dialog.Layout
{
	public class PanelMargins : ButtonListPanel
	{
		/// <summary>
		/// Scales the border width for the thickness control: a width of 0.5 is shown as 5 and read
		/// back as 5 / 10 = 0.5.
		/// </summary>
		private const int FACTOR10 = 10;

		private Border _border;
		private Margins _margins;
		private NumericUpDown _upDownLeft;
		private Label _labelLeft;
		private Label _labelTop;
		private NumericUpDown _upDownTop;
		private Label _labelRight;
		private NumericUpDown _upDownRight;
		private Label _labelBottom;
		private NumericUpDown _upDownBottom;
		private ColorButton _colorFrame;
		private NumericUpDown _numericThick;
		private Label label1;
		private Label _labelColor;
		private Label _labelThick;
		private CheckBox _checkFrmLeft;
		private CheckBox _checkFrmRight;
		private CheckBox _checkFrmBottom;
		private CheckBox _checkFrmTop;
		private RoundGroupBox _groupMargins;
		private RoundGroupBox _groupBorder;
		private System.ComponentModel.IContainer components;


		public PanelMargins()
		{
			InitializeComponent();
			this._border = null;
			this._margins = null;
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region component designer

		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(PanelMargins));
			this._upDownLeft = new System.Windows.Forms.NumericUpDown();
			this._labelLeft = new System.Windows.Forms.Label();
			this._labelTop = new System.Windows.Forms.Label();
			this._upDownTop = new System.Windows.Forms.NumericUpDown();
			this._labelRight = new System.Windows.Forms.Label();
			this._upDownRight = new System.Windows.Forms.NumericUpDown();
			this._labelBottom = new System.Windows.Forms.Label();
			this._upDownBottom = new System.Windows.Forms.NumericUpDown();
			this._checkFrmLeft = new System.Windows.Forms.CheckBox();
			this._colorFrame = new Zennelia.Controls.ColorButton();
			this._numericThick = new System.Windows.Forms.NumericUpDown();
			this.label1 = new System.Windows.Forms.Label();
			this._labelColor = new System.Windows.Forms.Label();
			this._labelThick = new System.Windows.Forms.Label();
			this._checkFrmRight = new System.Windows.Forms.CheckBox();
			this._checkFrmBottom = new System.Windows.Forms.CheckBox();
			this._checkFrmTop = new System.Windows.Forms.CheckBox();
			this._groupMargins = new Zennelia.Controls.RoundGroupBox();
			this._groupBorder = new Zennelia.Controls.RoundGroupBox();
			((System.ComponentModel.ISupportInitialize)(this._upDownLeft)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this._upDownTop)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this._upDownRight)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this._upDownBottom)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this._numericThick)).BeginInit();
			this._groupMargins.SuspendLayout();
			this._groupBorder.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
			this.SuspendLayout();
			// 
			// _upDownLeft
			// 
			this._upDownLeft.AccessibleDescription = resources.GetString("_upDownLeft.AccessibleDescription");
			this._upDownLeft.AccessibleName = resources.GetString("_upDownLeft.AccessibleName");
			this._upDownLeft.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_upDownLeft.Anchor")));
			this._upDownLeft.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_upDownLeft.Dock")));
			this._upDownLeft.Enabled = ((bool)(resources.GetObject("_upDownLeft.Enabled")));
			this._upDownLeft.Font = ((System.Drawing.Font)(resources.GetObject("_upDownLeft.Font")));
			this._upDownLeft.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_upDownLeft.ImeMode")));
			this._upDownLeft.Location = ((System.Drawing.Point)(resources.GetObject("_upDownLeft.Location")));
			this._upDownLeft.Name = "_upDownLeft";
			this._upDownLeft.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_upDownLeft.RightToLeft")));
			this._upDownLeft.Size = ((System.Drawing.Size)(resources.GetObject("_upDownLeft.Size")));
			this._upDownLeft.TabIndex = ((int)(resources.GetObject("_upDownLeft.TabIndex")));
			this._upDownLeft.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_upDownLeft.TextAlign")));
			this._upDownLeft.ThousandsSeparator = ((bool)(resources.GetObject("_upDownLeft.ThousandsSeparator")));
			this._upDownLeft.UpDownAlign = ((System.Windows.Forms.LeftRightAlignment)(resources.GetObject("_upDownLeft.UpDownAlign")));
			this._upDownLeft.Visible = ((bool)(resources.GetObject("_upDownLeft.Visible")));
			this._upDownLeft.ValueChanged += new System.EventHandler(this._control_ValueChanged);
			this._upDownLeft.Leave += new System.EventHandler(this._upDown_Leave);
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
			// _upDownTop
			// 
			this._upDownTop.AccessibleDescription = resources.GetString("_upDownTop.AccessibleDescription");
			this._upDownTop.AccessibleName = resources.GetString("_upDownTop.AccessibleName");
			this._upDownTop.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_upDownTop.Anchor")));
			this._upDownTop.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_upDownTop.Dock")));
			this._upDownTop.Enabled = ((bool)(resources.GetObject("_upDownTop.Enabled")));
			this._upDownTop.Font = ((System.Drawing.Font)(resources.GetObject("_upDownTop.Font")));
			this._upDownTop.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_upDownTop.ImeMode")));
			this._upDownTop.Location = ((System.Drawing.Point)(resources.GetObject("_upDownTop.Location")));
			this._upDownTop.Name = "_upDownTop";
			this._upDownTop.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_upDownTop.RightToLeft")));
			this._upDownTop.Size = ((System.Drawing.Size)(resources.GetObject("_upDownTop.Size")));
			this._upDownTop.TabIndex = ((int)(resources.GetObject("_upDownTop.TabIndex")));
			this._upDownTop.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_upDownTop.TextAlign")));
			this._upDownTop.ThousandsSeparator = ((bool)(resources.GetObject("_upDownTop.ThousandsSeparator")));
			this._upDownTop.UpDownAlign = ((System.Windows.Forms.LeftRightAlignment)(resources.GetObject("_upDownTop.UpDownAlign")));
			this._upDownTop.Visible = ((bool)(resources.GetObject("_upDownTop.Visible")));
			this._upDownTop.ValueChanged += new System.EventHandler(this._control_ValueChanged);
			this._upDownTop.Leave += new System.EventHandler(this._upDown_Leave);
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
			// _upDownRight
			// 
			this._upDownRight.AccessibleDescription = resources.GetString("_upDownRight.AccessibleDescription");
			this._upDownRight.AccessibleName = resources.GetString("_upDownRight.AccessibleName");
			this._upDownRight.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_upDownRight.Anchor")));
			this._upDownRight.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_upDownRight.Dock")));
			this._upDownRight.Enabled = ((bool)(resources.GetObject("_upDownRight.Enabled")));
			this._upDownRight.Font = ((System.Drawing.Font)(resources.GetObject("_upDownRight.Font")));
			this._upDownRight.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_upDownRight.ImeMode")));
			this._upDownRight.Location = ((System.Drawing.Point)(resources.GetObject("_upDownRight.Location")));
			this._upDownRight.Name = "_upDownRight";
			this._upDownRight.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_upDownRight.RightToLeft")));
			this._upDownRight.Size = ((System.Drawing.Size)(resources.GetObject("_upDownRight.Size")));
			this._upDownRight.TabIndex = ((int)(resources.GetObject("_upDownRight.TabIndex")));
			this._upDownRight.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_upDownRight.TextAlign")));
			this._upDownRight.ThousandsSeparator = ((bool)(resources.GetObject("_upDownRight.ThousandsSeparator")));
			this._upDownRight.UpDownAlign = ((System.Windows.Forms.LeftRightAlignment)(resources.GetObject("_upDownRight.UpDownAlign")));
			this._upDownRight.Visible = ((bool)(resources.GetObject("_upDownRight.Visible")));
			this._upDownRight.ValueChanged += new System.EventHandler(this._control_ValueChanged);
			this._upDownRight.Leave += new System.EventHandler(this._upDown_Leave);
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
			// _upDownBottom
			// 
			this._upDownBottom.AccessibleDescription = resources.GetString("_upDownBottom.AccessibleDescription");
			this._upDownBottom.AccessibleName = resources.GetString("_upDownBottom.AccessibleName");
			this._upDownBottom.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_upDownBottom.Anchor")));
			this._upDownBottom.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_upDownBottom.Dock")));
			this._upDownBottom.Enabled = ((bool)(resources.GetObject("_upDownBottom.Enabled")));
			this._upDownBottom.Font = ((System.Drawing.Font)(resources.GetObject("_upDownBottom.Font")));
			this._upDownBottom.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_upDownBottom.ImeMode")));
			this._upDownBottom.Location = ((System.Drawing.Point)(resources.GetObject("_upDownBottom.Location")));
			this._upDownBottom.Name = "_upDownBottom";
			this._upDownBottom.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_upDownBottom.RightToLeft")));
			this._upDownBottom.Size = ((System.Drawing.Size)(resources.GetObject("_upDownBottom.Size")));
			this._upDownBottom.TabIndex = ((int)(resources.GetObject("_upDownBottom.TabIndex")));
			this._upDownBottom.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_upDownBottom.TextAlign")));
			this._upDownBottom.ThousandsSeparator = ((bool)(resources.GetObject("_upDownBottom.ThousandsSeparator")));
			this._upDownBottom.UpDownAlign = ((System.Windows.Forms.LeftRightAlignment)(resources.GetObject("_upDownBottom.UpDownAlign")));
			this._upDownBottom.Visible = ((bool)(resources.GetObject("_upDownBottom.Visible")));
			this._upDownBottom.ValueChanged += new System.EventHandler(this._control_ValueChanged);
			this._upDownBottom.Leave += new System.EventHandler(this._upDown_Leave);
			// 
			// _checkFrmLeft
			// 
			this._checkFrmLeft.AccessibleDescription = resources.GetString("_checkFrmLeft.AccessibleDescription");
			this._checkFrmLeft.AccessibleName = resources.GetString("_checkFrmLeft.AccessibleName");
			this._checkFrmLeft.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkFrmLeft.Anchor")));
			this._checkFrmLeft.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkFrmLeft.Appearance")));
			this._checkFrmLeft.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkFrmLeft.BackgroundImage")));
			this._checkFrmLeft.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFrmLeft.CheckAlign")));
			this._checkFrmLeft.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkFrmLeft.Dock")));
			this._checkFrmLeft.Enabled = ((bool)(resources.GetObject("_checkFrmLeft.Enabled")));
			this._checkFrmLeft.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkFrmLeft.FlatStyle")));
			this._checkFrmLeft.Font = ((System.Drawing.Font)(resources.GetObject("_checkFrmLeft.Font")));
			this._checkFrmLeft.Image = ((System.Drawing.Image)(resources.GetObject("_checkFrmLeft.Image")));
			this._checkFrmLeft.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFrmLeft.ImageAlign")));
			this._checkFrmLeft.ImageIndex = ((int)(resources.GetObject("_checkFrmLeft.ImageIndex")));
			this._checkFrmLeft.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkFrmLeft.ImeMode")));
			this._checkFrmLeft.Location = ((System.Drawing.Point)(resources.GetObject("_checkFrmLeft.Location")));
			this._checkFrmLeft.Name = "_checkFrmLeft";
			this._checkFrmLeft.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkFrmLeft.RightToLeft")));
			this._checkFrmLeft.Size = ((System.Drawing.Size)(resources.GetObject("_checkFrmLeft.Size")));
			this._checkFrmLeft.TabIndex = ((int)(resources.GetObject("_checkFrmLeft.TabIndex")));
			this._checkFrmLeft.Text = resources.GetString("_checkFrmLeft.Text");
			this._checkFrmLeft.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFrmLeft.TextAlign")));
			this._checkFrmLeft.Visible = ((bool)(resources.GetObject("_checkFrmLeft.Visible")));
			this._checkFrmLeft.CheckedChanged += new System.EventHandler(this._control_ValueChanged);
			// 
			// _colorFrame
			// 
			this._colorFrame.AccessibleDescription = resources.GetString("_colorFrame.AccessibleDescription");
			this._colorFrame.AccessibleName = resources.GetString("_colorFrame.AccessibleName");
			this._colorFrame.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_colorFrame.Anchor")));
			this._colorFrame.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_colorFrame.BackgroundImage")));
			this._colorFrame.CenterColor = System.Drawing.Color.Black;
			this._colorFrame.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_colorFrame.Dock")));
			this._colorFrame.Enabled = ((bool)(resources.GetObject("_colorFrame.Enabled")));
			this._colorFrame.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_colorFrame.FlatStyle")));
			this._colorFrame.Font = ((System.Drawing.Font)(resources.GetObject("_colorFrame.Font")));
			this._colorFrame.Image = ((System.Drawing.Image)(resources.GetObject("_colorFrame.Image")));
			this._colorFrame.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_colorFrame.ImageAlign")));
			this._colorFrame.ImageIndex = ((int)(resources.GetObject("_colorFrame.ImageIndex")));
			this._colorFrame.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_colorFrame.ImeMode")));
			this._colorFrame.Location = ((System.Drawing.Point)(resources.GetObject("_colorFrame.Location")));
			this._colorFrame.Name = "_colorFrame";
			this._colorFrame.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_colorFrame.RightToLeft")));
			this._colorFrame.Size = ((System.Drawing.Size)(resources.GetObject("_colorFrame.Size")));
			this._colorFrame.TabIndex = ((int)(resources.GetObject("_colorFrame.TabIndex")));
			this._colorFrame.Text = resources.GetString("_colorFrame.Text");
			this._colorFrame.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_colorFrame.TextAlign")));
			this._colorFrame.Visible = ((bool)(resources.GetObject("_colorFrame.Visible")));
			this._colorFrame.OnColorChanged += new Zennelia.Controls.ColorButton.ColorChanged(this._control_ValueChanged);
			// 
			// _numericThick
			// 
			this._numericThick.AccessibleDescription = resources.GetString("_numericThick.AccessibleDescription");
			this._numericThick.AccessibleName = resources.GetString("_numericThick.AccessibleName");
			this._numericThick.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_numericThick.Anchor")));
			this._numericThick.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_numericThick.Dock")));
			this._numericThick.Enabled = ((bool)(resources.GetObject("_numericThick.Enabled")));
			this._numericThick.Font = ((System.Drawing.Font)(resources.GetObject("_numericThick.Font")));
			this._numericThick.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_numericThick.ImeMode")));
			this._numericThick.Location = ((System.Drawing.Point)(resources.GetObject("_numericThick.Location")));
			this._numericThick.Name = "_numericThick";
			this._numericThick.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_numericThick.RightToLeft")));
			this._numericThick.Size = ((System.Drawing.Size)(resources.GetObject("_numericThick.Size")));
			this._numericThick.TabIndex = ((int)(resources.GetObject("_numericThick.TabIndex")));
			this._numericThick.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_numericThick.TextAlign")));
			this._numericThick.ThousandsSeparator = ((bool)(resources.GetObject("_numericThick.ThousandsSeparator")));
			this._numericThick.UpDownAlign = ((System.Windows.Forms.LeftRightAlignment)(resources.GetObject("_numericThick.UpDownAlign")));
			this._numericThick.Visible = ((bool)(resources.GetObject("_numericThick.Visible")));
			this._numericThick.ValueChanged += new System.EventHandler(this._control_ValueChanged);
			// 
			// label1
			// 
			this.label1.AccessibleDescription = resources.GetString("label1.AccessibleDescription");
			this.label1.AccessibleName = resources.GetString("label1.AccessibleName");
			this.label1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("label1.Anchor")));
			this.label1.AutoSize = ((bool)(resources.GetObject("label1.AutoSize")));
			this.label1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("label1.Dock")));
			this.label1.Enabled = ((bool)(resources.GetObject("label1.Enabled")));
			this.label1.Font = ((System.Drawing.Font)(resources.GetObject("label1.Font")));
			this.label1.Image = ((System.Drawing.Image)(resources.GetObject("label1.Image")));
			this.label1.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("label1.ImageAlign")));
			this.label1.ImageIndex = ((int)(resources.GetObject("label1.ImageIndex")));
			this.label1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("label1.ImeMode")));
			this.label1.Location = ((System.Drawing.Point)(resources.GetObject("label1.Location")));
			this.label1.Name = "label1";
			this.label1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("label1.RightToLeft")));
			this.label1.Size = ((System.Drawing.Size)(resources.GetObject("label1.Size")));
			this.label1.TabIndex = ((int)(resources.GetObject("label1.TabIndex")));
			this.label1.Text = resources.GetString("label1.Text");
			this.label1.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("label1.TextAlign")));
			this.label1.Visible = ((bool)(resources.GetObject("label1.Visible")));
			// 
			// _labelColor
			// 
			this._labelColor.AccessibleDescription = resources.GetString("_labelColor.AccessibleDescription");
			this._labelColor.AccessibleName = resources.GetString("_labelColor.AccessibleName");
			this._labelColor.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelColor.Anchor")));
			this._labelColor.AutoSize = ((bool)(resources.GetObject("_labelColor.AutoSize")));
			this._labelColor.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelColor.Dock")));
			this._labelColor.Enabled = ((bool)(resources.GetObject("_labelColor.Enabled")));
			this._labelColor.Font = ((System.Drawing.Font)(resources.GetObject("_labelColor.Font")));
			this._labelColor.Image = ((System.Drawing.Image)(resources.GetObject("_labelColor.Image")));
			this._labelColor.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelColor.ImageAlign")));
			this._labelColor.ImageIndex = ((int)(resources.GetObject("_labelColor.ImageIndex")));
			this._labelColor.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelColor.ImeMode")));
			this._labelColor.Location = ((System.Drawing.Point)(resources.GetObject("_labelColor.Location")));
			this._labelColor.Name = "_labelColor";
			this._labelColor.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelColor.RightToLeft")));
			this._labelColor.Size = ((System.Drawing.Size)(resources.GetObject("_labelColor.Size")));
			this._labelColor.TabIndex = ((int)(resources.GetObject("_labelColor.TabIndex")));
			this._labelColor.Text = resources.GetString("_labelColor.Text");
			this._labelColor.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelColor.TextAlign")));
			this._labelColor.Visible = ((bool)(resources.GetObject("_labelColor.Visible")));
			// 
			// _labelThick
			// 
			this._labelThick.AccessibleDescription = resources.GetString("_labelThick.AccessibleDescription");
			this._labelThick.AccessibleName = resources.GetString("_labelThick.AccessibleName");
			this._labelThick.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelThick.Anchor")));
			this._labelThick.AutoSize = ((bool)(resources.GetObject("_labelThick.AutoSize")));
			this._labelThick.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelThick.Dock")));
			this._labelThick.Enabled = ((bool)(resources.GetObject("_labelThick.Enabled")));
			this._labelThick.Font = ((System.Drawing.Font)(resources.GetObject("_labelThick.Font")));
			this._labelThick.Image = ((System.Drawing.Image)(resources.GetObject("_labelThick.Image")));
			this._labelThick.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelThick.ImageAlign")));
			this._labelThick.ImageIndex = ((int)(resources.GetObject("_labelThick.ImageIndex")));
			this._labelThick.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelThick.ImeMode")));
			this._labelThick.Location = ((System.Drawing.Point)(resources.GetObject("_labelThick.Location")));
			this._labelThick.Name = "_labelThick";
			this._labelThick.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelThick.RightToLeft")));
			this._labelThick.Size = ((System.Drawing.Size)(resources.GetObject("_labelThick.Size")));
			this._labelThick.TabIndex = ((int)(resources.GetObject("_labelThick.TabIndex")));
			this._labelThick.Text = resources.GetString("_labelThick.Text");
			this._labelThick.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelThick.TextAlign")));
			this._labelThick.Visible = ((bool)(resources.GetObject("_labelThick.Visible")));
			// 
			// _checkFrmRight
			// 
			this._checkFrmRight.AccessibleDescription = resources.GetString("_checkFrmRight.AccessibleDescription");
			this._checkFrmRight.AccessibleName = resources.GetString("_checkFrmRight.AccessibleName");
			this._checkFrmRight.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkFrmRight.Anchor")));
			this._checkFrmRight.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkFrmRight.Appearance")));
			this._checkFrmRight.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkFrmRight.BackgroundImage")));
			this._checkFrmRight.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFrmRight.CheckAlign")));
			this._checkFrmRight.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkFrmRight.Dock")));
			this._checkFrmRight.Enabled = ((bool)(resources.GetObject("_checkFrmRight.Enabled")));
			this._checkFrmRight.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkFrmRight.FlatStyle")));
			this._checkFrmRight.Font = ((System.Drawing.Font)(resources.GetObject("_checkFrmRight.Font")));
			this._checkFrmRight.Image = ((System.Drawing.Image)(resources.GetObject("_checkFrmRight.Image")));
			this._checkFrmRight.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFrmRight.ImageAlign")));
			this._checkFrmRight.ImageIndex = ((int)(resources.GetObject("_checkFrmRight.ImageIndex")));
			this._checkFrmRight.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkFrmRight.ImeMode")));
			this._checkFrmRight.Location = ((System.Drawing.Point)(resources.GetObject("_checkFrmRight.Location")));
			this._checkFrmRight.Name = "_checkFrmRight";
			this._checkFrmRight.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkFrmRight.RightToLeft")));
			this._checkFrmRight.Size = ((System.Drawing.Size)(resources.GetObject("_checkFrmRight.Size")));
			this._checkFrmRight.TabIndex = ((int)(resources.GetObject("_checkFrmRight.TabIndex")));
			this._checkFrmRight.Text = resources.GetString("_checkFrmRight.Text");
			this._checkFrmRight.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFrmRight.TextAlign")));
			this._checkFrmRight.Visible = ((bool)(resources.GetObject("_checkFrmRight.Visible")));
			this._checkFrmRight.CheckedChanged += new System.EventHandler(this._control_ValueChanged);
			// 
			// _checkFrmBottom
			// 
			this._checkFrmBottom.AccessibleDescription = resources.GetString("_checkFrmBottom.AccessibleDescription");
			this._checkFrmBottom.AccessibleName = resources.GetString("_checkFrmBottom.AccessibleName");
			this._checkFrmBottom.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkFrmBottom.Anchor")));
			this._checkFrmBottom.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkFrmBottom.Appearance")));
			this._checkFrmBottom.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkFrmBottom.BackgroundImage")));
			this._checkFrmBottom.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFrmBottom.CheckAlign")));
			this._checkFrmBottom.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkFrmBottom.Dock")));
			this._checkFrmBottom.Enabled = ((bool)(resources.GetObject("_checkFrmBottom.Enabled")));
			this._checkFrmBottom.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkFrmBottom.FlatStyle")));
			this._checkFrmBottom.Font = ((System.Drawing.Font)(resources.GetObject("_checkFrmBottom.Font")));
			this._checkFrmBottom.Image = ((System.Drawing.Image)(resources.GetObject("_checkFrmBottom.Image")));
			this._checkFrmBottom.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFrmBottom.ImageAlign")));
			this._checkFrmBottom.ImageIndex = ((int)(resources.GetObject("_checkFrmBottom.ImageIndex")));
			this._checkFrmBottom.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkFrmBottom.ImeMode")));
			this._checkFrmBottom.Location = ((System.Drawing.Point)(resources.GetObject("_checkFrmBottom.Location")));
			this._checkFrmBottom.Name = "_checkFrmBottom";
			this._checkFrmBottom.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkFrmBottom.RightToLeft")));
			this._checkFrmBottom.Size = ((System.Drawing.Size)(resources.GetObject("_checkFrmBottom.Size")));
			this._checkFrmBottom.TabIndex = ((int)(resources.GetObject("_checkFrmBottom.TabIndex")));
			this._checkFrmBottom.Text = resources.GetString("_checkFrmBottom.Text");
			this._checkFrmBottom.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFrmBottom.TextAlign")));
			this._checkFrmBottom.Visible = ((bool)(resources.GetObject("_checkFrmBottom.Visible")));
			this._checkFrmBottom.CheckedChanged += new System.EventHandler(this._control_ValueChanged);
			// 
			// _checkFrmTop
			// 
			this._checkFrmTop.AccessibleDescription = resources.GetString("_checkFrmTop.AccessibleDescription");
			this._checkFrmTop.AccessibleName = resources.GetString("_checkFrmTop.AccessibleName");
			this._checkFrmTop.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkFrmTop.Anchor")));
			this._checkFrmTop.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkFrmTop.Appearance")));
			this._checkFrmTop.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkFrmTop.BackgroundImage")));
			this._checkFrmTop.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFrmTop.CheckAlign")));
			this._checkFrmTop.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkFrmTop.Dock")));
			this._checkFrmTop.Enabled = ((bool)(resources.GetObject("_checkFrmTop.Enabled")));
			this._checkFrmTop.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkFrmTop.FlatStyle")));
			this._checkFrmTop.Font = ((System.Drawing.Font)(resources.GetObject("_checkFrmTop.Font")));
			this._checkFrmTop.Image = ((System.Drawing.Image)(resources.GetObject("_checkFrmTop.Image")));
			this._checkFrmTop.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFrmTop.ImageAlign")));
			this._checkFrmTop.ImageIndex = ((int)(resources.GetObject("_checkFrmTop.ImageIndex")));
			this._checkFrmTop.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkFrmTop.ImeMode")));
			this._checkFrmTop.Location = ((System.Drawing.Point)(resources.GetObject("_checkFrmTop.Location")));
			this._checkFrmTop.Name = "_checkFrmTop";
			this._checkFrmTop.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkFrmTop.RightToLeft")));
			this._checkFrmTop.Size = ((System.Drawing.Size)(resources.GetObject("_checkFrmTop.Size")));
			this._checkFrmTop.TabIndex = ((int)(resources.GetObject("_checkFrmTop.TabIndex")));
			this._checkFrmTop.Text = resources.GetString("_checkFrmTop.Text");
			this._checkFrmTop.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFrmTop.TextAlign")));
			this._checkFrmTop.Visible = ((bool)(resources.GetObject("_checkFrmTop.Visible")));
			this._checkFrmTop.CheckedChanged += new System.EventHandler(this._control_ValueChanged);
			// 
			// _groupMargins
			// 
			this._groupMargins.AccessibleDescription = resources.GetString("_groupMargins.AccessibleDescription");
			this._groupMargins.AccessibleName = resources.GetString("_groupMargins.AccessibleName");
			this._groupMargins.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupMargins.Anchor")));
			this._groupMargins.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupMargins.BackgroundImage")));
			this._groupMargins.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._groupMargins.Controls.Add(this._labelBottom);
			this._groupMargins.Controls.Add(this._upDownRight);
			this._groupMargins.Controls.Add(this._labelRight);
			this._groupMargins.Controls.Add(this._upDownTop);
			this._groupMargins.Controls.Add(this._labelTop);
			this._groupMargins.Controls.Add(this._labelLeft);
			this._groupMargins.Controls.Add(this._upDownLeft);
			this._groupMargins.Controls.Add(this._upDownBottom);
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
			// _groupBorder
			// 
			this._groupBorder.AccessibleDescription = resources.GetString("_groupBorder.AccessibleDescription");
			this._groupBorder.AccessibleName = resources.GetString("_groupBorder.AccessibleName");
			this._groupBorder.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupBorder.Anchor")));
			this._groupBorder.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupBorder.BackgroundImage")));
			this._groupBorder.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._groupBorder.Controls.Add(this._checkFrmTop);
			this._groupBorder.Controls.Add(this._checkFrmBottom);
			this._groupBorder.Controls.Add(this._checkFrmRight);
			this._groupBorder.Controls.Add(this._labelThick);
			this._groupBorder.Controls.Add(this._labelColor);
			this._groupBorder.Controls.Add(this.label1);
			this._groupBorder.Controls.Add(this._numericThick);
			this._groupBorder.Controls.Add(this._colorFrame);
			this._groupBorder.Controls.Add(this._checkFrmLeft);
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
			// PanelMargins
			// 
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.Controls.Add(this._groupBorder);
			this.Controls.Add(this._groupMargins);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.Name = "PanelMargins";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.Size = ((System.Drawing.Size)(resources.GetObject("$this.Size")));
			this.Load += new System.EventHandler(this.PanelMargins_Load);
			((System.ComponentModel.ISupportInitialize)(this._upDownLeft)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this._upDownTop)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this._upDownRight)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this._upDownBottom)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this._numericThick)).EndInit();
			this._groupMargins.ResumeLayout(false);
			this._groupBorder.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this)).EndInit();
			this.ResumeLayout(false);
		}
		#endregion

		/// <summary>
		/// Reading rebuilds the margins from the up-downs when Modified is set. The setter only
		/// stores the value, so it must be assigned before the panel loads for the controls to show
		/// it.
		/// </summary>
		public Margins Margins
		{
			get 
			{ 
				GetMargins();
				return this._margins;
			}
			set 
			{ 
				_margins = value;
			}
		}

		public Border Border
		{
			get 
			{ 
				GetBorder();
				return _border;
			}

			set 
			{ 
				_border = value;
			}
		}

		/// <summary>
		/// Margins are held in hundredths of an inch and shown in millimetres, so 100 appears as
		/// about 25.4. Each converted value is also kept in the up-down's Tag for _upDown_Leave to
		/// compare against.
		/// </summary>
		private void SetValues()
		{
			if (this._margins == null || this._border == null)
			{
				// Initialisierung fehlgeschlagen
				return;
			}

			this.BeginInit();

			double value;

			value = UnitConverter.Convert(_margins.Top, MetricUnit.HundredthsOfAnIch, MetricUnit.Millimeter);
			_upDownTop.Value = (decimal) value;
			_upDownTop.Tag = value;

			value = UnitConverter.Convert(_margins.Bottom, MetricUnit.HundredthsOfAnIch, MetricUnit.Millimeter);
			_upDownBottom.Value = (decimal) value;
			_upDownBottom.Tag = value;

			value = UnitConverter.Convert(_margins.Left, MetricUnit.HundredthsOfAnIch, MetricUnit.Millimeter);
			_upDownLeft.Value = (decimal) value;
			_upDownLeft.Tag = value;

			value = UnitConverter.Convert(_margins.Right, MetricUnit.HundredthsOfAnIch, MetricUnit.Millimeter);
			_upDownRight.Value = (decimal) value;
			_upDownRight.Tag = value;

			this._colorFrame.CenterColor = _border.Color;

			// Boxes are only ever checked here, never cleared, so sides missing from the flags
			// keep the box state set in the designer.
			if ((this._border.Side & EnumBorderSide.Left) != 0)
			{
				this._checkFrmLeft.Checked = true;
			}

			if ((this._border.Side & EnumBorderSide.Right) != 0)
			{
				this._checkFrmRight.Checked = true;
			}

			if ((this._border.Side & EnumBorderSide.Top) != 0)
			{
				this._checkFrmTop.Checked = true;
			}

			if ((this._border.Side & EnumBorderSide.Bottom) != 0)
			{
				this._checkFrmBottom.Checked = true;
			}

			this._numericThick.Value = (decimal) (this._border.Width * FACTOR10);

			this.EndInit();
		}

		private void GetMargins()
		{
			if (this.Modified)
			{
				// The int cast truncates rather than rounds, so a converted result of 99.9 is
				// stored as 99.
				int top = (int) UnitConverter.Convert((float) _upDownTop.Value, MetricUnit.Millimeter, MetricUnit.HundredthsOfAnIch);
				int bottom = (int) UnitConverter.Convert((float) _upDownBottom.Value, MetricUnit.Millimeter, MetricUnit.HundredthsOfAnIch);
				int left = (int) UnitConverter.Convert((float) _upDownLeft.Value, MetricUnit.Millimeter, MetricUnit.HundredthsOfAnIch);
				int right = (int) UnitConverter.Convert((float) _upDownRight.Value, MetricUnit.Millimeter, MetricUnit.HundredthsOfAnIch);

				// A new Margins object is created only when some side differs, so the existing
				// object is kept when the truncated values match.
				if (_margins.Left != left
					|| _margins.Right != right
					|| _margins.Top != top
					|| _margins.Bottom != bottom)
				{
					_margins = new Margins(left, right, top, bottom);
				}
			}
		}

		private void GetBorder()
		{
			if (this.Modified)
			{
				EnumBorderSide border = EnumBorderSide.None;

				if (this._checkFrmLeft.Checked)
				{
					border |= EnumBorderSide.Left;
				}

				if (this._checkFrmRight.Checked)
				{
					border |= EnumBorderSide.Right;
				}

				if (this._checkFrmTop.Checked)
				{
					border |= EnumBorderSide.Top;
				}

				if (this._checkFrmBottom.Checked)
				{
					border |= EnumBorderSide.Bottom;
				}

				// Unlike GetMargins, this builds a new Border whenever Modified is set, even if
				// every value is unchanged.
				float width = (float) (_numericThick.Value/FACTOR10);

				this._border = new Border(border, width, _colorFrame.CenterColor);
			}
		}

		private void PanelMargins_Load(object sender, System.EventArgs e)
		{
			this.SetValues();
			// Nun ist das Modified-Flag wieder gesetzt, da aber die GUI noch nicht angezeit wird,
			// kann es auch nicht modified (noch) sein.
			this.Modified = false;
		}

		/// <summary>
		/// This one handler serves the four up-downs, the four side check boxes, the colour button
		/// and the thickness control.
		/// </summary>
		private void _control_ValueChanged(object sender, System.EventArgs e)
		{
			this.Modified = true;
		}

		private void _upDown_Leave(object sender, System.EventArgs e)
		{
			NumericUpDown upDown = sender as NumericUpDown;
			// Tag holds the millimetre value written by SetValues, so leaving an up-down marks the
			// panel modified only if its value now differs from the loaded one.
			double oldValue = (double) upDown.Tag;

			if (oldValue != (double) upDown.Value)
			{
				this.Modified = true;
			}
		}

	}
}
