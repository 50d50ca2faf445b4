/*
 * A fixed-size startup window with no control box: a large title and two labels with the user and
 * the licensee. It is built entirely in the constructor and keeps no state.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace AlvaNo.Common.Controls
{
	/// <summary>
	/// Startbild des FL-Managers mit Benutzer und Lizenznehmer, bis die erste Seite angezeigt wird.
	/// </summary>
	public class Splash : Form
	{
		private Label _labelTitle;
		private Label _labelUser;
		private Label _labelClient;

		public Splash(string user, string clientName, string clientNumber)
		{
			this.FormBorderStyle = FormBorderStyle.FixedSingle;
			this.ControlBox = false;
			this.ShowInTaskbar = false;
			this.StartPosition = FormStartPosition.CenterScreen;
			this.ClientSize = new Size(360, 140);
			this.BackColor = Color.White;
			this.Text = "";

			_labelTitle = new Label();
			_labelTitle.Text = "FL-Manager";
			// The title reuses the form font's family at 18 points in bold.
			_labelTitle.Font = new Font(this.Font.FontFamily, 18f, FontStyle.Bold);
			_labelTitle.SetBounds(16, 16, 328, 36);

			_labelUser = new Label();
			_labelUser.Text = "Benutzer: " + user;
			_labelUser.SetBounds(16, 64, 328, 20);

			_labelClient = new Label();
			// The number is added in brackets only when it is given and differs from the name:
			// name "A" with number "12" gives "Lizenznehmer: A (12)", and a null number or "A"
			// gives just "Lizenznehmer: A".
			_labelClient.Text = "Lizenznehmer: " + clientName +
				(clientNumber != null && clientNumber != clientName ? " (" + clientNumber + ")" : "");
			_labelClient.SetBounds(16, 88, 328, 20);

			this.Controls.AddRange(new Control[] { _labelTitle, _labelUser, _labelClient });
		}
	}
}
