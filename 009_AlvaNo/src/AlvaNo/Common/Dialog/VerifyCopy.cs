/*
 * A modal-style Windows Forms dialog with a title label, a drop-down list, a check box and
 * OK/Cancel buttons, all built in InitializeComponent from the form's resources. OK and Cancel
 * close it with DialogResult.OK or Cancel, and Enter and Escape press them through AcceptButton
 * and CancelButton.
 */
using System.ComponentModel;
using System.Drawing;

namespace AlvaNo.Common.Dialog
{
    public class VerifyCopy : System.Windows.Forms.Form
    {

        private System.Windows.Forms.Label _labelTitel;
        /// <summary>
        /// Set to DropDownList, so users can only pick existing items, not type text.
        /// </summary>
        private System.Windows.Forms.ComboBox _comboProjektlist;
        private System.Windows.Forms.Button _buttonOK;
        private System.Windows.Forms.Button _buttonCancel;
        private System.Windows.Forms.CheckBox _checkModifyName;
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.Container components = null;

        /// <summary>
        /// The control fields stay null until InitializeComponent runs.
        /// </summary>
        public VerifyCopy()
        {
            //
            // Required for Windows Form Designer support
            //
            InitializeComponent();
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose( bool disposing )
        {
            // InitializeComponent never assigns components, so this branch runs only if other code
            // sets it.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose( disposing );
        }

        #region Windows Form Designer generated code
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(VerifyCopy));
            this._labelTitel = new System.Windows.Forms.Label();
            this._comboProjektlist = new System.Windows.Forms.ComboBox();
            this._buttonOK = new System.Windows.Forms.Button();
            this._buttonCancel = new System.Windows.Forms.Button();
            this._checkModifyName = new System.Windows.Forms.CheckBox();
            this.SuspendLayout();
            // 
            // _labelTitel
            // 
            this._labelTitel.AccessibleDescription = resources.GetString("_labelTitel.AccessibleDescription");
            this._labelTitel.AccessibleName = resources.GetString("_labelTitel.AccessibleName");
            this._labelTitel.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelTitel.Anchor")));
            this._labelTitel.AutoSize = ((bool)(resources.GetObject("_labelTitel.AutoSize")));
            this._labelTitel.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelTitel.Dock")));
            this._labelTitel.Enabled = ((bool)(resources.GetObject("_labelTitel.Enabled")));
            this._labelTitel.Font = ((System.Drawing.Font)(resources.GetObject("_labelTitel.Font")));
            this._labelTitel.Image = ((System.Drawing.Image)(resources.GetObject("_labelTitel.Image")));
            this._labelTitel.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelTitel.ImageAlign")));
            this._labelTitel.ImageIndex = ((int)(resources.GetObject("_labelTitel.ImageIndex")));
            this._labelTitel.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelTitel.ImeMode")));
            this._labelTitel.Location = ((System.Drawing.Point)(resources.GetObject("_labelTitel.Location")));
            this._labelTitel.Name = "_labelTitel";
            this._labelTitel.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelTitel.RightToLeft")));
            this._labelTitel.Size = ((System.Drawing.Size)(resources.GetObject("_labelTitel.Size")));
            this._labelTitel.TabIndex = ((int)(resources.GetObject("_labelTitel.TabIndex")));
            this._labelTitel.Text = resources.GetString("_labelTitel.Text");
            this._labelTitel.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelTitel.TextAlign")));
            this._labelTitel.Visible = ((bool)(resources.GetObject("_labelTitel.Visible")));
            // 
            // _comboProjektlist
            // 
            this._comboProjektlist.AccessibleDescription = resources.GetString("_comboProjektlist.AccessibleDescription");
            this._comboProjektlist.AccessibleName = resources.GetString("_comboProjektlist.AccessibleName");
            this._comboProjektlist.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_comboProjektlist.Anchor")));
            this._comboProjektlist.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_comboProjektlist.BackgroundImage")));
            this._comboProjektlist.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_comboProjektlist.Dock")));
            this._comboProjektlist.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this._comboProjektlist.Enabled = ((bool)(resources.GetObject("_comboProjektlist.Enabled")));
            this._comboProjektlist.Font = ((System.Drawing.Font)(resources.GetObject("_comboProjektlist.Font")));
            this._comboProjektlist.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_comboProjektlist.ImeMode")));
            this._comboProjektlist.IntegralHeight = ((bool)(resources.GetObject("_comboProjektlist.IntegralHeight")));
            this._comboProjektlist.ItemHeight = ((int)(resources.GetObject("_comboProjektlist.ItemHeight")));
            this._comboProjektlist.Location = ((System.Drawing.Point)(resources.GetObject("_comboProjektlist.Location")));
            this._comboProjektlist.MaxDropDownItems = ((int)(resources.GetObject("_comboProjektlist.MaxDropDownItems")));
            this._comboProjektlist.MaxLength = ((int)(resources.GetObject("_comboProjektlist.MaxLength")));
            this._comboProjektlist.Name = "_comboProjektlist";
            this._comboProjektlist.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_comboProjektlist.RightToLeft")));
            this._comboProjektlist.Size = ((System.Drawing.Size)(resources.GetObject("_comboProjektlist.Size")));
            this._comboProjektlist.TabIndex = ((int)(resources.GetObject("_comboProjektlist.TabIndex")));
            this._comboProjektlist.Text = resources.GetString("_comboProjektlist.Text");
            this._comboProjektlist.Visible = ((bool)(resources.GetObject("_comboProjektlist.Visible")));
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
            // _checkModifyName
            // 
            this._checkModifyName.AccessibleDescription = resources.GetString("_checkModifyName.AccessibleDescription");
            this._checkModifyName.AccessibleName = resources.GetString("_checkModifyName.AccessibleName");
            this._checkModifyName.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkModifyName.Anchor")));
            this._checkModifyName.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkModifyName.Appearance")));
            this._checkModifyName.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkModifyName.BackgroundImage")));
            this._checkModifyName.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkModifyName.CheckAlign")));
            this._checkModifyName.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkModifyName.Dock")));
            this._checkModifyName.Enabled = ((bool)(resources.GetObject("_checkModifyName.Enabled")));
            this._checkModifyName.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkModifyName.FlatStyle")));
            this._checkModifyName.Font = ((System.Drawing.Font)(resources.GetObject("_checkModifyName.Font")));
            this._checkModifyName.Image = ((System.Drawing.Image)(resources.GetObject("_checkModifyName.Image")));
            this._checkModifyName.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkModifyName.ImageAlign")));
            this._checkModifyName.ImageIndex = ((int)(resources.GetObject("_checkModifyName.ImageIndex")));
            this._checkModifyName.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkModifyName.ImeMode")));
            this._checkModifyName.Location = ((System.Drawing.Point)(resources.GetObject("_checkModifyName.Location")));
            this._checkModifyName.Name = "_checkModifyName";
            this._checkModifyName.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkModifyName.RightToLeft")));
            this._checkModifyName.Size = ((System.Drawing.Size)(resources.GetObject("_checkModifyName.Size")));
            this._checkModifyName.TabIndex = ((int)(resources.GetObject("_checkModifyName.TabIndex")));
            this._checkModifyName.Text = resources.GetString("_checkModifyName.Text");
            this._checkModifyName.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkModifyName.TextAlign")));
            this._checkModifyName.Visible = ((bool)(resources.GetObject("_checkModifyName.Visible")));
            // 
            // VerifyCopy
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
            this.Controls.Add(this._checkModifyName);
            this.Controls.Add(this._buttonCancel);
            this.Controls.Add(this._buttonOK);
            this.Controls.Add(this._comboProjektlist);
            this.Controls.Add(this._labelTitel);
            this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
            this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
            this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
            this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
            this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
            this.Name = "VerifyCopy";
            this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
            this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
            this.Text = resources.GetString("$this.Text");
            this.ResumeLayout(false);

        }
        #endregion
    }
}
