using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace AlvaNo.Common.Dialog
{
	/// <summary>
	/// Neues Projekt: Name, Verzeichnis und Autor. Ein leerer oder schon vergebener Name
	/// wird nicht angenommen.
	/// </summary>
	public class ProjectNew : Form
	{
		private TextBox _textName;
		private Zennelia.Controls.PathSelect _selectPath;
		private TextBox _textAutor;
		private Zennelia.DB.ProjectList _projectList;

		public ProjectNew()
		{
			this.Text = "Neues Projekt";
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.StartPosition = FormStartPosition.CenterParent;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.ClientSize = new Size(460, 150);

			_textName = new TextBox();
			AddRow("Projektname:", _textName, 12);
			_selectPath = new Zennelia.Controls.PathSelect();
			AddRow("Verzeichnis:", _selectPath, 42);
			_textAutor = new TextBox();
			AddRow("Autor:", _textAutor, 72);

			Button ok = new Button();
			ok.Text = "OK";
			ok.SetBounds(264, 112, 88, 26);
			ok.Click += new EventHandler(_buttonOK_Click);
			Button cancel = new Button();
			cancel.Text = "Abbrechen";
			cancel.DialogResult = DialogResult.Cancel;
			cancel.SetBounds(360, 112, 88, 26);
			this.AcceptButton = ok;
			this.CancelButton = cancel;
			this.Controls.Add(ok);
			this.Controls.Add(cancel);
		}

		private void AddRow(string label, Control control, int top)
		{
			Label name = new Label();
			name.Text = label;
			name.SetBounds(12, top + 3, 100, 18);
			control.SetBounds(116, top, 332, 24);
			this.Controls.Add(name);
			this.Controls.Add(control);
		}

		public Zennelia.DB.ProjectList ProjectList
		{
			get { return _projectList; }
			set { _projectList = value; }
		}

		public string ProjectName
		{
			get { return _textName.Text.Trim(); }
			set { _textName.Text = value; }
		}

		public string Path
		{
			get { return _selectPath.SelectedLocation; }
			set { _selectPath.SelectedLocation = value; }
		}

		public string Autor
		{
			get { return _textAutor.Text; }
			set { _textAutor.Text = value; }
		}

		/// <summary>
		/// prüft den Namen: nicht leer, ohne unzulässige Zeichen und nicht schon in der Projektliste;
		/// liefert die Meldung oder null
		/// </summary>
		public string CheckName()
		{
			string name = ProjectName;
			if (name.Length == 0)
				return "Bitte geben Sie einen Projektnamen ein.";
			if (name != Zennelia.Common.Helper.RemoveInvalidChars(name))
				return "Der Projektname enthält unzulässige Zeichen.";
			if (_projectList != null && _projectList.NameExist(name))
				return "Ein Projekt mit dem Namen <" + name + "> existiert bereits.";
			return null;
		}

		private void _buttonOK_Click(object sender, EventArgs e)
		{
			string message = CheckName();
			if (message == null && !Directory.Exists(Path))
				message = "Das Verzeichnis <" + Path + "> existiert nicht.";
			if (message != null)
			{
				MessageBox.Show(this, message, "Neues Projekt", MessageBoxButtons.OK, MessageBoxIcon.Information);
				return;
			}
			DialogResult = DialogResult.OK;
		}
	}
}
