#pragma warning disable 1591

namespace Zennelia.UI.Dialogs
{
    partial class Splash
    {
        #region Vom Windows Form-Designer generierter Code

        internal System.Windows.Forms.Label _labelLicense;
        internal System.Windows.Forms.Label _labelLoginName;
        internal System.Windows.Forms.Label _labelClientName;
        internal System.Windows.Forms.Label _labelTitleShort;
        internal System.Windows.Forms.Panel _panel;
        internal System.Windows.Forms.Label _labelClientNumber;
        internal System.Windows.Forms.Label _labelSystem;
        internal System.Windows.Forms.Label _labelTitleLong;
        internal System.Windows.Forms.Label _labelVersion;

        /// <summary>
        /// Erforderliche Methode für die Designerunterstützung.
        /// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Splash));
            this._panel = new System.Windows.Forms.Panel();
            this._labelTitleLong = new System.Windows.Forms.Label();
            this._labelSystem = new System.Windows.Forms.Label();
            this._labelClientNumber = new System.Windows.Forms.Label();
            this._labelClientName = new System.Windows.Forms.Label();
            this._labelTitleShort = new System.Windows.Forms.Label();
            this._labelLicense = new System.Windows.Forms.Label();
            this._labelVersion = new System.Windows.Forms.Label();
            this._labelLoginName = new System.Windows.Forms.Label();
            this._panel.SuspendLayout();
            this.SuspendLayout();
            // 
            // _panel
            // 
            resources.ApplyResources(this._panel, "_panel");
            this._panel.Controls.Add(this._labelTitleLong);
            this._panel.Controls.Add(this._labelSystem);
            this._panel.Controls.Add(this._labelClientNumber);
            this._panel.Controls.Add(this._labelClientName);
            this._panel.Controls.Add(this._labelTitleShort);
            this._panel.Controls.Add(this._labelLicense);
            this._panel.Controls.Add(this._labelVersion);
            this._panel.Controls.Add(this._labelLoginName);
            this._panel.Name = "_panel";
            // 
            // _labelTitleLong
            // 
            this._labelTitleLong.BackColor = System.Drawing.Color.Transparent;
            resources.ApplyResources(this._labelTitleLong, "_labelTitleLong");
            this._labelTitleLong.ForeColor = System.Drawing.Color.Gray;
            this._labelTitleLong.Name = "_labelTitleLong";
            this._labelTitleLong.UseMnemonic = false;
            // 
            // _labelSystem
            // 
            this._labelSystem.BackColor = System.Drawing.Color.Transparent;
            resources.ApplyResources(this._labelSystem, "_labelSystem");
            this._labelSystem.ForeColor = System.Drawing.Color.White;
            this._labelSystem.Name = "_labelSystem";
            this._labelSystem.UseMnemonic = false;
            // 
            // _labelClientNumber
            // 
            this._labelClientNumber.BackColor = System.Drawing.Color.Transparent;
            this._labelClientNumber.CausesValidation = false;
            resources.ApplyResources(this._labelClientNumber, "_labelClientNumber");
            this._labelClientNumber.ForeColor = System.Drawing.Color.White;
            this._labelClientNumber.Name = "_labelClientNumber";
            this._labelClientNumber.UseMnemonic = false;
            // 
            // _labelClientName
            // 
            this._labelClientName.BackColor = System.Drawing.Color.Transparent;
            this._labelClientName.CausesValidation = false;
            resources.ApplyResources(this._labelClientName, "_labelClientName");
            this._labelClientName.ForeColor = System.Drawing.Color.White;
            this._labelClientName.Name = "_labelClientName";
            this._labelClientName.UseMnemonic = false;
            // 
            // _labelTitleShort
            // 
            this._labelTitleShort.BackColor = System.Drawing.Color.Transparent;
            resources.ApplyResources(this._labelTitleShort, "_labelTitleShort");
            this._labelTitleShort.ForeColor = System.Drawing.Color.DarkBlue;
            this._labelTitleShort.Name = "_labelTitleShort";
            this._labelTitleShort.UseMnemonic = false;
            // 
            // _labelLicense
            // 
            this._labelLicense.BackColor = System.Drawing.Color.Transparent;
            resources.ApplyResources(this._labelLicense, "_labelLicense");
            this._labelLicense.ForeColor = System.Drawing.Color.White;
            this._labelLicense.Name = "_labelLicense";
            // 
            // _labelVersion
            // 
            this._labelVersion.BackColor = System.Drawing.Color.Transparent;
            resources.ApplyResources(this._labelVersion, "_labelVersion");
            this._labelVersion.ForeColor = System.Drawing.Color.White;
            this._labelVersion.Name = "_labelVersion";
            this._labelVersion.UseMnemonic = false;
            // 
            // _labelLoginName
            // 
            this._labelLoginName.BackColor = System.Drawing.Color.Transparent;
            this._labelLoginName.CausesValidation = false;
            resources.ApplyResources(this._labelLoginName, "_labelLoginName");
            this._labelLoginName.ForeColor = System.Drawing.Color.White;
            this._labelLoginName.Name = "_labelLoginName";
            this._labelLoginName.UseMnemonic = false;
            // 
            // Splash
            // 
            resources.ApplyResources(this, "$this");
            this.ControlBox = false;
            this.Controls.Add(this._panel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Name = "Splash";
            this.ShowInTaskbar = false;
            this.TopMost = true;
            this._panel.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion
    }
}

#pragma warning restore 1591
