/*
 * Shows a colour as a filled rectangle on a button and lets the user change it with the standard
 * colour dialog. OnColorChanged is raised only when the user confirms a colour that differs from
 * the current one.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Zennelia.Controls
{
	/// <summary>
	/// Schaltfläche, die eine Farbe zeigt und per Farbdialog ändern lässt
	/// </summary>
	public class ColorButton : Button
	{
		public delegate void ColorChanged(object sender, EventArgs e);
		public event ColorChanged OnColorChanged;

		private Color _centerColor = Color.Black;

		public Color CenterColor
		{
			get { return _centerColor; }
			set { _centerColor = value; Invalidate(); }
		}

		protected override void OnClick(EventArgs e)
		{
			base.OnClick(e);
			System.Windows.Forms.ColorDialog dialog = new System.Windows.Forms.ColorDialog();
			dialog.Color = _centerColor;
			// Cancelling the dialog, or confirming the same colour, leaves the colour unchanged
			// and raises no event.
			if (dialog.ShowDialog(this.FindForm()) == DialogResult.OK && dialog.Color != _centerColor)
			{
				CenterColor = dialog.Color;
				if (OnColorChanged != null)
					OnColorChanged(this, EventArgs.Empty);
			}
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			// The rectangle is inset 6 pixels from the edges. A 75×23 button gives a 62×10
			// rectangle, and Math.Max keeps both sides at least 1 on very small buttons.
			Rectangle rect = new Rectangle(6, 6, Math.Max(1, Width - 13), Math.Max(1, Height - 13));
			// A disabled button shows the control background colour instead of its colour.
			using (SolidBrush brush = new SolidBrush(Enabled ? _centerColor : SystemColors.Control))
				e.Graphics.FillRectangle(brush, rect);
			e.Graphics.DrawRectangle(SystemPens.ControlDarkDark, rect);
		}
	}
}
