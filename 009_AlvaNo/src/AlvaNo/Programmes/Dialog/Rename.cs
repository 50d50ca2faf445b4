/*
 * Builds a fixed-size modal dialog that asks for the name of a program group or a program.
 * Positions and sizes of the label, text box and buttons come from the form's resources, matched
 * by control name, while the label and title text depend on the chosen type. The caller reads
 * ElementName after OK.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace AlvaNo.Programmes.Dialog
{
	/// <summary>
	/// Name einer Programmgruppe oder eines Programms eingeben
	/// </summary>
	public class Rename : Form
	{
		public enum EnumDialog
		{
			GroupName,
			ProgramName
		}

		private TextBox _textName;

		public Rename(EnumDialog type)
		{
			// Resources are looked up by control name, so Place sets Name before it applies them.
			ComponentResourceManager resources = new ComponentResourceManager(typeof(Rename));
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.StartPosition = FormStartPosition.CenterParent;
			this.MaximizeBox = false;
			this.MinimizeBox = false;

			Label label = new Label();
			Place(resources, label, "_labelName");
			label.Text = type == EnumDialog.GroupName ? "Name der Gruppe:" : "Name des Programms:";
			_textName = new TextBox();
			Place(resources, _textName, "_textName");
			Button ok = new Button();
			ok.DialogResult = DialogResult.OK;
			Place(resources, ok, "_buttonOK");
			Button cancel = new Button();
			cancel.DialogResult = DialogResult.Cancel;
			Place(resources, cancel, "_buttonESC");
			// Enter and Esc close the dialog through these buttons' DialogResult.
			this.AcceptButton = ok;
			this.CancelButton = cancel;
			// The form's own resources are applied after all controls are added, and the title set
			// on the next line overrides any title from them.
			resources.ApplyResources(this, "$this");
			this.Text = type == EnumDialog.GroupName ? "Gruppenname" : "Programmname";
		}

		private void Place(ComponentResourceManager resources, Control control, string name)
		{
			control.Name = name;
			resources.ApplyResources(control, name);
			this.Controls.Add(control);
		}

		/// <summary>der eingegebene Name (ohne Leerzeichen am Rand)</summary>
		public string ElementName
		{
			// The getter trims while the setter stores text as given, so "  Gruppe A " is read
			// back as "Gruppe A".
			get { return _textName.Text.Trim(); }
			set { _textName.Text = value; }
		}
	}
}
