using System;
using System.Drawing;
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
			this.Text = type == EnumDialog.GroupName ? "Gruppenname" : "Programmname";
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.StartPosition = FormStartPosition.CenterParent;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.ClientSize = new Size(340, 96);

			Label label = new Label();
			label.Text = type == EnumDialog.GroupName ? "Name der Gruppe:" : "Name des Programms:";
			label.SetBounds(12, 10, 316, 18);
			_textName = new TextBox();
			_textName.SetBounds(12, 30, 316, 22);

			Button ok = new Button();
			ok.Text = "OK";
			ok.DialogResult = DialogResult.OK;
			ok.SetBounds(144, 62, 88, 26);
			Button cancel = new Button();
			cancel.Text = "Abbrechen";
			cancel.DialogResult = DialogResult.Cancel;
			cancel.SetBounds(240, 62, 88, 26);
			this.AcceptButton = ok;
			this.CancelButton = cancel;
			this.Controls.AddRange(new Control[] { label, _textName, ok, cancel });
		}

		/// <summary>der eingegebene Name (ohne Leerzeichen am Rand)</summary>
		public string ElementName
		{
			get { return _textName.Text.Trim(); }
			set { _textName.Text = value; }
		}
	}
}
