namespace Zennelia.MWLib.Material {
    partial class frmSelection {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code
        private void InitializeComponent() {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmSelection));
            this.sb = new System.Windows.Forms.StatusStrip();
            this.StatusLabel = new System.Windows.Forms.ToolStripStatusLabel();
            this.cmdOK = new System.Windows.Forms.Button();
            this.cmdCancel = new System.Windows.Forms.Button();
            this.TabCtrl = new System.Windows.Forms.TabControl();
            this.tabNorm = new System.Windows.Forms.TabPage();
            this.ctlNorm = new ctlMaterialMasonryNorm();
            this.tabApp = new System.Windows.Forms.TabPage();
            this.ctlApp = new ctlMaterialMasonryApproval();
            this.tabUser = new System.Windows.Forms.TabPage();
            this.ctlUser = new ctlMaterialMasonryEdit();
            this.sb.SuspendLayout();
            this.TabCtrl.SuspendLayout();
            this.tabNorm.SuspendLayout();
            this.tabApp.SuspendLayout();
            this.tabUser.SuspendLayout();
            this.SuspendLayout();
            // 
            // sb
            // 
            this.sb.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.StatusLabel});
            this.sb.Location = new System.Drawing.Point(0, 429);
            this.sb.Name = "sb";
            this.sb.Size = new System.Drawing.Size(452, 22);
            this.sb.TabIndex = 7;
            this.sb.Text = "statusStrip1";
            // 
            // StatusLabel
            // 
            this.StatusLabel.Name = "StatusLabel";
            this.StatusLabel.Size = new System.Drawing.Size(38, 17);
            this.StatusLabel.Text = "Status";
            // 
            // cmdOK
            // 
            this.cmdOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.cmdOK.Location = new System.Drawing.Point(234, 402);
            this.cmdOK.Name = "cmdOK";
            this.cmdOK.Size = new System.Drawing.Size(100, 24);
            this.cmdOK.TabIndex = 4;
            this.cmdOK.Text = "&OK";
            this.cmdOK.UseVisualStyleBackColor = true;
            this.cmdOK.Click += new System.EventHandler(this.cmdOK_Click);
            this.cmdOK.Enter += new System.EventHandler(this.ControlEnter);
            // 
            // cmdCancel
            // 
            this.cmdCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Abort;
            this.cmdCancel.Location = new System.Drawing.Point(337, 402);
            this.cmdCancel.Name = "cmdCancel";
            this.cmdCancel.Size = new System.Drawing.Size(100, 24);
            this.cmdCancel.TabIndex = 5;
            this.cmdCancel.Text = "&Abbrechen";
            this.cmdCancel.UseVisualStyleBackColor = true;
            this.cmdCancel.Click += new System.EventHandler(this.cmdCancel_Click);
            this.cmdCancel.Enter += new System.EventHandler(this.ControlEnter);
            // 
            // TabCtrl
            // 
            this.TabCtrl.Controls.Add(this.tabNorm);
            this.TabCtrl.Controls.Add(this.tabApp);
            this.TabCtrl.Controls.Add(this.tabUser);
            this.TabCtrl.Location = new System.Drawing.Point(12, 12);
            this.TabCtrl.Name = "TabCtrl";
            this.TabCtrl.SelectedIndex = 0;
            this.TabCtrl.Size = new System.Drawing.Size(429, 384);
            this.TabCtrl.TabIndex = 0;
            this.TabCtrl.Selected += new System.Windows.Forms.TabControlEventHandler(this.TabCtrl_Selected);
            // 
            // tabNorm
            // 
            this.tabNorm.Controls.Add(this.ctlNorm);
            this.tabNorm.Location = new System.Drawing.Point(4, 22);
            this.tabNorm.Name = "tabNorm";
            this.tabNorm.Padding = new System.Windows.Forms.Padding(3);
            this.tabNorm.Size = new System.Drawing.Size(421, 358);
            this.tabNorm.TabIndex = 0;
            this.tabNorm.Text = "... nach Norm";
            this.tabNorm.UseVisualStyleBackColor = true;
            // 
            // ctlNorm
            // 
            this.ctlNorm.BackColor = System.Drawing.Color.Transparent;
            this.ctlNorm.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ctlNorm.Location = new System.Drawing.Point(3, 3);
            this.ctlNorm.Material = null;
            this.ctlNorm.Name = "ctlNorm";
            this.ctlNorm.Padding = new System.Windows.Forms.Padding(0, 5, 0, 0);
            this.ctlNorm.Size = new System.Drawing.Size(415, 352);
            this.ctlNorm.TabIndex = 1;
            this.ctlNorm.Change += new JALDERO.Forms.Messages.ChangeEventHandler(this.ctl_Change);
            this.ctlNorm.UpdateStatusbar += new JALDERO.Forms.Messages.UpdateStatusbarEventHandler(this.ctl_UpdateStatusbar);
            this.ctlNorm.GetDataSet += new GetDataSetEventHandler(this.ctlNorm_GetDataSet);
            // 
            // tabApp
            // 
            this.tabApp.Controls.Add(this.ctlApp);
            this.tabApp.Location = new System.Drawing.Point(4, 22);
            this.tabApp.Name = "tabApp";
            this.tabApp.Padding = new System.Windows.Forms.Padding(3);
            this.tabApp.Size = new System.Drawing.Size(421, 358);
            this.tabApp.TabIndex = 1;
            this.tabApp.Text = "... nach Zulassung";
            this.tabApp.UseVisualStyleBackColor = true;
            // 
            // ctlApp
            // 
            this.ctlApp.BackColor = System.Drawing.Color.Transparent;
            this.ctlApp.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ctlApp.Location = new System.Drawing.Point(3, 3);
            this.ctlApp.Material = null;
            this.ctlApp.Name = "ctlApp";
            this.ctlApp.Padding = new System.Windows.Forms.Padding(0, 5, 0, 0);
            this.ctlApp.Size = new System.Drawing.Size(415, 352);
            this.ctlApp.TabIndex = 2;
            this.ctlApp.Change += new JALDERO.Forms.Messages.ChangeEventHandler(this.ctl_Change);
            this.ctlApp.UpdateStatusbar += new JALDERO.Forms.Messages.UpdateStatusbarEventHandler(this.ctl_UpdateStatusbar);
            this.ctlApp.GetDataSet += new GetDataSetEventHandler(this.ctlApp_GetDataSet);
            // 
            // tabUser
            // 
            this.tabUser.BackColor = System.Drawing.Color.Transparent;
            this.tabUser.Controls.Add(this.ctlUser);
            this.tabUser.Location = new System.Drawing.Point(4, 22);
            this.tabUser.Name = "tabUser";
            this.tabUser.Size = new System.Drawing.Size(421, 358);
            this.tabUser.TabIndex = 2;
            this.tabUser.Text = "... benutzerdefiniert";
            this.tabUser.UseVisualStyleBackColor = true;
            // 
            // ctlUser
            // 
            this.ctlUser.BackColor = System.Drawing.Color.Transparent;
            this.ctlUser.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ctlUser.Location = new System.Drawing.Point(0, 0);
            this.ctlUser.Material = null;
            this.ctlUser.Name = "ctlUser";
            this.ctlUser.Padding = new System.Windows.Forms.Padding(5);
            this.ctlUser.Size = new System.Drawing.Size(421, 358);
            this.ctlUser.TabIndex = 0;
            this.ctlUser.Change += new JALDERO.Forms.Messages.ChangeEventHandler(this.ctl_Change);
            this.ctlUser.UpdateStatusbar += new JALDERO.Forms.Messages.UpdateStatusbarEventHandler(this.ctl_UpdateStatusbar);
            this.ctlUser.GetDataSet += new GetDataSetEventHandler(this.ctlUser_GetDataSet);
            // 
            // frmSelection
            // 
            this.CancelButton = this.cmdCancel;
            this.CausesValidation = false;
            this.ClientSize = new System.Drawing.Size(452, 451);
            this.Controls.Add(this.TabCtrl);
            this.Controls.Add(this.cmdCancel);
            this.Controls.Add(this.cmdOK);
            this.Controls.Add(this.sb);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmSelection";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Mauerwerk ...";
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.frmSelection_KeyDown);
            this.sb.ResumeLayout(false);
            this.sb.PerformLayout();
            this.TabCtrl.ResumeLayout(false);
            this.tabNorm.ResumeLayout(false);
            this.tabApp.ResumeLayout(false);
            this.tabUser.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        #endregion

        private System.Windows.Forms.StatusStrip sb;
        private System.Windows.Forms.Button cmdOK;
        private System.Windows.Forms.Button cmdCancel;
        private System.Windows.Forms.TabControl TabCtrl;
        private System.Windows.Forms.TabPage tabNorm;
        private System.Windows.Forms.TabPage tabApp;
        private ctlMaterialMasonryNorm ctlNorm;
        private ctlMaterialMasonryApproval ctlApp;
        private System.Windows.Forms.TabPage tabUser;
        private ctlMaterialMasonryEdit ctlUser;
        private System.Windows.Forms.ToolStripStatusLabel StatusLabel;
    }
}
