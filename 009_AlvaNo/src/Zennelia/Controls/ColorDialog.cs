/*
 * Shows a small tool window at a given screen position with a grid of 16 color buttons in 2 rows
 * of 8. A click stores that button's back color and sets DialogResult to OK, which ends a
 * ShowDialog call; Color then returns the choice.
 */
using System.Drawing;
using System.Windows.Forms;

namespace Zennelia.Controls
{
	/// <summary>
	/// Farbwahl, die an einer Bildschirmstelle (unter dem Knopf, der sie öffnet) erscheint
	/// </summary>
	public class ColorDialog : Form
	{
		private static readonly Color[] _colors = new Color[] {
			Color.Black, Color.Gray, Color.Maroon, Color.Olive, Color.Green, Color.Teal, Color.Navy, Color.Purple,
			Color.White, Color.Silver, Color.Red, Color.Yellow, Color.Lime, Color.Aqua, Color.Blue, Color.Fuchsia };

		/// <summary>
		/// Stays black if the form closes without a button click.
		/// </summary>
		private Color _color = Color.Black;

		public ColorDialog(int x, int y)
		{
			this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
			this.StartPosition = FormStartPosition.Manual;
			this.Location = new Point(x, y);
			this.ShowInTaskbar = false;
			// The client area fits 8 columns and 2 rows of 22-pixel cells plus a 2-pixel margin on
			// each side: 8*22+4 = 180 by 2*22+4 = 48.
			this.ClientSize = new Size(8 * 22 + 4, 2 * 22 + 4);
			for (int i = 0; i < _colors.Length; i++)
			{
				Button button = new Button();
				button.BackColor = _colors[i];
				button.FlatStyle = FlatStyle.Flat;
				// Index i maps to column i % 8 and row i / 8. For example, i = 10 (Red) lands at x
				// = 2+2*22 = 46 and y = 2+22 = 24.
				button.SetBounds(2 + (i % 8) * 22, 2 + (i / 8) * 22, 20, 20);
				button.Click += delegate(object sender, System.EventArgs e)
				{
					_color = ((Button)sender).BackColor;
					DialogResult = DialogResult.OK;
				};
				this.Controls.Add(button);
			}
		}

		/// <summary>die gewählte Farbe</summary>
		public Color Color
		{
			get { return _color; }
		}
	}
}
