using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace Zennelia.Dialog
{
	/// <summary>
	/// Zeigt einen RTF-Text (Update-Info, Programm-Info) oder einen zusammengestellten Bericht an.
	/// </summary>
	public class InfoBox : Form
	{
		private RichTextBox _rtfText;
		private CheckBox _checkShow;
		private Button _buttonOK;

		public InfoBox()
		{
			this.Text = "Information";
			this.StartPosition = FormStartPosition.CenterParent;
			this.MinimizeBox = false;
			this.ShowInTaskbar = false;
			this.ClientSize = new Size(560, 420);

			_rtfText = new RichTextBox();
			_rtfText.ReadOnly = true;
			_rtfText.BackColor = SystemColors.Window;
			_rtfText.SetBounds(8, 8, 544, 362);
			_rtfText.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;

			_checkShow = new CheckBox();
			_checkShow.Text = "Diese Information beim nächsten Start wieder anzeigen";
			_checkShow.Checked = true;
			_checkShow.SetBounds(8, 382, 420, 24);
			_checkShow.Anchor = AnchorStyles.Bottom | AnchorStyles.Left;

			_buttonOK = new Button();
			_buttonOK.Text = "OK";
			_buttonOK.DialogResult = DialogResult.OK;
			_buttonOK.SetBounds(464, 380, 88, 26);
			_buttonOK.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
			this.AcceptButton = _buttonOK;

			this.Controls.AddRange(new Control[] { _rtfText, _checkShow, _buttonOK });
		}

		/// <summary>
		/// lädt eine RTF-Datei (oder eine Textdatei) in die Anzeige
		/// </summary>
		public void LoadRTF(string file)
		{
			if (String.Compare(Path.GetExtension(file), ".rtf", true) == 0)
				_rtfText.LoadFile(file, RichTextBoxStreamType.RichText);
			else
				_rtfText.LoadFile(file, RichTextBoxStreamType.PlainText);
		}

		/// <summary>
		/// hängt eine Überschrift an, fett wenn <paramref name="bold"/>
		/// </summary>
		public void AppendTitle(string text, bool bold)
		{
			Append(text, new Font(_rtfText.Font.FontFamily, _rtfText.Font.Size + 2, bold ? FontStyle.Bold : FontStyle.Regular), 0);
		}

		/// <summary>
		/// hängt einen Absatz an, eingerückt wenn <paramref name="indent"/>
		/// </summary>
		public void AppendChapter(string text, bool indent)
		{
			Append(text, _rtfText.Font, indent ? 20 : 0);
		}

		private void Append(string text, Font font, int indent)
		{
			_rtfText.SelectionStart = _rtfText.TextLength;
			_rtfText.SelectionLength = 0;
			_rtfText.SelectionFont = font;
			_rtfText.SelectionIndent = indent;
			_rtfText.AppendText(text + "\n");
		}

		/// <summary>
		/// ob das Kästchen "wieder anzeigen" sichtbar ist
		/// </summary>
		public bool ShowRTFVisible
		{
			get { return _checkShow.Visible; }
			set { _checkShow.Visible = value; }
		}

		/// <summary>
		/// ob die Information beim nächsten Start wieder angezeigt werden soll
		/// </summary>
		public bool CheckShowRTF
		{
			get { return _checkShow.Checked; }
			set { _checkShow.Checked = value; }
		}
	}
}
