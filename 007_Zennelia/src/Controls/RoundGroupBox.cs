/*
 * Draws a group box frame itself instead of the standard one: a rounded rectangle whose top edge
 * runs through the middle of the caption, then the caption over a patch filled with BackColor that
 * hides the frame line behind it. Changing BorderColor repaints at once.
 */
namespace Zennelia.Controls
{
    using System.ComponentModel;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Windows.Forms;

    /// <summary>
    /// A group box with a rounded frame in BorderColor.
    /// </summary>
    public class RoundGroupBox : GroupBox
    {
        private Color _borderColor = SystemColors.ControlDark;

        [Category("Appearance")]
        public Color BorderColor
        {
            get { return _borderColor; }
            // Invalidate makes the new colour show without waiting for another repaint.
            set { _borderColor = value; Invalidate(); }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            // The whole surface is cleared because this override replaces the base painting
            // entirely.
            e.Graphics.Clear(BackColor);
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias;
            SizeF text = e.Graphics.MeasureString(Text, Font);
            // The frame starts half a caption height down. For a text height of 14 it runs from y
            // 7 with height Height - 8; the -1 keeps the right and bottom lines inside the client
            // area.
            Rectangle frame = new Rectangle(0, (int)text.Height / 2, Width - 1, Height - (int)text.Height / 2 - 1);
            // r is the size of each corner arc's bounding square, so the corner radius is 4
            // pixels.
            const int r = 8;
            using (GraphicsPath path = new GraphicsPath())
            using (Pen pen = new Pen(_borderColor))
            {
                // The arcs run clockwise from the top left at 180, 270, 0 and 90 degrees; the path
                // joins them with straight edges.
                path.AddArc(frame.X, frame.Y, r, r, 180, 90);
                path.AddArc(frame.Right - r, frame.Y, r, r, 270, 90);
                path.AddArc(frame.Right - r, frame.Bottom - r, r, r, 0, 90);
                path.AddArc(frame.X, frame.Bottom - r, r, r, 90, 90);
                path.CloseFigure();
                e.Graphics.DrawPath(pen, path);
            }
            if (Text.Length > 0)
            {
                // The patch starts at x 8, where the caption is drawn, so the frame line does not
                // show through the text.
                using (SolidBrush back = new SolidBrush(BackColor))
                    e.Graphics.FillRectangle(back, 8, 0, text.Width, text.Height);
                TextRenderer.DrawText(e.Graphics, Text, Font, new Point(8, 0), ForeColor);
            }
        }
    }
}
