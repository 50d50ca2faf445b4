/*
 * Modal dialog for entering a program entry: name, description, group, file path, arguments and
 * destination directory. The constructor stores the controller, builds the designer controls, then
 * fills the group combo from the controller's user groups. The file-select button opens a file
 * picker and, when the path box was still empty, prefills name, description, version and
 * destination from the chosen file. The public properties read their values straight from the
 * controls, apart from Version, which only the file-select handler sets. The OK and Cancel buttons
 * set the form's DialogResult through AcceptButton and CancelButton.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.IO;
using AlvaNo.Common;

namespace AlvaNo.Programmes.Dialog
{
    public class Program : System.Windows.Forms.Form
    {
        /// <summary>
        /// May be null; InitializeContent then returns early and the group combo stays as the
        /// designer left it.
        /// </summary>
        private Controller _controller=null;
        /// <summary>
        /// Set only when a file is picked while the path box is empty; otherwise it stays null.
        /// </summary>
        private string     _version;

        private System.Windows.Forms.OpenFileDialog openFileDialog;

        private System.Windows.Forms.TextBox _textName;
        private System.Windows.Forms.Label _labelName;

        private System.Windows.Forms.Label _labelDescription;
        private System.Windows.Forms.TextBox _textDescription;
        private System.Windows.Forms.ComboBox _comboGroup;
        private System.Windows.Forms.Label _labelGroup;
        private System.Windows.Forms.Label _labelFile;
        private System.Windows.Forms.TextBox _textFilePath;
        private System.Windows.Forms.Button _buttonOK;
        private System.Windows.Forms.Button _buttonESC;
        private System.Windows.Forms.TextBox _textArgument;
        private System.Windows.Forms.Label _labelArgument;

        private Zennelia.Controls.RoundGroupBox _grpBoxView;
        private Zennelia.Controls.RoundGroupBox roundGroupBox1;
        private Zennelia.Controls.PathSelect _pathDestination;
        private System.Windows.Forms.Label label1;
        private Zennelia.Controls.XPButton _buttonFileSelect;

        /// <summary>
        /// Erforderliche Designervariable.
        /// </summary>
        private System.ComponentModel.Container components = null;

		public Program(Controller controller)
        {
            // The controller must be stored before InitializeContent runs, because that method
            // reads its UserGroups.
            _controller = controller;

			InitializeComponent();

            // Runs after InitializeComponent so that _comboGroup already exists when it is filled.
            this.InitializeContent();
		}

		/// <summary>
		/// Die verwendeten Ressourcen bereinigen.
		/// </summary>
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

		/// <summary>
		/// Erforderliche Methode für die Designerunterstützung. 
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Program));
			this._textName = new System.Windows.Forms.TextBox();
			this._labelName = new System.Windows.Forms.Label();
			this._labelDescription = new System.Windows.Forms.Label();
			this._textDescription = new System.Windows.Forms.TextBox();
			this._comboGroup = new System.Windows.Forms.ComboBox();
			this._labelGroup = new System.Windows.Forms.Label();
			this._labelFile = new System.Windows.Forms.Label();
			this._textFilePath = new System.Windows.Forms.TextBox();
			this._buttonOK = new System.Windows.Forms.Button();
			this._buttonESC = new System.Windows.Forms.Button();
			this._textArgument = new System.Windows.Forms.TextBox();
			this._labelArgument = new System.Windows.Forms.Label();
			this.openFileDialog = new System.Windows.Forms.OpenFileDialog();
			this._grpBoxView = new Zennelia.Controls.RoundGroupBox();
			this.roundGroupBox1 = new Zennelia.Controls.RoundGroupBox();
			this._buttonFileSelect = new Zennelia.Controls.XPButton();
			this.label1 = new System.Windows.Forms.Label();
			this._pathDestination = new Zennelia.Controls.PathSelect();
			this._grpBoxView.SuspendLayout();
			this.roundGroupBox1.SuspendLayout();
			this.SuspendLayout();
			// 
			// _textName
			// 
			this._textName.AccessibleDescription = resources.GetString("_textName.AccessibleDescription");
			this._textName.AccessibleName = resources.GetString("_textName.AccessibleName");
			this._textName.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textName.Anchor")));
			this._textName.AutoSize = ((bool)(resources.GetObject("_textName.AutoSize")));
			this._textName.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textName.BackgroundImage")));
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
			// _labelName
			// 
			this._labelName.AccessibleDescription = resources.GetString("_labelName.AccessibleDescription");
			this._labelName.AccessibleName = resources.GetString("_labelName.AccessibleName");
			this._labelName.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelName.Anchor")));
			this._labelName.AutoSize = ((bool)(resources.GetObject("_labelName.AutoSize")));
			this._labelName.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelName.Dock")));
			this._labelName.Enabled = ((bool)(resources.GetObject("_labelName.Enabled")));
			this._labelName.Font = ((System.Drawing.Font)(resources.GetObject("_labelName.Font")));
			this._labelName.Image = ((System.Drawing.Image)(resources.GetObject("_labelName.Image")));
			this._labelName.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelName.ImageAlign")));
			this._labelName.ImageIndex = ((int)(resources.GetObject("_labelName.ImageIndex")));
			this._labelName.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelName.ImeMode")));
			this._labelName.Location = ((System.Drawing.Point)(resources.GetObject("_labelName.Location")));
			this._labelName.Name = "_labelName";
			this._labelName.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelName.RightToLeft")));
			this._labelName.Size = ((System.Drawing.Size)(resources.GetObject("_labelName.Size")));
			this._labelName.TabIndex = ((int)(resources.GetObject("_labelName.TabIndex")));
			this._labelName.Text = resources.GetString("_labelName.Text");
			this._labelName.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelName.TextAlign")));
			this._labelName.Visible = ((bool)(resources.GetObject("_labelName.Visible")));
			// 
			// _labelDescription
			// 
			this._labelDescription.AccessibleDescription = resources.GetString("_labelDescription.AccessibleDescription");
			this._labelDescription.AccessibleName = resources.GetString("_labelDescription.AccessibleName");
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
			// _textDescription
			// 
			this._textDescription.AccessibleDescription = resources.GetString("_textDescription.AccessibleDescription");
			this._textDescription.AccessibleName = resources.GetString("_textDescription.AccessibleName");
			this._textDescription.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textDescription.Anchor")));
			this._textDescription.AutoSize = ((bool)(resources.GetObject("_textDescription.AutoSize")));
			this._textDescription.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textDescription.BackgroundImage")));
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
			// _comboGroup
			// 
			this._comboGroup.AccessibleDescription = resources.GetString("_comboGroup.AccessibleDescription");
			this._comboGroup.AccessibleName = resources.GetString("_comboGroup.AccessibleName");
			this._comboGroup.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_comboGroup.Anchor")));
			this._comboGroup.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_comboGroup.BackgroundImage")));
			this._comboGroup.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_comboGroup.Dock")));
			this._comboGroup.Enabled = ((bool)(resources.GetObject("_comboGroup.Enabled")));
			this._comboGroup.Font = ((System.Drawing.Font)(resources.GetObject("_comboGroup.Font")));
			this._comboGroup.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_comboGroup.ImeMode")));
			this._comboGroup.IntegralHeight = ((bool)(resources.GetObject("_comboGroup.IntegralHeight")));
			this._comboGroup.ItemHeight = ((int)(resources.GetObject("_comboGroup.ItemHeight")));
			this._comboGroup.Location = ((System.Drawing.Point)(resources.GetObject("_comboGroup.Location")));
			this._comboGroup.MaxDropDownItems = ((int)(resources.GetObject("_comboGroup.MaxDropDownItems")));
			this._comboGroup.MaxLength = ((int)(resources.GetObject("_comboGroup.MaxLength")));
			this._comboGroup.Name = "_comboGroup";
			this._comboGroup.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_comboGroup.RightToLeft")));
			this._comboGroup.Size = ((System.Drawing.Size)(resources.GetObject("_comboGroup.Size")));
			this._comboGroup.TabIndex = ((int)(resources.GetObject("_comboGroup.TabIndex")));
			this._comboGroup.Text = resources.GetString("_comboGroup.Text");
			this._comboGroup.Visible = ((bool)(resources.GetObject("_comboGroup.Visible")));
			// 
			// _labelGroup
			// 
			this._labelGroup.AccessibleDescription = resources.GetString("_labelGroup.AccessibleDescription");
			this._labelGroup.AccessibleName = resources.GetString("_labelGroup.AccessibleName");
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
			// _labelFile
			// 
			this._labelFile.AccessibleDescription = resources.GetString("_labelFile.AccessibleDescription");
			this._labelFile.AccessibleName = resources.GetString("_labelFile.AccessibleName");
			this._labelFile.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelFile.Anchor")));
			this._labelFile.AutoSize = ((bool)(resources.GetObject("_labelFile.AutoSize")));
			this._labelFile.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelFile.Dock")));
			this._labelFile.Enabled = ((bool)(resources.GetObject("_labelFile.Enabled")));
			this._labelFile.Font = ((System.Drawing.Font)(resources.GetObject("_labelFile.Font")));
			this._labelFile.Image = ((System.Drawing.Image)(resources.GetObject("_labelFile.Image")));
			this._labelFile.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelFile.ImageAlign")));
			this._labelFile.ImageIndex = ((int)(resources.GetObject("_labelFile.ImageIndex")));
			this._labelFile.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelFile.ImeMode")));
			this._labelFile.Location = ((System.Drawing.Point)(resources.GetObject("_labelFile.Location")));
			this._labelFile.Name = "_labelFile";
			this._labelFile.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelFile.RightToLeft")));
			this._labelFile.Size = ((System.Drawing.Size)(resources.GetObject("_labelFile.Size")));
			this._labelFile.TabIndex = ((int)(resources.GetObject("_labelFile.TabIndex")));
			this._labelFile.Text = resources.GetString("_labelFile.Text");
			this._labelFile.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelFile.TextAlign")));
			this._labelFile.Visible = ((bool)(resources.GetObject("_labelFile.Visible")));
			// 
			// _textFilePath
			// 
			this._textFilePath.AccessibleDescription = resources.GetString("_textFilePath.AccessibleDescription");
			this._textFilePath.AccessibleName = resources.GetString("_textFilePath.AccessibleName");
			this._textFilePath.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textFilePath.Anchor")));
			this._textFilePath.AutoSize = ((bool)(resources.GetObject("_textFilePath.AutoSize")));
			this._textFilePath.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textFilePath.BackgroundImage")));
			this._textFilePath.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textFilePath.Dock")));
			this._textFilePath.Enabled = ((bool)(resources.GetObject("_textFilePath.Enabled")));
			this._textFilePath.Font = ((System.Drawing.Font)(resources.GetObject("_textFilePath.Font")));
			this._textFilePath.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textFilePath.ImeMode")));
			this._textFilePath.Location = ((System.Drawing.Point)(resources.GetObject("_textFilePath.Location")));
			this._textFilePath.MaxLength = ((int)(resources.GetObject("_textFilePath.MaxLength")));
			this._textFilePath.Multiline = ((bool)(resources.GetObject("_textFilePath.Multiline")));
			this._textFilePath.Name = "_textFilePath";
			this._textFilePath.PasswordChar = ((char)(resources.GetObject("_textFilePath.PasswordChar")));
			this._textFilePath.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textFilePath.RightToLeft")));
			this._textFilePath.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textFilePath.ScrollBars")));
			this._textFilePath.Size = ((System.Drawing.Size)(resources.GetObject("_textFilePath.Size")));
			this._textFilePath.TabIndex = ((int)(resources.GetObject("_textFilePath.TabIndex")));
			this._textFilePath.Text = resources.GetString("_textFilePath.Text");
			this._textFilePath.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textFilePath.TextAlign")));
			this._textFilePath.Visible = ((bool)(resources.GetObject("_textFilePath.Visible")));
			this._textFilePath.WordWrap = ((bool)(resources.GetObject("_textFilePath.WordWrap")));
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
			// _textArgument
			// 
			this._textArgument.AccessibleDescription = resources.GetString("_textArgument.AccessibleDescription");
			this._textArgument.AccessibleName = resources.GetString("_textArgument.AccessibleName");
			this._textArgument.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textArgument.Anchor")));
			this._textArgument.AutoSize = ((bool)(resources.GetObject("_textArgument.AutoSize")));
			this._textArgument.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textArgument.BackgroundImage")));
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
			this._labelArgument.AccessibleDescription = resources.GetString("_labelArgument.AccessibleDescription");
			this._labelArgument.AccessibleName = resources.GetString("_labelArgument.AccessibleName");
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
			// openFileDialog
			// 
			this.openFileDialog.Filter = resources.GetString("openFileDialog.Filter");
			this.openFileDialog.Title = resources.GetString("openFileDialog.Title");
			// 
			// _grpBoxView
			// 
			this._grpBoxView.AccessibleDescription = resources.GetString("_grpBoxView.AccessibleDescription");
			this._grpBoxView.AccessibleName = resources.GetString("_grpBoxView.AccessibleName");
			this._grpBoxView.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxView.Anchor")));
			this._grpBoxView.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxView.BackgroundImage")));
			this._grpBoxView.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._grpBoxView.Controls.Add(this._labelName);
			this._grpBoxView.Controls.Add(this._textDescription);
			this._grpBoxView.Controls.Add(this._labelDescription);
			this._grpBoxView.Controls.Add(this._textName);
			this._grpBoxView.Controls.Add(this._comboGroup);
			this._grpBoxView.Controls.Add(this._labelGroup);
			this._grpBoxView.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_grpBoxView.Dock")));
			this._grpBoxView.Enabled = ((bool)(resources.GetObject("_grpBoxView.Enabled")));
			this._grpBoxView.Font = ((System.Drawing.Font)(resources.GetObject("_grpBoxView.Font")));
			this._grpBoxView.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_grpBoxView.ImeMode")));
			this._grpBoxView.Location = ((System.Drawing.Point)(resources.GetObject("_grpBoxView.Location")));
			this._grpBoxView.Name = "_grpBoxView";
			this._grpBoxView.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_grpBoxView.RightToLeft")));
			this._grpBoxView.Size = ((System.Drawing.Size)(resources.GetObject("_grpBoxView.Size")));
			this._grpBoxView.TabIndex = ((int)(resources.GetObject("_grpBoxView.TabIndex")));
			this._grpBoxView.TabStop = false;
			this._grpBoxView.Text = resources.GetString("_grpBoxView.Text");
			this._grpBoxView.Visible = ((bool)(resources.GetObject("_grpBoxView.Visible")));
			// 
			// roundGroupBox1
			// 
			this.roundGroupBox1.AccessibleDescription = resources.GetString("roundGroupBox1.AccessibleDescription");
			this.roundGroupBox1.AccessibleName = resources.GetString("roundGroupBox1.AccessibleName");
			this.roundGroupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("roundGroupBox1.Anchor")));
			this.roundGroupBox1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("roundGroupBox1.BackgroundImage")));
			this.roundGroupBox1.BorderColor = System.Drawing.SystemColors.ControlDark;
			this.roundGroupBox1.Controls.Add(this._buttonFileSelect);
			this.roundGroupBox1.Controls.Add(this.label1);
			this.roundGroupBox1.Controls.Add(this._pathDestination);
			this.roundGroupBox1.Controls.Add(this._labelFile);
			this.roundGroupBox1.Controls.Add(this._textArgument);
			this.roundGroupBox1.Controls.Add(this._textFilePath);
			this.roundGroupBox1.Controls.Add(this._labelArgument);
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
			// _buttonFileSelect
			// 
			this._buttonFileSelect.AccessibleDescription = resources.GetString("_buttonFileSelect.AccessibleDescription");
			this._buttonFileSelect.AccessibleName = resources.GetString("_buttonFileSelect.AccessibleName");
			this._buttonFileSelect.AdjustImageLocation = new System.Drawing.Point(0, 0);
			this._buttonFileSelect.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonFileSelect.Anchor")));
			this._buttonFileSelect.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonFileSelect.BackgroundImage")));
			this._buttonFileSelect.BtnShape = Zennelia.Controls.XPButton.EnumBtnShape.Standard;
			this._buttonFileSelect.BtnStyle = Zennelia.Controls.XPButton.EnumXPStyle.ThreeD;
			this._buttonFileSelect.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonFileSelect.Dock")));
			this._buttonFileSelect.Enabled = ((bool)(resources.GetObject("_buttonFileSelect.Enabled")));
			this._buttonFileSelect.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonFileSelect.FlatStyle")));
			this._buttonFileSelect.Font = ((System.Drawing.Font)(resources.GetObject("_buttonFileSelect.Font")));
			this._buttonFileSelect.Image = ((System.Drawing.Image)(resources.GetObject("_buttonFileSelect.Image")));
			this._buttonFileSelect.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonFileSelect.ImageAlign")));
			this._buttonFileSelect.ImageIndex = ((int)(resources.GetObject("_buttonFileSelect.ImageIndex")));
			this._buttonFileSelect.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonFileSelect.ImeMode")));
			this._buttonFileSelect.Location = ((System.Drawing.Point)(resources.GetObject("_buttonFileSelect.Location")));
			this._buttonFileSelect.Name = "_buttonFileSelect";
			this._buttonFileSelect.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonFileSelect.RightToLeft")));
			this._buttonFileSelect.Size = ((System.Drawing.Size)(resources.GetObject("_buttonFileSelect.Size")));
			this._buttonFileSelect.TabIndex = ((int)(resources.GetObject("_buttonFileSelect.TabIndex")));
			this._buttonFileSelect.Text = resources.GetString("_buttonFileSelect.Text");
			this._buttonFileSelect.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonFileSelect.TextAlign")));
			this._buttonFileSelect.Visible = ((bool)(resources.GetObject("_buttonFileSelect.Visible")));
			this._buttonFileSelect.Click += new System.EventHandler(this._buttonFileSelect_Click);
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
			// _pathDestination
			// 
			this._pathDestination.AccessibleDescription = resources.GetString("_pathDestination.AccessibleDescription");
			this._pathDestination.AccessibleName = resources.GetString("_pathDestination.AccessibleName");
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
			// Program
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
			this.Controls.Add(this.roundGroupBox1);
			this.Controls.Add(this._grpBoxView);
			this.Controls.Add(this._buttonESC);
			this.Controls.Add(this._buttonOK);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.MaximizeBox = false;
			this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
			this.MinimizeBox = false;
			this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
			this.Name = "Program";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.ShowInTaskbar = false;
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this._grpBoxView.ResumeLayout(false);
			this.roundGroupBox1.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

        /// <summary> argument of the program </summary>
        public string Arguments
        {
            get { return _textArgument.Text; }
        }
        /// <summary> directory of the program </summary>
        public string Directory
        {
            // Returns the same value as Destination.
            get { return _pathDestination.SelectedLocation; }
        }
        /// <summary> chosen group of the programs </summary>
        public Group Group
        {
            get 
            { 
                // Resolves the combo text to a Group through the controller each time it is read,
                // so the result follows whatever text the combo currently holds.
                return _controller.UserGroups.FindGroup(_comboGroup.Text);
             }
            set 
            {
                // Only the group's name is written into the combo; the getter maps it back to a
                // group.
                _comboGroup.Text = value.Name;
            }
        }
        /// <summary> absolute filepath of the program </summary>
        public string FileName
        {
            get { return _textFilePath.Text; }
        }
        /// <summary> name of the program to display </summary>
        public string ProgramName
        {
            get { return _textName.Text; }
        }
        /// <summary> description of the program </summary>
        public string Description
        {
            get { return _textDescription.Text; }
        }
        /// <summary> destination of the program </summary>
        public string Destination
        {
            get { return _pathDestination.SelectedLocation; }
        }
        /// <summary> version of the program - not to explicit set - read from file-metadata</summary>
        public string Version
        {
            // no set - grabbed from programfile
            get { return _version; }
        }


        /// <summary>
        /// initialize the content of the dialog with the content of the Model
        /// </summary>
        private void InitializeContent()
        {
            if( _controller == null )
                return;

            GroupList list = _controller.UserGroups;
            _comboGroup.Items.Clear();
            for( int i=0; i < list.Count; i++ )
            {
                // Only names are stored as items, which is why the Group getter looks the group up
                // again by name.
                _comboGroup.Items.Add( list[i].Name );
            }
            // Preselects the first group, so the controller's list is expected to hold at least
            // one entry.
            _comboGroup.SelectedItem = _comboGroup.Items[0];
        }

        /// <summary>
        /// event - functions
        /// </summary>
        
        // select the file
        private void _buttonFileSelect_Click(object sender, EventArgs e)
        {
            // Captured before the picker opens, so autofill happens only while no path is set. For
            // example, with an empty path, choosing C:\Tools\app.exe sets the name to "app" and
            // the destination to "C:\Tools". A later pick replaces only the path.
            bool setProgName = ( _textFilePath.Text.Length == 0 );
            DialogResult status = openFileDialog.ShowDialog(this);
            if( status == DialogResult.OK )
            {
                string prgFile = openFileDialog.FileName;

                VersionInfo verInfo = new VersionInfo();
                // The chosen file is given to the VersionInfo before ProductVersion and
                // FileDescription are read from it.
                verInfo.File =  prgFile;
                if( setProgName )
                {
                    _version = verInfo.ProductVersion;
                    _textName.Text = Path.GetFileNameWithoutExtension( prgFile );
                    _textDescription.Text = verInfo.FileDescription;
                    _pathDestination.SelectedLocation = Path.GetDirectoryName( prgFile );
                }

                // Runs on every OK, but cancelling the picker leaves all fields unchanged.
                _textFilePath.Text = prgFile;
            } 
        }
    }
}
