/*
 * Asks for the name under which a page header is stored in the given header collection, and keeps
 * the hint label in step with whether the typed name already exists. Each text change, and the
 * constructor once at its end, runs UpdateControls, which asks CheckHeaderName against the
 * collection's keys. Save closes the dialog with OK only when the name is not blank and is either
 * new or the user agreed to overwrite. Cancel closes it with Cancel through its DialogResult.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using AlvaNo.Document.Page;

namespace AlvaNo.Document.Dialog
{
	/// <summary>
	/// Fragt den Namen, unter dem die Kopfzeile des Dokuments als Vorlage gespeichert wird;
	/// ein vorhandener Name wird nur nach Rückfrage überschrieben.
	/// </summary>
	public class HeaderSave : Form
	{
		/// <summary>
		/// Only read here: its keys are the names a new header could collide with.
		/// </summary>
		private HeaderCollection _headers;
		private TextBox _textHeaderName;
		private Label _labelInfo;

		public HeaderSave(HeaderCollection headers)
		{
			_headers = headers;
			this.Text = "Kopfzeile speichern";
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.StartPosition = FormStartPosition.CenterParent;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.ClientSize = new Size(380, 110);

			_labelInfo = new Label();
			_labelInfo.SetBounds(12, 10, 356, 18);
			_textHeaderName = new TextBox();
			_textHeaderName.SetBounds(12, 32, 356, 22);
			// The HeaderName setter also fires this handler, so a preset name updates the label at
			// once.
			_textHeaderName.TextChanged += delegate { UpdateControls(); };

			Button save = new Button();
			save.Text = "Speichern";
			save.SetBounds(184, 72, 88, 26);
			// The save button has no DialogResult of its own, so the dialog stays open unless the
			// click handler sets one.
			save.Click += new EventHandler(_buttonSave_Click);
			Button cancel = new Button();
			cancel.Text = "Abbrechen";
			cancel.DialogResult = DialogResult.Cancel;
			cancel.SetBounds(280, 72, 88, 26);
			this.AcceptButton = save;
			this.CancelButton = cancel;
			this.Controls.AddRange(new Control[] { _labelInfo, _textHeaderName, save, cancel });
			UpdateControls();
		}

		public string HeaderName
		{
			get { return _textHeaderName.Text; }
			set { _textHeaderName.Text = value; }
		}

		private bool CheckHeaderName()
		{
			// Names are compared ignoring case, so "Kopf" clashes with an existing "KOPF".
			foreach (object key in _headers.Keys)
				if (String.Compare(_textHeaderName.Text, (string)key, true) == 0)
					return false;
			return true;
		}

		private void UpdateControls()
		{
			_labelInfo.Text = CheckHeaderName() ? "Name für die Kopfzeile eingeben" : "Der Name der Kopfzeile existiert bereits";
		}

		private void _buttonSave_Click(object sender, EventArgs e)
		{
			if (_textHeaderName.Text.Trim().Length == 0)
			{
				MessageBox.Show(this, "Bitte geben Sie einen Namen ein.", "Kopfzeile speichern");
				return;
			}
			DialogResult answer = DialogResult.Yes;
			if (!CheckHeaderName())
				answer = MessageBox.Show(this, "Eine Kopfzeile mit dem Namen <" + _textHeaderName.Text + "> existiert bereits!\nSoll sie überschrieben werden ?",
					"Warnung", MessageBoxButtons.YesNo);
			if (answer == DialogResult.Yes)
				DialogResult = DialogResult.OK;
		}
	}
}
