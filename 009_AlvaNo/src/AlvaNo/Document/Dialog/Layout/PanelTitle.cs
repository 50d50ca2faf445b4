/*
 * Settings page with two style controls for chapter and section headings, built from this panel's
 * resources through PanelStandard.NewStyleControl. Title1Style and Title2Style read and write the
 * controls' styles directly.
 */
using System.Drawing;
using System.Resources;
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
			InitializeComponent();
		}

		private void InitializeComponent()
		{
			ResourceManager resources = new ResourceManager(typeof(PanelTitle));
			this.SuspendLayout();
			this._styleTitle1 = PanelStandard.NewStyleControl(this, resources, "_styleTitle1");
			this._styleTitle2 = PanelStandard.NewStyleControl(this, resources, "_styleTitle2");
			this.Name = "PanelTitle";
			this.Size = ((Size)(resources.GetObject("$this.Size")));
			this.ResumeLayout(false);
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
