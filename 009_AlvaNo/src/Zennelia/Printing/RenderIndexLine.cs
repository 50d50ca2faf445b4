/*
 * Prints one table-of-contents row: index number, title, a dotted leader, page number and
 * revision, each placed at fixed offsets from the row edges. SetSection and SetChapter fill the
 * fields and choose between the normal style and the chapter style, which starts as a bold variant
 * of the normal one. Render draws with the chosen style and returns its height. The leader and the
 * page number appear only when a page number is set.
 */
using System;
using System.Drawing;

namespace Zennelia.Printing
{
	/// <summary>
	/// Eine Zeile des Inhaltsverzeichnisses: Nummer, Titel, Punktlinie, Seite und Revision;
	/// Kapitel in ihrem eigenen Stil und ohne Punktlinie, wenn sie keine Seite haben.
	/// </summary>
	public class RenderIndexLine : RenderObject
	{
		/// <summary>
		/// Layout offsets: the title starts 12 after the left edge, and the revision column takes
		/// the last 12 before the right edge. The leader stops 14 before the right end of the page
		/// number.
		/// </summary>
		private const float IndexWidth = 12f;
		private const float PageWidth = 14f;
		private const float RevisionWidth = 12f;

		private Style _chapterStyle;
		private bool _chapter;
		private string _index;
		private string _title;
		private string _pageNo;
		private string _revision;

		public RenderIndexLine(CymeRa document, Style style)
			: base(document, style)
		{
			_chapterStyle = new Style(new Font(style.Font, FontStyle.Bold), style.TextColor, style.BackColor);
			_width = document.BlockArea.Width;
			_height = style.Height;
		}

		public Style ChapterStyle
		{
			get { return _chapterStyle; }
			set { _chapterStyle = value; }
		}

		public override Style Style
		{
			set { base.Style = value; _height = value.Height; }
		}

		public void SetSection(string index, string title, string pageNo, string revision)
		{
			_chapter = false;
			_index = index;
			_title = title;
			_pageNo = pageNo;
			_revision = revision;
			_height = _style.Height;
		}

		public void SetChapter(string index, string chapter, string pageNo)
		{
			_chapter = true;
			_index = index;
			_title = chapter;
			_pageNo = pageNo;
			// Chapters never show a revision.
			_revision = null;
			_height = _chapterStyle.Height;
		}

		internal override float Render(RectangleF parent, Graphics graphics)
		{
			Style style = _chapter ? _chapterStyle : _style;
			StringFormat format = StringFormat.GenericTypographic;
			float y = parent.Y + style.Padding.Top;
			float left = parent.X + style.Padding.Left;
			float right = parent.X + parent.Width - style.Padding.Right;
			// Page numbers are right-aligned against the left edge of the revision column.
			float pageRight = right - RevisionWidth;

			if (_index != null)
				graphics.DrawString(_index, CymeRa.PageFont(style.Font), style._textBrush, left, y, format);
			float titleX = left + IndexWidth;
			string title = _title != null ? _title : "";
			graphics.DrawString(title, CymeRa.PageFont(style.Font), style._textBrush, titleX, y, format);

			if (_pageNo != null)
			{
				float pageWidth = graphics.MeasureString(_pageNo, CymeRa.PageFont(style.Font), PointF.Empty, format).Width;
				graphics.DrawString(_pageNo, CymeRa.PageFont(style.Font), style._textBrush, pageRight - pageWidth, y, format);

				// Punktlinie zwischen Titel und Seite
				float dotsFrom = titleX + graphics.MeasureString(title, CymeRa.PageFont(style.Font), PointF.Empty, format).Width + 2f;
				// Dots start 2 after the end of the title and stop 14 before pageRight, which
				// leaves room for a page number up to 14 wide.
				float dotsTo = pageRight - PageWidth;
				StringFormat spaces = (StringFormat)format.Clone();
				// Trailing spaces are measured so that one ". " unit includes the width of its
				// space.
				spaces.FormatFlags |= StringFormatFlags.MeasureTrailingSpaces;
				float dotWidth = graphics.MeasureString(". ", CymeRa.PageFont(style.Font), PointF.Empty, spaces).Width;
				if (dotWidth > 0 && dotsTo > dotsFrom)
				{
					// This is how many ". " units fit in the gap. For example, a gap of 100 with a
					// unit of 6 gives 16 dots.
					int count = (int)((dotsTo - dotsFrom) / dotWidth);
					graphics.DrawString(new String('.', count).Replace(".", ". "), CymeRa.PageFont(style.Font), style._textBrush, dotsFrom, y, format);
				}
			}
			if (_revision != null)
				graphics.DrawString(_revision, CymeRa.PageFont(style.Font), style._textBrush, right - RevisionWidth + 2f, y, format);

			_document.RenderFlag = true;
			// Returns the chosen style's height, so a chapter row takes the chapter style's
			// height.
			return style.Height;
		}
	}
}
