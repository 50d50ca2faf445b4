/*
 * Dialog that lets the user pick a project from a drop-down and repair its file. The ProjectList
 * setter fills the combo in list order, and the SelectedProject setter records the active project
 * and selects it by name. On repair, the project is looked up by combo index in
 * MainFrame.ProjectList, not in the list that was passed in, so both lists must have the same
 * order. An existing ".old" backup is deleted only after the user confirms; then the file is
 * repaired, the project is refreshed, and the dialog closes with OK.
 */
namespace AlvaNo.Common.Dialog
{
    using System;
    using System.Drawing;
    using System.Resources;
    using System.Windows.Forms;

    using Zennelia.Controls;
    using Zennelia.DB;

    public class ProjectRepair : System.Windows.Forms.Form
    {
        private Zennelia.DB.ProjectList _projects;
        private Zennelia.DB.Project _activeProject;
        private System.Windows.Forms.ComboBox _comboProjects;
        private System.Windows.Forms.Label _labelProjects;
        private Zennelia.Controls.RoundGroupBox _boxRepair;
        private System.Windows.Forms.Button _buttonESC;
        private System.Windows.Forms.Button _buttonRepair;
        private System.Windows.Forms.TextBox _textInfo;
        private System.Windows.Forms.Label _labelInfo;
        private System.ComponentModel.Container components = null;

        public ProjectRepair()
        {
            this.InitializeComponent();

            this._projects = null;
            this._activeProject = null;
        }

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

