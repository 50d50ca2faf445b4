/*
 * Shows the properties of one Zennelia.DB.Position in a fixed dialog and lets the user edit its
 * name, description and lock state. The constructor fills the controls from the position and, when
 * the position's program key is found in MainFrame.ProgramList, also shows the program's details
 * and icon. The caller can set and read the four display flags through the boolean properties, and
 * calls UpdatePosition to write the edited values back to the position. The name box's validating
 * handler strips leading spaces and refuses an empty name.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace AlvaNo.Common.Dialog.Property
{
	/// <summary>
	/// Display the position properties.
	/// </summary>
	public class Position : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Label _labelID;
		private Zennelia.Controls.RoundGroupBox _grpBoxText;
		private System.Windows.Forms.Label _labelName;
		private System.Windows.Forms.Label _labelIntern;
		private System.Windows.Forms.TextBox _txtDescription;
		private System.Windows.Forms.Label _labelComment;
		private Zennelia.Controls.RoundGroupBox _grpBoxAll;
		private System.Windows.Forms.Label _labelCreate;
		private System.Windows.Forms.Label _labelChange;
		private System.Windows.Forms.Label _labelProgram;
		private System.Windows.Forms.Label _labelDescript;
		private System.Windows.Forms.TextBox _txtSynopsis;
		private System.Windows.Forms.TextBox _textCreate;
		private System.Windows.Forms.TextBox _textChange;
		private System.Windows.Forms.TextBox _textProgram;
		private System.Windows.Forms.Button _buttonOK;
		private System.Windows.Forms.Button _buttonCancel;
		private System.Windows.Forms.TextBox _txtName;
		private System.Windows.Forms.PictureBox _picPrgIcon;
		private System.Windows.Forms.CheckBox _checkIndex;
		private System.Windows.Forms.CheckBox _checkMacro;
		private System.Windows.Forms.CheckBox _checkSheet;
		private Zennelia.Controls.RoundGroupBox _grpBoxShow;
		private Zennelia.Controls.RoundGroupBox _grpBoxAttribut;
		private System.Windows.Forms.CheckBox _checkLocked;
		private System.Windows.Forms.CheckBox _checkVisible;
		private System.Windows.Forms.CheckBox _checkDocument;
		private System.Windows.Forms.CheckBox _checkFormfeed;

		/// <summary>
		/// Erforderliche Designervariable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		/// <summary>
		/// The icon is shown only when the program lookup succeeds. Passing reduce as true hides
		/// the display-options group.
		/// </summary>
		public Position(Zennelia.DB.Position position, Image icon, bool reduce)
		{
			InitializeComponent();

			_txtName.Text = position.Name;
			_txtDescription.Text = position.Record.Extend.Description;
			_txtSynopsis.Text = position.Synopsis;

			_textCreate.Text = position.CreateTime.ToShortDateString();
			_textChange.Text = position.ChangeTime.ToShortDateString();

			// The document box shows the inverse of Archiv. This box and the visible box have
			// AutoCheck off, so clicks do not toggle them, and UpdatePosition reads neither of
			// them.
			_checkDocument.Checked = !position.Archiv;
			_checkVisible.Checked = position.Visible;
			_checkLocked.Checked = position.Lock;

			_labelID.Text = position.FileIdent;

			// -----  show the program informations -----

			Zennelia.Common.FLProgram prg = MainFrame.ProgramList[position.PrgKey];

			// When the lookup yields null, the program text and icon keep their resource defaults.
			if (prg != null)
			{
				// For example, Description "Editor", Name "X" and Version "2" give "Editor X
				// Version 2", with two spaces before Version.
				string prgName = String.Format("{0} {1}  Version ",prg.Description,prg.Name)+prg.Version;
				
				_picPrgIcon.Image = icon;

				_textProgram.Text = prgName;
			}
			// -----  shorten the dialog window -----

			if (reduce == true)
			{
				// This is the gap between the bottom of the display-options group and the bottom
				// of the attribute group. Removing it from the height makes the window end where
				// the attribute group does. For example, bottoms of 300 and 220 shorten the window
				// by 80 pixels.
				int deltaY = _grpBoxShow.Bottom - _grpBoxAttribut.Bottom;

				_grpBoxShow.Visible = false;

				this.Size = new Size(this.Size.Width, this.Size.Height - deltaY);
			}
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
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Position));
			this._grpBoxText = new Zennelia.Controls.RoundGroupBox();
			this._txtSynopsis = new System.Windows.Forms.TextBox();
			this._labelDescript = new System.Windows.Forms.Label();
			this._txtDescription = new System.Windows.Forms.TextBox();
			this._labelComment = new System.Windows.Forms.Label();
			this._labelID = new System.Windows.Forms.Label();
			this._labelIntern = new System.Windows.Forms.Label();
			this._txtName = new System.Windows.Forms.TextBox();
			this._labelName = new System.Windows.Forms.Label();
			this._grpBoxAll = new Zennelia.Controls.RoundGroupBox();
			this._picPrgIcon = new System.Windows.Forms.PictureBox();
			this._textProgram = new System.Windows.Forms.TextBox();
			this._textChange = new System.Windows.Forms.TextBox();
			this._textCreate = new System.Windows.Forms.TextBox();
			this._labelProgram = new System.Windows.Forms.Label();
			this._labelChange = new System.Windows.Forms.Label();
			this._labelCreate = new System.Windows.Forms.Label();
			this._checkSheet = new System.Windows.Forms.CheckBox();
			this._checkIndex = new System.Windows.Forms.CheckBox();
			this._checkMacro = new System.Windows.Forms.CheckBox();
			this._grpBoxShow = new Zennelia.Controls.RoundGroupBox();
			this._checkFormfeed = new System.Windows.Forms.CheckBox();
			this._buttonOK = new System.Windows.Forms.Button();
			this._buttonCancel = new System.Windows.Forms.Button();
			this._grpBoxAttribut = new Zennelia.Controls.RoundGroupBox();
			this._checkDocument = new System.Windows.Forms.CheckBox();
			this._checkLocked = new System.Windows.Forms.CheckBox();
			this._checkVisible = new System.Windows.Forms.CheckBox();
			this._grpBoxText.SuspendLayout();
			this._grpBoxAll.SuspendLayout();
			this._grpBoxShow.SuspendLayout();
			this._grpBoxAttribut.SuspendLayout();
			this.SuspendLayout();
			// 
			// _grpBoxText
			// 
			this._grpBoxText.AccessibleDescription = resources.GetString("_grpBoxText.AccessibleDescription");
			this._grpBoxText.AccessibleName = resources.GetString("_grpBoxText.AccessibleName");
			this._grpBoxText.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxText.Anchor")));
			this._grpBoxText.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxText.BackgroundImage")));
			this._grpBoxText.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._grpBoxText.Controls.Add(this._txtSynopsis);
			this._grpBoxText.Controls.Add(this._labelDescript);
			this._grpBoxText.Controls.Add(this._txtDescription);
			this._grpBoxText.Controls.Add(this._labelComment);
			this._grpBoxText.Controls.Add(this._labelID);
			this._grpBoxText.Controls.Add(this._labelIntern);
			this._grpBoxText.Controls.Add(this._txtName);
			this._grpBoxText.Controls.Add(this._labelName);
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
			// _txtSynopsis
			// 
			this._txtSynopsis.AccessibleDescription = resources.GetString("_txtSynopsis.AccessibleDescription");
			this._txtSynopsis.AccessibleName = resources.GetString("_txtSynopsis.AccessibleName");
			this._txtSynopsis.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtSynopsis.Anchor")));
			this._txtSynopsis.AutoSize = ((bool)(resources.GetObject("_txtSynopsis.AutoSize")));
			this._txtSynopsis.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_txtSynopsis.BackgroundImage")));
			this._txtSynopsis.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this._txtSynopsis.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtSynopsis.Dock")));
			this._txtSynopsis.Enabled = ((bool)(resources.GetObject("_txtSynopsis.Enabled")));
			this._txtSynopsis.Font = ((System.Drawing.Font)(resources.GetObject("_txtSynopsis.Font")));
			this._txtSynopsis.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtSynopsis.ImeMode")));
			this._txtSynopsis.Location = ((System.Drawing.Point)(resources.GetObject("_txtSynopsis.Location")));
			this._txtSynopsis.MaxLength = ((int)(resources.GetObject("_txtSynopsis.MaxLength")));
			this._txtSynopsis.Multiline = ((bool)(resources.GetObject("_txtSynopsis.Multiline")));
			this._txtSynopsis.Name = "_txtSynopsis";
			this._txtSynopsis.PasswordChar = ((char)(resources.GetObject("_txtSynopsis.PasswordChar")));
			this._txtSynopsis.ReadOnly = true;
			this._txtSynopsis.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtSynopsis.RightToLeft")));
			this._txtSynopsis.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_txtSynopsis.ScrollBars")));
			this._txtSynopsis.Size = ((System.Drawing.Size)(resources.GetObject("_txtSynopsis.Size")));
			this._txtSynopsis.TabIndex = ((int)(resources.GetObject("_txtSynopsis.TabIndex")));
			this._txtSynopsis.Text = resources.GetString("_txtSynopsis.Text");
			this._txtSynopsis.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_txtSynopsis.TextAlign")));
			this._txtSynopsis.Visible = ((bool)(resources.GetObject("_txtSynopsis.Visible")));
			this._txtSynopsis.WordWrap = ((bool)(resources.GetObject("_txtSynopsis.WordWrap")));
			// 
			// _labelDescript
			// 
			this._labelDescript.AccessibleDescription = resources.GetString("_labelDescript.AccessibleDescription");
			this._labelDescript.AccessibleName = resources.GetString("_labelDescript.AccessibleName");
			this._labelDescript.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelDescript.Anchor")));
			this._labelDescript.AutoSize = ((bool)(resources.GetObject("_labelDescript.AutoSize")));
			this._labelDescript.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelDescript.Dock")));
			this._labelDescript.Enabled = ((bool)(resources.GetObject("_labelDescript.Enabled")));
			this._labelDescript.Font = ((System.Drawing.Font)(resources.GetObject("_labelDescript.Font")));
			this._labelDescript.Image = ((System.Drawing.Image)(resources.GetObject("_labelDescript.Image")));
			this._labelDescript.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDescript.ImageAlign")));
			this._labelDescript.ImageIndex = ((int)(resources.GetObject("_labelDescript.ImageIndex")));
			this._labelDescript.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelDescript.ImeMode")));
			this._labelDescript.Location = ((System.Drawing.Point)(resources.GetObject("_labelDescript.Location")));
			this._labelDescript.Name = "_labelDescript";
			this._labelDescript.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelDescript.RightToLeft")));
			this._labelDescript.Size = ((System.Drawing.Size)(resources.GetObject("_labelDescript.Size")));
			this._labelDescript.TabIndex = ((int)(resources.GetObject("_labelDescript.TabIndex")));
			this._labelDescript.Text = resources.GetString("_labelDescript.Text");
			this._labelDescript.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDescript.TextAlign")));
			this._labelDescript.Visible = ((bool)(resources.GetObject("_labelDescript.Visible")));
			// 
			// _txtDescription
			// 
			this._txtDescription.AccessibleDescription = resources.GetString("_txtDescription.AccessibleDescription");
			this._txtDescription.AccessibleName = resources.GetString("_txtDescription.AccessibleName");
			this._txtDescription.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtDescription.Anchor")));
			this._txtDescription.AutoSize = ((bool)(resources.GetObject("_txtDescription.AutoSize")));
			this._txtDescription.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_txtDescription.BackgroundImage")));
			this._txtDescription.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtDescription.Dock")));
			this._txtDescription.Enabled = ((bool)(resources.GetObject("_txtDescription.Enabled")));
			this._txtDescription.Font = ((System.Drawing.Font)(resources.GetObject("_txtDescription.Font")));
			this._txtDescription.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtDescription.ImeMode")));
			this._txtDescription.Location = ((System.Drawing.Point)(resources.GetObject("_txtDescription.Location")));
			this._txtDescription.MaxLength = ((int)(resources.GetObject("_txtDescription.MaxLength")));
			this._txtDescription.Multiline = ((bool)(resources.GetObject("_txtDescription.Multiline")));
			this._txtDescription.Name = "_txtDescription";
			this._txtDescription.PasswordChar = ((char)(resources.GetObject("_txtDescription.PasswordChar")));
			this._txtDescription.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtDescription.RightToLeft")));
			this._txtDescription.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_txtDescription.ScrollBars")));
			this._txtDescription.Size = ((System.Drawing.Size)(resources.GetObject("_txtDescription.Size")));
			this._txtDescription.TabIndex = ((int)(resources.GetObject("_txtDescription.TabIndex")));
			this._txtDescription.Text = resources.GetString("_txtDescription.Text");
			this._txtDescription.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_txtDescription.TextAlign")));
			this._txtDescription.Visible = ((bool)(resources.GetObject("_txtDescription.Visible")));
			this._txtDescription.WordWrap = ((bool)(resources.GetObject("_txtDescription.WordWrap")));
			// 
			// _labelComment
			// 
			this._labelComment.AccessibleDescription = resources.GetString("_labelComment.AccessibleDescription");
			this._labelComment.AccessibleName = resources.GetString("_labelComment.AccessibleName");
			this._labelComment.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelComment.Anchor")));
			this._labelComment.AutoSize = ((bool)(resources.GetObject("_labelComment.AutoSize")));
			this._labelComment.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelComment.Dock")));
			this._labelComment.Enabled = ((bool)(resources.GetObject("_labelComment.Enabled")));
			this._labelComment.Font = ((System.Drawing.Font)(resources.GetObject("_labelComment.Font")));
			this._labelComment.Image = ((System.Drawing.Image)(resources.GetObject("_labelComment.Image")));
			this._labelComment.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelComment.ImageAlign")));
			this._labelComment.ImageIndex = ((int)(resources.GetObject("_labelComment.ImageIndex")));
			this._labelComment.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelComment.ImeMode")));
			this._labelComment.Location = ((System.Drawing.Point)(resources.GetObject("_labelComment.Location")));
			this._labelComment.Name = "_labelComment";
			this._labelComment.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelComment.RightToLeft")));
			this._labelComment.Size = ((System.Drawing.Size)(resources.GetObject("_labelComment.Size")));
			this._labelComment.TabIndex = ((int)(resources.GetObject("_labelComment.TabIndex")));
			this._labelComment.Text = resources.GetString("_labelComment.Text");
			this._labelComment.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelComment.TextAlign")));
			this._labelComment.Visible = ((bool)(resources.GetObject("_labelComment.Visible")));
			// 
			// _labelID
			// 
			this._labelID.AccessibleDescription = resources.GetString("_labelID.AccessibleDescription");
			this._labelID.AccessibleName = resources.GetString("_labelID.AccessibleName");
			this._labelID.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelID.Anchor")));
			this._labelID.AutoSize = ((bool)(resources.GetObject("_labelID.AutoSize")));
			this._labelID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._labelID.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelID.Dock")));
			this._labelID.Enabled = ((bool)(resources.GetObject("_labelID.Enabled")));
			this._labelID.Font = ((System.Drawing.Font)(resources.GetObject("_labelID.Font")));
			this._labelID.Image = ((System.Drawing.Image)(resources.GetObject("_labelID.Image")));
			this._labelID.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelID.ImageAlign")));
			this._labelID.ImageIndex = ((int)(resources.GetObject("_labelID.ImageIndex")));
			this._labelID.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelID.ImeMode")));
			this._labelID.Location = ((System.Drawing.Point)(resources.GetObject("_labelID.Location")));
			this._labelID.Name = "_labelID";
			this._labelID.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelID.RightToLeft")));
			this._labelID.Size = ((System.Drawing.Size)(resources.GetObject("_labelID.Size")));
			this._labelID.TabIndex = ((int)(resources.GetObject("_labelID.TabIndex")));
			this._labelID.Text = resources.GetString("_labelID.Text");
			this._labelID.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelID.TextAlign")));
			this._labelID.Visible = ((bool)(resources.GetObject("_labelID.Visible")));
			// 
			// _labelIntern
			// 
			this._labelIntern.AccessibleDescription = resources.GetString("_labelIntern.AccessibleDescription");
			this._labelIntern.AccessibleName = resources.GetString("_labelIntern.AccessibleName");
			this._labelIntern.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelIntern.Anchor")));
			this._labelIntern.AutoSize = ((bool)(resources.GetObject("_labelIntern.AutoSize")));
			this._labelIntern.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelIntern.Dock")));
			this._labelIntern.Enabled = ((bool)(resources.GetObject("_labelIntern.Enabled")));
			this._labelIntern.Font = ((System.Drawing.Font)(resources.GetObject("_labelIntern.Font")));
			this._labelIntern.Image = ((System.Drawing.Image)(resources.GetObject("_labelIntern.Image")));
			this._labelIntern.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelIntern.ImageAlign")));
			this._labelIntern.ImageIndex = ((int)(resources.GetObject("_labelIntern.ImageIndex")));
			this._labelIntern.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelIntern.ImeMode")));
			this._labelIntern.Location = ((System.Drawing.Point)(resources.GetObject("_labelIntern.Location")));
			this._labelIntern.Name = "_labelIntern";
			this._labelIntern.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelIntern.RightToLeft")));
			this._labelIntern.Size = ((System.Drawing.Size)(resources.GetObject("_labelIntern.Size")));
			this._labelIntern.TabIndex = ((int)(resources.GetObject("_labelIntern.TabIndex")));
			this._labelIntern.Text = resources.GetString("_labelIntern.Text");
			this._labelIntern.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelIntern.TextAlign")));
			this._labelIntern.Visible = ((bool)(resources.GetObject("_labelIntern.Visible")));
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
			this._txtName.Validating += new System.ComponentModel.CancelEventHandler(this._txtName_Validating);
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
			// _grpBoxAll
			// 
			this._grpBoxAll.AccessibleDescription = resources.GetString("_grpBoxAll.AccessibleDescription");
			this._grpBoxAll.AccessibleName = resources.GetString("_grpBoxAll.AccessibleName");
			this._grpBoxAll.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxAll.Anchor")));
			this._grpBoxAll.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxAll.BackgroundImage")));
			this._grpBoxAll.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._grpBoxAll.Controls.Add(this._picPrgIcon);
			this._grpBoxAll.Controls.Add(this._textProgram);
			this._grpBoxAll.Controls.Add(this._textChange);
			this._grpBoxAll.Controls.Add(this._textCreate);
			this._grpBoxAll.Controls.Add(this._labelProgram);
			this._grpBoxAll.Controls.Add(this._labelChange);
			this._grpBoxAll.Controls.Add(this._labelCreate);
			this._grpBoxAll.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_grpBoxAll.Dock")));
			this._grpBoxAll.Enabled = ((bool)(resources.GetObject("_grpBoxAll.Enabled")));
			this._grpBoxAll.Font = ((System.Drawing.Font)(resources.GetObject("_grpBoxAll.Font")));
			this._grpBoxAll.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_grpBoxAll.ImeMode")));
			this._grpBoxAll.Location = ((System.Drawing.Point)(resources.GetObject("_grpBoxAll.Location")));
			this._grpBoxAll.Name = "_grpBoxAll";
			this._grpBoxAll.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_grpBoxAll.RightToLeft")));
			this._grpBoxAll.Size = ((System.Drawing.Size)(resources.GetObject("_grpBoxAll.Size")));
			this._grpBoxAll.TabIndex = ((int)(resources.GetObject("_grpBoxAll.TabIndex")));
			this._grpBoxAll.TabStop = false;
			this._grpBoxAll.Text = resources.GetString("_grpBoxAll.Text");
			this._grpBoxAll.Visible = ((bool)(resources.GetObject("_grpBoxAll.Visible")));
			// 
			// _picPrgIcon
			// 
			this._picPrgIcon.AccessibleDescription = resources.GetString("_picPrgIcon.AccessibleDescription");
			this._picPrgIcon.AccessibleName = resources.GetString("_picPrgIcon.AccessibleName");
			this._picPrgIcon.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_picPrgIcon.Anchor")));
			this._picPrgIcon.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_picPrgIcon.BackgroundImage")));
			this._picPrgIcon.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_picPrgIcon.Dock")));
			this._picPrgIcon.Enabled = ((bool)(resources.GetObject("_picPrgIcon.Enabled")));
			this._picPrgIcon.Font = ((System.Drawing.Font)(resources.GetObject("_picPrgIcon.Font")));
			this._picPrgIcon.Image = ((System.Drawing.Image)(resources.GetObject("_picPrgIcon.Image")));
			this._picPrgIcon.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_picPrgIcon.ImeMode")));
			this._picPrgIcon.Location = ((System.Drawing.Point)(resources.GetObject("_picPrgIcon.Location")));
			this._picPrgIcon.Name = "_picPrgIcon";
			this._picPrgIcon.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_picPrgIcon.RightToLeft")));
			this._picPrgIcon.Size = ((System.Drawing.Size)(resources.GetObject("_picPrgIcon.Size")));
			this._picPrgIcon.SizeMode = ((System.Windows.Forms.PictureBoxSizeMode)(resources.GetObject("_picPrgIcon.SizeMode")));
			this._picPrgIcon.TabIndex = ((int)(resources.GetObject("_picPrgIcon.TabIndex")));
			this._picPrgIcon.TabStop = false;
			this._picPrgIcon.Text = resources.GetString("_picPrgIcon.Text");
			this._picPrgIcon.Visible = ((bool)(resources.GetObject("_picPrgIcon.Visible")));
			// 
			// _textProgram
			// 
			this._textProgram.AccessibleDescription = resources.GetString("_textProgram.AccessibleDescription");
			this._textProgram.AccessibleName = resources.GetString("_textProgram.AccessibleName");
			this._textProgram.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textProgram.Anchor")));
			this._textProgram.AutoSize = ((bool)(resources.GetObject("_textProgram.AutoSize")));
			this._textProgram.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textProgram.BackgroundImage")));
			this._textProgram.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this._textProgram.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textProgram.Dock")));
			this._textProgram.Enabled = ((bool)(resources.GetObject("_textProgram.Enabled")));
			this._textProgram.Font = ((System.Drawing.Font)(resources.GetObject("_textProgram.Font")));
			this._textProgram.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textProgram.ImeMode")));
			this._textProgram.Location = ((System.Drawing.Point)(resources.GetObject("_textProgram.Location")));
			this._textProgram.MaxLength = ((int)(resources.GetObject("_textProgram.MaxLength")));
			this._textProgram.Multiline = ((bool)(resources.GetObject("_textProgram.Multiline")));
			this._textProgram.Name = "_textProgram";
			this._textProgram.PasswordChar = ((char)(resources.GetObject("_textProgram.PasswordChar")));
			this._textProgram.ReadOnly = true;
			this._textProgram.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textProgram.RightToLeft")));
			this._textProgram.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textProgram.ScrollBars")));
			this._textProgram.Size = ((System.Drawing.Size)(resources.GetObject("_textProgram.Size")));
			this._textProgram.TabIndex = ((int)(resources.GetObject("_textProgram.TabIndex")));
			this._textProgram.Text = resources.GetString("_textProgram.Text");
			this._textProgram.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textProgram.TextAlign")));
			this._textProgram.Visible = ((bool)(resources.GetObject("_textProgram.Visible")));
			this._textProgram.WordWrap = ((bool)(resources.GetObject("_textProgram.WordWrap")));
			// 
			// _textChange
			// 
			this._textChange.AccessibleDescription = resources.GetString("_textChange.AccessibleDescription");
			this._textChange.AccessibleName = resources.GetString("_textChange.AccessibleName");
			this._textChange.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textChange.Anchor")));
			this._textChange.AutoSize = ((bool)(resources.GetObject("_textChange.AutoSize")));
			this._textChange.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textChange.BackgroundImage")));
			this._textChange.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this._textChange.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textChange.Dock")));
			this._textChange.Enabled = ((bool)(resources.GetObject("_textChange.Enabled")));
			this._textChange.Font = ((System.Drawing.Font)(resources.GetObject("_textChange.Font")));
			this._textChange.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textChange.ImeMode")));
			this._textChange.Location = ((System.Drawing.Point)(resources.GetObject("_textChange.Location")));
			this._textChange.MaxLength = ((int)(resources.GetObject("_textChange.MaxLength")));
			this._textChange.Multiline = ((bool)(resources.GetObject("_textChange.Multiline")));
			this._textChange.Name = "_textChange";
			this._textChange.PasswordChar = ((char)(resources.GetObject("_textChange.PasswordChar")));
			this._textChange.ReadOnly = true;
			this._textChange.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textChange.RightToLeft")));
			this._textChange.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textChange.ScrollBars")));
			this._textChange.Size = ((System.Drawing.Size)(resources.GetObject("_textChange.Size")));
			this._textChange.TabIndex = ((int)(resources.GetObject("_textChange.TabIndex")));
			this._textChange.Text = resources.GetString("_textChange.Text");
			this._textChange.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textChange.TextAlign")));
			this._textChange.Visible = ((bool)(resources.GetObject("_textChange.Visible")));
			this._textChange.WordWrap = ((bool)(resources.GetObject("_textChange.WordWrap")));
			// 
			// _textCreate
			// 
			this._textCreate.AccessibleDescription = resources.GetString("_textCreate.AccessibleDescription");
			this._textCreate.AccessibleName = resources.GetString("_textCreate.AccessibleName");
			this._textCreate.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textCreate.Anchor")));
			this._textCreate.AutoSize = ((bool)(resources.GetObject("_textCreate.AutoSize")));
			this._textCreate.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textCreate.BackgroundImage")));
			this._textCreate.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this._textCreate.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textCreate.Dock")));
			this._textCreate.Enabled = ((bool)(resources.GetObject("_textCreate.Enabled")));
			this._textCreate.Font = ((System.Drawing.Font)(resources.GetObject("_textCreate.Font")));
			this._textCreate.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textCreate.ImeMode")));
			this._textCreate.Location = ((System.Drawing.Point)(resources.GetObject("_textCreate.Location")));
			this._textCreate.MaxLength = ((int)(resources.GetObject("_textCreate.MaxLength")));
			this._textCreate.Multiline = ((bool)(resources.GetObject("_textCreate.Multiline")));
			this._textCreate.Name = "_textCreate";
			this._textCreate.PasswordChar = ((char)(resources.GetObject("_textCreate.PasswordChar")));
			this._textCreate.ReadOnly = true;
			this._textCreate.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textCreate.RightToLeft")));
			this._textCreate.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textCreate.ScrollBars")));
			this._textCreate.Size = ((System.Drawing.Size)(resources.GetObject("_textCreate.Size")));
			this._textCreate.TabIndex = ((int)(resources.GetObject("_textCreate.TabIndex")));
			this._textCreate.Text = resources.GetString("_textCreate.Text");
			this._textCreate.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textCreate.TextAlign")));
			this._textCreate.Visible = ((bool)(resources.GetObject("_textCreate.Visible")));
			this._textCreate.WordWrap = ((bool)(resources.GetObject("_textCreate.WordWrap")));
			// 
			// _labelProgram
			// 
			this._labelProgram.AccessibleDescription = resources.GetString("_labelProgram.AccessibleDescription");
			this._labelProgram.AccessibleName = resources.GetString("_labelProgram.AccessibleName");
			this._labelProgram.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelProgram.Anchor")));
			this._labelProgram.AutoSize = ((bool)(resources.GetObject("_labelProgram.AutoSize")));
			this._labelProgram.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelProgram.Dock")));
			this._labelProgram.Enabled = ((bool)(resources.GetObject("_labelProgram.Enabled")));
			this._labelProgram.Font = ((System.Drawing.Font)(resources.GetObject("_labelProgram.Font")));
			this._labelProgram.Image = ((System.Drawing.Image)(resources.GetObject("_labelProgram.Image")));
			this._labelProgram.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelProgram.ImageAlign")));
			this._labelProgram.ImageIndex = ((int)(resources.GetObject("_labelProgram.ImageIndex")));
			this._labelProgram.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelProgram.ImeMode")));
			this._labelProgram.Location = ((System.Drawing.Point)(resources.GetObject("_labelProgram.Location")));
			this._labelProgram.Name = "_labelProgram";
			this._labelProgram.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelProgram.RightToLeft")));
			this._labelProgram.Size = ((System.Drawing.Size)(resources.GetObject("_labelProgram.Size")));
			this._labelProgram.TabIndex = ((int)(resources.GetObject("_labelProgram.TabIndex")));
			this._labelProgram.Text = resources.GetString("_labelProgram.Text");
			this._labelProgram.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelProgram.TextAlign")));
			this._labelProgram.Visible = ((bool)(resources.GetObject("_labelProgram.Visible")));
			// 
			// _labelChange
			// 
			this._labelChange.AccessibleDescription = resources.GetString("_labelChange.AccessibleDescription");
			this._labelChange.AccessibleName = resources.GetString("_labelChange.AccessibleName");
			this._labelChange.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelChange.Anchor")));
			this._labelChange.AutoSize = ((bool)(resources.GetObject("_labelChange.AutoSize")));
			this._labelChange.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelChange.Dock")));
			this._labelChange.Enabled = ((bool)(resources.GetObject("_labelChange.Enabled")));
			this._labelChange.Font = ((System.Drawing.Font)(resources.GetObject("_labelChange.Font")));
			this._labelChange.Image = ((System.Drawing.Image)(resources.GetObject("_labelChange.Image")));
			this._labelChange.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelChange.ImageAlign")));
			this._labelChange.ImageIndex = ((int)(resources.GetObject("_labelChange.ImageIndex")));
			this._labelChange.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelChange.ImeMode")));
			this._labelChange.Location = ((System.Drawing.Point)(resources.GetObject("_labelChange.Location")));
			this._labelChange.Name = "_labelChange";
			this._labelChange.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelChange.RightToLeft")));
			this._labelChange.Size = ((System.Drawing.Size)(resources.GetObject("_labelChange.Size")));
			this._labelChange.TabIndex = ((int)(resources.GetObject("_labelChange.TabIndex")));
			this._labelChange.Text = resources.GetString("_labelChange.Text");
			this._labelChange.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelChange.TextAlign")));
			this._labelChange.Visible = ((bool)(resources.GetObject("_labelChange.Visible")));
			// 
			// _labelCreate
			// 
			this._labelCreate.AccessibleDescription = resources.GetString("_labelCreate.AccessibleDescription");
			this._labelCreate.AccessibleName = resources.GetString("_labelCreate.AccessibleName");
			this._labelCreate.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelCreate.Anchor")));
			this._labelCreate.AutoSize = ((bool)(resources.GetObject("_labelCreate.AutoSize")));
			this._labelCreate.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelCreate.Dock")));
			this._labelCreate.Enabled = ((bool)(resources.GetObject("_labelCreate.Enabled")));
			this._labelCreate.Font = ((System.Drawing.Font)(resources.GetObject("_labelCreate.Font")));
			this._labelCreate.Image = ((System.Drawing.Image)(resources.GetObject("_labelCreate.Image")));
			this._labelCreate.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelCreate.ImageAlign")));
			this._labelCreate.ImageIndex = ((int)(resources.GetObject("_labelCreate.ImageIndex")));
			this._labelCreate.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelCreate.ImeMode")));
			this._labelCreate.Location = ((System.Drawing.Point)(resources.GetObject("_labelCreate.Location")));
			this._labelCreate.Name = "_labelCreate";
			this._labelCreate.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelCreate.RightToLeft")));
			this._labelCreate.Size = ((System.Drawing.Size)(resources.GetObject("_labelCreate.Size")));
			this._labelCreate.TabIndex = ((int)(resources.GetObject("_labelCreate.TabIndex")));
			this._labelCreate.Text = resources.GetString("_labelCreate.Text");
			this._labelCreate.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelCreate.TextAlign")));
			this._labelCreate.Visible = ((bool)(resources.GetObject("_labelCreate.Visible")));
			// 
			// _checkSheet
			// 
			this._checkSheet.AccessibleDescription = resources.GetString("_checkSheet.AccessibleDescription");
			this._checkSheet.AccessibleName = resources.GetString("_checkSheet.AccessibleName");
			this._checkSheet.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkSheet.Anchor")));
			this._checkSheet.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkSheet.Appearance")));
			this._checkSheet.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkSheet.BackgroundImage")));
			this._checkSheet.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkSheet.CheckAlign")));
			this._checkSheet.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkSheet.Dock")));
			this._checkSheet.Enabled = ((bool)(resources.GetObject("_checkSheet.Enabled")));
			this._checkSheet.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkSheet.FlatStyle")));
			this._checkSheet.Font = ((System.Drawing.Font)(resources.GetObject("_checkSheet.Font")));
			this._checkSheet.Image = ((System.Drawing.Image)(resources.GetObject("_checkSheet.Image")));
			this._checkSheet.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkSheet.ImageAlign")));
			this._checkSheet.ImageIndex = ((int)(resources.GetObject("_checkSheet.ImageIndex")));
			this._checkSheet.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkSheet.ImeMode")));
			this._checkSheet.Location = ((System.Drawing.Point)(resources.GetObject("_checkSheet.Location")));
			this._checkSheet.Name = "_checkSheet";
			this._checkSheet.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkSheet.RightToLeft")));
			this._checkSheet.Size = ((System.Drawing.Size)(resources.GetObject("_checkSheet.Size")));
			this._checkSheet.TabIndex = ((int)(resources.GetObject("_checkSheet.TabIndex")));
			this._checkSheet.Tag = "";
			this._checkSheet.Text = resources.GetString("_checkSheet.Text");
			this._checkSheet.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkSheet.TextAlign")));
			this._checkSheet.Visible = ((bool)(resources.GetObject("_checkSheet.Visible")));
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
			// _grpBoxShow
			// 
			this._grpBoxShow.AccessibleDescription = resources.GetString("_grpBoxShow.AccessibleDescription");
			this._grpBoxShow.AccessibleName = resources.GetString("_grpBoxShow.AccessibleName");
			this._grpBoxShow.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxShow.Anchor")));
			this._grpBoxShow.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxShow.BackgroundImage")));
			this._grpBoxShow.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._grpBoxShow.Controls.Add(this._checkFormfeed);
			this._grpBoxShow.Controls.Add(this._checkSheet);
			this._grpBoxShow.Controls.Add(this._checkIndex);
			this._grpBoxShow.Controls.Add(this._checkMacro);
			this._grpBoxShow.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_grpBoxShow.Dock")));
			this._grpBoxShow.Enabled = ((bool)(resources.GetObject("_grpBoxShow.Enabled")));
			this._grpBoxShow.Font = ((System.Drawing.Font)(resources.GetObject("_grpBoxShow.Font")));
			this._grpBoxShow.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_grpBoxShow.ImeMode")));
			this._grpBoxShow.Location = ((System.Drawing.Point)(resources.GetObject("_grpBoxShow.Location")));
			this._grpBoxShow.Name = "_grpBoxShow";
			this._grpBoxShow.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_grpBoxShow.RightToLeft")));
			this._grpBoxShow.Size = ((System.Drawing.Size)(resources.GetObject("_grpBoxShow.Size")));
			this._grpBoxShow.TabIndex = ((int)(resources.GetObject("_grpBoxShow.TabIndex")));
			this._grpBoxShow.TabStop = false;
			this._grpBoxShow.Text = resources.GetString("_grpBoxShow.Text");
			this._grpBoxShow.Visible = ((bool)(resources.GetObject("_grpBoxShow.Visible")));
			// 
			// _checkFormfeed
			// 
			this._checkFormfeed.AccessibleDescription = resources.GetString("_checkFormfeed.AccessibleDescription");
			this._checkFormfeed.AccessibleName = resources.GetString("_checkFormfeed.AccessibleName");
			this._checkFormfeed.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkFormfeed.Anchor")));
			this._checkFormfeed.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkFormfeed.Appearance")));
			this._checkFormfeed.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkFormfeed.BackgroundImage")));
			this._checkFormfeed.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFormfeed.CheckAlign")));
			this._checkFormfeed.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkFormfeed.Dock")));
			this._checkFormfeed.Enabled = ((bool)(resources.GetObject("_checkFormfeed.Enabled")));
			this._checkFormfeed.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkFormfeed.FlatStyle")));
			this._checkFormfeed.Font = ((System.Drawing.Font)(resources.GetObject("_checkFormfeed.Font")));
			this._checkFormfeed.Image = ((System.Drawing.Image)(resources.GetObject("_checkFormfeed.Image")));
			this._checkFormfeed.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFormfeed.ImageAlign")));
			this._checkFormfeed.ImageIndex = ((int)(resources.GetObject("_checkFormfeed.ImageIndex")));
			this._checkFormfeed.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkFormfeed.ImeMode")));
			this._checkFormfeed.Location = ((System.Drawing.Point)(resources.GetObject("_checkFormfeed.Location")));
			this._checkFormfeed.Name = "_checkFormfeed";
			this._checkFormfeed.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkFormfeed.RightToLeft")));
			this._checkFormfeed.Size = ((System.Drawing.Size)(resources.GetObject("_checkFormfeed.Size")));
			this._checkFormfeed.TabIndex = ((int)(resources.GetObject("_checkFormfeed.TabIndex")));
			this._checkFormfeed.Tag = "";
			this._checkFormfeed.Text = resources.GetString("_checkFormfeed.Text");
			this._checkFormfeed.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFormfeed.TextAlign")));
			this._checkFormfeed.Visible = ((bool)(resources.GetObject("_checkFormfeed.Visible")));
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
			// _grpBoxAttribut
			// 
			this._grpBoxAttribut.AccessibleDescription = resources.GetString("_grpBoxAttribut.AccessibleDescription");
			this._grpBoxAttribut.AccessibleName = resources.GetString("_grpBoxAttribut.AccessibleName");
			this._grpBoxAttribut.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxAttribut.Anchor")));
			this._grpBoxAttribut.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxAttribut.BackgroundImage")));
			this._grpBoxAttribut.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._grpBoxAttribut.Controls.Add(this._checkDocument);
			this._grpBoxAttribut.Controls.Add(this._checkLocked);
			this._grpBoxAttribut.Controls.Add(this._checkVisible);
			this._grpBoxAttribut.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_grpBoxAttribut.Dock")));
			this._grpBoxAttribut.Enabled = ((bool)(resources.GetObject("_grpBoxAttribut.Enabled")));
			this._grpBoxAttribut.Font = ((System.Drawing.Font)(resources.GetObject("_grpBoxAttribut.Font")));
			this._grpBoxAttribut.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_grpBoxAttribut.ImeMode")));
			this._grpBoxAttribut.Location = ((System.Drawing.Point)(resources.GetObject("_grpBoxAttribut.Location")));
			this._grpBoxAttribut.Name = "_grpBoxAttribut";
			this._grpBoxAttribut.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_grpBoxAttribut.RightToLeft")));
			this._grpBoxAttribut.Size = ((System.Drawing.Size)(resources.GetObject("_grpBoxAttribut.Size")));
			this._grpBoxAttribut.TabIndex = ((int)(resources.GetObject("_grpBoxAttribut.TabIndex")));
			this._grpBoxAttribut.TabStop = false;
			this._grpBoxAttribut.Text = resources.GetString("_grpBoxAttribut.Text");
			this._grpBoxAttribut.Visible = ((bool)(resources.GetObject("_grpBoxAttribut.Visible")));
			// 
			// _checkDocument
			// 
			this._checkDocument.AccessibleDescription = resources.GetString("_checkDocument.AccessibleDescription");
			this._checkDocument.AccessibleName = resources.GetString("_checkDocument.AccessibleName");
			this._checkDocument.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkDocument.Anchor")));
			this._checkDocument.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkDocument.Appearance")));
			this._checkDocument.AutoCheck = false;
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
			// _checkLocked
			// 
			this._checkLocked.AccessibleDescription = resources.GetString("_checkLocked.AccessibleDescription");
			this._checkLocked.AccessibleName = resources.GetString("_checkLocked.AccessibleName");
			this._checkLocked.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkLocked.Anchor")));
			this._checkLocked.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkLocked.Appearance")));
			this._checkLocked.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkLocked.BackgroundImage")));
			this._checkLocked.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkLocked.CheckAlign")));
			this._checkLocked.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkLocked.Dock")));
			this._checkLocked.Enabled = ((bool)(resources.GetObject("_checkLocked.Enabled")));
			this._checkLocked.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkLocked.FlatStyle")));
			this._checkLocked.Font = ((System.Drawing.Font)(resources.GetObject("_checkLocked.Font")));
			this._checkLocked.Image = ((System.Drawing.Image)(resources.GetObject("_checkLocked.Image")));
			this._checkLocked.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkLocked.ImageAlign")));
			this._checkLocked.ImageIndex = ((int)(resources.GetObject("_checkLocked.ImageIndex")));
			this._checkLocked.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkLocked.ImeMode")));
			this._checkLocked.Location = ((System.Drawing.Point)(resources.GetObject("_checkLocked.Location")));
			this._checkLocked.Name = "_checkLocked";
			this._checkLocked.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkLocked.RightToLeft")));
			this._checkLocked.Size = ((System.Drawing.Size)(resources.GetObject("_checkLocked.Size")));
			this._checkLocked.TabIndex = ((int)(resources.GetObject("_checkLocked.TabIndex")));
			this._checkLocked.Text = resources.GetString("_checkLocked.Text");
			this._checkLocked.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkLocked.TextAlign")));
			this._checkLocked.Visible = ((bool)(resources.GetObject("_checkLocked.Visible")));
			// 
			// _checkVisible
			// 
			this._checkVisible.AccessibleDescription = resources.GetString("_checkVisible.AccessibleDescription");
			this._checkVisible.AccessibleName = resources.GetString("_checkVisible.AccessibleName");
			this._checkVisible.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkVisible.Anchor")));
			this._checkVisible.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkVisible.Appearance")));
			this._checkVisible.AutoCheck = false;
			this._checkVisible.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkVisible.BackgroundImage")));
			this._checkVisible.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkVisible.CheckAlign")));
			this._checkVisible.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkVisible.Dock")));
			this._checkVisible.Enabled = ((bool)(resources.GetObject("_checkVisible.Enabled")));
			this._checkVisible.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkVisible.FlatStyle")));
			this._checkVisible.Font = ((System.Drawing.Font)(resources.GetObject("_checkVisible.Font")));
			this._checkVisible.Image = ((System.Drawing.Image)(resources.GetObject("_checkVisible.Image")));
			this._checkVisible.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkVisible.ImageAlign")));
			this._checkVisible.ImageIndex = ((int)(resources.GetObject("_checkVisible.ImageIndex")));
			this._checkVisible.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkVisible.ImeMode")));
			this._checkVisible.Location = ((System.Drawing.Point)(resources.GetObject("_checkVisible.Location")));
			this._checkVisible.Name = "_checkVisible";
			this._checkVisible.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkVisible.RightToLeft")));
			this._checkVisible.Size = ((System.Drawing.Size)(resources.GetObject("_checkVisible.Size")));
			this._checkVisible.TabIndex = ((int)(resources.GetObject("_checkVisible.TabIndex")));
			this._checkVisible.Text = resources.GetString("_checkVisible.Text");
			this._checkVisible.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkVisible.TextAlign")));
			this._checkVisible.Visible = ((bool)(resources.GetObject("_checkVisible.Visible")));
			// 
			// Position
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
			this.Controls.Add(this._grpBoxAttribut);
			this.Controls.Add(this._buttonCancel);
			this.Controls.Add(this._buttonOK);
			this.Controls.Add(this._grpBoxShow);
			this.Controls.Add(this._grpBoxAll);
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
			this.Name = "Position";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.ShowInTaskbar = false;
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this._grpBoxText.ResumeLayout(false);
			this._grpBoxAll.ResumeLayout(false);
			this._grpBoxShow.ResumeLayout(false);
			this._grpBoxAttribut.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Name and description are compared case-insensitively, so an edit that only changes
		/// letter case is not written back. The method returns true if Rename or SetLock was
		/// called.
		/// </summary>
		public bool UpdatePosition(Zennelia.DB.Position position)
		{	
			bool	flagUpdate = false;

			if ((String.Compare(_txtName.Text,position.Name,true) != 0) ||
				(String.Compare(_txtDescription.Text,position.Description,true) != 0))
			{
				// change the position description and name
				position.Rename(_txtName.Text,_txtDescription.Text,true);
				flagUpdate = true;
			}

			// update the lock status
			if (_checkLocked.Checked != position.Lock)
			{
				position.SetLock(_checkLocked.Checked,true);
				flagUpdate = true;
			}

			return  flagUpdate;
		}
		
		/// <summary>
		/// Valid the position name.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void _txtName_Validating(object sender, System.ComponentModel.CancelEventArgs e)
		{
		    // check and remove leading spaces
		    string fileName = _txtName.Text;

		    // Only the space character is trimmed, and only at the start. Tabs and trailing spaces
		    // are kept.
		    string _txtText = fileName.TrimStart(' ');

		    bool flagChange = _txtText.Length != _txtName.Text.Length;

			// Setting Cancel keeps the focus in the name box. An all-space name is still replaced
			// by the empty string below, because its length changed.
			if (_txtText.Length < 1)
			{
				System.Windows.Forms.MessageBox.Show("Der Positionsname muss mindestens aus einem Zeichen bestehen\nund darf nicht ausschliesslich Leerzeichen enthalten !","Fehler");
			    e.Cancel = true;
			}
		   
		    if (flagChange == true)
		        _txtName.Text = _txtText;
		}

		/// <summary>
		/// Get/set the index flag.
		/// </summary>
		public bool ShowIndex
		{
			get
			{
				return _checkIndex.Checked;
			}
			set
			{
				_checkIndex.Checked = value;
			}
		}

		/// <summary>
		/// Get/set the use macro flag.
		/// </summary>
		public bool UseMacro
		{
			get
			{
				return _checkMacro.Checked;
			}
			set
			{
				_checkMacro.Checked = value;
			}
		}

		/// <summary>
		/// Get/set the show sheet flag.
		/// </summary>
		public bool ShowSheet
		{
			get
			{
				return _checkSheet.Checked;
			}
			set
			{
				_checkSheet.Checked = value;
			}
		}

		/// <summary>
		/// Get/set the alow formfeed flag.
		/// </summary>
		public bool AllowFormfeed
		{
			get
			{
				// This flag is the inverse of the check box: a checked box means formfeed is not
				// allowed.
				return !_checkFormfeed.Checked;
			}
			set
			{
				_checkFormfeed.Checked = !value;
			}
		}

	}
}
