/*
 * Edits the masonry parameters of one CMWMaterial inside a host that drives it through the
 * IFLUserControl members. On QueryShow the control relabels its fields for the material's norm,
 * asks the host for a DataSet through GetDataSet, binds five drop-down lists to lookup tables and
 * copies the material's values into ten numeric fields; on QueryHide it writes the selections and
 * values back. Between these, the combo-box and Validated handlers write each edit straight into
 * the same material object and raise Change. The flag m_initialized stops the combo-box handlers
 * from writing, and blocks Change, while loading is in progress. The DIN_1053_1 norm maps the ten
 * fields to one set of properties; every other norm maps eight of them to another set and hides
 * two.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using JALDERO.Forms.TextBox;
using JALDERO.Forms.Interfaces;
using JALDERO.Forms.Messages;

namespace Zennelia.MWLib.Material
{
    /// <summary>
    /// Bearbeitung von Mauerwerkskennwerten.
    /// </summary>
    internal sealed class ctlMaterialMasonryEdit : System.Windows.Forms.UserControl, IFLUserControl
    {
        #region Private Felder

        /// <summary>
        /// False while DataRefresh loads. The combo-box handlers check it directly and SetModified
        /// checks it, so index changes caused by binding and preselecting the lists neither write
        /// into the material nor raise Change.
        /// </summary>
        private bool m_initialized = false;

        /// <summary>
        /// Set only in OnChange, after the Change handlers return without throwing, so it stays
        /// false when no handler is attached. Nothing in this control resets it.
        /// </summary>
        private bool m_Changed = false;
        /// <summary>
        /// Edited in place: the Validated and selection handlers write into this object as soon as
        /// a field is left or a list entry changes, so the host sees edits before QueryHide. It
        /// must be set before QueryShow, because Localize and DataRefresh dereference it.
        /// </summary>
        private CMWMaterial m_Material = null;

        /// <summary>
        /// Lookup tables for the drop-down lists, supplied by the host through the ref parameter of
        /// GetDataSet. The Fill methods read the tables named Steinarten, Steintypen,
        /// Steinfestigkeitsklassen, Rohdichteklassen and Mörtelgruppen.
        /// </summary>
        private DataSet m_ds = null;

        private System.ComponentModel.IContainer components = null;

        #region Deklaration der benutzten WinForms-Steuerelemente

        private System.Windows.Forms.GroupBox grbInputValues;
        private System.Windows.Forms.Label lbName;
        private System.Windows.Forms.ComboBox cbSTyp;
        private System.Windows.Forms.ComboBox cbStFk;
        private System.Windows.Forms.ComboBox cbTyp;
        private System.Windows.Forms.ComboBox cbRk;
        private System.Windows.Forms.ComboBox cbMG;
        private System.Windows.Forms.Label lbSTyp;
        private System.Windows.Forms.Label lbTyp;
        private System.Windows.Forms.Label lbStFk;
        private System.Windows.Forms.Label lbRk;
        private System.Windows.Forms.Label lbMG;
        private FLTextBox edName;
        private System.Windows.Forms.CheckBox checkPlan;
        private System.Windows.Forms.GroupBox grbFactors;
        /// <summary>
        /// v9 and v10 sit in the factors group. Like v1 to v8, their caption, remark and target
        /// property depend on the material's norm and are set in Localize, DataRefresh and
        /// DataUpdate.
        /// </summary>
        private FLTextBoxDouble v9;
        private FLTextBoxDouble v10;
        #endregion

        private System.Windows.Forms.GroupBox grbValues;
        /// <summary>
        /// v1 to v8 are generic value fields. The norm switches in DataRefresh, DataUpdate and the
        /// vN_Validated handlers decide which material property each one shows, and Localize hides
        /// v4 and v6 outside DIN_1053_1.
        /// </summary>
        private FLTextBoxDouble v7;
        private FLTextBoxDouble v8;
        private FLTextBoxDouble v2;
        private FLTextBoxDouble v1;
        private FLTextBoxDouble v6;
        private FLTextBoxDouble v3;
        private FLTextBoxDouble v4;
        private FLTextBoxDouble v5;
        private System.Windows.Forms.Button btnCalculate;
        #endregion


        #region Steuerelemente-Ereignisse

        /// <summary>
        /// Eingabefeld wurde verändert.
        /// </summary>
        public event ChangeEventHandler Change;

        /// <summary>
        /// Darstellung der Symbolleiste wird aktualisiert.
        /// </summary>
        public event UpdateToolbarEventHandler UpdateToolbar;

        /// <summary>
        /// Texte der Statauleiste werden aktualisiert.
        /// </summary>
        public event UpdateStatusbarEventHandler UpdateStatusbar;

        /// <summary>
        /// Auslösung des Ereignisses zum Holen des DataSets.
        /// </summary>
        public event GetDataSetEventHandler GetDataSet;

        #endregion

        #region Konstruktoren

        /// <summary>
        /// Default-Konstruktor.
        /// </summary>
        public ctlMaterialMasonryEdit()
        {
            // Only builds the controls; nothing is loaded until the host sets Material and calls
            // QueryShow.
            InitializeComponent();
        }

        #endregion

        #region Eigenschaften

        /// <summary>
        /// Every Can* property reports false, so the host has no reason to offer add, edit, undo or
        /// clipboard actions; the matching methods below are empty.
        /// </summary>
        public bool CanAddNew
        {
            get { return false; }
        }

        public bool CanEdit
        {
            get { return false; }
        }

        public bool CanUndo
        {
            get { return false; }
        }

        public bool CanCopy
        {
            get { return false; }
        }

        public bool CanCut
        {
            get { return false; }
        }

        public bool CanPaste
        {
            get { return false; }
        }

        /// <summary>
        /// Follows CanCut, so it is false as well.
        /// </summary>
        public bool CanDelete
        {
            get { return CanCut; }
        }

        /// <summary>
        /// Becomes true once a Change event has reached its handlers without an exception; see
        /// OnChange.
        /// </summary>
        public bool Changed
        {
            get { return m_Changed; }
        }

        public CMWMaterial Material
        {
            get
            {
                return m_Material;
            }
            set
            {
                m_Material = value;
            }
        }

        #endregion

        #region Methoden

        #region Schnittstellenimplementierung

        public void AddNew()
        {
        }

        public void Edit()
        {
        }

        public void Undo()
        {
        }

        public void Copy()
        {
        }

        public void Cut()
        {
        }

        public void Paste()
        {
        }

        public void Delete()
        {
        }

        /// <summary>
        /// Sets label texts from resources and configures v1 to v10 for the material's norm, so
        /// Material must be set first. UpdateData calls it on every load, so captions follow the
        /// current norm.
        /// </summary>
        public void Localize()
        {
            lbSTyp.Text = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_TXT_LB_STYP;
            lbTyp.Text = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_TXT_LB_TYP;
            lbStFk.Text = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_TXT_LB_STFK;
            lbRk.Text = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_TXT_LB_RK;
            lbMG.Text = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_TXT_LB_MG;
            lbName.Text = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_TXT_NAME;
            edName.Remark = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_TXT_NAME;
            edName.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_TXT_NAME_MSG;
            checkPlan.Text = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_TXT_PLAN;

            // DIN_1053_1 shows all ten fields. The remark letters are drawn in the Symbol font
            // chosen in InitializeComponent, so b, s and t appear as β, σ and τ ahead of the
            // caption.
            switch (this.Material.Norm)
            {
                case eMWNorm.DIN_1053_1:
                    this.v1.Visible = true;
                    this.v1.Remark = "b";
                    this.v1.Caption = "Nst";
                    this.v1.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_VAL_NST_MSG;

                    this.v2.Visible = true;
                    this.v2.Remark = "b";
                    this.v2.Caption = "Rz";
                    this.v2.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_VAL_BRZ_MSG;

                    this.v3.Visible = true;
                    this.v3.Remark = "s";
                    this.v3.Caption = "0";
                    this.v3.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_VAL_S0_MSG;

                    this.v4.Visible = true;
                    this.v4.Remark = "b";
                    this.v4.Caption = "R";
                    this.v4.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_VAL_BR_MSG;

                    this.v5.Visible = true;
                    this.v5.Remark = "s";
                    this.v5.Caption = "0HS";
                    this.v5.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_VAL_S0HS_MSG;

                    this.v6.Visible = true;
                    this.v6.Remark = "b";
                    this.v6.Caption = "RHS";
                    this.v6.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_VAL_B0HS_MSG;

                    this.v7.Visible = true;
                    this.v7.Remark = "s";
                    this.v7.Caption = "z,max";
                    this.v7.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_VAL_SZMAX_MSG;

                    this.v8.Visible = true;
                    this.v8.Remark = "t";
                    this.v8.Caption = "s,max";
                    this.v8.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_VAL_TSMAX_MSG;

                    this.v9.Visible = true;
                    this.v9.Remark = "s";
                    this.v9.Caption = "z,max";
                    this.v9.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_VAL_FSZMAX_MSG;

                    this.v10.Visible = true;
                    this.v10.Remark = "t";
                    this.v10.Caption = "max";
                    this.v10.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_VAL_FTMAX_MSG;
                    break;

                // Any other norm uses plain captions with empty remarks. v4 and v6 are hidden and
                // emptied because this branch has no property for them, and DataRefresh fills them
                // with 0.
                default:
                    this.v1.Visible = true;
                    this.v1.Remark = "";
                    this.v1.Caption = "fbk";
                    this.v1.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_EN_VAL_FBK_MSG;

                    this.v2.Visible = true;
                    this.v2.Remark = "";
                    this.v2.Caption = "fbz";
                    this.v2.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_EN_VAL_FBZ_MSG;

                    this.v3.Visible = true;
                    this.v3.Remark = "";
                    this.v3.Caption = "fk";
                    this.v3.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_EN_VAL_FK_MSG;

                    this.v4.Visible = false;
                    this.v4.Remark = "";
                    this.v4.Caption = "";
                    this.v4.Message = "";

                    this.v5.Visible = true;
                    this.v5.Remark = "";
                    this.v5.Caption = "fvk0";
                    this.v5.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_EN_VAL_FVK0_MSG;

                    this.v6.Visible = false;
                    this.v6.Remark = "";
                    this.v6.Caption = "";
                    this.v6.Message = "";

                    this.v7.Visible = true;
                    this.v7.Remark = "";
                    this.v7.Caption = "maxfkx2";
                    this.v7.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_EN_VAL_MAXFXK2_MSG;

                    this.v8.Visible = true;
                    this.v8.Remark = "";
                    this.v8.Caption = "maxfvk";
                    this.v8.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_EN_VAL_MAXFVK_MSG;

                    this.v9.Visible = true;
                    this.v9.Remark = "";
                    this.v9.Caption = "maxfkx2";
                    this.v9.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_EN_VAL_FACMAXFXK2_MSG;

                    this.v10.Visible = true;
                    this.v10.Remark = "";
                    this.v10.Caption = "maxfvk";
                    this.v10.Message = Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_EN_VAL_FACMAXFVK_MSG;
                    break;
            }
        }

        public void SetLayout()
        {

        }

        /// <summary>
        /// Laden der im Formular dargestellten Daten verwerfen.
        /// </summary>
        public void Cancel()
        {
        }

        /// <summary>
        /// Prüfen, ob Formular angezeigt werden kann.
        /// </summary>
        /// <returns>true wenn ok, sonst false.</returns>
        public bool QueryShow()
        {
            // Parameter aus dem Objekt laden
            return UpdateData(false);
        }

        /// <summary>
        /// Prüfen, ob Formular ausgeblendet werden kann.
        /// </summary>
        /// <returns>true wenn ok, sonst false.</returns>
        public bool QueryHide()
        {
            // Parameter im Objekt speichern
            return UpdateData(true);
        }

        /// <summary>
        /// Datenelement mit AssocitaedContor-Objekt verbinden bzw. in diesem speichern.
        /// </summary>
        /// <param name="Flag">true=Datenelement speichern, false=Datenelement lesen.</param>
        /// <returns>true wenn ok, sonst false.</returns>
        public bool UpdateData(bool Flag)
        {
            // true stores the form into the material through DataUpdate; false reloads the form
            // from it. Localize runs before DataRefresh so that captions and visibility match the
            // norm whose values are about to be shown.
            if (Flag == true)
                return DataUpdate();
            else
            {
                // Sprachabhängige Beschriftungen vor dem Laden nachziehen.
                Localize();

                return DataRefresh();
            }
        }

        /// <summary>
        /// Tastatursteuerung über die Tabulator-Taste sicherstellen.
        /// </summary>
        /// <returns></returns>
        public bool ProcessTabKey()
        {
            // Moves forward among tab-stop controls, including those nested inside the group
            // boxes, without wrapping. At the last control it returns false, so the host can move
            // focus elsewhere.
            return this.SelectNextControl(this.ActiveControl, true, true, true, false);
        }
        #endregion
        #region sonstige Methoden

        /// <summary>
        /// Dialog initialisieren.
        /// </summary>
        /// <returns>true wenn ok, sonst false.</returns>
        private bool DataRefresh()
        {
            // Cleared first so that the SelectedIndexChanged events fired while binding and
            // preselecting the lists only update the status bar and do not write into the
            // material.
            m_initialized = false;
            // Must come before the Fill calls, which read their tables from m_ds.
            OnGetDataSet();

            FillSTyp();
            SelectSTyp();

            // Steintypen is filtered by stone type, so the type list is built only after the stone
            // type has been selected. The filter reads m_Material.STyp, not the argument.
            FillTyp(m_Material.STyp);
            SelectTyp();

            FillStFk();
            SelectStFk();

            FillRk();
            SelectRk();

            FillMG();
            SelectMG();

            this.checkPlan.Checked = m_Material.Plan;
            this.edName.Text = m_Material.Name;

            // Copies the material into the fields for its norm; outside DIN_1053_1 the hidden v4
            // and v6 get 0.
            switch (this.Material.Norm)
            {
                case eMWNorm.DIN_1053_1:
                    this.v1.Value = m_Material.BetaNst;
                    this.v2.Value = m_Material.BetaRZ;
                    this.v3.Value = m_Material.Sigma0;
                    this.v4.Value = m_Material.BetaR;
                    this.v5.Value = m_Material.Sigma0HS;
                    this.v6.Value = m_Material.BetaRHS;
                    this.v7.Value = m_Material.MaxSigmaZ;
                    this.v8.Value = m_Material.MaxTauS;
                    this.v9.Value = m_Material.FacZulSigmaZ;
                    this.v10.Value = m_Material.FacZulTau;
                    break;

                default:
                    this.v1.Value = m_Material.fbk;
                    this.v2.Value = m_Material.fbz;
                    this.v3.Value = m_Material.fk;
                    this.v4.Value = 0.0;
                    this.v5.Value = m_Material.fvk0;
                    this.v6.Value = 0.0;
                    this.v7.Value = m_Material.maxfxk2;
                    this.v8.Value = m_Material.maxfvk;
                    this.v9.Value = m_Material.Facfxk2;
                    this.v10.Value = m_Material.Facfvk;
                    break;
            }
            // Has no effect here because m_initialized is still false, so loading itself never
            // raises Change.
            SetModified();

            // From here on, user edits go into the material and raise Change.
            m_initialized = true;
            return true;
        }

        /// <summary>
        /// Eingabewerte im Materialobjekt speichern.
        /// </summary>
        /// <returns>true wenn ok, sonst false.</returns>
        private bool DataUpdate()
        {
            // Each cast takes the DataRowView of the current selection and reads the column that
            // holds the enum value. STyp uses column ID, while the others use a column named like
            // the property. If any list has no selection or a value does not cast, the method
            // returns false: assignments made earlier in this block stay applied, and the name and
            // the numbers are left untouched.
            try
            {
                m_Material.STyp = (eMWSTyp)((DataRowView)this.cbSTyp.SelectedItem)["ID"];
                m_Material.Typ = (eMWTyp)((DataRowView)this.cbTyp.SelectedItem)["Typ"];
                m_Material.StFk = (eMWStFk)((DataRowView)this.cbStFk.SelectedItem)["StFk"];
                m_Material.Rk = (eMWRk)((DataRowView)this.cbRk.SelectedItem)["Rk"];
                m_Material.MG = (eMWMG)((DataRowView)this.cbMG.SelectedItem)["MG"];
                m_Material.Plan = this.checkPlan.Checked;
            }
            catch
            {
                return false;
            }

            // Name and Plan are copied unconditionally; Plan was already set inside the try block.
            m_Material.Name = this.edName.Text;
            m_Material.Plan = this.checkPlan.Checked;

            // DIN_1053_1 writes all ten fields. Other norms write eight and skip v4 and v6, which
            // Localize hides for them.
            switch (this.Material.Norm)
            {
                case eMWNorm.DIN_1053_1:
                    m_Material.BetaNst = this.v1.Value;
                    m_Material.BetaRZ = this.v2.Value;
                    m_Material.Sigma0 = this.v3.Value;
                    m_Material.BetaR = this.v4.Value;
                    m_Material.Sigma0HS = this.v5.Value;
                    m_Material.BetaRHS = this.v6.Value;
                    m_Material.MaxSigmaZ = this.v7.Value;
                    m_Material.MaxTauS = this.v8.Value;
                    m_Material.FacZulSigmaZ = this.v9.Value;
                    m_Material.FacZulTau = this.v10.Value;
                    break;

                default:
                    m_Material.fbk = this.v1.Value;
                    m_Material.fbz = this.v2.Value;
                    m_Material.fk = this.v3.Value;
                    m_Material.fvk0 = this.v5.Value;
                    m_Material.maxfxk2 = this.v7.Value;
                    m_Material.maxfvk = this.v8.Value;
                    m_Material.Facfxk2 = this.v9.Value;
                    m_Material.Facfvk = this.v10.Value;
                    break;
            }
            
            // No further checks are made on the numeric values here.
            return true;
        }

        /// <summary>
        /// Binds the whole Steinarten table and displays its Name column. Any selection change this
        /// causes reaches cbSTyp_SelectedIndexChanged, which only updates the status bar while
        /// m_initialized is false.
        /// </summary>
        private void FillSTyp()
        {
            cbSTyp.DataSource = m_ds.Tables["Steinarten"];
            cbSTyp.DisplayMember = "Name";
        }

        /// <summary>
        /// Searches the rows in order for the one whose ID matches the material's stone type. If
        /// none matches, the first row is chosen; an empty list keeps no selection. Example: with
        /// ID values 1, 2, 3 and a material STyp of 2, the second row is selected.
        /// </summary>
        private void SelectSTyp()
        {
            for (int i = 0; i < cbSTyp.Items.Count; i++)
            {
                DataRowView drv = (DataRowView)cbSTyp.Items[i];

                if (m_Material.STyp == (eMWSTyp)drv["ID"])
                {
                    cbSTyp.SelectedItem = cbSTyp.Items[i];
                    return;
                }
            }
            if (0 < cbSTyp.Items.Count) cbSTyp.SelectedItem = cbSTyp.Items[0];
        }

        /// <summary>
        /// Wraps Steintypen in a new DataView that keeps only the rows whose ArtID equals the
        /// integer value of m_Material.STyp; for the value 2 the filter text is ArtID=2. The STyp
        /// argument is not read, so callers set m_Material.STyp first, as
        /// cbSTyp_SelectedIndexChanged does. Any exception here is swallowed, so the list may keep
        /// its earlier contents.
        /// </summary>
        private void FillTyp(eMWSTyp STyp)
        {
            DataView dv;

            try
            {
                dv = new DataView(m_ds.Tables["Steintypen"]);
                dv.RowFilter = "ArtID=" + ((int)m_Material.STyp);
                cbTyp.DataSource = dv;
                cbTyp.DisplayMember = "Name";
            }
            catch { }
        }

        /// <summary>
        /// Same search as SelectSTyp, run over the filtered rows and matching column Typ. If the
        /// old type is absent under the new stone type, the first remaining row is taken.
        /// </summary>
        private void SelectTyp()
        {
            for (int i = 0; i < cbTyp.Items.Count; i++)
            {
                DataRowView drv = (DataRowView)cbTyp.Items[i];

                if (m_Material.Typ == (eMWTyp)drv["Typ"])
                {
                    cbTyp.SelectedItem = cbTyp.Items[i];
                    return;
                }
            }
            if (0 < cbTyp.Items.Count) cbTyp.SelectedItem = cbTyp.Items[0];
        }

        /// <summary>
        /// Displays and stores the same column, StFk, whereas the other lists display Name.
        /// </summary>
        private void FillStFk()
        {
            cbStFk.DataSource = m_ds.Tables["Steinfestigkeitsklassen"];
            cbStFk.DisplayMember = "StFk";
        }

        /// <summary>
        /// Selects by column StFk, with the same first-row fallback as the other lists.
        /// </summary>
        private void SelectStFk()
        {
            for (int i = 0; i < cbStFk.Items.Count; i++)
            {
                DataRowView drv = (DataRowView)cbStFk.Items[i];

                if (m_Material.StFk == (eMWStFk)drv["StFk"])
                {
                    cbStFk.SelectedItem = cbStFk.Items[i];
                    return;
                }
            }
            if (0 < cbStFk.Items.Count) cbStFk.SelectedItem = cbStFk.Items[0];
        }

        /// <summary>
        /// Binds Rohdichteklassen and displays its Name column.
        /// </summary>
        private void FillRk()
        {
            cbRk.DataSource = m_ds.Tables["Rohdichteklassen"];
            cbRk.DisplayMember = "Name";
        }

        /// <summary>
        /// Selects by column Rk, falling back to the first row.
        /// </summary>
        private void SelectRk()
        {
            for (int i = 0; i < cbRk.Items.Count; i++)
            {
                DataRowView drv = (DataRowView)cbRk.Items[i];

                if (m_Material.Rk == (eMWRk)drv["Rk"])
                {
                    cbRk.SelectedItem = cbRk.Items[i];
                    return;
                }
            }
            if (0 < cbRk.Items.Count) cbRk.SelectedItem = cbRk.Items[0];
        }

        /// <summary>
        /// Binds Mörtelgruppen and displays its Name column.
        /// </summary>
        private void FillMG()
        {
            cbMG.DataSource = m_ds.Tables["Mörtelgruppen"];
            cbMG.DisplayMember = "Name";
        }

        /// <summary>
        /// Selects by column MG, falling back to the first row.
        /// </summary>
        private void SelectMG()
        {
            for (int i = 0; i < cbMG.Items.Count; i++)
            {
                DataRowView drv = (DataRowView)cbMG.Items[i];

                if (m_Material.MG == (eMWMG)drv["MG"])
                {
                    cbMG.SelectedItem = cbMG.Items[i];
                    return;
                }
            }
            if (0 < cbMG.Items.Count) cbMG.SelectedItem = cbMG.Items[0];
        }

        /// <summary>
        /// Central gate for Change: callers may invoke it at any time, and it only reaches OnChange
        /// after DataRefresh has finished.
        /// </summary>
        private void SetModified()
        {
            if (m_initialized == true) OnChange();
        }
        #endregion
        #endregion

        #region interne Ereignisbehandlung

        /// <summary>
        /// Invokes Change directly. With no subscriber the null delegate throws, the catch swallows
        /// the exception and m_Changed stays false; an exception thrown by a subscriber is
        /// swallowed the same way.
        /// </summary>
        private void OnChange()
        {
            try
            {
                Change(this, new EventArgs());
                m_Changed = true;
            }
            catch { }
        }

        /// <summary>
        /// Errors, including a missing subscriber, are swallowed, so the host does not have to
        /// handle status messages.
        /// </summary>
        private void OnUpdateStatusbar(string Text)
        {
            try { UpdateStatusbar(this, new UpdateStatusbarEventArgs(Text)); }
            catch { }
        }

        /// <summary>
        /// The handler receives m_ds by reference and may replace it. If nothing is attached or the
        /// handler throws, m_ds keeps its previous value, which is null on the first load.
        /// </summary>
        private void OnGetDataSet()
        {
            try { GetDataSet(this, ref m_ds); }
            catch { }
        }

        /// <summary>
        /// Always shows the chosen stone type in the status bar. After loading, it also stores the
        /// type, rebuilds the type list for it and reselects a type, which can in turn fire
        /// cbTyp_SelectedIndexChanged and update Typ and TypName.
        /// </summary>
        private void cbSTyp_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            DataRowView drv = (DataRowView)cbSTyp.SelectedItem;
            eMWSTyp STyp = (eMWSTyp)drv["ID"];
           
            OnUpdateStatusbar("Steinart " + (string)drv["Name"]);

            if (m_initialized == true)
            {
                // Set before FillTyp because the filter there reads m_Material.STyp.
                m_Material.STyp = STyp;

                FillTyp(STyp);
                SelectTyp();

                SetModified();
            }
        }

        /// <summary>
        /// Besides the type enum, it copies the row's Name into TypName. DataUpdate does not write
        /// TypName, so only this handler keeps it in step.
        /// </summary>
        private void cbTyp_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            DataRowView drv = (DataRowView)cbTyp.SelectedItem;
            eMWTyp Typ = (eMWTyp)drv["Typ"];

            OnUpdateStatusbar("Steintyp " + (string)drv["Name"]);

            if (m_initialized == true)
            {
                m_Material.Typ = Typ;
                m_Material.TypName = (string)drv["Name"];

                SetModified();
            }
        }

        /// <summary>
        /// Stores the class from column StFk once loading is done; the status text shows the same
        /// column.
        /// </summary>
        private void cbStFk_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            DataRowView drv = (DataRowView)cbStFk.SelectedItem;
            eMWStFk StFk = (eMWStFk)drv["StFk"];

            OnUpdateStatusbar("Steinfestigkeitsklasse " + drv["StFk"].ToString());

            if (m_initialized == true)
            {
                m_Material.StFk = StFk;
                SetModified();
            }
        }

        /// <summary>
        /// Same pattern as the strength class, using column Rk.
        /// </summary>
        private void cbRk_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            DataRowView drv = (DataRowView)cbRk.SelectedItem;
            eMWRk Rk = (eMWRk)drv["Rk"];

            OnUpdateStatusbar("Rohdichteklasse " + drv["Rk"].ToString());

            if (m_initialized == true)
            {
                m_Material.Rk = Rk;
                SetModified();
            }
        }

        /// <summary>
        /// Same pattern, using column MG; the status text appends the column's value as an object.
        /// </summary>
        private void cbMG_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            DataRowView drv = (DataRowView)cbMG.SelectedItem;
            eMWMG MG = (eMWMG)drv["MG"];

            OnUpdateStatusbar("Mörtelgruppe " + drv["MG".ToString()]);

            if (m_initialized == true)
            {
                m_Material.MG = MG;
                SetModified();
            }
        }

        private void ControlEnter(object sender, System.EventArgs e)
        {
            // Hilfetext zum betretenen Steuerelement in der Statusleiste anzeigen.
            System.Windows.Forms.Control cn = (Control)sender;

            // Chooses the status text by control name, so the literal cases must match the Name
            // values set in InitializeComponent. edName and v1 to v10 fall through to the default,
            // which shows the Message that Localize assigned to the field.
            switch (cn.Name)
            {
                case "cbSTyp":
                    OnUpdateStatusbar("Art der Mauersteine");
                    break;

                case "cbTyp":
                    OnUpdateStatusbar("Mauerstein");
                    break;

                case "cbStFk":
                    OnUpdateStatusbar("Steinfestigkeitsklasse");
                    break;

                case "cbRk":
                    OnUpdateStatusbar("Rohdichteklasse");
                    break;

                case "cbMG":
                    OnUpdateStatusbar("Mörtelgruppe");
                    break;

                case "checkPlan":
                    OnUpdateStatusbar(Zennelia.MWLib.Properties.Resources.CTL_MAT_NORM_DIN_TXT_PLAN_MSG);
                    break;

                default:
                    // Eingabefeld wurde betreten
                    OnUpdateStatusbar(((FLTextBox)sender).Message);
                    break;
            }
        }

        /// <summary>
        /// Wired to the TextBoxMessage event of v1 to v10; it forwards the field's message to the
        /// status bar.
        /// </summary>
        private void edName_TextBoxMessage(object sender, TextBoxMessageEventArgs e)
        {
            OnUpdateStatusbar(e.Message);
        }

        private void ControlValidated0(object sender, System.EventArgs e)
        {
            SetModified();
        }            

        /// <summary>
        /// Sets MWTyp to Norm, reads the material's values for its norm into the fields, then sets
        /// MWTyp to Userdefined whatever its previous value was. The property reads happen while
        /// MWTyp is Norm. No value is written back to the material here, and Change is not raised.
        /// </summary>
        private void btnCalculate_Click(object sender, System.EventArgs e)
        {
            m_Material.MWTyp = eMWMTyp.Norm;
            switch (m_Material.Norm)
            {
                case eMWNorm.DIN_1053_1:
                    v1.Value = m_Material.BetaNst;
                    v2.Value = m_Material.BetaRZ;
                    v3.Value = m_Material.Sigma0;
                    v4.Value = m_Material.BetaR;
                    v5.Value = m_Material.Sigma0HS;
                    v6.Value = m_Material.BetaRHS;
                    v7.Value = m_Material.MaxSigmaZ;
                    v8.Value = m_Material.MaxTauS;
                    v9.Value = m_Material.FacZulSigmaZ;
                    v10.Value = m_Material.FacZulTau;
                    break;

                default:
                    v1.Value = m_Material.fbk;
                    v2.Value = m_Material.fbz;
                    v3.Value = m_Material.fk;
                    v4.Value = 0.0;
                    v5.Value = m_Material.fvk0;
                    v6.Value = 0.0;
                    v7.Value = m_Material.maxfxk2;
                    v8.Value = m_Material.maxfvk;
                    v9.Value = m_Material.Facfxk2;
                    v10.Value = m_Material.Facfvk;
                    break;
            }
            m_Material.MWTyp = eMWMTyp.Userdefined;
        }

        /// <summary>
        /// Writes the name only when the text box reports a change, then raises Change.
        /// </summary>
        private void edName_Validated(object sender, System.EventArgs e)
        {
            if (this.edName.Changed == true)
            {
                m_Material.Name = edName.Text;
                SetModified();
            }
        }

        /// <summary>
        /// Writes v1 to BetaNst or to fbk, depending on the norm. Unlike v2 to v10, it does not
        /// check the field's Changed flag, so simply leaving the field stores the value and, after
        /// loading, raises Change.
        /// </summary>
        private void v1_Validated(object sender, System.EventArgs e)
        {
            switch (m_Material.Norm)
            {
                case eMWNorm.DIN_1053_1:
                    m_Material.BetaNst = v1.Value;
                    break;

                default:
                    m_Material.fbk = v1.Value;
                    break;
            }
            SetModified();
        }

        /// <summary>
        /// Each of v2 to v10 writes only when its Changed flag is set, choosing the DIN or the
        /// non-DIN property by norm.
        /// </summary>
        private void v2_Validated(object sender, System.EventArgs e)
        {
            if (this.v2.Changed == true)
            {
                switch (m_Material.Norm)
                {
                    case eMWNorm.DIN_1053_1:
                        m_Material.BetaRZ = v2.Value;
                        break;

                    default:
                        m_Material.fbz = v2.Value;
                        break;
                }
                SetModified();
            }
        }

        private void v3_Validated(object sender, System.EventArgs e)
        {
            if (this.v3.Changed == true)
            {
                switch (m_Material.Norm)
                {
                    case eMWNorm.DIN_1053_1:
                        m_Material.Sigma0 = v3.Value;
                        break;

                    default:
                        m_Material.fk = v3.Value;
                        break;
                }
                SetModified();
            }
        }

        /// <summary>
        /// Only DIN_1053_1 has a target for v4. Under other norms the field is hidden and nothing
        /// is written, but Change is still raised if the field reports a change.
        /// </summary>
        private void v4_Validated(object sender, System.EventArgs e)
        {
            if (this.v4.Changed == true)
            {
                switch (m_Material.Norm)
                {
                    case eMWNorm.DIN_1053_1:
                        m_Material.BetaR = v4.Value;
                        break;
                }
                SetModified();
            }
        }

        private void v5_Validated(object sender, System.EventArgs e)
        {
            if (this.v5.Changed == true)
            {
                switch (m_Material.Norm)
                {
                    case eMWNorm.DIN_1053_1:
                        m_Material.Sigma0HS = v5.Value;
                        break;

                    default:
                        m_Material.fvk0 = v5.Value;
                        break;
                }
                SetModified();
            }
        }

        /// <summary>
        /// As with v4, only DIN_1053_1 stores a value, here BetaRHS.
        /// </summary>
        private void v6_Validated(object sender, System.EventArgs e)
        {
            if (this.v6.Changed == true)
            {
                switch (m_Material.Norm)
                {
                    case eMWNorm.DIN_1053_1:
                        m_Material.BetaRHS = v6.Value;
                        break;
                }
                SetModified();
            }
        }

        private void v7_Validated(object sender, System.EventArgs e)
        {
            if (this.v7.Changed == true)
            {
                switch (m_Material.Norm)
                {
                    case eMWNorm.DIN_1053_1:
                        m_Material.MaxSigmaZ = v7.Value;
                        break;

                    default:
                        m_Material.maxfxk2 = v7.Value;
                        break;
                }
                SetModified();
            }
        }

        private void v8_Validated(object sender, System.EventArgs e)
        {
            if (this.v8.Changed == true)
            {
                switch (m_Material.Norm)
                {
                    case eMWNorm.DIN_1053_1:
                        m_Material.MaxTauS = v8.Value;
                        break;

                    default:
                        m_Material.maxfvk = v8.Value;
                        break;
                }
                SetModified();
            }
        }

        /// <summary>
        /// v9 and v10 hold the factor values: FacZulSigmaZ and FacZulTau for DIN_1053_1, Facfxk2
        /// and Facfvk otherwise.
        /// </summary>
        private void v9_Validated(object sender, System.EventArgs e)
        {
            if (this.v9.Changed == true)
            {
                switch (m_Material.Norm)
                {
                    case eMWNorm.DIN_1053_1:
                        m_Material.FacZulSigmaZ = v9.Value;
                        break;

                    default:
                        m_Material.Facfxk2 = v9.Value;
                        break;
                }
                SetModified();
            }
        }

        private void v10_Validated(object sender, System.EventArgs e)
        {
            if (this.v10.Changed == true)
            {
                switch (m_Material.Norm)
                {
                    case eMWNorm.DIN_1053_1:
                        m_Material.FacZulTau = v10.Value;
                        break;

                    default:
                        m_Material.Facfvk = v10.Value;
                        break;
                }
                SetModified();
            }
        }
        #endregion

        private void v2_Load(object sender, System.EventArgs e)
        {
        }

        #region Vom Komponenten-Designer generierter Code

        /// <summary>
        /// Die verwendeten Ressourcen bereinigen.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Releases the designer components only on an explicit Dispose, not from a finalizer,
            // then lets the base class free the control.
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Erforderliche Methode für die Designerunterstützung.
        /// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
        /// </summary>
        private void InitializeComponent()
        {
            this.grbInputValues = new System.Windows.Forms.GroupBox();
            this.btnCalculate = new System.Windows.Forms.Button();
            this.checkPlan = new System.Windows.Forms.CheckBox();
            this.lbName = new System.Windows.Forms.Label();
            this.cbSTyp = new System.Windows.Forms.ComboBox();
            this.cbStFk = new System.Windows.Forms.ComboBox();
            this.cbTyp = new System.Windows.Forms.ComboBox();
            this.cbRk = new System.Windows.Forms.ComboBox();
            this.cbMG = new System.Windows.Forms.ComboBox();
            this.lbSTyp = new System.Windows.Forms.Label();
            this.lbTyp = new System.Windows.Forms.Label();
            this.lbStFk = new System.Windows.Forms.Label();
            this.lbRk = new System.Windows.Forms.Label();
            this.lbMG = new System.Windows.Forms.Label();
            this.edName = new JALDERO.Forms.TextBox.FLTextBox();
            this.grbFactors = new System.Windows.Forms.GroupBox();
            this.v9 = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.v10 = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.grbValues = new System.Windows.Forms.GroupBox();
            this.v7 = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.v8 = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.v2 = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.v1 = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.v6 = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.v3 = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.v4 = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.v5 = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.grbInputValues.SuspendLayout();
            this.grbFactors.SuspendLayout();
            this.grbValues.SuspendLayout();
            this.SuspendLayout();
            // 
            // grbInputValues
            // 
            this.grbInputValues.Controls.Add(this.btnCalculate);
            this.grbInputValues.Controls.Add(this.checkPlan);
            this.grbInputValues.Controls.Add(this.lbName);
            this.grbInputValues.Controls.Add(this.cbSTyp);
            this.grbInputValues.Controls.Add(this.cbStFk);
            this.grbInputValues.Controls.Add(this.cbTyp);
            this.grbInputValues.Controls.Add(this.cbRk);
            this.grbInputValues.Controls.Add(this.cbMG);
            this.grbInputValues.Controls.Add(this.lbSTyp);
            this.grbInputValues.Controls.Add(this.lbTyp);
            this.grbInputValues.Controls.Add(this.lbStFk);
            this.grbInputValues.Controls.Add(this.lbRk);
            this.grbInputValues.Controls.Add(this.lbMG);
            this.grbInputValues.Controls.Add(this.edName);
            this.grbInputValues.Dock = System.Windows.Forms.DockStyle.Top;
            this.grbInputValues.Location = new System.Drawing.Point(5, 5);
            this.grbInputValues.Name = "grbInputValues";
            this.grbInputValues.Size = new System.Drawing.Size(415, 174);
            this.grbInputValues.TabIndex = 0;
            this.grbInputValues.TabStop = false;
            this.grbInputValues.Text = "Mauerwerksparameter";
            // 
            // btnCalculate
            // 
            this.btnCalculate.Location = new System.Drawing.Point(356, 141);
            this.btnCalculate.Name = "btnCalculate";
            this.btnCalculate.Size = new System.Drawing.Size(24, 20);
            this.btnCalculate.TabIndex = 14;
            this.btnCalculate.Text = "...";
            this.btnCalculate.UseVisualStyleBackColor = true;
            this.btnCalculate.Click += new System.EventHandler(this.btnCalculate_Click);
            // 
            // checkPlan
            // 
            this.checkPlan.Location = new System.Drawing.Point(276, 43);
            this.checkPlan.Name = "checkPlan";
            this.checkPlan.Size = new System.Drawing.Size(119, 19);
            this.checkPlan.TabIndex = 5;
            this.checkPlan.Text = "Planstein";
            this.checkPlan.UseVisualStyleBackColor = true;
            this.checkPlan.Enter += new System.EventHandler(this.ControlEnter);
            // 
            // lbName
            // 
            this.lbName.AutoSize = true;
            this.lbName.Location = new System.Drawing.Point(6, 141);
            this.lbName.Name = "lbName";
            this.lbName.Size = new System.Drawing.Size(69, 13);
            this.lbName.TabIndex = 12;
            this.lbName.Text = "Bezeichnung";
            this.lbName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // cbSTyp
            // 
            this.cbSTyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbSTyp.FormattingEnabled = true;
            this.cbSTyp.Location = new System.Drawing.Point(150, 16);
            this.cbSTyp.MaxDropDownItems = 6;
            this.cbSTyp.Name = "cbSTyp";
            this.cbSTyp.Size = new System.Drawing.Size(245, 21);
            this.cbSTyp.TabIndex = 2;
            this.cbSTyp.SelectedIndexChanged += new System.EventHandler(this.cbSTyp_SelectedIndexChanged);
            this.cbSTyp.Enter += new System.EventHandler(this.ControlEnter);
            // 
            // cbStFk
            // 
            this.cbStFk.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbStFk.FormattingEnabled = true;
            this.cbStFk.Location = new System.Drawing.Point(150, 66);
            this.cbStFk.Margin = new System.Windows.Forms.Padding(3, 1, 3, 3);
            this.cbStFk.Name = "cbStFk";
            this.cbStFk.Size = new System.Drawing.Size(120, 21);
            this.cbStFk.TabIndex = 7;
            this.cbStFk.SelectedIndexChanged += new System.EventHandler(this.cbStFk_SelectedIndexChanged);
            this.cbStFk.Enter += new System.EventHandler(this.ControlEnter);
            // 
            // cbTyp
            // 
            this.cbTyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbTyp.FormattingEnabled = true;
            this.cbTyp.Location = new System.Drawing.Point(150, 41);
            this.cbTyp.Margin = new System.Windows.Forms.Padding(3, 1, 3, 3);
            this.cbTyp.Name = "cbTyp";
            this.cbTyp.Size = new System.Drawing.Size(120, 21);
            this.cbTyp.TabIndex = 4;
            this.cbTyp.SelectedIndexChanged += new System.EventHandler(this.cbTyp_SelectedIndexChanged);
            this.cbTyp.Enter += new System.EventHandler(this.ControlEnter);
            // 
            // cbRk
            // 
            this.cbRk.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbRk.FormattingEnabled = true;
            this.cbRk.Location = new System.Drawing.Point(150, 91);
            this.cbRk.Margin = new System.Windows.Forms.Padding(3, 1, 3, 3);
            this.cbRk.Name = "cbRk";
            this.cbRk.Size = new System.Drawing.Size(120, 21);
            this.cbRk.TabIndex = 9;
            this.cbRk.SelectedIndexChanged += new System.EventHandler(this.cbRk_SelectedIndexChanged);
            this.cbRk.Enter += new System.EventHandler(this.ControlEnter);
            // 
            // cbMG
            // 
            this.cbMG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbMG.FormattingEnabled = true;
            this.cbMG.Location = new System.Drawing.Point(150, 116);
            this.cbMG.Margin = new System.Windows.Forms.Padding(3, 1, 3, 3);
            this.cbMG.Name = "cbMG";
            this.cbMG.Size = new System.Drawing.Size(120, 21);
            this.cbMG.TabIndex = 11;
            this.cbMG.SelectedIndexChanged += new System.EventHandler(this.cbMG_SelectedIndexChanged);
            this.cbMG.Enter += new System.EventHandler(this.ControlEnter);
            // 
            // lbSTyp
            // 
            this.lbSTyp.AutoSize = true;
            this.lbSTyp.Location = new System.Drawing.Point(6, 19);
            this.lbSTyp.Name = "lbSTyp";
            this.lbSTyp.Size = new System.Drawing.Size(99, 13);
            this.lbSTyp.TabIndex = 1;
            this.lbSTyp.Text = "Art der Mauersteine";
            this.lbSTyp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lbTyp
            // 
            this.lbTyp.AutoSize = true;
            this.lbTyp.Location = new System.Drawing.Point(6, 44);
            this.lbTyp.Name = "lbTyp";
            this.lbTyp.Size = new System.Drawing.Size(59, 13);
            this.lbTyp.TabIndex = 3;
            this.lbTyp.Text = "Mauerstein";
            this.lbTyp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lbStFk
            // 
            this.lbStFk.AutoSize = true;
            this.lbStFk.Location = new System.Drawing.Point(6, 69);
            this.lbStFk.Name = "lbStFk";
            this.lbStFk.Size = new System.Drawing.Size(87, 13);
            this.lbStFk.TabIndex = 6;
            this.lbStFk.Text = "Festigkeitsklasse";
            this.lbStFk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lbRk
            // 
            this.lbRk.AutoSize = true;
            this.lbRk.Location = new System.Drawing.Point(6, 91);
            this.lbRk.Name = "lbRk";
            this.lbRk.Size = new System.Drawing.Size(86, 13);
            this.lbRk.TabIndex = 8;
            this.lbRk.Text = "Rohdichteklasse";
            this.lbRk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lbMG
            // 
            this.lbMG.AutoSize = true;
            this.lbMG.Location = new System.Drawing.Point(6, 116);
            this.lbMG.Name = "lbMG";
            this.lbMG.Size = new System.Drawing.Size(69, 13);
            this.lbMG.TabIndex = 10;
            this.lbMG.Text = "Mörtelgruppe";
            this.lbMG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // edName
            // 
            this.edName.BackColor = System.Drawing.Color.Transparent;
            this.edName.Caption = "Wert";
            this.edName.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.edName.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.edName.CaptionVisible = false;
            this.edName.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.edName.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.edName.DimensionVisible = false;
            this.edName.DimensionWidth = 25;
            this.edName.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.edName.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.edName.EquationVisible = false;
            this.edName.EquationWidth = 25;
            this.edName.Location = new System.Drawing.Point(150, 141);
            this.edName.Margin = new System.Windows.Forms.Padding(3, 1, 3, 3);
            this.edName.Message = "Hilfetext";
            this.edName.Name = "edName";
            this.edName.Remark = "Gleitkommazahl";
            this.edName.RemarkFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.edName.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.edName.RemarkVisible = false;
            this.edName.Size = new System.Drawing.Size(200, 20);
            this.edName.TabIndex = 13;
            this.edName.TextAlignment = System.Windows.Forms.HorizontalAlignment.Left;
            this.edName.TextBackColor = System.Drawing.SystemColors.Window;
            this.edName.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.edName.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.edName.TextWidth = 200;
            this.edName.Validated += new System.EventHandler(this.edName_Validated);
            this.edName.Enter += new System.EventHandler(this.ControlEnter);
            // 
            // grbFactors
            // 
            this.grbFactors.Controls.Add(this.v9);
            this.grbFactors.Controls.Add(this.v10);
            this.grbFactors.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.grbFactors.Location = new System.Drawing.Point(5, 339);
            this.grbFactors.Name = "grbFactors";
            this.grbFactors.Size = new System.Drawing.Size(415, 48);
            this.grbFactors.TabIndex = 23;
            this.grbFactors.TabStop = false;
            this.grbFactors.Text = "Abminderungsfaktoren";
            // 
            // v9
            // 
            this.v9.BackColor = System.Drawing.Color.Transparent;
            this.v9.Caption = "z,max";
            this.v9.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v9.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.v9.CaptionWidth = 55;
            this.v9.DecimalPlaces = ((byte)(2));
            this.v9.Dimension = "";
            this.v9.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v9.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.v9.DimensionVisible = false;
            this.v9.DimensionWidth = 40;
            this.v9.DimFac = 1;
            this.v9.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v9.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.v9.EquationWidth = 25;
            this.v9.Increment = 0;
            this.v9.Location = new System.Drawing.Point(6, 17);
            this.v9.Margin = new System.Windows.Forms.Padding(3, 1, 5, 1);
            this.v9.MathExpressionCalculation = false;
            this.v9.MaxValue = 0;
            this.v9.Message = "Hilfetext";
            this.v9.MinValue = 0;
            this.v9.Name = "v9";
            this.v9.Remark = "s";
            this.v9.RemarkFont = new System.Drawing.Font("Symbol", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(2)));
            this.v9.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.v9.RemarkWidth = 10;
            this.v9.Size = new System.Drawing.Size(140, 20);
            this.v9.TabIndex = 24;
            this.v9.TextBackColor = System.Drawing.SystemColors.Window;
            this.v9.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v9.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.v9.TextWidth = 50;
            this.v9.Value = 0;
            this.v9.Validated += new System.EventHandler(this.v9_Validated);
            this.v9.Enter += new System.EventHandler(this.ControlEnter);
            this.v9.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.edName_TextBoxMessage);
            // 
            // v10
            // 
            this.v10.BackColor = System.Drawing.Color.Transparent;
            this.v10.Caption = "max";
            this.v10.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v10.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.v10.CaptionWidth = 55;
            this.v10.DecimalPlaces = ((byte)(2));
            this.v10.Dimension = "N/mm²";
            this.v10.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v10.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.v10.DimensionVisible = false;
            this.v10.DimensionWidth = 40;
            this.v10.DimFac = 1;
            this.v10.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v10.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.v10.EquationWidth = 25;
            this.v10.Increment = 0;
            this.v10.Location = new System.Drawing.Point(200, 17);
            this.v10.Margin = new System.Windows.Forms.Padding(5, 1, 1, 1);
            this.v10.MathExpressionCalculation = false;
            this.v10.MaxValue = 0;
            this.v10.Message = "Hilfetext";
            this.v10.MinValue = 0;
            this.v10.Name = "v10";
            this.v10.Remark = "t";
            this.v10.RemarkFont = new System.Drawing.Font("Symbol", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(2)));
            this.v10.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.v10.RemarkWidth = 10;
            this.v10.Size = new System.Drawing.Size(140, 20);
            this.v10.TabIndex = 25;
            this.v10.TextBackColor = System.Drawing.SystemColors.Window;
            this.v10.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v10.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.v10.TextWidth = 50;
            this.v10.Value = 0;
            this.v10.Validated += new System.EventHandler(this.v10_Validated);
            this.v10.Enter += new System.EventHandler(this.ControlEnter);
            this.v10.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.edName_TextBoxMessage);
            // 
            // grbValues
            // 
            this.grbValues.Controls.Add(this.v7);
            this.grbValues.Controls.Add(this.v8);
            this.grbValues.Controls.Add(this.v2);
            this.grbValues.Controls.Add(this.v1);
            this.grbValues.Controls.Add(this.v6);
            this.grbValues.Controls.Add(this.v3);
            this.grbValues.Controls.Add(this.v4);
            this.grbValues.Controls.Add(this.v5);
            this.grbValues.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grbValues.Location = new System.Drawing.Point(5, 179);
            this.grbValues.Name = "grbValues";
            this.grbValues.Size = new System.Drawing.Size(415, 160);
            this.grbValues.TabIndex = 14;
            this.grbValues.TabStop = false;
            this.grbValues.Text = "Festigkeitswerte";
            // 
            // v7
            // 
            this.v7.BackColor = System.Drawing.Color.Transparent;
            this.v7.Caption = "z,max";
            this.v7.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v7.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.v7.CaptionWidth = 55;
            this.v7.DecimalPlaces = ((byte)(3));
            this.v7.Dimension = "N/mm²";
            this.v7.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v7.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.v7.DimensionWidth = 40;
            this.v7.DimFac = 10;
            this.v7.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v7.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.v7.EquationWidth = 25;
            this.v7.Increment = 0;
            this.v7.Location = new System.Drawing.Point(6, 85);
            this.v7.Margin = new System.Windows.Forms.Padding(3, 1, 5, 1);
            this.v7.MathExpressionCalculation = false;
            this.v7.MaxValue = 0;
            this.v7.Message = "Hilfetext";
            this.v7.MinValue = 0;
            this.v7.Name = "v7";
            this.v7.Remark = "s";
            this.v7.RemarkFont = new System.Drawing.Font("Symbol", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(2)));
            this.v7.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.v7.RemarkWidth = 10;
            this.v7.Size = new System.Drawing.Size(180, 20);
            this.v7.TabIndex = 21;
            this.v7.TextBackColor = System.Drawing.SystemColors.Window;
            this.v7.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v7.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.v7.TextWidth = 50;
            this.v7.Value = 0;
            this.v7.Validated += new System.EventHandler(this.v7_Validated);
            this.v7.Enter += new System.EventHandler(this.ControlEnter);
            this.v7.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.edName_TextBoxMessage);
            // 
            // v8
            // 
            this.v8.BackColor = System.Drawing.Color.Transparent;
            this.v8.Caption = "max";
            this.v8.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v8.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.v8.CaptionWidth = 55;
            this.v8.DecimalPlaces = ((byte)(3));
            this.v8.Dimension = "N/mm²";
            this.v8.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v8.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.v8.DimensionWidth = 40;
            this.v8.DimFac = 10;
            this.v8.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v8.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.v8.EquationWidth = 25;
            this.v8.Increment = 0;
            this.v8.Location = new System.Drawing.Point(200, 85);
            this.v8.Margin = new System.Windows.Forms.Padding(5, 1, 1, 1);
            this.v8.MathExpressionCalculation = false;
            this.v8.MaxValue = 0;
            this.v8.Message = "Hilfetext";
            this.v8.MinValue = 0;
            this.v8.Name = "v8";
            this.v8.Remark = "t";
            this.v8.RemarkFont = new System.Drawing.Font("Symbol", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(2)));
            this.v8.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.v8.RemarkWidth = 10;
            this.v8.Size = new System.Drawing.Size(180, 20);
            this.v8.TabIndex = 22;
            this.v8.TextBackColor = System.Drawing.SystemColors.Window;
            this.v8.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v8.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.v8.TextWidth = 50;
            this.v8.Value = 0;
            this.v8.Validated += new System.EventHandler(this.v8_Validated);
            this.v8.Enter += new System.EventHandler(this.ControlEnter);
            this.v8.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.edName_TextBoxMessage);
            // 
            // v2
            // 
            this.v2.BackColor = System.Drawing.Color.Transparent;
            this.v2.Caption = "Rz";
            this.v2.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v2.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.v2.CaptionWidth = 55;
            this.v2.DecimalPlaces = ((byte)(3));
            this.v2.Dimension = "N/mm²";
            this.v2.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v2.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.v2.DimensionWidth = 40;
            this.v2.DimFac = 10;
            this.v2.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v2.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.v2.EquationWidth = 25;
            this.v2.Increment = 0;
            this.v2.Location = new System.Drawing.Point(200, 19);
            this.v2.Margin = new System.Windows.Forms.Padding(5, 1, 1, 1);
            this.v2.MathExpressionCalculation = false;
            this.v2.MaxValue = 0;
            this.v2.Message = "Hilfetext";
            this.v2.MinValue = 0;
            this.v2.Name = "v2";
            this.v2.Remark = "b";
            this.v2.RemarkFont = new System.Drawing.Font("Symbol", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(2)));
            this.v2.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.v2.RemarkWidth = 10;
            this.v2.Size = new System.Drawing.Size(180, 20);
            this.v2.TabIndex = 16;
            this.v2.TextBackColor = System.Drawing.SystemColors.Window;
            this.v2.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v2.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.v2.TextWidth = 50;
            this.v2.Value = 0;
            this.v2.Load += new System.EventHandler(this.v2_Load);
            this.v2.Validated += new System.EventHandler(this.v2_Validated);
            this.v2.Enter += new System.EventHandler(this.ControlEnter);
            this.v2.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.edName_TextBoxMessage);
            // 
            // v1
            // 
            this.v1.BackColor = System.Drawing.Color.Transparent;
            this.v1.Caption = "Nst";
            this.v1.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v1.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.v1.CaptionWidth = 55;
            this.v1.DecimalPlaces = ((byte)(3));
            this.v1.Dimension = "N/mm²";
            this.v1.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v1.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.v1.DimensionWidth = 40;
            this.v1.DimFac = 10;
            this.v1.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v1.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.v1.EquationWidth = 25;
            this.v1.Increment = 0;
            this.v1.Location = new System.Drawing.Point(6, 19);
            this.v1.Margin = new System.Windows.Forms.Padding(3, 3, 5, 1);
            this.v1.MathExpressionCalculation = false;
            this.v1.MaxValue = 0;
            this.v1.Message = "Hilfetext";
            this.v1.MinValue = 0;
            this.v1.Name = "v1";
            this.v1.Remark = "b";
            this.v1.RemarkFont = new System.Drawing.Font("Symbol", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(2)));
            this.v1.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.v1.RemarkWidth = 10;
            this.v1.Size = new System.Drawing.Size(180, 20);
            this.v1.TabIndex = 15;
            this.v1.TextBackColor = System.Drawing.SystemColors.Window;
            this.v1.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v1.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.v1.TextWidth = 50;
            this.v1.Value = 0;
            this.v1.Validated += new System.EventHandler(this.v1_Validated);
            this.v1.Enter += new System.EventHandler(this.ControlEnter);
            this.v1.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.edName_TextBoxMessage);
            // 
            // v6
            // 
            this.v6.BackColor = System.Drawing.Color.Transparent;
            this.v6.Caption = "RHS";
            this.v6.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v6.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.v6.CaptionWidth = 55;
            this.v6.DecimalPlaces = ((byte)(3));
            this.v6.Dimension = "N/mm²";
            this.v6.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v6.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.v6.DimensionWidth = 40;
            this.v6.DimFac = 10;
            this.v6.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v6.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.v6.EquationWidth = 25;
            this.v6.Increment = 0;
            this.v6.Location = new System.Drawing.Point(200, 63);
            this.v6.Margin = new System.Windows.Forms.Padding(5, 1, 1, 1);
            this.v6.MathExpressionCalculation = false;
            this.v6.MaxValue = 0;
            this.v6.Message = "Hilfetext";
            this.v6.MinValue = 0;
            this.v6.Name = "v6";
            this.v6.Remark = "b";
            this.v6.RemarkFont = new System.Drawing.Font("Symbol", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(2)));
            this.v6.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.v6.RemarkWidth = 10;
            this.v6.Size = new System.Drawing.Size(180, 20);
            this.v6.TabIndex = 20;
            this.v6.TextBackColor = System.Drawing.SystemColors.Window;
            this.v6.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v6.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.v6.TextWidth = 50;
            this.v6.Value = 0;
            this.v6.Validated += new System.EventHandler(this.v6_Validated);
            this.v6.Enter += new System.EventHandler(this.ControlEnter);
            this.v6.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.edName_TextBoxMessage);
            // 
            // v3
            // 
            this.v3.BackColor = System.Drawing.Color.Transparent;
            this.v3.Caption = "0";
            this.v3.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v3.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.v3.CaptionWidth = 55;
            this.v3.DecimalPlaces = ((byte)(3));
            this.v3.Dimension = "N/mm²";
            this.v3.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v3.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.v3.DimensionWidth = 40;
            this.v3.DimFac = 10;
            this.v3.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v3.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.v3.EquationWidth = 25;
            this.v3.Increment = 0;
            this.v3.Location = new System.Drawing.Point(6, 41);
            this.v3.Margin = new System.Windows.Forms.Padding(3, 1, 5, 1);
            this.v3.MathExpressionCalculation = false;
            this.v3.MaxValue = 0;
            this.v3.Message = "Hilfetext";
            this.v3.MinValue = 0;
            this.v3.Name = "v3";
            this.v3.Remark = "s";
            this.v3.RemarkFont = new System.Drawing.Font("Symbol", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(2)));
            this.v3.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.v3.RemarkWidth = 10;
            this.v3.Size = new System.Drawing.Size(180, 20);
            this.v3.TabIndex = 17;
            this.v3.TextBackColor = System.Drawing.SystemColors.Window;
            this.v3.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v3.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.v3.TextWidth = 50;
            this.v3.Value = 0;
            this.v3.Validated += new System.EventHandler(this.v3_Validated);
            this.v3.Enter += new System.EventHandler(this.ControlEnter);
            this.v3.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.edName_TextBoxMessage);
            // 
            // v4
            // 
            this.v4.BackColor = System.Drawing.Color.Transparent;
            this.v4.Caption = "R";
            this.v4.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v4.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.v4.CaptionWidth = 55;
            this.v4.DecimalPlaces = ((byte)(3));
            this.v4.Dimension = "N/mm²";
            this.v4.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v4.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.v4.DimensionWidth = 40;
            this.v4.DimFac = 10;
            this.v4.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v4.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.v4.EquationWidth = 25;
            this.v4.Increment = 0;
            this.v4.Location = new System.Drawing.Point(200, 41);
            this.v4.Margin = new System.Windows.Forms.Padding(5, 1, 1, 1);
            this.v4.MathExpressionCalculation = false;
            this.v4.MaxValue = 0;
            this.v4.Message = "Hilfetext";
            this.v4.MinValue = 0;
            this.v4.Name = "v4";
            this.v4.Remark = "b";
            this.v4.RemarkFont = new System.Drawing.Font("Symbol", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(2)));
            this.v4.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.v4.RemarkWidth = 10;
            this.v4.Size = new System.Drawing.Size(180, 20);
            this.v4.TabIndex = 18;
            this.v4.TextBackColor = System.Drawing.SystemColors.Window;
            this.v4.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v4.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.v4.TextWidth = 50;
            this.v4.Value = 0;
            this.v4.Validated += new System.EventHandler(this.v4_Validated);
            this.v4.Enter += new System.EventHandler(this.ControlEnter);
            this.v4.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.edName_TextBoxMessage);
            // 
            // v5
            // 
            this.v5.BackColor = System.Drawing.Color.Transparent;
            this.v5.Caption = "0HS";
            this.v5.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v5.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.v5.CaptionWidth = 55;
            this.v5.DecimalPlaces = ((byte)(3));
            this.v5.Dimension = "N/mm²";
            this.v5.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v5.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.v5.DimensionWidth = 40;
            this.v5.DimFac = 10;
            this.v5.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v5.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.v5.EquationWidth = 25;
            this.v5.Increment = 0;
            this.v5.Location = new System.Drawing.Point(6, 63);
            this.v5.Margin = new System.Windows.Forms.Padding(3, 1, 5, 1);
            this.v5.MathExpressionCalculation = false;
            this.v5.MaxValue = 0;
            this.v5.Message = "Hilfetext";
            this.v5.MinValue = 0;
            this.v5.Name = "v5";
            this.v5.Remark = "s";
            this.v5.RemarkFont = new System.Drawing.Font("Symbol", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(2)));
            this.v5.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.v5.RemarkWidth = 10;
            this.v5.Size = new System.Drawing.Size(180, 20);
            this.v5.TabIndex = 19;
            this.v5.TextBackColor = System.Drawing.SystemColors.Window;
            this.v5.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.v5.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.v5.TextWidth = 50;
            this.v5.Value = 0;
            this.v5.Validated += new System.EventHandler(this.v5_Validated);
            this.v5.Enter += new System.EventHandler(this.ControlEnter);
            this.v5.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.edName_TextBoxMessage);
            // 
            // ctlMaterialMasonryEdit
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.SystemColors.Control;
            this.Controls.Add(this.grbValues);
            this.Controls.Add(this.grbFactors);
            this.Controls.Add(this.grbInputValues);
            this.Name = "ctlMaterialMasonryEdit";
            this.Padding = new System.Windows.Forms.Padding(5);
            this.Size = new System.Drawing.Size(425, 392);
            this.grbInputValues.ResumeLayout(false);
            this.grbInputValues.PerformLayout();
            this.grbFactors.ResumeLayout(false);
            this.grbValues.ResumeLayout(false);
            this.ResumeLayout(false);

        }
        #endregion
    }
}
