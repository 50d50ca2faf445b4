/*
 * A settings panel for directory paths, shown in path pickers and partly written back. On Load it
 * fills the base, exe, temp and ini pickers from FLDisk and the backup picker from the profile,
 * then sets Modified, which Save checks. Save commits only the temp path to FLDisk and the backup
 * path to the profile. Choosing a path in the ini picker refreshes a read-only text box.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace AlvaNo.Common.Dialog.Settings
{
    public class PanelDirectories : Zennelia.Controls.ButtonListPanel
    {
        #region [Declaration]

        private string _userName;
        private Label _labelBasePath;
        private Label _labelTmpPath;
        private Label _labelExePath;
        private Label _labelFLProgram;
        private Label _labelProjectList;
        private Label labelBackup;
        private Zennelia.Controls.RoundGroupBox _grpBoxDirectories;
        private Zennelia.Controls.PathSelect _ctrlBase;
        private Zennelia.Controls.PathSelect _ctrlTmp;
        private Zennelia.Controls.PathSelect _ctrlExe;
        private Zennelia.Controls.PathSelect _ctrlBackup;
        private Zennelia.Controls.RoundGroupBox roundGroupBox1;
        private TextBox _txtUserPath;
        private Label _labelUserPath;
        private Zennelia.Controls.PathSelect _ctrlIniPath;
        private Label _labelIniPath;
        private System.ComponentModel.IContainer components = null;
        #endregion
        #region [Constructor]

        public PanelDirectories()
        {
            this.InitializeComponent();
            _userName = Environment.UserName;
        }


        #endregion
        #region [Overrides]

        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        #endregion
        #region [Visual Studio generated code]

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(PanelDirectories));
            this._ctrlBase = new Zennelia.Controls.PathSelect();
            this._labelBasePath = new System.Windows.Forms.Label();
            this._labelTmpPath = new System.Windows.Forms.Label();
            this._labelExePath = new System.Windows.Forms.Label();
            this._ctrlTmp = new Zennelia.Controls.PathSelect();
            this._ctrlExe = new Zennelia.Controls.PathSelect();
            this._labelFLProgram = new System.Windows.Forms.Label();
            this._labelProjectList = new System.Windows.Forms.Label();
            this._ctrlBackup = new Zennelia.Controls.PathSelect();
            this.labelBackup = new System.Windows.Forms.Label();
            this._grpBoxDirectories = new Zennelia.Controls.RoundGroupBox();
            this.roundGroupBox1 = new Zennelia.Controls.RoundGroupBox();
            this._txtUserPath = new System.Windows.Forms.TextBox();
            this._labelUserPath = new System.Windows.Forms.Label();
            this._ctrlIniPath = new Zennelia.Controls.PathSelect();
            this._labelIniPath = new System.Windows.Forms.Label();
            this._grpBoxDirectories.SuspendLayout();
            this.roundGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // _ctrlBase
            // 
            resources.ApplyResources(this._ctrlBase, "_ctrlBase");
            this._ctrlBase.Name = "_ctrlBase";
            this._ctrlBase.SelectedLocation = "\\";
            // 
            // _labelBasePath
            // 
            resources.ApplyResources(this._labelBasePath, "_labelBasePath");
            this._labelBasePath.Name = "_labelBasePath";
            // 
            // _labelTmpPath
            // 
            resources.ApplyResources(this._labelTmpPath, "_labelTmpPath");
            this._labelTmpPath.Name = "_labelTmpPath";
            // 
            // _labelExePath
            // 
            resources.ApplyResources(this._labelExePath, "_labelExePath");
            this._labelExePath.Name = "_labelExePath";
            // 
            // _ctrlTmp
            // 
            resources.ApplyResources(this._ctrlTmp, "_ctrlTmp");
            this._ctrlTmp.Name = "_ctrlTmp";
            this._ctrlTmp.SelectedLocation = "\\";
            // 
            // _ctrlExe
            // 
            resources.ApplyResources(this._ctrlExe, "_ctrlExe");
            this._ctrlExe.Name = "_ctrlExe";
            this._ctrlExe.SelectedLocation = "\\";
            // 
            // _labelFLProgram
            // 
            resources.ApplyResources(this._labelFLProgram, "_labelFLProgram");
            this._labelFLProgram.Name = "_labelFLProgram";
            // 
            // _labelProjectList
            // 
            resources.ApplyResources(this._labelProjectList, "_labelProjectList");
            this._labelProjectList.Name = "_labelProjectList";
            // 
            // _ctrlBackup
            // 
            resources.ApplyResources(this._ctrlBackup, "_ctrlBackup");
            this._ctrlBackup.Name = "_ctrlBackup";
            this._ctrlBackup.SelectedLocation = "\\";
            // 
            // labelBackup
            // 
            resources.ApplyResources(this.labelBackup, "labelBackup");
            this.labelBackup.Name = "labelBackup";
            // 
            // _grpBoxDirectories
            // 
            this._grpBoxDirectories.BorderColor = System.Drawing.SystemColors.ControlDark;
            this._grpBoxDirectories.Controls.Add(this.roundGroupBox1);
            this._grpBoxDirectories.Controls.Add(this._ctrlTmp);
            this._grpBoxDirectories.Controls.Add(this._ctrlExe);
            this._grpBoxDirectories.Controls.Add(this._labelFLProgram);
            this._grpBoxDirectories.Controls.Add(this._labelProjectList);
            this._grpBoxDirectories.Controls.Add(this._ctrlBackup);
            this._grpBoxDirectories.Controls.Add(this.labelBackup);
            this._grpBoxDirectories.Controls.Add(this._ctrlBase);
            this._grpBoxDirectories.Controls.Add(this._labelBasePath);
            this._grpBoxDirectories.Controls.Add(this._labelTmpPath);
            this._grpBoxDirectories.Controls.Add(this._labelExePath);
            resources.ApplyResources(this._grpBoxDirectories, "_grpBoxDirectories");
            this._grpBoxDirectories.Name = "_grpBoxDirectories";
            this._grpBoxDirectories.TabStop = false;
            // 
            // roundGroupBox1
            // 
            this.roundGroupBox1.BorderColor = System.Drawing.SystemColors.ControlDark;
            this.roundGroupBox1.Controls.Add(this._txtUserPath);
            this.roundGroupBox1.Controls.Add(this._labelUserPath);
            this.roundGroupBox1.Controls.Add(this._ctrlIniPath);
            this.roundGroupBox1.Controls.Add(this._labelIniPath);
            resources.ApplyResources(this.roundGroupBox1, "roundGroupBox1");
            this.roundGroupBox1.Name = "roundGroupBox1";
            this.roundGroupBox1.TabStop = false;
            // 
            // _txtUserPath
            // 
            resources.ApplyResources(this._txtUserPath, "_txtUserPath");
            this._txtUserPath.Name = "_txtUserPath";
            this._txtUserPath.ReadOnly = true;
            // 
            // _labelUserPath
            // 
            resources.ApplyResources(this._labelUserPath, "_labelUserPath");
            this._labelUserPath.Name = "_labelUserPath";
            // 
            // _ctrlIniPath
            // 
            resources.ApplyResources(this._ctrlIniPath, "_ctrlIniPath");
            this._ctrlIniPath.Name = "_ctrlIniPath";
            this._ctrlIniPath.SelectedLocation = "\\";
            this._ctrlIniPath.OnPathSelected += new Zennelia.Controls.PathSelect.PathSelected(this._ctrlIniPath_OnPathSelected);
            // 
            // _labelIniPath
            // 
            resources.ApplyResources(this._labelIniPath, "_labelIniPath");
            this._labelIniPath.Name = "_labelIniPath";
            // 
            // PanelDirectories
            // 
            resources.ApplyResources(this, "$this");
            this.Controls.Add(this._grpBoxDirectories);
            this.Name = "PanelDirectories";
            this.Load += new System.EventHandler(this.PanelCommon_Load);
            this._grpBoxDirectories.ResumeLayout(false);
            this.roundGroupBox1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion
        #region [Event Methods::PanelCommon_Load]

        private void PanelCommon_Load(object sender, EventArgs e)
        {
            _ctrlBase.SelectedLocation = Zennelia.API.FLDisk.BasePath;
            _ctrlExe.SelectedLocation = Zennelia.API.FLDisk.ExePath;
            _ctrlTmp.SelectedLocation = Zennelia.API.FLDisk.TmpPath;
            _ctrlIniPath.SelectedLocation = Zennelia.API.FLDisk.UserPath;
            _ctrlBackup.SelectedLocation = MainFrame.Profile.Load("Path", "Backup", Zennelia.Environment.DataPath);
            // Set after every load, so a Save that follows a loaded panel passes its Modified
            // check.
            Modified = true;
        }
        public void Save()
        {
            if (Modified)
            {
                // A temp path that does not exist yet is created first, so FLDisk.TmpPath ends up
                // naming a directory that exists or the system temp folder.
                if (!System.IO.Directory.Exists(_ctrlTmp.SelectedLocation))
                {
                    Zennelia.API.FLDisk.TmpPath = CreateDirectory(_ctrlTmp.SelectedLocation);
                }
                else
                {
                    Zennelia.API.FLDisk.TmpPath = _ctrlTmp.SelectedLocation;
                }
                // Written to the same "Path"/"Backup" entry that PanelCommon_Load reads, so the
                // next load shows this value.
                MainFrame.Profile.Save("Path", "Backup", _ctrlBackup.SelectedLocation, false);
            }
        }

        /// <summary>
        /// Returns path unchanged when creation succeeds. On any exception, for example a path on a
        /// drive that is not present, it returns Path.GetTempPath() instead.
        /// </summary>
        private string CreateDirectory(string path)
        {
            try
            {
                System.IO.Directory.CreateDirectory(path);
            }
            catch (Exception)
            {
                path = System.IO.Path.GetTempPath();
            }
            return path;
        }
        #endregion

        private void _ctrlIniPath_OnPathSelected(object sender, Zennelia.Controls.PathSelectedEventArgs e)
        {
            ShowUserPath(e.PathSelected);
        }

        /// <summary>
        /// Fills the read-only box from FLDisk.IniPath; the text box takes no user input, so only
        /// this method changes what it shows.
        /// </summary>
        private void ShowUserPath(string path)
        {
            _txtUserPath.Text = Zennelia.API.FLDisk.IniPath;
        }
    }
}
