/*
 * Modal dialog that edits one CMWMaterial through a single hosted user control on one tab. The
 * host sets Material, then calls UpdateData(false) to push the material into the control and load
 * it, and UpdateData(true) to write the control's entries back. OK hides the dialog only when that
 * write-back succeeds, while Cancel sets the Abort flag and hides it. Change events from the
 * control set the Changed flag, and status messages from it appear in the status bar.
 */
namespace Zennelia.MWLib.Material
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;
    using Zennelia.MWLib;
    using Zennelia.MWLib.Material;
    using Zennelia.MWLib.Calculation;
    using Zennelia.MWLib.Properties;
    using JALDERO.Forms.Interfaces;
    using JALDERO.Forms.Messages;

    internal sealed class frmSelectionENAT : Form, IFLModalDialog
    {
        /// <summary>
        /// Set only after the first successful load, so tab selections made during setup do not
        /// mark the dialog as changed.
        /// </summary>
        private bool m_Initalized;
        private bool m_Abort;
        private bool m_changed;
        private bool m_TabOnEnter;
        private DBStream m_DBStream;
        private CMWMaterial m_Material;
        /// <summary>
        /// The control that UpdateData, Localize and the Return key handling act on. DataRefresh
        /// assigns it, so those calls need a refresh first.
        /// </summary>
        private IFLUserControl m_ActiveControl;
        private IContainer components;
        private TabControl TabCtrl;
        private TabPage tPNorm;
        private ctlMaterialMasonryNormENAT ctlNorm;
        private Button cmdCancel;
        private Button cmdOK;
        private StatusStrip sb;
        private ToolStripStatusLabel MessageText;
        private int m_TabCtrlIndex;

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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmSelectionENAT));
            this.TabCtrl = new System.Windows.Forms.TabControl();
            this.tPNorm = new System.Windows.Forms.TabPage();
            this.ctlNorm = new Zennelia.MWLib.Material.ctlMaterialMasonryNormENAT();
            this.cmdCancel = new System.Windows.Forms.Button();
            this.cmdOK = new System.Windows.Forms.Button();
            this.sb = new System.Windows.Forms.StatusStrip();
            this.MessageText = new System.Windows.Forms.ToolStripStatusLabel();
            this.TabCtrl.SuspendLayout();
            this.tPNorm.SuspendLayout();
            this.sb.SuspendLayout();
            this.SuspendLayout();
            // 
            // TabCtrl
            // 
            this.TabCtrl.Controls.Add(this.tPNorm);
            this.TabCtrl.Location = new System.Drawing.Point(12, 12);
            this.TabCtrl.Name = "TabCtrl";
            this.TabCtrl.SelectedIndex = 0;
            this.TabCtrl.Size = new System.Drawing.Size(427, 416);
            this.TabCtrl.TabIndex = 0;
            // 
            // tPNorm
            // 
            this.tPNorm.Controls.Add(this.ctlNorm);
            this.tPNorm.Location = new System.Drawing.Point(4, 22);
            this.tPNorm.Name = "tPNorm";
            this.tPNorm.Padding = new System.Windows.Forms.Padding(3);
            this.tPNorm.Size = new System.Drawing.Size(419, 390);
            this.tPNorm.TabIndex = 0;
            this.tPNorm.Text = "... nach Norm";
            this.tPNorm.UseVisualStyleBackColor = true;
            // 
            // ctlNorm
            // 
            this.ctlNorm.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ctlNorm.Location = new System.Drawing.Point(3, 3);
            this.ctlNorm.Material = null;
            this.ctlNorm.Name = "ctlNorm";
            this.ctlNorm.Size = new System.Drawing.Size(413, 384);
            this.ctlNorm.TabIndex = 0;
            this.ctlNorm.Change += new JALDERO.Forms.Messages.ChangeEventHandler(this.ctl_Change);
            this.ctlNorm.UpdateStatusbar += new JALDERO.Forms.Messages.UpdateStatusbarEventHandler(this.ctl_UpdateStatusbar);
            // 
            // cmdCancel
            // 
            this.cmdCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Abort;
            this.cmdCancel.Location = new System.Drawing.Point(338, 432);
            this.cmdCancel.Name = "cmdCancel";
            this.cmdCancel.Size = new System.Drawing.Size(100, 24);
            this.cmdCancel.TabIndex = 9;
            this.cmdCancel.Text = "&Abbrechen";
            this.cmdCancel.UseVisualStyleBackColor = true;
            this.cmdCancel.Click += new System.EventHandler(this.cmdCancel_Click);
            // 
            // cmdOK
            // 
            this.cmdOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.cmdOK.Location = new System.Drawing.Point(232, 432);
            this.cmdOK.Name = "cmdOK";
            this.cmdOK.Size = new System.Drawing.Size(100, 24);
            this.cmdOK.TabIndex = 8;
            this.cmdOK.Text = "&OK";
            this.cmdOK.UseVisualStyleBackColor = true;
            this.cmdOK.Click += new System.EventHandler(this.cmdOK_Click);
            this.cmdOK.Enter += new System.EventHandler(this.ControlEnter);
            // 
            // sb
            // 
            this.sb.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.MessageText});
            this.sb.Location = new System.Drawing.Point(0, 459);
            this.sb.Name = "sb";
            this.sb.Size = new System.Drawing.Size(450, 22);
            this.sb.TabIndex = 10;
            this.sb.Text = "statusStrip1";
            // 
            // MessageText
            // 
            this.MessageText.Name = "MessageText";
            this.MessageText.Size = new System.Drawing.Size(0, 17);
            this.MessageText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // frmSelectionENAT
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.cmdCancel;
            this.ClientSize = new System.Drawing.Size(450, 481);
            this.Controls.Add(this.cmdCancel);
            this.Controls.Add(this.cmdOK);
            this.Controls.Add(this.sb);
            this.Controls.Add(this.TabCtrl);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.KeyPreview = true;
            this.Name = "frmSelectionENAT";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.frmSelection_KeyDown);
            this.TabCtrl.ResumeLayout(false);
            this.tPNorm.ResumeLayout(false);
            this.sb.ResumeLayout(false);
            this.sb.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        public frmSelectionENAT()
        {
            this.InitializeComponent();
            this.m_Initalized = false;
            this.m_Abort = false;
            this.m_changed = false;
            this.m_TabOnEnter = true;
            this.m_DBStream = null;
        }

        bool IFLModalDialog.UpdateData(bool e)
        {
            if (e)
            {
                return this.DataUpdate();
            }
            return this.DataRefresh();
        }

        /// <summary>
        /// The active control must be assigned before Localize, because Localize calls its
        /// Localize. The material is handed over before UpdateData(false), so the control loads the
        /// current one.
        /// </summary>
        private bool DataRefresh()
        {
            this.ctlNorm.Material = this.m_Material;
           
			this.m_TabCtrlIndex = 0;
            this.TabCtrl.SelectTab(0);    m_ActiveControl = this.ctlNorm;
            this.Localize();
            if (this.m_ActiveControl.UpdateData(false))
            {
                this.m_Initalized = true;
                return true;
            }
            return false;
        }

        private bool DataUpdate()
        {
            return this.m_ActiveControl.UpdateData(true);
        }

        private void Localize()
        {
            this.Text = Zennelia.MWLib.Properties.Resources.FRM_SEL_ENAT_TITLE;
            this.cmdCancel.Text = Zennelia.MWLib.Properties.Resources.FRM_SEL_ENAT_CMD_CANCEL;
            this.cmdOK.Text = Zennelia.MWLib.Properties.Resources.FRM_SEL_ENAT_CMD_OK;
            this.m_ActiveControl.Localize();
        }

        void IFLModalDialog.Show()
        {
            base.Show();
        }

        private void ctl_Change(object sender, EventArgs e)
        {
            this.m_changed = true;
        }

        private void ctl_UpdateStatusbar(object sender, UpdateStatusbarEventArgs e)
        {
            this.MessageText.Text = e.Message;
        }

        private void ctl_SendCommand(object sender, string Command)
        {
            string str;
            if (((str = Command) != null) && (str == "Apply"))
            {
                if (((IFLModalDialog) this).UpdateData(true))
                {
                    base.Hide();
                }
            }
        }

        /// <summary>
        /// On failure the dialog stays open so the entries can be corrected.
        /// </summary>
        private void cmdOK_Click(object sender, EventArgs e)
        {
            if (this.DataUpdate())
            {
                base.Hide();
            }
        }

        /// <summary>
        /// The host reads Abort after the dialog hides to tell cancel from OK.
        /// </summary>
        private void cmdCancel_Click(object sender, EventArgs e)
        {
            this.m_Abort = true;
            base.Hide();
        }

        private void TabCtrl_Selected(object sender, TabControlEventArgs e)
        {
            string str;
            if (((str = this.TabCtrl.SelectedTab.Name) != null) && (str == "tabNorm"))
            {
                this.m_Material.MWTyp = eMWMTyp.Norm;
            }
            this.m_ActiveControl.UpdateData(false);
            this.m_TabCtrlIndex = this.TabCtrl.SelectedIndex;
            if (this.m_Initalized)
            {
                this.m_changed = true;
            }
        }

        /// <summary>
        /// KeyPreview is on, so this handler sees keys before the focused control. Return moves
        /// focus like Tab: the active control first tries to advance within itself, and if it does
        /// not, focus moves to the next control on the form. Other keys pass through unhandled.
        /// </summary>
        private void frmSelection_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Return:
                    if (!this.m_ActiveControl.ProcessTabKey())
                    {
                        this.SelectNextControl((Control)this.m_ActiveControl, true, true, true, true);
                    }
                    e.Handled = true;
                    return;
            }
            e.Handled = false;
        }

        /// <summary>
        /// Entering the OK button clears any message the control left in the status bar.
        /// </summary>
        private void ControlEnter(object sender, EventArgs e)
        {
            this.sb.Items["MessageText"].Text = "";
        }

        bool IFLModalDialog.Abort
        {
            get { return this.m_Abort; }
        }

        bool IFLModalDialog.Changed
        {
            get { return this.m_changed; }
        }

        public CMWMaterial Material
        {
            set { m_Material = value; }
            get { return m_Material; }
        }

        bool IFLModalDialog.TabOnEnter
        {
            set { m_TabOnEnter = value; }
            get { return m_TabOnEnter; }
        }

        internal DBStream DBStream
        {
            set { m_DBStream = value; }
            get { return m_DBStream; }
        }
    }
}
