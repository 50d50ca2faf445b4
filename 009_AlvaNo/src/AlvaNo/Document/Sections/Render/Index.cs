/*
 * Renders a table-of-contents section into a print document, using an 11 pt Arial style for entry
 * lines and a 13 pt bold Arial style for the title. The constructor takes the name and format from
 * the section and hooks the new-page event, so every new page begins with an empty line. Callers
 * render the title, then chapter headings and section entries, and finish with RenderEnd.
 */
using Zennelia.Printing;
using AlvaNo.Document.Sections;
using System.Drawing.Printing;
using System.Drawing;

namespace AlvaNo.Document.Sections.Render
{
	/// <summary>
	/// Diese Klasse stellt einen Renderer für ein Inhaltsverzeichnis-Abschnitt
	/// dar
	/// </summary>
	public class Index : Base
	{
		private RenderIndexLine _renderIndex;

		public Index(Section section, PageSettings settings)
            : base(section.Header, settings)
		{
			Style renderStyle = new Style(new Font("Arial", 11), 
				Color.Black, Color.Transparent);
			// One line renderer is reused for all entries; each call sets its content before
			// rendering.
			_renderIndex = new RenderIndexLine(_printDocument, renderStyle);

			_titleStyle = new Style(new Font("Arial", 13, FontStyle.Bold));

			this.PositionName = section.Name;
            _format = section.Format;
			this.Section = section;
			_printDocument.OnNewPageStarted += new CymeRa.NewPageStarted(NewPageStarted);
		}

        public override bool PageAndSheet
        {
            get
            {
                return false;
            }
        }

		#region Einstellungen
		public void SetChapterStyle(Style style)
		{
			_renderIndex.ChapterStyle = style;
		}

		public void SetSectionStyle(Style style)
		{
			_renderIndex.Style = style;
		}

		#region Start/Ende der Verzeichniszeile
        public void RenderSection(string index, string title, int level,
             string pageNo, string revision)
		{
			_renderIndex.SetSection(index, title, pageNo, revision);
			_printDocument.Render(_renderIndex);
		}
        #endregion Start/Ende der Verzeichniszeile

		#region Titel
        public void RenderTitle(string title)
		{
			_printDocument.RenderInlineText(title, _titleStyle);
			// Rendering an empty string adds a blank line below the title.
			_printDocument.RenderInlineText("", _titleStyle);
		}        
        #endregion Titel

		#region Chapter
        public void RenderChapter(string index, string chapter, int level)
		{
			// This keeps a chapter heading from being stranded at a page bottom. A new page starts
			// unless there is room for the heading and four entry lines: with a chapter height of
			// 20 and an entry height of 15, 80 units are needed.
			if (_printDocument.AvailablePrintHeight < 
				_renderIndex.ChapterStyle.Height + 4 * _renderIndex.Style.Height)
			{
				_printDocument.NewPage();
			}
			_renderIndex.SetChapter(index, chapter, null);
			_printDocument.Render(_renderIndex);
		}
        #endregion Chapter

		/// <summary>
		/// Beendet den Abschnitt
		/// </summary>
		public override void RenderEnd()
		{
			base.RenderEnd();
		}
		#endregion Einstellungen

		#region event handling
		private void NewPageStarted(object sender, System.EventArgs e)
		{
			this.RenderEmptyLine();
		}
		#endregion
	}
}
