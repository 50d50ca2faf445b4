/*
 * A Windows Forms user control for picking a masonry product. The user chooses a producer, a
 * product, the entries in cbStFk, cbRk and cbMG, and the selection is written into a CMWMaterial
 * while the derived values appear in three output boxes. The host supplies the DataSet through
 * GetDataSet and drives the control through QueryShow, which localizes and runs DataRefresh, and
 * QueryHide, which runs DataUpdate. Selecting an entry refills the lists that depend on it, then
 * SetModified copies values from the Materialdaten row into the material and the output boxes. The
 * shared flag m_initialized keeps programmatic list filling from running these handler cascades
 * and from raising Change.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using JALDERO.Forms.TextBox;
using JALDERO.Forms.Messages;

namespace Zennelia.MWLib.Material
{
    /// <summary>
    /// Implements IFLUserControl so the host can drive it. Every editing capability below reports
    /// false and the matching command methods are empty, so the only real entry points are
    /// QueryShow, QueryHide, UpdateData and ProcessTabKey, plus the Material property and the four
    /// events.
    /// </summary>
    internal sealed class ctlMaterialMasonryApproval : UserControl , JALDERO.Forms.Interfaces.IFLUserControl
    {
        #region Member

        /// <summary>
        /// Nothing in the shown code assigns this container, so Dispose only disposes it when some
        /// other path has created it.
        /// </summary>
        private IContainer components;

        private GroupBox grbInputValues;
        private ComboBox cbProducers;
        private Label lbProducer;
        private ComboBox cbStFk;
        private ComboBox cbProducts;
        private ComboBox cbRk;
        private ComboBox cbMG;
        private Label lbProducts;
        private Label lbStFk;
        private Label lbRk;
        private Label lbMG;
        private GroupBox grpOutputValues;
        private JALDERO.Forms.TextBox.FLTextBoxDouble Gamma;
        private JALDERO.Forms.TextBox.FLTextBoxDouble EMod;
        private JALDERO.Forms.TextBox.FLTextBoxDouble fk;
        private Button btnText;
        private Label ZulNo_Title;
        private Label ZulNo;

        /// <summary>
        /// False while DataRefresh fills and selects the combo boxes, true afterwards. Assigning
        /// DataSource or SelectedItem raises SelectedIndexChanged, and the handlers check this flag
        /// so they neither cascade nor call SetModified during that setup. The cbStFk, cbRk and
        /// cbMG handlers still post statusbar text whatever its value.
        /// </summary>
        private bool m_initialized;
        private bool m_Changed;
        /// <summary>
        /// The material being edited; it is read and written in place. It must be assigned through
        /// Material before QueryShow, because Localize and DataRefresh dereference it without a
        /// null check.
        /// </summary>
        private CMWMaterial m_Material;
        /// <summary>
        /// Filled by the host through GetDataSet, which receives it by ref and may replace it. It
        /// must provide the tables Hersteller, Produkte, Steinfestigkeitsklassen, Rohdichteklassen,
        /// Mörtelgruppen and Materialdaten under exactly these names.
        /// </summary>
        private DataSet m_ds;
        
        #endregion

        #region Dispose

        /// <summary>
        /// Standard dispose pattern: only on an explicit dispose is the component container
        /// released, and then the base class tears down the child controls.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        #endregion

        #region Designer Code

        /// <summary>
        /// Builds the layout. The input group is docked to the top and holds five drop-down-list
        /// combo boxes with labels, the approval-number label and the notes button. The output
        /// group fills the rest and holds three FLTextBoxDouble boxes. Each combo routes
        /// SelectedIndexChanged to its handler and Enter to ControlEnter, and each output box
        /// routes TextBoxMessage to the statusbar relay.
        /// </summary>
        private void InitializeComponent()
        {
            this.grbInputValues = new System.Windows.Forms.GroupBox();
            this.ZulNo = new System.Windows.Forms.Label();
            this.ZulNo_Title = new System.Windows.Forms.Label();
            this.btnText = new System.Windows.Forms.Button();
            this.cbProducers = new System.Windows.Forms.ComboBox();
            this.lbProducer = new System.Windows.Forms.Label();
            this.cbStFk = new System.Windows.Forms.ComboBox();
            this.cbProducts = new System.Windows.Forms.ComboBox();
            this.cbRk = new System.Windows.Forms.ComboBox();
            this.cbMG = new System.Windows.Forms.ComboBox();
            this.lbProducts = new System.Windows.Forms.Label();
            this.lbStFk = new System.Windows.Forms.Label();
            this.lbRk = new System.Windows.Forms.Label();
            this.lbMG = new System.Windows.Forms.Label();
            this.grpOutputValues = new System.Windows.Forms.GroupBox();
            this.Gamma = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.EMod = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.fk = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.grbInputValues.SuspendLayout();
            this.grpOutputValues.SuspendLayout();
            this.SuspendLayout();
            // 
            // grbInputValues
            // 
            this.grbInputValues.Controls.Add(this.ZulNo);
            this.grbInputValues.Controls.Add(this.ZulNo_Title);
            this.grbInputValues.Controls.Add(this.btnText);
            this.grbInputValues.Controls.Add(this.cbProducers);
            this.grbInputValues.Controls.Add(this.lbProducer);
            this.grbInputValues.Controls.Add(this.cbStFk);
            this.grbInputValues.Controls.Add(this.cbProducts);
            this.grbInputValues.Controls.Add(this.cbRk);
            this.grbInputValues.Controls.Add(this.cbMG);
            this.grbInputValues.Controls.Add(this.lbProducts);
            this.grbInputValues.Controls.Add(this.lbStFk);
            this.grbInputValues.Controls.Add(this.lbRk);
            this.grbInputValues.Controls.Add(this.lbMG);
            this.grbInputValues.Dock = System.Windows.Forms.DockStyle.Top;
            this.grbInputValues.Location = new System.Drawing.Point(0, 5);
            this.grbInputValues.Name = "grbInputValues";
            this.grbInputValues.Size = new System.Drawing.Size(425, 176);
            this.grbInputValues.TabIndex = 0;
            this.grbInputValues.TabStop = false;
            this.grbInputValues.Text = "Mauerwerksparameter";
            // 
            // ZulNo
            // 
            this.ZulNo.Anchor = ((AnchorStyles)(AnchorStyles.Top | AnchorStyles.Right));
            this.ZulNo.AutoSize = true;
            this.ZulNo.Location = new System.Drawing.Point(323, 90);
            this.ZulNo.Name = "ZulNo";
            this.ZulNo.Size = new System.Drawing.Size(0, 13);
            this.ZulNo.TabIndex = 13;
            this.ZulNo.TextAlign = System.Drawing.ContentAlignment.TopRight;
            // 
            // ZulNo_Title
            // 
            this.ZulNo_Title.AutoSize = true;
            this.ZulNo_Title.Location = new System.Drawing.Point(280, 70);
            this.ZulNo_Title.Name = "ZulNo_Title";
            this.ZulNo_Title.Size = new System.Drawing.Size(101, 13);
            this.ZulNo_Title.TabIndex = 12;
            this.ZulNo_Title.Text = "Zulassungsnummer:";
            // 
            // btnText
            // 
            this.btnText.Location = new System.Drawing.Point(150, 144);
            this.btnText.Name = "btnText";
            this.btnText.Size = new System.Drawing.Size(120, 22);
            this.btnText.TabIndex = 11;
            this.btnText.Text = "Hinweise ...";
            this.btnText.UseVisualStyleBackColor = true;
            this.btnText.Click += new System.EventHandler(this.btnText_Click);
            this.btnText.Enter += new System.EventHandler(ControlEnter);
            // 
            // cbProducers
            // 
            this.cbProducers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbProducers.FormattingEnabled = true;
            this.cbProducers.Location = new System.Drawing.Point(150, 17);
            this.cbProducers.Margin = new System.Windows.Forms.Padding(3, 15, 3, 3);
            this.cbProducers.Name = "cbProducers";
            this.cbProducers.Size = new System.Drawing.Size(245, 21);
            this.cbProducers.TabIndex = 2;
            this.cbProducers.SelectedIndexChanged += new System.EventHandler(this.cbProducers_SelectedIndexChanged);
            this.cbProducers.Enter += new System.EventHandler(ControlEnter);
            // 
            // lbProducer
            // 
            this.lbProducer.AutoSize = true;
            this.lbProducer.Location = new System.Drawing.Point(8, 25);
            this.lbProducer.Margin = new System.Windows.Forms.Padding(5, 0, 3, 0);
            this.lbProducer.Name = "lbProducer";
            this.lbProducer.Size = new System.Drawing.Size(51, 13);
            this.lbProducer.TabIndex = 1;
            this.lbProducer.Text = "Hersteller";
            this.lbProducer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // cbStFk
            // 
            this.cbStFk.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbStFk.FormattingEnabled = true;
            this.cbStFk.Location = new System.Drawing.Point(150, 67);
            this.cbStFk.Margin = new System.Windows.Forms.Padding(3, 1, 3, 3);
            this.cbStFk.Name = "cbStFk";
            this.cbStFk.Size = new System.Drawing.Size(120, 21);
            this.cbStFk.TabIndex = 6;
            this.cbStFk.SelectedIndexChanged += new System.EventHandler(this.cbStFk_SelectedIndexChanged);
            this.cbStFk.Enter += new System.EventHandler(ControlEnter);
            // 
            // cbProducts
            // 
            this.cbProducts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbProducts.FormattingEnabled = true;
            this.cbProducts.Location = new System.Drawing.Point(150, 42);
            this.cbProducts.Margin = new System.Windows.Forms.Padding(3, 1, 3, 3);
            this.cbProducts.Name = "cbProducts";
            this.cbProducts.Size = new System.Drawing.Size(245, 21);
            this.cbProducts.TabIndex = 4;
            this.cbProducts.SelectedIndexChanged += new System.EventHandler(this.cbProducts_SelectedIndexChanged);
            this.cbProducts.Enter += new System.EventHandler(ControlEnter);
            // 
            // cbRk
            // 
            this.cbRk.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbRk.FormattingEnabled = true;
            this.cbRk.Location = new System.Drawing.Point(150, 92);
            this.cbRk.Margin = new System.Windows.Forms.Padding(3, 1, 3, 3);
            this.cbRk.Name = "cbRk";
            this.cbRk.Size = new System.Drawing.Size(120, 21);
            this.cbRk.TabIndex = 8;
            this.cbRk.SelectedIndexChanged += new System.EventHandler(this.cbRk_SelectedIndexChanged);
            this.cbRk.Enter += new System.EventHandler(ControlEnter);
            // 
            // cbMG
            // 
            this.cbMG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbMG.FormattingEnabled = true;
            this.cbMG.Location = new System.Drawing.Point(150, 117);
            this.cbMG.Margin = new System.Windows.Forms.Padding(3, 1, 3, 3);
            this.cbMG.Name = "cbMG";
            this.cbMG.Size = new System.Drawing.Size(120, 21);
            this.cbMG.TabIndex = 10;
            this.cbMG.SelectedIndexChanged += new System.EventHandler(this.cbMG_SelectedIndexChanged);
            this.cbMG.Enter += new System.EventHandler(ControlEnter);
            // 
            // lbProducts
            // 
            this.lbProducts.AutoSize = true;
            this.lbProducts.Location = new System.Drawing.Point(8, 50);
            this.lbProducts.Margin = new System.Windows.Forms.Padding(5, 0, 3, 0);
            this.lbProducts.Name = "lbProducts";
            this.lbProducts.Size = new System.Drawing.Size(44, 13);
            this.lbProducts.TabIndex = 3;
            this.lbProducts.Text = "Produkt";
            this.lbProducts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lbStFk
            // 
            this.lbStFk.AutoSize = true;
            this.lbStFk.Location = new System.Drawing.Point(8, 75);
            this.lbStFk.Margin = new System.Windows.Forms.Padding(5, 0, 3, 0);
            this.lbStFk.Name = "lbStFk";
            this.lbStFk.Size = new System.Drawing.Size(87, 13);
            this.lbStFk.TabIndex = 5;
            this.lbStFk.Text = "Festigkeitsklasse";
            this.lbStFk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lbRk
            // 
            this.lbRk.AutoSize = true;
            this.lbRk.Location = new System.Drawing.Point(8, 100);
            this.lbRk.Margin = new System.Windows.Forms.Padding(5, 0, 3, 0);
            this.lbRk.Name = "lbRk";
            this.lbRk.Size = new System.Drawing.Size(86, 13);
            this.lbRk.TabIndex = 7;
            this.lbRk.Text = "Rohdichteklasse";
            this.lbRk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lbMG
            // 
            this.lbMG.AutoSize = true;
            this.lbMG.Location = new System.Drawing.Point(8, 125);
            this.lbMG.Margin = new System.Windows.Forms.Padding(5, 0, 3, 0);
            this.lbMG.Name = "lbMG";
            this.lbMG.Size = new System.Drawing.Size(69, 13);
            this.lbMG.TabIndex = 9;
            this.lbMG.Text = "Mörtelgruppe";
            this.lbMG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // grpOutputValues
            // 
            this.grpOutputValues.Controls.Add(this.Gamma);
            this.grpOutputValues.Controls.Add(this.EMod);
            this.grpOutputValues.Controls.Add(this.fk);
            this.grpOutputValues.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grpOutputValues.Location = new System.Drawing.Point(0, 181);
            this.grpOutputValues.Name = "grpOutputValues";
            this.grpOutputValues.Size = new System.Drawing.Size(425, 396);
            this.grpOutputValues.TabIndex = 11;
            this.grpOutputValues.TabStop = false;
            this.grpOutputValues.Text = "Rechenwerte";
            // 
            // Gamma
            // 
            this.Gamma.BackColor = System.Drawing.Color.Transparent;
            this.Gamma.Caption = "g";
            this.Gamma.CaptionFont = new System.Drawing.Font("Symbol", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(2)));
            this.Gamma.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.Gamma.DecimalPlaces = ((byte)(2));
            this.Gamma.Dimension = "kN/m³";
            this.Gamma.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Gamma.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.Gamma.DimensionWidth = 50;
            this.Gamma.DimFac = 1000000D;
            this.Gamma.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Gamma.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.Gamma.EquationWidth = 25;
            this.Gamma.Increment = 0D;
            this.Gamma.Location = new System.Drawing.Point(8, 67);
            this.Gamma.Locking = true;
            this.Gamma.Margin = new System.Windows.Forms.Padding(5, 1, 3, 3);
            this.Gamma.MathExpressionCalculation = false;
            this.Gamma.MaxValue = 0D;
            this.Gamma.Message = "Festigkeit";
            this.Gamma.MinValue = 0D;
            this.Gamma.Name = "Gamma";
            this.Gamma.Remark = "Rechenwert der Wichte";
            this.Gamma.RemarkFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Gamma.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.Gamma.RemarkWidth = 145;
            this.Gamma.Size = new System.Drawing.Size(370, 20);
            this.Gamma.TabIndex = 14;
            this.Gamma.TextBackColor = System.Drawing.SystemColors.Window;
            this.Gamma.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Gamma.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.Gamma.TextWidth = 100;
            this.Gamma.Value = 0D;
            this.Gamma.TextBoxMessage += new TextBoxMessageEventHandler(TextBoxMessage);
            // 
            // EMod
            // 
            this.EMod.BackColor = System.Drawing.Color.Transparent;
            this.EMod.Caption = "E";
            this.EMod.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.EMod.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.EMod.DecimalPlaces = ((byte)(2));
            this.EMod.Dimension = "N/mm²";
            this.EMod.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.EMod.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.EMod.DimensionWidth = 50;
            this.EMod.DimFac = 10D;
            this.EMod.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.EMod.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.EMod.EquationWidth = 25;
            this.EMod.Increment = 0D;
            this.EMod.Location = new System.Drawing.Point(8, 19);
            this.EMod.Locking = true;
            this.EMod.Margin = new System.Windows.Forms.Padding(5, 15, 3, 3);
            this.EMod.MathExpressionCalculation = false;
            this.EMod.MaxValue = 0D;
            this.EMod.Message = "Elastizitäzsmodul";
            this.EMod.MinValue = 0D;
            this.EMod.Name = "EMod";
            this.EMod.Remark = "Elastizitätsmodul";
            this.EMod.RemarkFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.EMod.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.EMod.RemarkWidth = 145;
            this.EMod.Size = new System.Drawing.Size(370, 20);
            this.EMod.TabIndex = 12;
            this.EMod.TextBackColor = System.Drawing.SystemColors.Window;
            this.EMod.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.EMod.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.EMod.TextWidth = 100;
            this.EMod.Value = 0D;
            this.EMod.TextBoxMessage += new TextBoxMessageEventHandler(TextBoxMessage);
            // 
            // fk
            // 
            this.fk.BackColor = System.Drawing.Color.Transparent;
            this.fk.Caption = "Sigma0";
            this.fk.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fk.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.fk.DecimalPlaces = ((byte)(2));
            this.fk.Dimension = "N/mm²";
            this.fk.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fk.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.fk.DimensionWidth = 50;
            this.fk.DimFac = 10D;
            this.fk.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fk.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.fk.EquationWidth = 25;
            this.fk.Increment = 0D;
            this.fk.Location = new System.Drawing.Point(8, 43);
            this.fk.Locking = true;
            this.fk.Margin = new System.Windows.Forms.Padding(5, 1, 3, 3);
            this.fk.MathExpressionCalculation = false;
            this.fk.MaxValue = 0D;
            this.fk.Message = "Festigkeit";
            this.fk.MinValue = 0D;
            this.fk.Name = "fk";
            this.fk.Remark = "zul. Druckspannung";
            this.fk.RemarkFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fk.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.fk.RemarkWidth = 145;
            this.fk.Size = new System.Drawing.Size(370, 20);
            this.fk.TabIndex = 13;
            this.fk.TextBackColor = System.Drawing.SystemColors.Window;
            this.fk.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fk.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.fk.TextWidth = 100;
            this.fk.Value = 0D;
            this.fk.TextBoxMessage += new TextBoxMessageEventHandler(TextBoxMessage);
            // 
            // ctlMaterialMasonryApproval
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.SystemColors.Control;
            this.Controls.Add(this.grpOutputValues);
            this.Controls.Add(this.grbInputValues);
            this.Name = "ctlMaterialMasonryApproval";
            this.Padding = new System.Windows.Forms.Padding(0, 5, 0, 0);
            this.Size = new System.Drawing.Size(425, 577);
            this.grbInputValues.ResumeLayout(false);
            this.grbInputValues.PerformLayout();
            this.grpOutputValues.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        #region Events
        /// <summary>
        /// Raised through OnChange from SetModified, but only once m_initialized is true, so the
        /// host learns about user-driven changes to the material.
        /// </summary>
        public event ChangeEventHandler Change;

        public event UpdateToolbarEventHandler UpdateToolbar;

        /// <summary>
        /// Carries help and selection text for the host's status bar; every call goes through
        /// OnUpdateStatusbar.
        /// </summary>
        public event UpdateStatusbarEventHandler UpdateStatusbar;

        /// <summary>
        /// Called at the start of DataRefresh so the host can hand over, or replace, m_ds before
        /// any table is read.
        /// </summary>
        public event GetDataSetEventHandler GetDataSet;
        #endregion

        #region Designer
        /// <summary>
        /// Only creates the controls. Material and data set are attached later, through Material
        /// and through QueryShow.
        /// </summary>
        public ctlMaterialMasonryApproval()
        {
            InitializeComponent();
        }
        #endregion

        #region Interface IFLEditor

        /// <summary>
        /// This and the following Can... properties all return false, so the host should keep the
        /// matching commands disabled for this control.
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

        public bool CanDelete
        {
            get { return false; }
        }

        public bool Changed
        {
            get { return m_Changed; }
        }

        #endregion

        #region Functions

        /// <summary>
        /// Plain accessor for m_Material. DataRefresh, DataUpdate and the handlers all work on
        /// whatever object is set here.
        /// </summary>
        public CMWMaterial Material
        {
            get { return m_Material; }
            set { m_Material = value; }
        }


        /// <summary>
        /// This and the following command methods are empty interface members, consistent with the
        /// Can... properties above returning false.
        /// </summary>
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
        /// Sets the label texts from resources, then chooses caption, remark and statusbar message
        /// of the three output boxes by Material.Norm. DIN_1053_1 gets its own texts, and every
        /// other norm value falls to the default branch and its DIN100 texts. Gamma uses the same
        /// remark and message resources in both branches; only its caption differs.
        /// </summary>
        public void Localize()
        {
            CMWMaterial Material = this.Material;

            lbProducer.Text = Properties.Resources.CTL_MAT_NORM_DIN_TXT_LB_PRODUCER;
            lbProducts.Text = Properties.Resources.CTL_MAT_NORM_DIN_TXT_LB_PRODUCT;
            lbStFk.Text = Properties.Resources.CTL_MAT_NORM_DIN_TXT_LB_STFK;
            lbRk.Text = Properties.Resources.CTL_MAT_NORM_DIN_TXT_LB_RK;
            lbMG.Text = Properties.Resources.CTL_MAT_NORM_DIN_TXT_LB_MG;

            ZulNo_Title.Text = Properties.Resources.CTL_MAT_NORM_DIN_TXT_LB_AP;
            btnText.Text = Properties.Resources.CTL_MAT_NORM_DIN_TXT_CMD;

            // Only DIN_1053_1 is matched explicitly, so DIN_1053_100, EN_1996 and any other norm
            // share the default captions Ek and fk.
            switch (Material.Norm)
            {
                case eMWNorm.DIN_1053_1:
                    //
                    //EMod
                    //
                    EMod.Remark  = Properties.Resources.CTL_MAT_NORM_DIN_TXT_EK;
                    EMod.Caption = "E";
                    EMod.Message = Properties.Resources.CTL_MAT_NORM_DIN_TXT_EK_MSG;
                    //
                    //fk
                    //
                    fk.Remark = Properties.Resources.CTL_MAT_NORM_DIN_TXT_SIG0;
                    fk.Caption = "Sigma0";
                    fk.Message = Properties.Resources.CTL_MAT_NORM_DIN_TXT_SIG0_MSG;
                    //
                    //Gamma
                    //
                    Gamma.Remark = Properties.Resources.CTL_MAT_NORM_DIN_TXT_GAMMA;
                    Gamma.Caption = "Gamma";
                    Gamma.Message = Properties.Resources.CTL_MAT_NORM_DIN_TXT_GAMMA_MSG;
                    break;
                default:
                    //
                    //EMod
                    //
                    EMod.Remark = Properties.Resources.CTL_MAT_NORM_DIN100_TXT_EK;
                    EMod.Caption = "Ek";
                    EMod.Message = Properties.Resources.CTL_MAT_NORM_DIN100_TXT_EK_MSG;
                    //
                    //fk
                    //
                    fk.Remark = Properties.Resources.CTL_MAT_NORM_DIN100_TXT_FK;
                    fk.Caption = "fk";
                    fk.Message = Properties.Resources.CTL_MAT_NORM_DIN100_TXT_FK_MSG;
                    //
                    //Gamma
                    //
                    Gamma.Remark = Properties.Resources.CTL_MAT_NORM_DIN_TXT_GAMMA;
                    Gamma.Caption = "g";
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
        /// fügt this.Material in die Controls ein
        /// </summary>
        /// <returns></returns>
        public bool QueryShow()
        {
            // Load direction: the material goes into the controls, with labels and captions
            // localized first.
            return UpdateData(false);
        }

        /// <summary>
        /// Übernimmt die Daten aus den Controls in this.Material
        /// </summary>
        /// <returns></returns>
        public bool QueryHide()
        {
            // Store direction: the selections go back into the material. The result is false when
            // DataUpdate hits an exception.
            return UpdateData(true);
        }

        /// <summary>
        /// true calls DataUpdate (controls to material). false calls Localize and then DataRefresh
        /// (material to controls). Localize runs first so the output captions match the norm before
        /// SetModified writes values into them.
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
        /// Moves focus forward to the next tab-stop control, descending into the group boxes.
        /// Because wrap is false it returns false after the last control, so the host can move
        /// focus elsewhere.
        /// </summary>
        public bool ProcessTabKey()
        {
            return this.SelectNextControl(this.ActiveControl, true, true, true, false);
        }

        #endregion

        #region Data

        /// <summary>
        /// Reloads everything from the material in dependency order: data set, producers, products,
        /// then the three class lists, then the derived values. Returns true even if lookups inside
        /// the fill and select methods failed, since those failures are swallowed.
        /// </summary>
        private bool DataRefresh()
        {
            // Cleared first, so the SelectedIndexChanged events raised by the fills and selections
            // below do not start handler cascades.
            m_initialized = false;

            //
            //Datenbank holen vom übergeordnetem Control
            //
            OnGetDataSet();

            //
            //Hersteller und Produkt ermitteln oder zuweisen
            //
            if (m_Material.Producer == 0)
            {
                // A producer of 0 counts as unset and defaults to ID 1. If no row has that ID,
                // SelectProducers selects the first row in the list instead.
                m_Material.Producer = 1;
            }
            FillProducers();
            SelectProducers();

            if (m_Material.Product == 0)
            {
                // A product of 0 is treated the same way and defaults to ID 1.
                m_Material.Product = 1;
            }
            // The product list is filtered by the producer stored in the material together with
            // the norm flag (see FillProducts).
            FillProducts(m_Material.Producer);
            // When the stored product is not in the filtered list, SelectProducts runs the product
            // handler with the flag forced on. In that case SetModified inside the handler also
            // raises Change during this refresh.
            SelectProducts();
            // An empty filtered list leaves nothing selected. Name, code and the approval label
            // then keep their previous values.
            if (cbProducts.SelectedItem != null)
            {
                DataRowView ProductDRV = (DataRowView)cbProducts.SelectedItem;
                // Name and ZulassungName come from the selected product row. The latter becomes
                // ProductCode and is shown in ZulNo.
                m_Material.ProductName = ProductDRV["Name"].ToString();
                m_Material.ProductCode = ProductDRV["ZulassungName"].ToString();
                ZulNo.Text = m_Material.ProductCode;
            }

            //
            //Festigkeiten, Rohdichten und Mörtelgruppen ermitteln oder zuweisen
            //
            FillStFk(m_Material.Product);
            // Each class list is filled from the flag columns of the product row, and its current
            // material value is then reselected or replaced by the first entry.
            SelectStFk();
            FillRk(m_Material.Product);
            SelectRk();
            FillMG(m_Material.Product);
            SelectMG();

            //
            //Materialdaten aktualisieren
            //
            SetModified();

            // Only from here on do user selections cascade. The SetModified call just before ran
            // with the flag false, so it updated the values without raising Change.
            m_initialized = true;

            // Always true; individual lookup failures in the helpers are swallowed and do not
            // reach this result.
            return true;
        }


        /// <summary>
        /// Reads the selections back. Producer and product are the ID columns of the bound rows.
        /// The three enum values come from the first row of each lookup table whose Name equals the
        /// combo's text; for example, cbRk showing T builds the filter Name='T' and casts that
        /// row's Rk column. Any exception, from no selection or no matching row, returns false, and
        /// fields assigned before the failure keep their new values.
        /// </summary>
        private bool DataUpdate()
        {
            try
            {
                m_Material.Producer = (int)((DataRowView)cbProducers.SelectedItem)["ID"];
                m_Material.Product = (int)((DataRowView)cbProducts.SelectedItem)["ID"];
                m_Material.StFk = (eMWStFk)m_ds.Tables["Steinfestigkeitsklassen"].Select("Name='" + cbStFk.SelectedItem + "'")[0]["StFk"];
                m_Material.Rk = (eMWRk)m_ds.Tables["Rohdichteklassen"].Select("Name='" + cbRk.SelectedItem + "'")[0]["Rk"];
                m_Material.MG = (eMWMG)m_ds.Tables["Mörtelgruppen"].Select("Name='" + cbMG.SelectedItem + "'")[0]["MG"];

                return true;
            }
            catch
            {
                return false;
            }
        }

        //
        //Hersteller
        //
        private void FillProducers()
        {

            // Binds the whole Hersteller table with no filter. The SelectedIndexChanged event this
            // may raise is ignored while m_initialized is false.
            cbProducers.DataSource = m_ds.Tables["Hersteller"];
            cbProducers.DisplayMember = "Name";
        }

        /// <summary>
        /// Linear search for the row whose ID equals the material's producer; the first match wins.
        /// With no match the first row is selected, and an empty list leaves the selection as it
        /// is.
        /// </summary>
        private void SelectProducers()
        {
            for (int i = 0; i < cbProducers.Items.Count; i++)
            {
                DataRowView DRV = (DataRowView)cbProducers.Items[i];
                if (m_Material.Producer == (int)DRV["ID"])
                {
                    cbProducers.SelectedItem = cbProducers.Items[i];
                    return;
                }
            }
            if (0 < cbProducers.Items.Count)
            {
                cbProducers.SelectedItem = cbProducers.Items[0];
            }
            
        }

        //
        //Produkt
        //
        private void FillProducts(int Producer)
        {
            // Binds a filtered view of Produkte. For example, producer 3 under DIN_1053_100 gives
            // "HerstellerID=3 AND IsDIN1053100=1". Norms other than the two DIN ones filter by
            // producer only. An exception is swallowed, and the combo keeps its previous data
            // source.
            try
            {
                DataView ProductsView = new DataView(m_ds.Tables["Produkte"]);
                switch (m_Material.Norm)
                {
                    case eMWNorm.DIN_1053_1:
                        ProductsView.RowFilter = "HerstellerID=" + Producer.ToString() + " AND IsDIN10531=1";
                        break;
                    case eMWNorm.DIN_1053_100:
                        ProductsView.RowFilter = "HerstellerID=" + Producer.ToString() + " AND IsDIN1053100=1";
                        break;
                    default:
                        ProductsView.RowFilter = "HerstellerID=" + Producer.ToString();
                        break;
                }
                // Rebinding here can change the selection. The product handler then reacts only
                // when m_initialized is true, as it is when a user changes the producer.
                cbProducts.DataSource = ProductsView;
                cbProducts.DisplayMember = "Name";
            }
            catch
            {
            }
        }

        /// <summary>
        /// Same search as SelectProducers, but by product ID. The fallback also runs the product
        /// handler so the dependent lists and values follow the product chosen in its place.
        /// </summary>
        private void SelectProducts()
        {
            for (int i = 0; i < cbProducts.Items.Count; i++)
            {
                DataRowView DRV = (DataRowView)cbProducts.Items[i];
                if (m_Material.Product == (int)DRV["ID"])
                {
                    cbProducts.SelectedItem = cbProducts.Items[i];
                    return;
                }
            }

            if (0 < cbProducts.Items.Count)
            {
                cbProducts.SelectedItem = cbProducts.Items[0];
                // The flag is forced to true only for this one call so the handler does its work
                // even during DataRefresh. Afterwards the previous value is restored, so the
                // caller's setup state is not lost.
                bool WasInitialized = m_initialized;
                m_initialized = true;
                cbProducts_SelectedIndexChanged(cbProducts, new EventArgs());
                m_initialized = WasInitialized;
            }
            
        }

        //
        //Festigkeitsklasse
        //
        private void FillStFk(int Product)
        {
            // Rebuilds the list from the product's boolean columns StFk2 through StFk60, always in
            // that ascending order. Each set flag adds the StFk column of the matching lookup row
            // as text. For example, a product with StFk4 and StFk12 set gives "4" and "12". A
            // missing row, column or a DBNull throws and stops the fill, keeping the items added
            // so far.
            cbStFk.Items.Clear();

            try
            {
                DataRow DR = m_ds.Tables["Produkte"].Select("ID=" + Product.ToString())[0];
                DataTable StFkTable = m_ds.Tables["Steinfestigkeitsklassen"];
                DataRow[] DRs;
                if ((bool)DR["StFk2"])
                {
                    DRs = StFkTable.Select("StFk=" + 2.ToString());
                    cbStFk.Items.Add(DRs[0]["StFk"].ToString());
                }
                if ((bool)DR["StFk4"])
                {
                    DRs = StFkTable.Select("StFk=" + 4.ToString());
                    cbStFk.Items.Add(DRs[0]["StFk"].ToString());
                }
                if ((bool)DR["StFk6"])
                {
                    DRs = StFkTable.Select("StFk=" + 6.ToString());
                    cbStFk.Items.Add(DRs[0]["StFk"].ToString());
                }
                if ((bool)DR["StFk8"])
                {
                    DRs = StFkTable.Select("StFk=" + 8.ToString());
                    cbStFk.Items.Add(DRs[0]["StFk"].ToString());
                }
                if ((bool)DR["StFk10"])
                {
                    DRs = StFkTable.Select("StFk=" + 10.ToString());
                    cbStFk.Items.Add(DRs[0]["StFk"].ToString());
                }
                if ((bool)DR["StFk12"])
                {
                    DRs = StFkTable.Select("StFk=" + 12.ToString());
                    cbStFk.Items.Add(DRs[0]["StFk"].ToString());
                }
                if ((bool)DR["StFk16"])
                {
                    DRs = StFkTable.Select("StFk=" + 16.ToString());
                    cbStFk.Items.Add(DRs[0]["StFk"].ToString());
                }
                if ((bool)DR["StFk20"])
                {
                    DRs = StFkTable.Select("StFk=" + 20.ToString());
                    cbStFk.Items.Add(DRs[0]["StFk"].ToString());
                }
                if ((bool)DR["StFk28"])
                {
                    DRs = StFkTable.Select("StFk=" + 28.ToString());
                    cbStFk.Items.Add(DRs[0]["StFk"].ToString());
                }
                if ((bool)DR["StFk36"])
                {
                    DRs = StFkTable.Select("StFk=" + 36.ToString());
                    cbStFk.Items.Add(DRs[0]["StFk"].ToString());
                }
                if ((bool)DR["StFk48"])
                {
                    DRs = StFkTable.Select("StFk=" + 48.ToString());
                    cbStFk.Items.Add(DRs[0]["StFk"].ToString());
                }
                if ((bool)DR["StFk60"])
                {
                    DRs = StFkTable.Select("StFk=" + 60.ToString());
                    cbStFk.Items.Add(DRs[0]["StFk"].ToString());
                }
            }
            catch
            {
            }            
        }
        
        /// <summary>
        /// Turns the material's current value into the same text FillStFk produces, selects the
        /// matching item, or else the first item. On an exception, such as no lookup row for the
        /// current value, the selection is cleared. Any change of selection raises
        /// cbStFk_SelectedIndexChanged.
        /// </summary>
        private void SelectStFk()
        {
            try
            {                
                string Text = m_ds.Tables["Steinfestigkeitsklassen"].Select("StFk=" + ((int)m_Material.StFk).ToString())[0]["StFk"].ToString();

                for (int i = 0; i < cbStFk.Items.Count; i++)
                {
                    if (Text == (string)cbStFk.Items[i])
                    {
                        cbStFk.SelectedItem = cbStFk.Items[i];
                        return;
                    }
                }

                if (0 < cbStFk.Items.Count)
                {
                    cbStFk.SelectedItem = cbStFk.Items[0];
                }
            }
            catch
            {
                cbStFk.SelectedItem = null;
            }
        }

        //
        //Rohdichteklasse
        //
        private void FillRk(int Product)
        {
            // Same scheme as FillStFk over the columns Rk035 through Rk240, each mapped to the
            // lookup row whose Rk equals the number in its name (Rk035 gives Rk=35). Unlike
            // FillStFk, it adds the row's Name column, which is what cbRk_SelectedIndexChanged and
            // DataUpdate later match against.
            cbRk.Items.Clear();

            try
            {
                DataRow DR = m_ds.Tables["Produkte"].Select("ID=" + Product.ToString())[0];
                DataTable RkTable = m_ds.Tables["Rohdichteklassen"];
                DataRow[] DRs;
                if ((bool)DR["Rk035"])
                {
                    DRs = RkTable.Select("Rk=" + 35.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk040"])
                {
                    DRs = RkTable.Select("Rk=" + 40.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk045"])
                {
                    DRs = RkTable.Select("Rk=" + 45.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk050"])
                {
                    DRs = RkTable.Select("Rk=" + 50.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk055"])
                {
                    DRs = RkTable.Select("Rk=" + 55.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk060"])
                {
                    DRs = RkTable.Select("Rk=" + 60.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk065"])
                {
                    DRs = RkTable.Select("Rk=" + 65.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk070"])
                {
                    DRs = RkTable.Select("Rk=" + 70.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk075"])
                {
                    DRs = RkTable.Select("Rk=" + 75.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk080"])
                {
                    DRs = RkTable.Select("Rk=" + 80.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk090"])
                {
                    DRs = RkTable.Select("Rk=" + 90.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk100"])
                {
                    DRs = RkTable.Select("Rk=" + 100.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk120"])
                {
                    DRs = RkTable.Select("Rk=" + 120.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk140"])
                {
                    DRs = RkTable.Select("Rk=" + 140.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk160"])
                {
                    DRs = RkTable.Select("Rk=" + 160.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk180"])
                {
                    DRs = RkTable.Select("Rk=" + 180.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk200"])
                {
                    DRs = RkTable.Select("Rk=" + 200.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk220"])
                {
                    DRs = RkTable.Select("Rk=" + 220.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["Rk240"])
                {
                    DRs = RkTable.Select("Rk=" + 240.ToString());
                    cbRk.Items.Add(DRs[0]["Name"].ToString());
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Finds the Name of the material's current Rk and selects that item. Otherwise it selects
        /// the first item, or clears the selection on an exception.
        /// </summary>
        private void SelectRk()
        {
            try
            {
                string Text = m_ds.Tables["Rohdichteklassen"].Select("Rk=" + ((int)m_Material.Rk).ToString())[0]["Name"].ToString();


                for (int i = 0; i < cbRk.Items.Count; i++)
                {
                    if (Text == (string)cbRk.Items[i])
                    {
                        cbRk.SelectedItem = cbRk.Items[i];
                        return;
                    }
                }

                if (0 < cbRk.Items.Count)
                {
                    cbRk.SelectedItem = cbRk.Items[0];
                }
            }
            catch
            {
                cbRk.SelectedItem = null;
            }
        }
        //
        //Mörteldgruppe
        //
        private void FillMG(int Product)
        {
            // Flag columns map to MG values in fixed order: MGI 1, MGII 2, MGIIa 3, MGIII 4,
            // MGIIIa 5, MGLM21 6, MGLM36 7, MGDM 8. The Name column of each matching lookup row is
            // added.
            cbMG.Items.Clear();

            try
            {
                DataRow DR = m_ds.Tables["Produkte"].Select("ID=" + Product.ToString())[0];
                DataTable MGTable = m_ds.Tables["Mörtelgruppen"];
                DataRow[] DRs;
                if ((bool)DR["MGI"])
                {
                    DRs = MGTable.Select("MG=" + 1.ToString());
                    cbMG.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["MGII"])
                {
                    DRs = MGTable.Select("MG=" + 2.ToString());
                    cbMG.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["MGIIa"])
                {
                    DRs = MGTable.Select("MG=" + 3.ToString());
                    cbMG.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["MGIII"])
                {
                    DRs = MGTable.Select("MG=" + 4.ToString());
                    cbMG.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["MGIIIa"])
                {
                    DRs = MGTable.Select("MG=" + 5.ToString());
                    cbMG.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["MGLM21"])
                {
                    DRs = MGTable.Select("MG=" + 6.ToString());
                    cbMG.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["MGLM36"])
                {
                    DRs = MGTable.Select("MG=" + 7.ToString());
                    cbMG.Items.Add(DRs[0]["Name"].ToString());
                }
                if ((bool)DR["MGDM"])
                {
                    DRs = MGTable.Select("MG=" + 8.ToString());
                    cbMG.Items.Add(DRs[0]["Name"].ToString());
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Same as SelectRk, except that an exception here leaves the current selection unchanged
        /// instead of clearing it.
        /// </summary>
        private void SelectMG()
        {
            try
            {
                string Text = m_ds.Tables["Mörtelgruppen"].Select("MG=" + ((int)m_Material.MG).ToString())[0]["Name"].ToString();


                for (int i = 0; i < cbMG.Items.Count; i++)
                {
                    if (Text == (string)cbMG.Items[i])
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
            catch
            {
            }
        }

        /// <summary>
        /// Recomputes the material from the tables and pushes it to the display. First it copies
        /// the product's norm and method flags and its text. Then it looks up the Materialdaten row
        /// for the current producer, product and class values. Last it shows the values and raises
        /// Change when initialized. It is called after every cascade step, so it must tolerate
        /// partly filled selections.
        /// </summary>
        private void SetModified()
        {
            {
                string Filter;

                //
                //Kennzeichnung des gewählten Produktes
                //
                DataRow DR;
                DataRow[] DRs;
                DataTable ProductsTable = m_ds.Tables["Produkte"];
                // If the product row is missing, the exception is swallowed and the previous flags
                // and text stay on the material.
                try
                {
                    Filter = "ID=" + m_Material.Product.ToString();
                    DR = ProductsTable.Select(Filter)[0];
                    m_Material.IsNormDIN10531 = (bool)DR["IsDIN10531"];
                    m_Material.IsNormDIN1053100 = (bool)DR["IsDIN1053100"];
                    m_Material.IsDesignMethodSM = (bool)DR["IsDesignMethodSM"];
                    m_Material.IsDesignMethodGM = (bool)DR["IsDesignMethodGM"];
                    m_Material.Text = DR["Text"].ToString();
                }
                catch
                {
                }

                //
                //Materialparameter
                //
                DataTable MaterialTable = m_ds.Tables["Materialdaten"];
                try
                {
                    // The filter is built from the material, not from the combos. For example,
                    // producer 2, product 5, StFk 12, Rk 120, MG 3 gives "HerstellerID=2 AND
                    // ProduktID=5 AND StFk=12 AND Rk=120 AND MG=3".
                    Filter = "HerstellerID=" + m_Material.Producer.ToString() + " AND ";
                    Filter += "ProduktID=" + m_Material.Product.ToString() + " AND ";
                    Filter += "StFk=" + ((int)m_Material.StFk).ToString() + " AND ";
                    Filter += "Rk=" + ((int)m_Material.Rk).ToString() + " AND ";
                    Filter += "MG=" + ((int)m_Material.MG).ToString();

                    DRs = MaterialTable.Select(Filter);
                    // Every derived value is reset to 0 before the lookup, so a combination with
                    // no row shows zeros rather than the values of the previous selection.
                    m_Material.Sigma0 = 0;
                    m_Material.BetaR = 0;
                    m_Material.Sigma0HS = 0;
                    m_Material.BetaRHS = 0;
                    m_Material.BetaRZ = 0;
                    m_Material.BetaNst = 0;
                    m_Material.MaxSigmaZ = 0;
                    m_Material.MaxTauS = 0;

                    m_Material.fk = 0;
                    m_Material.fbk = 0;
                    m_Material.fbz = 0;
                    m_Material.fvk0 = 0;
                    m_Material.maxfvk = 0;
                    m_Material.maxfxk2 = 0;

                    // Only the first matching row is used. Plan is taken from it for every norm.
                    if (0 < DRs.GetLength(0))
                    {
                        DR = DRs[0];
                        m_Material.Plan = (bool)DR["Plan"];

                        // Only the two DIN norms copy derived values. For EN_1996 or any other
                        // norm they stay at the zeros set above.
                        switch (m_Material.Norm)
                        {
                            case eMWNorm.DIN_1053_1:
                                // Table values are scaled by 0.1 and some also multiplied by a
                                // factor column. For example, Sigma0HS 20 with FacSigma0HS 0.5
                                // gives 0.1 × 20 × 0.5 = 1.0.
                                m_Material.Sigma0 = 0.1 * (double)DR["Sigma0"];
                                m_Material.BetaR = 0.1 * (double)DR["BetaR"];
                                m_Material.Sigma0HS = 0.1 * (double)DR["Sigma0HS"] * (double)DR["FacSigma0HS"];
                                m_Material.BetaRHS = 0.1 * (double)DR["BetaRHS"] * (double)DR["FacSigma0HS"];
                                m_Material.BetaRZ = 0.1 * (double)DR["BetaRZ"] * (double)DR["FacMaxSigmaZ"];
                                m_Material.BetaNst = 0.1 * (double)DR["BetaNst"];
                                m_Material.MaxSigmaZ = 0.1 * (double)DR["MaxSigmaZ"] * (double)DR["FacMaxSigmaZ"];
                                m_Material.MaxTauS = 0.1 * (double)DR["MaxTau"] * (double)DR["FacMaxTau"];
                                // The Fac... and Alpha columns are copied without scaling.
                                m_Material.FacZulSigmaZ = (double)DR["FacZulSigmaZ"];
                                m_Material.FacZulTau = (double)DR["FacZulTau"];
                                m_Material.Alpha = (double)DR["Alpha"];
                                break;
                            case eMWNorm.DIN_1053_100:
                                m_Material.fk = 0.1 * (double)DR["fk"];
                                m_Material.fbk = 0.1 * (double)DR["fbk"];
                                m_Material.fbz = 0.1 * (double)DR["fbz"];
                                m_Material.fvk0 = 0.1 * (double)DR["fvk0"] * (double)DR["Facfvk0"];
                                m_Material.maxfvk = 0.1 * (double)DR["maxfvk"] * (double)DR["Facfvk"];
                                m_Material.maxfxk2 = 0.1 * (double)DR["maxfxk2"] * (double)DR["Facfxk2"];
                                m_Material.Facfvk = (double)DR["FacMaxfvk"];
                                m_Material.Facfxk2 = (double)DR["FacMaxfxk2"];
                                m_Material.Alpha = (double)DR["Alpha"];
                                break;
                        }

                    }
                }
                catch
                {
                }
            }

            // The fk box shows Sigma0 under DIN_1053_1 and the fk value under DIN_1053_100 and
            // EN_1996. Any other norm leaves the box at its previous value. Ek and Gamma are shown
            // for every norm, but this method does not set them on the material.
            switch (Material.Norm)
            {
                case eMWNorm.DIN_1053_1:
                    fk.Value    = Material.Sigma0;
                    break;
                case eMWNorm.DIN_1053_100:
                case eMWNorm.EN_1996:
                    fk.Value    = Material.fk;
                    break;
            }
            EMod.Value          = Material.Ek;
            Gamma.Value         = Material.Gamma;

            
            // Change is raised only after initialization, so a plain DataRefresh does not report
            // its own loading as a user change.
            if (m_initialized)
            {
                OnChange();
            }
        }

        /// <summary>
        /// Raises Change. With no subscriber the null invocation throws, and the catch swallows it
        /// along with any exception thrown by a subscriber.
        /// </summary>
        private void OnChange()
        {
            try
            {
                Change(this, new EventArgs());
            }
            catch
            {
            }
        }

        /// <summary>
        /// Same pattern for the status bar: no subscriber or a failing subscriber is ignored.
        /// </summary>
        private void OnUpdateStatusbar(string Text)
        {
            try
            {
                UpdateStatusbar(this, new UpdateStatusbarEventArgs(Text));
            }
            catch
            {
            }
        }

        private void OnGetDataSet()
        {
            try
            {
                // The ref argument lets the host assign or replace m_ds directly. Without a
                // subscriber m_ds stays as it was.
                GetDataSet(this, ref m_ds);
            }
            catch
            {
            }
        }


        #endregion

        #region ControlProperties

        /// <summary>
        /// When the user changes the producer: report it, store the producer's ID and Name,
        /// refilter and reselect the products, then recompute. Refilling can select a different
        /// product, which then cascades through the product handler.
        /// </summary>
        private void cbProducers_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (m_initialized)
            {
                DataRowView DRV = (DataRowView)cbProducers.SelectedItem;

                int Producer = (int)DRV["ID"];

                OnUpdateStatusbar("Hersteller: " + (string)DRV["Name"]);
                m_Material.Producer = Producer;
                m_Material.ProducerName = DRV["Name"].ToString();

                FillProducts(Producer);
                SelectProducts();
                SetModified();
            }
        }

        /// <summary>
        /// When the user changes the product: store its name, ID and approval code, show the code,
        /// and rebuild the three class lists. Each Select... call keeps the material's current
        /// value where the new product offers it and otherwise switches to the first entry, firing
        /// that list's handler. A final SetModified covers the case where no list selection
        /// changed.
        /// </summary>
        private void cbProducts_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (m_initialized)
            {
                DataRowView DRV = (DataRowView)cbProducts.SelectedItem;

                int Product = (int)DRV["ID"];

                OnUpdateStatusbar("Produkt: " + (string)DRV["Name"]);
                m_Material.ProductName = DRV["Name"].ToString();
                m_Material.Product = Product;
                m_Material.ProductCode = DRV["ZulassungName"].ToString();
                ZulNo.Text = m_Material.ProductCode;

                FillStFk(Product);
                SelectStFk();
                FillRk(Product);
                SelectRk();
                FillMG(Product);
                SelectMG();
                m_initialized = true;

                SetModified();
            }
        }

        /// <summary>
        /// The status text is posted even during setup. The material is updated only afterwards.
        /// The item text is parsed as a number and cast to eMWStFk, which matches FillStFk adding
        /// the numeric StFk column; a null selection converts to 0.
        /// </summary>
        private void cbStFk_SelectedIndexChanged(object sender, EventArgs e)
        {
            OnUpdateStatusbar("Steinfestigkeitsklasse " + cbStFk.SelectedItem);
            if (m_initialized)
            {
                try
                {
                    eMWStFk StFk = (eMWStFk)Convert.ToInt32((string)cbStFk.SelectedItem); ;
                    m_Material.StFk = StFk;
                    SetModified();
                }
                catch
                {
                }
            }
        }

        /// <summary>
        /// Maps the selected Name back to its Rk through the lookup table. With no matching row the
        /// index throws, the exception is swallowed, and the material and display stay as they
        /// were.
        /// </summary>
        private void cbRk_SelectedIndexChanged(object sender, EventArgs e)
        {
            OnUpdateStatusbar("Rohdichteklasse " + cbRk.SelectedItem);
            if (m_initialized)
            {
                try
                {
                    m_Material.Rk = (eMWRk)m_ds.Tables["Rohdichteklassen"].Select("Name='" + cbRk.SelectedItem + "'")[0]["Rk"];
                    SetModified();
                }
                catch
                {
                }
            }
        }

        /// <summary>
        /// Same lookup for the mortar list through the MG column of Mörtelgruppen; a missing row
        /// leaves the material unchanged.
        /// </summary>
        private void cbMG_SelectedIndexChanged(object sender, EventArgs e)
        {
            OnUpdateStatusbar("Mörtelgruppe " + cbMG.SelectedItem);
            if (m_initialized)
            {
                try
                {
                    m_Material.MG = (eMWMG)m_ds.Tables["Mörtelgruppen"].Select("Name='" + cbMG.SelectedItem + "'")[0]["MG"];
                    SetModified();
                }
                catch
                {
                }
            }
        }

        /// <summary>
        /// Chooses a help text for the status bar from the Name of the control that got focus. The
        /// cases must match the Name strings set in InitializeComponent. Any other control clears
        /// the status bar.
        /// </summary>
        private void ControlEnter(object sender, EventArgs e)
        {
            Control C = (Control)sender;
            switch (C.Name)
            {
                case "cbProducers":
                    OnUpdateStatusbar(Properties.Resources.CTL_MAT_NORM_DIN_TXT_CB_PRODUCER_MSG);
                    break;
                case "cbProducts":
                    OnUpdateStatusbar(Properties.Resources.CTL_MAT_NORM_DIN_TXT_CB_PRODUCT_MSG);
                    break;
                case "cbStFk":
                    OnUpdateStatusbar(Properties.Resources.CTL_MAT_NORM_DIN_TXT_CB_STFK_MSG);
                    break;
                case "cbRk":
                    OnUpdateStatusbar(Properties.Resources.CTL_MAT_NORM_DIN_TXT_CB_RK_MSG);
                    break;
                case "cbMG":
                    OnUpdateStatusbar(Properties.Resources.CTL_MAT_NORM_DIN_TXT_CB_MG_MSG);
                    break;
                case "btnText":
                    OnUpdateStatusbar(Properties.Resources.CTL_MAT_NORM_DIN_TXT_CMD_MSG);
                    break;
                case "EMod":
                case "fk":
                case "Gamma":
                    // For the output boxes the help text is taken from the box's own Message,
                    // which Localize sets per norm.
                    OnUpdateStatusbar(((FLTextBox)sender).Message);
                    break;
                default:
                    OnUpdateStatusbar("");
                    break;
            }
        }

        /// <summary>
        /// Shows the notes dialog modally for the current material. The control waits until the
        /// dialog is closed.
        /// </summary>
        private void btnText_Click(object sender, EventArgs e)
        {
            frmText FT = new frmText();
            FT.Material = m_Material;
            FT.ShowDialog();
        }

        #endregion

        /// <summary>
        /// Passes messages raised by the output boxes on to the host's status bar.
        /// </summary>
        private void TextBoxMessage(object sender, TextBoxMessageEventArgs e)
        {
            OnUpdateStatusbar(e.Message);
        }
    }
}
