using System.Drawing;
using System.Windows.Forms;

namespace AlvaNo.Common.Dialog
{
	/// <summary>
	/// Fragt beim Start, ob die Datenbank-Komponente des FL-Managers statt der installierten
	/// verwendet werden soll (Ja: sie wird beim Beenden wiederhergestellt; Nein: kein Start).
	/// </summary>
	public class ChangeFLDB : Form
	{
		public ChangeFLDB()
		{
			this.Text = "FL-Datenbank";
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.StartPosition = FormStartPosition.CenterScreen;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.ClientSize = new Size(440, 130);

			Label info = new Label();
			info.Text = "Die installierte Komponente <FLDB900.DLL> gehört nicht zum FL-Manager.\n" +
				"Soll für diese Sitzung die Komponente des FL-Managers verwendet werden?\n" +
				"Die installierte wird beim Beenden wiederhergestellt.";
			info.SetBounds(12, 12, 416, 64);

			Button yes = new Button();
			yes.Text = "Ja";
			yes.DialogResult = DialogResult.Yes;
			yes.SetBounds(244, 92, 88, 26);
			Button no = new Button();
			no.Text = "Nein";
			no.DialogResult = DialogResult.No;
			no.SetBounds(340, 92, 88, 26);

			this.AcceptButton = yes;
			this.CancelButton = no;
			this.Controls.AddRange(new Control[] { info, yes, no });
		}
	}
}
