/*
 * A dialog that gathers a section name, a description, a page count and two format flags, each
 * exposed as a read-write property backed directly by a control. The caller can preset the
 * properties, show the form, and read them back; the OK and Cancel buttons set its DialogResult.
 * Layout and texts come from the form's resources, and the page spinner is limited to 1 through
 * 999.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

using AlvaNo.Document.Sections;

namespace AlvaNo.Document.Dialog
{
	/// <summary>
	/// Summary description for EmptyPages.
	/// </summary>
	public class EmptyPages : System.Windows.Forms.Form
	{
		private System.Windows.Forms.TextBox _txtDescript;
		private Zennelia.Controls.RoundGroupBox _grpBoxText;
		private System.Windows.Forms.CheckBox _checkIndex;
		private System.Windows.Forms.Label _lblComment;
		private System.Windows.Forms.TextBox _txtName;
		private System.Windows.Forms.Label _lblName;
		private System.Windows.Forms.Button _buttonCancel;
		private System.Windows.Forms.Button _buttonOK;
		private Zennelia.Controls.RoundGroupBox _grpBoxPages;
		private System.Windows.Forms.Label _lblCountPages;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.NumericUpDown _upDownPages;
		private System.Windows.Forms.CheckBox _checkMacro;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public EmptyPages()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		#region Eigenschaften

		public string SectionName
		{
			get{return _txtName.Text;}
			set{_txtName.Text = value;}
		}

		public string Description
		{
			get{return _txtDescript.Text;}
			set{_txtDescript.Text = value;}
		}

		public int CountPages
		{
			// The cast drops any fraction; the spinner's Minimum and Maximum keep the value
			// between 1 and 999.
			get{return (int)_upDownPages.Value;}
			// NumericUpDown throws ArgumentOutOfRangeException for a value outside 1 to 999.
			set{_upDownPages.Value = (Decimal)value;}
		}

		public EnumFormat Format
		{
			get
			{
				// ORs in one flag per ticked box; with both boxes ticked the result is Vacant |
				// Index | Macro.
				EnumFormat format = EnumFormat.Vacant;
				if(_checkIndex.Checked)
					format |= EnumFormat.Index;
				if(_checkMacro.Checked)
					format |= EnumFormat.Macro;
				return format;
			}
			set
			{
				// Each box tests only its own bit, so any other bits in value are dropped and do
				// not survive a set followed by a get.
				_checkIndex.Checked = ((value & EnumFormat.Index) != 0);
				_checkMacro.Checked = ((value & EnumFormat.Macro) != 0);
			}
		}

		#endregion

		#region Codeerstellung

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(EmptyPages));
			this._txtDescript = new System.Windows.Forms.TextBox();
			this._lblComment = new System.Windows.Forms.Label();
			this._txtName = new System.Windows.Forms.TextBox();
			this._lblName = new System.Windows.Forms.Label();
			this._grpBoxText = new Zennelia.Controls.RoundGroupBox();
			this._checkMacro = new System.Windows.Forms.CheckBox();
			this._checkIndex = new System.Windows.Forms.CheckBox();
			this._buttonCancel = new System.Windows.Forms.Button();
			this._buttonOK = new System.Windows.Forms.Button();
			this._grpBoxPages = new Zennelia.Controls.RoundGroupBox();
			this._upDownPages = new System.Windows.Forms.NumericUpDown();
			this.label1 = new System.Windows.Forms.Label();
			this._lblCountPages = new System.Windows.Forms.Label();
			this._grpBoxText.SuspendLayout();
			this._grpBoxPages.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this._upDownPages)).BeginInit();
			this.SuspendLayout();
			// 
			// _txtDescript
			// 
			this._txtDescript.AccessibleDescription = resources.GetString("_txtDescript.AccessibleDescription");
			this._txtDescript.AccessibleName = resources.GetString("_txtDescript.AccessibleName");
			this._txtDescript.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtDescript.Anchor")));
			this._txtDescript.AutoSize = ((bool)(resources.GetObject("_txtDescript.AutoSize")));
			this._txtDescript.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_txtDescript.BackgroundImage")));
			this._txtDescript.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtDescript.Dock")));
			this._txtDescript.Enabled = ((bool)(resources.GetObject("_txtDescript.Enabled")));
			this._txtDescript.Font = ((System.Drawing.Font)(resources.GetObject("_txtDescript.Font")));
			this._txtDescript.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtDescript.ImeMode")));
			this._txtDescript.Location = ((System.Drawing.Point)(resources.GetObject("_txtDescript.Location")));
			this._txtDescript.MaxLength = ((int)(resources.GetObject("_txtDescript.MaxLength")));
			this._txtDescript.Multiline = ((bool)(resources.GetObject("_txtDescript.Multiline")));
			this._txtDescript.Name = "_txtDescript";
			this._txtDescript.PasswordChar = ((char)(resources.GetObject("_txtDescript.PasswordChar")));
			this._txtDescript.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtDescript.RightToLeft")));
			this._txtDescript.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_txtDescript.ScrollBars")));
			this._txtDescript.Size = ((System.Drawing.Size)(resources.GetObject("_txtDescript.Size")));
			this._txtDescript.TabIndex = ((int)(resources.GetObject("_txtDescript.TabIndex")));
			this._txtDescript.Text = resources.GetString("_txtDescript.Text");
			this._txtDescript.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_txtDescript.TextAlign")));
			this._txtDescript.Visible = ((bool)(resources.GetObject("_txtDescript.Visible")));
			this._txtDescript.WordWrap = ((bool)(resources.GetObject("_txtDescript.WordWrap")));
			// 
			// _lblComment
			// 
			this._lblComment.AccessibleDescription = resources.GetString("_lblComment.AccessibleDescription");
			this._lblComment.AccessibleName = resources.GetString("_lblComment.AccessibleName");
			this._lblComment.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_lblComment.Anchor")));
			this._lblComment.AutoSize = ((bool)(resources.GetObject("_lblComment.AutoSize")));
			this._lblComment.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_lblComment.Dock")));
			this._lblComment.Enabled = ((bool)(resources.GetObject("_lblComment.Enabled")));
			this._lblComment.Font = ((System.Drawing.Font)(resources.GetObject("_lblComment.Font")));
			this._lblComment.Image = ((System.Drawing.Image)(resources.GetObject("_lblComment.Image")));
			this._lblComment.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblComment.ImageAlign")));
			this._lblComment.ImageIndex = ((int)(resources.GetObject("_lblComment.ImageIndex")));
			this._lblComment.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_lblComment.ImeMode")));
			this._lblComment.Location = ((System.Drawing.Point)(resources.GetObject("_lblComment.Location")));
			this._lblComment.Name = "_lblComment";
			this._lblComment.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_lblComment.RightToLeft")));
			this._lblComment.Size = ((System.Drawing.Size)(resources.GetObject("_lblComment.Size")));
			this._lblComment.TabIndex = ((int)(resources.GetObject("_lblComment.TabIndex")));
			this._lblComment.Text = resources.GetString("_lblComment.Text");
			this._lblComment.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblComment.TextAlign")));
			this._lblComment.Visible = ((bool)(resources.GetObject("_lblComment.Visible")));
			// 
			// _txtName
			// 
			this._txtName.AccessibleDescription = resources.GetString("_txtName.AccessibleDescription");
			this._txtName.AccessibleName = resources.GetString("_txtName.AccessibleName");
			this._txtName.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtName.Anchor")));
			this._txtName.AutoSize = ((bool)(resources.GetObject("_txtName.AutoSize")));
			this._txtName.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_txtName.BackgroundImage")));
			this._txtName.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtName.Dock")));
			this._txtName.Enabled = ((bool)(resources.GetObject("_txtName.Enabled")));
			this._txtName.Font = ((System.Drawing.Font)(resources.GetObject("_txtName.Font")));
			this._txtName.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtName.ImeMode")));
			this._txtName.Location = ((System.Drawing.Point)(resources.GetObject("_txtName.Location")));
			this._txtName.MaxLength = ((int)(resources.GetObject("_txtName.MaxLength")));
			this._txtName.Multiline = ((bool)(resources.GetObject("_txtName.Multiline")));
			this._txtName.Name = "_txtName";
			this._txtName.PasswordChar = ((char)(resources.GetObject("_txtName.PasswordChar")));
			this._txtName.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtName.RightToLeft")));
			this._txtName.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_txtName.ScrollBars")));
			this._txtName.Size = ((System.Drawing.Size)(resources.GetObject("_txtName.Size")));
			this._txtName.TabIndex = ((int)(resources.GetObject("_txtName.TabIndex")));
			this._txtName.Text = resources.GetString("_txtName.Text");
			this._txtName.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_txtName.TextAlign")));
			this._txtName.Visible = ((bool)(resources.GetObject("_txtName.Visible")));
			this._txtName.WordWrap = ((bool)(resources.GetObject("_txtName.WordWrap")));
			// 
			// _lblName
			// 
			this._lblName.AccessibleDescription = resources.GetString("_lblName.AccessibleDescription");
			this._lblName.AccessibleName = resources.GetString("_lblName.AccessibleName");
			this._lblName.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_lblName.Anchor")));
			this._lblName.AutoSize = ((bool)(resources.GetObject("_lblName.AutoSize")));
			this._lblName.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_lblName.Dock")));
			this._lblName.Enabled = ((bool)(resources.GetObject("_lblName.Enabled")));
			this._lblName.Font = ((System.Drawing.Font)(resources.GetObject("_lblName.Font")));
			this._lblName.Image = ((System.Drawing.Image)(resources.GetObject("_lblName.Image")));
			this._lblName.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblName.ImageAlign")));
			this._lblName.ImageIndex = ((int)(resources.GetObject("_lblName.ImageIndex")));
			this._lblName.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_lblName.ImeMode")));
			this._lblName.Location = ((System.Drawing.Point)(resources.GetObject("_lblName.Location")));
			this._lblName.Name = "_lblName";
			this._lblName.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_lblName.RightToLeft")));
			this._lblName.Size = ((System.Drawing.Size)(resources.GetObject("_lblName.Size")));
			this._lblName.TabIndex = ((int)(resources.GetObject("_lblName.TabIndex")));
			this._lblName.Text = resources.GetString("_lblName.Text");
			this._lblName.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblName.TextAlign")));
			this._lblName.Visible = ((bool)(resources.GetObject("_lblName.Visible")));
			// 
			// _grpBoxText
			// 
			this._grpBoxText.AccessibleDescription = resources.GetString("_grpBoxText.AccessibleDescription");
			this._grpBoxText.AccessibleName = resources.GetString("_grpBoxText.AccessibleName");
			this._grpBoxText.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxText.Anchor")));
			this._grpBoxText.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxText.BackgroundImage")));
			this._grpBoxText.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._grpBoxText.Controls.Add(this._checkMacro);
			this._grpBoxText.Controls.Add(this._checkIndex);
			this._grpBoxText.Controls.Add(this._txtDescript);
			this._grpBoxText.Controls.Add(this._lblComment);
			this._grpBoxText.Controls.Add(this._txtName);
			this._grpBoxText.Controls.Add(this._lblName);
			this._grpBoxText.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_grpBoxText.Dock")));
			this._grpBoxText.Enabled = ((bool)(resources.GetObject("_grpBoxText.Enabled")));
			this._grpBoxText.Font = ((System.Drawing.Font)(resources.GetObject("_grpBoxText.Font")));
			this._grpBoxText.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_grpBoxText.ImeMode")));
			this._grpBoxText.Location = ((System.Drawing.Point)(resources.GetObject("_grpBoxText.Location")));
			this._grpBoxText.Name = "_grpBoxText";
			this._grpBoxText.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_grpBoxText.RightToLeft")));
			this._grpBoxText.Size = ((System.Drawing.Size)(resources.GetObject("_grpBoxText.Size")));
			this._grpBoxText.TabIndex = ((int)(resources.GetObject("_grpBoxText.TabIndex")));
			this._grpBoxText.TabStop = false;
			this._grpBoxText.Text = resources.GetString("_grpBoxText.Text");
			this._grpBoxText.Visible = ((bool)(resources.GetObject("_grpBoxText.Visible")));
			// 
			// _checkMacro
			// 
			this._checkMacro.AccessibleDescription = resources.GetString("_checkMacro.AccessibleDescription");
			this._checkMacro.AccessibleName = resources.GetString("_checkMacro.AccessibleName");
			this._checkMacro.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkMacro.Anchor")));
			this._checkMacro.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkMacro.Appearance")));
			this._checkMacro.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkMacro.BackgroundImage")));
			this._checkMacro.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkMacro.CheckAlign")));
			this._checkMacro.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkMacro.Dock")));
			this._checkMacro.Enabled = ((bool)(resources.GetObject("_checkMacro.Enabled")));
			this._checkMacro.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkMacro.FlatStyle")));
			this._checkMacro.Font = ((System.Drawing.Font)(resources.GetObject("_checkMacro.Font")));
			this._checkMacro.Image = ((System.Drawing.Image)(resources.GetObject("_checkMacro.Image")));
			this._checkMacro.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkMacro.ImageAlign")));
			this._checkMacro.ImageIndex = ((int)(resources.GetObject("_checkMacro.ImageIndex")));
			this._checkMacro.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkMacro.ImeMode")));
			this._checkMacro.Location = ((System.Drawing.Point)(resources.GetObject("_checkMacro.Location")));
			this._checkMacro.Name = "_checkMacro";
			this._checkMacro.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkMacro.RightToLeft")));
			this._checkMacro.Size = ((System.Drawing.Size)(resources.GetObject("_checkMacro.Size")));
			this._checkMacro.TabIndex = ((int)(resources.GetObject("_checkMacro.TabIndex")));
			this._checkMacro.Text = resources.GetString("_checkMacro.Text");
			this._checkMacro.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkMacro.TextAlign")));
			this._checkMacro.Visible = ((bool)(resources.GetObject("_checkMacro.Visible")));
			// 
			// _checkIndex
			// 
			this._checkIndex.AccessibleDescription = resources.GetString("_checkIndex.AccessibleDescription");
			this._checkIndex.AccessibleName = resources.GetString("_checkIndex.AccessibleName");
			this._checkIndex.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkIndex.Anchor")));
			this._checkIndex.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkIndex.Appearance")));
			this._checkIndex.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkIndex.BackgroundImage")));
			this._checkIndex.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndex.CheckAlign")));
			this._checkIndex.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkIndex.Dock")));
			this._checkIndex.Enabled = ((bool)(resources.GetObject("_checkIndex.Enabled")));
			this._checkIndex.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkIndex.FlatStyle")));
			this._checkIndex.Font = ((System.Drawing.Font)(resources.GetObject("_checkIndex.Font")));
			this._checkIndex.Image = ((System.Drawing.Image)(resources.GetObject("_checkIndex.Image")));
			this._checkIndex.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndex.ImageAlign")));
			this._checkIndex.ImageIndex = ((int)(resources.GetObject("_checkIndex.ImageIndex")));
			this._checkIndex.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkIndex.ImeMode")));
			this._checkIndex.Location = ((System.Drawing.Point)(resources.GetObject("_checkIndex.Location")));
			this._checkIndex.Name = "_checkIndex";
			this._checkIndex.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkIndex.RightToLeft")));
			this._checkIndex.Size = ((System.Drawing.Size)(resources.GetObject("_checkIndex.Size")));
			this._checkIndex.TabIndex = ((int)(resources.GetObject("_checkIndex.TabIndex")));
			this._checkIndex.Text = resources.GetString("_checkIndex.Text");
			this._checkIndex.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndex.TextAlign")));
			this._checkIndex.Visible = ((bool)(resources.GetObject("_checkIndex.Visible")));
			// 
			// _buttonCancel
			// 
			this._buttonCancel.AccessibleDescription = resources.GetString("_buttonCancel.AccessibleDescription");
			this._buttonCancel.AccessibleName = resources.GetString("_buttonCancel.AccessibleName");
			this._buttonCancel.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonCancel.Anchor")));
			this._buttonCancel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonCancel.BackgroundImage")));
			this._buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this._buttonCancel.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonCancel.Dock")));
			this._buttonCancel.Enabled = ((bool)(resources.GetObject("_buttonCancel.Enabled")));
			this._buttonCancel.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonCancel.FlatStyle")));
			this._buttonCancel.Font = ((System.Drawing.Font)(resources.GetObject("_buttonCancel.Font")));
			this._buttonCancel.Image = ((System.Drawing.Image)(resources.GetObject("_buttonCancel.Image")));
			this._buttonCancel.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonCancel.ImageAlign")));
			this._buttonCancel.ImageIndex = ((int)(resources.GetObject("_buttonCancel.ImageIndex")));
			this._buttonCancel.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonCancel.ImeMode")));
			this._buttonCancel.Location = ((System.Drawing.Point)(resources.GetObject("_buttonCancel.Location")));
			this._buttonCancel.Name = "_buttonCancel";
			this._buttonCancel.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonCancel.RightToLeft")));
			this._buttonCancel.Size = ((System.Drawing.Size)(resources.GetObject("_buttonCancel.Size")));
			this._buttonCancel.TabIndex = ((int)(resources.GetObject("_buttonCancel.TabIndex")));
			this._buttonCancel.Text = resources.GetString("_buttonCancel.Text");
			this._buttonCancel.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonCancel.TextAlign")));
			this._buttonCancel.Visible = ((bool)(resources.GetObject("_buttonCancel.Visible")));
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
			// _grpBoxPages
			// 
			this._grpBoxPages.AccessibleDescription = resources.GetString("_grpBoxPages.AccessibleDescription");
			this._grpBoxPages.AccessibleName = resources.GetString("_grpBoxPages.AccessibleName");
			this._grpBoxPages.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxPages.Anchor")));
			this._grpBoxPages.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxPages.BackgroundImage")));
			this._grpBoxPages.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._grpBoxPages.Controls.Add(this._upDownPages);
			this._grpBoxPages.Controls.Add(this.label1);
			this._grpBoxPages.Controls.Add(this._lblCountPages);
			this._grpBoxPages.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_grpBoxPages.Dock")));
			this._grpBoxPages.Enabled = ((bool)(resources.GetObject("_grpBoxPages.Enabled")));
			this._grpBoxPages.Font = ((System.Drawing.Font)(resources.GetObject("_grpBoxPages.Font")));
			this._grpBoxPages.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_grpBoxPages.ImeMode")));
			this._grpBoxPages.Location = ((System.Drawing.Point)(resources.GetObject("_grpBoxPages.Location")));
			this._grpBoxPages.Name = "_grpBoxPages";
			this._grpBoxPages.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_grpBoxPages.RightToLeft")));
			this._grpBoxPages.Size = ((System.Drawing.Size)(resources.GetObject("_grpBoxPages.Size")));
			this._grpBoxPages.TabIndex = ((int)(resources.GetObject("_grpBoxPages.TabIndex")));
			this._grpBoxPages.TabStop = false;
			this._grpBoxPages.Text = resources.GetString("_grpBoxPages.Text");
			this._grpBoxPages.Visible = ((bool)(resources.GetObject("_grpBoxPages.Visible")));
			// 
			// _upDownPages
			// 
			this._upDownPages.AccessibleDescription = resources.GetString("_upDownPages.AccessibleDescription");
			this._upDownPages.AccessibleName = resources.GetString("_upDownPages.AccessibleName");
			this._upDownPages.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_upDownPages.Anchor")));
			this._upDownPages.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_upDownPages.Dock")));
			this._upDownPages.Enabled = ((bool)(resources.GetObject("_upDownPages.Enabled")));
			this._upDownPages.Font = ((System.Drawing.Font)(resources.GetObject("_upDownPages.Font")));
			this._upDownPages.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_upDownPages.ImeMode")));
			this._upDownPages.Location = ((System.Drawing.Point)(resources.GetObject("_upDownPages.Location")));
			this._upDownPages.Maximum = new System.Decimal(new int[] {
																		 999,
																		 0,
																		 0,
																		 0});
			this._upDownPages.Minimum = new System.Decimal(new int[] {
																		 1,
																		 0,
																		 0,
																		 0});
			this._upDownPages.Name = "_upDownPages";
			this._upDownPages.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_upDownPages.RightToLeft")));
			this._upDownPages.Size = ((System.Drawing.Size)(resources.GetObject("_upDownPages.Size")));
			this._upDownPages.TabIndex = ((int)(resources.GetObject("_upDownPages.TabIndex")));
			this._upDownPages.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_upDownPages.TextAlign")));
			this._upDownPages.ThousandsSeparator = ((bool)(resources.GetObject("_upDownPages.ThousandsSeparator")));
			this._upDownPages.UpDownAlign = ((System.Windows.Forms.LeftRightAlignment)(resources.GetObject("_upDownPages.UpDownAlign")));
			this._upDownPages.Value = new System.Decimal(new int[] {
																	   1,
																	   0,
																	   0,
																	   0});
			this._upDownPages.Visible = ((bool)(resources.GetObject("_upDownPages.Visible")));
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
			// _lblCountPages
			// 
			this._lblCountPages.AccessibleDescription = resources.GetString("_lblCountPages.AccessibleDescription");
			this._lblCountPages.AccessibleName = resources.GetString("_lblCountPages.AccessibleName");
			this._lblCountPages.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_lblCountPages.Anchor")));
			this._lblCountPages.AutoSize = ((bool)(resources.GetObject("_lblCountPages.AutoSize")));
			this._lblCountPages.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_lblCountPages.Dock")));
			this._lblCountPages.Enabled = ((bool)(resources.GetObject("_lblCountPages.Enabled")));
			this._lblCountPages.Font = ((System.Drawing.Font)(resources.GetObject("_lblCountPages.Font")));
			this._lblCountPages.Image = ((System.Drawing.Image)(resources.GetObject("_lblCountPages.Image")));
			this._lblCountPages.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblCountPages.ImageAlign")));
			this._lblCountPages.ImageIndex = ((int)(resources.GetObject("_lblCountPages.ImageIndex")));
			this._lblCountPages.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_lblCountPages.ImeMode")));
			this._lblCountPages.Location = ((System.Drawing.Point)(resources.GetObject("_lblCountPages.Location")));
			this._lblCountPages.Name = "_lblCountPages";
			this._lblCountPages.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_lblCountPages.RightToLeft")));
			this._lblCountPages.Size = ((System.Drawing.Size)(resources.GetObject("_lblCountPages.Size")));
			this._lblCountPages.TabIndex = ((int)(resources.GetObject("_lblCountPages.TabIndex")));
			this._lblCountPages.Text = resources.GetString("_lblCountPages.Text");
			this._lblCountPages.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblCountPages.TextAlign")));
			this._lblCountPages.Visible = ((bool)(resources.GetObject("_lblCountPages.Visible")));
			// 
			// EmptyPages
			// 
			this.AcceptButton = this._buttonOK;
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.CancelButton = this._buttonCancel;
			this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
			this.Controls.Add(this._grpBoxPages);
			this.Controls.Add(this._buttonCancel);
			this.Controls.Add(this._buttonOK);
			this.Controls.Add(this._grpBoxText);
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
			this.Name = "EmptyPages";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.ShowInTaskbar = false;
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this._grpBoxText.ResumeLayout(false);
			this._grpBoxPages.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this._upDownPages)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion
	}
}
