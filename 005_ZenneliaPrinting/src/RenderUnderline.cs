/*
 * Draws a single horizontal line whose length is a run of fixed-pitch characters, and reports its
 * height so the caller can move down. The width is CountChars times the document's fixed-pitch
 * width for the style's font, and the height is the padding height plus 2. Both are recomputed
 * whenever the style or the count changes. Items describes the same line as an entry instead of
 * drawing it.
 */
using System.Drawing;

namespace Zennelia.Printing
{
    public class RenderUnderline : RenderObject
    {
        int _countChars;

        public RenderUnderline(CymeRa document) : this(document, CymeRa.DefaultStyle)
        {
        }

        public RenderUnderline(CymeRa document, Style style)
            : base(document, style)
        {
            // The default run is 68 characters; if FixedPitchWidth returned 2.5, the line would be
            // 170 wide.
            _countChars = 68;
            _height = _style.Padding.Height + 2.0F;
            _width = _countChars * _document.FixedPitchWidth(_style.Font);
        }

        public override Style Style
        {
            set
            {
                // This compares references, so assigning the same instance again after editing it
                // does not recompute the size.
                if (_style != value)
                {
                    base.Style = value;
                    _height = _style.Padding.Height + 2.0F;
                    _width = _countChars * _document.FixedPitchWidth(_style.Font);
                }
            }
        }

        public int CountChars
        {
            get { return (_countChars); }
            set
            {
                if (_countChars != value)
                {
                    _countChars = value;
                    _width = _countChars * _document.FixedPitchWidth(_style.Font);
                }
            }
        }

        internal override object[] Items
        {
            get 
            {
                EntryUnderline[] items = new EntryUnderline[1];
                // The offsets are relative to the object's origin and match Render: the padding's
                // left edge, one unit below the top padding, drawn with the border pen.
                items[0] = new EntryUnderline(_style._padding.Left, _style._padding.Top + 1.0F, _width, _style._border._pen);
                return (items); 
            }
        }

        internal override float Render(RectangleF parent, Graphics graphics)
        {
            float y = parent.Y;
            float x = parent.X;

            // The background spans the whole parent width for the object's height, while the line
            // itself is only _width long.
            if (_style.BackColor != Color.Transparent)
            {
                graphics.FillRectangle(_style._backBrush, x, y, parent.Width, _height);
            }
            float xs = x + _style.Padding.Left;
            float ys = y + _style.Padding.Top + 1.0F;
            graphics.DrawLine(_style._border._pen, xs, ys, xs + _width, ys);

            // This marks the document as having rendered something, and the returned height is the
            // amount the caller moves down.
            _document.RenderFlag = true;
            return (_height);
        }

    }

}
