using System.Drawing;
using System.Windows.Forms;

namespace Zennelia.Controls
{
	/// <summary>
	/// Beschriftung mit einer Trennlinie bis zum rechten Rand (Abschnittsüberschrift in Dialogen)
	/// </summary>
	public class StripLabel : Label
	{
		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			SizeF size = e.Graphics.MeasureString(this.Text, this.Font);
			int x = (int)size.Width + 4;
			int y = this.Height / 2;
			if (x < this.Width)
			{
				e.Graphics.DrawLine(SystemPens.ControlDark, x, y, this.Width - 1, y);
				e.Graphics.DrawLine(SystemPens.ControlLightLight, x, y + 1, this.Width - 1, y + 1);
			}
		}
	}
}
