using System.Windows.Forms;
using Zennelia.Printing;

namespace AlvaNo.Document.Dialog.Layout
{
	/// <summary>
	/// Seite "Überschriften" der Seiteneinstellungen: Schrift der Kapitel- und der Abschnittsüberschriften
	/// </summary>
	public class PanelTitle : Zennelia.Controls.ButtonListPanel
	{
		private StyleControl _styleTitle1;
		private StyleControl _styleTitle2;

		public PanelTitle()
		{
			_styleTitle1 = PanelStandard.NewStyleControl(this, "Kapitel", 0);
			_styleTitle2 = PanelStandard.NewStyleControl(this, "Abschnitt", 1);
		}

		public Style Title1Style
		{
			get { return _styleTitle1.Style; }
			set { _styleTitle1.Style = value; }
		}

		public Style Title2Style
		{
			get { return _styleTitle2.Style; }
			set { _styleTitle2.Style = value; }
		}
	}
}
