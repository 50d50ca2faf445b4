/*
 * Edits a CMWMaterial masonry record held in m_Material. DataRefresh fills five combo boxes with
 * fixed option lists, selects the entries that match the material, copies the name, fb, fm and
 * Gamma into input boxes, and then lets SetModified show Ek, Gk, fk and fvk0 as read back from the
 * material. After loading, combo and Validated handlers write each edit straight into m_Material
 * and call SetModified, which raises Change only once m_initialized is true. QueryShow loads the
 * controls and QueryHide writes every field back, so Material must be set before either is called.
 */
#region Using Directives

using System;
using System.Data;
using System.Windows.Forms;
using JALDERO.Forms.Interfaces;
using JALDERO.Forms.Messages;
using Zennelia.MWLib.Helper;
using Zennelia.MWLib.Properties;

#endregion

namespace Zennelia.MWLib.Material
{
    sealed partial class ctlMaterialMasonryNormENAT : UserControl, IFLUserControl
    {
        /// <summary>
        /// Kept false while DataRefresh fills and selects the combos, so the SelectedIndexChanged
        /// events those steps fire neither write back into the material nor raise Change; it is set
        /// true only at the end of DataRefresh.
        /// </summary>
        private bool m_initialized;
        /// <summary>
        /// Set only inside OnChange, after a Change handler has returned without throwing; nothing
        /// in this class sets it back to false.
        /// </summary>
        private bool m_Changed;
        /// <summary>
        /// The edited object is changed in place. DataRefresh, DataUpdate and the handlers all
        /// dereference it without a null check.
        /// </summary>
        private CMWMaterial m_Material;
        private DataSet m_ds;

        public ctlMaterialMasonryNormENAT()
        {
            // The combo boxes stay empty until DataRefresh runs their Fill methods.
            InitializeComponent();
        }

        #region Properties

        /// <summary>
        /// This property and the other Can properties below report false, and the matching edit
        /// command methods return at once.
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
        /// Stays false until OnChange has raised Change successfully at least once.
        /// </summary>
        public bool Changed
        {
            get { return m_Changed; }
        }

        /// <summary>
        /// The setter only stores the reference. The controls show the new material only after
        /// QueryShow or UpdateData(false).
        /// </summary>
        public CMWMaterial Material
        {
            get { return m_Material; }
            set { m_Material = value; }
        }

        #endregion

        #region Edit Commands
        /// <summary>
        /// Like the other edit commands in this region, this returns at once, in line with the Can
        /// properties that report false.
        /// </summary>
        public void AddNew()
        {
            return;
        }

        public void Edit()
        {
            return;
        }

        public void Undo()
        {
            return;
        }

        public void Copy()
        {
            return;
        }

        public void Cut()
        {
            return;
        }

        public void Paste()
        {
            return;
        }

        public void Delete()
        {
            return;
        }
        #endregion
        #region IFLUserControl Elements
        //////////////////////////////////////////////////////
        // Localize

        public void Localize()
        {

            // Replaces the German designer captions with resource strings. For the text boxes,
            // Remark is the visible label and Message is the text that the TextBoxMessage handlers
            // send to the status bar.
            grpInputParam.Text = Resources.CTL_MAT_NORM_EN_AT_FRAME_PARAM;
            grpInputValues.Text = Resources.CTL_MAT_NORM_EN_AT_FRAME_INPUT;
            grpOutputValues.Text = Resources.CTL_MAT_NORM_EN_AT_FRAME_OUTPUT;
            lbSTyp.Text = Resources.CTL_MAT_NORM_EN_AT_LBSTYP;
            lbCategory.Text = Resources.CTL_MAT_NORM_EN_AT_LBCAT;
            lbGroup.Text = Resources.CTL_MAT_NORM_EN_AT_LBGROUP;
            lbMortarType.Text = Resources.CTL_MAT_NORM_EN_AT_LBMTYP;
            lbMG.Text = Resources.CTL_MAT_NORM_EN_AT_LBMG;
            Description.Remark = Resources.CTL_MAT_NORM_EN_AT_TXT_NAME;
            Description.Message = Resources.CTL_MAT_NORM_EN_AT_TXT_NAME_MSG;
            fb.Remark = Resources.CTL_MAT_NORM_EN_AT_TXT_FB;
            fb.Message = Resources.CTL_MAT_NORM_EN_AT_TXT_FB_MSG;
            fm.Remark = Resources.CTL_MAT_NORM_EN_AT_TXT_FM;
            fm.Message = Resources.CTL_MAT_NORM_EN_AT_TXT_FM_MSG;
            Gamma.Remark = Resources.CTL_MAT_NORM_EN_AT_TXT_GAMMA;
            Gamma.Message = Resources.CTL_MAT_NORM_EN_AT_TXT_GAMMA_MSG;
            Ek.Remark = Resources.CTL_MAT_NORM_EN_AT_TXT_EK;
            Ek.Message = Resources.CTL_MAT_NORM_EN_AT_TXT_EK_MSG;
            Gk.Remark = Resources.CTL_MAT_NORM_EN_AT_TXT_GK;
            Gk.Message = Resources.CTL_MAT_NORM_EN_AT_TXT_GK_MSG;
            fk.Remark = Resources.CTL_MAT_NORM_EN_AT_TXT_FK;
            fk.Message = Resources.CTL_MAT_NORM_EN_AT_TXT_FK_MSG;
            fvk0.Remark = Resources.CTL_MAT_NORM_EN_AT_TXT_FVK0;
            fvk0.Message = Resources.CTL_MAT_NORM_EN_AT_TXT_FVK0_MSG;

        }

