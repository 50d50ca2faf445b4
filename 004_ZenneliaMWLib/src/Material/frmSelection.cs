/*
 * A modal dialog for choosing a masonry material, with three tabs for norm, approval and
 * user-defined materials, each holding an editing control. The caller sets Material and DBStream
 * and then calls UpdateData(false). That hands the same material to all three controls, opens the
 * tab that matches its MWTyp and loads the active control. Switching tabs rewrites MWTyp and
 * reloads the newly active control. OK stores the data through the active control and hides the
 * form, Cancel sets Abort and hides it, and the controls ask for their DataSet through DBStream.
 */
using System;
using System.Windows.Forms;
using JALDERO.Forms.Interfaces;

namespace Zennelia.MWLib.Material {
    internal sealed partial class frmSelection : Form, IFLModalDialog {
        #region Variables
        /// <summary>
        /// Stays false until the first successful refresh, so tab selections made while loading are
        /// not counted as user changes.
        /// </summary>
        private bool m_Initalized;
        private bool m_Abort;
        private bool m_changed;
        private bool m_TabOnEnter;
        private DBStream m_DBStream;
        private CMWMaterial m_Material;
        private IFLUserControl m_ActiveControl;
        private int m_TabCtrlIndex;
        #endregion
        public frmSelection() {
            InitializeComponent();

            this.m_Initalized = false;
            this.m_Abort = false;
            this.m_changed = false;
            this.m_TabOnEnter = true;
            this.m_DBStream = null;
        }

        #region IFLModalDialog Members
        bool IFLModalDialog.Abort {
            get { return m_Abort; }
        }
        bool IFLModalDialog.Changed {
            get { return m_changed; }
        }
        bool IFLModalDialog.TabOnEnter {
            get { return m_TabOnEnter; }
            set { m_TabOnEnter = value; }
        }
        /// <summary>
        /// true stores the active control's data, false loads the dialog from Material.
        /// </summary>
        bool IFLModalDialog.UpdateData(bool e) {
            if (e) return DataUpdate();
            return DataRefresh();
        }
        void IFLModalDialog.Show() {
            base.Show();
        }
        #endregion
        #region Properties
        public CMWMaterial Material {
            get { return m_Material; }
            set { m_Material = value; }
        }
        internal DBStream DBStream {
            get { return m_DBStream; }
            set { m_DBStream = value; }
        }
        #endregion
        #region private Methods
        private bool DataRefresh() {
            ctlNorm.Material = m_Material;
            ctlApp.Material = m_Material;
            ctlUser.Material = m_Material;

            // When the index changes, SelectTab raises Selected, so TabCtrl_Selected also sets the
            // active control and MWTyp; while m_Initalized is false this does not mark the dialog
            // changed.
            switch (m_Material.MWTyp) {
                case eMWMTyp.Norm: {
                        m_TabCtrlIndex = 0;
                        TabCtrl.SelectTab(0);
                        m_ActiveControl = ctlNorm;
                        break;
                    }
                case eMWMTyp.Approval: {
                        m_TabCtrlIndex = 1;
                        TabCtrl.SelectTab(1);
                        m_ActiveControl = ctlApp;
                        break;
                    }
                case eMWMTyp.Userdefined: {
                        m_TabCtrlIndex = 2;
                        TabCtrl.SelectTab(2);
                        m_ActiveControl = ctlUser;
                        break;
                    }
            }
            if (m_ActiveControl.UpdateData(false)) {
                m_Initalized = true;
                return true;
            }
            else return false;
        }
        private bool DataUpdate() {
            return m_ActiveControl.UpdateData(true);
        }
        #endregion
        #region Control Events
        /// <summary>
        /// Any edit in any of the three controls marks the dialog changed.
        /// </summary>
        private void ctl_Change(object sender, EventArgs e) {
            m_changed = true;
        }
        private void ctl_UpdateStatusbar(object sender, JALDERO.Forms.Messages.UpdateStatusbarEventArgs e) {
            sb.Items["StatusLabel"].Text = e.Message;
        }
        private void ctl_SendCommand(object sender, string Command) {
            switch (Command) {
                case "Apply": {
                        if (((IFLModalDialog)this).UpdateData(true)) Hide();
                        break;
                    }
            }
        }
        /// <summary>
        /// The form stays open if the active control fails to store its data.
        /// </summary>
        private void cmdOK_Click(object sender, EventArgs e) {
            if (DataUpdate()) Hide();
        }
        /// <summary>
        /// Hide rather than close keeps the form alive, so the caller can still read Abort, Changed
        /// and Material.
        /// </summary>
        private void cmdCancel_Click(object sender, EventArgs e) {
            m_Abort = true;
            Hide();
        }
        /// <summary>
        /// Choosing a tab changes the material's type, so the tab open when OK is pressed decides
        /// how the material is stored.
        /// </summary>
        private void TabCtrl_Selected(object sender, TabControlEventArgs e) {
            switch (TabCtrl.SelectedTab.Name) {
                case "tabNorm": {
                        m_ActiveControl = ctlNorm;
                        m_Material.MWTyp = eMWMTyp.Norm;
                        break;
                    }
                case "tabApp": {
                        m_ActiveControl = ctlApp;
                        m_Material.MWTyp = eMWMTyp.Approval;
                        break;
                    }
                case "tabUser": {
                        m_ActiveControl = ctlUser;
                        m_Material.MWTyp = eMWMTyp.Userdefined;
                        break;
                    }
            }
            m_ActiveControl.UpdateData(false);
            m_TabCtrlIndex = TabCtrl.SelectedIndex;
            if (m_Initalized) m_changed = true;
        }
        /// <summary>
        /// KeyPreview lets the form see Enter first; focus moves inside the active control, or past
        /// it when ProcessTabKey returns false.
        /// </summary>
        private void frmSelection_KeyDown(object sender, KeyEventArgs e) {
            switch (e.KeyCode) {
                case Keys.Enter: {
                        if (!m_ActiveControl.ProcessTabKey())
                            SelectNextControl((Control)m_ActiveControl, true, true, true, true);
                        e.Handled = true;
                        break;
                    }
                default: {
                        e.Handled = false;
                        break;
                    }
            }
        }
        /// <summary>
        /// All three controls read the same DataSet, so DBStream must be set before any control
        /// asks for it.
        /// </summary>
        private void ctlNorm_GetDataSet(object sender, ref System.Data.DataSet ds) {
            ds = m_DBStream.DataSet;
        }
        private void ctlApp_GetDataSet(object sender, ref System.Data.DataSet ds) {
            ds = m_DBStream.DataSet;
        }
        private void ctlUser_GetDataSet(object sender, ref System.Data.DataSet ds) {
            ds = m_DBStream.DataSet;
        }
        #endregion

        /// <summary>
        /// Wired to the OK and Cancel buttons, so a status message is cleared when either gets
        /// focus.
        /// </summary>
        private void ControlEnter(object sender, EventArgs e) {
            sb.Items["StatusLabel"].Text = "";
        }

    }
}
