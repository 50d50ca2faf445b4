/*
 * Shows a folder's name, description, visibility and three format flags in a form whose layout and
 * texts come from the form's resources, and writes edits back. The constructor copies the folder's
 * values into the controls. UpdateFolder reads the controls back into a folder and reports whether
 * it wrote anything.
 */
namespace AlvaNo.Document.Dialog
{
    using Zennelia.DB;
    using AlvaNo.Document.Sections;
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Resources;
    using System.Runtime.CompilerServices;
    using System.Windows.Forms;
    using Zennelia.Controls;

    public class FolderProperty : Form
    {
        private Zennelia.DB.Position _dbPosition;
        private CheckBox _checkVisible;
        private RoundGroupBox _grpBoxText;
        private Label _labelName;
        private TextBox _txtComment;
        private Label _labelComment;
        private RoundGroupBox _grpBoxAll;
        private RoundGroupBox _grpBoxAttribut;
        private Button _buttonOK;
        private Button _buttonCancel;
        private TextBox _txtName;
        private CheckBox _checkMacro;
        private CheckBox _checkSheet;
        private CheckBox _checkIndex;
        private Container components = null;

        public FolderProperty(Folder folder)
        {
            this.InitializeComponent();
            this._txtName.Text = folder.Name;
            this._txtComment.Text = folder.Description;
            this._checkVisible.Checked = folder.Visible;
            // Each format checkbox mirrors one bit of the folder's Format; any other bits have no
            // control here.
            this._checkSheet.Checked = (folder.Format & EnumFormat.Sheet) != 0;
            this._checkMacro.Checked = (folder.Format & EnumFormat.Macro) != 0;
            this._checkIndex.Checked = (folder.Format & EnumFormat.Index) != 0;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.Resources.ResourceManager manager = new System.Resources.ResourceManager(typeof(FolderProperty));
            this._grpBoxText = new Zennelia.Controls.RoundGroupBox();
            this._txtComment = new System.Windows.Forms.TextBox();
            this._labelComment = new System.Windows.Forms.Label();
            this._txtName = new System.Windows.Forms.TextBox();
            this._labelName = new System.Windows.Forms.Label();
            this._grpBoxAll = new Zennelia.Controls.RoundGroupBox();
            this._checkIndex = new System.Windows.Forms.CheckBox();
            this._checkSheet = new System.Windows.Forms.CheckBox();
            this._checkMacro = new System.Windows.Forms.CheckBox();
            this._checkVisible = new System.Windows.Forms.CheckBox();
            this._grpBoxAttribut = new Zennelia.Controls.RoundGroupBox();
            this._buttonOK = new System.Windows.Forms.Button();
            this._buttonCancel = new System.Windows.Forms.Button();
            this._grpBoxText.SuspendLayout();
            this._grpBoxAll.SuspendLayout();
            this._grpBoxAttribut.SuspendLayout();
            this.SuspendLayout();
            // 
            // _grpBoxText
            // 
            this._grpBoxText.AccessibleDescription = manager.GetString("_grpBoxText.AccessibleDescription");
            this._grpBoxText.AccessibleName = manager.GetString("_grpBoxText.AccessibleName");
            this._grpBoxText.Anchor = ((System.Windows.Forms.AnchorStyles)(manager.GetObject("_grpBoxText.Anchor")));
            this._grpBoxText.BackgroundImage = ((System.Drawing.Image)(manager.GetObject("_grpBoxText.BackgroundImage")));
            this._grpBoxText.BorderColor = System.Drawing.SystemColors.ControlDark;
            this._grpBoxText.Controls.Add(this._txtComment);
            this._grpBoxText.Controls.Add(this._labelComment);
            this._grpBoxText.Controls.Add(this._txtName);
            this._grpBoxText.Controls.Add(this._labelName);
            this._grpBoxText.Dock = ((System.Windows.Forms.DockStyle)(manager.GetObject("_grpBoxText.Dock")));
            this._grpBoxText.Enabled = ((bool)(manager.GetObject("_grpBoxText.Enabled")));
            this._grpBoxText.Font = ((System.Drawing.Font)(manager.GetObject("_grpBoxText.Font")));
            this._grpBoxText.ImeMode = ((System.Windows.Forms.ImeMode)(manager.GetObject("_grpBoxText.ImeMode")));
            this._grpBoxText.Location = ((System.Drawing.Point)(manager.GetObject("_grpBoxText.Location")));
            this._grpBoxText.Name = "_grpBoxText";
            this._grpBoxText.RightToLeft = ((System.Windows.Forms.RightToLeft)(manager.GetObject("_grpBoxText.RightToLeft")));
            this._grpBoxText.Size = ((System.Drawing.Size)(manager.GetObject("_grpBoxText.Size")));
            this._grpBoxText.TabIndex = ((int)(manager.GetObject("_grpBoxText.TabIndex")));
            this._grpBoxText.TabStop = false;
            this._grpBoxText.Text = manager.GetString("_grpBoxText.Text");
            this._grpBoxText.Visible = ((bool)(manager.GetObject("_grpBoxText.Visible")));
            // 
            // _txtComment
            // 
            this._txtComment.AccessibleDescription = manager.GetString("_txtComment.AccessibleDescription");
            this._txtComment.AccessibleName = manager.GetString("_txtComment.AccessibleName");
            this._txtComment.Anchor = ((System.Windows.Forms.AnchorStyles)(manager.GetObject("_txtComment.Anchor")));
            this._txtComment.AutoSize = ((bool)(manager.GetObject("_txtComment.AutoSize")));
            this._txtComment.BackgroundImage = ((System.Drawing.Image)(manager.GetObject("_txtComment.BackgroundImage")));
            this._txtComment.Dock = ((System.Windows.Forms.DockStyle)(manager.GetObject("_txtComment.Dock")));
            this._txtComment.Enabled = ((bool)(manager.GetObject("_txtComment.Enabled")));
            this._txtComment.Font = ((System.Drawing.Font)(manager.GetObject("_txtComment.Font")));
            this._txtComment.ImeMode = ((System.Windows.Forms.ImeMode)(manager.GetObject("_txtComment.ImeMode")));
            this._txtComment.Location = ((System.Drawing.Point)(manager.GetObject("_txtComment.Location")));
            this._txtComment.MaxLength = ((int)(manager.GetObject("_txtComment.MaxLength")));
            this._txtComment.Multiline = ((bool)(manager.GetObject("_txtComment.Multiline")));
            this._txtComment.Name = "_txtComment";
            this._txtComment.PasswordChar = ((char)(manager.GetObject("_txtComment.PasswordChar")));
            this._txtComment.RightToLeft = ((System.Windows.Forms.RightToLeft)(manager.GetObject("_txtComment.RightToLeft")));
            this._txtComment.ScrollBars = ((System.Windows.Forms.ScrollBars)(manager.GetObject("_txtComment.ScrollBars")));
            this._txtComment.Size = ((System.Drawing.Size)(manager.GetObject("_txtComment.Size")));
            this._txtComment.TabIndex = ((int)(manager.GetObject("_txtComment.TabIndex")));
            this._txtComment.Text = manager.GetString("_txtComment.Text");
            this._txtComment.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(manager.GetObject("_txtComment.TextAlign")));
            this._txtComment.Visible = ((bool)(manager.GetObject("_txtComment.Visible")));
            this._txtComment.WordWrap = ((bool)(manager.GetObject("_txtComment.WordWrap")));
            // 
            // _labelComment
            // 
            this._labelComment.AccessibleDescription = manager.GetString("_labelComment.AccessibleDescription");
            this._labelComment.AccessibleName = manager.GetString("_labelComment.AccessibleName");
            this._labelComment.Anchor = ((System.Windows.Forms.AnchorStyles)(manager.GetObject("_labelComment.Anchor")));
            this._labelComment.AutoSize = ((bool)(manager.GetObject("_labelComment.AutoSize")));
            this._labelComment.Dock = ((System.Windows.Forms.DockStyle)(manager.GetObject("_labelComment.Dock")));
            this._labelComment.Enabled = ((bool)(manager.GetObject("_labelComment.Enabled")));
            this._labelComment.Font = ((System.Drawing.Font)(manager.GetObject("_labelComment.Font")));
            this._labelComment.Image = ((System.Drawing.Image)(manager.GetObject("_labelComment.Image")));
            this._labelComment.ImageAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_labelComment.ImageAlign")));
            this._labelComment.ImageIndex = ((int)(manager.GetObject("_labelComment.ImageIndex")));
            this._labelComment.ImeMode = ((System.Windows.Forms.ImeMode)(manager.GetObject("_labelComment.ImeMode")));
            this._labelComment.Location = ((System.Drawing.Point)(manager.GetObject("_labelComment.Location")));
            this._labelComment.Name = "_labelComment";
            this._labelComment.RightToLeft = ((System.Windows.Forms.RightToLeft)(manager.GetObject("_labelComment.RightToLeft")));
            this._labelComment.Size = ((System.Drawing.Size)(manager.GetObject("_labelComment.Size")));
            this._labelComment.TabIndex = ((int)(manager.GetObject("_labelComment.TabIndex")));
            this._labelComment.Text = manager.GetString("_labelComment.Text");
            this._labelComment.TextAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_labelComment.TextAlign")));
            this._labelComment.Visible = ((bool)(manager.GetObject("_labelComment.Visible")));
            // 
            // _txtName
            // 
            this._txtName.AccessibleDescription = manager.GetString("_txtName.AccessibleDescription");
            this._txtName.AccessibleName = manager.GetString("_txtName.AccessibleName");
            this._txtName.Anchor = ((System.Windows.Forms.AnchorStyles)(manager.GetObject("_txtName.Anchor")));
            this._txtName.AutoSize = ((bool)(manager.GetObject("_txtName.AutoSize")));
            this._txtName.BackgroundImage = ((System.Drawing.Image)(manager.GetObject("_txtName.BackgroundImage")));
            this._txtName.Dock = ((System.Windows.Forms.DockStyle)(manager.GetObject("_txtName.Dock")));
            this._txtName.Enabled = ((bool)(manager.GetObject("_txtName.Enabled")));
            this._txtName.Font = ((System.Drawing.Font)(manager.GetObject("_txtName.Font")));
            this._txtName.ImeMode = ((System.Windows.Forms.ImeMode)(manager.GetObject("_txtName.ImeMode")));
            this._txtName.Location = ((System.Drawing.Point)(manager.GetObject("_txtName.Location")));
            this._txtName.MaxLength = ((int)(manager.GetObject("_txtName.MaxLength")));
            this._txtName.Multiline = ((bool)(manager.GetObject("_txtName.Multiline")));
            this._txtName.Name = "_txtName";
            this._txtName.PasswordChar = ((char)(manager.GetObject("_txtName.PasswordChar")));
            this._txtName.RightToLeft = ((System.Windows.Forms.RightToLeft)(manager.GetObject("_txtName.RightToLeft")));
            this._txtName.ScrollBars = ((System.Windows.Forms.ScrollBars)(manager.GetObject("_txtName.ScrollBars")));
            this._txtName.Size = ((System.Drawing.Size)(manager.GetObject("_txtName.Size")));
            this._txtName.TabIndex = ((int)(manager.GetObject("_txtName.TabIndex")));
            this._txtName.Text = manager.GetString("_txtName.Text");
            this._txtName.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(manager.GetObject("_txtName.TextAlign")));
            this._txtName.Visible = ((bool)(manager.GetObject("_txtName.Visible")));
            this._txtName.WordWrap = ((bool)(manager.GetObject("_txtName.WordWrap")));
            // 
            // _labelName
            // 
            this._labelName.AccessibleDescription = manager.GetString("_labelName.AccessibleDescription");
            this._labelName.AccessibleName = manager.GetString("_labelName.AccessibleName");
            this._labelName.Anchor = ((System.Windows.Forms.AnchorStyles)(manager.GetObject("_labelName.Anchor")));
            this._labelName.AutoSize = ((bool)(manager.GetObject("_labelName.AutoSize")));
            this._labelName.Dock = ((System.Windows.Forms.DockStyle)(manager.GetObject("_labelName.Dock")));
            this._labelName.Enabled = ((bool)(manager.GetObject("_labelName.Enabled")));
            this._labelName.Font = ((System.Drawing.Font)(manager.GetObject("_labelName.Font")));
            this._labelName.Image = ((System.Drawing.Image)(manager.GetObject("_labelName.Image")));
            this._labelName.ImageAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_labelName.ImageAlign")));
            this._labelName.ImageIndex = ((int)(manager.GetObject("_labelName.ImageIndex")));
            this._labelName.ImeMode = ((System.Windows.Forms.ImeMode)(manager.GetObject("_labelName.ImeMode")));
            this._labelName.Location = ((System.Drawing.Point)(manager.GetObject("_labelName.Location")));
            this._labelName.Name = "_labelName";
            this._labelName.RightToLeft = ((System.Windows.Forms.RightToLeft)(manager.GetObject("_labelName.RightToLeft")));
            this._labelName.Size = ((System.Drawing.Size)(manager.GetObject("_labelName.Size")));
            this._labelName.TabIndex = ((int)(manager.GetObject("_labelName.TabIndex")));
            this._labelName.Text = manager.GetString("_labelName.Text");
            this._labelName.TextAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_labelName.TextAlign")));
            this._labelName.Visible = ((bool)(manager.GetObject("_labelName.Visible")));
            // 
            // _grpBoxAll
            // 
            this._grpBoxAll.AccessibleDescription = manager.GetString("_grpBoxAll.AccessibleDescription");
            this._grpBoxAll.AccessibleName = manager.GetString("_grpBoxAll.AccessibleName");
            this._grpBoxAll.Anchor = ((System.Windows.Forms.AnchorStyles)(manager.GetObject("_grpBoxAll.Anchor")));
            this._grpBoxAll.BackgroundImage = ((System.Drawing.Image)(manager.GetObject("_grpBoxAll.BackgroundImage")));
            this._grpBoxAll.BorderColor = System.Drawing.SystemColors.ControlDark;
            this._grpBoxAll.Controls.Add(this._checkIndex);
            this._grpBoxAll.Controls.Add(this._checkSheet);
            this._grpBoxAll.Controls.Add(this._checkMacro);
            this._grpBoxAll.Dock = ((System.Windows.Forms.DockStyle)(manager.GetObject("_grpBoxAll.Dock")));
            this._grpBoxAll.Enabled = ((bool)(manager.GetObject("_grpBoxAll.Enabled")));
            this._grpBoxAll.Font = ((System.Drawing.Font)(manager.GetObject("_grpBoxAll.Font")));
            this._grpBoxAll.ImeMode = ((System.Windows.Forms.ImeMode)(manager.GetObject("_grpBoxAll.ImeMode")));
            this._grpBoxAll.Location = ((System.Drawing.Point)(manager.GetObject("_grpBoxAll.Location")));
            this._grpBoxAll.Name = "_grpBoxAll";
            this._grpBoxAll.RightToLeft = ((System.Windows.Forms.RightToLeft)(manager.GetObject("_grpBoxAll.RightToLeft")));
            this._grpBoxAll.Size = ((System.Drawing.Size)(manager.GetObject("_grpBoxAll.Size")));
            this._grpBoxAll.TabIndex = ((int)(manager.GetObject("_grpBoxAll.TabIndex")));
            this._grpBoxAll.TabStop = false;
            this._grpBoxAll.Text = manager.GetString("_grpBoxAll.Text");
            this._grpBoxAll.Visible = ((bool)(manager.GetObject("_grpBoxAll.Visible")));
            // 
            // _checkIndex
            // 
            this._checkIndex.AccessibleDescription = manager.GetString("_checkIndex.AccessibleDescription");
            this._checkIndex.AccessibleName = manager.GetString("_checkIndex.AccessibleName");
            this._checkIndex.Anchor = ((System.Windows.Forms.AnchorStyles)(manager.GetObject("_checkIndex.Anchor")));
            this._checkIndex.Appearance = ((System.Windows.Forms.Appearance)(manager.GetObject("_checkIndex.Appearance")));
            this._checkIndex.BackgroundImage = ((System.Drawing.Image)(manager.GetObject("_checkIndex.BackgroundImage")));
            this._checkIndex.CheckAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_checkIndex.CheckAlign")));
            this._checkIndex.Dock = ((System.Windows.Forms.DockStyle)(manager.GetObject("_checkIndex.Dock")));
            this._checkIndex.Enabled = ((bool)(manager.GetObject("_checkIndex.Enabled")));
            this._checkIndex.FlatStyle = ((System.Windows.Forms.FlatStyle)(manager.GetObject("_checkIndex.FlatStyle")));
            this._checkIndex.Font = ((System.Drawing.Font)(manager.GetObject("_checkIndex.Font")));
            this._checkIndex.Image = ((System.Drawing.Image)(manager.GetObject("_checkIndex.Image")));
            this._checkIndex.ImageAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_checkIndex.ImageAlign")));
            this._checkIndex.ImageIndex = ((int)(manager.GetObject("_checkIndex.ImageIndex")));
            this._checkIndex.ImeMode = ((System.Windows.Forms.ImeMode)(manager.GetObject("_checkIndex.ImeMode")));
            this._checkIndex.Location = ((System.Drawing.Point)(manager.GetObject("_checkIndex.Location")));
            this._checkIndex.Name = "_checkIndex";
            this._checkIndex.RightToLeft = ((System.Windows.Forms.RightToLeft)(manager.GetObject("_checkIndex.RightToLeft")));
            this._checkIndex.Size = ((System.Drawing.Size)(manager.GetObject("_checkIndex.Size")));
            this._checkIndex.TabIndex = ((int)(manager.GetObject("_checkIndex.TabIndex")));
            this._checkIndex.Text = manager.GetString("_checkIndex.Text");
            this._checkIndex.TextAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_checkIndex.TextAlign")));
            this._checkIndex.Visible = ((bool)(manager.GetObject("_checkIndex.Visible")));
            // 
            // _checkSheet
            // 
            this._checkSheet.AccessibleDescription = manager.GetString("_checkSheet.AccessibleDescription");
            this._checkSheet.AccessibleName = manager.GetString("_checkSheet.AccessibleName");
            this._checkSheet.Anchor = ((System.Windows.Forms.AnchorStyles)(manager.GetObject("_checkSheet.Anchor")));
            this._checkSheet.Appearance = ((System.Windows.Forms.Appearance)(manager.GetObject("_checkSheet.Appearance")));
            this._checkSheet.BackgroundImage = ((System.Drawing.Image)(manager.GetObject("_checkSheet.BackgroundImage")));
            this._checkSheet.CheckAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_checkSheet.CheckAlign")));
            this._checkSheet.Dock = ((System.Windows.Forms.DockStyle)(manager.GetObject("_checkSheet.Dock")));
            this._checkSheet.Enabled = ((bool)(manager.GetObject("_checkSheet.Enabled")));
            this._checkSheet.FlatStyle = ((System.Windows.Forms.FlatStyle)(manager.GetObject("_checkSheet.FlatStyle")));
            this._checkSheet.Font = ((System.Drawing.Font)(manager.GetObject("_checkSheet.Font")));
            this._checkSheet.Image = ((System.Drawing.Image)(manager.GetObject("_checkSheet.Image")));
            this._checkSheet.ImageAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_checkSheet.ImageAlign")));
            this._checkSheet.ImageIndex = ((int)(manager.GetObject("_checkSheet.ImageIndex")));
            this._checkSheet.ImeMode = ((System.Windows.Forms.ImeMode)(manager.GetObject("_checkSheet.ImeMode")));
            this._checkSheet.Location = ((System.Drawing.Point)(manager.GetObject("_checkSheet.Location")));
            this._checkSheet.Name = "_checkSheet";
            this._checkSheet.RightToLeft = ((System.Windows.Forms.RightToLeft)(manager.GetObject("_checkSheet.RightToLeft")));
            this._checkSheet.Size = ((System.Drawing.Size)(manager.GetObject("_checkSheet.Size")));
            this._checkSheet.TabIndex = ((int)(manager.GetObject("_checkSheet.TabIndex")));
            this._checkSheet.Text = manager.GetString("_checkSheet.Text");
            this._checkSheet.TextAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_checkSheet.TextAlign")));
            this._checkSheet.Visible = ((bool)(manager.GetObject("_checkSheet.Visible")));
            // 
            // _checkMacro
            // 
            this._checkMacro.AccessibleDescription = manager.GetString("_checkMacro.AccessibleDescription");
            this._checkMacro.AccessibleName = manager.GetString("_checkMacro.AccessibleName");
            this._checkMacro.Anchor = ((System.Windows.Forms.AnchorStyles)(manager.GetObject("_checkMacro.Anchor")));
            this._checkMacro.Appearance = ((System.Windows.Forms.Appearance)(manager.GetObject("_checkMacro.Appearance")));
            this._checkMacro.BackgroundImage = ((System.Drawing.Image)(manager.GetObject("_checkMacro.BackgroundImage")));
            this._checkMacro.CheckAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_checkMacro.CheckAlign")));
            this._checkMacro.Dock = ((System.Windows.Forms.DockStyle)(manager.GetObject("_checkMacro.Dock")));
            this._checkMacro.Enabled = ((bool)(manager.GetObject("_checkMacro.Enabled")));
            this._checkMacro.FlatStyle = ((System.Windows.Forms.FlatStyle)(manager.GetObject("_checkMacro.FlatStyle")));
            this._checkMacro.Font = ((System.Drawing.Font)(manager.GetObject("_checkMacro.Font")));
            this._checkMacro.Image = ((System.Drawing.Image)(manager.GetObject("_checkMacro.Image")));
            this._checkMacro.ImageAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_checkMacro.ImageAlign")));
            this._checkMacro.ImageIndex = ((int)(manager.GetObject("_checkMacro.ImageIndex")));
            this._checkMacro.ImeMode = ((System.Windows.Forms.ImeMode)(manager.GetObject("_checkMacro.ImeMode")));
            this._checkMacro.Location = ((System.Drawing.Point)(manager.GetObject("_checkMacro.Location")));
            this._checkMacro.Name = "_checkMacro";
            this._checkMacro.RightToLeft = ((System.Windows.Forms.RightToLeft)(manager.GetObject("_checkMacro.RightToLeft")));
            this._checkMacro.Size = ((System.Drawing.Size)(manager.GetObject("_checkMacro.Size")));
            this._checkMacro.TabIndex = ((int)(manager.GetObject("_checkMacro.TabIndex")));
            this._checkMacro.Text = manager.GetString("_checkMacro.Text");
            this._checkMacro.TextAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_checkMacro.TextAlign")));
            this._checkMacro.Visible = ((bool)(manager.GetObject("_checkMacro.Visible")));
            // 
            // _checkVisible
            // 
            this._checkVisible.AccessibleDescription = manager.GetString("_checkVisible.AccessibleDescription");
            this._checkVisible.AccessibleName = manager.GetString("_checkVisible.AccessibleName");
            this._checkVisible.Anchor = ((System.Windows.Forms.AnchorStyles)(manager.GetObject("_checkVisible.Anchor")));
            this._checkVisible.Appearance = ((System.Windows.Forms.Appearance)(manager.GetObject("_checkVisible.Appearance")));
            this._checkVisible.BackgroundImage = ((System.Drawing.Image)(manager.GetObject("_checkVisible.BackgroundImage")));
            this._checkVisible.CheckAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_checkVisible.CheckAlign")));
            this._checkVisible.Dock = ((System.Windows.Forms.DockStyle)(manager.GetObject("_checkVisible.Dock")));
            this._checkVisible.Enabled = ((bool)(manager.GetObject("_checkVisible.Enabled")));
            this._checkVisible.FlatStyle = ((System.Windows.Forms.FlatStyle)(manager.GetObject("_checkVisible.FlatStyle")));
            this._checkVisible.Font = ((System.Drawing.Font)(manager.GetObject("_checkVisible.Font")));
            this._checkVisible.Image = ((System.Drawing.Image)(manager.GetObject("_checkVisible.Image")));
            this._checkVisible.ImageAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_checkVisible.ImageAlign")));
            this._checkVisible.ImageIndex = ((int)(manager.GetObject("_checkVisible.ImageIndex")));
            this._checkVisible.ImeMode = ((System.Windows.Forms.ImeMode)(manager.GetObject("_checkVisible.ImeMode")));
            this._checkVisible.Location = ((System.Drawing.Point)(manager.GetObject("_checkVisible.Location")));
            this._checkVisible.Name = "_checkVisible";
            this._checkVisible.RightToLeft = ((System.Windows.Forms.RightToLeft)(manager.GetObject("_checkVisible.RightToLeft")));
            this._checkVisible.Size = ((System.Drawing.Size)(manager.GetObject("_checkVisible.Size")));
            this._checkVisible.TabIndex = ((int)(manager.GetObject("_checkVisible.TabIndex")));
            this._checkVisible.Text = manager.GetString("_checkVisible.Text");
            this._checkVisible.TextAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_checkVisible.TextAlign")));
            this._checkVisible.Visible = ((bool)(manager.GetObject("_checkVisible.Visible")));
            // 
            // _grpBoxAttribut
            // 
            this._grpBoxAttribut.AccessibleDescription = manager.GetString("_grpBoxAttribut.AccessibleDescription");
            this._grpBoxAttribut.AccessibleName = manager.GetString("_grpBoxAttribut.AccessibleName");
            this._grpBoxAttribut.Anchor = ((System.Windows.Forms.AnchorStyles)(manager.GetObject("_grpBoxAttribut.Anchor")));
            this._grpBoxAttribut.BackgroundImage = ((System.Drawing.Image)(manager.GetObject("_grpBoxAttribut.BackgroundImage")));
            this._grpBoxAttribut.BorderColor = System.Drawing.SystemColors.ControlDark;
            this._grpBoxAttribut.Controls.Add(this._checkVisible);
            this._grpBoxAttribut.Dock = ((System.Windows.Forms.DockStyle)(manager.GetObject("_grpBoxAttribut.Dock")));
            this._grpBoxAttribut.Enabled = ((bool)(manager.GetObject("_grpBoxAttribut.Enabled")));
            this._grpBoxAttribut.Font = ((System.Drawing.Font)(manager.GetObject("_grpBoxAttribut.Font")));
            this._grpBoxAttribut.ImeMode = ((System.Windows.Forms.ImeMode)(manager.GetObject("_grpBoxAttribut.ImeMode")));
            this._grpBoxAttribut.Location = ((System.Drawing.Point)(manager.GetObject("_grpBoxAttribut.Location")));
            this._grpBoxAttribut.Name = "_grpBoxAttribut";
            this._grpBoxAttribut.RightToLeft = ((System.Windows.Forms.RightToLeft)(manager.GetObject("_grpBoxAttribut.RightToLeft")));
            this._grpBoxAttribut.Size = ((System.Drawing.Size)(manager.GetObject("_grpBoxAttribut.Size")));
            this._grpBoxAttribut.TabIndex = ((int)(manager.GetObject("_grpBoxAttribut.TabIndex")));
            this._grpBoxAttribut.TabStop = false;
            this._grpBoxAttribut.Text = manager.GetString("_grpBoxAttribut.Text");
            this._grpBoxAttribut.Visible = ((bool)(manager.GetObject("_grpBoxAttribut.Visible")));
            // 
            // _buttonOK
            // 
            this._buttonOK.AccessibleDescription = manager.GetString("_buttonOK.AccessibleDescription");
            this._buttonOK.AccessibleName = manager.GetString("_buttonOK.AccessibleName");
            this._buttonOK.Anchor = ((System.Windows.Forms.AnchorStyles)(manager.GetObject("_buttonOK.Anchor")));
            this._buttonOK.BackgroundImage = ((System.Drawing.Image)(manager.GetObject("_buttonOK.BackgroundImage")));
            this._buttonOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this._buttonOK.Dock = ((System.Windows.Forms.DockStyle)(manager.GetObject("_buttonOK.Dock")));
            this._buttonOK.Enabled = ((bool)(manager.GetObject("_buttonOK.Enabled")));
            this._buttonOK.FlatStyle = ((System.Windows.Forms.FlatStyle)(manager.GetObject("_buttonOK.FlatStyle")));
            this._buttonOK.Font = ((System.Drawing.Font)(manager.GetObject("_buttonOK.Font")));
            this._buttonOK.Image = ((System.Drawing.Image)(manager.GetObject("_buttonOK.Image")));
            this._buttonOK.ImageAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_buttonOK.ImageAlign")));
            this._buttonOK.ImageIndex = ((int)(manager.GetObject("_buttonOK.ImageIndex")));
            this._buttonOK.ImeMode = ((System.Windows.Forms.ImeMode)(manager.GetObject("_buttonOK.ImeMode")));
            this._buttonOK.Location = ((System.Drawing.Point)(manager.GetObject("_buttonOK.Location")));
            this._buttonOK.Name = "_buttonOK";
            this._buttonOK.RightToLeft = ((System.Windows.Forms.RightToLeft)(manager.GetObject("_buttonOK.RightToLeft")));
            this._buttonOK.Size = ((System.Drawing.Size)(manager.GetObject("_buttonOK.Size")));
            this._buttonOK.TabIndex = ((int)(manager.GetObject("_buttonOK.TabIndex")));
            this._buttonOK.Text = manager.GetString("_buttonOK.Text");
            this._buttonOK.TextAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_buttonOK.TextAlign")));
            this._buttonOK.Visible = ((bool)(manager.GetObject("_buttonOK.Visible")));
            // 
            // _buttonCancel
            // 
            this._buttonCancel.AccessibleDescription = manager.GetString("_buttonCancel.AccessibleDescription");
            this._buttonCancel.AccessibleName = manager.GetString("_buttonCancel.AccessibleName");
            this._buttonCancel.Anchor = ((System.Windows.Forms.AnchorStyles)(manager.GetObject("_buttonCancel.Anchor")));
            this._buttonCancel.BackgroundImage = ((System.Drawing.Image)(manager.GetObject("_buttonCancel.BackgroundImage")));
            this._buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this._buttonCancel.Dock = ((System.Windows.Forms.DockStyle)(manager.GetObject("_buttonCancel.Dock")));
            this._buttonCancel.Enabled = ((bool)(manager.GetObject("_buttonCancel.Enabled")));
            this._buttonCancel.FlatStyle = ((System.Windows.Forms.FlatStyle)(manager.GetObject("_buttonCancel.FlatStyle")));
            this._buttonCancel.Font = ((System.Drawing.Font)(manager.GetObject("_buttonCancel.Font")));
            this._buttonCancel.Image = ((System.Drawing.Image)(manager.GetObject("_buttonCancel.Image")));
            this._buttonCancel.ImageAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_buttonCancel.ImageAlign")));
            this._buttonCancel.ImageIndex = ((int)(manager.GetObject("_buttonCancel.ImageIndex")));
            this._buttonCancel.ImeMode = ((System.Windows.Forms.ImeMode)(manager.GetObject("_buttonCancel.ImeMode")));
            this._buttonCancel.Location = ((System.Drawing.Point)(manager.GetObject("_buttonCancel.Location")));
            this._buttonCancel.Name = "_buttonCancel";
            this._buttonCancel.RightToLeft = ((System.Windows.Forms.RightToLeft)(manager.GetObject("_buttonCancel.RightToLeft")));
            this._buttonCancel.Size = ((System.Drawing.Size)(manager.GetObject("_buttonCancel.Size")));
            this._buttonCancel.TabIndex = ((int)(manager.GetObject("_buttonCancel.TabIndex")));
            this._buttonCancel.Text = manager.GetString("_buttonCancel.Text");
            this._buttonCancel.TextAlign = ((System.Drawing.ContentAlignment)(manager.GetObject("_buttonCancel.TextAlign")));
            this._buttonCancel.Visible = ((bool)(manager.GetObject("_buttonCancel.Visible")));
            // 
            // FolderProperty
            // 
            this.AcceptButton = this._buttonOK;
            this.AccessibleDescription = manager.GetString("$this.AccessibleDescription");
            this.AccessibleName = manager.GetString("$this.AccessibleName");
            this.AutoScaleBaseSize = ((System.Drawing.Size)(manager.GetObject("$this.AutoScaleBaseSize")));
            this.AutoScroll = ((bool)(manager.GetObject("$this.AutoScroll")));
            this.AutoScrollMargin = ((System.Drawing.Size)(manager.GetObject("$this.AutoScrollMargin")));
            this.AutoScrollMinSize = ((System.Drawing.Size)(manager.GetObject("$this.AutoScrollMinSize")));
            this.BackgroundImage = ((System.Drawing.Image)(manager.GetObject("$this.BackgroundImage")));
            this.CancelButton = this._buttonCancel;
            this.ClientSize = ((System.Drawing.Size)(manager.GetObject("$this.ClientSize")));
            this.Controls.Add(this._buttonCancel);
            this.Controls.Add(this._buttonOK);
            this.Controls.Add(this._grpBoxAttribut);
            this.Controls.Add(this._grpBoxAll);
            this.Controls.Add(this._grpBoxText);
            this.Enabled = ((bool)(manager.GetObject("$this.Enabled")));
            this.Font = ((System.Drawing.Font)(manager.GetObject("$this.Font")));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(manager.GetObject("$this.Icon")));
            this.ImeMode = ((System.Windows.Forms.ImeMode)(manager.GetObject("$this.ImeMode")));
            this.Location = ((System.Drawing.Point)(manager.GetObject("$this.Location")));
            this.MaximizeBox = false;
            this.MaximumSize = ((System.Drawing.Size)(manager.GetObject("$this.MaximumSize")));
            this.MinimizeBox = false;
            this.MinimumSize = ((System.Drawing.Size)(manager.GetObject("$this.MinimumSize")));
            this.Name = "FolderProperty";
            this.RightToLeft = ((System.Windows.Forms.RightToLeft)(manager.GetObject("$this.RightToLeft")));
            this.ShowInTaskbar = false;
            this.StartPosition = ((System.Windows.Forms.FormStartPosition)(manager.GetObject("$this.StartPosition")));
            this.Text = manager.GetString("$this.Text");
            this._grpBoxText.ResumeLayout(false);
            this._grpBoxAll.ResumeLayout(false);
            this._grpBoxAttribut.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        public bool UpdateFolder(Folder folder)
        {
            bool changed = false;
            // Starts from only the bits the current format shares with Vacant, then ORs in one
            // flag per checked box.
            EnumFormat format = folder.Format & EnumFormat.Vacant;
            // The comparison ignores case, so a name or comment that differs only in case counts
            // as unchanged and is not saved.
            if(string.Compare(_txtName.Text, folder.Name, true) != 0 ||
                string.Compare(_txtComment.Text, folder.Description, true) != 0)
            {
                // If either text differs, both are written, so Rename also runs when only the
                // description changed.
                folder.Rename(_txtName.Text);
                folder.Description = _txtComment.Text;
                changed = true;
            }

            if(this._checkIndex.Checked)
            {
                format |= EnumFormat.Index;
            }
            if(this._checkSheet.Checked)
            {
                format |= EnumFormat.Sheet;
            }
            if(this._checkMacro.Checked)
            {
                format |= EnumFormat.Macro;
            }
            // For example, a folder with Sheet set whose user unchecks Sheet and checks Macro gets
            // Format replaced by (old & Vacant) | Macro.
            if(format != folder.Format)
            {
                folder.Format = format;
                changed = true;
            }
            if(this._checkVisible.Checked != folder.Visible)
            {
                folder.Visible = this._checkVisible.Checked;
                changed = true;
            }
            // True if any of the three blocks wrote to the folder.
            return changed;
        }
    }
}
