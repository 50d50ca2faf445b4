/*
 * Dialog that lets the user choose a project and a target folder, then writes a backup file for
 * that project. The caller fills the combo with SetProjectList and may preset DefaultProject and
 * BackupPath before showing the form. The path control's event enables Save only when a project is
 * selected and the path is valid. Save builds a file name, offers to create a missing folder and
 * to overwrite an existing file, then calls Project.Backup.
 */
using System;
using System.Windows.Forms;
using Zennelia.DB;
using AlvaNo.Common.Processor;

namespace AlvaNo.Common.Dialog
{
	public class Backup : System.Windows.Forms.Form
	{
		/// <summary>
		/// Last validity reported by the path control; combined with the combo selection to enable
		/// Save.
		/// </summary>
		private bool _pathValid;

		private System.Windows.Forms.Button _buttonESC;
		private System.Windows.Forms.ComboBox _comboProjects;
		private System.Windows.Forms.Label _labelProjects;
		private System.Windows.Forms.Label _labelPath;
		private Zennelia.Controls.PathSelect _pathSelect;
		private System.Windows.Forms.Button _buttonSave;
		private Zennelia.Controls.RoundGroupBox roundGroupBox1;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public Backup()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Backup));
            this._comboProjects = new System.Windows.Forms.ComboBox();
            this._labelProjects = new System.Windows.Forms.Label();
            this._labelPath = new System.Windows.Forms.Label();
            this._pathSelect = new Zennelia.Controls.PathSelect();
            this._buttonESC = new System.Windows.Forms.Button();
            this._buttonSave = new System.Windows.Forms.Button();
            this.roundGroupBox1 = new Zennelia.Controls.RoundGroupBox();
            this.roundGroupBox1.SuspendLayout();
            this.SuspendLayout();
            // 
            // _comboProjects
            // 
            this._comboProjects.AccessibleDescription = resources.GetString("_comboProjects.AccessibleDescription");
            this._comboProjects.AccessibleName = resources.GetString("_comboProjects.AccessibleName");
            this._comboProjects.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_comboProjects.Anchor")));
            this._comboProjects.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_comboProjects.BackgroundImage")));
            this._comboProjects.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_comboProjects.Dock")));
            this._comboProjects.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this._comboProjects.Enabled = ((bool)(resources.GetObject("_comboProjects.Enabled")));
            this._comboProjects.Font = ((System.Drawing.Font)(resources.GetObject("_comboProjects.Font")));
            this._comboProjects.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_comboProjects.ImeMode")));
            this._comboProjects.IntegralHeight = ((bool)(resources.GetObject("_comboProjects.IntegralHeight")));
            this._comboProjects.ItemHeight = ((int)(resources.GetObject("_comboProjects.ItemHeight")));
            this._comboProjects.Location = ((System.Drawing.Point)(resources.GetObject("_comboProjects.Location")));
            this._comboProjects.MaxDropDownItems = ((int)(resources.GetObject("_comboProjects.MaxDropDownItems")));
            this._comboProjects.MaxLength = ((int)(resources.GetObject("_comboProjects.MaxLength")));
            this._comboProjects.Name = "_comboProjects";
            this._comboProjects.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_comboProjects.RightToLeft")));
            this._comboProjects.Size = ((System.Drawing.Size)(resources.GetObject("_comboProjects.Size")));
            this._comboProjects.TabIndex = ((int)(resources.GetObject("_comboProjects.TabIndex")));
            this._comboProjects.Text = resources.GetString("_comboProjects.Text");
            this._comboProjects.Visible = ((bool)(resources.GetObject("_comboProjects.Visible")));
            // 
            // _labelProjects
            // 
            this._labelProjects.AccessibleDescription = resources.GetString("_labelProjects.AccessibleDescription");
            this._labelProjects.AccessibleName = resources.GetString("_labelProjects.AccessibleName");
            this._labelProjects.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelProjects.Anchor")));
            this._labelProjects.AutoSize = ((bool)(resources.GetObject("_labelProjects.AutoSize")));
            this._labelProjects.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelProjects.Dock")));
            this._labelProjects.Enabled = ((bool)(resources.GetObject("_labelProjects.Enabled")));
            this._labelProjects.Font = ((System.Drawing.Font)(resources.GetObject("_labelProjects.Font")));
            this._labelProjects.Image = ((System.Drawing.Image)(resources.GetObject("_labelProjects.Image")));
            this._labelProjects.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelProjects.ImageAlign")));
            this._labelProjects.ImageIndex = ((int)(resources.GetObject("_labelProjects.ImageIndex")));
            this._labelProjects.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelProjects.ImeMode")));
            this._labelProjects.Location = ((System.Drawing.Point)(resources.GetObject("_labelProjects.Location")));
            this._labelProjects.Name = "_labelProjects";
            this._labelProjects.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelProjects.RightToLeft")));
            this._labelProjects.Size = ((System.Drawing.Size)(resources.GetObject("_labelProjects.Size")));
            this._labelProjects.TabIndex = ((int)(resources.GetObject("_labelProjects.TabIndex")));
            this._labelProjects.Text = resources.GetString("_labelProjects.Text");
            this._labelProjects.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelProjects.TextAlign")));
            this._labelProjects.Visible = ((bool)(resources.GetObject("_labelProjects.Visible")));
            // 
            // _labelPath
            // 
            this._labelPath.AccessibleDescription = resources.GetString("_labelPath.AccessibleDescription");
            this._labelPath.AccessibleName = resources.GetString("_labelPath.AccessibleName");
            this._labelPath.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelPath.Anchor")));
            this._labelPath.AutoSize = ((bool)(resources.GetObject("_labelPath.AutoSize")));
            this._labelPath.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelPath.Dock")));
            this._labelPath.Enabled = ((bool)(resources.GetObject("_labelPath.Enabled")));
            this._labelPath.Font = ((System.Drawing.Font)(resources.GetObject("_labelPath.Font")));
            this._labelPath.Image = ((System.Drawing.Image)(resources.GetObject("_labelPath.Image")));
            this._labelPath.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPath.ImageAlign")));
            this._labelPath.ImageIndex = ((int)(resources.GetObject("_labelPath.ImageIndex")));
            this._labelPath.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelPath.ImeMode")));
            this._labelPath.Location = ((System.Drawing.Point)(resources.GetObject("_labelPath.Location")));
            this._labelPath.Name = "_labelPath";
            this._labelPath.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelPath.RightToLeft")));
            this._labelPath.Size = ((System.Drawing.Size)(resources.GetObject("_labelPath.Size")));
            this._labelPath.TabIndex = ((int)(resources.GetObject("_labelPath.TabIndex")));
            this._labelPath.Text = resources.GetString("_labelPath.Text");
            this._labelPath.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPath.TextAlign")));
            this._labelPath.Visible = ((bool)(resources.GetObject("_labelPath.Visible")));
            // 
            // _pathSelect
            // 
            this._pathSelect.AccessibleDescription = resources.GetString("_pathSelect.AccessibleDescription");
            this._pathSelect.AccessibleName = resources.GetString("_pathSelect.AccessibleName");
            this._pathSelect.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_pathSelect.Anchor")));
            this._pathSelect.AutoScroll = ((bool)(resources.GetObject("_pathSelect.AutoScroll")));
            this._pathSelect.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_pathSelect.AutoScrollMargin")));
            this._pathSelect.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_pathSelect.AutoScrollMinSize")));
            this._pathSelect.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_pathSelect.BackgroundImage")));
            this._pathSelect.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_pathSelect.Dock")));
            this._pathSelect.Enabled = ((bool)(resources.GetObject("_pathSelect.Enabled")));
            this._pathSelect.Font = ((System.Drawing.Font)(resources.GetObject("_pathSelect.Font")));
            this._pathSelect.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_pathSelect.ImeMode")));
            this._pathSelect.Location = ((System.Drawing.Point)(resources.GetObject("_pathSelect.Location")));
            this._pathSelect.Name = "_pathSelect";
            this._pathSelect.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_pathSelect.RightToLeft")));
            this._pathSelect.SelectedLocation = "\\";
            this._pathSelect.Size = ((System.Drawing.Size)(resources.GetObject("_pathSelect.Size")));
            this._pathSelect.TabIndex = ((int)(resources.GetObject("_pathSelect.TabIndex")));
            this._pathSelect.Visible = ((bool)(resources.GetObject("_pathSelect.Visible")));
            this._pathSelect.OnPathSelected += new Zennelia.Controls.PathSelect.PathSelected(this._pathSelect_OnPathSelected);
            // 
            // _buttonESC
            // 
            this._buttonESC.AccessibleDescription = resources.GetString("_buttonESC.AccessibleDescription");
            this._buttonESC.AccessibleName = resources.GetString("_buttonESC.AccessibleName");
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
            this._buttonESC.Visible = ((bool)(resources.GetObject("_buttonESC.Visible")));
            // 
            // _buttonSave
            // 
            this._buttonSave.AccessibleDescription = resources.GetString("_buttonSave.AccessibleDescription");
            this._buttonSave.AccessibleName = resources.GetString("_buttonSave.AccessibleName");
            this._buttonSave.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonSave.Anchor")));
            this._buttonSave.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonSave.BackgroundImage")));
            this._buttonSave.DialogResult = System.Windows.Forms.DialogResult.OK;
            this._buttonSave.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonSave.Dock")));
            this._buttonSave.Enabled = ((bool)(resources.GetObject("_buttonSave.Enabled")));
            this._buttonSave.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonSave.FlatStyle")));
            this._buttonSave.Font = ((System.Drawing.Font)(resources.GetObject("_buttonSave.Font")));
            this._buttonSave.Image = ((System.Drawing.Image)(resources.GetObject("_buttonSave.Image")));
            this._buttonSave.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonSave.ImageAlign")));
            this._buttonSave.ImageIndex = ((int)(resources.GetObject("_buttonSave.ImageIndex")));
            this._buttonSave.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonSave.ImeMode")));
            this._buttonSave.Location = ((System.Drawing.Point)(resources.GetObject("_buttonSave.Location")));
            this._buttonSave.Name = "_buttonSave";
            this._buttonSave.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonSave.RightToLeft")));
            this._buttonSave.Size = ((System.Drawing.Size)(resources.GetObject("_buttonSave.Size")));
            this._buttonSave.TabIndex = ((int)(resources.GetObject("_buttonSave.TabIndex")));
            this._buttonSave.Text = resources.GetString("_buttonSave.Text");
            this._buttonSave.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonSave.TextAlign")));
            this._buttonSave.Visible = ((bool)(resources.GetObject("_buttonSave.Visible")));
            this._buttonSave.Click += new System.EventHandler(this._buttonSave_Click);
            // 
            // roundGroupBox1
            // 
            this.roundGroupBox1.AccessibleDescription = resources.GetString("roundGroupBox1.AccessibleDescription");
            this.roundGroupBox1.AccessibleName = resources.GetString("roundGroupBox1.AccessibleName");
            this.roundGroupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("roundGroupBox1.Anchor")));
            this.roundGroupBox1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("roundGroupBox1.BackgroundImage")));
            this.roundGroupBox1.BorderColor = System.Drawing.SystemColors.ControlDark;
            this.roundGroupBox1.Controls.Add(this._comboProjects);
            this.roundGroupBox1.Controls.Add(this._pathSelect);
            this.roundGroupBox1.Controls.Add(this._labelPath);
            this.roundGroupBox1.Controls.Add(this._labelProjects);
            this.roundGroupBox1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("roundGroupBox1.Dock")));
            this.roundGroupBox1.Enabled = ((bool)(resources.GetObject("roundGroupBox1.Enabled")));
            this.roundGroupBox1.Font = ((System.Drawing.Font)(resources.GetObject("roundGroupBox1.Font")));
            this.roundGroupBox1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("roundGroupBox1.ImeMode")));
            this.roundGroupBox1.Location = ((System.Drawing.Point)(resources.GetObject("roundGroupBox1.Location")));
            this.roundGroupBox1.Name = "roundGroupBox1";
            this.roundGroupBox1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("roundGroupBox1.RightToLeft")));
            this.roundGroupBox1.Size = ((System.Drawing.Size)(resources.GetObject("roundGroupBox1.Size")));
            this.roundGroupBox1.TabIndex = ((int)(resources.GetObject("roundGroupBox1.TabIndex")));
            this.roundGroupBox1.TabStop = false;
            this.roundGroupBox1.Text = resources.GetString("roundGroupBox1.Text");
            this.roundGroupBox1.Visible = ((bool)(resources.GetObject("roundGroupBox1.Visible")));
            // 
            // Backup
            // 
            this.AcceptButton = this._buttonSave;
            this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
            this.AccessibleName = resources.GetString("$this.AccessibleName");
            this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
            this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
            this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
            this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
            this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
            this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
            this.Controls.Add(this.roundGroupBox1);
            this.Controls.Add(this._buttonESC);
            this.Controls.Add(this._buttonSave);
            this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
            this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
            this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
            this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
            this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
            this.Name = "Backup";
            this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
            this.ShowInTaskbar = false;
            this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
            this.Text = resources.GetString("$this.Text");
            this.roundGroupBox1.ResumeLayout(false);
            this.ResumeLayout(false);

		}
		#endregion

		public void SetProjectList(Zennelia.DB.ProjectList projects)
		{
			// Items are added in list order, so combo index i matches projects.Project(i).
			for (int i = 0; i < projects.Count; ++i)
			{
				Zennelia.DB.Project project = projects.Project(i);
				_comboProjects.Items.Add(project.Name);
			}

			if (_comboProjects.Items.Count > 0)
			{
				// Preselects the first project; an empty list leaves nothing selected.
				_comboProjects.Text = (string)_comboProjects.Items[0];
			}
		}

		public Zennelia.DB.Project DefaultProject
		{
			get
			{
				// Looks up by combo index in MainFrame.ProjectList, so the combo must have been
				// filled from that list in the same order.
				Zennelia.DB.Project project = MainFrame.ProjectList.Project(_comboProjects.SelectedIndex);
				return project;
			}
			set
			{
				if (value != null)
				{
					// Setting Text on a DropDownList combo selects the item with that name; null
					// leaves the selection unchanged.
					_comboProjects.Text = value.Name;
				}
			}
		}

		public string BackupPath
		{
			get
			{
				return _pathSelect.SelectedLocation;
			}
			set
			{
				_pathSelect.SelectedLocation = value;
			}
		}

		private void _buttonSave_Click(object sender, System.EventArgs e)
		{
			// Looks the project up by its display name and stops if none matches.
			Zennelia.DB.Project project = MainFrame.ProjectList.ProjectFromName((string)_comboProjects.SelectedItem);
			if (project == null)
			{
				return;
			}

            string projectName = Zennelia.Common.Helper.RemoveInvalidChars(project.Name);

			// The name carries only the short date, so a second backup of the same project on the
			// same day reaches the overwrite prompt below.
			string file = projectName + " " + System.DateTime.Now.ToShortDateString() + ".FLbak";

			if (!System.IO.Directory.Exists(this.BackupPath))
			{
				string response = string.Format("Das Verzeichnis {0} existiert nicht.\nSoll es angelegt werden ?", this.BackupPath);
				if (System.Windows.Forms.MessageBox.Show(response, "Meldung", System.Windows.Forms.MessageBoxButtons.YesNo) == DialogResult.Yes)
				{
					// Creation errors are swallowed, and the save continues whether or not the
					// folder was created.
					try
					{
						System.IO.Directory.CreateDirectory(BackupPath);
					}
					catch (Exception) {}
				}
			}

			string fullName = Zennelia.Common.Facilities.AssureBackslash(BackupPath) + file;

			if (System.IO.File.Exists(fullName))
			{
				string response = string.Format("Eine Sicherung mit dem Name {0}\nexistiert bereits soll diese überschrieben werden ?", fullName);
				// No is the default button, so Enter keeps the old file and returns without a
				// backup.
				if (System.Windows.Forms.MessageBox.Show(response, "Warnung", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) == DialogResult.Yes)
				{
					System.IO.File.Delete(fullName);
				}
				else
				{
					return;
				}
			}

			AlvaNo.Common.Processor.Project.Backup(project, fullName);
		}

		private void _pathSelect_OnPathSelected(object sender, Zennelia.Controls.PathSelectedEventArgs e)
		{
			_pathValid = e.PathValid;
			// Save needs both a selected project and a valid path.
			this._buttonSave.Enabled = this._comboProjects.SelectedIndex >= 0 && this._pathValid;
		}
	}
}
