/*
 * Builds a fixed-size dialog with a message label, a path text box, a browse button, OK and
 * Cancel. Callers set Title, Message and SelectedLocation before showing it and read
 * SelectedLocation afterwards. AcceptButton and CancelButton make Enter and Escape act as OK and
 * Cancel.
 */
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace Zennelia.Dialog
{
	/// <summary>
	/// Fragt nach einem Verzeichnis, wenn ein eingestellter Pfad fehlt.
	/// </summary>
	public class SelectPath : Form
	{
		private Label _labelMessage;
		private TextBox _textPath;
		private Button _buttonBrowse;
		private Button _buttonOK;
		private Button _buttonCancel;

		public SelectPath()
		{
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.StartPosition = FormStartPosition.CenterScreen;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.ClientSize = new Size(460, 140);

			_labelMessage = new Label();
			_labelMessage.SetBounds(12, 12, 436, 44);

			_textPath = new TextBox();
			_textPath.SetBounds(12, 64, 400, 22);

			_buttonBrowse = new Button();
			_buttonBrowse.Text = "...";
			_buttonBrowse.SetBounds(418, 63, 30, 24);
			_buttonBrowse.Click += new EventHandler(_buttonBrowse_Click);

			_buttonOK = new Button();
			_buttonOK.Text = "OK";
			_buttonOK.DialogResult = DialogResult.OK;
			_buttonOK.SetBounds(264, 104, 88, 26);

			_buttonCancel = new Button();
			_buttonCancel.Text = "Abbrechen";
			// Both buttons carry a DialogResult, so a click closes a modal dialog with that result
			// without any handler.
			_buttonCancel.DialogResult = DialogResult.Cancel;
			_buttonCancel.SetBounds(360, 104, 88, 26);

			this.AcceptButton = _buttonOK;
			this.CancelButton = _buttonCancel;
			this.Controls.AddRange(new Control[] { _labelMessage, _textPath, _buttonBrowse, _buttonOK, _buttonCancel });
		}

		private void _buttonBrowse_Click(object sender, EventArgs e)
		{
			FolderBrowserDialog dlg = new FolderBrowserDialog();
			// The folder browser starts at the typed path only if it exists. Cancelling the
			// browser leaves the text unchanged.
			if (Directory.Exists(_textPath.Text))
				dlg.SelectedPath = _textPath.Text;
			if (dlg.ShowDialog(this) == DialogResult.OK)
				_textPath.Text = dlg.SelectedPath;
		}

		public string Message
		{
			get { return _labelMessage.Text; }
			set { _labelMessage.Text = value; }
		}

		public string Title
		{
			get { return this.Text; }
			set { this.Text = value; }
		}

		public string SelectedLocation
		{
			get { return _textPath.Text; }
			set { _textPath.Text = value; }
		}
	}
}
