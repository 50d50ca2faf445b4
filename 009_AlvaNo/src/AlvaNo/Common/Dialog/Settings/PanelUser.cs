using System.Drawing;
using System.Windows.Forms;

namespace AlvaNo.Common.Dialog.Settings
{
	/// <summary>
	/// Seite "Benutzer" der Einstellungen: zeigt den angemeldeten Benutzer und seine Verzeichnisse.
	/// </summary>
	public class PanelUser : Zennelia.Controls.ButtonListPanel
	{
		public PanelUser()
		{
			AddRow("Benutzer:", SystemInformation.UserName, 12);
			AddRow("Benutzerverzeichnis:", Zennelia.Environment.UserPath, 40);
			AddRow("Einstellungen:", Zennelia.Environment.IniPath, 68);
		}

		private void AddRow(string label, string value, int top)
		{
			Label name = new Label();
			name.Text = label;
			name.SetBounds(8, top + 3, 130, 18);
			TextBox text = new TextBox();
			text.ReadOnly = true;
			text.Text = value;
			text.SetBounds(144, top, 240, 22);
			text.Anchor = AnchorStyles.Left | AnchorStyles.Top | AnchorStyles.Right;
			this.Controls.Add(name);
			this.Controls.Add(text);
		}
	}
}
