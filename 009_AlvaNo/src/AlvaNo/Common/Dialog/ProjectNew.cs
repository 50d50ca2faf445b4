/*
 * Collects the name, folder and author for a new project in a fixed dialog. Its controls are
 * created in code and sized and placed from the form's resources by their names. The OK button
 * closes the dialog only after CheckName accepts the name and the chosen folder exists; otherwise
 * a message is shown and the dialog stays open. The caller reads the results through ProjectName,
 * Path and Autor, and may set ProjectList first so that duplicate names are rejected.
 */
using System;
using System.ComponentModel;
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
			ComponentResourceManager resources = new ComponentResourceManager(typeof(ProjectNew));
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.StartPosition = FormStartPosition.CenterParent;
			this.MaximizeBox = false;
			this.MinimizeBox = false;

			_textName = new TextBox();
			AddRow(resources, "_labelName", _textName, "_textName");
			_selectPath = new Zennelia.Controls.PathSelect();
			AddRow(resources, "_labelPath", _selectPath, "_selectPath");
			_textAutor = new TextBox();
			AddRow(resources, "_labelAutor", _textAutor, "_textAutor");

			Button ok = NewControl<Button>(resources, "_buttonOK");
			ok.Click += new EventHandler(_buttonOK_Click);
			Button cancel = NewControl<Button>(resources, "_buttonESC");
			// Cancel closes the dialog through its DialogResult, but OK has none, so Enter
			// (AcceptButton) also runs _buttonOK_Click and cannot skip the validation.
			cancel.DialogResult = DialogResult.Cancel;
			this.AcceptButton = ok;
			this.CancelButton = cancel;
			resources.ApplyResources(this, "$this");
		}

		private T NewControl<T>(ComponentResourceManager resources, string name) where T : Control, new()
		{
			T control = new T();
			return (T)Place(resources, control, name);
		}

		/// <summary>
		/// Gives the control its resource name, applies the resource values stored under that name
		/// and adds it to the form; the name must match the resource keys or nothing is applied.
		/// </summary>
		private Control Place(ComponentResourceManager resources, Control control, string name)
		{
			control.Name = name;
			resources.ApplyResources(control, name);
			this.Controls.Add(control);
			return control;
		}

		private void AddRow(ComponentResourceManager resources, string label, Control control, string name)
		{
			NewControl<Label>(resources, label);
			Place(resources, control, name);
		}

		public Zennelia.DB.ProjectList ProjectList
		{
			get { return _projectList; }
			set { _projectList = value; }
		}

		public string ProjectName
		{
			// The name is trimmed, so a name of blanks counts as empty in CheckName and
			// surrounding blanks never reach the project list.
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
			// Comparing with the cleaned copy catches any character RemoveInvalidChars would
			// strip, without listing those characters here.
			if (name != Zennelia.Common.Helper.RemoveInvalidChars(name))
				return "Der Projektname enthält unzulässige Zeichen.";
			// Without a ProjectList the duplicate test is skipped and any otherwise valid name
			// passes.
			if (_projectList != null && _projectList.NameExist(name))
				return "Ein Projekt mit dem Namen <" + name + "> existiert bereits.";
			return null;
		}

		private void _buttonOK_Click(object sender, EventArgs e)
		{
			string message = CheckName();
			// The folder is checked only once the name is fine, so the user sees one message at a
			// time, name problems first.
			if (message == null && !Directory.Exists(Path))
				message = "Das Verzeichnis <" + Path + "> existiert nicht.";
			if (message != null)
			{
				MessageBox.Show(this, message, "Neues Projekt", MessageBoxButtons.OK, MessageBoxIcon.Information);
				return;
			}
			// Setting DialogResult closes the modal dialog with OK; the early return above leaves
			// it open for correction.
			DialogResult = DialogResult.OK;
		}
	}
}
