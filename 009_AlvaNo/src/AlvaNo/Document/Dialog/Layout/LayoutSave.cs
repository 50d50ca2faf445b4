/*
 * A modal Windows Forms dialog that asks for the name under which a layout is saved and compares
 * it with the keys of the layout collection handed to the constructor. Loading the form and every
 * edit of the name box rerun the name check and switch the info label between a prompt and an
 * "already exists" message. The Save click checks again. If the name is taken, it asks whether to
 * overwrite. On Yes it closes with DialogResult.OK, and the caller then reads LayoutName.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace AlvaNo.Document.Dialog.Layout
{
    /// <summary>
    /// DokumentenVorlage speichern
    /// </summary>
    public class LayoutSave : System.Windows.Forms.Form
    {
        #region Attribute

        /// <summary>
        /// Result of the last name check, written on Load and on TextChanged and read only by
        /// UpdateControls.
        /// </summary>
        private bool _layoutNameOK;
        /// <summary>
        /// Its keys are the existing layout names, and it must be non-null before the form loads or
        /// the name changes.
        /// </summary>
        private AlvaNo.Document.Page.LayoutCollection _layouts;

        #endregion
        //---------------------------------------------------------------------------
        #region Komponenten

        private System.Windows.Forms.TextBox _textLayoutName = null;
        private System.Windows.Forms.Label _labelLayoutName = null;
        private System.Windows.Forms.Button _buttonCancel = null;
        private System.Windows.Forms.Button _buttonSave = null;
        private System.Windows.Forms.Label _labelInfo = null;
        private System.ComponentModel.Container components = null;

        #endregion

        //---------------------------------------------------------------------------
        #region Initialize + Dispose

        public LayoutSave(AlvaNo.Document.Page.LayoutCollection layouts)
        {
            InitializeComponent();
            _layouts = layouts;
        }

        /// <summary>
        /// Releases the designer's component container along with the form.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
	
        #region Vom Windows Form Designer generierter Code
        /// <summary>
        /// Erforderliche Methode für die Designerunterstützung. 
        /// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
        /// </summary>
        private void InitializeComponent() {
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(LayoutSave));
            this._textLayoutName = new System.Windows.Forms.TextBox();
            this._labelLayoutName = new System.Windows.Forms.Label();
            this._buttonCancel = new System.Windows.Forms.Button();
            this._buttonSave = new System.Windows.Forms.Button();
            this._labelInfo = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // _textLayoutName
            // 
            this._textLayoutName.AccessibleDescription = resources.GetString("_textLayoutName.AccessibleDescription");
            this._textLayoutName.AccessibleName = resources.GetString("_textLayoutName.AccessibleName");
            this._textLayoutName.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textLayoutName.Anchor")));
            this._textLayoutName.AutoSize = ((bool)(resources.GetObject("_textLayoutName.AutoSize")));
            this._textLayoutName.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textLayoutName.BackgroundImage")));
            this._textLayoutName.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textLayoutName.Dock")));
            this._textLayoutName.Enabled = ((bool)(resources.GetObject("_textLayoutName.Enabled")));
            this._textLayoutName.Font = ((System.Drawing.Font)(resources.GetObject("_textLayoutName.Font")));
            this._textLayoutName.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textLayoutName.ImeMode")));
            this._textLayoutName.Location = ((System.Drawing.Point)(resources.GetObject("_textLayoutName.Location")));
            this._textLayoutName.MaxLength = ((int)(resources.GetObject("_textLayoutName.MaxLength")));
            this._textLayoutName.Multiline = ((bool)(resources.GetObject("_textLayoutName.Multiline")));
            this._textLayoutName.Name = "_textLayoutName";
            this._textLayoutName.PasswordChar = ((char)(resources.GetObject("_textLayoutName.PasswordChar")));
            this._textLayoutName.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textLayoutName.RightToLeft")));
            this._textLayoutName.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textLayoutName.ScrollBars")));
            this._textLayoutName.Size = ((System.Drawing.Size)(resources.GetObject("_textLayoutName.Size")));
            this._textLayoutName.TabIndex = ((int)(resources.GetObject("_textLayoutName.TabIndex")));
            this._textLayoutName.Text = resources.GetString("_textLayoutName.Text");
            this._textLayoutName.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textLayoutName.TextAlign")));
            this._textLayoutName.Visible = ((bool)(resources.GetObject("_textLayoutName.Visible")));
            this._textLayoutName.WordWrap = ((bool)(resources.GetObject("_textLayoutName.WordWrap")));
            this._textLayoutName.TextChanged += new System.EventHandler(this._textLayoutName_TextChanged);
            // 
            // _labelLayoutName
            // 
            this._labelLayoutName.AccessibleDescription = resources.GetString("_labelLayoutName.AccessibleDescription");
            this._labelLayoutName.AccessibleName = resources.GetString("_labelLayoutName.AccessibleName");
            this._labelLayoutName.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelLayoutName.Anchor")));
            this._labelLayoutName.AutoSize = ((bool)(resources.GetObject("_labelLayoutName.AutoSize")));
            this._labelLayoutName.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelLayoutName.Dock")));
            this._labelLayoutName.Enabled = ((bool)(resources.GetObject("_labelLayoutName.Enabled")));
            this._labelLayoutName.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this._labelLayoutName.Font = ((System.Drawing.Font)(resources.GetObject("_labelLayoutName.Font")));
            this._labelLayoutName.Image = ((System.Drawing.Image)(resources.GetObject("_labelLayoutName.Image")));
            this._labelLayoutName.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelLayoutName.ImageAlign")));
            this._labelLayoutName.ImageIndex = ((int)(resources.GetObject("_labelLayoutName.ImageIndex")));
            this._labelLayoutName.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelLayoutName.ImeMode")));
            this._labelLayoutName.Location = ((System.Drawing.Point)(resources.GetObject("_labelLayoutName.Location")));
            this._labelLayoutName.Name = "_labelLayoutName";
            this._labelLayoutName.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelLayoutName.RightToLeft")));
            this._labelLayoutName.Size = ((System.Drawing.Size)(resources.GetObject("_labelLayoutName.Size")));
            this._labelLayoutName.TabIndex = ((int)(resources.GetObject("_labelLayoutName.TabIndex")));
            this._labelLayoutName.Text = resources.GetString("_labelLayoutName.Text");
            this._labelLayoutName.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelLayoutName.TextAlign")));
            this._labelLayoutName.Visible = ((bool)(resources.GetObject("_labelLayoutName.Visible")));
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
            // _buttonSave
            // 
            this._buttonSave.AccessibleDescription = resources.GetString("_buttonSave.AccessibleDescription");
            this._buttonSave.AccessibleName = resources.GetString("_buttonSave.AccessibleName");
            this._buttonSave.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonSave.Anchor")));
            this._buttonSave.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonSave.BackgroundImage")));
            this._buttonSave.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonSave.Dock")));
            this._buttonSave.Enabled = ((bool)(resources.GetObject("_buttonSave.Enabled")));
            this._buttonSave.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonSave.FlatStyle")));
            this._buttonSave.Font = ((System.Drawing.Font)(resources.GetObject("_buttonSave.Font")));
            this._buttonSave.Image = ((System.Drawing.Image)(resources.GetObject("_buttonSave.Image")));
            this._buttonSave.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonSave.ImageAlign")));
            this._buttonSave.ImageIndex = ((int)(resources.GetObject("_buttonSave.ImageIndex")));
            this._buttonSave.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonSave.ImeMode")));
            this._buttonSave.Location = ((System.Drawing.Point)(resources.GetObject("_buttonSave.Location")));
            this._buttonSave.Name = "_buttonSave";
            this._buttonSave.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonSave.RightToLeft")));
            this._buttonSave.Size = ((System.Drawing.Size)(resources.GetObject("_buttonSave.Size")));
            this._buttonSave.TabIndex = ((int)(resources.GetObject("_buttonSave.TabIndex")));
            this._buttonSave.Text = resources.GetString("_buttonSave.Text");
            this._buttonSave.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonSave.TextAlign")));
            this._buttonSave.Visible = ((bool)(resources.GetObject("_buttonSave.Visible")));
            this._buttonSave.Click += new System.EventHandler(this._buttonSave_Click);
            // 
            // _labelInfo
            // 
            this._labelInfo.AccessibleDescription = resources.GetString("_labelInfo.AccessibleDescription");
            this._labelInfo.AccessibleName = resources.GetString("_labelInfo.AccessibleName");
            this._labelInfo.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelInfo.Anchor")));
            this._labelInfo.AutoSize = ((bool)(resources.GetObject("_labelInfo.AutoSize")));
            this._labelInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this._labelInfo.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelInfo.Dock")));
            this._labelInfo.Enabled = ((bool)(resources.GetObject("_labelInfo.Enabled")));
            this._labelInfo.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this._labelInfo.Font = ((System.Drawing.Font)(resources.GetObject("_labelInfo.Font")));
            this._labelInfo.Image = ((System.Drawing.Image)(resources.GetObject("_labelInfo.Image")));
            this._labelInfo.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelInfo.ImageAlign")));
            this._labelInfo.ImageIndex = ((int)(resources.GetObject("_labelInfo.ImageIndex")));
            this._labelInfo.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelInfo.ImeMode")));
            this._labelInfo.Location = ((System.Drawing.Point)(resources.GetObject("_labelInfo.Location")));
            this._labelInfo.Name = "_labelInfo";
            this._labelInfo.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelInfo.RightToLeft")));
            this._labelInfo.Size = ((System.Drawing.Size)(resources.GetObject("_labelInfo.Size")));
            this._labelInfo.TabIndex = ((int)(resources.GetObject("_labelInfo.TabIndex")));
            this._labelInfo.Text = resources.GetString("_labelInfo.Text");
            this._labelInfo.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelInfo.TextAlign")));
            this._labelInfo.Visible = ((bool)(resources.GetObject("_labelInfo.Visible")));
            // 
            // LayoutSave
            // 
            this.AcceptButton = this._buttonSave;
            this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
            this.AccessibleName = resources.GetString("$this.AccessibleName");
            this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
            this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
            this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
            this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
            this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
            this.CancelButton = this._buttonCancel;
            this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
            this.Controls.AddRange(new System.Windows.Forms.Control[] {
                                                                           this._textLayoutName,
                                                                           this._labelInfo,
                                                                           this._buttonSave,
                                                                           this._buttonCancel,
                                                                           this._labelLayoutName});
            this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
            this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
            this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
            this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
            this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
            this.Name = "LayoutSave";
            this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
            this.ShowInTaskbar = false;
            this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
            this.Text = resources.GetString("$this.Text");
            this.Load += new System.EventHandler(this.LayoutSave_Load);
            this.ResumeLayout(false);

        }
	
        #endregion

        #endregion
        //---------------------------------------------------------------------------

        #region Public Property

        /// <summary>
        /// Vorlagename
        /// </summary>
        public String LayoutName
        {
            get { return this._textLayoutName.Text; }
            // Setting this once the collection is assigned fires TextChanged and so rechecks the
            // name.
            set { this._textLayoutName.Text = value; }
        }
        #endregion
        //---------------------------------------------------------------------------
        #region Private Methods

        private void _textLayoutName_TextChanged(object sender, System.EventArgs e)
        {
            _layoutNameOK = CheckLayoutName();
            UpdateControls();
        }

        private bool CheckLayoutName()
        {
            // Linear scan over every key, returning false at the first match.
            for (int i = 0; i < _layouts.Count; i++)
            {
                // Case-insensitive comparison, so "Brief" collides with an existing key "brief".
                if (String.Compare(this._textLayoutName.Text, (string)_layouts.GetKey(i), true) == 0)
                {
                    return false;
                }

            }
            return true;
        }

        private void UpdateControls()
        {
            if (!_layoutNameOK)
            {
                this._labelInfo.Text = "Der Name der Vorlage existiert bereits";
            }
            else
            {
                this._labelInfo.Text = "Name für Vorlage eingeben";
            }
        }

        private void LayoutSave_Load(object sender, System.EventArgs e)
        {
            _layoutNameOK = CheckLayoutName();
            UpdateControls();
        }

        private void _buttonSave_Click(object sender, System.EventArgs e)
        {
            string warning = "";
            // Rechecks here instead of trusting the flag, so the warning reflects the text at
            // click time.
            if (!CheckLayoutName())
            {
                warning += "Eine Vorlage mit dem Namen <" + this._textLayoutName.Text + "> exisiert bereits!\n";
            }
            DialogResult answer = DialogResult.Yes;
            // The warning is empty unless the name collided, so only then is the user prompted.
            if (warning.Length > 1)
            {
                warning += "Soll die Volage überschrieben werden ?";
                answer = System.Windows.Forms.MessageBox.Show(this, warning, "Warnung", MessageBoxButtons.YesNo);
            }
            // Without a collision the answer stays Yes and the dialog closes at once. Answering No
            // leaves it open for another name.
            if (answer == DialogResult.Yes)
            {
                this.DialogResult = DialogResult.OK;
                this.Close();
            }
        }
        #endregion
        //---------------------------------------------------------------------------

    }
}
