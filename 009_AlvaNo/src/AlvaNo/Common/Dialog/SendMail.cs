/*
 * Sends a position or a project by e-mail through Zennelia.API.Mail. The caller sets DBPosition or
 * DBProject, which also fills in the subject, shows the dialog and calls Send after OK. Send
 * writes the attachment into the temp folder, mails it to the addresses typed into the recipient
 * field and then deletes the temporary file.
 */
using System;
using System.ComponentModel;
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
			ComponentResourceManager resources = new ComponentResourceManager(typeof(SendMail));
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.StartPosition = FormStartPosition.CenterParent;
			this.MaximizeBox = false;
			this.MinimizeBox = false;

			Place(resources, new Label(), "_labelTo");
			_textTo = (TextBox)Place(resources, new TextBox(), "_textTo");
			Place(resources, new Label(), "_labelSubject");
			_textSubject = (TextBox)Place(resources, new TextBox(), "_textSubject");
			_textBody = new TextBox();
			_textBody.Multiline = true;
			Place(resources, _textBody, "_textBody");

			// The send button closes the dialog with OK only once the recipient field holds more
			// than blanks; the addresses themselves are not checked here.
			Button ok = (Button)Place(resources, new Button(), "_buttonSend");
			ok.Click += delegate
			{
				if (_textTo.Text.Trim().Length == 0)
					MessageBox.Show(this, "Bitte geben Sie einen Empfänger an.", "E-Mail");
				else
					DialogResult = DialogResult.OK;
			};
			Button cancel = (Button)Place(resources, new Button(), "_buttonESC");
			cancel.DialogResult = DialogResult.Cancel;
			this.CancelButton = cancel;
			resources.ApplyResources(this, "$this");
		}

		private Control Place(ComponentResourceManager resources, Control control, string name)
		{
			control.Name = name;
			resources.ApplyResources(control, name);
			this.Controls.Add(control);
			return control;
		}

		public Zennelia.DB.Project DBProject
		{
			get { return _dbProject; }
			set
			{
				// A non-null value replaces whatever subject was typed; setting null keeps the
				// current subject.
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
			// The position takes precedence: if both are set, only the position is attached and
			// _dbProject is ignored.
			if (_dbPosition != null)
			{
				file = Path.Combine(tmpPath, Zennelia.Common.Helper.RemoveInvalidChars(_dbPosition.Name) + ".FLPOS");
				// If the compressed file cannot be written the mail is still sent, only without an
				// attachment.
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
			// Recipients may be separated by ';' or ','. For example, "a@x; b@y,," yields two
			// addresses, because blank pieces are dropped; each trimmed address is passed as both
			// the name and the address.
			foreach (string address in _textTo.Text.Split(';', ','))
				if (address.Trim().Length > 0)
					mail.AddRecip(address.Trim(), address.Trim(), false);
			if (file != null)
				mail.Attach(file);
			// Only a return value of 0 from Mail.Send counts as sent.
			bool sent = mail.Send(_textSubject.Text, _textBody.Text, 0) == 0;
			if (!sent)
				MessageBox.Show(Control.FromHandle(owner), "Die E-Mail konnte nicht gesendet werden.", "E-Mail", MessageBoxButtons.OK, MessageBoxIcon.Error);
			// The temporary file is removed whether sending succeeded or not, so it exists only
			// during this call.
			if (file != null && File.Exists(file))
				File.Delete(file);
			return sent;
		}
	}
}
