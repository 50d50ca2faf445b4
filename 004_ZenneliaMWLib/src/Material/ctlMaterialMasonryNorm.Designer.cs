namespace Zennelia.MWLib.Material
{
    partial class ctlMaterialMasonryNorm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.grpInputValues = new System.Windows.Forms.GroupBox();
            this.Description = new JALDERO.Forms.TextBox.FLTextBox();
            this.checkPlan = new System.Windows.Forms.CheckBox();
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
            this.grpOutputValues = new System.Windows.Forms.GroupBox();
            this.Gamma = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.EMod = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.fk = new JALDERO.Forms.TextBox.FLTextBoxDouble();
            this.grpInputValues.SuspendLayout();
            this.grpOutputValues.SuspendLayout();
            this.SuspendLayout();
            // 
            // grpInputValues
            // 
            this.grpInputValues.Controls.Add(this.Description);
            this.grpInputValues.Controls.Add(this.checkPlan);
            this.grpInputValues.Controls.Add(this.cbSTyp);
            this.grpInputValues.Controls.Add(this.cbStFk);
            this.grpInputValues.Controls.Add(this.cbTyp);
            this.grpInputValues.Controls.Add(this.cbRk);
            this.grpInputValues.Controls.Add(this.cbMG);
            this.grpInputValues.Controls.Add(this.lbSTyp);
            this.grpInputValues.Controls.Add(this.lbTyp);
            this.grpInputValues.Controls.Add(this.lbStFk);
            this.grpInputValues.Controls.Add(this.lbRk);
            this.grpInputValues.Controls.Add(this.lbMG);
            this.grpInputValues.Dock = System.Windows.Forms.DockStyle.Top;
            this.grpInputValues.Location = new System.Drawing.Point(0, 5);
            this.grpInputValues.Name = "grpInputValues";
            this.grpInputValues.Size = new System.Drawing.Size(422, 172);
            this.grpInputValues.TabIndex = 0;
            this.grpInputValues.TabStop = false;
            this.grpInputValues.Text = "Festigkeitswerte";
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
            this.Description.Locking = true;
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
            this.Description.Enter += new System.EventHandler(this.ControlEnter);
            // 
            // checkPlan
            // 
            this.checkPlan.Location = new System.Drawing.Point(276, 44);
            this.checkPlan.Name = "checkPlan";
            this.checkPlan.Size = new System.Drawing.Size(119, 19);
            this.checkPlan.TabIndex = 5;
            this.checkPlan.Text = "Planstein";
            this.checkPlan.UseVisualStyleBackColor = true;
            this.checkPlan.Enter += new System.EventHandler(this.ControlEnter);
            this.checkPlan.CheckedChanged += new System.EventHandler(this.checkPlan_CheckedChanged);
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
            // cbStFk
            // 
            this.cbStFk.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbStFk.FormattingEnabled = true;
            this.cbStFk.Location = new System.Drawing.Point(150, 67);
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
            this.cbTyp.Location = new System.Drawing.Point(150, 42);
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
            this.cbRk.Location = new System.Drawing.Point(150, 92);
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
            this.cbMG.Location = new System.Drawing.Point(150, 117);
            this.cbMG.Margin = new System.Windows.Forms.Padding(3, 1, 3, 3);
            this.cbMG.Name = "cbMG";
            this.cbMG.Size = new System.Drawing.Size(160, 21);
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
            // lbTyp
            // 
            this.lbTyp.AutoSize = true;
            this.lbTyp.Location = new System.Drawing.Point(8, 50);
            this.lbTyp.Margin = new System.Windows.Forms.Padding(5, 0, 3, 0);
            this.lbTyp.Name = "lbTyp";
            this.lbTyp.Size = new System.Drawing.Size(59, 13);
            this.lbTyp.TabIndex = 3;
            this.lbTyp.Text = "Mauerstein";
            this.lbTyp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lbStFk
            // 
            this.lbStFk.AutoSize = true;
            this.lbStFk.Location = new System.Drawing.Point(8, 75);
            this.lbStFk.Margin = new System.Windows.Forms.Padding(5, 0, 3, 0);
            this.lbStFk.Name = "lbStFk";
            this.lbStFk.Size = new System.Drawing.Size(87, 13);
            this.lbStFk.TabIndex = 6;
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
            this.lbRk.TabIndex = 8;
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
            this.lbMG.TabIndex = 10;
            this.lbMG.Text = "Mörtelgruppe";
            this.lbMG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // grpOutputValues
            // 
            this.grpOutputValues.Controls.Add(this.Gamma);
            this.grpOutputValues.Controls.Add(this.EMod);
            this.grpOutputValues.Controls.Add(this.fk);
            this.grpOutputValues.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grpOutputValues.Location = new System.Drawing.Point(0, 177);
            this.grpOutputValues.Name = "grpOutputValues";
            this.grpOutputValues.Size = new System.Drawing.Size(422, 277);
            this.grpOutputValues.TabIndex = 13;
            this.grpOutputValues.TabStop = false;
            this.grpOutputValues.Text = "Rechenwerte";
            // 
            // Gamma
            // 
            this.Gamma.BackColor = System.Drawing.Color.Transparent;
            this.Gamma.Caption = "Gamma";
            this.Gamma.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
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
            this.Gamma.Location = new System.Drawing.Point(8, 65);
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
            this.Gamma.Size = new System.Drawing.Size(320, 20);
            this.Gamma.TabIndex = 16;
            this.Gamma.TextBackColor = System.Drawing.SystemColors.Window;
            this.Gamma.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Gamma.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.Gamma.TextWidth = 50;
            this.Gamma.Value = 0D;
            this.Gamma.Enter += new System.EventHandler(this.ControlEnter);
            // 
            // EMod
            // 
            this.EMod.BackColor = System.Drawing.Color.Transparent;
            this.EMod.Caption = "E";
            this.EMod.CaptionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.EMod.CaptionFontColor = System.Drawing.SystemColors.ControlText;
            this.EMod.DecimalPlaces = ((byte)(0));
            this.EMod.Dimension = "N/mm²";
            this.EMod.DimensionFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.EMod.DimensionFontColor = System.Drawing.SystemColors.ControlText;
            this.EMod.DimensionWidth = 50;
            this.EMod.DimFac = 10D;
            this.EMod.EquationFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.EMod.EquationFontColor = System.Drawing.SystemColors.ControlText;
            this.EMod.EquationWidth = 25;
            this.EMod.Increment = 0D;
            this.EMod.Location = new System.Drawing.Point(8, 17);
            this.EMod.Locking = true;
            this.EMod.Margin = new System.Windows.Forms.Padding(5, 1, 3, 3);
            this.EMod.MathExpressionCalculation = false;
            this.EMod.MaxValue = 0D;
            this.EMod.Message = "Elastizitäzsmodul";
            this.EMod.MinValue = 0D;
            this.EMod.Name = "EMod";
            this.EMod.Remark = "Elastizitätsmodul";
            this.EMod.RemarkFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.EMod.RemarkFontColor = System.Drawing.SystemColors.ControlText;
            this.EMod.RemarkWidth = 145;
            this.EMod.Size = new System.Drawing.Size(320, 20);
            this.EMod.TabIndex = 14;
            this.EMod.TextBackColor = System.Drawing.SystemColors.Window;
            this.EMod.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.EMod.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.EMod.TextWidth = 50;
            this.EMod.Value = 0D;
            this.EMod.Enter += new System.EventHandler(this.ControlEnter);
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
            this.fk.Location = new System.Drawing.Point(8, 41);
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
            this.fk.Size = new System.Drawing.Size(320, 20);
            this.fk.TabIndex = 15;
            this.fk.TextBackColor = System.Drawing.SystemColors.Window;
            this.fk.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fk.TextFontColor = System.Drawing.SystemColors.WindowText;
            this.fk.TextWidth = 50;
            this.fk.Value = 0D;
            this.fk.Enter += new System.EventHandler(this.ControlEnter);
            // 
            // ctlMaterialMasonryNorm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.SystemColors.Control;
            this.Controls.Add(this.grpOutputValues);
            this.Controls.Add(this.grpInputValues);
            this.Name = "ctlMaterialMasonryNorm";
            this.Padding = new System.Windows.Forms.Padding(0, 5, 0, 0);
            this.Size = new System.Drawing.Size(422, 454);
            this.grpInputValues.ResumeLayout(false);
            this.grpInputValues.PerformLayout();
            this.grpOutputValues.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.GroupBox grpInputValues;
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
        private System.Windows.Forms.GroupBox grpOutputValues;
        private JALDERO.Forms.TextBox.FLTextBoxDouble Gamma;
        private JALDERO.Forms.TextBox.FLTextBoxDouble EMod;
        private JALDERO.Forms.TextBox.FLTextBoxDouble fk;
        private System.Windows.Forms.CheckBox checkPlan;
        private JALDERO.Forms.TextBox.FLTextBox Description;
    }
}
