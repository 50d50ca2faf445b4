/*
 * Settings page holding two style controls, one for the standard font and one for highlighted
 * text, each built by NewStyleControl from this panel's resources. The properties pass styles
 * straight to and from those controls.
 */
using System.Drawing;
using System.Resources;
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
			InitializeComponent();
		}

		private void InitializeComponent()
		{
			ResourceManager resources = new ResourceManager(typeof(PanelStandard));
			this.SuspendLayout();
			this._styleStandard = PanelStandard.NewStyleControl(this, resources, "_styleStandard");
			this._styleHighlight = PanelStandard.NewStyleControl(this, resources, "_styleHighlight");
			this.Name = "PanelStandard";
			this.Size = ((Size)(resources.GetObject("$this.Size")));
			this.ResumeLayout(false);
		}

		/// <summary>
		/// legt einen StyleControl an, dessen Titel, Lage und Größe in den Ressourcen des Panels unter <paramref name="name"/> stehen
		/// </summary>
		internal static StyleControl NewStyleControl(Control panel, ResourceManager resources, string name)
		{
			// Shared by PanelStyles and PanelTitle. The resource keys are the given name plus
			// ".Location", ".Size" and ".Title", so each panel's resources must hold all three for
			// every control. Anchoring left, top and right makes the control widen with the panel.
			StyleControl control = new StyleControl();
			control.Anchor = AnchorStyles.Left | AnchorStyles.Top | AnchorStyles.Right;
			control.Location = ((Point)(resources.GetObject(name + ".Location")));
			control.Name = name;
			control.Size = ((Size)(resources.GetObject(name + ".Size")));
			control.Title = resources.GetString(name + ".Title");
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
