using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Zennelia.Common;

namespace AlvaNo.Common.Dialog
{
	/// <summary>
	/// Datenwiederherstellung: zeigt die Dateien, die die FL-Programme im Temp-Verzeichnis
	/// zurückgelassen haben, und kopiert gewählte in ein Verzeichnis oder löscht sie.
	/// </summary>
	public class Recovery : Form
	{
		private ListView _listFiles;

		public Recovery()
		{
			this.Text = "Datenwiederherstellung";
			this.StartPosition = FormStartPosition.CenterParent;
			this.MinimizeBox = false;
			this.ClientSize = new Size(560, 320);

			_listFiles = new ListView();
			_listFiles.View = View.Details;
			_listFiles.FullRowSelect = true;
			_listFiles.Columns.Add("Datei", 220);
			_listFiles.Columns.Add("Programm", 160);
			_listFiles.Columns.Add("Geändert", 140);
			_listFiles.SetBounds(8, 8, 544, 266);
			_listFiles.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;

			Button restore = NewButton("Wiederherstellen...", 176);
			restore.Click += new EventHandler(_buttonRestore_Click);
			Button delete = NewButton("Löschen", 320);
			delete.Click += new EventHandler(_buttonDelete_Click);
			Button close = NewButton("Schließen", 416);
			close.DialogResult = DialogResult.Cancel;
			restore.Width = 136;
			this.CancelButton = close;
			this.Controls.AddRange(new Control[] { _listFiles, restore, delete, close });
		}

		private Button NewButton(string text, int left)
		{
			Button button = new Button();
			button.Text = text;
			button.SetBounds(left, 284, 88, 26);
			button.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
			return button;
		}

		/// <summary>
		/// sammelt die Dateien im Verzeichnis <paramref name="tmpPath"/>, deren Name oder Endung
		/// die Kurzbezeichnung eines Programms trägt
		/// </summary>
		public void CreateTrash(ProgramList programList, string tmpPath)
		{
			_listFiles.Items.Clear();
			if (!Directory.Exists(tmpPath))
				return;
			foreach (string file in Directory.GetFiles(tmpPath))
			{
				string name = Path.GetFileName(file);
				FLProgram program = ProgramOf(programList, name);
				if (program == null)
					continue;
				ListViewItem item = new ListViewItem(new string[] { name, program.Name, File.GetLastWriteTime(file).ToString("g") });
				item.Tag = file;
				_listFiles.Items.Add(item);
			}
		}

		private static FLProgram ProgramOf(ProgramList programList, string fileName)
		{
			string upper = fileName.ToUpperInvariant();
			string extension = Path.GetExtension(upper).TrimStart('.');
			foreach (FLProgram program in programList.Programms.Values)
			{
				string shortName = program.ShortName;
				if (shortName == null || shortName.Length == 0)
					continue;
				shortName = shortName.ToUpperInvariant();
				if (upper.StartsWith(shortName) || extension == shortName)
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
				File.Copy(file, Path.Combine(dialog.SelectedPath, Path.GetFileName(file)), true);
			}
		}

		private void _buttonDelete_Click(object sender, EventArgs e)
		{
			if (_listFiles.SelectedItems.Count == 0 ||
				MessageBox.Show(this, "Sollen die markierten Dateien gelöscht werden?", "Datenwiederherstellung",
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
