namespace JALDERO.Install.PreInstall
{
    partial class ExtrasDlg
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

        #region Vom Windows Form-Designer generierter Code

        /// <summary>
        /// Erforderliche Methode für die Designerunterstützung.
        /// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ExtrasDlg));
            this.label13 = new System.Windows.Forms.Label();
            this.label12 = new System.Windows.Forms.Label();
            this._cbLanguageOut = new System.Windows.Forms.ComboBox();
            this._cbLanguageScr = new System.Windows.Forms.ComboBox();
            this.label11 = new System.Windows.Forms.Label();
            this._lbDB = new System.Windows.Forms.Label();
            this._txtServer = new System.Windows.Forms.TextBox();
            this._rbFireBird2 = new System.Windows.Forms.RadioButton();
            this._rbFireBird1 = new System.Windows.Forms.RadioButton();
            this._rb_Substitute = new System.Windows.Forms.RadioButton();
            this._rb_Upgrade = new System.Windows.Forms.RadioButton();
            this.label1 = new System.Windows.Forms.Label();
            this.panel1 = new System.Windows.Forms.Panel();
            this._esc = new System.Windows.Forms.Button();
            this.panel2 = new System.Windows.Forms.Panel();
            this._lbMsgBox = new System.Windows.Forms.ListBox();
            this._chB_CleanUp = new System.Windows.Forms.CheckBox();
            this.c1StatusBar = new C1.Win.C1Ribbon.C1StatusBar();
            this._sbInstall = new C1.Win.C1Ribbon.RibbonButton();
            this._sbESC = new C1.Win.C1Ribbon.RibbonButton();
            this.ribbonSeparator1 = new C1.Win.C1Ribbon.RibbonSeparator();
            this.panel1.SuspendLayout();
            this.panel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.c1StatusBar)).BeginInit();
            this.SuspendLayout();
            // 
            // label13
            // 
            resources.ApplyResources(this.label13, "label13");
            this.label13.ForeColor = System.Drawing.Color.DarkBlue;
            this.label13.Name = "label13";
            // 
            // label12
            // 
            resources.ApplyResources(this.label12, "label12");
            this.label12.ForeColor = System.Drawing.Color.DarkBlue;
            this.label12.Name = "label12";
            // 
            // _cbLanguageOut
            // 
            this._cbLanguageOut.BackColor = System.Drawing.SystemColors.Window;
            this._cbLanguageOut.DisplayMember = "1";
            this._cbLanguageOut.ForeColor = System.Drawing.Color.DarkBlue;
            this._cbLanguageOut.Items.AddRange(new object[] {
            resources.GetString("_cbLanguageOut.Items"),
            resources.GetString("_cbLanguageOut.Items1"),
            resources.GetString("_cbLanguageOut.Items2"),
            resources.GetString("_cbLanguageOut.Items3"),
            resources.GetString("_cbLanguageOut.Items4")});
            resources.ApplyResources(this._cbLanguageOut, "_cbLanguageOut");
            this._cbLanguageOut.Name = "_cbLanguageOut";
            this._cbLanguageOut.SelectedIndexChanged += new System.EventHandler(this._cbLanguageOut_SelectedIndexChanged);
            // 
            // _cbLanguageScr
            // 
            this._cbLanguageScr.BackColor = System.Drawing.SystemColors.Window;
            this._cbLanguageScr.DisplayMember = "1";
            this._cbLanguageScr.ForeColor = System.Drawing.Color.DarkBlue;
            this._cbLanguageScr.Items.AddRange(new object[] {
            resources.GetString("_cbLanguageScr.Items"),
            resources.GetString("_cbLanguageScr.Items1"),
            resources.GetString("_cbLanguageScr.Items2"),
            resources.GetString("_cbLanguageScr.Items3"),
            resources.GetString("_cbLanguageScr.Items4")});
            resources.ApplyResources(this._cbLanguageScr, "_cbLanguageScr");
            this._cbLanguageScr.Name = "_cbLanguageScr";
            this._cbLanguageScr.ValueMember = "1";
            this._cbLanguageScr.SelectedIndexChanged += new System.EventHandler(this._cbLanguageScr_SelectedIndexChanged);
            // 
            // label11
            // 
            resources.ApplyResources(this.label11, "label11");
            this.label11.ForeColor = System.Drawing.Color.DarkBlue;
            this.label11.Name = "label11";
            // 
            // _lbDB
            // 
            resources.ApplyResources(this._lbDB, "_lbDB");
            this._lbDB.ForeColor = System.Drawing.Color.DarkBlue;
            this._lbDB.Name = "_lbDB";
            // 
            // _txtServer
            // 
            this._txtServer.BackColor = System.Drawing.Color.WhiteSmoke;
            resources.ApplyResources(this._txtServer, "_txtServer");
            this._txtServer.ForeColor = System.Drawing.Color.DarkBlue;
            this._txtServer.Name = "_txtServer";
            this._txtServer.KeyDown += new System.Windows.Forms.KeyEventHandler(this._txtServer_KeyDown);
            // 
            // _rbFireBird2
            // 
            resources.ApplyResources(this._rbFireBird2, "_rbFireBird2");
            this._rbFireBird2.ForeColor = System.Drawing.Color.DarkBlue;
            this._rbFireBird2.Name = "_rbFireBird2";
            this._rbFireBird2.UseVisualStyleBackColor = true;
            this._rbFireBird2.CheckedChanged += new System.EventHandler(this._rbFireBird2_CheckedChanged);
            // 
            // _rbFireBird1
            // 
            resources.ApplyResources(this._rbFireBird1, "_rbFireBird1");
            this._rbFireBird1.Checked = true;
            this._rbFireBird1.ForeColor = System.Drawing.Color.DarkBlue;
            this._rbFireBird1.Name = "_rbFireBird1";
            this._rbFireBird1.TabStop = true;
            this._rbFireBird1.UseVisualStyleBackColor = true;
            this._rbFireBird1.CheckedChanged += new System.EventHandler(this._rbFireBird1_CheckedChanged);
            // 
            // _rb_Substitute
            // 
            resources.ApplyResources(this._rb_Substitute, "_rb_Substitute");
            this._rb_Substitute.Checked = true;
            this._rb_Substitute.ForeColor = System.Drawing.Color.DarkBlue;
            this._rb_Substitute.Name = "_rb_Substitute";
            this._rb_Substitute.TabStop = true;
            this._rb_Substitute.UseVisualStyleBackColor = true;
            // 
            // _rb_Upgrade
            // 
            resources.ApplyResources(this._rb_Upgrade, "_rb_Upgrade");
            this._rb_Upgrade.ForeColor = System.Drawing.Color.DarkBlue;
            this._rb_Upgrade.Name = "_rb_Upgrade";
            this._rb_Upgrade.UseVisualStyleBackColor = true;
            this._rb_Upgrade.CheckedChanged += new System.EventHandler(this._rb_Upgrade_CheckedChanged);
            // 
            // label1
            // 
            resources.ApplyResources(this.label1, "label1");
            this.label1.ForeColor = System.Drawing.Color.DarkBlue;
            this.label1.Name = "label1";
            // 
            // panel1
            // 
            this.panel1.AllowDrop = true;
            this.panel1.BackColor = System.Drawing.Color.Lavender;
            this.panel1.Controls.Add(this._esc);
            this.panel1.Controls.Add(this.panel2);
            this.panel1.Controls.Add(this._lbMsgBox);
            this.panel1.Controls.Add(this.label11);
            this.panel1.Controls.Add(this._chB_CleanUp);
            this.panel1.Controls.Add(this._rbFireBird1);
            this.panel1.Controls.Add(this._rbFireBird2);
            this.panel1.Controls.Add(this.label13);
            this.panel1.Controls.Add(this._txtServer);
            this.panel1.Controls.Add(this.label12);
            this.panel1.Controls.Add(this._lbDB);
            this.panel1.Controls.Add(this._cbLanguageOut);
            this.panel1.Controls.Add(this._cbLanguageScr);
            resources.ApplyResources(this.panel1, "panel1");
            this.panel1.Name = "panel1";
            // 
            // _esc
            // 
            this._esc.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this._esc, "_esc");
            this._esc.Name = "_esc";
            this._esc.UseVisualStyleBackColor = true;
            // 
            // panel2
            // 
            this.panel2.Controls.Add(this.label1);
            this.panel2.Controls.Add(this._rb_Upgrade);
            this.panel2.Controls.Add(this._rb_Substitute);
            resources.ApplyResources(this.panel2, "panel2");
            this.panel2.Name = "panel2";
            // 
            // _lbMsgBox
            // 
            this._lbMsgBox.BackColor = System.Drawing.Color.WhiteSmoke;
            this._lbMsgBox.FormattingEnabled = true;
            resources.ApplyResources(this._lbMsgBox, "_lbMsgBox");
            this._lbMsgBox.Name = "_lbMsgBox";
            this._lbMsgBox.Leave += new System.EventHandler(this._lbMsgBox_Leave);
            // 
            // _chB_CleanUp
            // 
            resources.ApplyResources(this._chB_CleanUp, "_chB_CleanUp");
            this._chB_CleanUp.BackColor = System.Drawing.Color.Transparent;
            this._chB_CleanUp.Checked = true;
            this._chB_CleanUp.CheckState = System.Windows.Forms.CheckState.Checked;
            this._chB_CleanUp.ForeColor = System.Drawing.Color.DarkBlue;
            this._chB_CleanUp.Name = "_chB_CleanUp";
            this._chB_CleanUp.UseVisualStyleBackColor = false;
            // 
            // c1StatusBar
            // 
            this.c1StatusBar.Name = "c1StatusBar";
            this.c1StatusBar.RightPaneItems.Add(this._sbInstall);
            this.c1StatusBar.RightPaneItems.Add(this.ribbonSeparator1);
            this.c1StatusBar.RightPaneItems.Add(this._sbESC);
            resources.ApplyResources(this.c1StatusBar, "c1StatusBar");
            // 
            // _sbInstall
            // 
            this._sbInstall.Name = "_sbInstall";
            resources.ApplyResources(this._sbInstall, "_sbInstall");
            this._sbInstall.Click += new System.EventHandler(this._sbInstall_Click);
            // 
            // _sbESC
            // 
            this._sbESC.Name = "_sbESC";
            resources.ApplyResources(this._sbESC, "_sbESC");
            this._sbESC.Click += new System.EventHandler(this._sbESC_Click);
            // 
            // ribbonSeparator1
            // 
            this.ribbonSeparator1.Name = "ribbonSeparator1";
            // 
            // ExtrasDlg
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this._esc;
            this.Controls.Add(this.c1StatusBar);
            this.Controls.Add(this.panel1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.Name = "ExtrasDlg";
            this.TopMost = true;
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.ExtrasDlg_KeyDown);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.panel2.ResumeLayout(false);
            this.panel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.c1StatusBar)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Label label13;
        private System.Windows.Forms.Label label12;
        private System.Windows.Forms.ComboBox _cbLanguageOut;
        private System.Windows.Forms.ComboBox _cbLanguageScr;
        private System.Windows.Forms.Label label11;
        internal System.Windows.Forms.Label _lbDB;
        internal System.Windows.Forms.TextBox _txtServer;
        private System.Windows.Forms.RadioButton _rbFireBird2;
        private System.Windows.Forms.RadioButton _rbFireBird1;
        private System.Windows.Forms.RadioButton _rb_Substitute;
        private System.Windows.Forms.RadioButton _rb_Upgrade;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.ListBox _lbMsgBox;
        private System.Windows.Forms.CheckBox _chB_CleanUp;
        private System.Windows.Forms.Panel panel2;
        private C1.Win.C1Ribbon.C1StatusBar c1StatusBar;
        private C1.Win.C1Ribbon.RibbonButton _sbInstall;
        private C1.Win.C1Ribbon.RibbonButton _sbESC;
        private System.Windows.Forms.Button _esc;
        private C1.Win.C1Ribbon.RibbonSeparator ribbonSeparator1;
    }
}