        //////////////////////////////////////////////////////
        // SetLayout
        public void SetLayout()
        {


        }

        //////////////////////////////////////////////////////
        // Cancel

        public void Cancel()
        {

        }

        //////////////////////////////////////////////////////
        // QueryShow

        public bool QueryShow()
        {
            // Reloads every control from m_Material each time the control is shown.
            return UpdateData(false);
        }

        public bool QueryHide()
        {
            // Writes the controls back into m_Material. The result is false when cbSTyp has no
            // selection, and in that case nothing is written.
            return UpdateData(true);
        }

        /// <summary>
        /// A Flag of true copies controls into the material; false copies the material into the
        /// controls.
        /// </summary>
        public bool UpdateData(bool Flag)
        {
            if (Flag)
                return DataUpdate();
            return DataRefresh();
        }
        #endregion

        #region IFLUserControl Events
        public event UpdateToolbarEventHandler UpdateToolbar;

        public event UpdateStatusbarEventHandler UpdateStatusbar;
        public event ChangeEventHandler Change;
        #endregion
        #region ProcessTabKey
        public bool ProcessTabKey()
        {
            // Moves forward through tab stops and nested controls without wrapping, so it returns
            // false once no further control can take focus.
            return this.SelectNextControl(this.ActiveControl, true, true, true, false);
        }
        #endregion
        #region Private Elements

        private bool DataRefresh()
        {
            // Blocks the write-back handlers while the combos are rebuilt.
            m_initialized = false;

            // Each Fill clears its list before adding items, and the Select after it picks the
            // material's value. FillGroup reads m_Material.NA, so the group list depends on the
            // material's national annex setting.
            FillSTyp();
            SelectSTyp();
            FillCategory();
            SelectCategory();
            FillGroup();
            SelectGroup();
            FillMortar();
            SelectMortar();
            FillMortarType();
            SelectMortarType();

            // The input values are copied after the combos so that every list already has a
            // selection.
            Description.Text = m_Material.Name;
            fb.Value = m_Material.fb;
            fm.Value = m_Material.fm;
            Gamma.Value = m_Material.Gamma;
            // Refreshes the output boxes; no Change is raised here because m_initialized is still
            // false.
            SetModified();
            m_initialized = true;
            return true;
        }
        private bool DataUpdate()
        {
            // Only cbSTyp is tested. After DataRefresh every combo has a selection, because each
            // Select method falls back to the first item, so the other casts find an item.
            if (cbSTyp.SelectedItem != null)
            {
                m_Material.STyp = (eMWSTyp)(((ObjectHelper)cbSTyp.SelectedItem).Index);
                m_Material.Category = (eMWCategory)(((ObjectHelper)cbCategory.SelectedItem).Index);
                // The group is stored as a plain int (1 to 4), not as an enum.
                m_Material.Group = ((ObjectHelper)cbGroup.SelectedItem).Index;
                m_Material.MortarType = (eMWMortarType)(((ObjectHelper)cbMortarType.SelectedItem).Index);
                m_Material.MG = (eMWMG)(((ObjectHelper)cbMG.SelectedItem).Index);
                // These values are written whether or not their boxes report Changed.
                m_Material.fb = fb.Value;
                m_Material.fm = fm.Value;
                m_Material.Gamma = Gamma.Value;
                return true;
            }
            return false;
        }

