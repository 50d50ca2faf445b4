/*
 * Lets the user pick a masonry material (stone kind, stone type, strength class, density class,
 * mortar group, plan-stone flag) and shows the material's computed values. The host sets Material
 * and calls QueryShow, which localizes the texts, asks for the lookup DataSet through GetDataSet,
 * fills each combo from a named table, selects the row that matches the material and shows the
 * name and output values. While m_initialized is true, each combo handler writes its choice into
 * the material and calls SetModified, which raises Change. QueryHide copies the current selections
 * back into the material.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using JALDERO.Forms.Messages;
using JALDERO.Forms.TextBox;
using JALDERO.Forms.Interfaces;


namespace Zennelia.MWLib.Material
{
    internal sealed partial class ctlMaterialMasonryNorm : UserControl, IFLUserControl
    {
        /// <summary>
        /// False while DataRefresh binds and selects the combos, so the SelectedIndexChanged and
        /// CheckedChanged events that this raises neither write into the material nor fire Change;
        /// set to true at the end of each refresh.
        /// </summary>
        private bool m_initialized = false;
        /// <summary>
        /// Set only in OnChange, and only after a Change handler has returned without throwing;
        /// nothing in this control clears it.
        /// </summary>
        private bool m_Changed = false;
        private CMWMaterial m_Material = null;
        /// <summary>
        /// Lookup tables supplied by the GetDataSet handler; the Fill methods and GetName read
        /// tables from it by name, so it must be set before DataRefresh fills the combos.
        /// </summary>
        private DataSet     m_ds       = null;
        /// <summary>
        /// Mortar group saved when the plan-stone box forces group DM, and restored when the box is
        /// cleared; until the box has been checked once it holds the enum's default value.
        /// </summary>
        private eMWMG       prevMG;

        #region events
        // Change event
        public event ChangeEventHandler Change;

        // UpdateToolbar event
        public event UpdateToolbarEventHandler UpdateToolbar;
 
        // UpdateStatusbar event
        public event UpdateStatusbarEventHandler UpdateStatusbar;

        // GetDataSet event
        public event GetDataSetEventHandler GetDataSet;

        #endregion

        /// <summary>
        /// Only builds the designer controls; the combos stay empty until the first QueryShow.
        /// </summary>
        public ctlMaterialMasonryNorm()
        {
            InitializeComponent();
        }

        #region properties

        /// <summary>
        /// The control offers none of the toolbar editing commands: the Can... properties return
        /// false, and AddNew through Delete below do nothing.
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

        public bool Changed
        {
            get { return m_Changed; }
        }

        /// <summary>
        /// Must be set before QueryShow, because Localize, DataRefresh and every handler
        /// dereference it without a null check; the setter stores the reference, so selections are
        /// written straight into the caller's object.
        /// </summary>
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

        #region methods
        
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

        public void Localize()
        {
            lbSTyp.Text = Properties.Resources.CTL_MAT_NORM_DIN_TXT_LB_STYP;
            lbStFk.Text = Properties.Resources.CTL_MAT_NORM_DIN_TXT_LB_STFK;
            lbTyp.Text  = Properties.Resources.CTL_MAT_NORM_DIN_TXT_LB_TYP;
            lbRk.Text   = Properties.Resources.CTL_MAT_NORM_DIN_TXT_LB_RK;
            lbMG.Text   = Properties.Resources.CTL_MAT_NORM_DIN_TXT_LB_MG;

            // For these three norms a fixed German label replaces the resource text for the
            // strength class.
            switch (m_Material.Norm)
            {
                case eMWNorm.DIN_1053_1:
                case eMWNorm.DIN_1053_100:
				case eMWNorm.EN_1996:
                    lbStFk.Text = "Steinfestigkeitsklasse";
                    break;
                default:
                    break;
            }

            checkPlan.Text = Properties.Resources.CTL_MAT_NORM_DIN_TXT_PLAN;

            Description.Remark  = Properties.Resources.CTL_MAT_NORM_DIN_TXT_NAME;
            Description.Message = Properties.Resources.CTL_MAT_NORM_DIN_TXT_NAME_MSG;

            // DIN_1053_1 labels the outputs E and Sigma0; every other norm uses Ek and fk. This
            // matches SetModified, which shows Sigma0 only for DIN_1053_1.
            switch (m_Material.Norm)
            {
                case eMWNorm.DIN_1053_1:
                    EMod.Remark = Properties.Resources.CTL_MAT_NORM_DIN_TXT_EK;
                    EMod.Caption = "E";
                    EMod.Message = Properties.Resources.CTL_MAT_NORM_DIN_TXT_EK_MSG;
                    fk.Remark = Properties.Resources.CTL_MAT_NORM_DIN_TXT_SIG0;
                    fk.Caption = "Sigma0";
                    fk.Message = Properties.Resources.CTL_MAT_NORM_DIN_TXT_SIG0_MSG;
                    Gamma.Remark = Properties.Resources.CTL_MAT_NORM_DIN_TXT_GAMMA;
                    Gamma.Caption = "Gamma";
                    Gamma.Message = Properties.Resources.CTL_MAT_NORM_DIN_TXT_GAMMA_MSG;
                    break;
                default:
                    EMod.Remark = Properties.Resources.CTL_MAT_NORM_DIN100_TXT_EK;
                    EMod.Caption = "Ek";
                    EMod.Message = Properties.Resources.CTL_MAT_NORM_DIN100_TXT_EK_MSG;
                    fk.Remark = Properties.Resources.CTL_MAT_NORM_DIN100_TXT_FK;
                    fk.Caption = "fk";
                    fk.Message = Properties.Resources.CTL_MAT_NORM_DIN100_TXT_FK_MSG;
                    Gamma.Remark = Properties.Resources.CTL_MAT_NORM_DIN_TXT_GAMMA;
                    Gamma.Caption = "Gamma";
                    Gamma.Message = Properties.Resources.CTL_MAT_NORM_DIN_TXT_GAMMA_MSG;
                    break;
            }
        }

        public void SetLayout()
        {
        }

        public void Cancel()
        {
        }

        /// <summary>
        /// Showing the control reloads everything from the material through UpdateData(false).
        /// </summary>
        public bool QueryShow()
        {
            return UpdateData(false);
        }

        /// <summary>
        /// Hiding writes the selections back; returns false when DataUpdate fails.
        /// </summary>
        public bool QueryHide()
        {
            return UpdateData(true);
        }
        /// <summary>
        /// Flag true copies the combo selections into the material; false re-localizes and reloads
        /// the combos from the material.
        /// </summary>
        public bool UpdateData(bool Flag)
        {
            if (Flag)
            {
                return DataUpdate();
            }
            else
            {
                Localize();
                return DataRefresh();
            }
        }

        /// <summary>
        /// Moves focus forward among tab stops, nested controls included, without wrapping, so it
        /// returns false after the last control.
        /// </summary>
        public bool ProcessTabKey()
        {
            return SelectNextControl(ActiveControl, true, true, true, false);
        }
        #endregion

        #region private methods

        /// <summary>
        /// Order matters: the DataSet must arrive before any combo is filled, and the type list is
        /// filtered by the stone kind, so it is filled only after the kind has been selected.
        /// Always returns true.
        /// </summary>
        private bool DataRefresh()
        {
            // Binding a DataSource and setting SelectedItem both fire the combo handlers; this
            // flag keeps them from writing back into the material.
            m_initialized = false;

            OnGetDataSet();

            FillSTyp();
            SelectSTyp();

            // FillTyp filters on m_Material.STyp, so this shows the types of the stored stone
            // kind.
            FillTyp(m_Material.STyp);
            SelectTyp();

            FillStFk();
            SelectStFk();

            FillRk();
            SelectRk();

            FillMG();
            SelectMG();

            // This raises checkPlan_CheckedChanged, which ignores it because m_initialized is
            // still false.
            checkPlan.Checked = m_Material.Plan;

            // Runs before the flag is set, so the name and outputs are refreshed without raising
            // Change.
            SetModified();

            m_initialized = true;

            return true;
       }

        /// <summary>
        /// Reads each combo's selected DataRowView; an empty selection or a bad cast throws and
        /// lands in the catch, which returns false while keeping the fields already assigned.
        /// </summary>
        private bool DataUpdate()
        {
            try
            {
                // Stone kinds are keyed by the column ID; the other tables use a column named like
                // the property.
                m_Material.STyp = (eMWSTyp)((DataRowView)cbSTyp.SelectedItem)["ID"];
                m_Material.Typ = (eMWTyp)((DataRowView)cbTyp.SelectedItem)["Typ"];
                m_Material.StFk = (eMWStFk)((DataRowView)cbStFk.SelectedItem)["StFk"];
                m_Material.Rk = (eMWRk)((DataRowView)cbRk.SelectedItem)["Rk"];
                m_Material.MG = (eMWMG)((DataRowView)cbMG.SelectedItem)["MG"];

                m_Material.Plan = checkPlan.Checked;

                return true;
            }
            catch 
            {
                return false;
            }
        }

        #region fill combo boxes

        private void FillSTyp()
        {
            // Binding replaces the previous list, and the selection moves to the new list's first
            // row.
            cbSTyp.DataSource = m_ds.Tables["Steinarten"];
            cbSTyp.DisplayMember = "Name";
        }

        /// <summary>
        /// Linear search for the row whose ID equals the stored stone kind; otherwise the first row
        /// is chosen, and an empty list leaves nothing selected.
        /// </summary>
        private void SelectSTyp()
        {
            // try to select remembered item
            for (int i = 0; i < cbSTyp.Items.Count; i++)
            {
                DataRowView row = (DataRowView)cbSTyp.Items[i];
                if (m_Material.STyp == (eMWSTyp)row["ID"])
                {
                    cbSTyp.SelectedItem = cbSTyp.Items[i];
                    return;
                }
            }

            // default: 1st item
            if (cbSTyp.Items.Count > 0)
            {
                cbSTyp.SelectedItem = cbSTyp.Items[0];
            }
        }

        /// <summary>
        /// Shows only the types of the stored stone kind; if the table is missing or the filter
        /// fails, the exception is swallowed and the previous list stays bound.
        /// </summary>
        private void FillTyp(eMWSTyp STyp)
        {
            try
            {
                DataView dv = new DataView(m_ds.Tables["Steintypen"]);
                // For example, a stored kind with the value 2 gives the filter "ArtID=2".
                dv.RowFilter = "ArtID=" + ((int)m_Material.STyp).ToString();

                cbTyp.DataSource = dv;
                cbTyp.DisplayMember = "Name";
            }
            catch 
            {
                // do nothing
            }
        }

        /// <summary>
        /// Same pattern as SelectSTyp, matching the Typ column against the stored type.
        /// </summary>
        private void SelectTyp()
        {
            // try to select remembered item
            for (int i = 0; i < cbTyp.Items.Count; i++)
            {
                DataRowView row = (DataRowView)cbTyp.Items[i];
                if (m_Material.Typ == (eMWTyp)row["Typ"])
                {
                    cbTyp.SelectedItem = cbTyp.Items[i];
                    return;
                }
            }

            // default: 1st item
            if (cbTyp.Items.Count > 0)
            {
                cbTyp.SelectedItem = cbTyp.Items[0];
            }
        }

        //--------------------------------
        // Fill down list "StFk"
        //--------------------------------
        private void FillStFk()
        {
            // The class value itself is the display text.
            cbStFk.DataSource = m_ds.Tables["Steinfestigkeitsklassen"];
            cbStFk.DisplayMember = "StFk";
        }
        
        /// <summary>
        /// Matches the StFk column, or falls back to the first row.
        /// </summary>
        private void SelectStFk()
        {
          // try to select remembered item
          for (int i = 0; i < cbStFk.Items.Count; i++)
          {
            DataRowView row = (DataRowView)cbStFk.Items[i];
            if (m_Material.StFk == (eMWStFk)row["StFk"])
            {
              cbStFk.SelectedItem = cbStFk.Items[i];
              return;
            }
          }

          if (cbStFk.Items.Count > 0)
          {
            cbStFk.SelectedItem = cbStFk.Items[0];
          }
        }

        //--------------------------------
        // Fill down list "RK"
        //--------------------------------
        private void FillRk()
        {
            // Density classes are shown by their Name column.
            cbRk.DataSource = m_ds.Tables["Rohdichteklassen"];
            cbRk.DisplayMember = "Name";
        }
        
        /// <summary>
        /// Matches the Rk column, or falls back to the first row.
        /// </summary>
        private void SelectRk()
        {
          // try to select remembered item
          for (int i = 0; i < cbRk.Items.Count; i++)
          {
            DataRowView row = (DataRowView)cbRk.Items[i];
            if (m_Material.Rk == (eMWRk)row["Rk"])
            {
              cbRk.SelectedItem = cbRk.Items[i];
              return;
            }
          }

          // default: 1st item
          if (cbRk.Items.Count > 0)
          {
            cbRk.SelectedItem = cbRk.Items[0];
          }
        }

        //--------------------------------
        // Fill down list "MG"
        //--------------------------------
        private void FillMG()
        {
            // Mortar groups are shown by their Name column.
            cbMG.DataSource = m_ds.Tables["Mörtelgruppen"];
            cbMG.DisplayMember = "Name";
        }

        /// <summary>
        /// Matches the MG column, or falls back to the first row.
        /// </summary>
        private void SelectMG()
        {
            // try to select remembered item
            for (int i = 0; i < cbMG.Items.Count; i++)
            {
                DataRowView row = (DataRowView)cbMG.Items[i];
                if (m_Material.MG == (eMWMG)row["MG"])
                {
                    cbMG.SelectedItem = cbMG.Items[i];
                    return;
                }
            }

            // default: 1st item
            if (cbMG.Items.Count > 0)
            {
                cbMG.SelectedItem = cbMG.Items[0];
            }
        }
        #endregion

        /// <summary>
        /// Rebuilds the material name and shows the current output values of the material; Change
        /// fires only once initialization is complete.
        /// </summary>
        private void SetModified()
        {

            #region description as string

            // Writes the generated name into the material and the description box in one step.
            string szDesc = m_Material.Name = GetName();
            Description.Text = szDesc;
            #endregion

            #region output values
			EMod.Value = m_Material.Ek;

            if(m_Material.Norm == eMWNorm.DIN_1053_1)
                fk.Value = m_Material.Sigma0;
			else
				fk.Value = m_Material.fk;

			Gamma.Value = m_Material.Gamma;

            #endregion

            if (m_initialized)
                OnChange();
        }

        /// <summary>
        /// Builds the name from four lookups joined by "-": type name, strength class, mortar
        /// group, density class; for example type name "A", class 12, group 2 and density 1.4 give
        /// "A-12-2-1.4". The type is searched in the whole Steintypen table, not only in the
        /// selected kind. Any missing row makes the [0] index throw, and the name becomes empty.
        /// </summary>
        private string GetName()
        {
            string szName;
            try
            {
                szName = m_ds.Tables["Steintypen"].Select("Typ=" + ((int)m_Material.Typ).ToString())[0]["Name"].ToString();
                szName += "-";
                szName += m_ds.Tables["Steinfestigkeitsklassen"].Select("StFk=" + ((int)m_Material.StFk).ToString())[0]["StFk"].ToString();
                szName += "-";
				szName += m_ds.Tables["Mörtelgruppen"].Select("MG=" + ((int)m_Material.MG).ToString())[0]["MG"].ToString();
				szName += "-";
				szName += m_ds.Tables["Rohdichteklassen"].Select("Rk=" + ((int)m_Material.Rk).ToString())[0]["Rk"].ToString();
			}
            catch
            {
                szName = "";
            }
            return szName;
        }

        /// <summary>
        /// Checking the box saves the current mortar group in prevMG and selects the DM row;
        /// clearing it selects the row equal to prevMG. Each selection fires
        /// cbMG_SelectedIndexChanged, which updates the material. Nothing happens during a refresh
        /// or when no matching row exists.
        /// </summary>
        private void checkPlan_CheckedChanged(object sender, EventArgs e)
        {
          if(m_initialized)
          {// select MG = DM, or restore the previous one
           for (int i = 0; i < cbMG.Items.Count; i++)
           {
             DataRowView row = (DataRowView)cbMG.Items[i];
             if (checkPlan.Checked)
             {
                if ((eMWMG)row["MG"] == eMWMG.MGDM)
                {
                   prevMG = m_Material.MG;
                   cbMG.SelectedItem = cbMG.Items[i];
                   return;
                }
            }
            else
            {
               if ((eMWMG)row["MG"]== prevMG)
               {
                   cbMG.SelectedItem = cbMG.Items[i];
                   return;
               }
            }
          }
         }
        }

        #region fire events

        /// <summary>
        /// Raising an event with no subscriber throws NullReferenceException; it is caught here, so
        /// m_Changed stays false when nobody listens.
        /// </summary>
        private void OnChange()
        {
            try
            {
                Change(this, new EventArgs());
                m_Changed = true;
            }
            catch
            {
                // do nothing
            }
        }

        /// <summary>
        /// Status bar text is optional; a missing handler is caught and ignored.
        /// </summary>
        private void OnUpdateStatusbar(string Text)
        {
            try
            {
                UpdateStatusbar(this, new UpdateStatusbarEventArgs(Text));
            }
            catch
            {
                // do nothing
            }
        }

        /// <summary>
        /// m_ds is passed by ref so the handler can supply or replace it; with no handler it keeps
        /// its previous value, which is null on the first call.
        /// </summary>
        private void OnGetDataSet()
        {
            try
            {
                GetDataSet(this, ref m_ds);
            }
            catch
            {
                // do nothing
            }
        }

        #endregion

        #endregion

        #region event handlers
        /// <summary>
        /// The status text is shown even during a refresh. After a user change, the new kind is
        /// stored first, because FillTyp filters on the stored kind; the type list is then rebuilt
        /// and the stored type is reselected, or the first row is used.
        /// </summary>
        private void cbSTyp_SelectedIndexChanged(object sender, EventArgs e)
        {
            DataRowView row = (DataRowView)cbSTyp.SelectedItem;
            eMWSTyp STyp = (eMWSTyp)row["ID"];

            string szText = "Steinart " + (string)row["Name"];
            OnUpdateStatusbar(szText);

            if (m_initialized)
            {
                m_Material.STyp = STyp;
                FillTyp(STyp);
                SelectTyp();
                SetModified();
            }
        }
        
        /// <summary>
        /// Stores the type name along with the type value.
        /// </summary>
        private void cbTyp_SelectedIndexChanged(object sender, EventArgs e)
        {
            DataRowView row = (DataRowView)cbTyp.SelectedItem;
            eMWTyp Typ = (eMWTyp)row["Typ"];

            string szText = "Steintyp " + (string)row["Name"];
            OnUpdateStatusbar(szText);

            if (m_initialized)
            {
                m_Material.Typ = Typ;
                m_Material.TypName = (string)row["Name"];
                SetModified();
            }
        }

        /// <summary>
        /// Updates the strength class, then the name and outputs.
        /// </summary>
        private void cbStFk_SelectedIndexChanged(object sender, EventArgs e)
        {
            DataRowView row = (DataRowView)cbStFk.SelectedItem;
            eMWStFk StFk = (eMWStFk)row["StFk"];

            string szText = "Steinfestigkeitsklasse " + row["StFk"].ToString();
            OnUpdateStatusbar(szText);

            if (m_initialized)
            {
                m_Material.StFk = StFk;
                SetModified();
            }
        }

        /// <summary>
        /// Updates the density class, then the name and outputs.
        /// </summary>
        private void cbRk_SelectedIndexChanged(object sender, EventArgs e)
        {
            DataRowView row = (DataRowView)cbRk.SelectedItem;
            eMWRk Rk = (eMWRk)row["Rk"];

            string szText = "Rohdichteklasse " + row["Rk"].ToString();
            OnUpdateStatusbar(szText);

            if (m_initialized)
            {
                m_Material.Rk = Rk;
                SetModified();
            }
        }

        /// <summary>
        /// Keeps the plan-stone box in step with the group: DM checks it, and any other group
        /// clears it. A change of state raises checkPlan_CheckedChanged.
        /// </summary>
        private void cbMG_SelectedIndexChanged(object sender, EventArgs e)
        {
            DataRowView row = (DataRowView)cbMG.SelectedItem;
            eMWMG MG = (eMWMG)row["MG"];

            string szText = "Mörtelgruppe " + row["MG".ToString()];
            OnUpdateStatusbar(szText);

            if (m_initialized)
            {
                m_Material.MG = MG;
                SetModified();

                // Planstein löschen (für MG DM setzen!)
                if (MG == eMWMG.MGDM)
                  checkPlan.Checked = true;
                else
                  checkPlan.Checked = false;
            }
        }

        /// <summary>
        /// Shared Enter handler wired to every input and output control; it picks the status bar
        /// text by the control's Name. Unknown names clear the status bar.
        /// </summary>
        private void ControlEnter(object sender, EventArgs e)
        {
            Control o = (Control)sender;
            switch (o.Name)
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
                    OnUpdateStatusbar(Properties.Resources.CTL_MAT_NORM_DIN_TXT_PLAN_MSG);
                    break;
                case "Description":
                case "EMod":
                case "fk":
				case "Gamma":
                    // Text boxes show their own Message, which Localize sets per norm for the
                    // output boxes.
                    OnUpdateStatusbar(((FLTextBox)sender).Message);
                    break;
                default:
                    OnUpdateStatusbar("");
                    break;
            }
        }
        #endregion
    }
}
