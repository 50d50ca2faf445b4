/*
 * Shows a dialog that lists projects by name and shows the data path of the selected one. Each
 * list item keeps its Project in Tag. Callers fill the list with SetProjectList, may preselect or
 * remove entries, then read Project and Path after the dialog closes. Changing the selection,
 * double-clicking and clicking OK all store the selected project. A double-click closes with OK,
 * and OK without exactly one selected item closes as Cancel.
 */
using System;
using System.Drawing;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using Zennelia.DB;

namespace AlvaNo.Common.Dialog
{
	/// <summary>
	/// Summary description for ProjectSelect.
	/// </summary>
	public class ProjectSelect : System.Windows.Forms.Form
	{
		/// <summary>
		/// Stays null until a selection handler runs; the Project property returns it.
		/// </summary>
		private Project _selectedProject;
		private System.Windows.Forms.TextBox _textPath;
		private System.Windows.Forms.ColumnHeader _headerProject;
		private System.Windows.Forms.Button _buttonESC;
		private System.Windows.Forms.Button _buttonOK;
		private System.Windows.Forms.Label _labelDirectory;
		private System.Windows.Forms.Label _labelProjects;
		private Zennelia.Controls.SortListView _listProjects;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public ProjectSelect()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

			this._selectedProject = null;
			// A double-click accepts the clicked project and closes the dialog at once.
			this._listProjects.DoubleClick += new EventHandler(_listProjects_DoubleClick);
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
		private void InitializeComponent() {
			this._textPath = new System.Windows.Forms.TextBox();
			this._headerProject = new System.Windows.Forms.ColumnHeader();
			this._buttonESC = new System.Windows.Forms.Button();
			this._buttonOK = new System.Windows.Forms.Button();
			this._labelDirectory = new System.Windows.Forms.Label();
			this._labelProjects = new System.Windows.Forms.Label();
			this._listProjects = new Zennelia.Controls.SortListView();
			this.SuspendLayout();
			// 
			// _textPath
			// 
			this._textPath.AccessibleDescription = "On the Standard toolbar, Type Path of project";
			this._textPath.AccessibleName = "Path";
			this._textPath.Dock = System.Windows.Forms.DockStyle.None;
			this._textPath.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this._textPath.Location = new System.Drawing.Point(8, 24);
			this._textPath.Name = "_textPath";
			this._textPath.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
			this._textPath.Size = new System.Drawing.Size(400, 13);
			this._textPath.TabIndex = 0;
			this._textPath.Text = "";
			this._textPath.BorderStyle = System.Windows.Forms.BorderStyle.None;
			// 
			// _headerProject
			// 
			this._headerProject.Text = "Projektname";
			this._headerProject.TextAlign = System.Windows.Forms.HorizontalAlignment.Left;
			this._headerProject.Width = 410;
			// 
			// _buttonESC
			// 
			this._buttonESC.Anchor = System.Windows.Forms.AnchorStyles.Top;
			this._buttonESC.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this._buttonESC.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this._buttonESC.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this._buttonESC.Location = new System.Drawing.Point(256, 272);
			this._buttonESC.Name = "_buttonESC";
			this._buttonESC.Size = new System.Drawing.Size(96, 24);
			this._buttonESC.TabIndex = 3;
			this._buttonESC.Text = "&Abbrechen";
			// 
			// _buttonOK
			// 
			this._buttonOK.Anchor = System.Windows.Forms.AnchorStyles.Top;
			this._buttonOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this._buttonOK.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this._buttonOK.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this._buttonOK.Location = new System.Drawing.Point(144, 272);
			this._buttonOK.Name = "_buttonOK";
			this._buttonOK.Size = new System.Drawing.Size(96, 24);
			this._buttonOK.TabIndex = 4;
			this._buttonOK.Text = "&OK";
			this._buttonOK.Click += new System.EventHandler(this._buttonOK_Click);
			// 
			// _labelDirectory
			// 
			this._labelDirectory.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this._labelDirectory.Dock = System.Windows.Forms.DockStyle.None;
			this._labelDirectory.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this._labelDirectory.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this._labelDirectory.Location = new System.Drawing.Point(8, 8);
			this._labelDirectory.Name = "_labelDirectory";
			this._labelDirectory.Size = new System.Drawing.Size(240, 16);
			this._labelDirectory.TabIndex = 2;
			this._labelDirectory.Text = "Datenverzeichnis:";
			// 
			// _labelProjects
			// 
			this._labelProjects.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this._labelProjects.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this._labelProjects.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this._labelProjects.Location = new System.Drawing.Point(8, 48);
			this._labelProjects.Name = "_labelProjects";
			this._labelProjects.Size = new System.Drawing.Size(128, 16);
			this._labelProjects.TabIndex = 5;
			this._labelProjects.Text = "Projekte:";
			// 
			// _listProjects
			// 
			this._listProjects.AccessibleDescription = "";
			this._listProjects.AccessibleName = "";
			this._listProjects.Alignment = System.Windows.Forms.ListViewAlignment.SnapToGrid;
			this._listProjects.SortColumn = 0;
			this._listProjects.AllwaysHighlight = true;
			this._listProjects.Anchor = System.Windows.Forms.AnchorStyles.Top;
			this._listProjects.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
																							 this._headerProject});
			this._listProjects.ColumnSorters = new Zennelia.Controls.EnumSorter[] {
																				   Zennelia.Controls.EnumSorter.String};
			this._listProjects.Dock = System.Windows.Forms.DockStyle.None;
			this._listProjects.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this._listProjects.FullRowSelect = true;
			this._listProjects.LabelWrap = false;
			this._listProjects.Location = new System.Drawing.Point(8, 64);
			this._listProjects.MultiSelect = false;
			this._listProjects.Name = "_listProjects";
			this._listProjects.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._listProjects.ShadeColor = System.Drawing.SystemColors.ControlLight;
			this._listProjects.Size = new System.Drawing.Size(424, 192);
			this._listProjects.TabIndex = 1;
			this._listProjects.Text = "sortListView1";
			this._listProjects.View = System.Windows.Forms.View.Details;
			this._listProjects.SelectedIndexChanged += new System.EventHandler(this._listProjects_SelectedIndexChanged);
			this._listProjects.Resize += new System.EventHandler(this._listProjects_SizeChanged);
			// 
			// ProjectSelect
			// 
			this.AcceptButton = this._buttonOK;
			this.AccessibleDescription = "";
			this.AccessibleName = "";
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 14);
			this.CancelButton = this._buttonESC;
			this.ClientSize = new System.Drawing.Size(440, 303);
			this.Controls.Add(this._listProjects);
			this.Controls.Add(this._labelProjects);
			this.Controls.Add(this._labelDirectory);
			this.Controls.Add(this._buttonOK);
			this.Controls.Add(this._buttonESC);
			this.Controls.Add(this._textPath);
			this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.Name = "ProjectSelect";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Projektauswahl";
			this.Load += new System.EventHandler(this.ProjectImport_Load);
			this.Closed += new System.EventHandler(this.ProjectImport_Closed);
			this.ResumeLayout(false);

		}
		#endregion

		public void SetProjectList(IList projects)
		{
			foreach (Project dbProject in projects)
			{
				ListViewItem item = _listProjects.Items.Add( dbProject.Name );
				item.Tag = dbProject;
			}
			// Selecting the first item raises SelectedIndexChanged, which fills the path box with
			// that project's DataPath.
			if( _listProjects.Items.Count > 0)
			{
				_listProjects.Items[0].Selected = true;
			}
		}

		public void SelectProject(Project dbProject)
		{
			foreach (ListViewItem item in _listProjects.Items)
			{
				// Tag is an object, so this compares references: only the same Project instance
				// matches.
				if(item.Tag == dbProject)
				{
					_listProjects.Items[item.Index].Selected = true;
					return;
				}
			}
		}

		public void RemoveProject(Project dbProject)
		{
			foreach (ListViewItem item in _listProjects.Items)
			{
				if(item.Tag == dbProject)
				{
					item.Remove();
				}
			}
		}
		
		public System.Windows.Forms.Button ButtonOK
		{
			get{return _buttonOK;}
		}

		private void _listProjects_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (_listProjects.SelectedItems.Count > 0) 
			{
				// SelectedIndexChanged also fires when the selection is cleared; the count check
				// keeps the previous project and path in that case.
				_selectedProject = (Project)_listProjects.SelectedItems[0].Tag;
				_textPath.Text = _selectedProject.DataPath;
			}
		}

		private void _listProjects_DoubleClick(object sender, System.EventArgs e)
		{
			if (_listProjects.SelectedItems.Count > 0) 
			{
				_selectedProject = (Project)_listProjects.SelectedItems[0].Tag;
				this.DialogResult = DialogResult.OK;
				this.Close();
			}
		}
		private void _buttonOK_Click(object sender, System.EventArgs e)
		{
			// MultiSelect is off, so at most one item is selected.
			if (_listProjects.SelectedItems.Count == 1) 
			{
				_selectedProject = (Project)_listProjects.SelectedItems[0].Tag;
			}
			else{
				// Replaces the OK result the button set, so closing with nothing selected reports
				// Cancel.
				this.DialogResult = DialogResult.Cancel;
			}
		}

		private void _listProjects_SizeChanged(object sender, System.EventArgs e)
		{
			Size s = _listProjects.Size;
			int lastColumn = _listProjects.Columns.Count - 1;
			// Makes the last column fill the list minus 4 pixels, e.g. width 424 gives a 420-wide
			// column.
			_listProjects.Columns[lastColumn].Width = s.Width - 4;
		}

		private void ProjectImport_Load(object sender, System.EventArgs e)
		{

		}

		private void ProjectImport_Closed(object sender, System.EventArgs e)
		{
		}

		public Project Project
		{
			get { return _selectedProject; }
		}

		public string Path
		{
			// Returns the text box contents: the selected project's DataPath, or whatever was set
			// or typed later.
			get { return _textPath.Text; }
			set { _textPath.Text = value; }
		}
	}
}
