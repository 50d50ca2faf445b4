using System.Windows.Forms;
using Zennelia.Printing;

namespace AlvaNo.Document.Dialog.Layout
{
	/// <summary>
	/// Seite "Hervorhebung" der Seiteneinstellungen: Schrift für markierte Zeilen und Warnungen
	/// </summary>
	public class PanelStyles : Zennelia.Controls.ButtonListPanel
	{
		private StyleControl _styleSelect;
		private StyleControl _styleWarning;

		public PanelStyles()
		{
			_styleSelect = PanelStandard.NewStyleControl(this, "Markiert", 0);
			_styleWarning = PanelStandard.NewStyleControl(this, "Warnung", 1);
		}

		public Style SelectStyle
		{
			get { return _styleSelect.Style; }
			set { _styleSelect.Style = value; }
		}

		public Style WarningStyle
		{
			get { return _styleWarning.Style; }
			set { _styleWarning.Style = value; }
		}
	}
}
