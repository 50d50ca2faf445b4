/*
 * A modal dialog that restores a project from a zip backup into a chosen directory. When a file is
 * picked with the browse button or typed into the combo box, SetZipInfo opens the archive and
 * reads its comment to learn the format version, project name and original location, then may move
 * the destination selector there. The Restore button is enabled while both the file and the
 * destination directory exist. Clicking it passes the still-open archive to a version-specific
 * restore routine and then closes it, so _zipFile, _version and _projectName carry state from
 * selection to restore.
 */
using System;
using System.Windows.Forms;
using System.IO;
using Zennelia.API;
using Zennelia.Common;


namespace AlvaNo.Common.Dialog
{
	/// <summary>
	/// Restore の概要の説明です。
	/// </summary>
	public class Restore : System.Windows.Forms.Form
	{
        private Zennelia.Controls.RoundGroupBox _grpBoxRestore;
        private System.Windows.Forms.Label _labelSelected;
        private Zennelia.Controls.PathSelect _pathDestination;
        private System.Windows.Forms.Label _labelDestination;
        private System.Windows.Forms.Button _buttonESC;
        private System.Windows.Forms.Button _buttonRestore;
        private System.Windows.Forms.ComboBox _comboSelect;
        /// <summary>
        /// A single archive instance is reused: SetZipInfo closes and reopens it for each new file,
        /// and the restore click closes it after use.
        /// </summary>
        private C1.C1Zip.C1ZipFile _zipFile;
        private string _restorePath;
        private string _projectName;
        /// <summary>
        /// -1 means no usable archive info; 0 and 1 choose the restore routine, and any other value
        /// makes a restore click do nothing but close the archive.
        /// </summary>
        private int _version;
        private System.Windows.Forms.OpenFileDialog _openFileDialog;
        private Zennelia.Controls.XPButton _buttonSelect;
        private System.Windows.Forms.ToolTip _toolTip;
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Splits the archive comment into its newline-separated fields.
        /// </summary>
        private char [] _seperator = new char [] {'\n'};
        private IProgressCallback _callBack;

		public Restore()
		{
			//
			// Windows Form Designer のサポートに必要です。
			//
			InitializeComponent();

            _version = -1;
            _zipFile = new C1.C1Zip.C1ZipFile();
            _projectName = "";
		}

