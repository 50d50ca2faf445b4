/*
 * Drawing helpers for the header editor: PaintBorder draws the chosen border sides of an element
 * and, when it has focus, a dotted blue rectangle over them.
 */
using System.Drawing;
using System.Drawing.Drawing2D;
using Zennelia.Common;
using Zennelia.Printing;

namespace AlvaNo.Document.Dialog.Header.Controls
{
	/// <summary>
	/// Zeichenhilfen des Kopfzeileneditors
	/// </summary>
	public class Util
	{
		/// <summary>
		/// zeichnet die Ränder eines Elements (und einen Fokusrahmen, wenn es gewählt ist)
		/// </summary>
		public static void PaintBorder(Graphics g, Rectangle rect, Border border, bool focused)
		{
			// Width and height shrink by one so that lines on the right and bottom edges fall on
			// the last pixel inside rect.
			Rectangle r = new Rectangle(rect.X, rect.Y, rect.Width - 1, rect.Height - 1);
			if (border != null)
			{
				using (Pen pen = new Pen(border.Color, 1))
				{
					// Side is a set of flags, so any combination of the four sides can be drawn.
					if ((border.Side & EnumBorderSide.Left) != 0) g.DrawLine(pen, r.Left, r.Top, r.Left, r.Bottom);
					if ((border.Side & EnumBorderSide.Top) != 0) g.DrawLine(pen, r.Left, r.Top, r.Right, r.Top);
					if ((border.Side & EnumBorderSide.Right) != 0) g.DrawLine(pen, r.Right, r.Top, r.Right, r.Bottom);
					if ((border.Side & EnumBorderSide.Bottom) != 0) g.DrawLine(pen, r.Left, r.Bottom, r.Right, r.Bottom);
				}
			}
			if (focused)
			{
				using (Pen pen = new Pen(Color.Blue, 1))
				{
					pen.DashStyle = DashStyle.Dot;
					g.DrawRectangle(pen, r);
				}
			}
		}
	}
}
