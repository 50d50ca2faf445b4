namespace Zennelia.MWLib.Material
{
    sealed partial class ctlMaterialMasonryNormENAT
    {
        System.ComponentModel.IContainer components;

        protected override void Dispose( bool disposing )
        {
            if ( disposing && ( components != null ) )
            {
                components.Dispose();
            }

            base.Dispose( disposing );
        }

        void InitializeComponent()
        {
            this.grpInputParam = new System.Windows.Forms.GroupBox();
            this.Description = new JALDERO.Forms.TextBox.FLTextBox();
            this.cbSTyp = new System.Windows.Forms.ComboBox();
            this.cbGroup = new System.Windows.Forms.ComboBox();
            this.cbCategory = new System.Windows.Forms.ComboBox();
            this.cbMortarType = new System.Windows.Forms.ComboBox();
            this.cbMG = new System.Windows.Forms.ComboBox();
            this.lbSTyp = new System.Windows.Forms.Label();
            this.lbCategory = new System.Windows.Forms.Label();
            this.lbGroup = new System.Windows.Forms.Label();
            this.lbMortarType = new System.Windows.Forms.Label();
            this.lbMG = new System.Windows.Forms.Label();
            this.grpOutputValues = new System.Windows.Forms.GroupBox();
            this.fvk0 = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.Gk = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.Ek = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.fk = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.grpInputValues = new System.Windows.Forms.GroupBox();
            this.fm = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.Gamma = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.fb = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.grpInputParam.SuspendLayout();
            this.grpOutputValues.SuspendLayout();
            this.grpInputValues.SuspendLayout();
            this.SuspendLayout();
            // 
            // grpInputParam
            // 
            this.grpInputParam.Controls.Add(this.Description);
            this.grpInputParam.Controls.Add(this.cbSTyp);
            this.grpInputParam.Controls.Add(this.cbGroup);
            this.grpInputParam.Controls.Add(this.cbCategory);
            this.grpInputParam.Controls.Add(this.cbMortarType);
            this.grpInputParam.Controls.Add(this.cbMG);
            this.grpInputParam.Controls.Add(this.lbSTyp);
            this.grpInputParam.Controls.Add(this.lbCategory);
            this.grpInputParam.Controls.Add(this.lbGroup);
            this.grpInputParam.Controls.Add(this.lbMortarType);
            this.grpInputParam.Controls.Add(this.lbMG);
            this.grpInputParam.Dock = System.Windows.Forms.DockStyle.Top;
            this.grpInputParam.Location = new System.Drawing.Point(0, 0);
            this.grpInputParam.Name = "grpInputParam";
            this.grpInputParam.Size = new System.Drawing.Size(420, 172);
            this.grpInputParam.TabIndex = 0;
            this.grpInputParam.TabStop = false;
            this.grpInputParam.Text = "Allgemeine Mauerwerksparameter";
            // 
            // Description
            // 
            this.Description.BackColor = System.Drawing.Color.Transparent;
            this.Description.Caption = "";
            this.Description.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Description.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.Description.CaptionVisible = false;
            this.Description.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Description.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.Description.DimensionVisible = false;
            this.Description.DimensionWidth = 25;
            this.Description.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Description.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.Description.EquationVisible = false;
            this.Description.EquationWidth = 25;
            this.Description.Location = new System.Drawing.Point(5, 142);
            this.Description.Margin = new System.Windows.Forms.Padding(5, 15, 3, 3);
            this.Description.Message = "Hilfetext";
            this.Description.Name = "Description";
            this.Description.Remark = "Bezeichnung";
            this.Description.RemarkFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Description.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.Description.RemarkWidth = 145;
            this.Description.Size = new System.Drawing.Size(395, 20);
            this.Description.TabIndex = 12;
            this.Description.TextAlignment = System.Windows.Forms.HorizontalAlignment.Left;
            this.Description.TextBackColor = System.Drawing.SystemColors.Window;
            this.Description.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Description.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.Description.TextWidth = 250;
            this.Description.Validated += new System.EventHandler(this.Description_Validated);
            this.Description.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.Description_TextBoxMessage);
            // 
            // cbSTyp
            // 
            this.cbSTyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbSTyp.FormattingEnabled = true;
            this.cbSTyp.Location = new System.Drawing.Point(150, 17);
            this.cbSTyp.Margin = new System.Windows.Forms.Padding(3, 15, 3, 3);
            this.cbSTyp.MaxDropDownItems = 6;
            this.cbSTyp.Name = "cbSTyp";
            this.cbSTyp.Size = new System.Drawing.Size(245, 21);
            this.cbSTyp.TabIndex = 2;
            this.cbSTyp.SelectedIndexChanged += new System.EventHandler(this.cbSTyp_SelectedIndexChanged);
            this.cbSTyp.Enter += new System.EventHandler(this.ControlEnter);
            // 
            // cbGroup
            // 
            this.cbGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbGroup.FormattingEnabled = true;
            this.cbGroup.Location = new System.Drawing.Point(150, 67);
            this.cbGroup.Margin = new System.Windows.Forms.Padding(3, 1, 3, 3);
            this.cbGroup.Name = "cbGroup";
            this.cbGroup.Size = new System.Drawing.Size(120, 21);
            this.cbGroup.TabIndex = 7;
            this.cbGroup.SelectedIndexChanged += new System.EventHandler(this.cbGroup_SelectedIndexChanged);
            this.cbGroup.Enter += new System.EventHandler(this.ControlEnter);
            // 
            // cbCategory
            // 
            this.cbCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbCategory.FormattingEnabled = true;
            this.cbCategory.Location = new System.Drawing.Point(150, 42);
            this.cbCategory.Margin = new System.Windows.Forms.Padding(3, 1, 3, 3);
            this.cbCategory.Name = "cbCategory";
            this.cbCategory.Size = new System.Drawing.Size(120, 21);
            this.cbCategory.TabIndex = 4;
            this.cbCategory.SelectedIndexChanged += new System.EventHandler(this.cbCategory_SelectedIndexChanged);
            this.cbCategory.Enter += new System.EventHandler(this.ControlEnter);
            // 
            // cbMortarType
            // 
            this.cbMortarType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbMortarType.FormattingEnabled = true;
            this.cbMortarType.Location = new System.Drawing.Point(150, 92);
            this.cbMortarType.Margin = new System.Windows.Forms.Padding(3, 1, 3, 3);
            this.cbMortarType.Name = "cbMortarType";
            this.cbMortarType.Size = new System.Drawing.Size(120, 21);
            this.cbMortarType.TabIndex = 9;
            this.cbMortarType.SelectedIndexChanged += new System.EventHandler(this.cbMotarType_SelectedIndexChanged);
            this.cbMortarType.Enter += new System.EventHandler(this.ControlEnter);
            // 
            // cbMG
            // 
            this.cbMG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbMG.FormattingEnabled = true;
            this.cbMG.Location = new System.Drawing.Point(150, 117);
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
            this.lbSTyp.Location = new System.Drawing.Point(8, 25);
            this.lbSTyp.Margin = new System.Windows.Forms.Padding(5, 0, 3, 0);
            this.lbSTyp.Name = "lbSTyp";
            this.lbSTyp.Size = new System.Drawing.Size(99, 13);
            this.lbSTyp.TabIndex = 1;
            this.lbSTyp.Text = "Art der Mauersteine";
            this.lbSTyp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lbCategory
            // 
            this.lbCategory.AutoSize = true;
            this.lbCategory.Location = new System.Drawing.Point(8, 50);
            this.lbCategory.Margin = new System.Windows.Forms.Padding(5, 0, 3, 0);
            this.lbCategory.Name = "lbCategory";
            this.lbCategory.Size = new System.Drawing.Size(103, 13);
            this.lbCategory.TabIndex = 3;
            this.lbCategory.Text = "Mauersteinkategorie\r\n";
            this.lbCategory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lbGroup
            // 
            this.lbGroup.AutoSize = true;
            this.lbGroup.Location = new System.Drawing.Point(8, 75);
            this.lbGroup.Margin = new System.Windows.Forms.Padding(5, 0, 3, 0);
            this.lbGroup.Name = "lbGroup";
            this.lbGroup.Size = new System.Drawing.Size(92, 13);
            this.lbGroup.TabIndex = 6;
            this.lbGroup.Text = "Mauersteingruppe";
            this.lbGroup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lbMortarType
            // 
            this.lbMortarType.AutoSize = true;
            this.lbMortarType.Location = new System.Drawing.Point(8, 100);
            this.lbMortarType.Margin = new System.Windows.Forms.Padding(5, 0, 3, 0);
            this.lbMortarType.Name = "lbMortarType";
            this.lbMortarType.Size = new System.Drawing.Size(50, 13);
            this.lbMortarType.TabIndex = 8;
            this.lbMortarType.Text = "Mörteltyp";
            this.lbMortarType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lbMG
            // 
            this.lbMG.AutoSize = true;
            this.lbMG.Location = new System.Drawing.Point(8, 125);
            this.lbMG.Margin = new System.Windows.Forms.Padding(5, 0, 3, 0);
            this.lbMG.Name = "lbMG";
            this.lbMG.Size = new System.Drawing.Size(69, 13);
            this.lbMG.TabIndex = 10;
            this.lbMG.Text = "Mörtelgruppe";
            this.lbMG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // grpOutputValues
            // 
            this.grpOutputValues.Controls.Add(this.fvk0);
            this.grpOutputValues.Controls.Add(this.Gk);
            this.grpOutputValues.Controls.Add(this.Ek);
            this.grpOutputValues.Controls.Add(this.fk);
            this.grpOutputValues.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.grpOutputValues.Location = new System.Drawing.Point(0, 269);
            this.grpOutputValues.Name = "grpOutputValues";
            this.grpOutputValues.Size = new System.Drawing.Size(420, 120);
            this.grpOutputValues.TabIndex = 17;
            this.grpOutputValues.TabStop = false;
            this.grpOutputValues.Text = "Rechenwerte";
            // 
            // fvk0
            // 
            this.fvk0.BackColor = System.Drawing.Color.Transparent;
            this.fvk0.Caption = "fvk0";
            this.fvk0.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fvk0.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.fvk0.DecimalPlaces = ((byte)(2));
            this.fvk0.Dimension = "N/mm²";
            this.fvk0.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fvk0.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.fvk0.DimensionWidth = 50;
            this.fvk0.DimFac = 10;
            this.fvk0.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fvk0.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.fvk0.EquationWidth = 25;
            this.fvk0.Increment = 0;
            this.fvk0.Location = new System.Drawing.Point(5, 89);
            this.fvk0.Locking = true;
            this.fvk0.Margin = new System.Windows.Forms.Padding(5, 1, 3, 3);
            this.fvk0.MathExpressionCalculation = false;
            this.fvk0.MaxValue = 0;
            this.fvk0.Message = "Festigkeit";
            this.fvk0.MinValue = 0;
            this.fvk0.Name = "fvk0";
            this.fvk0.Remark = "Haftscherfestigkeit";
            this.fvk0.RemarkFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fvk0.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.fvk0.RemarkWidth = 145;
            this.fvk0.Size = new System.Drawing.Size(320, 20);
            this.fvk0.TabIndex = 21;
            this.fvk0.TextBackColor = System.Drawing.SystemColors.InactiveBorder;
            this.fvk0.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fvk0.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.fvk0.TextWidth = 50;
            this.fvk0.Value = 0;
            this.fvk0.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.fvk0_TextBoxMessage);
            // 
            // Gk
            // 
            this.Gk.BackColor = System.Drawing.Color.Transparent;
            this.Gk.Caption = "Gk";
            this.Gk.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Gk.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.Gk.DecimalPlaces = ((byte)(0));
            this.Gk.Dimension = "N/mm²";
            this.Gk.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Gk.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.Gk.DimensionWidth = 50;
            this.Gk.DimFac = 10;
            this.Gk.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Gk.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.Gk.EquationWidth = 25;
            this.Gk.Increment = 0;
            this.Gk.Location = new System.Drawing.Point(5, 41);
            this.Gk.Locking = true;
            this.Gk.Margin = new System.Windows.Forms.Padding(5, 1, 3, 3);
            this.Gk.MathExpressionCalculation = false;
            this.Gk.MaxValue = 0;
            this.Gk.Message = "Festigkeit";
            this.Gk.MinValue = 0;
            this.Gk.Name = "Gk";
            this.Gk.Remark = "Schubmodul";
            this.Gk.RemarkFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Gk.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.Gk.RemarkWidth = 145;
            this.Gk.Size = new System.Drawing.Size(320, 20);
            this.Gk.TabIndex = 19;
            this.Gk.TextBackColor = System.Drawing.SystemColors.InactiveBorder;
            this.Gk.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Gk.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.Gk.TextWidth = 50;
            this.Gk.Value = 0;
            this.Gk.Load += new System.EventHandler(this.Gk_Load);
            this.Gk.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.Gk_TextBoxMessage);
            // 
            // Ek
            // 
            this.Ek.BackColor = System.Drawing.Color.Transparent;
            this.Ek.Caption = "Ek";
            this.Ek.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Ek.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.Ek.DecimalPlaces = ((byte)(0));
            this.Ek.Dimension = "N/mm²";
            this.Ek.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Ek.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.Ek.DimensionWidth = 50;
            this.Ek.DimFac = 10;
            this.Ek.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Ek.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.Ek.EquationWidth = 25;
            this.Ek.Increment = 0;
            this.Ek.Location = new System.Drawing.Point(5, 17);
            this.Ek.Locking = true;
            this.Ek.Margin = new System.Windows.Forms.Padding(5, 1, 3, 3);
            this.Ek.MathExpressionCalculation = false;
            this.Ek.MaxValue = 0;
            this.Ek.Message = "Elastizitäzsmodul";
            this.Ek.MinValue = 0;
            this.Ek.Name = "Ek";
            this.Ek.Remark = "Elastizitätsmodul";
            this.Ek.RemarkFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Ek.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.Ek.RemarkWidth = 145;
            this.Ek.Size = new System.Drawing.Size(320, 20);
            this.Ek.TabIndex = 18;
            this.Ek.TextBackColor = System.Drawing.SystemColors.InactiveBorder;
            this.Ek.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Ek.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.Ek.TextWidth = 50;
            this.Ek.Value = 0;
            this.Ek.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.Ek_TextBoxMessage);
            // 
            // fk
            // 
            this.fk.BackColor = System.Drawing.Color.Transparent;
            this.fk.Caption = "fk";
            this.fk.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fk.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.fk.DecimalPlaces = ((byte)(2));
            this.fk.Dimension = "N/mm²";
            this.fk.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fk.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.fk.DimensionWidth = 50;
            this.fk.DimFac = 10;
            this.fk.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fk.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.fk.EquationWidth = 25;
            this.fk.Increment = 0;
            this.fk.Location = new System.Drawing.Point(5, 65);
            this.fk.Locking = true;
            this.fk.Margin = new System.Windows.Forms.Padding(5, 1, 3, 3);
            this.fk.MathExpressionCalculation = false;
            this.fk.MaxValue = 0;
            this.fk.Message = "Festigkeit";
            this.fk.MinValue = 0;
            this.fk.Name = "fk";
            this.fk.Remark = "Mauerwerksdruckfestigkeit";
            this.fk.RemarkFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fk.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.fk.RemarkWidth = 145;
            this.fk.Size = new System.Drawing.Size(320, 20);
            this.fk.TabIndex = 20;
            this.fk.TextBackColor = System.Drawing.SystemColors.InactiveBorder;
            this.fk.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fk.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.fk.TextWidth = 50;
            this.fk.Value = 0;
            this.fk.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.fk_TextBoxMessage);
            // 
            // grpInputValues
            // 
            this.grpInputValues.Controls.Add(this.fm);
            this.grpInputValues.Controls.Add(this.Gamma);
            this.grpInputValues.Controls.Add(this.fb);
            this.grpInputValues.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grpInputValues.Location = new System.Drawing.Point(0, 172);
            this.grpInputValues.Name = "grpInputValues";
            this.grpInputValues.Size = new System.Drawing.Size(420, 97);
            this.grpInputValues.TabIndex = 13;
            this.grpInputValues.TabStop = false;
            this.grpInputValues.Text = "Eingabewerte";
            // 
            // fm
            // 
            this.fm.BackColor = System.Drawing.Color.Transparent;
            this.fm.Caption = "fm";
            this.fm.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fm.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.fm.DecimalPlaces = ((byte)(2));
            this.fm.Dimension = "N/mm²";
            this.fm.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fm.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.fm.DimensionWidth = 50;
            this.fm.DimFac = 10;
            this.fm.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fm.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.fm.EquationWidth = 25;
            this.fm.Increment = 0;
            this.fm.Location = new System.Drawing.Point(8, 41);
            this.fm.Margin = new System.Windows.Forms.Padding(5, 1, 3, 3);
            this.fm.MathExpressionCalculation = false;
            this.fm.MaxValue = 0;
            this.fm.Message = "Festigkeit";
            this.fm.MinValue = 0;
            this.fm.Name = "fm";
            this.fm.Remark = "Mörteldruckfestigkeit";
            this.fm.RemarkFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fm.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.fm.RemarkWidth = 145;
            this.fm.Size = new System.Drawing.Size(320, 20);
            this.fm.TabIndex = 15;
            this.fm.TextBackColor = System.Drawing.SystemColors.Window;
            this.fm.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fm.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.fm.TextWidth = 50;
            this.fm.Value = 0;
            this.fm.Validated += new System.EventHandler(this.fm_Validated);
            this.fm.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.fm_TextBoxMessage);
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
            this.Gamma.DimFac = 1000000;
            this.Gamma.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Gamma.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.Gamma.EquationWidth = 25;
            this.Gamma.Increment = 0;
            this.Gamma.Location = new System.Drawing.Point(8, 65);
            this.Gamma.Margin = new System.Windows.Forms.Padding(5, 1, 3, 3);
            this.Gamma.MathExpressionCalculation = false;
            this.Gamma.MaxValue = 0;
            this.Gamma.Message = "Festigkeit";
            this.Gamma.MinValue = 0;
            this.Gamma.Name = "Gamma";
            this.Gamma.Remark = "Rechenwert der Wichte";
            this.Gamma.RemarkFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Gamma.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.Gamma.RemarkWidth = 145;
            this.Gamma.Size = new System.Drawing.Size(320, 20);
            this.Gamma.TabIndex = 16;
            this.Gamma.TextBackColor = System.Drawing.SystemColors.Window;
            this.Gamma.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Gamma.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.Gamma.TextWidth = 50;
            this.Gamma.Value = 0;
            this.Gamma.Validated += new System.EventHandler(this.Gamma_Validated);
            this.Gamma.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.Gamma_TextBoxMessage);
            // 
            // fb
            // 
            this.fb.BackColor = System.Drawing.Color.Transparent;
            this.fb.Caption = "fb";
            this.fb.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fb.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.fb.DecimalPlaces = ((byte)(2));
            this.fb.Dimension = "N/mm²";
            this.fb.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fb.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.fb.DimensionWidth = 50;
            this.fb.DimFac = 10;
            this.fb.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fb.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.fb.EquationWidth = 25;
            this.fb.Increment = 0;
            this.fb.Location = new System.Drawing.Point(8, 17);
            this.fb.Margin = new System.Windows.Forms.Padding(5, 1, 3, 3);
            this.fb.MathExpressionCalculation = false;
            this.fb.MaxValue = 0;
            this.fb.Message = "Festigkeit";
            this.fb.MinValue = 0;
            this.fb.Name = "fb";
            this.fb.Remark = "Steindruckfestigkeit";
            this.fb.RemarkFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fb.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.fb.RemarkWidth = 145;
            this.fb.Size = new System.Drawing.Size(320, 20);
            this.fb.TabIndex = 14;
            this.fb.TextBackColor = System.Drawing.SystemColors.Window;
            this.fb.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fb.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.fb.TextWidth = 50;
            this.fb.Value = 0;
            this.fb.Validated += new System.EventHandler(this.fb_Validated);
            this.fb.TextBoxMessage += new JALDERO.Forms.TextBox.TextBoxMessageEventHandler(this.fb_TextBoxMessage);
            // 
            // ctlMaterialMasonryNormENAT
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.grpInputValues);
            this.Controls.Add(this.grpOutputValues);
            this.Controls.Add(this.grpInputParam);
            this.Name = "ctlMaterialMasonryNormENAT";
            this.Size = new System.Drawing.Size(420, 389);
            this.grpInputParam.ResumeLayout(false);
            this.grpInputParam.PerformLayout();
            this.grpOutputValues.ResumeLayout(false);
            this.grpInputValues.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #region Controls

        System.Windows.Forms.GroupBox grpInputParam;
        JALDERO.Forms.TextBox.FLTextBox Description;
        System.Windows.Forms.ComboBox cbSTyp;
        System.Windows.Forms.ComboBox cbGroup;
        System.Windows.Forms.ComboBox cbCategory;
        System.Windows.Forms.ComboBox cbMortarType;
        System.Windows.Forms.ComboBox cbMG;
        System.Windows.Forms.Label lbSTyp;
        System.Windows.Forms.Label lbCategory;
        System.Windows.Forms.Label lbGroup;
        System.Windows.Forms.Label lbMortarType;
        System.Windows.Forms.Label lbMG;
        System.Windows.Forms.GroupBox grpOutputValues;
        JALDERO.Forms.TextBox.FLTextBoxDouble fvk0;
        JALDERO.Forms.TextBox.FLTextBoxDouble Gk;
        JALDERO.Forms.TextBox.FLTextBoxDouble Ek;
        JALDERO.Forms.TextBox.FLTextBoxDouble fk;
        System.Windows.Forms.GroupBox grpInputValues;
        JALDERO.Forms.TextBox.FLTextBoxDouble fm;
        JALDERO.Forms.TextBox.FLTextBoxDouble Gamma;
        JALDERO.Forms.TextBox.FLTextBoxDouble fb;

        #endregion
    }
}
