/*
 * Settings form for a document template. It stores the template name passed to the constructor and
 * builds its controls from a localized resource set. It also keeps a list of chapter names: the
 * New button appends the text box contents, and Delete removes the selected entry. The Delete
 * button is enabled whenever a row is selected. The OK and Cancel buttons carry the dialog results
 * OK and Cancel.
 */
using System;
using System.Data;
using System.Drawing;
using System.ComponentModel;
using System.Resources;
using System.Windows.Forms;
using Zennelia.Controls;

namespace AlvaNo.Common.Dialog.Settings
{
	/// <summary>
	/// Dialog for the document-templates.
	/// </summary>
	public class DocumentTemplate : Form
	{
		#region Variables
		/// <summary>
		/// Set once in the constructor, after InitializeComponent has run.
		/// </summary>
		private string _templateName;
		private string _pathCover;
		private string _pathNotice;
		private System.Windows.Forms.ListBox _listChapter;
		private System.Windows.Forms.CheckBox _checkCover;
		private System.Windows.Forms.Button _buttonNew;
		private System.Windows.Forms.Button _buttonDown;
		private System.Windows.Forms.Button _buttonUp;
		private System.Windows.Forms.Button _buttonOK;
		private System.Windows.Forms.Button _buttonESC;
		private System.Windows.Forms.Button _buttonDelete;
		private System.Windows.Forms.TextBox _textChapter;
		private System.Windows.Forms.Label _labelChapter;
		private RoundGroupBox _grpBoxChapter;
		private System.Windows.Forms.Button _buttonCover;
		private System.Windows.Forms.CheckBox _checkNotes;
		private System.Windows.Forms.CheckBox _checkNodes;
		private System.Windows.Forms.Button _buttonNotes;
		private System.Windows.Forms.CheckBox _checkDocument;
		private RoundGroupBox _grpBoxOutput;
		private System.Windows.Forms.Button _buttonRename;
		private System.Windows.Forms.CheckBox _checkEnumerate;
		private System.Windows.Forms.CheckBox checkBox1;
		
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components;
		#endregion

		public DocumentTemplate(string name)
		{
			InitializeComponent();
			_templateName = name;
		}