        private void FillSTyp()
        {
            cbSTyp.Items.Clear();
            // Each ObjectHelper pairs a display text with the enum's int value. The Select methods
            // match on that Index, so the list order matters only for which item serves as the
            // fallback.
            cbSTyp.Items.Add(new ObjectHelper(Resources.MAT_EN_STYP_MAUERZIEGEL, (int)eMWSTyp.Mauerziegel));
            cbSTyp.Items.Add(new ObjectHelper(Resources.MAT_EN_STYP_KS, (int)eMWSTyp.Kalksandsteine));
            cbSTyp.Items.Add(new ObjectHelper(Resources.MAT_EN_STYP_BTN, (int)eMWSTyp.Normalbetonsteine));
            cbSTyp.Items.Add(new ObjectHelper(Resources.MAT_EN_STYP_LB, (int)eMWSTyp.Leichtbetonsteine));
            cbSTyp.Items.Add(new ObjectHelper(Resources.MAT_EN_STYP_PB, (int)eMWSTyp.Porenbetonsteine));
            cbSTyp.Items.Add(new ObjectHelper(Resources.MAT_EN_STYP_BTNW, (int)eMWSTyp.Betonwerksteine));
            cbSTyp.Items.Add(new ObjectHelper(Resources.MAT_EN_STYP_NWS, (int)eMWSTyp.Naturwerksteine));
        }
        private void SelectSTyp()
        {
            for (int i = 0; i < cbSTyp.Items.Count; i++)
            {
                ObjectHelper tItem = (ObjectHelper)cbSTyp.Items[i];
                if ((int)m_Material.STyp == tItem.Index)
                {
                    cbSTyp.SelectedItem = cbSTyp.Items[i];
                    return;
                }
            }
            // When the material's value matches no item, the first item is shown. The material
            // itself keeps its old value until DataUpdate writes the shown item back.
            if (0 < cbSTyp.Items.Count)
            {
                cbSTyp.SelectedItem = cbSTyp.Items[0];
            }
        }
        private void FillCategory()
        {
            cbCategory.Items.Clear();
            cbCategory.Items.Add(new ObjectHelper(Resources.MAT_EN_CAT_I, (int)eMWCategory.Category_I));
            cbCategory.Items.Add(new ObjectHelper(Resources.MAT_EN_CAT_II, (int)eMWCategory.Category_II));
        }
        private void SelectCategory()
        {
            for (int i = 0; i < cbCategory.Items.Count; i++)
            {
                ObjectHelper tItem = (ObjectHelper)cbCategory.Items[i];
                if ((int)m_Material.Category == tItem.Index)
                {
                    cbCategory.SelectedItem = cbCategory.Items[i];
                    return;
                }
            }
            if (0 < cbCategory.Items.Count)
            {
                cbCategory.SelectedItem = cbCategory.Items[0];
            }
        }
        private void FillGroup()
        {
            cbGroup.Items.Clear();
            // For NA_BS_EN_1996 only groups 1 and 2 are offered; for any other annex, 1 to 4. For
            // example, Group 3 with NA_BS_EN_1996 finds no match, so group 1 is shown and is
            // stored on QueryHide.
            eMWNA tNA = m_Material.NA;

            if (eMWNA.NA_BS_EN_1996 == tNA)
            {
                cbGroup.Items.Add(new ObjectHelper(Resources.MAT_EN_GROUP_1, 1));
                cbGroup.Items.Add(new ObjectHelper(Resources.MAT_EN_GROUP_2, 2));
                }
            else
            {
                cbGroup.Items.Add(new ObjectHelper(Resources.MAT_EN_GROUP_1, 1));
                cbGroup.Items.Add(new ObjectHelper(Resources.MAT_EN_GROUP_2, 2));
                cbGroup.Items.Add(new ObjectHelper(Resources.MAT_EN_GROUP_3, 3));
                cbGroup.Items.Add(new ObjectHelper(Resources.MAT_EN_GROUP_4, 4));
            }
        }
        private void SelectGroup()
        {
            for (int i = 0; i < cbGroup.Items.Count; i++)
            {
                ObjectHelper tItem = (ObjectHelper)cbGroup.Items[i];
                if (m_Material.Group == tItem.Index)
                {
                    cbGroup.SelectedItem = cbGroup.Items[i];
                    return;
                }
            }
            if (0 < cbGroup.Items.Count)
            {
                cbGroup.SelectedItem = cbGroup.Items[0];
            }
        }
        private void FillMortar()
        {
            // Despite the method name, this fills cbMG, the mortar group list. The mortar type
            // list is filled by FillMortarType.
            cbMG.Items.Clear();
            cbMG.Items.Add(new ObjectHelper(Resources.MAT_EN_MOTAR_GP, (int)eMWMG.MGI));
            cbMG.Items.Add(new ObjectHelper(Resources.MAT_EN_MOTAR_TL, (int)eMWMG.MGDM));
            cbMG.Items.Add(new ObjectHelper(Resources.MAT_EN_MOTAR_LW_1, (int)eMWMG.MGLM21));
            cbMG.Items.Add(new ObjectHelper(Resources.MAT_EN_MOTAR_LW_2, (int)eMWMG.MGLM36));
        }
        private void SelectMortar()
        {
            for (int i = 0; i < cbMG.Items.Count; i++)
            {
                ObjectHelper tItem = (ObjectHelper)cbMG.Items[i];
                if ((int)m_Material.MG == tItem.Index)
                {
                    cbMG.SelectedItem = cbMG.Items[i];
                    return;
                }
            }
            if (0 < cbMG.Items.Count)
            {
                cbMG.SelectedItem = cbMG.Items[0];
            }
        }
        private void FillMortarType()
        {
            cbMortarType.Items.Clear();
            cbMortarType.Items.Add(new ObjectHelper(Resources.MAT_EN_MOTARTYPE_R, (int)eMWMortarType.Prescibed));
            cbMortarType.Items.Add(new ObjectHelper(Resources.MAT_EN_MOTARTYPE_E, (int)eMWMortarType.Designed));
        }
        private void SelectMortarType()
        {
            for (int i = 0; i < cbMortarType.Items.Count; i++)
            {
                ObjectHelper tItem = (ObjectHelper)cbMortarType.Items[i];
                if ((int)m_Material.MortarType == tItem.Index)
                {
                    cbMortarType.SelectedItem = cbMortarType.Items[i];
                    return;
                }
            }
            if (0 < cbMortarType.Items.Count)
            {
                cbMortarType.SelectedItem = cbMortarType.Items[0];
            }
        }

