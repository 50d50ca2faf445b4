/*
 * Settings page with two style controls for marked lines and warnings, laid out from this panel's
 * resources through PanelStandard.NewStyleControl. SelectStyle and WarningStyle read and write the
 * controls' styles directly.
 */
using System.Drawing;
using System.Resources;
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
			InitializeComponent();
		}

		private void InitializeComponent()
		{
			ResourceManager resources = new ResourceManager(typeof(PanelStyles));
			this.SuspendLayout();
			this._styleSelect = PanelStandard.NewStyleControl(this, resources, "_styleSelect");
			this._styleWarning = PanelStandard.NewStyleControl(this, resources, "_styleWarning");
			this.Name = "PanelStyles";
			this.Size = ((Size)(resources.GetObject("$this.Size")));
			this.ResumeLayout(false);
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
