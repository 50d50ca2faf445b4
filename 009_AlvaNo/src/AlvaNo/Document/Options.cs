/*
 * Holds a document's blank-line counts and its print and index choices, and writes them to and
 * reads them from an XmlSection. Save and Load must agree on form: the row counts go into
 * attributes, the two enum values into child elements as integers.
 */
using Zennelia.Common;

namespace AlvaNo.Document
{
	/// <summary>
	/// Gliederung eines Dokuments: Leerzeilen vor Kapiteln und Abschnitten,
	/// was gedruckt und was ins Inhaltsverzeichnis übernommen wird.
	/// </summary>
	public class Options
	{
		private const string CHAPTER = "Chapter";
		private const string SECTION = "Section";
		private const string PRINT = "Print";
		private const string INDEX = "Index";

		private int _chapterRows;
		private int _sectionRows;
		private OptionsEnum _print;
		private OptionsEnum _index;

		public Options()
		{
			// Defaults: one blank line before chapters and before sections, Print set to None and
			// Index to Sections.
			_chapterRows = 1;
			_sectionRows = 1;
			_print = OptionsEnum.None;
			_index = OptionsEnum.Sections;
		}

		/// <summary>
		/// Copies field by field, so later changes to either object leave the other unchanged.
		/// </summary>
		public Options(Options options)
		{
			_chapterRows = options._chapterRows;
			_sectionRows = options._sectionRows;
			_print = options._print;
			_index = options._index;
		}

		/// <summary>Leerzeilen vor einem Kapitel</summary>
		public int ChapterRows
		{
			get { return _chapterRows; }
			set { _chapterRows = value; }
		}

		/// <summary>Leerzeilen vor einem Abschnitt</summary>
		public int SectionRows
		{
			get { return _sectionRows; }
			set { _sectionRows = value; }
		}

		/// <summary>was gedruckt wird</summary>
		public OptionsEnum Print
		{
			get { return _print; }
			set { _print = value; }
		}

		/// <summary>was ins Inhaltsverzeichnis kommt</summary>
		public OptionsEnum Index
		{
			get { return _index; }
			set { _index = value; }
		}

		public void Save(XmlSection section)
		{
			section.AppendAttribute(CHAPTER, _chapterRows);
			section.AppendAttribute(SECTION, _sectionRows);
			section.AppendChild(PRINT, (int)_print);
			section.AppendChild(INDEX, (int)_index);
		}

		public void Load(XmlSection section)
		{
			// Each value missing from the section falls back to its current value, so loading an
			// empty section leaves the object unchanged. A row attribute that is present but not
			// numeric makes int.Parse throw.
			_chapterRows = int.Parse(section.Attribute(CHAPTER, _chapterRows.ToString()));
			_sectionRows = int.Parse(section.Attribute(SECTION, _sectionRows.ToString()));
			_print = (OptionsEnum)section.ChildInt(PRINT, (int)_print);
			_index = (OptionsEnum)section.ChildInt(INDEX, (int)_index);
		}
	}
}
