/*
 * Lists the work files that FL programs left in a temp folder and lets the user copy the selected
 * ones to another folder or delete them. CreateTrash must run before the dialog is shown: it fills
 * the list, matches each file to a program by its name prefix and stores the full path in the
 * item's Tag. The restore and delete handlers act only on selected items and take their paths from
 * that Tag; deleting also removes the items from the list.
 */
using System;
using System.Drawing;
using System.IO;
using System.Resources;
using System.Windows.Forms;
using Zennelia.Common;

namespace AlvaNo.Common.Dialog
{
	/// <summary>
	/// Datenwiederherstellung: zeigt die Arbeitsdateien, die die FL-Programme im Temp-Verzeichnis
	/// zurückgelassen haben (Name des Programms, Unterstrich, Nummer der Position), kopiert gewählte
	/// in ein Verzeichnis oder löscht sie.
	/// </summary>
	public class Recovery : System.Windows.Forms.Form
	{
		private System.Windows.Forms.ListView _listFiles;
		private System.Windows.Forms.ColumnHeader _columnFile;
		private System.Windows.Forms.ColumnHeader _columnProgram;
		private System.Windows.Forms.ColumnHeader _columnChanged;
		private System.Windows.Forms.Button _buttonRestore;
		private System.Windows.Forms.Button _buttonDelete;
		private System.Windows.Forms.Button _buttonESC;
		private System.ComponentModel.Container components = null;

		public Recovery()
		{
			InitializeComponent();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
				components.Dispose();
			base.Dispose(disposing);
		}

