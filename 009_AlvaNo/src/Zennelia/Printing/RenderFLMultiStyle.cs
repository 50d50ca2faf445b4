/*
 * Prints one line made of text parts, each with its own Style and font, drawn left to right.
 * AddText builds each part's font from the style's regular or Greek font plus the bold and
 * underline flags. Every change to the parts or the style recomputes the line height through
 * Measure. Render fills the background if one is set, draws each part with CymeRa.PageFont, moves
 * x by the part's measured width, and returns the height.
 */
using System;
using System.Collections;
using System.Drawing;

namespace Zennelia.Printing
{
	/// <summary>
	/// Eine Zeile aus Textstücken in verschiedenen Stilen (fett, unterstrichen, griechisch),
	/// die nebeneinander gedruckt werden.
	/// </summary>
	public class RenderFLMultiStyle : RenderObject, IRenderText
	{
		private class Part
		{
			public string Text;
			public Style Style;
			public Font Font;
		}

		private ArrayList _parts;

		public RenderFLMultiStyle(CymeRa document)
			: this(document, CymeRa.DefaultStyle)
		{
		}

		public RenderFLMultiStyle(CymeRa document, Style style)
			: base(document, style)
		{
			_parts = new ArrayList();
			// The line spans the full block area width of the document.
			_width = document.BlockArea.Width;
			_height = style.Height;
		}

		public override Style Style
		{
			set { base.Style = value; Measure(); }
		}

		public void ClearText()
		{
			_parts.Clear();
			Measure();
		}

		public void AddText(string text, EnumFormat format)
		{
			AddText(text, _style, format);
		}

		public void AddText(string text, Style style, EnumFormat format)
		{
			Part part = new Part();
			part.Text = text != null ? text : "";
			part.Style = style;
			// Greek selects the style's Greek font. Bold and Underline are added to that font's
			// own style, and a new Font is created only when this changes something.
			Font font = (format & EnumFormat.Greek) != 0 ? style.GreekFont : style.Font;
			FontStyle fontStyle = font.Style;
			if ((format & EnumFormat.Bold) != 0)
				fontStyle |= FontStyle.Bold;
			if ((format & EnumFormat.Underline) != 0)
				fontStyle |= FontStyle.Underline;
			part.Font = fontStyle != font.Style ? new Font(font, fontStyle) : font;
			_parts.Add(part);
			Measure();
		}

		public RenderObject RenderObject
		{
			get { return this; }
		}

		private void Measure()
		{
			float height = _style.FontHeight;
			foreach (Part part in _parts)
				height = Math.Max(height, part.Style.FontHeight);
			// The height is the largest FontHeight among the object's style and all part styles,
			// plus the padding height. For example, a base of 12 with parts of 12 and 14 and
			// padding of 4 gives 18.
			_height = height + _style.Padding.Height;
		}

		internal override float Render(RectangleF parent, Graphics graphics)
		{
			if (_style.BackColor != Color.Transparent)
				graphics.FillRectangle(_style._backBrush, parent.X, parent.Y, parent.Width, _height);

			StringFormat format = StringFormat.GenericTypographic;
			float x = parent.X + _style.Padding.Left;
			float y = parent.Y + _style.Padding.Top;
			foreach (Part part in _parts)
			{
				graphics.DrawString(part.Text, CymeRa.PageFont(part.Font), part.Style._textBrush, x, y, format);
				// GenericTypographic is used for both drawing and measuring, so each part starts
				// right where the previous one ends, without the extra spacing of the default
				// format.
				x += graphics.MeasureString(part.Text, CymeRa.PageFont(part.Font), PointF.Empty, format).Width;
			}
			_document.RenderFlag = true;
			return _height;
		}
	}
}
