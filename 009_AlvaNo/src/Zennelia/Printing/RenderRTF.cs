using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;

namespace Zennelia.Printing
{
	/// <summary>
	/// Ein RTF-Text: Absatz für Absatz in seiner Schrift und Ausrichtung über die Breite des
	/// Druckbereichs, lange Absätze werden umbrochen.
	/// Der RTF-Text wird mit einer RichTextBox gelesen, also im Thread der Oberfläche gesetzt.
	/// </summary>
	public class RenderRTF : RenderObject
	{
		private class Paragraph
		{
			public string Text;
			public Font Font;
			public HorizontalAlignment Alignment;
			public float Height;
		}

		private string _rtfText;
		private ArrayList _paragraphs;

		public RenderRTF(CymeRa document)
			: this(document, CymeRa.DefaultStyle)
		{
		}

		public RenderRTF(CymeRa document, Style style)
			: base(document, new Style(style))
		{
			_paragraphs = new ArrayList();
			_width = document.BlockArea.Width;
		}

		public string RtfText
		{
			get { return _rtfText; }
			set
			{
				_rtfText = value;
				Parse();
			}
		}

		public override Style Style
		{
			set { base.Style = value; Measure(); }
		}

		private void Parse()
		{
			_paragraphs.Clear();
			using (RichTextBox box = new RichTextBox())
			{
				try
				{
					box.Rtf = _rtfText;
				}
				catch (ArgumentException)
				{
					box.Text = _rtfText;
				}
				int start = 0;
				foreach (string line in box.Lines)
				{
					Paragraph paragraph = new Paragraph();
					paragraph.Text = line;
					box.Select(start, 0);
					paragraph.Font = box.SelectionFont != null ? box.SelectionFont : _style.Font;
					paragraph.Alignment = box.SelectionAlignment;
					_paragraphs.Add(paragraph);
					start += line.Length + 1;
				}
			}
			Measure();
		}

		private void Measure()
		{
			float available = Math.Max(1f, _width - _style.Padding.Width);
			float height = 0f;
			foreach (Paragraph paragraph in _paragraphs)
			{
				float lineHeight = paragraph.Font.SizeInPoints * Style.PitchToMM * 1.2f;
				float width = paragraph.Text.Trim().Length == 0 ? 0f : _document.MeasureDisplayStringWidth(paragraph.Text, paragraph.Font);
				paragraph.Height = Math.Max(1, (int)Math.Ceiling(width / available)) * lineHeight;
				height += paragraph.Height;
			}
			_height = height + _style.Padding.Height;
		}

		internal override float Render(RectangleF parent, Graphics graphics)
		{
			if (_style.BackColor != Color.Transparent)
				graphics.FillRectangle(_style._backBrush, parent.X, parent.Y, parent.Width, _height);

			float x = parent.X + _style.Padding.Left;
			float y = parent.Y + _style.Padding.Top;
			float width = parent.Width - _style.Padding.Width;
			foreach (Paragraph paragraph in _paragraphs)
			{
				StringFormat format = new StringFormat();
				format.Alignment = paragraph.Alignment == HorizontalAlignment.Center ? StringAlignment.Center
					: paragraph.Alignment == HorizontalAlignment.Right ? StringAlignment.Far : StringAlignment.Near;
				graphics.DrawString(paragraph.Text, CymeRa.PageFont(paragraph.Font), _style._textBrush,
					new RectangleF(x, y, width, paragraph.Height), format);
				y += paragraph.Height;
			}
			_document.RenderFlag = true;
			return _height;
		}
	}
}