        private void InitializeComponent()
        {
            ResourceManager resources = new ResourceManager(typeof(AlvaNo.Common.Dialog.ProjectRepair));
            this._comboProjects = new System.Windows.Forms.ComboBox();
            this._labelProjects = new System.Windows.Forms.Label();
            this._boxRepair = new RoundGroupBox();
            this._labelInfo = new System.Windows.Forms.Label();
            this._textInfo = new System.Windows.Forms.TextBox();
            this._buttonESC = new System.Windows.Forms.Button();
            this._buttonRepair = new System.Windows.Forms.Button();
            this._boxRepair.SuspendLayout();
            this.SuspendLayout();

            this._comboProjects.AccessibleDescription = resources.GetString("_comboProjects.AccessibleDescription");
            this._comboProjects.AccessibleName = resources.GetString("_comboProjects.AccessibleName");
            this._comboProjects.Anchor = ((AnchorStyles)(resources.GetObject("_comboProjects.Anchor")));
            this._comboProjects.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_comboProjects.BackgroundImage")));
            this._comboProjects.Dock = ((DockStyle)(resources.GetObject("_comboProjects.Dock")));
            this._comboProjects.DropDownStyle = ComboBoxStyle.DropDownList;
            this._comboProjects.Enabled = ((bool)(resources.GetObject("_comboProjects.Enabled")));
            this._comboProjects.Font = ((System.Drawing.Font)(resources.GetObject("_comboProjects.Font")));
            this._comboProjects.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_comboProjects.ImeMode")));
            this._comboProjects.IntegralHeight = ((bool)(resources.GetObject("_comboProjects.IntegralHeight")));
            this._comboProjects.ItemHeight = ((int)(resources.GetObject("_comboProjects.ItemHeight")));
            this._comboProjects.Location = ((System.Drawing.Point)(resources.GetObject("_comboProjects.Location")));
            this._comboProjects.MaxDropDownItems = ((int)(resources.GetObject("_comboProjects.MaxDropDownItems")));
            this._comboProjects.MaxLength = ((int)(resources.GetObject("_comboProjects.MaxLength")));
            this._comboProjects.Name = "_comboProjects";
            this._comboProjects.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_comboProjects.RightToLeft")));
            this._comboProjects.Size = ((System.Drawing.Size)(resources.GetObject("_comboProjects.Size")));
            this._comboProjects.TabIndex = ((int)(resources.GetObject("_comboProjects.TabIndex")));
            this._comboProjects.Text = resources.GetString("_comboProjects.Text");
            this._comboProjects.Visible = ((bool)(resources.GetObject("_comboProjects.Visible")));
            this._labelProjects.AccessibleDescription = resources.GetString("_labelProjects.AccessibleDescription");
            this._labelProjects.AccessibleName = resources.GetString("_labelProjects.AccessibleName");
            this._labelProjects.Anchor = ((AnchorStyles)(resources.GetObject("_labelProjects.Anchor")));
            this._labelProjects.AutoSize = ((bool)(resources.GetObject("_labelProjects.AutoSize")));
            this._labelProjects.Dock = ((DockStyle)(resources.GetObject("_labelProjects.Dock")));
            this._labelProjects.Enabled = ((bool)(resources.GetObject("_labelProjects.Enabled")));
            this._labelProjects.Font = ((System.Drawing.Font)(resources.GetObject("_labelProjects.Font")));
            this._labelProjects.Image = ((System.Drawing.Image)(resources.GetObject("_labelProjects.Image")));
            this._labelProjects.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelProjects.ImageAlign")));
            this._labelProjects.ImageIndex = ((int)(resources.GetObject("_labelProjects.ImageIndex")));
            this._labelProjects.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelProjects.ImeMode")));
            this._labelProjects.Location = ((System.Drawing.Point)(resources.GetObject("_labelProjects.Location")));
            this._labelProjects.Name = "_labelProjects";
            this._labelProjects.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelProjects.RightToLeft")));
            this._labelProjects.Size = ((System.Drawing.Size)(resources.GetObject("_labelProjects.Size")));
            this._labelProjects.TabIndex = ((int)(resources.GetObject("_labelProjects.TabIndex")));
            this._labelProjects.Text = resources.GetString("_labelProjects.Text");
            this._labelProjects.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelProjects.TextAlign")));
            this._labelProjects.Visible = ((bool)(resources.GetObject("_labelProjects.Visible")));
            this._boxRepair.AccessibleDescription = resources.GetString("_boxRepair.AccessibleDescription");
            this._boxRepair.AccessibleName = resources.GetString("_boxRepair.AccessibleName");
            this._boxRepair.Anchor = ((AnchorStyles)(resources.GetObject("_boxRepair.Anchor")));
            this._boxRepair.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_boxRepair.BackgroundImage")));
            this._boxRepair.BorderColor = SystemColors.ControlDark;
            this._boxRepair.Controls.Add(this._labelInfo);
            this._boxRepair.Controls.Add(this._textInfo);
            this._boxRepair.Controls.Add(this._comboProjects);
            this._boxRepair.Controls.Add(this._labelProjects);
            this._boxRepair.Dock = ((DockStyle)(resources.GetObject("_boxRepair.Dock")));
            this._boxRepair.Enabled = ((bool)(resources.GetObject("_boxRepair.Enabled")));
            this._boxRepair.Font = ((System.Drawing.Font)(resources.GetObject("_boxRepair.Font")));
            this._boxRepair.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_boxRepair.ImeMode")));
            this._boxRepair.Location = ((System.Drawing.Point)(resources.GetObject("_boxRepair.Location")));
            this._boxRepair.Name = "_boxRepair";
            this._boxRepair.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_boxRepair.RightToLeft")));
            this._boxRepair.Size = ((System.Drawing.Size)(resources.GetObject("_boxRepair.Size")));
            this._boxRepair.TabIndex = ((int)(resources.GetObject("_boxRepair.TabIndex")));
            this._boxRepair.TabStop = false;
            this._boxRepair.Text = resources.GetString("_boxRepair.Text");
            this._boxRepair.Visible = ((bool)(resources.GetObject("_boxRepair.Visible")));
            this._labelInfo.AccessibleDescription = resources.GetString("_labelInfo.AccessibleDescription");
            this._labelInfo.AccessibleName = resources.GetString("_labelInfo.AccessibleName");
            this._labelInfo.Anchor = ((AnchorStyles)(resources.GetObject("_labelInfo.Anchor")));
            this._labelInfo.AutoSize = ((bool)(resources.GetObject("_labelInfo.AutoSize")));
            this._labelInfo.Dock = ((DockStyle)(resources.GetObject("_labelInfo.Dock")));
            this._labelInfo.Enabled = ((bool)(resources.GetObject("_labelInfo.Enabled")));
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
            this._textInfo.AccessibleDescription = resources.GetString("_textInfo.AccessibleDescription");
            this._textInfo.AccessibleName = resources.GetString("_textInfo.AccessibleName");
            this._textInfo.Anchor = ((AnchorStyles)(resources.GetObject("_textInfo.Anchor")));
            this._textInfo.AutoSize = ((bool)(resources.GetObject("_textInfo.AutoSize")));
            this._textInfo.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textInfo.BackgroundImage")));
            this._textInfo.BorderStyle = BorderStyle.None;
            this._textInfo.Dock = ((DockStyle)(resources.GetObject("_textInfo.Dock")));
            this._textInfo.Enabled = ((bool)(resources.GetObject("_textInfo.Enabled")));
            this._textInfo.Font = ((System.Drawing.Font)(resources.GetObject("_textInfo.Font")));
            this._textInfo.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textInfo.ImeMode")));
            this._textInfo.Location = ((System.Drawing.Point)(resources.GetObject("_textInfo.Location")));
            this._textInfo.MaxLength = ((int)(resources.GetObject("_textInfo.MaxLength")));
            this._textInfo.Multiline = ((bool)(resources.GetObject("_textInfo.Multiline")));
            this._textInfo.Name = "_textInfo";
            this._textInfo.PasswordChar = ((char)(resources.GetObject("_textInfo.PasswordChar")));
            this._textInfo.ReadOnly = true;
            this._textInfo.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textInfo.RightToLeft")));
            this._textInfo.ScrollBars = ((ScrollBars)(resources.GetObject("_textInfo.ScrollBars")));
            this._textInfo.Size = ((System.Drawing.Size)(resources.GetObject("_textInfo.Size")));
            this._textInfo.TabIndex = ((int)(resources.GetObject("_textInfo.TabIndex")));
            this._textInfo.TabStop = false;
            this._textInfo.Text = resources.GetString("_textInfo.Text");
            this._textInfo.TextAlign = ((HorizontalAlignment)(resources.GetObject("_textInfo.TextAlign")));
            this._textInfo.Visible = ((bool)(resources.GetObject("_textInfo.Visible")));
            this._textInfo.WordWrap = ((bool)(resources.GetObject("_textInfo.WordWrap")));
            this._buttonESC.AccessibleDescription = resources.GetString("_buttonESC.AccessibleDescription");
            this._buttonESC.AccessibleName = resources.GetString("_buttonESC.AccessibleName");
            this._buttonESC.Anchor = ((AnchorStyles)(resources.GetObject("_buttonESC.Anchor")));
            this._buttonESC.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonESC.BackgroundImage")));
            this._buttonESC.DialogResult = DialogResult.Cancel;
            this._buttonESC.Dock = ((DockStyle)(resources.GetObject("_buttonESC.Dock")));
            this._buttonESC.Enabled = ((bool)(resources.GetObject("_buttonESC.Enabled")));
            this._buttonESC.FlatStyle = ((FlatStyle)(resources.GetObject("_buttonESC.FlatStyle")));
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
            this._buttonRepair.AccessibleDescription = resources.GetString("_buttonRepair.AccessibleDescription");
            this._buttonRepair.AccessibleName = resources.GetString("_buttonRepair.AccessibleName");
            this._buttonRepair.Anchor = ((AnchorStyles)(resources.GetObject("_buttonRepair.Anchor")));
            this._buttonRepair.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonRepair.BackgroundImage")));
            this._buttonRepair.DialogResult = DialogResult.None;
            this._buttonRepair.Dock = ((DockStyle)(resources.GetObject("_buttonRepair.Dock")));
            this._buttonRepair.Enabled = ((bool)(resources.GetObject("_buttonRepair.Enabled")));
            this._buttonRepair.FlatStyle = ((FlatStyle)(resources.GetObject("_buttonRepair.FlatStyle")));
            this._buttonRepair.Font = ((System.Drawing.Font)(resources.GetObject("_buttonRepair.Font")));
            this._buttonRepair.Image = ((System.Drawing.Image)(resources.GetObject("_buttonRepair.Image")));
            this._buttonRepair.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonRepair.ImageAlign")));
            this._buttonRepair.ImageIndex = ((int)(resources.GetObject("_buttonRepair.ImageIndex")));
            this._buttonRepair.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonRepair.ImeMode")));
            this._buttonRepair.Location = ((System.Drawing.Point)(resources.GetObject("_buttonRepair.Location")));
            this._buttonRepair.Name = "_buttonRepair";
            this._buttonRepair.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonRepair.RightToLeft")));
            this._buttonRepair.Size = ((System.Drawing.Size)(resources.GetObject("_buttonRepair.Size")));
            this._buttonRepair.TabIndex = ((int)(resources.GetObject("_buttonRepair.TabIndex")));
            this._buttonRepair.Text = resources.GetString("_buttonRepair.Text");
            this._buttonRepair.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonRepair.TextAlign")));
            this._buttonRepair.Visible = ((bool)(resources.GetObject("_buttonRepair.Visible")));
            this._buttonRepair.Click += new EventHandler(this._buttonRepair_Click);

            this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
            this.AccessibleName = resources.GetString("$this.AccessibleName");
            this.AutoScaleBaseSize = ((Size)(resources.GetObject("$this.AutoScaleBaseSize")));
            this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
            this.AutoScrollMargin = ((Size)(resources.GetObject("$this.AutoScrollMargin")));
            this.AutoScrollMinSize = ((Size)(resources.GetObject("$this.AutoScrollMinSize")));
            this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
            this.CancelButton = this._buttonESC;
            this.ClientSize = ((Size)(resources.GetObject("$this.ClientSize")));
            this.Controls.Add(this._buttonESC);
            this.Controls.Add(this._buttonRepair);
            this.Controls.Add(this._boxRepair);
            this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
            this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
            this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
            this.MaximizeBox = false;
            this.MaximumSize = ((Size)(resources.GetObject("$this.MaximumSize")));
            this.MinimizeBox = false;
            this.MinimumSize = ((Size)(resources.GetObject("$this.MinimumSize")));
            this.Name = "ProjectRepair";
            this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
            this.ShowInTaskbar = false;
            this.StartPosition = ((FormStartPosition)(resources.GetObject("$this.StartPosition")));
            this.Text = resources.GetString("$this.Text");
            this._boxRepair.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        private void _buttonRepair_Click(object sender, System.EventArgs e)
        {
            // If nothing matches the selected index and the lookup gives null, the click does
            // nothing.
            Zennelia.DB.Project pro = MainFrame.ProjectList.Project(_comboProjects.SelectedIndex);
            if (pro != null)
            {
                try
                {
                    // Only the extension changes, so a file "a.prj" has its backup at "a.old" in
                    // the same folder.
                    string backup = System.IO.Path.ChangeExtension(pro.PathAndFile, ".old");
                    if (System.IO.File.Exists(backup))
                    {
                        DialogResult result = MessageBox.Show("Es existiert bereits eine Sicherung\nSoll diese überschrieben werden ?", "Meldung", MessageBoxButtons.YesNo);
                        if (result == DialogResult.Yes)
                        {
                            System.IO.File.Delete(backup);
                        }
                        else
                        {
                            // Declining leaves the old backup in place, skips the repair and keeps
                            // the dialog open.
                            return;
                        }
                    }
                    Zennelia.API.DB.Interface.Project.Repair(pro.PathAndFile);
                    // Reference comparison: the project counts as active only if it is the same
                    // object passed to SelectedProject.
                    bool isActive = (this._activeProject == pro);
                    pro.Refresh(isActive);
                    this.DialogResult = System.Windows.Forms.DialogResult.OK;
                    this.Close();
                }
                catch (System.Exception e1)
                {
                    // Any failure in delete, repair or refresh lands here; the dialog stays open
                    // so the user can retry or cancel.
                    MessageBox.Show("Es ist ein Fehler aufgetreten !\n" + e1.Message, "Fehler");
                }
            }
        }

        public Zennelia.DB.ProjectList ProjectList
        {
            set
            {
                ProjectList list = (ProjectList)value;
                for (int i = 0; i < list.Count; i++)
                {
                    Project pro = list.Project(i);
                    _comboProjects.Items.Add(pro.Name);
                }

                if (_comboProjects.Items.Count > 0)
                {
                    // With a DropDownList combo, setting Text selects the matching item. If names
                    // are duplicated, the first match is selected.
                    _comboProjects.Text = _comboProjects.Items[0].ToString();
                }
            }
        }

        public Zennelia.DB.Project SelectedProject
        {
            // Reads from MainFrame.ProjectList, like the repair click.
            get { return MainFrame.ProjectList.Project(_comboProjects.SelectedIndex); }
            set
            {
                _activeProject = value;
                if (value != null)
                {
                    // Selection is by name. A null value clears the active project but keeps the
                    // current selection.
                    _comboProjects.Text = value.Name;
                }
            }
        }
    }
}
