using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace AlvaNo.Common.Dialog
{
	/// <summary>
	/// Versendet ein Projekt (als Datensicherung) oder eine Position (als FLPOS-Datei) per E-Mail.
	/// </summary>
	public class SendMail : Form
	{
		private TextBox _textTo;
		private TextBox _textSubject;
		private TextBox _textBody;
		private Zennelia.DB.Project _dbProject;
		private Zennelia.DB.Position _dbPosition;

		public SendMail()
		{
			this.Text = "Als E-Mail senden";
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.StartPosition = FormStartPosition.CenterParent;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.ClientSize = new Size(460, 250);

			_textTo = NewRow("An:", 12);
			_textSubject = NewRow("Betreff:", 40);
			_textBody = new TextBox();
			_textBody.Multiline = true;
			_textBody.SetBounds(12, 70, 436, 130);

			Button ok = new Button();
			ok.Text = "Senden";
			ok.SetBounds(264, 212, 88, 26);
			ok.Click += delegate
			{
				if (_textTo.Text.Trim().Length == 0)
					MessageBox.Show(this, "Bitte geben Sie einen Empfänger an.", "E-Mail");
				else
					DialogResult = DialogResult.OK;
			};
			Button cancel = new Button();
			cancel.Text = "Abbrechen";
			cancel.DialogResult = DialogResult.Cancel;
			cancel.SetBounds(360, 212, 88, 26);
			this.CancelButton = cancel;
			this.Controls.AddRange(new Control[] { _textBody, ok, cancel });
		}

		private TextBox NewRow(string label, int top)
		{
			Label name = new Label();
			name.Text = label;
			name.SetBounds(12, top + 3, 70, 18);
			TextBox text = new TextBox();
			text.SetBounds(88, top, 360, 22);
			this.Controls.Add(name);
			this.Controls.Add(text);
			return text;
		}

		public Zennelia.DB.Project DBProject
		{
			get { return _dbProject; }
			set
			{
				_dbProject = value;
				if (value != null)
					_textSubject.Text = "Projekt " + value.Name;
			}
		}

		public Zennelia.DB.Position DBPosition
		{
			get { return _dbPosition; }
			set
			{
				_dbPosition = value;
				if (value != null)
					_textSubject.Text = "Position " + value.Name;
			}
		}

		/// <summary>
		/// hängt das Projekt oder die Position an und sendet die Mail; meldet einen Fehler im Fenster <paramref name="owner"/>
		/// </summary>
		public bool Send(IntPtr owner)
		{
			string file = null;
			string tmpPath = Zennelia.Environment.TmpPath;
			if (_dbPosition != null)
			{
				file = Path.Combine(tmpPath, Zennelia.Common.Helper.RemoveInvalidChars(_dbPosition.Name) + ".FLPOS");
				if (!_dbPosition.CreateCompressed(file))
					file = null;
			}
			else if (_dbProject != null)
			{
				file = Path.Combine(tmpPath, Zennelia.Common.Helper.RemoveInvalidChars(_dbProject.Name) + ".FLBAK");
				if (!AlvaNo.Common.Processor.Project.Backup(_dbProject, file))
					file = null;
			}

			Zennelia.API.Mail mail = new Zennelia.API.Mail();
			foreach (string address in _textTo.Text.Split(';', ','))
				if (address.Trim().Length > 0)
					mail.AddRecip(address.Trim(), address.Trim(), false);
			if (file != null)
				mail.Attach(file);
			bool sent = mail.Send(_textSubject.Text, _textBody.Text, 0) == 0;
			if (!sent)
				MessageBox.Show(Control.FromHandle(owner), "Die E-Mail konnte nicht gesendet werden.", "E-Mail", MessageBoxButtons.OK, MessageBoxIcon.Error);
			if (file != null && File.Exists(file))
				File.Delete(file);
			return sent;
		}
	}
}
