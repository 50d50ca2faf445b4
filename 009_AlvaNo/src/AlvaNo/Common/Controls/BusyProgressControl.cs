using System.Windows.Forms;

namespace AlvaNo.Common.Controls
{
	/// <summary>
	/// Laufbalken für eine Arbeit unbekannter Dauer
	/// </summary>
	public class BusyProgressControl : ProgressBar
	{
		public BusyProgressControl()
		{
			this.Style = ProgressBarStyle.Marquee;
			this.MarqueeAnimationSpeed = 50;
		}
	}
}
