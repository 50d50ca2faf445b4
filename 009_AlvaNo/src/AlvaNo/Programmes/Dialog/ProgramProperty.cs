/*
 * A modal dialog that shows one program's properties on two tabs and returns the user's edits to
 * the caller. The caller sets Program first, which fills the controls through AssignProgram, and
 * then reads Directory, ProgramName, Argument and Description after the dialog closes. Those
 * getters read the controls live, so reading them before Program is set returns the texts loaded
 * from the form's resources. The OK and cancel buttons are the form's accept and cancel buttons,
 * so Enter and Escape close it with DialogResult OK and Cancel.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace AlvaNo.Programmes.Dialog
{
	public class ProgramProperty : System.Windows.Forms.Form
	{
		/// <summary>
		/// Keeps the program last passed to Program. The controls are filled from it once, at
		/// assignment, and are not refreshed afterwards.
		/// </summary>
		private Zennelia.Common.FLProgram _program;
		private System.Windows.Forms.Button _btnOK;
		private System.Windows.Forms.Button _btnESC;
		private System.Windows.Forms.Button _btnApply;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.TextBox textBox1;
		private System.Windows.Forms.CheckBox _checkStepWood;
		private System.Windows.Forms.CheckBox _checkStepSteel;
		private System.Windows.Forms.CheckBox _checkGlaser;
		private System.Windows.Forms.CheckBox _checkAllPlot;
		private System.Windows.Forms.CheckBox _checkAllStar;
		private System.Windows.Forms.CheckBox _checkBuilding;
		private System.Windows.Forms.GroupBox groupBox1;
		private System.Windows.Forms.TabPage _tab;
		private System.Windows.Forms.TextBox _textArgument;
		private System.Windows.Forms.Label _labelArgument;
		private System.Windows.Forms.TextBox _textDescription;
		private System.Windows.Forms.TextBox _textName;
		private System.Windows.Forms.Label _textType;
		private System.Windows.Forms.Label _labelType;
		private System.Windows.Forms.Label _textChanged;
		private System.Windows.Forms.Label _labelChanged;
		private System.Windows.Forms.Label _textCreated;
		private System.Windows.Forms.Label _textAccessed;
		private System.Windows.Forms.Label _labelCreated;
		private System.Windows.Forms.Label _labelAccessed;
        private Zennelia.Controls.StripLabel stripLabel3;
        private Zennelia.Controls.StripLabel stripLabel2;
		private System.Windows.Forms.Label _textGroup;
		private System.Windows.Forms.Label _labelDescription;
		private System.Windows.Forms.PictureBox _boxIcon;
		private System.Windows.Forms.Label _labelGroup;
		private System.Windows.Forms.TabPage tabPage1;
        private Zennelia.Controls.StripLabel stripLabel1;
		private System.Windows.Forms.Label _labelDestination;
		private System.Windows.Forms.Label _labelOrgName;
		private System.Windows.Forms.Label _labelOrgVersion;
		private System.Windows.Forms.Label _labelOrgDescription;
		private System.Windows.Forms.Label _textPath;
		private System.Windows.Forms.Label _labelPath;
		private System.Windows.Forms.TabControl _tabControl;
		private System.Windows.Forms.Label _textOrgName;
		private System.Windows.Forms.Label _textOrgDescription;
		private System.Windows.Forms.Label _textOrgVersion;
		private System.Windows.Forms.Label _textDiscVersion;
		private System.Windows.Forms.Label _labelDiscVersion;
		private System.Windows.Forms.Label _labelStatus;
		private System.Windows.Forms.Label _textStatus;
		private Zennelia.Controls.StripLabel stripLabel4;
		private Zennelia.Controls.PathSelect _pathDestination;
		private System.ComponentModel.Container components;
		public ProgramProperty()
		{
			//
			// Required for supporting the Form Designer
			//
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Only an explicit Dispose releases the designer's component container, while the base
			// class is called on both paths.
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows-Formular-Designercode

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(ProgramProperty));
			this._btnOK = new System.Windows.Forms.Button();
			this._btnESC = new System.Windows.Forms.Button();
			this._btnApply = new System.Windows.Forms.Button();
			this.label1 = new System.Windows.Forms.Label();
			this.textBox1 = new System.Windows.Forms.TextBox();
			this._checkStepWood = new System.Windows.Forms.CheckBox();
			this._checkStepSteel = new System.Windows.Forms.CheckBox();
			this._checkGlaser = new System.Windows.Forms.CheckBox();
			this._checkAllPlot = new System.Windows.Forms.CheckBox();
			this._checkAllStar = new System.Windows.Forms.CheckBox();
			this._checkBuilding = new System.Windows.Forms.CheckBox();
			this.groupBox1 = new System.Windows.Forms.GroupBox();
			this._tab = new System.Windows.Forms.TabPage();
			this._textArgument = new System.Windows.Forms.TextBox();
			this._labelArgument = new System.Windows.Forms.Label();
			this._textDescription = new System.Windows.Forms.TextBox();
			this._textName = new System.Windows.Forms.TextBox();
			this._textType = new System.Windows.Forms.Label();
			this._labelType = new System.Windows.Forms.Label();
			this._textChanged = new System.Windows.Forms.Label();
			this._labelChanged = new System.Windows.Forms.Label();
			this._textCreated = new System.Windows.Forms.Label();
			this._textAccessed = new System.Windows.Forms.Label();
			this._labelCreated = new System.Windows.Forms.Label();
			this._labelAccessed = new System.Windows.Forms.Label();
			this.stripLabel3 = new Zennelia.Controls.StripLabel();
			this.stripLabel2 = new Zennelia.Controls.StripLabel();
			this._textGroup = new System.Windows.Forms.Label();
			this._labelDescription = new System.Windows.Forms.Label();
			this._boxIcon = new System.Windows.Forms.PictureBox();
			this._labelGroup = new System.Windows.Forms.Label();
			this.tabPage1 = new System.Windows.Forms.TabPage();
			this._pathDestination = new Zennelia.Controls.PathSelect();
			this.stripLabel4 = new Zennelia.Controls.StripLabel();
			this._textDiscVersion = new System.Windows.Forms.Label();
			this._labelDiscVersion = new System.Windows.Forms.Label();
			this._labelStatus = new System.Windows.Forms.Label();
			this._textStatus = new System.Windows.Forms.Label();
			this._textOrgVersion = new System.Windows.Forms.Label();
			this._textOrgDescription = new System.Windows.Forms.Label();
			this._textOrgName = new System.Windows.Forms.Label();
			this.stripLabel1 = new Zennelia.Controls.StripLabel();
			this._labelDestination = new System.Windows.Forms.Label();
			this._labelOrgName = new System.Windows.Forms.Label();
			this._labelOrgVersion = new System.Windows.Forms.Label();
			this._labelOrgDescription = new System.Windows.Forms.Label();
			this._textPath = new System.Windows.Forms.Label();
			this._labelPath = new System.Windows.Forms.Label();
			this._tabControl = new System.Windows.Forms.TabControl();
			this._tab.SuspendLayout();
			this.tabPage1.SuspendLayout();
			this._tabControl.SuspendLayout();
			this.SuspendLayout();
			// 
			// _btnOK
			// 
			this._btnOK.AccessibleDescription = ((string)(resources.GetObject("_btnOK.AccessibleDescription")));
			this._btnOK.AccessibleName = ((string)(resources.GetObject("_btnOK.AccessibleName")));
			this._btnOK.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_btnOK.Anchor")));
			this._btnOK.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_btnOK.BackgroundImage")));
			this._btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this._btnOK.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_btnOK.Dock")));
			this._btnOK.Enabled = ((bool)(resources.GetObject("_btnOK.Enabled")));
			this._btnOK.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_btnOK.FlatStyle")));
			this._btnOK.Font = ((System.Drawing.Font)(resources.GetObject("_btnOK.Font")));
			this._btnOK.Image = ((System.Drawing.Image)(resources.GetObject("_btnOK.Image")));
			this._btnOK.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_btnOK.ImageAlign")));
			this._btnOK.ImageIndex = ((int)(resources.GetObject("_btnOK.ImageIndex")));
			this._btnOK.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_btnOK.ImeMode")));
			this._btnOK.Location = ((System.Drawing.Point)(resources.GetObject("_btnOK.Location")));
			this._btnOK.Name = "_btnOK";
			this._btnOK.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_btnOK.RightToLeft")));
			this._btnOK.Size = ((System.Drawing.Size)(resources.GetObject("_btnOK.Size")));
			this._btnOK.TabIndex = ((int)(resources.GetObject("_btnOK.TabIndex")));
			this._btnOK.Text = resources.GetString("_btnOK.Text");
			this._btnOK.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_btnOK.TextAlign")));
			this._btnOK.Visible = ((bool)(resources.GetObject("_btnOK.Visible")));
			// 
			// _btnESC
			// 
			this._btnESC.AccessibleDescription = ((string)(resources.GetObject("_btnESC.AccessibleDescription")));
			this._btnESC.AccessibleName = ((string)(resources.GetObject("_btnESC.AccessibleName")));
			this._btnESC.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_btnESC.Anchor")));
			this._btnESC.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_btnESC.BackgroundImage")));
			this._btnESC.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this._btnESC.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_btnESC.Dock")));
			this._btnESC.Enabled = ((bool)(resources.GetObject("_btnESC.Enabled")));
			this._btnESC.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_btnESC.FlatStyle")));
			this._btnESC.Font = ((System.Drawing.Font)(resources.GetObject("_btnESC.Font")));
			this._btnESC.Image = ((System.Drawing.Image)(resources.GetObject("_btnESC.Image")));
			this._btnESC.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_btnESC.ImageAlign")));
			this._btnESC.ImageIndex = ((int)(resources.GetObject("_btnESC.ImageIndex")));
			this._btnESC.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_btnESC.ImeMode")));
			this._btnESC.Location = ((System.Drawing.Point)(resources.GetObject("_btnESC.Location")));
			this._btnESC.Name = "_btnESC";
			this._btnESC.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_btnESC.RightToLeft")));
			this._btnESC.Size = ((System.Drawing.Size)(resources.GetObject("_btnESC.Size")));
			this._btnESC.TabIndex = ((int)(resources.GetObject("_btnESC.TabIndex")));
			this._btnESC.Text = resources.GetString("_btnESC.Text");
			this._btnESC.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_btnESC.TextAlign")));
			this._btnESC.Visible = ((bool)(resources.GetObject("_btnESC.Visible")));
			// 
			// _btnApply
			// 
			this._btnApply.AccessibleDescription = ((string)(resources.GetObject("_btnApply.AccessibleDescription")));
			this._btnApply.AccessibleName = ((string)(resources.GetObject("_btnApply.AccessibleName")));
			this._btnApply.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_btnApply.Anchor")));
			this._btnApply.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_btnApply.BackgroundImage")));
			this._btnApply.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_btnApply.Dock")));
			this._btnApply.Enabled = ((bool)(resources.GetObject("_btnApply.Enabled")));
			this._btnApply.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_btnApply.FlatStyle")));
			this._btnApply.Font = ((System.Drawing.Font)(resources.GetObject("_btnApply.Font")));
			this._btnApply.Image = ((System.Drawing.Image)(resources.GetObject("_btnApply.Image")));
			this._btnApply.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_btnApply.ImageAlign")));
			this._btnApply.ImageIndex = ((int)(resources.GetObject("_btnApply.ImageIndex")));
			this._btnApply.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_btnApply.ImeMode")));
			this._btnApply.Location = ((System.Drawing.Point)(resources.GetObject("_btnApply.Location")));
			this._btnApply.Name = "_btnApply";
			this._btnApply.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_btnApply.RightToLeft")));
			this._btnApply.Size = ((System.Drawing.Size)(resources.GetObject("_btnApply.Size")));
			this._btnApply.TabIndex = ((int)(resources.GetObject("_btnApply.TabIndex")));
			this._btnApply.Text = resources.GetString("_btnApply.Text");
			this._btnApply.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_btnApply.TextAlign")));
			this._btnApply.Visible = ((bool)(resources.GetObject("_btnApply.Visible")));
			// 
			// label1
			// 
			this.label1.AccessibleDescription = ((string)(resources.GetObject("label1.AccessibleDescription")));
			this.label1.AccessibleName = ((string)(resources.GetObject("label1.AccessibleName")));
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
			// textBox1
			// 
			this.textBox1.AccessibleDescription = ((string)(resources.GetObject("textBox1.AccessibleDescription")));
			this.textBox1.AccessibleName = ((string)(resources.GetObject("textBox1.AccessibleName")));
			this.textBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("textBox1.Anchor")));
			this.textBox1.AutoSize = ((bool)(resources.GetObject("textBox1.AutoSize")));
			this.textBox1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("textBox1.BackgroundImage")));
			this.textBox1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("textBox1.Dock")));
			this.textBox1.Enabled = ((bool)(resources.GetObject("textBox1.Enabled")));
			this.textBox1.Font = ((System.Drawing.Font)(resources.GetObject("textBox1.Font")));
			this.textBox1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("textBox1.ImeMode")));
			this.textBox1.Location = ((System.Drawing.Point)(resources.GetObject("textBox1.Location")));
			this.textBox1.MaxLength = ((int)(resources.GetObject("textBox1.MaxLength")));
			this.textBox1.Multiline = ((bool)(resources.GetObject("textBox1.Multiline")));
			this.textBox1.Name = "textBox1";
			this.textBox1.PasswordChar = ((char)(resources.GetObject("textBox1.PasswordChar")));
			this.textBox1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("textBox1.RightToLeft")));
			this.textBox1.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("textBox1.ScrollBars")));
			this.textBox1.Size = ((System.Drawing.Size)(resources.GetObject("textBox1.Size")));
			this.textBox1.TabIndex = ((int)(resources.GetObject("textBox1.TabIndex")));
			this.textBox1.Text = resources.GetString("textBox1.Text");
			this.textBox1.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("textBox1.TextAlign")));
			this.textBox1.Visible = ((bool)(resources.GetObject("textBox1.Visible")));
			this.textBox1.WordWrap = ((bool)(resources.GetObject("textBox1.WordWrap")));
			// 
			// _checkStepWood
			// 
			this._checkStepWood.AccessibleDescription = ((string)(resources.GetObject("_checkStepWood.AccessibleDescription")));
			this._checkStepWood.AccessibleName = ((string)(resources.GetObject("_checkStepWood.AccessibleName")));
			this._checkStepWood.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkStepWood.Anchor")));
			this._checkStepWood.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkStepWood.Appearance")));
			this._checkStepWood.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkStepWood.BackgroundImage")));
			this._checkStepWood.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkStepWood.CheckAlign")));
			this._checkStepWood.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkStepWood.Dock")));
			this._checkStepWood.Enabled = ((bool)(resources.GetObject("_checkStepWood.Enabled")));
			this._checkStepWood.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkStepWood.FlatStyle")));
			this._checkStepWood.Font = ((System.Drawing.Font)(resources.GetObject("_checkStepWood.Font")));
			this._checkStepWood.Image = ((System.Drawing.Image)(resources.GetObject("_checkStepWood.Image")));
			this._checkStepWood.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkStepWood.ImageAlign")));
			this._checkStepWood.ImageIndex = ((int)(resources.GetObject("_checkStepWood.ImageIndex")));
			this._checkStepWood.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkStepWood.ImeMode")));
			this._checkStepWood.Location = ((System.Drawing.Point)(resources.GetObject("_checkStepWood.Location")));
			this._checkStepWood.Name = "_checkStepWood";
			this._checkStepWood.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkStepWood.RightToLeft")));
			this._checkStepWood.Size = ((System.Drawing.Size)(resources.GetObject("_checkStepWood.Size")));
			this._checkStepWood.TabIndex = ((int)(resources.GetObject("_checkStepWood.TabIndex")));
			this._checkStepWood.Text = resources.GetString("_checkStepWood.Text");
			this._checkStepWood.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkStepWood.TextAlign")));
			this._checkStepWood.Visible = ((bool)(resources.GetObject("_checkStepWood.Visible")));
			// 
			// _checkStepSteel
			// 
			this._checkStepSteel.AccessibleDescription = ((string)(resources.GetObject("_checkStepSteel.AccessibleDescription")));
			this._checkStepSteel.AccessibleName = ((string)(resources.GetObject("_checkStepSteel.AccessibleName")));
			this._checkStepSteel.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkStepSteel.Anchor")));
			this._checkStepSteel.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkStepSteel.Appearance")));
			this._checkStepSteel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkStepSteel.BackgroundImage")));
			this._checkStepSteel.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkStepSteel.CheckAlign")));
			this._checkStepSteel.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkStepSteel.Dock")));
			this._checkStepSteel.Enabled = ((bool)(resources.GetObject("_checkStepSteel.Enabled")));
			this._checkStepSteel.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkStepSteel.FlatStyle")));
			this._checkStepSteel.Font = ((System.Drawing.Font)(resources.GetObject("_checkStepSteel.Font")));
			this._checkStepSteel.Image = ((System.Drawing.Image)(resources.GetObject("_checkStepSteel.Image")));
			this._checkStepSteel.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkStepSteel.ImageAlign")));
			this._checkStepSteel.ImageIndex = ((int)(resources.GetObject("_checkStepSteel.ImageIndex")));
			this._checkStepSteel.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkStepSteel.ImeMode")));
			this._checkStepSteel.Location = ((System.Drawing.Point)(resources.GetObject("_checkStepSteel.Location")));
			this._checkStepSteel.Name = "_checkStepSteel";
			this._checkStepSteel.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkStepSteel.RightToLeft")));
			this._checkStepSteel.Size = ((System.Drawing.Size)(resources.GetObject("_checkStepSteel.Size")));
			this._checkStepSteel.TabIndex = ((int)(resources.GetObject("_checkStepSteel.TabIndex")));
			this._checkStepSteel.Text = resources.GetString("_checkStepSteel.Text");
			this._checkStepSteel.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkStepSteel.TextAlign")));
			this._checkStepSteel.Visible = ((bool)(resources.GetObject("_checkStepSteel.Visible")));
			// 
			// _checkGlaser
			// 
			this._checkGlaser.AccessibleDescription = ((string)(resources.GetObject("_checkGlaser.AccessibleDescription")));
			this._checkGlaser.AccessibleName = ((string)(resources.GetObject("_checkGlaser.AccessibleName")));
			this._checkGlaser.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkGlaser.Anchor")));
			this._checkGlaser.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkGlaser.Appearance")));
			this._checkGlaser.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkGlaser.BackgroundImage")));
			this._checkGlaser.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkGlaser.CheckAlign")));
			this._checkGlaser.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkGlaser.Dock")));
			this._checkGlaser.Enabled = ((bool)(resources.GetObject("_checkGlaser.Enabled")));
			this._checkGlaser.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkGlaser.FlatStyle")));
			this._checkGlaser.Font = ((System.Drawing.Font)(resources.GetObject("_checkGlaser.Font")));
			this._checkGlaser.Image = ((System.Drawing.Image)(resources.GetObject("_checkGlaser.Image")));
			this._checkGlaser.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkGlaser.ImageAlign")));
			this._checkGlaser.ImageIndex = ((int)(resources.GetObject("_checkGlaser.ImageIndex")));
			this._checkGlaser.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkGlaser.ImeMode")));
			this._checkGlaser.Location = ((System.Drawing.Point)(resources.GetObject("_checkGlaser.Location")));
			this._checkGlaser.Name = "_checkGlaser";
			this._checkGlaser.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkGlaser.RightToLeft")));
			this._checkGlaser.Size = ((System.Drawing.Size)(resources.GetObject("_checkGlaser.Size")));
			this._checkGlaser.TabIndex = ((int)(resources.GetObject("_checkGlaser.TabIndex")));
			this._checkGlaser.Text = resources.GetString("_checkGlaser.Text");
			this._checkGlaser.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkGlaser.TextAlign")));
			this._checkGlaser.Visible = ((bool)(resources.GetObject("_checkGlaser.Visible")));
			// 
			// _checkAllPlot
			// 
			this._checkAllPlot.AccessibleDescription = ((string)(resources.GetObject("_checkAllPlot.AccessibleDescription")));
			this._checkAllPlot.AccessibleName = ((string)(resources.GetObject("_checkAllPlot.AccessibleName")));
			this._checkAllPlot.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkAllPlot.Anchor")));
			this._checkAllPlot.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkAllPlot.Appearance")));
			this._checkAllPlot.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkAllPlot.BackgroundImage")));
			this._checkAllPlot.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkAllPlot.CheckAlign")));
			this._checkAllPlot.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkAllPlot.Dock")));
			this._checkAllPlot.Enabled = ((bool)(resources.GetObject("_checkAllPlot.Enabled")));
			this._checkAllPlot.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkAllPlot.FlatStyle")));
			this._checkAllPlot.Font = ((System.Drawing.Font)(resources.GetObject("_checkAllPlot.Font")));
			this._checkAllPlot.Image = ((System.Drawing.Image)(resources.GetObject("_checkAllPlot.Image")));
			this._checkAllPlot.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkAllPlot.ImageAlign")));
			this._checkAllPlot.ImageIndex = ((int)(resources.GetObject("_checkAllPlot.ImageIndex")));
			this._checkAllPlot.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkAllPlot.ImeMode")));
			this._checkAllPlot.Location = ((System.Drawing.Point)(resources.GetObject("_checkAllPlot.Location")));
			this._checkAllPlot.Name = "_checkAllPlot";
			this._checkAllPlot.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkAllPlot.RightToLeft")));
			this._checkAllPlot.Size = ((System.Drawing.Size)(resources.GetObject("_checkAllPlot.Size")));
			this._checkAllPlot.TabIndex = ((int)(resources.GetObject("_checkAllPlot.TabIndex")));
			this._checkAllPlot.Text = resources.GetString("_checkAllPlot.Text");
			this._checkAllPlot.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkAllPlot.TextAlign")));
			this._checkAllPlot.Visible = ((bool)(resources.GetObject("_checkAllPlot.Visible")));
			// 
			// _checkAllStar
			// 
			this._checkAllStar.AccessibleDescription = ((string)(resources.GetObject("_checkAllStar.AccessibleDescription")));
			this._checkAllStar.AccessibleName = ((string)(resources.GetObject("_checkAllStar.AccessibleName")));
			this._checkAllStar.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkAllStar.Anchor")));
			this._checkAllStar.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkAllStar.Appearance")));
			this._checkAllStar.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkAllStar.BackgroundImage")));
			this._checkAllStar.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkAllStar.CheckAlign")));
			this._checkAllStar.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkAllStar.Dock")));
			this._checkAllStar.Enabled = ((bool)(resources.GetObject("_checkAllStar.Enabled")));
			this._checkAllStar.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkAllStar.FlatStyle")));
			this._checkAllStar.Font = ((System.Drawing.Font)(resources.GetObject("_checkAllStar.Font")));
			this._checkAllStar.Image = ((System.Drawing.Image)(resources.GetObject("_checkAllStar.Image")));
			this._checkAllStar.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkAllStar.ImageAlign")));
			this._checkAllStar.ImageIndex = ((int)(resources.GetObject("_checkAllStar.ImageIndex")));
			this._checkAllStar.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkAllStar.ImeMode")));
			this._checkAllStar.Location = ((System.Drawing.Point)(resources.GetObject("_checkAllStar.Location")));
			this._checkAllStar.Name = "_checkAllStar";
			this._checkAllStar.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkAllStar.RightToLeft")));
			this._checkAllStar.Size = ((System.Drawing.Size)(resources.GetObject("_checkAllStar.Size")));
			this._checkAllStar.TabIndex = ((int)(resources.GetObject("_checkAllStar.TabIndex")));
			this._checkAllStar.Text = resources.GetString("_checkAllStar.Text");
			this._checkAllStar.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkAllStar.TextAlign")));
			this._checkAllStar.Visible = ((bool)(resources.GetObject("_checkAllStar.Visible")));
			// 
			// _checkBuilding
			// 
			this._checkBuilding.AccessibleDescription = ((string)(resources.GetObject("_checkBuilding.AccessibleDescription")));
			this._checkBuilding.AccessibleName = ((string)(resources.GetObject("_checkBuilding.AccessibleName")));
			this._checkBuilding.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkBuilding.Anchor")));
			this._checkBuilding.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkBuilding.Appearance")));
			this._checkBuilding.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkBuilding.BackgroundImage")));
			this._checkBuilding.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkBuilding.CheckAlign")));
			this._checkBuilding.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkBuilding.Dock")));
			this._checkBuilding.Enabled = ((bool)(resources.GetObject("_checkBuilding.Enabled")));
			this._checkBuilding.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkBuilding.FlatStyle")));
			this._checkBuilding.Font = ((System.Drawing.Font)(resources.GetObject("_checkBuilding.Font")));
			this._checkBuilding.Image = ((System.Drawing.Image)(resources.GetObject("_checkBuilding.Image")));
			this._checkBuilding.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkBuilding.ImageAlign")));
			this._checkBuilding.ImageIndex = ((int)(resources.GetObject("_checkBuilding.ImageIndex")));
			this._checkBuilding.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkBuilding.ImeMode")));
			this._checkBuilding.Location = ((System.Drawing.Point)(resources.GetObject("_checkBuilding.Location")));
			this._checkBuilding.Name = "_checkBuilding";
			this._checkBuilding.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkBuilding.RightToLeft")));
			this._checkBuilding.Size = ((System.Drawing.Size)(resources.GetObject("_checkBuilding.Size")));
			this._checkBuilding.TabIndex = ((int)(resources.GetObject("_checkBuilding.TabIndex")));
			this._checkBuilding.Text = resources.GetString("_checkBuilding.Text");
			this._checkBuilding.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkBuilding.TextAlign")));
			this._checkBuilding.Visible = ((bool)(resources.GetObject("_checkBuilding.Visible")));
			// 
			// groupBox1
			// 
			this.groupBox1.AccessibleDescription = ((string)(resources.GetObject("groupBox1.AccessibleDescription")));
			this.groupBox1.AccessibleName = ((string)(resources.GetObject("groupBox1.AccessibleName")));
			this.groupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("groupBox1.Anchor")));
			this.groupBox1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("groupBox1.BackgroundImage")));
			this.groupBox1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("groupBox1.Dock")));
			this.groupBox1.Enabled = ((bool)(resources.GetObject("groupBox1.Enabled")));
			this.groupBox1.Font = ((System.Drawing.Font)(resources.GetObject("groupBox1.Font")));
			this.groupBox1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("groupBox1.ImeMode")));
			this.groupBox1.Location = ((System.Drawing.Point)(resources.GetObject("groupBox1.Location")));
			this.groupBox1.Name = "groupBox1";
			this.groupBox1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("groupBox1.RightToLeft")));
			this.groupBox1.Size = ((System.Drawing.Size)(resources.GetObject("groupBox1.Size")));
			this.groupBox1.TabIndex = ((int)(resources.GetObject("groupBox1.TabIndex")));
			this.groupBox1.TabStop = false;
			this.groupBox1.Text = resources.GetString("groupBox1.Text");
			this.groupBox1.Visible = ((bool)(resources.GetObject("groupBox1.Visible")));
			// 
			// _tab
			// 
			this._tab.AccessibleDescription = ((string)(resources.GetObject("_tab.AccessibleDescription")));
			this._tab.AccessibleName = ((string)(resources.GetObject("_tab.AccessibleName")));
			this._tab.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_tab.Anchor")));
			this._tab.AutoScroll = ((bool)(resources.GetObject("_tab.AutoScroll")));
			this._tab.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_tab.AutoScrollMargin")));
			this._tab.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_tab.AutoScrollMinSize")));
			this._tab.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_tab.BackgroundImage")));
			this._tab.Controls.Add(this._textArgument);
			this._tab.Controls.Add(this._labelArgument);
			this._tab.Controls.Add(this._textDescription);
			this._tab.Controls.Add(this._textName);
			this._tab.Controls.Add(this._textType);
			this._tab.Controls.Add(this._labelType);
			this._tab.Controls.Add(this._textChanged);
			this._tab.Controls.Add(this._labelChanged);
			this._tab.Controls.Add(this._textCreated);
			this._tab.Controls.Add(this._textAccessed);
			this._tab.Controls.Add(this._labelCreated);
			this._tab.Controls.Add(this._labelAccessed);
			this._tab.Controls.Add(this.stripLabel3);
			this._tab.Controls.Add(this.stripLabel2);
			this._tab.Controls.Add(this._textGroup);
			this._tab.Controls.Add(this._labelDescription);
			this._tab.Controls.Add(this._boxIcon);
			this._tab.Controls.Add(this._labelGroup);
			this._tab.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_tab.Dock")));
			this._tab.Enabled = ((bool)(resources.GetObject("_tab.Enabled")));
			this._tab.Font = ((System.Drawing.Font)(resources.GetObject("_tab.Font")));
			this._tab.ImageIndex = ((int)(resources.GetObject("_tab.ImageIndex")));
			this._tab.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_tab.ImeMode")));
			this._tab.Location = ((System.Drawing.Point)(resources.GetObject("_tab.Location")));
			this._tab.Name = "_tab";
			this._tab.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_tab.RightToLeft")));
			this._tab.Size = ((System.Drawing.Size)(resources.GetObject("_tab.Size")));
			this._tab.TabIndex = ((int)(resources.GetObject("_tab.TabIndex")));
			this._tab.Text = resources.GetString("_tab.Text");
			this._tab.ToolTipText = resources.GetString("_tab.ToolTipText");
			this._tab.Visible = ((bool)(resources.GetObject("_tab.Visible")));
			// 
			// _textArgument
			// 
			this._textArgument.AccessibleDescription = ((string)(resources.GetObject("_textArgument.AccessibleDescription")));
			this._textArgument.AccessibleName = ((string)(resources.GetObject("_textArgument.AccessibleName")));
			this._textArgument.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textArgument.Anchor")));
			this._textArgument.AutoSize = ((bool)(resources.GetObject("_textArgument.AutoSize")));
			this._textArgument.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textArgument.BackgroundImage")));
			this._textArgument.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this._textArgument.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textArgument.Dock")));
			this._textArgument.Enabled = ((bool)(resources.GetObject("_textArgument.Enabled")));
			this._textArgument.Font = ((System.Drawing.Font)(resources.GetObject("_textArgument.Font")));
			this._textArgument.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textArgument.ImeMode")));
			this._textArgument.Location = ((System.Drawing.Point)(resources.GetObject("_textArgument.Location")));
			this._textArgument.MaxLength = ((int)(resources.GetObject("_textArgument.MaxLength")));
			this._textArgument.Multiline = ((bool)(resources.GetObject("_textArgument.Multiline")));
			this._textArgument.Name = "_textArgument";
			this._textArgument.PasswordChar = ((char)(resources.GetObject("_textArgument.PasswordChar")));
			this._textArgument.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textArgument.RightToLeft")));
			this._textArgument.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textArgument.ScrollBars")));
			this._textArgument.Size = ((System.Drawing.Size)(resources.GetObject("_textArgument.Size")));
			this._textArgument.TabIndex = ((int)(resources.GetObject("_textArgument.TabIndex")));
			this._textArgument.Text = resources.GetString("_textArgument.Text");
			this._textArgument.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textArgument.TextAlign")));
			this._textArgument.Visible = ((bool)(resources.GetObject("_textArgument.Visible")));
			this._textArgument.WordWrap = ((bool)(resources.GetObject("_textArgument.WordWrap")));
			// 
			// _labelArgument
			// 
			this._labelArgument.AccessibleDescription = ((string)(resources.GetObject("_labelArgument.AccessibleDescription")));
			this._labelArgument.AccessibleName = ((string)(resources.GetObject("_labelArgument.AccessibleName")));
			this._labelArgument.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelArgument.Anchor")));
			this._labelArgument.AutoSize = ((bool)(resources.GetObject("_labelArgument.AutoSize")));
			this._labelArgument.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelArgument.Dock")));
			this._labelArgument.Enabled = ((bool)(resources.GetObject("_labelArgument.Enabled")));
			this._labelArgument.Font = ((System.Drawing.Font)(resources.GetObject("_labelArgument.Font")));
			this._labelArgument.Image = ((System.Drawing.Image)(resources.GetObject("_labelArgument.Image")));
			this._labelArgument.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelArgument.ImageAlign")));
			this._labelArgument.ImageIndex = ((int)(resources.GetObject("_labelArgument.ImageIndex")));
			this._labelArgument.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelArgument.ImeMode")));
			this._labelArgument.Location = ((System.Drawing.Point)(resources.GetObject("_labelArgument.Location")));
			this._labelArgument.Name = "_labelArgument";
			this._labelArgument.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelArgument.RightToLeft")));
			this._labelArgument.Size = ((System.Drawing.Size)(resources.GetObject("_labelArgument.Size")));
			this._labelArgument.TabIndex = ((int)(resources.GetObject("_labelArgument.TabIndex")));
			this._labelArgument.Text = resources.GetString("_labelArgument.Text");
			this._labelArgument.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelArgument.TextAlign")));
			this._labelArgument.Visible = ((bool)(resources.GetObject("_labelArgument.Visible")));
			// 
			// _textDescription
			// 
			this._textDescription.AccessibleDescription = ((string)(resources.GetObject("_textDescription.AccessibleDescription")));
			this._textDescription.AccessibleName = ((string)(resources.GetObject("_textDescription.AccessibleName")));
			this._textDescription.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textDescription.Anchor")));
			this._textDescription.AutoSize = ((bool)(resources.GetObject("_textDescription.AutoSize")));
			this._textDescription.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textDescription.BackgroundImage")));
			this._textDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this._textDescription.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textDescription.Dock")));
			this._textDescription.Enabled = ((bool)(resources.GetObject("_textDescription.Enabled")));
			this._textDescription.Font = ((System.Drawing.Font)(resources.GetObject("_textDescription.Font")));
			this._textDescription.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textDescription.ImeMode")));
			this._textDescription.Location = ((System.Drawing.Point)(resources.GetObject("_textDescription.Location")));
			this._textDescription.MaxLength = ((int)(resources.GetObject("_textDescription.MaxLength")));
			this._textDescription.Multiline = ((bool)(resources.GetObject("_textDescription.Multiline")));
			this._textDescription.Name = "_textDescription";
			this._textDescription.PasswordChar = ((char)(resources.GetObject("_textDescription.PasswordChar")));
			this._textDescription.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textDescription.RightToLeft")));
			this._textDescription.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textDescription.ScrollBars")));
			this._textDescription.Size = ((System.Drawing.Size)(resources.GetObject("_textDescription.Size")));
			this._textDescription.TabIndex = ((int)(resources.GetObject("_textDescription.TabIndex")));
			this._textDescription.Text = resources.GetString("_textDescription.Text");
			this._textDescription.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textDescription.TextAlign")));
			this._textDescription.Visible = ((bool)(resources.GetObject("_textDescription.Visible")));
			this._textDescription.WordWrap = ((bool)(resources.GetObject("_textDescription.WordWrap")));
			// 
			// _textName
			// 
			this._textName.AccessibleDescription = ((string)(resources.GetObject("_textName.AccessibleDescription")));
			this._textName.AccessibleName = ((string)(resources.GetObject("_textName.AccessibleName")));
			this._textName.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textName.Anchor")));
			this._textName.AutoSize = ((bool)(resources.GetObject("_textName.AutoSize")));
			this._textName.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textName.BackgroundImage")));
			this._textName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this._textName.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textName.Dock")));
			this._textName.Enabled = ((bool)(resources.GetObject("_textName.Enabled")));
			this._textName.Font = ((System.Drawing.Font)(resources.GetObject("_textName.Font")));
			this._textName.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textName.ImeMode")));
			this._textName.Location = ((System.Drawing.Point)(resources.GetObject("_textName.Location")));
			this._textName.MaxLength = ((int)(resources.GetObject("_textName.MaxLength")));
			this._textName.Multiline = ((bool)(resources.GetObject("_textName.Multiline")));
			this._textName.Name = "_textName";
			this._textName.PasswordChar = ((char)(resources.GetObject("_textName.PasswordChar")));
			this._textName.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textName.RightToLeft")));
			this._textName.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textName.ScrollBars")));
			this._textName.Size = ((System.Drawing.Size)(resources.GetObject("_textName.Size")));
			this._textName.TabIndex = ((int)(resources.GetObject("_textName.TabIndex")));
			this._textName.Text = resources.GetString("_textName.Text");
			this._textName.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textName.TextAlign")));
			this._textName.Visible = ((bool)(resources.GetObject("_textName.Visible")));
			this._textName.WordWrap = ((bool)(resources.GetObject("_textName.WordWrap")));
			// 
			// _textType
			// 
			this._textType.AccessibleDescription = ((string)(resources.GetObject("_textType.AccessibleDescription")));
			this._textType.AccessibleName = ((string)(resources.GetObject("_textType.AccessibleName")));
			this._textType.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textType.Anchor")));
			this._textType.AutoSize = ((bool)(resources.GetObject("_textType.AutoSize")));
			this._textType.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textType.Dock")));
			this._textType.Enabled = ((bool)(resources.GetObject("_textType.Enabled")));
			this._textType.Font = ((System.Drawing.Font)(resources.GetObject("_textType.Font")));
			this._textType.Image = ((System.Drawing.Image)(resources.GetObject("_textType.Image")));
			this._textType.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textType.ImageAlign")));
			this._textType.ImageIndex = ((int)(resources.GetObject("_textType.ImageIndex")));
			this._textType.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textType.ImeMode")));
			this._textType.Location = ((System.Drawing.Point)(resources.GetObject("_textType.Location")));
			this._textType.Name = "_textType";
			this._textType.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textType.RightToLeft")));
			this._textType.Size = ((System.Drawing.Size)(resources.GetObject("_textType.Size")));
			this._textType.TabIndex = ((int)(resources.GetObject("_textType.TabIndex")));
			this._textType.Text = resources.GetString("_textType.Text");
			this._textType.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textType.TextAlign")));
			this._textType.Visible = ((bool)(resources.GetObject("_textType.Visible")));
			// 
			// _labelType
			// 
			this._labelType.AccessibleDescription = ((string)(resources.GetObject("_labelType.AccessibleDescription")));
			this._labelType.AccessibleName = ((string)(resources.GetObject("_labelType.AccessibleName")));
			this._labelType.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelType.Anchor")));
			this._labelType.AutoSize = ((bool)(resources.GetObject("_labelType.AutoSize")));
			this._labelType.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelType.Dock")));
			this._labelType.Enabled = ((bool)(resources.GetObject("_labelType.Enabled")));
			this._labelType.Font = ((System.Drawing.Font)(resources.GetObject("_labelType.Font")));
			this._labelType.Image = ((System.Drawing.Image)(resources.GetObject("_labelType.Image")));
			this._labelType.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelType.ImageAlign")));
			this._labelType.ImageIndex = ((int)(resources.GetObject("_labelType.ImageIndex")));
			this._labelType.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelType.ImeMode")));
			this._labelType.Location = ((System.Drawing.Point)(resources.GetObject("_labelType.Location")));
			this._labelType.Name = "_labelType";
			this._labelType.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelType.RightToLeft")));
			this._labelType.Size = ((System.Drawing.Size)(resources.GetObject("_labelType.Size")));
			this._labelType.TabIndex = ((int)(resources.GetObject("_labelType.TabIndex")));
			this._labelType.Text = resources.GetString("_labelType.Text");
			this._labelType.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelType.TextAlign")));
			this._labelType.Visible = ((bool)(resources.GetObject("_labelType.Visible")));
			// 
			// _textChanged
			// 
			this._textChanged.AccessibleDescription = ((string)(resources.GetObject("_textChanged.AccessibleDescription")));
			this._textChanged.AccessibleName = ((string)(resources.GetObject("_textChanged.AccessibleName")));
			this._textChanged.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textChanged.Anchor")));
			this._textChanged.AutoSize = ((bool)(resources.GetObject("_textChanged.AutoSize")));
			this._textChanged.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textChanged.Dock")));
			this._textChanged.Enabled = ((bool)(resources.GetObject("_textChanged.Enabled")));
			this._textChanged.Font = ((System.Drawing.Font)(resources.GetObject("_textChanged.Font")));
			this._textChanged.Image = ((System.Drawing.Image)(resources.GetObject("_textChanged.Image")));
			this._textChanged.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textChanged.ImageAlign")));
			this._textChanged.ImageIndex = ((int)(resources.GetObject("_textChanged.ImageIndex")));
			this._textChanged.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textChanged.ImeMode")));
			this._textChanged.Location = ((System.Drawing.Point)(resources.GetObject("_textChanged.Location")));
			this._textChanged.Name = "_textChanged";
			this._textChanged.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textChanged.RightToLeft")));
			this._textChanged.Size = ((System.Drawing.Size)(resources.GetObject("_textChanged.Size")));
			this._textChanged.TabIndex = ((int)(resources.GetObject("_textChanged.TabIndex")));
			this._textChanged.Text = resources.GetString("_textChanged.Text");
			this._textChanged.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textChanged.TextAlign")));
			this._textChanged.Visible = ((bool)(resources.GetObject("_textChanged.Visible")));
			// 
			// _labelChanged
			// 
			this._labelChanged.AccessibleDescription = ((string)(resources.GetObject("_labelChanged.AccessibleDescription")));
			this._labelChanged.AccessibleName = ((string)(resources.GetObject("_labelChanged.AccessibleName")));
			this._labelChanged.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelChanged.Anchor")));
			this._labelChanged.AutoSize = ((bool)(resources.GetObject("_labelChanged.AutoSize")));
			this._labelChanged.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelChanged.Dock")));
			this._labelChanged.Enabled = ((bool)(resources.GetObject("_labelChanged.Enabled")));
			this._labelChanged.Font = ((System.Drawing.Font)(resources.GetObject("_labelChanged.Font")));
			this._labelChanged.Image = ((System.Drawing.Image)(resources.GetObject("_labelChanged.Image")));
			this._labelChanged.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelChanged.ImageAlign")));
			this._labelChanged.ImageIndex = ((int)(resources.GetObject("_labelChanged.ImageIndex")));
			this._labelChanged.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelChanged.ImeMode")));
			this._labelChanged.Location = ((System.Drawing.Point)(resources.GetObject("_labelChanged.Location")));
			this._labelChanged.Name = "_labelChanged";
			this._labelChanged.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelChanged.RightToLeft")));
			this._labelChanged.Size = ((System.Drawing.Size)(resources.GetObject("_labelChanged.Size")));
			this._labelChanged.TabIndex = ((int)(resources.GetObject("_labelChanged.TabIndex")));
			this._labelChanged.Text = resources.GetString("_labelChanged.Text");
			this._labelChanged.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelChanged.TextAlign")));
			this._labelChanged.Visible = ((bool)(resources.GetObject("_labelChanged.Visible")));
			// 
			// _textCreated
			// 
			this._textCreated.AccessibleDescription = ((string)(resources.GetObject("_textCreated.AccessibleDescription")));
			this._textCreated.AccessibleName = ((string)(resources.GetObject("_textCreated.AccessibleName")));
			this._textCreated.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textCreated.Anchor")));
			this._textCreated.AutoSize = ((bool)(resources.GetObject("_textCreated.AutoSize")));
			this._textCreated.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textCreated.Dock")));
			this._textCreated.Enabled = ((bool)(resources.GetObject("_textCreated.Enabled")));
			this._textCreated.Font = ((System.Drawing.Font)(resources.GetObject("_textCreated.Font")));
			this._textCreated.Image = ((System.Drawing.Image)(resources.GetObject("_textCreated.Image")));
			this._textCreated.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textCreated.ImageAlign")));
			this._textCreated.ImageIndex = ((int)(resources.GetObject("_textCreated.ImageIndex")));
			this._textCreated.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textCreated.ImeMode")));
			this._textCreated.Location = ((System.Drawing.Point)(resources.GetObject("_textCreated.Location")));
			this._textCreated.Name = "_textCreated";
			this._textCreated.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textCreated.RightToLeft")));
			this._textCreated.Size = ((System.Drawing.Size)(resources.GetObject("_textCreated.Size")));
			this._textCreated.TabIndex = ((int)(resources.GetObject("_textCreated.TabIndex")));
			this._textCreated.Text = resources.GetString("_textCreated.Text");
			this._textCreated.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textCreated.TextAlign")));
			this._textCreated.Visible = ((bool)(resources.GetObject("_textCreated.Visible")));
			// 
			// _textAccessed
			// 
			this._textAccessed.AccessibleDescription = ((string)(resources.GetObject("_textAccessed.AccessibleDescription")));
			this._textAccessed.AccessibleName = ((string)(resources.GetObject("_textAccessed.AccessibleName")));
			this._textAccessed.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textAccessed.Anchor")));
			this._textAccessed.AutoSize = ((bool)(resources.GetObject("_textAccessed.AutoSize")));
			this._textAccessed.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textAccessed.Dock")));
			this._textAccessed.Enabled = ((bool)(resources.GetObject("_textAccessed.Enabled")));
			this._textAccessed.Font = ((System.Drawing.Font)(resources.GetObject("_textAccessed.Font")));
			this._textAccessed.Image = ((System.Drawing.Image)(resources.GetObject("_textAccessed.Image")));
			this._textAccessed.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textAccessed.ImageAlign")));
			this._textAccessed.ImageIndex = ((int)(resources.GetObject("_textAccessed.ImageIndex")));
			this._textAccessed.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textAccessed.ImeMode")));
			this._textAccessed.Location = ((System.Drawing.Point)(resources.GetObject("_textAccessed.Location")));
			this._textAccessed.Name = "_textAccessed";
			this._textAccessed.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textAccessed.RightToLeft")));
			this._textAccessed.Size = ((System.Drawing.Size)(resources.GetObject("_textAccessed.Size")));
			this._textAccessed.TabIndex = ((int)(resources.GetObject("_textAccessed.TabIndex")));
			this._textAccessed.Text = resources.GetString("_textAccessed.Text");
			this._textAccessed.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textAccessed.TextAlign")));
			this._textAccessed.Visible = ((bool)(resources.GetObject("_textAccessed.Visible")));
			// 
			// _labelCreated
			// 
			this._labelCreated.AccessibleDescription = ((string)(resources.GetObject("_labelCreated.AccessibleDescription")));
			this._labelCreated.AccessibleName = ((string)(resources.GetObject("_labelCreated.AccessibleName")));
			this._labelCreated.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelCreated.Anchor")));
			this._labelCreated.AutoSize = ((bool)(resources.GetObject("_labelCreated.AutoSize")));
			this._labelCreated.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelCreated.Dock")));
			this._labelCreated.Enabled = ((bool)(resources.GetObject("_labelCreated.Enabled")));
			this._labelCreated.Font = ((System.Drawing.Font)(resources.GetObject("_labelCreated.Font")));
			this._labelCreated.Image = ((System.Drawing.Image)(resources.GetObject("_labelCreated.Image")));
			this._labelCreated.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelCreated.ImageAlign")));
			this._labelCreated.ImageIndex = ((int)(resources.GetObject("_labelCreated.ImageIndex")));
			this._labelCreated.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelCreated.ImeMode")));
			this._labelCreated.Location = ((System.Drawing.Point)(resources.GetObject("_labelCreated.Location")));
			this._labelCreated.Name = "_labelCreated";
			this._labelCreated.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelCreated.RightToLeft")));
			this._labelCreated.Size = ((System.Drawing.Size)(resources.GetObject("_labelCreated.Size")));
			this._labelCreated.TabIndex = ((int)(resources.GetObject("_labelCreated.TabIndex")));
			this._labelCreated.Text = resources.GetString("_labelCreated.Text");
			this._labelCreated.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelCreated.TextAlign")));
			this._labelCreated.Visible = ((bool)(resources.GetObject("_labelCreated.Visible")));
			// 
			// _labelAccessed
			// 
			this._labelAccessed.AccessibleDescription = ((string)(resources.GetObject("_labelAccessed.AccessibleDescription")));
			this._labelAccessed.AccessibleName = ((string)(resources.GetObject("_labelAccessed.AccessibleName")));
			this._labelAccessed.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelAccessed.Anchor")));
			this._labelAccessed.AutoSize = ((bool)(resources.GetObject("_labelAccessed.AutoSize")));
			this._labelAccessed.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelAccessed.Dock")));
			this._labelAccessed.Enabled = ((bool)(resources.GetObject("_labelAccessed.Enabled")));
			this._labelAccessed.Font = ((System.Drawing.Font)(resources.GetObject("_labelAccessed.Font")));
			this._labelAccessed.Image = ((System.Drawing.Image)(resources.GetObject("_labelAccessed.Image")));
			this._labelAccessed.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelAccessed.ImageAlign")));
			this._labelAccessed.ImageIndex = ((int)(resources.GetObject("_labelAccessed.ImageIndex")));
			this._labelAccessed.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelAccessed.ImeMode")));
			this._labelAccessed.Location = ((System.Drawing.Point)(resources.GetObject("_labelAccessed.Location")));
			this._labelAccessed.Name = "_labelAccessed";
			this._labelAccessed.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelAccessed.RightToLeft")));
			this._labelAccessed.Size = ((System.Drawing.Size)(resources.GetObject("_labelAccessed.Size")));
			this._labelAccessed.TabIndex = ((int)(resources.GetObject("_labelAccessed.TabIndex")));
			this._labelAccessed.Text = resources.GetString("_labelAccessed.Text");
			this._labelAccessed.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelAccessed.TextAlign")));
			this._labelAccessed.Visible = ((bool)(resources.GetObject("_labelAccessed.Visible")));
			// 
			// stripLabel3
			// 
			this.stripLabel3.AccessibleDescription = ((string)(resources.GetObject("stripLabel3.AccessibleDescription")));
			this.stripLabel3.AccessibleName = ((string)(resources.GetObject("stripLabel3.AccessibleName")));
			this.stripLabel3.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("stripLabel3.Anchor")));
			this.stripLabel3.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("stripLabel3.BackgroundImage")));
			this.stripLabel3.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("stripLabel3.Dock")));
			this.stripLabel3.Enabled = ((bool)(resources.GetObject("stripLabel3.Enabled")));
			this.stripLabel3.Font = ((System.Drawing.Font)(resources.GetObject("stripLabel3.Font")));
			this.stripLabel3.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("stripLabel3.ImeMode")));
			this.stripLabel3.Location = ((System.Drawing.Point)(resources.GetObject("stripLabel3.Location")));
			this.stripLabel3.Name = "stripLabel3";
			this.stripLabel3.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("stripLabel3.RightToLeft")));
			this.stripLabel3.Size = ((System.Drawing.Size)(resources.GetObject("stripLabel3.Size")));
			this.stripLabel3.TabIndex = ((int)(resources.GetObject("stripLabel3.TabIndex")));
			this.stripLabel3.TabStop = false;
			this.stripLabel3.Text = resources.GetString("stripLabel3.Text");
			this.stripLabel3.Visible = ((bool)(resources.GetObject("stripLabel3.Visible")));
			// 
			// stripLabel2
			// 
			this.stripLabel2.AccessibleDescription = ((string)(resources.GetObject("stripLabel2.AccessibleDescription")));
			this.stripLabel2.AccessibleName = ((string)(resources.GetObject("stripLabel2.AccessibleName")));
			this.stripLabel2.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("stripLabel2.Anchor")));
			this.stripLabel2.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("stripLabel2.BackgroundImage")));
			this.stripLabel2.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("stripLabel2.Dock")));
			this.stripLabel2.Enabled = ((bool)(resources.GetObject("stripLabel2.Enabled")));
			this.stripLabel2.Font = ((System.Drawing.Font)(resources.GetObject("stripLabel2.Font")));
			this.stripLabel2.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("stripLabel2.ImeMode")));
			this.stripLabel2.Location = ((System.Drawing.Point)(resources.GetObject("stripLabel2.Location")));
			this.stripLabel2.Name = "stripLabel2";
			this.stripLabel2.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("stripLabel2.RightToLeft")));
			this.stripLabel2.Size = ((System.Drawing.Size)(resources.GetObject("stripLabel2.Size")));
			this.stripLabel2.TabIndex = ((int)(resources.GetObject("stripLabel2.TabIndex")));
			this.stripLabel2.TabStop = false;
			this.stripLabel2.Text = resources.GetString("stripLabel2.Text");
			this.stripLabel2.Visible = ((bool)(resources.GetObject("stripLabel2.Visible")));
			// 
			// _textGroup
			// 
			this._textGroup.AccessibleDescription = ((string)(resources.GetObject("_textGroup.AccessibleDescription")));
			this._textGroup.AccessibleName = ((string)(resources.GetObject("_textGroup.AccessibleName")));
			this._textGroup.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textGroup.Anchor")));
			this._textGroup.AutoSize = ((bool)(resources.GetObject("_textGroup.AutoSize")));
			this._textGroup.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textGroup.Dock")));
			this._textGroup.Enabled = ((bool)(resources.GetObject("_textGroup.Enabled")));
			this._textGroup.Font = ((System.Drawing.Font)(resources.GetObject("_textGroup.Font")));
			this._textGroup.Image = ((System.Drawing.Image)(resources.GetObject("_textGroup.Image")));
			this._textGroup.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textGroup.ImageAlign")));
			this._textGroup.ImageIndex = ((int)(resources.GetObject("_textGroup.ImageIndex")));
			this._textGroup.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textGroup.ImeMode")));
			this._textGroup.Location = ((System.Drawing.Point)(resources.GetObject("_textGroup.Location")));
			this._textGroup.Name = "_textGroup";
			this._textGroup.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textGroup.RightToLeft")));
			this._textGroup.Size = ((System.Drawing.Size)(resources.GetObject("_textGroup.Size")));
			this._textGroup.TabIndex = ((int)(resources.GetObject("_textGroup.TabIndex")));
			this._textGroup.Text = resources.GetString("_textGroup.Text");
			this._textGroup.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textGroup.TextAlign")));
			this._textGroup.Visible = ((bool)(resources.GetObject("_textGroup.Visible")));
			// 
			// _labelDescription
			// 
			this._labelDescription.AccessibleDescription = ((string)(resources.GetObject("_labelDescription.AccessibleDescription")));
			this._labelDescription.AccessibleName = ((string)(resources.GetObject("_labelDescription.AccessibleName")));
			this._labelDescription.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelDescription.Anchor")));
			this._labelDescription.AutoSize = ((bool)(resources.GetObject("_labelDescription.AutoSize")));
			this._labelDescription.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelDescription.Dock")));
			this._labelDescription.Enabled = ((bool)(resources.GetObject("_labelDescription.Enabled")));
			this._labelDescription.Font = ((System.Drawing.Font)(resources.GetObject("_labelDescription.Font")));
			this._labelDescription.Image = ((System.Drawing.Image)(resources.GetObject("_labelDescription.Image")));
			this._labelDescription.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDescription.ImageAlign")));
			this._labelDescription.ImageIndex = ((int)(resources.GetObject("_labelDescription.ImageIndex")));
			this._labelDescription.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelDescription.ImeMode")));
			this._labelDescription.Location = ((System.Drawing.Point)(resources.GetObject("_labelDescription.Location")));
			this._labelDescription.Name = "_labelDescription";
			this._labelDescription.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelDescription.RightToLeft")));
			this._labelDescription.Size = ((System.Drawing.Size)(resources.GetObject("_labelDescription.Size")));
			this._labelDescription.TabIndex = ((int)(resources.GetObject("_labelDescription.TabIndex")));
			this._labelDescription.Text = resources.GetString("_labelDescription.Text");
			this._labelDescription.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDescription.TextAlign")));
			this._labelDescription.Visible = ((bool)(resources.GetObject("_labelDescription.Visible")));
			// 
			// _boxIcon
			// 
			this._boxIcon.AccessibleDescription = ((string)(resources.GetObject("_boxIcon.AccessibleDescription")));
			this._boxIcon.AccessibleName = ((string)(resources.GetObject("_boxIcon.AccessibleName")));
			this._boxIcon.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_boxIcon.Anchor")));
			this._boxIcon.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_boxIcon.BackgroundImage")));
			this._boxIcon.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_boxIcon.Dock")));
			this._boxIcon.Enabled = ((bool)(resources.GetObject("_boxIcon.Enabled")));
			this._boxIcon.Font = ((System.Drawing.Font)(resources.GetObject("_boxIcon.Font")));
			this._boxIcon.Image = ((System.Drawing.Image)(resources.GetObject("_boxIcon.Image")));
			this._boxIcon.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_boxIcon.ImeMode")));
			this._boxIcon.Location = ((System.Drawing.Point)(resources.GetObject("_boxIcon.Location")));
			this._boxIcon.Name = "_boxIcon";
			this._boxIcon.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_boxIcon.RightToLeft")));
			this._boxIcon.Size = ((System.Drawing.Size)(resources.GetObject("_boxIcon.Size")));
			this._boxIcon.SizeMode = ((System.Windows.Forms.PictureBoxSizeMode)(resources.GetObject("_boxIcon.SizeMode")));
			this._boxIcon.TabIndex = ((int)(resources.GetObject("_boxIcon.TabIndex")));
			this._boxIcon.TabStop = false;
			this._boxIcon.Text = resources.GetString("_boxIcon.Text");
			this._boxIcon.Visible = ((bool)(resources.GetObject("_boxIcon.Visible")));
			// 
			// _labelGroup
			// 
			this._labelGroup.AccessibleDescription = ((string)(resources.GetObject("_labelGroup.AccessibleDescription")));
			this._labelGroup.AccessibleName = ((string)(resources.GetObject("_labelGroup.AccessibleName")));
			this._labelGroup.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelGroup.Anchor")));
			this._labelGroup.AutoSize = ((bool)(resources.GetObject("_labelGroup.AutoSize")));
			this._labelGroup.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelGroup.Dock")));
			this._labelGroup.Enabled = ((bool)(resources.GetObject("_labelGroup.Enabled")));
			this._labelGroup.Font = ((System.Drawing.Font)(resources.GetObject("_labelGroup.Font")));
			this._labelGroup.Image = ((System.Drawing.Image)(resources.GetObject("_labelGroup.Image")));
			this._labelGroup.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelGroup.ImageAlign")));
			this._labelGroup.ImageIndex = ((int)(resources.GetObject("_labelGroup.ImageIndex")));
			this._labelGroup.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelGroup.ImeMode")));
			this._labelGroup.Location = ((System.Drawing.Point)(resources.GetObject("_labelGroup.Location")));
			this._labelGroup.Name = "_labelGroup";
			this._labelGroup.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelGroup.RightToLeft")));
			this._labelGroup.Size = ((System.Drawing.Size)(resources.GetObject("_labelGroup.Size")));
			this._labelGroup.TabIndex = ((int)(resources.GetObject("_labelGroup.TabIndex")));
			this._labelGroup.Text = resources.GetString("_labelGroup.Text");
			this._labelGroup.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelGroup.TextAlign")));
			this._labelGroup.Visible = ((bool)(resources.GetObject("_labelGroup.Visible")));
			// 
			// tabPage1
			// 
			this.tabPage1.AccessibleDescription = ((string)(resources.GetObject("tabPage1.AccessibleDescription")));
			this.tabPage1.AccessibleName = ((string)(resources.GetObject("tabPage1.AccessibleName")));
			this.tabPage1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("tabPage1.Anchor")));
			this.tabPage1.AutoScroll = ((bool)(resources.GetObject("tabPage1.AutoScroll")));
			this.tabPage1.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("tabPage1.AutoScrollMargin")));
			this.tabPage1.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("tabPage1.AutoScrollMinSize")));
			this.tabPage1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("tabPage1.BackgroundImage")));
			this.tabPage1.Controls.Add(this._pathDestination);
			this.tabPage1.Controls.Add(this.stripLabel4);
			this.tabPage1.Controls.Add(this._textDiscVersion);
			this.tabPage1.Controls.Add(this._labelDiscVersion);
			this.tabPage1.Controls.Add(this._labelStatus);
			this.tabPage1.Controls.Add(this._textStatus);
			this.tabPage1.Controls.Add(this._textOrgVersion);
			this.tabPage1.Controls.Add(this._textOrgDescription);
			this.tabPage1.Controls.Add(this._textOrgName);
			this.tabPage1.Controls.Add(this.stripLabel1);
			this.tabPage1.Controls.Add(this._labelDestination);
			this.tabPage1.Controls.Add(this._labelOrgName);
			this.tabPage1.Controls.Add(this._labelOrgVersion);
			this.tabPage1.Controls.Add(this._labelOrgDescription);
			this.tabPage1.Controls.Add(this._textPath);
			this.tabPage1.Controls.Add(this._labelPath);
			this.tabPage1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("tabPage1.Dock")));
			this.tabPage1.Enabled = ((bool)(resources.GetObject("tabPage1.Enabled")));
			this.tabPage1.Font = ((System.Drawing.Font)(resources.GetObject("tabPage1.Font")));
			this.tabPage1.ImageIndex = ((int)(resources.GetObject("tabPage1.ImageIndex")));
			this.tabPage1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("tabPage1.ImeMode")));
			this.tabPage1.Location = ((System.Drawing.Point)(resources.GetObject("tabPage1.Location")));
			this.tabPage1.Name = "tabPage1";
			this.tabPage1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("tabPage1.RightToLeft")));
			this.tabPage1.Size = ((System.Drawing.Size)(resources.GetObject("tabPage1.Size")));
			this.tabPage1.TabIndex = ((int)(resources.GetObject("tabPage1.TabIndex")));
			this.tabPage1.Text = resources.GetString("tabPage1.Text");
			this.tabPage1.ToolTipText = resources.GetString("tabPage1.ToolTipText");
			this.tabPage1.Visible = ((bool)(resources.GetObject("tabPage1.Visible")));
			// 
			// _pathDestination
			// 
			this._pathDestination.AccessibleDescription = ((string)(resources.GetObject("_pathDestination.AccessibleDescription")));
			this._pathDestination.AccessibleName = ((string)(resources.GetObject("_pathDestination.AccessibleName")));
			this._pathDestination.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_pathDestination.Anchor")));
			this._pathDestination.AutoScroll = ((bool)(resources.GetObject("_pathDestination.AutoScroll")));
			this._pathDestination.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_pathDestination.AutoScrollMargin")));
			this._pathDestination.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_pathDestination.AutoScrollMinSize")));
			this._pathDestination.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_pathDestination.BackgroundImage")));
			this._pathDestination.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_pathDestination.Dock")));
			this._pathDestination.Enabled = ((bool)(resources.GetObject("_pathDestination.Enabled")));
			this._pathDestination.Font = ((System.Drawing.Font)(resources.GetObject("_pathDestination.Font")));
			this._pathDestination.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_pathDestination.ImeMode")));
			this._pathDestination.Location = ((System.Drawing.Point)(resources.GetObject("_pathDestination.Location")));
			this._pathDestination.Name = "_pathDestination";
			this._pathDestination.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_pathDestination.RightToLeft")));
			this._pathDestination.SelectedLocation = "";
			this._pathDestination.Size = ((System.Drawing.Size)(resources.GetObject("_pathDestination.Size")));
			this._pathDestination.TabIndex = ((int)(resources.GetObject("_pathDestination.TabIndex")));
			this._pathDestination.Visible = ((bool)(resources.GetObject("_pathDestination.Visible")));
			// 
			// stripLabel4
			// 
			this.stripLabel4.AccessibleDescription = ((string)(resources.GetObject("stripLabel4.AccessibleDescription")));
			this.stripLabel4.AccessibleName = ((string)(resources.GetObject("stripLabel4.AccessibleName")));
			this.stripLabel4.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("stripLabel4.Anchor")));
			this.stripLabel4.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("stripLabel4.BackgroundImage")));
			this.stripLabel4.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("stripLabel4.Dock")));
			this.stripLabel4.Enabled = ((bool)(resources.GetObject("stripLabel4.Enabled")));
			this.stripLabel4.Font = ((System.Drawing.Font)(resources.GetObject("stripLabel4.Font")));
			this.stripLabel4.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("stripLabel4.ImeMode")));
			this.stripLabel4.Location = ((System.Drawing.Point)(resources.GetObject("stripLabel4.Location")));
			this.stripLabel4.Name = "stripLabel4";
			this.stripLabel4.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("stripLabel4.RightToLeft")));
			this.stripLabel4.Size = ((System.Drawing.Size)(resources.GetObject("stripLabel4.Size")));
			this.stripLabel4.TabIndex = ((int)(resources.GetObject("stripLabel4.TabIndex")));
			this.stripLabel4.TabStop = false;
			this.stripLabel4.Text = resources.GetString("stripLabel4.Text");
			this.stripLabel4.Visible = ((bool)(resources.GetObject("stripLabel4.Visible")));
			// 
			// _textDiscVersion
			// 
			this._textDiscVersion.AccessibleDescription = ((string)(resources.GetObject("_textDiscVersion.AccessibleDescription")));
			this._textDiscVersion.AccessibleName = ((string)(resources.GetObject("_textDiscVersion.AccessibleName")));
			this._textDiscVersion.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textDiscVersion.Anchor")));
			this._textDiscVersion.AutoSize = ((bool)(resources.GetObject("_textDiscVersion.AutoSize")));
			this._textDiscVersion.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textDiscVersion.Dock")));
			this._textDiscVersion.Enabled = ((bool)(resources.GetObject("_textDiscVersion.Enabled")));
			this._textDiscVersion.Font = ((System.Drawing.Font)(resources.GetObject("_textDiscVersion.Font")));
			this._textDiscVersion.Image = ((System.Drawing.Image)(resources.GetObject("_textDiscVersion.Image")));
			this._textDiscVersion.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textDiscVersion.ImageAlign")));
			this._textDiscVersion.ImageIndex = ((int)(resources.GetObject("_textDiscVersion.ImageIndex")));
			this._textDiscVersion.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textDiscVersion.ImeMode")));
			this._textDiscVersion.Location = ((System.Drawing.Point)(resources.GetObject("_textDiscVersion.Location")));
			this._textDiscVersion.Name = "_textDiscVersion";
			this._textDiscVersion.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textDiscVersion.RightToLeft")));
			this._textDiscVersion.Size = ((System.Drawing.Size)(resources.GetObject("_textDiscVersion.Size")));
			this._textDiscVersion.TabIndex = ((int)(resources.GetObject("_textDiscVersion.TabIndex")));
			this._textDiscVersion.Text = resources.GetString("_textDiscVersion.Text");
			this._textDiscVersion.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textDiscVersion.TextAlign")));
			this._textDiscVersion.Visible = ((bool)(resources.GetObject("_textDiscVersion.Visible")));
			// 
			// _labelDiscVersion
			// 
			this._labelDiscVersion.AccessibleDescription = ((string)(resources.GetObject("_labelDiscVersion.AccessibleDescription")));
			this._labelDiscVersion.AccessibleName = ((string)(resources.GetObject("_labelDiscVersion.AccessibleName")));
			this._labelDiscVersion.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelDiscVersion.Anchor")));
			this._labelDiscVersion.AutoSize = ((bool)(resources.GetObject("_labelDiscVersion.AutoSize")));
			this._labelDiscVersion.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelDiscVersion.Dock")));
			this._labelDiscVersion.Enabled = ((bool)(resources.GetObject("_labelDiscVersion.Enabled")));
			this._labelDiscVersion.Font = ((System.Drawing.Font)(resources.GetObject("_labelDiscVersion.Font")));
			this._labelDiscVersion.Image = ((System.Drawing.Image)(resources.GetObject("_labelDiscVersion.Image")));
			this._labelDiscVersion.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDiscVersion.ImageAlign")));
			this._labelDiscVersion.ImageIndex = ((int)(resources.GetObject("_labelDiscVersion.ImageIndex")));
			this._labelDiscVersion.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelDiscVersion.ImeMode")));
			this._labelDiscVersion.Location = ((System.Drawing.Point)(resources.GetObject("_labelDiscVersion.Location")));
			this._labelDiscVersion.Name = "_labelDiscVersion";
			this._labelDiscVersion.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelDiscVersion.RightToLeft")));
			this._labelDiscVersion.Size = ((System.Drawing.Size)(resources.GetObject("_labelDiscVersion.Size")));
			this._labelDiscVersion.TabIndex = ((int)(resources.GetObject("_labelDiscVersion.TabIndex")));
			this._labelDiscVersion.Text = resources.GetString("_labelDiscVersion.Text");
			this._labelDiscVersion.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDiscVersion.TextAlign")));
			this._labelDiscVersion.Visible = ((bool)(resources.GetObject("_labelDiscVersion.Visible")));
			// 
			// _labelStatus
			// 
			this._labelStatus.AccessibleDescription = ((string)(resources.GetObject("_labelStatus.AccessibleDescription")));
			this._labelStatus.AccessibleName = ((string)(resources.GetObject("_labelStatus.AccessibleName")));
			this._labelStatus.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelStatus.Anchor")));
			this._labelStatus.AutoSize = ((bool)(resources.GetObject("_labelStatus.AutoSize")));
			this._labelStatus.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelStatus.Dock")));
			this._labelStatus.Enabled = ((bool)(resources.GetObject("_labelStatus.Enabled")));
			this._labelStatus.Font = ((System.Drawing.Font)(resources.GetObject("_labelStatus.Font")));
			this._labelStatus.Image = ((System.Drawing.Image)(resources.GetObject("_labelStatus.Image")));
			this._labelStatus.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelStatus.ImageAlign")));
			this._labelStatus.ImageIndex = ((int)(resources.GetObject("_labelStatus.ImageIndex")));
			this._labelStatus.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelStatus.ImeMode")));
			this._labelStatus.Location = ((System.Drawing.Point)(resources.GetObject("_labelStatus.Location")));
			this._labelStatus.Name = "_labelStatus";
			this._labelStatus.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelStatus.RightToLeft")));
			this._labelStatus.Size = ((System.Drawing.Size)(resources.GetObject("_labelStatus.Size")));
			this._labelStatus.TabIndex = ((int)(resources.GetObject("_labelStatus.TabIndex")));
			this._labelStatus.Text = resources.GetString("_labelStatus.Text");
			this._labelStatus.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelStatus.TextAlign")));
			this._labelStatus.Visible = ((bool)(resources.GetObject("_labelStatus.Visible")));
			// 
			// _textStatus
			// 
			this._textStatus.AccessibleDescription = ((string)(resources.GetObject("_textStatus.AccessibleDescription")));
			this._textStatus.AccessibleName = ((string)(resources.GetObject("_textStatus.AccessibleName")));
			this._textStatus.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textStatus.Anchor")));
			this._textStatus.AutoSize = ((bool)(resources.GetObject("_textStatus.AutoSize")));
			this._textStatus.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textStatus.Dock")));
			this._textStatus.Enabled = ((bool)(resources.GetObject("_textStatus.Enabled")));
			this._textStatus.Font = ((System.Drawing.Font)(resources.GetObject("_textStatus.Font")));
			this._textStatus.Image = ((System.Drawing.Image)(resources.GetObject("_textStatus.Image")));
			this._textStatus.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textStatus.ImageAlign")));
			this._textStatus.ImageIndex = ((int)(resources.GetObject("_textStatus.ImageIndex")));
			this._textStatus.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textStatus.ImeMode")));
			this._textStatus.Location = ((System.Drawing.Point)(resources.GetObject("_textStatus.Location")));
			this._textStatus.Name = "_textStatus";
			this._textStatus.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textStatus.RightToLeft")));
			this._textStatus.Size = ((System.Drawing.Size)(resources.GetObject("_textStatus.Size")));
			this._textStatus.TabIndex = ((int)(resources.GetObject("_textStatus.TabIndex")));
			this._textStatus.Text = resources.GetString("_textStatus.Text");
			this._textStatus.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textStatus.TextAlign")));
			this._textStatus.Visible = ((bool)(resources.GetObject("_textStatus.Visible")));
			// 
			// _textOrgVersion
			// 
			this._textOrgVersion.AccessibleDescription = ((string)(resources.GetObject("_textOrgVersion.AccessibleDescription")));
			this._textOrgVersion.AccessibleName = ((string)(resources.GetObject("_textOrgVersion.AccessibleName")));
			this._textOrgVersion.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textOrgVersion.Anchor")));
			this._textOrgVersion.AutoSize = ((bool)(resources.GetObject("_textOrgVersion.AutoSize")));
			this._textOrgVersion.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textOrgVersion.Dock")));
			this._textOrgVersion.Enabled = ((bool)(resources.GetObject("_textOrgVersion.Enabled")));
			this._textOrgVersion.Font = ((System.Drawing.Font)(resources.GetObject("_textOrgVersion.Font")));
			this._textOrgVersion.Image = ((System.Drawing.Image)(resources.GetObject("_textOrgVersion.Image")));
			this._textOrgVersion.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textOrgVersion.ImageAlign")));
			this._textOrgVersion.ImageIndex = ((int)(resources.GetObject("_textOrgVersion.ImageIndex")));
			this._textOrgVersion.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textOrgVersion.ImeMode")));
			this._textOrgVersion.Location = ((System.Drawing.Point)(resources.GetObject("_textOrgVersion.Location")));
			this._textOrgVersion.Name = "_textOrgVersion";
			this._textOrgVersion.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textOrgVersion.RightToLeft")));
			this._textOrgVersion.Size = ((System.Drawing.Size)(resources.GetObject("_textOrgVersion.Size")));
			this._textOrgVersion.TabIndex = ((int)(resources.GetObject("_textOrgVersion.TabIndex")));
			this._textOrgVersion.Text = resources.GetString("_textOrgVersion.Text");
			this._textOrgVersion.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textOrgVersion.TextAlign")));
			this._textOrgVersion.Visible = ((bool)(resources.GetObject("_textOrgVersion.Visible")));
			this._textOrgVersion.Click += new System.EventHandler(this._textOrgVersion_Click);
			// 
			// _textOrgDescription
			// 
			this._textOrgDescription.AccessibleDescription = ((string)(resources.GetObject("_textOrgDescription.AccessibleDescription")));
			this._textOrgDescription.AccessibleName = ((string)(resources.GetObject("_textOrgDescription.AccessibleName")));
			this._textOrgDescription.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textOrgDescription.Anchor")));
			this._textOrgDescription.AutoSize = ((bool)(resources.GetObject("_textOrgDescription.AutoSize")));
			this._textOrgDescription.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textOrgDescription.Dock")));
			this._textOrgDescription.Enabled = ((bool)(resources.GetObject("_textOrgDescription.Enabled")));
			this._textOrgDescription.Font = ((System.Drawing.Font)(resources.GetObject("_textOrgDescription.Font")));
			this._textOrgDescription.Image = ((System.Drawing.Image)(resources.GetObject("_textOrgDescription.Image")));
			this._textOrgDescription.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textOrgDescription.ImageAlign")));
			this._textOrgDescription.ImageIndex = ((int)(resources.GetObject("_textOrgDescription.ImageIndex")));
			this._textOrgDescription.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textOrgDescription.ImeMode")));
			this._textOrgDescription.Location = ((System.Drawing.Point)(resources.GetObject("_textOrgDescription.Location")));
			this._textOrgDescription.Name = "_textOrgDescription";
			this._textOrgDescription.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textOrgDescription.RightToLeft")));
			this._textOrgDescription.Size = ((System.Drawing.Size)(resources.GetObject("_textOrgDescription.Size")));
			this._textOrgDescription.TabIndex = ((int)(resources.GetObject("_textOrgDescription.TabIndex")));
			this._textOrgDescription.Text = resources.GetString("_textOrgDescription.Text");
			this._textOrgDescription.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textOrgDescription.TextAlign")));
			this._textOrgDescription.Visible = ((bool)(resources.GetObject("_textOrgDescription.Visible")));
			// 
			// _textOrgName
			// 
			this._textOrgName.AccessibleDescription = ((string)(resources.GetObject("_textOrgName.AccessibleDescription")));
			this._textOrgName.AccessibleName = ((string)(resources.GetObject("_textOrgName.AccessibleName")));
			this._textOrgName.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textOrgName.Anchor")));
			this._textOrgName.AutoSize = ((bool)(resources.GetObject("_textOrgName.AutoSize")));
			this._textOrgName.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textOrgName.Dock")));
			this._textOrgName.Enabled = ((bool)(resources.GetObject("_textOrgName.Enabled")));
			this._textOrgName.Font = ((System.Drawing.Font)(resources.GetObject("_textOrgName.Font")));
			this._textOrgName.Image = ((System.Drawing.Image)(resources.GetObject("_textOrgName.Image")));
			this._textOrgName.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textOrgName.ImageAlign")));
			this._textOrgName.ImageIndex = ((int)(resources.GetObject("_textOrgName.ImageIndex")));
			this._textOrgName.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textOrgName.ImeMode")));
			this._textOrgName.Location = ((System.Drawing.Point)(resources.GetObject("_textOrgName.Location")));
			this._textOrgName.Name = "_textOrgName";
			this._textOrgName.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textOrgName.RightToLeft")));
			this._textOrgName.Size = ((System.Drawing.Size)(resources.GetObject("_textOrgName.Size")));
			this._textOrgName.TabIndex = ((int)(resources.GetObject("_textOrgName.TabIndex")));
			this._textOrgName.Text = resources.GetString("_textOrgName.Text");
			this._textOrgName.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textOrgName.TextAlign")));
			this._textOrgName.Visible = ((bool)(resources.GetObject("_textOrgName.Visible")));
			// 
			// stripLabel1
			// 
			this.stripLabel1.AccessibleDescription = ((string)(resources.GetObject("stripLabel1.AccessibleDescription")));
			this.stripLabel1.AccessibleName = ((string)(resources.GetObject("stripLabel1.AccessibleName")));
			this.stripLabel1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("stripLabel1.Anchor")));
			this.stripLabel1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("stripLabel1.BackgroundImage")));
			this.stripLabel1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("stripLabel1.Dock")));
			this.stripLabel1.Enabled = ((bool)(resources.GetObject("stripLabel1.Enabled")));
			this.stripLabel1.Font = ((System.Drawing.Font)(resources.GetObject("stripLabel1.Font")));
			this.stripLabel1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("stripLabel1.ImeMode")));
			this.stripLabel1.Location = ((System.Drawing.Point)(resources.GetObject("stripLabel1.Location")));
			this.stripLabel1.Name = "stripLabel1";
			this.stripLabel1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("stripLabel1.RightToLeft")));
			this.stripLabel1.Size = ((System.Drawing.Size)(resources.GetObject("stripLabel1.Size")));
			this.stripLabel1.TabIndex = ((int)(resources.GetObject("stripLabel1.TabIndex")));
			this.stripLabel1.TabStop = false;
			this.stripLabel1.Text = resources.GetString("stripLabel1.Text");
			this.stripLabel1.Visible = ((bool)(resources.GetObject("stripLabel1.Visible")));
			// 
			// _labelDestination
			// 
			this._labelDestination.AccessibleDescription = ((string)(resources.GetObject("_labelDestination.AccessibleDescription")));
			this._labelDestination.AccessibleName = ((string)(resources.GetObject("_labelDestination.AccessibleName")));
			this._labelDestination.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelDestination.Anchor")));
			this._labelDestination.AutoSize = ((bool)(resources.GetObject("_labelDestination.AutoSize")));
			this._labelDestination.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelDestination.Dock")));
			this._labelDestination.Enabled = ((bool)(resources.GetObject("_labelDestination.Enabled")));
			this._labelDestination.Font = ((System.Drawing.Font)(resources.GetObject("_labelDestination.Font")));
			this._labelDestination.Image = ((System.Drawing.Image)(resources.GetObject("_labelDestination.Image")));
			this._labelDestination.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDestination.ImageAlign")));
			this._labelDestination.ImageIndex = ((int)(resources.GetObject("_labelDestination.ImageIndex")));
			this._labelDestination.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelDestination.ImeMode")));
			this._labelDestination.Location = ((System.Drawing.Point)(resources.GetObject("_labelDestination.Location")));
			this._labelDestination.Name = "_labelDestination";
			this._labelDestination.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelDestination.RightToLeft")));
			this._labelDestination.Size = ((System.Drawing.Size)(resources.GetObject("_labelDestination.Size")));
			this._labelDestination.TabIndex = ((int)(resources.GetObject("_labelDestination.TabIndex")));
			this._labelDestination.Text = resources.GetString("_labelDestination.Text");
			this._labelDestination.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDestination.TextAlign")));
			this._labelDestination.Visible = ((bool)(resources.GetObject("_labelDestination.Visible")));
			// 
			// _labelOrgName
			// 
			this._labelOrgName.AccessibleDescription = ((string)(resources.GetObject("_labelOrgName.AccessibleDescription")));
			this._labelOrgName.AccessibleName = ((string)(resources.GetObject("_labelOrgName.AccessibleName")));
			this._labelOrgName.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelOrgName.Anchor")));
			this._labelOrgName.AutoSize = ((bool)(resources.GetObject("_labelOrgName.AutoSize")));
			this._labelOrgName.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelOrgName.Dock")));
			this._labelOrgName.Enabled = ((bool)(resources.GetObject("_labelOrgName.Enabled")));
			this._labelOrgName.Font = ((System.Drawing.Font)(resources.GetObject("_labelOrgName.Font")));
			this._labelOrgName.Image = ((System.Drawing.Image)(resources.GetObject("_labelOrgName.Image")));
			this._labelOrgName.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelOrgName.ImageAlign")));
			this._labelOrgName.ImageIndex = ((int)(resources.GetObject("_labelOrgName.ImageIndex")));
			this._labelOrgName.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelOrgName.ImeMode")));
			this._labelOrgName.Location = ((System.Drawing.Point)(resources.GetObject("_labelOrgName.Location")));
			this._labelOrgName.Name = "_labelOrgName";
			this._labelOrgName.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelOrgName.RightToLeft")));
			this._labelOrgName.Size = ((System.Drawing.Size)(resources.GetObject("_labelOrgName.Size")));
			this._labelOrgName.TabIndex = ((int)(resources.GetObject("_labelOrgName.TabIndex")));
			this._labelOrgName.Text = resources.GetString("_labelOrgName.Text");
			this._labelOrgName.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelOrgName.TextAlign")));
			this._labelOrgName.Visible = ((bool)(resources.GetObject("_labelOrgName.Visible")));
			// 
			// _labelOrgVersion
			// 
			this._labelOrgVersion.AccessibleDescription = ((string)(resources.GetObject("_labelOrgVersion.AccessibleDescription")));
			this._labelOrgVersion.AccessibleName = ((string)(resources.GetObject("_labelOrgVersion.AccessibleName")));
			this._labelOrgVersion.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelOrgVersion.Anchor")));
			this._labelOrgVersion.AutoSize = ((bool)(resources.GetObject("_labelOrgVersion.AutoSize")));
			this._labelOrgVersion.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelOrgVersion.Dock")));
			this._labelOrgVersion.Enabled = ((bool)(resources.GetObject("_labelOrgVersion.Enabled")));
			this._labelOrgVersion.Font = ((System.Drawing.Font)(resources.GetObject("_labelOrgVersion.Font")));
			this._labelOrgVersion.Image = ((System.Drawing.Image)(resources.GetObject("_labelOrgVersion.Image")));
			this._labelOrgVersion.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelOrgVersion.ImageAlign")));
			this._labelOrgVersion.ImageIndex = ((int)(resources.GetObject("_labelOrgVersion.ImageIndex")));
			this._labelOrgVersion.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelOrgVersion.ImeMode")));
			this._labelOrgVersion.Location = ((System.Drawing.Point)(resources.GetObject("_labelOrgVersion.Location")));
			this._labelOrgVersion.Name = "_labelOrgVersion";
			this._labelOrgVersion.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelOrgVersion.RightToLeft")));
			this._labelOrgVersion.Size = ((System.Drawing.Size)(resources.GetObject("_labelOrgVersion.Size")));
			this._labelOrgVersion.TabIndex = ((int)(resources.GetObject("_labelOrgVersion.TabIndex")));
			this._labelOrgVersion.Text = resources.GetString("_labelOrgVersion.Text");
			this._labelOrgVersion.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelOrgVersion.TextAlign")));
			this._labelOrgVersion.Visible = ((bool)(resources.GetObject("_labelOrgVersion.Visible")));
			// 
			// _labelOrgDescription
			// 
			this._labelOrgDescription.AccessibleDescription = ((string)(resources.GetObject("_labelOrgDescription.AccessibleDescription")));
			this._labelOrgDescription.AccessibleName = ((string)(resources.GetObject("_labelOrgDescription.AccessibleName")));
			this._labelOrgDescription.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelOrgDescription.Anchor")));
			this._labelOrgDescription.AutoSize = ((bool)(resources.GetObject("_labelOrgDescription.AutoSize")));
			this._labelOrgDescription.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelOrgDescription.Dock")));
			this._labelOrgDescription.Enabled = ((bool)(resources.GetObject("_labelOrgDescription.Enabled")));
			this._labelOrgDescription.Font = ((System.Drawing.Font)(resources.GetObject("_labelOrgDescription.Font")));
			this._labelOrgDescription.Image = ((System.Drawing.Image)(resources.GetObject("_labelOrgDescription.Image")));
			this._labelOrgDescription.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelOrgDescription.ImageAlign")));
			this._labelOrgDescription.ImageIndex = ((int)(resources.GetObject("_labelOrgDescription.ImageIndex")));
			this._labelOrgDescription.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelOrgDescription.ImeMode")));
			this._labelOrgDescription.Location = ((System.Drawing.Point)(resources.GetObject("_labelOrgDescription.Location")));
			this._labelOrgDescription.Name = "_labelOrgDescription";
			this._labelOrgDescription.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelOrgDescription.RightToLeft")));
			this._labelOrgDescription.Size = ((System.Drawing.Size)(resources.GetObject("_labelOrgDescription.Size")));
			this._labelOrgDescription.TabIndex = ((int)(resources.GetObject("_labelOrgDescription.TabIndex")));
			this._labelOrgDescription.Text = resources.GetString("_labelOrgDescription.Text");
			this._labelOrgDescription.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelOrgDescription.TextAlign")));
			this._labelOrgDescription.Visible = ((bool)(resources.GetObject("_labelOrgDescription.Visible")));
			// 
			// _textPath
			// 
			this._textPath.AccessibleDescription = ((string)(resources.GetObject("_textPath.AccessibleDescription")));
			this._textPath.AccessibleName = ((string)(resources.GetObject("_textPath.AccessibleName")));
			this._textPath.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textPath.Anchor")));
			this._textPath.AutoSize = ((bool)(resources.GetObject("_textPath.AutoSize")));
			this._textPath.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textPath.Dock")));
			this._textPath.Enabled = ((bool)(resources.GetObject("_textPath.Enabled")));
			this._textPath.Font = ((System.Drawing.Font)(resources.GetObject("_textPath.Font")));
			this._textPath.Image = ((System.Drawing.Image)(resources.GetObject("_textPath.Image")));
			this._textPath.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textPath.ImageAlign")));
			this._textPath.ImageIndex = ((int)(resources.GetObject("_textPath.ImageIndex")));
			this._textPath.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textPath.ImeMode")));
			this._textPath.Location = ((System.Drawing.Point)(resources.GetObject("_textPath.Location")));
			this._textPath.Name = "_textPath";
			this._textPath.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textPath.RightToLeft")));
			this._textPath.Size = ((System.Drawing.Size)(resources.GetObject("_textPath.Size")));
			this._textPath.TabIndex = ((int)(resources.GetObject("_textPath.TabIndex")));
			this._textPath.Text = resources.GetString("_textPath.Text");
			this._textPath.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_textPath.TextAlign")));
			this._textPath.Visible = ((bool)(resources.GetObject("_textPath.Visible")));
			// 
			// _labelPath
			// 
			this._labelPath.AccessibleDescription = ((string)(resources.GetObject("_labelPath.AccessibleDescription")));
			this._labelPath.AccessibleName = ((string)(resources.GetObject("_labelPath.AccessibleName")));
			this._labelPath.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelPath.Anchor")));
			this._labelPath.AutoSize = ((bool)(resources.GetObject("_labelPath.AutoSize")));
			this._labelPath.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelPath.Dock")));
			this._labelPath.Enabled = ((bool)(resources.GetObject("_labelPath.Enabled")));
			this._labelPath.Font = ((System.Drawing.Font)(resources.GetObject("_labelPath.Font")));
			this._labelPath.Image = ((System.Drawing.Image)(resources.GetObject("_labelPath.Image")));
			this._labelPath.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPath.ImageAlign")));
			this._labelPath.ImageIndex = ((int)(resources.GetObject("_labelPath.ImageIndex")));
			this._labelPath.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelPath.ImeMode")));
			this._labelPath.Location = ((System.Drawing.Point)(resources.GetObject("_labelPath.Location")));
			this._labelPath.Name = "_labelPath";
			this._labelPath.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelPath.RightToLeft")));
			this._labelPath.Size = ((System.Drawing.Size)(resources.GetObject("_labelPath.Size")));
			this._labelPath.TabIndex = ((int)(resources.GetObject("_labelPath.TabIndex")));
			this._labelPath.Text = resources.GetString("_labelPath.Text");
			this._labelPath.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPath.TextAlign")));
			this._labelPath.Visible = ((bool)(resources.GetObject("_labelPath.Visible")));
			// 
			// _tabControl
			// 
			this._tabControl.AccessibleDescription = ((string)(resources.GetObject("_tabControl.AccessibleDescription")));
			this._tabControl.AccessibleName = ((string)(resources.GetObject("_tabControl.AccessibleName")));
			this._tabControl.Alignment = ((System.Windows.Forms.TabAlignment)(resources.GetObject("_tabControl.Alignment")));
			this._tabControl.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_tabControl.Anchor")));
			this._tabControl.Appearance = ((System.Windows.Forms.TabAppearance)(resources.GetObject("_tabControl.Appearance")));
			this._tabControl.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_tabControl.BackgroundImage")));
			this._tabControl.Controls.Add(this._tab);
			this._tabControl.Controls.Add(this.tabPage1);
			this._tabControl.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_tabControl.Dock")));
			this._tabControl.Enabled = ((bool)(resources.GetObject("_tabControl.Enabled")));
			this._tabControl.Font = ((System.Drawing.Font)(resources.GetObject("_tabControl.Font")));
			this._tabControl.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_tabControl.ImeMode")));
			this._tabControl.ItemSize = ((System.Drawing.Size)(resources.GetObject("_tabControl.ItemSize")));
			this._tabControl.Location = ((System.Drawing.Point)(resources.GetObject("_tabControl.Location")));
			this._tabControl.Name = "_tabControl";
			this._tabControl.Padding = ((System.Drawing.Point)(resources.GetObject("_tabControl.Padding")));
			this._tabControl.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_tabControl.RightToLeft")));
			this._tabControl.SelectedIndex = 0;
			this._tabControl.ShowToolTips = ((bool)(resources.GetObject("_tabControl.ShowToolTips")));
			this._tabControl.Size = ((System.Drawing.Size)(resources.GetObject("_tabControl.Size")));
			this._tabControl.TabIndex = ((int)(resources.GetObject("_tabControl.TabIndex")));
			this._tabControl.Text = resources.GetString("_tabControl.Text");
			this._tabControl.Visible = ((bool)(resources.GetObject("_tabControl.Visible")));
			// 
			// ProgramProperty
			// 
			this.AcceptButton = this._btnOK;
			this.AccessibleDescription = ((string)(resources.GetObject("$this.AccessibleDescription")));
			this.AccessibleName = ((string)(resources.GetObject("$this.AccessibleName")));
			this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.CancelButton = this._btnESC;
			this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
			this.Controls.Add(this._btnApply);
			this.Controls.Add(this._btnESC);
			this.Controls.Add(this._btnOK);
			this.Controls.Add(this._tabControl);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
			this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
			this.Name = "ProgramProperty";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this._tab.ResumeLayout(false);
			this.tabPage1.ResumeLayout(false);
			this._tabControl.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// A write-only property. A null value is stored, but the controls keep whatever they
		/// showed before.
		/// </summary>
		public Zennelia.Common.FLProgram Program
		{
			set
			{
				_program = value;
				if ( _program != null )
				{
					this.AssignProgram ( _program );
				}
			}
		}

		///<summary>direktorium des neuen programmes</summary>
		public string Directory
		{
			get
			{
				// Returns the picker's current selection. AssignProgram seeds it with the
				// program's working directory and disables the picker for IsZennelia programs, so
				// for those programs the original value comes back unchanged.
				return (_pathDestination.SelectedLocation);
			}
		}

		///<summary>name der verknüpfung des programmes</summary>
		public string ProgramName
		{
			get
			{
				// Returns whatever the user typed. For IsZennelia programs the box is read-only,
				// so the assigned name is returned.
				return (_textName.Text);
			}
		}

		///<summary>argumente, die verwendet werden sollen</summary>
		public string Argument
		{
			get
			{
				return _textArgument.Text;
			}
		}

		///<summary>beschreibung des neuen programms</summary>
		public string Description
		{
			get
			{
				return _textDescription.Text;
			}
		}

		///<summary>zugewiesenes programm</summary>
		private void AssignProgram ( Zennelia.Common.FLProgram program )
		{
			AlvaNo.Common.VersionInfo version = new AlvaNo.Common.VersionInfo();
			// The version reader gets only the file path here. Its original name, description and
			// version are read further down to fill the second tab.
			version.File = program.FileName;

			this._textName.Text				= program.Name;
			this._textDescription.Text		= program.Description;
			this._textArgument.Text			= program.Arguments;

			this._textGroup.Text			= program.Group;

			// Name, description and arguments are locked only for IsZennelia programs. Other
			// programs stay editable, and the dialog returns their edits through the getters.
			if ( program.IsZennelia == true )
			{
				this._textName.ReadOnly			= true;
				this._textDescription.ReadOnly	= true;
				this._textArgument.ReadOnly		= true;
			}

			// Datum vom Programm

			System.IO.FileInfo fileInfo = new System.IO.FileInfo(program.FileName);
			// ToLongDateString drops the time of day. Created, changed and accessed each show only
			// the date, in the current culture's long format.
			_textCreated.Text  = fileInfo.CreationTime.ToLongDateString();
			_textChanged.Text  = fileInfo.LastWriteTime.ToLongDateString();
			_textAccessed.Text = fileInfo.LastAccessTime.ToLongDateString();

			this._textOrgName.Text			= version.OrginalFilename;
			this._textOrgDescription.Text	= version.FileDescription;
			this._textOrgVersion.Text		= version.FileVersion;

			this._pathDestination.SelectedLocation = program.WorkingDirectory;
			// The picker is disabled for IsZennelia programs, which keeps Directory equal to the
			// working directory shown.
			this._pathDestination.Enabled		= !program.IsZennelia;

			#region Infos vom Programm bereitstellen
			if ( program.IsZennelia == true )
			{
				// Control is cast to EnumClient. DEMO shows "Demo", STUDENTEN shows "Student", and
				// any other value, including one outside the enum, falls to the default and shows
				// "gekauft".
				switch ( (Zennelia.Common.FLProgram.EnumClient)program.Control )
				{
					case Zennelia.Common.FLProgram.EnumClient.DEMO:
						_textStatus.Text = "Demo";
						break ;

					case Zennelia.Common.FLProgram.EnumClient.STUDENTEN:
						_textStatus.Text = "Student";
						break ;

					default:
						_textStatus.Text = "gekauft";
						break ;
				}

				_textDiscVersion.Text = program.Version;
			}
			else
			{
				// For non-Zennelia programs the status is fixed, and the version box is cleared,
				// which also removes text left over from an earlier assignment.
				_textStatus.Text = "Fremdprogramm";
				_textDiscVersion.Text = "";
			}
			#endregion
		}

		private void _textOrgVersion_Click(object sender, System.EventArgs e)
		{
		}
	}
}