        /// <summary>
        /// Reads the derived values from the material into the locked output boxes after each input
        /// change, so they follow the current inputs.
        /// </summary>
        private void SetModified()
        {
            Ek.Value = m_Material.Ek;
            Gk.Value = m_Material.Gk;
            fk.Value = m_Material.fk;
            fvk0.Value = m_Material.fvk0;
            if (m_initialized)
            {
                OnChange();
            }
        }
        /// <summary>
        /// When Change has no subscribers it is null, so the call throws. The empty catch swallows
        /// that, and m_Changed then stays false.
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
        /// This uses the same pattern as OnChange: with no UpdateStatusbar subscriber, the call
        /// throws and the exception is swallowed.
        /// </summary>
        private void OnUpdateStatusbar(string Text)
        {
            try
            {
                UpdateStatusbar(this, new UpdateStatusbarEventArgs(Text));
            }
            catch { }

        }
        #endregion
        #region Control Events

        /// <summary>
        /// Each combo handler writes its selection into the material at once and refreshes the
        /// outputs, but only after loading has finished.
        /// </summary>
        private void cbSTyp_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (m_initialized && cbSTyp.SelectedItem != null)
            {
                m_Material.STyp = (eMWSTyp)(((ObjectHelper)cbSTyp.SelectedItem).Index);
                SetModified();
            }
        }
        private void cbCategory_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (m_initialized && cbCategory.SelectedItem != null)
            {
                m_Material.Category = (eMWCategory)(((ObjectHelper)cbCategory.SelectedItem).Index);
                SetModified();
            }

        }
        private void cbGroup_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (m_initialized && cbGroup.SelectedItem != null)
            {
                m_Material.Group = ((ObjectHelper)cbGroup.SelectedItem).Index;
                SetModified();
            }

        }
        private void cbMotarType_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (m_initialized && cbMortarType.SelectedItem != null)
            {
                m_Material.MortarType = (eMWMortarType)(((ObjectHelper)cbMortarType.SelectedItem).Index);
                SetModified();
            }

        }
        private void cbMG_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (m_initialized && cbMG.SelectedItem != null)
            {
                m_Material.MG = (eMWMG)(((ObjectHelper)cbMG.SelectedItem).Index);
                SetModified();
            }
        }
        /// <summary>
        /// Chooses the status text by the control's Name string, so a renamed combo silently gets
        /// no status text.
        /// </summary>
        private void ControlEnter(object sender, EventArgs e)
        {
            Control tControl = (Control)sender;

            switch (tControl.Name)
            {
                case "cbSTyp":
                    OnUpdateStatusbar(Resources.CTL_MAT_NORM_EN_AT_CBSTYP);
                    break;
                case "cbCategory":
                    OnUpdateStatusbar(Resources.CTL_MAT_NORM_EN_AT_CBCAT);
                    break;
                case "cbGroup":
                    OnUpdateStatusbar(Resources.CTL_MAT_NORM_EN_AT_CBGROUP);
                    break;
                case "cbMortarType":
                    OnUpdateStatusbar(Resources.CTL_MAT_NORM_EN_AT_CBMTYP);
                    break;
                case "cbMG":
                    OnUpdateStatusbar(Resources.CTL_MAT_NORM_EN_AT_CBMG);
                    break;
            }
        }

        /// <summary>
        /// Each TextBoxMessage handler forwards its box's Message, which Localize sets from
        /// resources.
        /// </summary>
        private void Description_TextBoxMessage(object sender, JALDERO.Forms.TextBox.TextBoxMessageEventArgs e)
        {

            OnUpdateStatusbar(Description.Message);
        }

        /// <summary>
        /// Only the name is stored. SetModified is not called, so this edit raises no Change.
        /// </summary>
        private void Description_Validated(object sender, EventArgs e)
        {
            if (Description.Changed)
            {
                m_Material.Name = Description.Text;
            }
        }

        private void fb_TextBoxMessage(object sender, JALDERO.Forms.TextBox.TextBoxMessageEventArgs e)
        {
            OnUpdateStatusbar(fb.Message);
        }

        /// <summary>
        /// The value is stored only when the box reports a change, and then the derived output
        /// values are reloaded.
        /// </summary>
        private void fb_Validated(object sender, EventArgs e)
        {
            if (fb.Changed)
            {
                m_Material.fb = fb.Value;
                SetModified();
            }
        }

        private void fm_TextBoxMessage(object sender, JALDERO.Forms.TextBox.TextBoxMessageEventArgs e)
        {
            OnUpdateStatusbar(fm.Message);
        }

        private void fm_Validated(object sender, EventArgs e)
        {
            if (fm.Changed)
            {
                m_Material.fm = fm.Value;
                SetModified();
            }
        }

        private void Gamma_TextBoxMessage(object sender, JALDERO.Forms.TextBox.TextBoxMessageEventArgs e)
        {
            OnUpdateStatusbar(Gamma.Message);
        }

        /// <summary>
        /// Unlike fb and fm, this stores the value without calling SetModified, so the outputs are
        /// not reloaded and Change is not raised.
        /// </summary>
        private void Gamma_Validated(object sender, EventArgs e)
        {
            if (Gamma.Changed)
            {
                m_Material.Gamma = Gamma.Value;
            }
        }

        private void Ek_TextBoxMessage(object sender, JALDERO.Forms.TextBox.TextBoxMessageEventArgs e)
        {
            OnUpdateStatusbar(Ek.Message);
        }

        private void Gk_TextBoxMessage(object sender, JALDERO.Forms.TextBox.TextBoxMessageEventArgs e)
        {
            OnUpdateStatusbar(Gk.Message);
        }

        private void fk_TextBoxMessage(object sender, JALDERO.Forms.TextBox.TextBoxMessageEventArgs e)
        {
            OnUpdateStatusbar(fk.Message);
        }

        private void fvk0_TextBoxMessage(object sender, JALDERO.Forms.TextBox.TextBoxMessageEventArgs e)
        {
            OnUpdateStatusbar(fvk0.Message);
        }
        #endregion

        private void Gk_Load(object sender, EventArgs e)
        {

        }
    }
}
