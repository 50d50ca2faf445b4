using System.Drawing;
using System.Windows.Forms;

namespace AlvaNo.Common.Dialog
{
	/// <summary>
	/// Beim Kopieren oder Verschieben: die Position gibt es im Zielprojekt schon.
	/// OK übernimmt sie unter dem neuen Namen, Ignorieren überspringt sie, Abbrechen beendet den Vorgang.
	/// </summary>
	public class PositionConfirm : Form
	{
		private Label _labelInfo;

		public PositionConfirm()
		{
			this.Text = "Position existiert";
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.StartPosition = FormStartPosition.CenterParent;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.ClientSize = new Size(440, 120);

			_labelInfo = new Label();
			_labelInfo.SetBounds(12, 12, 416, 56);

			Button ok = NewButton("Übernehmen", DialogResult.OK, 148);
			Button skip = NewButton("Überspringen", DialogResult.Ignore, 244);
			Button abort = NewButton("Abbrechen", DialogResult.Abort, 340);
			this.AcceptButton = ok;
			this.CancelButton = abort;
			this.Controls.AddRange(new Control[] { _labelInfo, ok, skip, abort });
		}

		private Button NewButton(string text, DialogResult result, int left)
		{
			Button button = new Button();
			button.Text = text;
			button.DialogResult = result;
			button.SetBounds(left, 84, 88, 26);
			return button;
		}

		private string _existName;
		private string _replaceName;

		public void SetExistName(string name)
		{
			_existName = name;
			UpdateText();
		}

		public void SetReplaceName(string name)
		{
			_replaceName = name;
			UpdateText();
		}

		private void UpdateText()
		{
			_labelInfo.Text = string.Format("Die Position <{0}> gibt es im Zielprojekt bereits.\nSie wird unter dem Namen <{1}> übernommen.",
				_existName, _replaceName);
		}
	}
}