		/// <summary>
		/// 使用されているリソースに後処理を実行します。
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows フォーム デザイナで生成されたコード 
		/// <summary>
		/// デザイナ サポートに必要なメソッドです。このメソッドの内容を
		/// コード エディタで変更しないでください。
		/// </summary>
		private void InitializeComponent()
		{
            this.components = new System.ComponentModel.Container();
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Restore));
            this._buttonSelect = new Zennelia.Controls.XPButton();
            this._comboSelect = new System.Windows.Forms.ComboBox();
            this._labelDestination = new System.Windows.Forms.Label();
            this._pathDestination = new Zennelia.Controls.PathSelect();
            this._labelSelected = new System.Windows.Forms.Label();
            this._buttonESC = new System.Windows.Forms.Button();
            this._buttonRestore = new System.Windows.Forms.Button();
            this._openFileDialog = new System.Windows.Forms.OpenFileDialog();
            this._grpBoxRestore = new Zennelia.Controls.RoundGroupBox();
            this._toolTip = new System.Windows.Forms.ToolTip(this.components);
            this._grpBoxRestore.SuspendLayout();
            this.SuspendLayout();
            // 
            // _buttonSelect
            // 
            this._buttonSelect.AccessibleDescription = ((string)(resources.GetObject("_buttonSelect.AccessibleDescription")));
            this._buttonSelect.AccessibleName = ((string)(resources.GetObject("_buttonSelect.AccessibleName")));
            this._buttonSelect.AdjustImageLocation = new System.Drawing.Point(0, 0);
            this._buttonSelect.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonSelect.Anchor")));
            this._buttonSelect.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonSelect.BackgroundImage")));
            this._buttonSelect.BtnShape = Zennelia.Controls.XPButton.EnumBtnShape.Rectangle;
            this._buttonSelect.BtnStyle = Zennelia.Controls.XPButton.EnumXPStyle.Standard;
            this._buttonSelect.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonSelect.Dock")));
            this._buttonSelect.Enabled = ((bool)(resources.GetObject("_buttonSelect.Enabled")));
            this._buttonSelect.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonSelect.FlatStyle")));
            this._buttonSelect.Font = ((System.Drawing.Font)(resources.GetObject("_buttonSelect.Font")));
            this._buttonSelect.Image = ((System.Drawing.Image)(resources.GetObject("_buttonSelect.Image")));
            this._buttonSelect.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonSelect.ImageAlign")));
            this._buttonSelect.ImageIndex = ((int)(resources.GetObject("_buttonSelect.ImageIndex")));
            this._buttonSelect.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonSelect.ImeMode")));
            this._buttonSelect.Location = ((System.Drawing.Point)(resources.GetObject("_buttonSelect.Location")));
            this._buttonSelect.Name = "_buttonSelect";
            this._buttonSelect.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonSelect.RightToLeft")));
            this._buttonSelect.Size = ((System.Drawing.Size)(resources.GetObject("_buttonSelect.Size")));
            this._buttonSelect.TabIndex = ((int)(resources.GetObject("_buttonSelect.TabIndex")));
            this._buttonSelect.Text = resources.GetString("_buttonSelect.Text");
            this._buttonSelect.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonSelect.TextAlign")));
            this._toolTip.SetToolTip(this._buttonSelect, resources.GetString("_buttonSelect.ToolTip"));
            this._buttonSelect.Visible = ((bool)(resources.GetObject("_buttonSelect.Visible")));
            this._buttonSelect.Click += new System.EventHandler(this._buttonSelect_Click);
            // 
            // _comboSelect
            // 
            this._comboSelect.AccessibleDescription = ((string)(resources.GetObject("_comboSelect.AccessibleDescription")));
            this._comboSelect.AccessibleName = ((string)(resources.GetObject("_comboSelect.AccessibleName")));
            this._comboSelect.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_comboSelect.Anchor")));
            this._comboSelect.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_comboSelect.BackgroundImage")));
            this._comboSelect.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_comboSelect.Dock")));
            this._comboSelect.Enabled = ((bool)(resources.GetObject("_comboSelect.Enabled")));
            this._comboSelect.Font = ((System.Drawing.Font)(resources.GetObject("_comboSelect.Font")));
            this._comboSelect.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_comboSelect.ImeMode")));
            this._comboSelect.IntegralHeight = ((bool)(resources.GetObject("_comboSelect.IntegralHeight")));
            this._comboSelect.ItemHeight = ((int)(resources.GetObject("_comboSelect.ItemHeight")));
            this._comboSelect.Location = ((System.Drawing.Point)(resources.GetObject("_comboSelect.Location")));
            this._comboSelect.MaxDropDownItems = ((int)(resources.GetObject("_comboSelect.MaxDropDownItems")));
            this._comboSelect.MaxLength = ((int)(resources.GetObject("_comboSelect.MaxLength")));
            this._comboSelect.Name = "_comboSelect";
            this._comboSelect.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_comboSelect.RightToLeft")));
            this._comboSelect.Size = ((System.Drawing.Size)(resources.GetObject("_comboSelect.Size")));
            this._comboSelect.TabIndex = ((int)(resources.GetObject("_comboSelect.TabIndex")));
            this._comboSelect.Text = resources.GetString("_comboSelect.Text");
            this._toolTip.SetToolTip(this._comboSelect, resources.GetString("_comboSelect.ToolTip"));
            this._comboSelect.Visible = ((bool)(resources.GetObject("_comboSelect.Visible")));
            this._comboSelect.TextChanged += new System.EventHandler(this._comboSelect_TextChanged);
            // 
            // _labelDestination
            // 
            this._labelDestination.AccessibleDescription = ((string)(resources.GetObject("_labelDestination.AccessibleDescription")));
            this._labelDestination.AccessibleName = ((string)(resources.GetObject("_labelDestination.AccessibleName")));
            this._labelDestination.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelDestination.Anchor")));
            this._labelDestination.AutoSize = ((bool)(resources.GetObject("_labelDestination.AutoSize")));
            this._labelDestination.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelDestination.Dock")));
            this._labelDestination.Enabled = ((bool)(resources.GetObject("_labelDestination.Enabled")));
            this._labelDestination.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this._labelDestination.Font = ((System.Drawing.Font)(resources.GetObject("_labelDestination.Font")));
            this._labelDestination.Image = ((System.Drawing.Image)(resources.GetObject("_labelDestination.Image")));
            this._labelDestination.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDestination.ImageAlign")));
            this._labelDestination.ImageIndex = ((int)(resources.GetObject("_labelDestination.ImageIndex")));
            this._labelDestination.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelDestination.ImeMode")));
            this._labelDestination.Location = ((System.Drawing.Point)(resources.GetObject("_labelDestination.Location")));
            this._labelDestination.Name = "_labelDestination";
            this._labelDestination.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelDestination.RightToLeft")));
            this._labelDestination.Size = ((System.Drawing.Size)(resources.GetObject("_labelDestination.Size")));
            this._labelDestination.TabIndex = ((int)(resources.GetObject("_labelDestination.TabIndex")));
            this._labelDestination.Text = resources.GetString("_labelDestination.Text");
            this._labelDestination.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDestination.TextAlign")));
            this._toolTip.SetToolTip(this._labelDestination, resources.GetString("_labelDestination.ToolTip"));
            this._labelDestination.Visible = ((bool)(resources.GetObject("_labelDestination.Visible")));
            // 
            // _pathDestination
            // 
            this._pathDestination.AccessibleDescription = ((string)(resources.GetObject("_pathDestination.AccessibleDescription")));
            this._pathDestination.AccessibleName = ((string)(resources.GetObject("_pathDestination.AccessibleName")));
            this._pathDestination.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_pathDestination.Anchor")));
            this._pathDestination.AutoScroll = ((bool)(resources.GetObject("_pathDestination.AutoScroll")));
            this._pathDestination.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_pathDestination.AutoScrollMargin")));
            this._pathDestination.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_pathDestination.AutoScrollMinSize")));
            this._pathDestination.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_pathDestination.BackgroundImage")));
            this._pathDestination.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_pathDestination.Dock")));
            this._pathDestination.Enabled = ((bool)(resources.GetObject("_pathDestination.Enabled")));
            this._pathDestination.Font = ((System.Drawing.Font)(resources.GetObject("_pathDestination.Font")));
            this._pathDestination.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_pathDestination.ImeMode")));
            this._pathDestination.Location = ((System.Drawing.Point)(resources.GetObject("_pathDestination.Location")));
            this._pathDestination.Name = "_pathDestination";
            this._pathDestination.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_pathDestination.RightToLeft")));
            this._pathDestination.SelectedLocation = "\\";
            this._pathDestination.Size = ((System.Drawing.Size)(resources.GetObject("_pathDestination.Size")));
            this._pathDestination.TabIndex = ((int)(resources.GetObject("_pathDestination.TabIndex")));
            this._toolTip.SetToolTip(this._pathDestination, resources.GetString("_pathDestination.ToolTip"));
            this._pathDestination.Visible = ((bool)(resources.GetObject("_pathDestination.Visible")));
            this._pathDestination.OnPathSelected += new Zennelia.Controls.PathSelect.PathSelected(this._pathDestination_OnPathSelected);
            // 
            // _labelSelected
            // 
            this._labelSelected.AccessibleDescription = ((string)(resources.GetObject("_labelSelected.AccessibleDescription")));
            this._labelSelected.AccessibleName = ((string)(resources.GetObject("_labelSelected.AccessibleName")));
            this._labelSelected.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelSelected.Anchor")));
            this._labelSelected.AutoSize = ((bool)(resources.GetObject("_labelSelected.AutoSize")));
            this._labelSelected.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelSelected.Dock")));
            this._labelSelected.Enabled = ((bool)(resources.GetObject("_labelSelected.Enabled")));
            this._labelSelected.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this._labelSelected.Font = ((System.Drawing.Font)(resources.GetObject("_labelSelected.Font")));
            this._labelSelected.Image = ((System.Drawing.Image)(resources.GetObject("_labelSelected.Image")));
            this._labelSelected.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelSelected.ImageAlign")));
            this._labelSelected.ImageIndex = ((int)(resources.GetObject("_labelSelected.ImageIndex")));
            this._labelSelected.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelSelected.ImeMode")));
            this._labelSelected.Location = ((System.Drawing.Point)(resources.GetObject("_labelSelected.Location")));
            this._labelSelected.Name = "_labelSelected";
            this._labelSelected.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelSelected.RightToLeft")));
            this._labelSelected.Size = ((System.Drawing.Size)(resources.GetObject("_labelSelected.Size")));
            this._labelSelected.TabIndex = ((int)(resources.GetObject("_labelSelected.TabIndex")));
            this._labelSelected.Text = resources.GetString("_labelSelected.Text");
            this._labelSelected.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelSelected.TextAlign")));
            this._toolTip.SetToolTip(this._labelSelected, resources.GetString("_labelSelected.ToolTip"));
            this._labelSelected.Visible = ((bool)(resources.GetObject("_labelSelected.Visible")));
            // 
            // _buttonESC
            // 
            this._buttonESC.AccessibleDescription = ((string)(resources.GetObject("_buttonESC.AccessibleDescription")));
            this._buttonESC.AccessibleName = ((string)(resources.GetObject("_buttonESC.AccessibleName")));
            this._buttonESC.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonESC.Anchor")));
            this._buttonESC.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonESC.BackgroundImage")));
            this._buttonESC.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this._buttonESC.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonESC.Dock")));
            this._buttonESC.Enabled = ((bool)(resources.GetObject("_buttonESC.Enabled")));
            this._buttonESC.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonESC.FlatStyle")));
            this._buttonESC.Font = ((System.Drawing.Font)(resources.GetObject("_buttonESC.Font")));
            this._buttonESC.Image = ((System.Drawing.Image)(resources.GetObject("_buttonESC.Image")));
            this._buttonESC.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonESC.ImageAlign")));
            this._buttonESC.ImageIndex = ((int)(resources.GetObject("_buttonESC.ImageIndex")));
            this._buttonESC.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonESC.ImeMode")));
            this._buttonESC.Location = ((System.Drawing.Point)(resources.GetObject("_buttonESC.Location")));
            this._buttonESC.Name = "_buttonESC";
            this._buttonESC.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonESC.RightToLeft")));
            this._buttonESC.Size = ((System.Drawing.Size)(resources.GetObject("_buttonESC.Size")));
            this._buttonESC.TabIndex = ((int)(resources.GetObject("_buttonESC.TabIndex")));
            this._buttonESC.Text = resources.GetString("_buttonESC.Text");
            this._buttonESC.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonESC.TextAlign")));
            this._toolTip.SetToolTip(this._buttonESC, resources.GetString("_buttonESC.ToolTip"));
            this._buttonESC.Visible = ((bool)(resources.GetObject("_buttonESC.Visible")));
            // 
            // _buttonRestore
            // 
            this._buttonRestore.AccessibleDescription = ((string)(resources.GetObject("_buttonRestore.AccessibleDescription")));
            this._buttonRestore.AccessibleName = ((string)(resources.GetObject("_buttonRestore.AccessibleName")));
            this._buttonRestore.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonRestore.Anchor")));
            this._buttonRestore.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonRestore.BackgroundImage")));
            this._buttonRestore.DialogResult = System.Windows.Forms.DialogResult.OK;
            this._buttonRestore.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonRestore.Dock")));
            this._buttonRestore.Enabled = ((bool)(resources.GetObject("_buttonRestore.Enabled")));
            this._buttonRestore.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonRestore.FlatStyle")));
            this._buttonRestore.Font = ((System.Drawing.Font)(resources.GetObject("_buttonRestore.Font")));
            this._buttonRestore.Image = ((System.Drawing.Image)(resources.GetObject("_buttonRestore.Image")));
            this._buttonRestore.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonRestore.ImageAlign")));
            this._buttonRestore.ImageIndex = ((int)(resources.GetObject("_buttonRestore.ImageIndex")));
            this._buttonRestore.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonRestore.ImeMode")));
            this._buttonRestore.Location = ((System.Drawing.Point)(resources.GetObject("_buttonRestore.Location")));
            this._buttonRestore.Name = "_buttonRestore";
            this._buttonRestore.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonRestore.RightToLeft")));
            this._buttonRestore.Size = ((System.Drawing.Size)(resources.GetObject("_buttonRestore.Size")));
            this._buttonRestore.TabIndex = ((int)(resources.GetObject("_buttonRestore.TabIndex")));
            this._buttonRestore.Text = resources.GetString("_buttonRestore.Text");
            this._buttonRestore.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonRestore.TextAlign")));
            this._toolTip.SetToolTip(this._buttonRestore, resources.GetString("_buttonRestore.ToolTip"));
            this._buttonRestore.Visible = ((bool)(resources.GetObject("_buttonRestore.Visible")));
            this._buttonRestore.Click += new System.EventHandler(this._buttonRestore_Click);
            // 
            // _openFileDialog
            // 
            this._openFileDialog.DefaultExt = "FLbak";
            this._openFileDialog.Filter = resources.GetString("_openFileDialog.Filter");
            this._openFileDialog.Title = resources.GetString("_openFileDialog.Title");
            // 
            // _grpBoxRestore
            // 
            this._grpBoxRestore.AccessibleDescription = ((string)(resources.GetObject("_grpBoxRestore.AccessibleDescription")));
            this._grpBoxRestore.AccessibleName = ((string)(resources.GetObject("_grpBoxRestore.AccessibleName")));
            this._grpBoxRestore.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxRestore.Anchor")));
            this._grpBoxRestore.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxRestore.BackgroundImage")));
            this._grpBoxRestore.BorderColor = System.Drawing.SystemColors.ControlDark;
            this._grpBoxRestore.Controls.Add(this._labelSelected);
            this._grpBoxRestore.Controls.Add(this._labelDestination);
            this._grpBoxRestore.Controls.Add(this._pathDestination);
            this._grpBoxRestore.Controls.Add(this._buttonSelect);
            this._grpBoxRestore.Controls.Add(this._comboSelect);
            this._grpBoxRestore.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_grpBoxRestore.Dock")));
            this._grpBoxRestore.Enabled = ((bool)(resources.GetObject("_grpBoxRestore.Enabled")));
            this._grpBoxRestore.Font = ((System.Drawing.Font)(resources.GetObject("_grpBoxRestore.Font")));
            this._grpBoxRestore.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_grpBoxRestore.ImeMode")));
            this._grpBoxRestore.Location = ((System.Drawing.Point)(resources.GetObject("_grpBoxRestore.Location")));
            this._grpBoxRestore.Name = "_grpBoxRestore";
            this._grpBoxRestore.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_grpBoxRestore.RightToLeft")));
            this._grpBoxRestore.Size = ((System.Drawing.Size)(resources.GetObject("_grpBoxRestore.Size")));
            this._grpBoxRestore.TabIndex = ((int)(resources.GetObject("_grpBoxRestore.TabIndex")));
            this._grpBoxRestore.TabStop = false;
            this._grpBoxRestore.Text = resources.GetString("_grpBoxRestore.Text");
            this._toolTip.SetToolTip(this._grpBoxRestore, resources.GetString("_grpBoxRestore.ToolTip"));
            this._grpBoxRestore.Visible = ((bool)(resources.GetObject("_grpBoxRestore.Visible")));
            // 
            // Restore
            // 
            this.AcceptButton = this._buttonRestore;
            this.AccessibleDescription = ((string)(resources.GetObject("$this.AccessibleDescription")));
            this.AccessibleName = ((string)(resources.GetObject("$this.AccessibleName")));
            this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
            this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
            this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
            this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
            this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
            this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
            this.Controls.Add(this._grpBoxRestore);
            this.Controls.Add(this._buttonESC);
            this.Controls.Add(this._buttonRestore);
            this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
            this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
            this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
            this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
            this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
            this.Name = "Restore";
            this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
            this.ShowInTaskbar = false;
            this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
            this.Text = resources.GetString("$this.Text");
            this._toolTip.SetToolTip(this, resources.GetString("$this.ToolTip"));
            this._grpBoxRestore.ResumeLayout(false);
            this.ResumeLayout(false);

		}
		#endregion

        /// <summary>
        /// 復元するファイルのパスを入出力します。
        /// </summary>
        public string RestorePath
        {
            get
            {
                return _restorePath;
            }

            set
            {
                _restorePath = value;
            }
        }

        /// <summary>
        /// 復元先のディレクトリのパスを入出力します。
        /// </summary>
        public string DataPath
        {
            get
            {
                // Reads straight from the selector control, so it reflects any location SetZipInfo
                // set.
                return _pathDestination.SelectedLocation;
            }

            set
            {
                _pathDestination.SelectedLocation = value;
            }
        }

        /// <summary>
        /// 指定された復元元ファイル、復元先ディレクトリをもとに
        /// ファイルの復元を行います。
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void _buttonRestore_Click(object sender, System.EventArgs e)
        {
            string           zipFileName;
            string           dataPath;

            zipFileName = _comboSelect.Text;
            // Nothing is restored unless the typed file exists, yet the button's DialogResult of
            // OK still closes the dialog.
            if (File.Exists(zipFileName)) {
                _restorePath    = Path.GetFullPath(zipFileName);
                dataPath        = Zennelia.Common.Facilities.AssureBackslash(_pathDestination.SelectedLocation);
                // Relies on SetZipInfo having already opened _zipFile for this file and set
                // _version; with -1 neither routine runs.
                if (_version == 0) {
                    AlvaNo.Common.Processor.Project.RestoreV0(_zipFile, dataPath, _projectName);
                }
                else if (_version == 1) {
                    AlvaNo.Common.Processor.Project.RestoreV1(_zipFile, dataPath, _projectName, "Wiederherstellung");
                }
                _zipFile.Close();
            }
        }

        /// <summary>
        /// ファイル名を選択するためのコンボボックスの選択項目が変更された時に
        /// 呼び出されるメソッドです。
        /// 復元設定が可能な場合は復元ボタンを有効に、そうでない場合は無効にします。
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void _comboSelect_TextChanged(object sender, System.EventArgs e)
        {
            // Archive info is reloaded only for an existing file; otherwise the previous _version
            // and open archive stay as they were.
            if (File.Exists(_comboSelect.Text)) {
                this.SetZipInfo(_comboSelect.Text);
            }
            _buttonRestore.Enabled = this.CheckRestorEnable();
        }

        /// <summary>
        /// ファイル選択ボタンが押された時に呼び出されるメソッドです。
        /// 復元したいファイルを選択するためのデフォルトディレクトリを
        /// 設定し、ファイルを選択するためのダイアログボックスを表示します。
        /// 選択されたファイルを復元ファイル名として表示し、復元先を設定し
        /// ZIPファイルの情報を得ます。
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void _buttonSelect_Click(object sender, System.EventArgs e)
        {
            // Browsing starts at FLDisk.DataPath when the restore path is empty, else at the
            // previous restore path.
            _openFileDialog.InitialDirectory = _restorePath.Length == 0 ? FLDisk.DataPath : _restorePath;
            if (_openFileDialog.ShowDialog() == DialogResult.OK) {
                _comboSelect.Text = _openFileDialog.FileName;
                this.CheckRestorEnable();
                this.SetZipInfo(_comboSelect.Text);
            }
        }

        /// <summary>
        /// 復元先の選択が変更された時に呼び出されるメソッドです。
        /// 復元ボタンの有効設定をおこないます。
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void _pathDestination_OnPathSelected(object sender, Zennelia.Controls.PathSelectedEventArgs e)
        {
            _buttonRestore.Enabled = this.CheckRestorEnable();
        }

        /// <summary>
        /// 復元が可能かどうかを設定するための判断を行います
        /// 復元先と復元元が指定されていれば、復元は可能とする。
        /// </summary>
        /// <returns></returns>
        private bool CheckRestorEnable()
        {
            // Both must exist, e.g. an existing archive with a missing destination directory
            // leaves Restore disabled.
            return Directory.Exists(_pathDestination.SelectedLocation) &&
                File.Exists(_comboSelect.Text);
        }

        /// <summary>
        /// ZIPファイルの情報の取得を行います。
        /// ZIPファイルの中に情報が格納されていれば、その情報から、Projectのバージョン、
        /// プロジェクト名、データ先を読み込み、そうでなければ、デフォルトの値を読み込みます。
        /// </summary>
        /// <param name="zipFileName"></param>
        private void SetZipInfo(string zipFileName)
        {
            string         path;

            path        = "";
            // Reset first so that a failed open leaves the version unknown and the destination
            // untouched.
            _version    = -1;
            try {
                _zipFile.Close();
                _zipFile.Open(zipFileName);
                // A recognised comment has three lines: a version tag, the project name and a
                // path.
                string[] fields = _zipFile.Comment.Split(_seperator);

                // Three fields with a tag other than V0 or V1 leave _version at -1, so the
                // destination is not moved.
                if (fields.Length == 3) {
                    _projectName = fields[1];
                    path         = fields[2];
                    if (fields[0] == "V0") {
                        _version = 0;
                    }
                    else if (fields[0] == "V1") {
                        _version     = 1;
                        // Cuts the path before the last project-folder marker, e.g.
                        // "C:\Data\FLPROJEKT_X" gives pos 8 and "C:\Data\"; pos > 0 keeps a path
                        // that starts with the marker.
                        int pos      = path.ToUpper().LastIndexOf("FLPROJEKT_");

                        if (pos > 0) {
                            path = path.Substring(0, pos);
                        }
                    }
                }
                else {
                    // Without a three-line comment the archive is treated as V1, keeping the
                    // current destination and taking the project name from the file name.
                    path          = Zennelia.Common.Facilities.AssureBackslash(_pathDestination.SelectedLocation);
                    _projectName  = Path.GetFileNameWithoutExtension(zipFileName);
                    // Drops the text after the last space, e.g. "Alpha backup.zip" gives "Alpha";
                    // pos > 0 keeps a name that only starts with a space.
                    int pos       = _projectName.LastIndexOf(' ');

                    if (pos > 0) {
                        _projectName = _projectName.Substring(0, pos);
                    }
                    _version      = 1;
                }
            }
            catch (Exception) {
            }
            // Any exception above is swallowed; the destination moves only when a version was
            // found and the path names an existing directory.
            if (_version >= 0 && Directory.Exists(path)) {
                _pathDestination.SelectedLocation = path;
            }
        }
	}
}