		#region Vom Windows Form-Designer generierter Code
		private void InitializeComponent()
		{
			ResourceManager resources = new ResourceManager(typeof(Recovery));
			this._listFiles = new System.Windows.Forms.ListView();
			this._columnFile = new System.Windows.Forms.ColumnHeader();
			this._columnProgram = new System.Windows.Forms.ColumnHeader();
			this._columnChanged = new System.Windows.Forms.ColumnHeader();
			this._buttonRestore = new System.Windows.Forms.Button();
			this._buttonDelete = new System.Windows.Forms.Button();
			this._buttonESC = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// _listFiles
			// 
			this._listFiles.Anchor = ((AnchorStyles)(resources.GetObject("_listFiles.Anchor")));
			this._listFiles.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
				this._columnFile,
				this._columnProgram,
				this._columnChanged});
			this._listFiles.FullRowSelect = true;
			this._listFiles.HideSelection = false;
			this._listFiles.Location = ((Point)(resources.GetObject("_listFiles.Location")));
			this._listFiles.Name = "_listFiles";
			this._listFiles.Size = ((Size)(resources.GetObject("_listFiles.Size")));
			this._listFiles.TabIndex = 0;
			this._listFiles.View = System.Windows.Forms.View.Details;
			// 
			// _columnFile
			// 
			this._columnFile.Text = resources.GetString("_columnFile.Text");
			this._columnFile.Width = ((int)(resources.GetObject("_columnFile.Width")));
			// 
			// _columnProgram
			// 
			this._columnProgram.Text = resources.GetString("_columnProgram.Text");
			this._columnProgram.Width = ((int)(resources.GetObject("_columnProgram.Width")));
			// 
			// _columnChanged
			// 
			this._columnChanged.Text = resources.GetString("_columnChanged.Text");
			this._columnChanged.Width = ((int)(resources.GetObject("_columnChanged.Width")));
			// 
			// _buttonRestore
			// 
			this._buttonRestore.Anchor = ((AnchorStyles)(resources.GetObject("_buttonRestore.Anchor")));
			this._buttonRestore.Location = ((Point)(resources.GetObject("_buttonRestore.Location")));
			this._buttonRestore.Name = "_buttonRestore";
			this._buttonRestore.Size = ((Size)(resources.GetObject("_buttonRestore.Size")));
			this._buttonRestore.TabIndex = 1;
			this._buttonRestore.Text = resources.GetString("_buttonRestore.Text");
			this._buttonRestore.Click += new System.EventHandler(this._buttonRestore_Click);
			// 
			// _buttonDelete
			// 
			this._buttonDelete.Anchor = ((AnchorStyles)(resources.GetObject("_buttonDelete.Anchor")));
			this._buttonDelete.Location = ((Point)(resources.GetObject("_buttonDelete.Location")));
			this._buttonDelete.Name = "_buttonDelete";
			this._buttonDelete.Size = ((Size)(resources.GetObject("_buttonDelete.Size")));
			this._buttonDelete.TabIndex = 2;
			this._buttonDelete.Text = resources.GetString("_buttonDelete.Text");
			this._buttonDelete.Click += new System.EventHandler(this._buttonDelete_Click);
			// 
			// _buttonESC
			// 
			this._buttonESC.Anchor = ((AnchorStyles)(resources.GetObject("_buttonESC.Anchor")));
			this._buttonESC.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this._buttonESC.Location = ((Point)(resources.GetObject("_buttonESC.Location")));
			this._buttonESC.Name = "_buttonESC";
			this._buttonESC.Size = ((Size)(resources.GetObject("_buttonESC.Size")));
			this._buttonESC.TabIndex = 3;
			this._buttonESC.Text = resources.GetString("_buttonESC.Text");
			// 
			// Recovery
			// 
			this.CancelButton = this._buttonESC;
			this.ClientSize = ((Size)(resources.GetObject("$this.ClientSize")));
			this.Controls.Add(this._listFiles);
			this.Controls.Add(this._buttonRestore);
			this.Controls.Add(this._buttonDelete);
			this.Controls.Add(this._buttonESC);
			this.MinimizeBox = false;
			this.Name = "Recovery";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = resources.GetString("$this.Text");
			this.ResumeLayout(false);
		}
		#endregion

		/// <summary>
		/// sammelt die Dateien im Verzeichnis <paramref name="tmpPath"/>, die ein Programm der Liste als
		/// Arbeitsdatei einer Position angelegt hat (Programmname_Nummer.*)
		/// </summary>
		public void CreateTrash(ProgramList programList, string tmpPath)
		{
			_listFiles.Items.Clear();
			// With no program list or no folder the list stays empty instead of GetFiles failing.
			if (programList == null || !Directory.Exists(tmpPath))
				return;
			foreach (string file in Directory.GetFiles(tmpPath))
			{
				string name = Path.GetFileName(file);
				FLProgram program = ProgramOf(programList, name);
				if (program == null)
					continue;
				// The columns are the file name, the program name and the last write time in the
				// current culture's short date and time format ("g").
				ListViewItem item = new ListViewItem(new string[] { name, program.Name, File.GetLastWriteTime(file).ToString("g") });
				item.Tag = file;
				_listFiles.Items.Add(item);
			}
		}

		/// <summary>
		/// Returns the first program, in the order Programms.Values yields them, whose name plus
		/// "_" starts the file name, ignoring case. With programs "Dach" and "Dach_2", a file
		/// "dach_2_5.x" goes to whichever of the two comes first.
		/// </summary>
		private static FLProgram ProgramOf(ProgramList programList, string fileName)
		{
			foreach (FLProgram program in programList.Programms.Values)
			{
				// Empty names are skipped because "" + "_" would match every file that begins with
				// an underscore.
				if (program.Name != null && program.Name.Length > 0 &&
					fileName.StartsWith(program.Name + "_", StringComparison.OrdinalIgnoreCase))
					return program;
			}
			return null;
		}

		private void _buttonRestore_Click(object sender, EventArgs e)
		{
			if (_listFiles.SelectedItems.Count == 0)
				return;
			FolderBrowserDialog dialog = new FolderBrowserDialog();
			dialog.SelectedPath = Zennelia.Environment.DataPath;
			if (dialog.ShowDialog(this) != DialogResult.OK)
				return;
			foreach (ListViewItem item in _listFiles.SelectedItems)
			{
				string file = (string)item.Tag;
				// Copies keep their file names and overwrite files of the same name in the target
				// folder.
				File.Copy(file, Path.Combine(dialog.SelectedPath, Path.GetFileName(file)), true);
			}
		}

		private void _buttonDelete_Click(object sender, EventArgs e)
		{
			// Nothing is deleted unless something is selected and the user answers Yes.
			if (_listFiles.SelectedItems.Count == 0 ||
				MessageBox.Show(this, "Sollen die markierten Dateien gelöscht werden?", this.Text,
					MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
				return;
			foreach (ListViewItem item in _listFiles.SelectedItems)
			{
				File.Delete((string)item.Tag);
				_listFiles.Items.Remove(item);
			}
		}
	}
}
