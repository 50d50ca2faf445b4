using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace Zennelia.Controls
{
	/// <summary>
	/// RichTextBox mit Formatierung der Auswahl und seitenweisem Drucken
	/// </summary>
	public class RichTextBoxEx : RichTextBox
	{
		private Font SelectionFontOrDefault
		{
			get { return SelectionFont != null ? SelectionFont : Font; }
		}

		public void SetSelectionFont(string fontName)
		{
			Font font = SelectionFontOrDefault;
			SelectionFont = new Font(fontName, font.Size, font.Style);
		}

		public void SetSelectionSize(float size)
		{
			Font font = SelectionFontOrDefault;
			SelectionFont = new Font(font.FontFamily, size, font.Style);
		}

		public void SetSelectionBold(bool bold)
		{
			SetSelectionStyle(FontStyle.Bold, bold);
		}

		public void SetSelectionItalic(bool italic)
		{
			SetSelectionStyle(FontStyle.Italic, italic);
		}

		public void SetSelectionUnderlined(bool underlined)
		{
			SetSelectionStyle(FontStyle.Underline, underlined);
		}

		private void SetSelectionStyle(FontStyle style, bool set)
		{
			Font font = SelectionFontOrDefault;
			FontStyle newStyle = set ? font.Style | style : font.Style & ~style;
			SelectionFont = new Font(font, newStyle);
		}

		/// <summary>
		/// druckt (oder misst, wenn <paramref name="measureOnly"/>) den Text ab <paramref name="charFrom"/>
		/// in den Seitenrand und liefert das erste Zeichen der nächsten Seite
		/// </summary>
		public int FormatRange(bool measureOnly, PrintPageEventArgs e, int charFrom, int charTo)
		{
			if (charFrom >= charTo)
				return charTo;
			string text = this.Text.Substring(charFrom, Math.Min(charTo, this.TextLength) - charFrom);
			RectangleF bounds = e.MarginBounds;
			StringFormat format = new StringFormat(StringFormatFlags.LineLimit);
			int chars, lines;
			e.Graphics.MeasureString(text, this.Font, bounds.Size, format, out chars, out lines);
			if (!measureOnly)
				e.Graphics.DrawString(text.Substring(0, chars), this.Font, Brushes.Black, bounds, format);
			return charFrom + Math.Max(1, chars);
		}

		/// <summary>
		/// gibt nach dem Drucken belegte Mittel frei
		/// </summary>
		public void FormatRangeDone()
		{
		}
	}
}
