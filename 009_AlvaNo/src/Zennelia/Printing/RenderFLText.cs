/*
 * Prints one text, possibly over several lines, across the document's block width. Measure
 * estimates the height ahead of printing by counting wrapped lines. Render draws into a rectangle
 * of that height with wrapping enabled and returns the height.
 */
using System;
using System.Drawing;

namespace Zennelia.Printing
{
	/// <summary>
	/// Ein Text (auch mehrzeilig) in einer Schrift über die Breite des Druckbereichs;
	/// lange Zeilen werden umbrochen.
	/// </summary>
	public class RenderFLText : RenderObject
	{
		private string _text;

		public RenderFLText(CymeRa document)
			: this(document, CymeRa.DefaultStyle)
		{
		}

		public RenderFLText(CymeRa document, Style style)
			: base(document, new Style(style))
		{
			_text = "";
			_width = document.BlockArea.Width;
			Measure();
		}

		/// <summary>ein weiterer Text für dasselbe Dokument mit einer Kopie des Stils</summary>
		public RenderFLText(RenderFLText render)
			: this(render._document, render._style)
		{
		}

		public string Text
		{
			get { return _text; }
			set { _text = value != null ? value : ""; Measure(); }
		}

		public override Style Style
		{
			set { base.Style = value; Measure(); }
		}

		/// <summary>
		/// Höhe: umbrochene Zeilen mal Zeilenhöhe
		/// </summary>
		private void Measure()
		{
			// The available width is the block width minus the padding width, at least 1 so the
			// division below cannot be by zero.
			float available = Math.Max(1f, _width - _style.Padding.Width);
			int lines = 0;
			foreach (string line in _text.Split('\n'))
			{
				float width = line.Trim().Length == 0 ? 0f : _document.MeasureDisplayStringWidth(line, _style.Font);
				lines += Math.Max(1, (int)Math.Ceiling(width / available));
			}
			_height = lines * _style.FontHeight + _style.Padding.Height;
		}

		internal override float Render(RectangleF parent, Graphics graphics)
		{
			if (_style.BackColor != Color.Transparent)
				graphics.FillRectangle(_style._backBrush, parent.X, parent.Y, parent.Width, _height);

			RectangleF rect = new RectangleF(parent.X + _style.Padding.Left, parent.Y + _style.Padding.Top,
				parent.Width - _style.Padding.Width, _height - _style.Padding.Height);
			StringFormat format = new StringFormat(_style._stringFormat);
			// The text starts at the top of the rectangle.
			format.LineAlignment = StringAlignment.Near;
			// NoWrap is cleared so DrawString wraps inside the rectangle, as Measure assumes.
			format.FormatFlags &= ~StringFormatFlags.NoWrap;
			graphics.DrawString(_text, CymeRa.PageFont(_style.Font), _style._textBrush, rect, format);

			_document.RenderFlag = true;
			return _height;
		}
	}
}