		#region Dispose
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// InitializeComponent never assigns components, so this null check is what keeps
			// disposal from throwing.
			if (disposing && components != null) {
				components.Dispose();
			}
			base.Dispose( disposing );
		}
		#endregion

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for the designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(DocumentTemplate));
			this._listChapter = new System.Windows.Forms.ListBox();
			this._checkCover = new System.Windows.Forms.CheckBox();
			this._buttonCover = new System.Windows.Forms.Button();
			this._checkNotes = new System.Windows.Forms.CheckBox();
			this._checkNodes = new System.Windows.Forms.CheckBox();
			this._buttonNew = new System.Windows.Forms.Button();
			this._buttonDelete = new System.Windows.Forms.Button();
			this._labelChapter = new System.Windows.Forms.Label();
			this._textChapter = new System.Windows.Forms.TextBox();
			this._buttonUp = new System.Windows.Forms.Button();
			this._buttonDown = new System.Windows.Forms.Button();
			this._buttonOK = new System.Windows.Forms.Button();
			this._buttonESC = new System.Windows.Forms.Button();
			this._buttonNotes = new System.Windows.Forms.Button();
			this._grpBoxChapter = new Zennelia.Controls.RoundGroupBox();
			this._checkEnumerate = new System.Windows.Forms.CheckBox();
			this._buttonRename = new System.Windows.Forms.Button();
			this._checkDocument = new System.Windows.Forms.CheckBox();
			this._grpBoxOutput = new Zennelia.Controls.RoundGroupBox();
			this.checkBox1 = new System.Windows.Forms.CheckBox();
			this._grpBoxChapter.SuspendLayout();
			this._grpBoxOutput.SuspendLayout();
			this.SuspendLayout();
			// 
			// _listChapter
			// 
			this._listChapter.AccessibleDescription = resources.GetString("_listChapter.AccessibleDescription");
			this._listChapter.AccessibleName = resources.GetString("_listChapter.AccessibleName");
			this._listChapter.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_listChapter.Anchor")));
			this._listChapter.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_listChapter.BackgroundImage")));
			this._listChapter.ColumnWidth = ((int)(resources.GetObject("_listChapter.ColumnWidth")));
			this._listChapter.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_listChapter.Dock")));
			this._listChapter.Enabled = ((bool)(resources.GetObject("_listChapter.Enabled")));
			this._listChapter.Font = ((System.Drawing.Font)(resources.GetObject("_listChapter.Font")));
			this._listChapter.HorizontalExtent = ((int)(resources.GetObject("_listChapter.HorizontalExtent")));
			this._listChapter.HorizontalScrollbar = ((bool)(resources.GetObject("_listChapter.HorizontalScrollbar")));
			this._listChapter.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_listChapter.ImeMode")));
			this._listChapter.IntegralHeight = ((bool)(resources.GetObject("_listChapter.IntegralHeight")));
			this._listChapter.ItemHeight = ((int)(resources.GetObject("_listChapter.ItemHeight")));
			this._listChapter.Location = ((System.Drawing.Point)(resources.GetObject("_listChapter.Location")));
			this._listChapter.Name = "_listChapter";
			this._listChapter.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_listChapter.RightToLeft")));
			this._listChapter.ScrollAlwaysVisible = ((bool)(resources.GetObject("_listChapter.ScrollAlwaysVisible")));
			this._listChapter.Size = ((System.Drawing.Size)(resources.GetObject("_listChapter.Size")));
			this._listChapter.TabIndex = ((int)(resources.GetObject("_listChapter.TabIndex")));
			this._listChapter.Visible = ((bool)(resources.GetObject("_listChapter.Visible")));
			this._listChapter.SelectedIndexChanged += new System.EventHandler(this._listChapter_SelectedIndexChanged);
			// 
			// _checkCover
			// 
			this._checkCover.AccessibleDescription = resources.GetString("_checkCover.AccessibleDescription");
			this._checkCover.AccessibleName = resources.GetString("_checkCover.AccessibleName");
			this._checkCover.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkCover.Anchor")));
			this._checkCover.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkCover.Appearance")));
			this._checkCover.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkCover.BackgroundImage")));
			this._checkCover.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkCover.CheckAlign")));
			this._checkCover.Checked = true;
			this._checkCover.CheckState = System.Windows.Forms.CheckState.Checked;
			this._checkCover.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkCover.Dock")));
			this._checkCover.Enabled = ((bool)(resources.GetObject("_checkCover.Enabled")));
			this._checkCover.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkCover.FlatStyle")));
			this._checkCover.Font = ((System.Drawing.Font)(resources.GetObject("_checkCover.Font")));
			this._checkCover.Image = ((System.Drawing.Image)(resources.GetObject("_checkCover.Image")));
			this._checkCover.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkCover.ImageAlign")));
			this._checkCover.ImageIndex = ((int)(resources.GetObject("_checkCover.ImageIndex")));
			this._checkCover.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkCover.ImeMode")));
			this._checkCover.Location = ((System.Drawing.Point)(resources.GetObject("_checkCover.Location")));
			this._checkCover.Name = "_checkCover";
			this._checkCover.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkCover.RightToLeft")));
			this._checkCover.Size = ((System.Drawing.Size)(resources.GetObject("_checkCover.Size")));
			this._checkCover.TabIndex = ((int)(resources.GetObject("_checkCover.TabIndex")));
			this._checkCover.Text = resources.GetString("_checkCover.Text");
			this._checkCover.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkCover.TextAlign")));
			this._checkCover.Visible = ((bool)(resources.GetObject("_checkCover.Visible")));
			// 
			// _buttonCover
			// 
			this._buttonCover.AccessibleDescription = resources.GetString("_buttonCover.AccessibleDescription");
			this._buttonCover.AccessibleName = resources.GetString("_buttonCover.AccessibleName");
			this._buttonCover.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonCover.Anchor")));
			this._buttonCover.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonCover.BackgroundImage")));
			this._buttonCover.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonCover.Dock")));
			this._buttonCover.Enabled = ((bool)(resources.GetObject("_buttonCover.Enabled")));
			this._buttonCover.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonCover.FlatStyle")));
			this._buttonCover.Font = ((System.Drawing.Font)(resources.GetObject("_buttonCover.Font")));
			this._buttonCover.Image = ((System.Drawing.Image)(resources.GetObject("_buttonCover.Image")));
			this._buttonCover.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonCover.ImageAlign")));
			this._buttonCover.ImageIndex = ((int)(resources.GetObject("_buttonCover.ImageIndex")));
			this._buttonCover.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonCover.ImeMode")));
			this._buttonCover.Location = ((System.Drawing.Point)(resources.GetObject("_buttonCover.Location")));
			this._buttonCover.Name = "_buttonCover";
			this._buttonCover.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonCover.RightToLeft")));
			this._buttonCover.Size = ((System.Drawing.Size)(resources.GetObject("_buttonCover.Size")));
			this._buttonCover.TabIndex = ((int)(resources.GetObject("_buttonCover.TabIndex")));
			this._buttonCover.Text = resources.GetString("_buttonCover.Text");
			this._buttonCover.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonCover.TextAlign")));
			this._buttonCover.Visible = ((bool)(resources.GetObject("_buttonCover.Visible")));
			this._buttonCover.Click += new System.EventHandler(this._buttonEdit_Click);
			// 
			// _checkNotes
			// 
			this._checkNotes.AccessibleDescription = resources.GetString("_checkNotes.AccessibleDescription");
			this._checkNotes.AccessibleName = resources.GetString("_checkNotes.AccessibleName");
			this._checkNotes.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkNotes.Anchor")));
			this._checkNotes.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkNotes.Appearance")));
			this._checkNotes.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkNotes.BackgroundImage")));
			this._checkNotes.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkNotes.CheckAlign")));
			this._checkNotes.Checked = true;
			this._checkNotes.CheckState = System.Windows.Forms.CheckState.Checked;
			this._checkNotes.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkNotes.Dock")));
			this._checkNotes.Enabled = ((bool)(resources.GetObject("_checkNotes.Enabled")));
			this._checkNotes.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkNotes.FlatStyle")));
			this._checkNotes.Font = ((System.Drawing.Font)(resources.GetObject("_checkNotes.Font")));
			this._checkNotes.Image = ((System.Drawing.Image)(resources.GetObject("_checkNotes.Image")));
			this._checkNotes.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkNotes.ImageAlign")));
			this._checkNotes.ImageIndex = ((int)(resources.GetObject("_checkNotes.ImageIndex")));
			this._checkNotes.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkNotes.ImeMode")));
			this._checkNotes.Location = ((System.Drawing.Point)(resources.GetObject("_checkNotes.Location")));
			this._checkNotes.Name = "_checkNotes";
			this._checkNotes.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkNotes.RightToLeft")));
			this._checkNotes.Size = ((System.Drawing.Size)(resources.GetObject("_checkNotes.Size")));
			this._checkNotes.TabIndex = ((int)(resources.GetObject("_checkNotes.TabIndex")));
			this._checkNotes.Text = resources.GetString("_checkNotes.Text");
			this._checkNotes.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkNotes.TextAlign")));
			this._checkNotes.Visible = ((bool)(resources.GetObject("_checkNotes.Visible")));
			// 
			// _checkNodes
			// 
			this._checkNodes.AccessibleDescription = resources.GetString("_checkNodes.AccessibleDescription");
			this._checkNodes.AccessibleName = resources.GetString("_checkNodes.AccessibleName");
			this._checkNodes.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkNodes.Anchor")));
			this._checkNodes.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkNodes.Appearance")));
			this._checkNodes.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkNodes.BackgroundImage")));
			this._checkNodes.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkNodes.CheckAlign")));
			this._checkNodes.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkNodes.Dock")));
			this._checkNodes.Enabled = ((bool)(resources.GetObject("_checkNodes.Enabled")));
			this._checkNodes.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkNodes.FlatStyle")));
			this._checkNodes.Font = ((System.Drawing.Font)(resources.GetObject("_checkNodes.Font")));
			this._checkNodes.Image = ((System.Drawing.Image)(resources.GetObject("_checkNodes.Image")));
			this._checkNodes.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkNodes.ImageAlign")));
			this._checkNodes.ImageIndex = ((int)(resources.GetObject("_checkNodes.ImageIndex")));
			this._checkNodes.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkNodes.ImeMode")));
			this._checkNodes.Location = ((System.Drawing.Point)(resources.GetObject("_checkNodes.Location")));
			this._checkNodes.Name = "_checkNodes";
			this._checkNodes.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkNodes.RightToLeft")));
			this._checkNodes.Size = ((System.Drawing.Size)(resources.GetObject("_checkNodes.Size")));
			this._checkNodes.TabIndex = ((int)(resources.GetObject("_checkNodes.TabIndex")));
			this._checkNodes.Text = resources.GetString("_checkNodes.Text");
			this._checkNodes.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkNodes.TextAlign")));
			this._checkNodes.Visible = ((bool)(resources.GetObject("_checkNodes.Visible")));
			// 
			// _buttonNew
			// 
			this._buttonNew.AccessibleDescription = resources.GetString("_buttonNew.AccessibleDescription");
			this._buttonNew.AccessibleName = resources.GetString("_buttonNew.AccessibleName");
			this._buttonNew.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonNew.Anchor")));
			this._buttonNew.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonNew.BackgroundImage")));
			this._buttonNew.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonNew.Dock")));
			this._buttonNew.Enabled = ((bool)(resources.GetObject("_buttonNew.Enabled")));
			this._buttonNew.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonNew.FlatStyle")));
			this._buttonNew.Font = ((System.Drawing.Font)(resources.GetObject("_buttonNew.Font")));
			this._buttonNew.Image = ((System.Drawing.Image)(resources.GetObject("_buttonNew.Image")));
			this._buttonNew.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonNew.ImageAlign")));
			this._buttonNew.ImageIndex = ((int)(resources.GetObject("_buttonNew.ImageIndex")));
			this._buttonNew.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonNew.ImeMode")));
			this._buttonNew.Location = ((System.Drawing.Point)(resources.GetObject("_buttonNew.Location")));
			this._buttonNew.Name = "_buttonNew";
			this._buttonNew.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonNew.RightToLeft")));
			this._buttonNew.Size = ((System.Drawing.Size)(resources.GetObject("_buttonNew.Size")));
			this._buttonNew.TabIndex = ((int)(resources.GetObject("_buttonNew.TabIndex")));
			this._buttonNew.Text = resources.GetString("_buttonNew.Text");
			this._buttonNew.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonNew.TextAlign")));
			this._buttonNew.Visible = ((bool)(resources.GetObject("_buttonNew.Visible")));
			this._buttonNew.Click += new System.EventHandler(this._buttonNew_Click);
			// 
			// _buttonDelete
			// 
			this._buttonDelete.AccessibleDescription = resources.GetString("_buttonDelete.AccessibleDescription");
			this._buttonDelete.AccessibleName = resources.GetString("_buttonDelete.AccessibleName");
			this._buttonDelete.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonDelete.Anchor")));
			this._buttonDelete.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonDelete.BackgroundImage")));
			this._buttonDelete.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonDelete.Dock")));
			this._buttonDelete.Enabled = ((bool)(resources.GetObject("_buttonDelete.Enabled")));
			this._buttonDelete.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonDelete.FlatStyle")));
			this._buttonDelete.Font = ((System.Drawing.Font)(resources.GetObject("_buttonDelete.Font")));
			this._buttonDelete.Image = ((System.Drawing.Image)(resources.GetObject("_buttonDelete.Image")));
			this._buttonDelete.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonDelete.ImageAlign")));
			this._buttonDelete.ImageIndex = ((int)(resources.GetObject("_buttonDelete.ImageIndex")));
			this._buttonDelete.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonDelete.ImeMode")));
			this._buttonDelete.Location = ((System.Drawing.Point)(resources.GetObject("_buttonDelete.Location")));
			this._buttonDelete.Name = "_buttonDelete";
			this._buttonDelete.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonDelete.RightToLeft")));
			this._buttonDelete.Size = ((System.Drawing.Size)(resources.GetObject("_buttonDelete.Size")));
			this._buttonDelete.TabIndex = ((int)(resources.GetObject("_buttonDelete.TabIndex")));
			this._buttonDelete.Text = resources.GetString("_buttonDelete.Text");
			this._buttonDelete.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonDelete.TextAlign")));
			this._buttonDelete.Visible = ((bool)(resources.GetObject("_buttonDelete.Visible")));
			this._buttonDelete.Click += new System.EventHandler(this._buttonDelete_Click);
			// 
			// _labelChapter
			// 
			this._labelChapter.AccessibleDescription = resources.GetString("_labelChapter.AccessibleDescription");
			this._labelChapter.AccessibleName = resources.GetString("_labelChapter.AccessibleName");
			this._labelChapter.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelChapter.Anchor")));
			this._labelChapter.AutoSize = ((bool)(resources.GetObject("_labelChapter.AutoSize")));
			this._labelChapter.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelChapter.Dock")));
			this._labelChapter.Enabled = ((bool)(resources.GetObject("_labelChapter.Enabled")));
			this._labelChapter.Font = ((System.Drawing.Font)(resources.GetObject("_labelChapter.Font")));
			this._labelChapter.Image = ((System.Drawing.Image)(resources.GetObject("_labelChapter.Image")));
			this._labelChapter.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelChapter.ImageAlign")));
			this._labelChapter.ImageIndex = ((int)(resources.GetObject("_labelChapter.ImageIndex")));
			this._labelChapter.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelChapter.ImeMode")));
			this._labelChapter.Location = ((System.Drawing.Point)(resources.GetObject("_labelChapter.Location")));
			this._labelChapter.Name = "_labelChapter";
			this._labelChapter.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelChapter.RightToLeft")));
			this._labelChapter.Size = ((System.Drawing.Size)(resources.GetObject("_labelChapter.Size")));
			this._labelChapter.TabIndex = ((int)(resources.GetObject("_labelChapter.TabIndex")));
			this._labelChapter.Text = resources.GetString("_labelChapter.Text");
			this._labelChapter.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelChapter.TextAlign")));
			this._labelChapter.Visible = ((bool)(resources.GetObject("_labelChapter.Visible")));
			// 
			// _textChapter
			// 
			this._textChapter.AccessibleDescription = resources.GetString("_textChapter.AccessibleDescription");
			this._textChapter.AccessibleName = resources.GetString("_textChapter.AccessibleName");
			this._textChapter.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textChapter.Anchor")));
			this._textChapter.AutoSize = ((bool)(resources.GetObject("_textChapter.AutoSize")));
			this._textChapter.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textChapter.BackgroundImage")));
			this._textChapter.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textChapter.Dock")));
			this._textChapter.Enabled = ((bool)(resources.GetObject("_textChapter.Enabled")));
			this._textChapter.Font = ((System.Drawing.Font)(resources.GetObject("_textChapter.Font")));
			this._textChapter.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textChapter.ImeMode")));
			this._textChapter.Location = ((System.Drawing.Point)(resources.GetObject("_textChapter.Location")));
			this._textChapter.MaxLength = ((int)(resources.GetObject("_textChapter.MaxLength")));
			this._textChapter.Multiline = ((bool)(resources.GetObject("_textChapter.Multiline")));
			this._textChapter.Name = "_textChapter";
			this._textChapter.PasswordChar = ((char)(resources.GetObject("_textChapter.PasswordChar")));
			this._textChapter.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textChapter.RightToLeft")));
			this._textChapter.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textChapter.ScrollBars")));
			this._textChapter.Size = ((System.Drawing.Size)(resources.GetObject("_textChapter.Size")));
			this._textChapter.TabIndex = ((int)(resources.GetObject("_textChapter.TabIndex")));
			this._textChapter.Text = resources.GetString("_textChapter.Text");
			this._textChapter.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textChapter.TextAlign")));
			this._textChapter.Visible = ((bool)(resources.GetObject("_textChapter.Visible")));
			this._textChapter.WordWrap = ((bool)(resources.GetObject("_textChapter.WordWrap")));
			this._textChapter.TextChanged += new System.EventHandler(this._textChapter_TextChanged);
			// 
			// _buttonUp
			// 
			this._buttonUp.AccessibleDescription = resources.GetString("_buttonUp.AccessibleDescription");
			this._buttonUp.AccessibleName = resources.GetString("_buttonUp.AccessibleName");
			this._buttonUp.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonUp.Anchor")));
			this._buttonUp.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonUp.BackgroundImage")));
			this._buttonUp.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonUp.Dock")));
			this._buttonUp.Enabled = ((bool)(resources.GetObject("_buttonUp.Enabled")));
			this._buttonUp.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonUp.FlatStyle")));
			this._buttonUp.Font = ((System.Drawing.Font)(resources.GetObject("_buttonUp.Font")));
			this._buttonUp.Image = ((System.Drawing.Image)(resources.GetObject("_buttonUp.Image")));
			this._buttonUp.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonUp.ImageAlign")));
			this._buttonUp.ImageIndex = ((int)(resources.GetObject("_buttonUp.ImageIndex")));
			this._buttonUp.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonUp.ImeMode")));
			this._buttonUp.Location = ((System.Drawing.Point)(resources.GetObject("_buttonUp.Location")));
			this._buttonUp.Name = "_buttonUp";
			this._buttonUp.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonUp.RightToLeft")));
			this._buttonUp.Size = ((System.Drawing.Size)(resources.GetObject("_buttonUp.Size")));
			this._buttonUp.TabIndex = ((int)(resources.GetObject("_buttonUp.TabIndex")));
			this._buttonUp.Text = resources.GetString("_buttonUp.Text");
			this._buttonUp.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonUp.TextAlign")));
			this._buttonUp.Visible = ((bool)(resources.GetObject("_buttonUp.Visible")));
			// 
			// _buttonDown
			// 
			this._buttonDown.AccessibleDescription = resources.GetString("_buttonDown.AccessibleDescription");
			this._buttonDown.AccessibleName = resources.GetString("_buttonDown.AccessibleName");
			this._buttonDown.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonDown.Anchor")));
			this._buttonDown.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonDown.BackgroundImage")));
			this._buttonDown.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonDown.Dock")));
			this._buttonDown.Enabled = ((bool)(resources.GetObject("_buttonDown.Enabled")));
			this._buttonDown.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonDown.FlatStyle")));
			this._buttonDown.Font = ((System.Drawing.Font)(resources.GetObject("_buttonDown.Font")));
			this._buttonDown.Image = ((System.Drawing.Image)(resources.GetObject("_buttonDown.Image")));
			this._buttonDown.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonDown.ImageAlign")));
			this._buttonDown.ImageIndex = ((int)(resources.GetObject("_buttonDown.ImageIndex")));
			this._buttonDown.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonDown.ImeMode")));
			this._buttonDown.Location = ((System.Drawing.Point)(resources.GetObject("_buttonDown.Location")));
			this._buttonDown.Name = "_buttonDown";
			this._buttonDown.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonDown.RightToLeft")));
			this._buttonDown.Size = ((System.Drawing.Size)(resources.GetObject("_buttonDown.Size")));
			this._buttonDown.TabIndex = ((int)(resources.GetObject("_buttonDown.TabIndex")));
			this._buttonDown.Text = resources.GetString("_buttonDown.Text");
			this._buttonDown.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonDown.TextAlign")));
			this._buttonDown.Visible = ((bool)(resources.GetObject("_buttonDown.Visible")));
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
			// _buttonNotes
			// 
			this._buttonNotes.AccessibleDescription = resources.GetString("_buttonNotes.AccessibleDescription");
			this._buttonNotes.AccessibleName = resources.GetString("_buttonNotes.AccessibleName");
			this._buttonNotes.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonNotes.Anchor")));
			this._buttonNotes.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonNotes.BackgroundImage")));
			this._buttonNotes.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonNotes.Dock")));
			this._buttonNotes.Enabled = ((bool)(resources.GetObject("_buttonNotes.Enabled")));
			this._buttonNotes.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonNotes.FlatStyle")));
			this._buttonNotes.Font = ((System.Drawing.Font)(resources.GetObject("_buttonNotes.Font")));
			this._buttonNotes.Image = ((System.Drawing.Image)(resources.GetObject("_buttonNotes.Image")));
			this._buttonNotes.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonNotes.ImageAlign")));
			this._buttonNotes.ImageIndex = ((int)(resources.GetObject("_buttonNotes.ImageIndex")));
			this._buttonNotes.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonNotes.ImeMode")));
			this._buttonNotes.Location = ((System.Drawing.Point)(resources.GetObject("_buttonNotes.Location")));
			this._buttonNotes.Name = "_buttonNotes";
			this._buttonNotes.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonNotes.RightToLeft")));
			this._buttonNotes.Size = ((System.Drawing.Size)(resources.GetObject("_buttonNotes.Size")));
			this._buttonNotes.TabIndex = ((int)(resources.GetObject("_buttonNotes.TabIndex")));
			this._buttonNotes.Text = resources.GetString("_buttonNotes.Text");
			this._buttonNotes.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonNotes.TextAlign")));
			this._buttonNotes.Visible = ((bool)(resources.GetObject("_buttonNotes.Visible")));
			// 
			// _grpBoxChapter
			// 
			this._grpBoxChapter.AccessibleDescription = resources.GetString("_grpBoxChapter.AccessibleDescription");
			this._grpBoxChapter.AccessibleName = resources.GetString("_grpBoxChapter.AccessibleName");
			this._grpBoxChapter.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxChapter.Anchor")));
			this._grpBoxChapter.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxChapter.BackgroundImage")));
			this._grpBoxChapter.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._grpBoxChapter.Controls.Add(this._checkEnumerate);
			this._grpBoxChapter.Controls.Add(this._buttonRename);
			this._grpBoxChapter.Controls.Add(this._checkDocument);
			this._grpBoxChapter.Controls.Add(this._listChapter);
			this._grpBoxChapter.Controls.Add(this._buttonDown);
			this._grpBoxChapter.Controls.Add(this._buttonNew);
			this._grpBoxChapter.Controls.Add(this._labelChapter);
			this._grpBoxChapter.Controls.Add(this._buttonDelete);
			this._grpBoxChapter.Controls.Add(this._textChapter);
			this._grpBoxChapter.Controls.Add(this._buttonUp);
			this._grpBoxChapter.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_grpBoxChapter.Dock")));
			this._grpBoxChapter.Enabled = ((bool)(resources.GetObject("_grpBoxChapter.Enabled")));
			this._grpBoxChapter.Font = ((System.Drawing.Font)(resources.GetObject("_grpBoxChapter.Font")));
			this._grpBoxChapter.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_grpBoxChapter.ImeMode")));
			this._grpBoxChapter.Location = ((System.Drawing.Point)(resources.GetObject("_grpBoxChapter.Location")));
			this._grpBoxChapter.Name = "_grpBoxChapter";
			this._grpBoxChapter.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_grpBoxChapter.RightToLeft")));
			this._grpBoxChapter.Size = ((System.Drawing.Size)(resources.GetObject("_grpBoxChapter.Size")));
			this._grpBoxChapter.TabIndex = ((int)(resources.GetObject("_grpBoxChapter.TabIndex")));
			this._grpBoxChapter.TabStop = false;
			this._grpBoxChapter.Text = resources.GetString("_grpBoxChapter.Text");
			this._grpBoxChapter.Visible = ((bool)(resources.GetObject("_grpBoxChapter.Visible")));
			// 
			// _checkEnumerate
			// 
			this._checkEnumerate.AccessibleDescription = resources.GetString("_checkEnumerate.AccessibleDescription");
			this._checkEnumerate.AccessibleName = resources.GetString("_checkEnumerate.AccessibleName");
			this._checkEnumerate.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkEnumerate.Anchor")));
			this._checkEnumerate.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkEnumerate.Appearance")));
			this._checkEnumerate.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkEnumerate.BackgroundImage")));
			this._checkEnumerate.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkEnumerate.CheckAlign")));
			this._checkEnumerate.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkEnumerate.Dock")));
			this._checkEnumerate.Enabled = ((bool)(resources.GetObject("_checkEnumerate.Enabled")));
			this._checkEnumerate.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkEnumerate.FlatStyle")));
			this._checkEnumerate.Font = ((System.Drawing.Font)(resources.GetObject("_checkEnumerate.Font")));
			this._checkEnumerate.Image = ((System.Drawing.Image)(resources.GetObject("_checkEnumerate.Image")));
			this._checkEnumerate.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkEnumerate.ImageAlign")));
			this._checkEnumerate.ImageIndex = ((int)(resources.GetObject("_checkEnumerate.ImageIndex")));
			this._checkEnumerate.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkEnumerate.ImeMode")));
			this._checkEnumerate.Location = ((System.Drawing.Point)(resources.GetObject("_checkEnumerate.Location")));
			this._checkEnumerate.Name = "_checkEnumerate";
			this._checkEnumerate.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkEnumerate.RightToLeft")));
			this._checkEnumerate.Size = ((System.Drawing.Size)(resources.GetObject("_checkEnumerate.Size")));
			this._checkEnumerate.TabIndex = ((int)(resources.GetObject("_checkEnumerate.TabIndex")));
			this._checkEnumerate.Text = resources.GetString("_checkEnumerate.Text");
			this._checkEnumerate.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkEnumerate.TextAlign")));
			this._checkEnumerate.Visible = ((bool)(resources.GetObject("_checkEnumerate.Visible")));
			// 
			// _buttonRename
			// 
			this._buttonRename.AccessibleDescription = resources.GetString("_buttonRename.AccessibleDescription");
			this._buttonRename.AccessibleName = resources.GetString("_buttonRename.AccessibleName");
			this._buttonRename.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonRename.Anchor")));
			this._buttonRename.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonRename.BackgroundImage")));
			this._buttonRename.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonRename.Dock")));
			this._buttonRename.Enabled = ((bool)(resources.GetObject("_buttonRename.Enabled")));
			this._buttonRename.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonRename.FlatStyle")));
			this._buttonRename.Font = ((System.Drawing.Font)(resources.GetObject("_buttonRename.Font")));
			this._buttonRename.Image = ((System.Drawing.Image)(resources.GetObject("_buttonRename.Image")));
			this._buttonRename.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonRename.ImageAlign")));
			this._buttonRename.ImageIndex = ((int)(resources.GetObject("_buttonRename.ImageIndex")));
			this._buttonRename.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonRename.ImeMode")));
			this._buttonRename.Location = ((System.Drawing.Point)(resources.GetObject("_buttonRename.Location")));
			this._buttonRename.Name = "_buttonRename";
			this._buttonRename.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonRename.RightToLeft")));
			this._buttonRename.Size = ((System.Drawing.Size)(resources.GetObject("_buttonRename.Size")));
			this._buttonRename.TabIndex = ((int)(resources.GetObject("_buttonRename.TabIndex")));
			this._buttonRename.Text = resources.GetString("_buttonRename.Text");
			this._buttonRename.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonRename.TextAlign")));
			this._buttonRename.Visible = ((bool)(resources.GetObject("_buttonRename.Visible")));
			// 
			// _checkDocument
			// 
			this._checkDocument.AccessibleDescription = resources.GetString("_checkDocument.AccessibleDescription");
			this._checkDocument.AccessibleName = resources.GetString("_checkDocument.AccessibleName");
			this._checkDocument.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkDocument.Anchor")));
			this._checkDocument.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkDocument.Appearance")));
			this._checkDocument.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkDocument.BackgroundImage")));
			this._checkDocument.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkDocument.CheckAlign")));
			this._checkDocument.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkDocument.Dock")));
			this._checkDocument.Enabled = ((bool)(resources.GetObject("_checkDocument.Enabled")));
			this._checkDocument.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkDocument.FlatStyle")));
			this._checkDocument.Font = ((System.Drawing.Font)(resources.GetObject("_checkDocument.Font")));
			this._checkDocument.Image = ((System.Drawing.Image)(resources.GetObject("_checkDocument.Image")));
			this._checkDocument.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkDocument.ImageAlign")));
			this._checkDocument.ImageIndex = ((int)(resources.GetObject("_checkDocument.ImageIndex")));
			this._checkDocument.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkDocument.ImeMode")));
			this._checkDocument.Location = ((System.Drawing.Point)(resources.GetObject("_checkDocument.Location")));
			this._checkDocument.Name = "_checkDocument";
			this._checkDocument.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkDocument.RightToLeft")));
			this._checkDocument.Size = ((System.Drawing.Size)(resources.GetObject("_checkDocument.Size")));
			this._checkDocument.TabIndex = ((int)(resources.GetObject("_checkDocument.TabIndex")));
			this._checkDocument.Text = resources.GetString("_checkDocument.Text");
			this._checkDocument.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkDocument.TextAlign")));
			this._checkDocument.Visible = ((bool)(resources.GetObject("_checkDocument.Visible")));
			// 
			// _grpBoxOutput
			// 
			this._grpBoxOutput.AccessibleDescription = resources.GetString("_grpBoxOutput.AccessibleDescription");
			this._grpBoxOutput.AccessibleName = resources.GetString("_grpBoxOutput.AccessibleName");
			this._grpBoxOutput.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxOutput.Anchor")));
			this._grpBoxOutput.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxOutput.BackgroundImage")));
			this._grpBoxOutput.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._grpBoxOutput.Controls.Add(this.checkBox1);
			this._grpBoxOutput.Controls.Add(this._checkCover);
			this._grpBoxOutput.Controls.Add(this._checkNotes);
			this._grpBoxOutput.Controls.Add(this._checkNodes);
			this._grpBoxOutput.Controls.Add(this._buttonCover);
			this._grpBoxOutput.Controls.Add(this._buttonNotes);
			this._grpBoxOutput.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_grpBoxOutput.Dock")));
			this._grpBoxOutput.Enabled = ((bool)(resources.GetObject("_grpBoxOutput.Enabled")));
			this._grpBoxOutput.Font = ((System.Drawing.Font)(resources.GetObject("_grpBoxOutput.Font")));
			this._grpBoxOutput.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_grpBoxOutput.ImeMode")));
			this._grpBoxOutput.Location = ((System.Drawing.Point)(resources.GetObject("_grpBoxOutput.Location")));
			this._grpBoxOutput.Name = "_grpBoxOutput";
			this._grpBoxOutput.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_grpBoxOutput.RightToLeft")));
			this._grpBoxOutput.Size = ((System.Drawing.Size)(resources.GetObject("_grpBoxOutput.Size")));
			this._grpBoxOutput.TabIndex = ((int)(resources.GetObject("_grpBoxOutput.TabIndex")));
			this._grpBoxOutput.TabStop = false;
			this._grpBoxOutput.Text = resources.GetString("_grpBoxOutput.Text");
			this._grpBoxOutput.Visible = ((bool)(resources.GetObject("_grpBoxOutput.Visible")));
			// 
			// checkBox1
			// 
			this.checkBox1.AccessibleDescription = resources.GetString("checkBox1.AccessibleDescription");
			this.checkBox1.AccessibleName = resources.GetString("checkBox1.AccessibleName");
			this.checkBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("checkBox1.Anchor")));
			this.checkBox1.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("checkBox1.Appearance")));
			this.checkBox1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("checkBox1.BackgroundImage")));
			this.checkBox1.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("checkBox1.CheckAlign")));
			this.checkBox1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("checkBox1.Dock")));
			this.checkBox1.Enabled = ((bool)(resources.GetObject("checkBox1.Enabled")));
			this.checkBox1.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("checkBox1.FlatStyle")));
			this.checkBox1.Font = ((System.Drawing.Font)(resources.GetObject("checkBox1.Font")));
			this.checkBox1.Image = ((System.Drawing.Image)(resources.GetObject("checkBox1.Image")));
			this.checkBox1.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("checkBox1.ImageAlign")));
			this.checkBox1.ImageIndex = ((int)(resources.GetObject("checkBox1.ImageIndex")));
			this.checkBox1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("checkBox1.ImeMode")));
			this.checkBox1.Location = ((System.Drawing.Point)(resources.GetObject("checkBox1.Location")));
			this.checkBox1.Name = "checkBox1";
			this.checkBox1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("checkBox1.RightToLeft")));
			this.checkBox1.Size = ((System.Drawing.Size)(resources.GetObject("checkBox1.Size")));
			this.checkBox1.TabIndex = ((int)(resources.GetObject("checkBox1.TabIndex")));
			this.checkBox1.Text = resources.GetString("checkBox1.Text");
			this.checkBox1.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("checkBox1.TextAlign")));
			this.checkBox1.Visible = ((bool)(resources.GetObject("checkBox1.Visible")));
			// 
			// DocumentTemplate
			// 
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
			this.Controls.Add(this._grpBoxOutput);
			this.Controls.Add(this._grpBoxChapter);
			this.Controls.Add(this._buttonOK);
			this.Controls.Add(this._buttonESC);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
			this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
			this.Name = "DocumentTemplate";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.ShowInTaskbar = false;
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this._grpBoxChapter.ResumeLayout(false);
			this._grpBoxOutput.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		private void _buttonEdit_Click(object sender, System.EventArgs e)		{		}

		private void _textChapter_TextChanged(object sender, System.EventArgs e)		{		}

		private void _listChapter_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// SelectedIndex is -1 when no row is selected, so Delete is disabled then; index 0 or
			// higher enables it.
			_buttonDelete.Enabled = (_listChapter.SelectedIndex >= 0);		
		}

		private void _buttonNew_Click(object sender, System.EventArgs e)
		{
			// The text is appended as typed, so an empty or duplicate chapter name is added like
			// any other.
			_listChapter.Items.Add( _textChapter.Text );
		}

		private void _buttonDelete_Click(object sender, System.EventArgs e)
		{
			// This relies on Delete being enabled only when SelectedIndex is 0 or higher, because
			// RemoveAt(-1) would throw.
			_listChapter.Items.RemoveAt( _listChapter.SelectedIndex );
		}
	}
}
