using System.Windows.Forms;
using Zennelia.Printing;

namespace AlvaNo.Document.Dialog.Layout
{
	/// <summary>
	/// Seite "Standard" der Seiteneinstellungen: Grundschrift und Schrift für hervorgehobenen Text
	/// </summary>
	public class PanelStandard : Zennelia.Controls.ButtonListPanel
	{
		private StyleControl _styleStandard;
		private StyleControl _styleHighlight;

		public PanelStandard()
		{
			_styleStandard = NewStyleControl(this, "Standard", 0);
			_styleHighlight = NewStyleControl(this, "Hervorgehoben", 1);
		}

		/// <summary>
		/// legt einen StyleControl in der oberen oder unteren Hälfte des Panels an
		/// </summary>
		internal static StyleControl NewStyleControl(Control panel, string title, int index)
		{
			StyleControl control = new StyleControl();
			control.Title = title;
			control.SetBounds(4, 4 + index * 150, 392, 146);
			control.Anchor = AnchorStyles.Left | AnchorStyles.Top | AnchorStyles.Right;
			panel.Controls.Add(control);
			return control;
		}

		public Style StandardStyle
		{
			get { return _styleStandard.Style; }
			set { _styleStandard.Style = value; }
		}

		public Style HighlightStyle
		{
			get { return _styleHighlight.Style; }
			set { _styleHighlight.Style = value; }
		}
	}
}
