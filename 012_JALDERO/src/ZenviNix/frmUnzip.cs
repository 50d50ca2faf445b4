using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace ZenviNix
{
	/// <summary>
	/// Setup-Dialog: entpackt das Service-Paket des Mediums (Zennelia\FLService.zip) in seinen Ordner,
	/// bevor das Setup die Service-Programme startet. OK, wenn nichts zu entpacken war oder das Entpacken gelang.
	/// </summary>
	public class frmUnzip : Form
	{
		private Label _lbInfo = new Label();

		public frmUnzip()
		{
			_lbInfo.Dock = DockStyle.Fill;
			_lbInfo.TextAlign = ContentAlignment.MiddleCenter;
			Controls.Add(_lbInfo);
			ClientSize = new Size(420, 80);
			FormBorderStyle = FormBorderStyle.FixedDialog;
			StartPosition = FormStartPosition.CenterScreen;
			Text = "Zennelia Setup";
		}

		protected override void OnShown(EventArgs e)
		{
			base.OnShown(e);
			string zip = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Zennelia"), "FLService.zip");
			_lbInfo.Text = "Entpacke " + zip + " ...";
			Refresh();
			DialogResult = !File.Exists(zip) || new Extraction().extract(zip, false) ? DialogResult.OK : DialogResult.Cancel;
		}
	}
}
