using System;
using System.Collections;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace Zennelia.Printing
{
	/// <summary>
	/// Ein RTF-Text: Absatz für Absatz in seiner Ausrichtung über die Breite des Druckbereichs,
	/// jedes Stück in seiner Schrift und Farbe, lange Absätze werden Wort für Wort umbrochen.
	/// Der RTF-Text wird mit einer RichTextBox gelesen, also im Thread der Oberfläche gesetzt.
	/// </summary>
	public class RenderRTF : RenderObject
	{
		/// <summary>ein Stück Text in einer Schrift und Farbe; in einer Zeile mit seinem Abstand vom linken Rand</summary>
		private class Run
		{
			public string Text = "";
			public Font Font;
			public Color Color;
			public float X;
		}

		private class Paragraph
		{
			public ArrayList Runs = new ArrayList();
			public ArrayList Lines = new ArrayList();	// je Zeile ihre Stücke (Run mit X)
			public HorizontalAlignment Alignment;
			public float LineHeight;
		}

		private static readonly Regex Words = new Regex(@"\S*\s*");	// ein Wort mit den Leerzeichen dahinter
		private const float Enlarged = 10f;		// libgdiplus misst auf ganze Millimeter: in zehnfacher Größe gemessen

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
					Run run = null;
					for (int i = 0; i < line.Length; i++)
					{
						box.Select(start + i, 1);
						Font font = box.SelectionFont != null ? box.SelectionFont : _style.Font;
						if (run == null || !font.Equals(run.Font) || box.SelectionColor.ToArgb() != run.Color.ToArgb())
							paragraph.Runs.Add(run = NewRun(box, font));
						run.Text += line[i];
					}
					box.Select(start, 0);
					if (run == null)
						paragraph.Runs.Add(NewRun(box, box.SelectionFont != null ? box.SelectionFont : _style.Font));
					paragraph.Alignment = box.SelectionAlignment;
					_paragraphs.Add(paragraph);
					start += line.Length + 1;
				}
			}
			Measure();
		}

		private static Run NewRun(RichTextBox box, Font font)
		{
			Run run = new Run();
			run.Font = font;
			run.Color = box.SelectionColor;
			return run;
		}

		/// <summary>bricht die Absätze um (gemessen wie auf der Seite: ein Millimeter ein Bildpunkt) und setzt die Höhe</summary>
		private void Measure()
		{
			float available = Math.Max(1f, _width - _style.Padding.Width);
			float height = 0f;
			StringFormat format = new StringFormat(StringFormat.GenericTypographic);
			format.FormatFlags |= StringFormatFlags.MeasureTrailingSpaces;
			using (Bitmap image = new Bitmap(1, 1))
			{
				image.SetResolution(25.4F, 25.4F);
				using (Graphics measure = Graphics.FromImage(image))
				{
					measure.PageUnit = GraphicsUnit.Millimeter;
					foreach (Paragraph paragraph in _paragraphs)
					{
						Layout(paragraph, measure, format, available);
						height += paragraph.Lines.Count * paragraph.LineHeight;
					}
				}
			}
			_height = height + _style.Padding.Height;
		}

		/// <summary>verteilt die Wörter der Stücke auf Zeilen der Breite; ein Stück je Lauf und Zeile</summary>
		private static void Layout(Paragraph paragraph, Graphics measure, StringFormat format, float available)
		{
			paragraph.Lines.Clear();
			paragraph.LineHeight = 0f;
			ArrayList line = new ArrayList();
			float x = 0f, ink = 0f;		// x: Beginn des nächsten Stücks, ink: Ende des letzten Worts ohne Leerzeichen
			foreach (Run run in paragraph.Runs)
			{
				paragraph.LineHeight = Math.Max(paragraph.LineHeight, run.Font.SizeInPoints * Style.PitchToMM * 1.2f);
				Run piece = null;
				Font font = CymeRa.PageFont(run.Font);
				using (Font large = new Font(font.FontFamily, font.Size * Enlarged, font.Style, font.Unit))
				{
					foreach (Match word in Words.Matches(run.Text))
					{
						if (word.Length == 0)
							continue;
						bool blank = word.Value.Trim().Length == 0;
						float start = piece != null ? piece.X : x;
						string text = (piece != null ? piece.Text : "") + word.Value;
						if (!blank && line.Count > 0 && start + Width(measure, text.TrimEnd(), large, format) > available)
						{
							paragraph.Lines.Add(Align(line, ink, available, paragraph.Alignment));
							line = new ArrayList();
							piece = null;
							x = 0f;
						}
						if (piece == null)
						{
							piece = new Run();
							piece.Font = run.Font;
							piece.Color = run.Color;
							piece.X = x;
							line.Add(piece);
						}
						piece.Text += word.Value;
						x = piece.X + Width(measure, piece.Text, large, format);
						if (!blank)
							ink = piece.X + Width(measure, piece.Text.TrimEnd(), large, format);
					}
				}
			}
			paragraph.Lines.Add(Align(line, ink, available, paragraph.Alignment));
		}

		private static ArrayList Align(ArrayList line, float ink, float available, HorizontalAlignment alignment)
		{
			float offset = alignment == HorizontalAlignment.Center ? (available - ink) / 2f
				: alignment == HorizontalAlignment.Right ? available - ink : 0f;
			foreach (Run piece in line)
				piece.X += offset;
			return line;
		}

		private static float Width(Graphics measure, string text, Font font, StringFormat format)
		{
			return text.Length == 0 ? 0f : measure.MeasureString(text, font, PointF.Empty, format).Width / Enlarged;
		}

		internal override float Render(RectangleF parent, Graphics graphics)
		{
			if (_style.BackColor != Color.Transparent)
				graphics.FillRectangle(_style._backBrush, parent.X, parent.Y, parent.Width, _height);

			float x = parent.X + _style.Padding.Left;
			float y = parent.Y + _style.Padding.Top;
			foreach (Paragraph paragraph in _paragraphs)
				foreach (ArrayList line in paragraph.Lines)
				{
					foreach (Run piece in line)
						using (Brush brush = new SolidBrush(piece.Color))
							graphics.DrawString(piece.Text, CymeRa.PageFont(piece.Font), brush, x + piece.X, y, StringFormat.GenericTypographic);
					y += paragraph.LineHeight;
				}
			_document.RenderFlag = true;
			return _height;
		}
	}
}
