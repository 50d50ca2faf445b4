using System;
using Zennelia.Common;

namespace AlvaNo.Document.Sections.Content
{
	/// <summary>
	/// Basis eines Inhalts eines Abschnitts (RTF-Text, Inhalt einer FL-Position):
	/// Kennung, Name, Format der Überschrift und ob er gedruckt wird.
	/// </summary>
	public abstract class Base
	{
		/// <summary>Bit im Format: Inhalt beginnt auf einer neuen Seite</summary>
		public const uint FormFeed = 0x0100;
		/// <summary>Bit im Format: Titel des Inhalts drucken</summary>
		public const uint Title = 0x0200;

		private const string CONTENT = "Content";
		private const string TYPE = "Type";
		private const string IDENT = "Ident";
		private const string NAME = "Name";
		private const string FORMAT = "Format";
		private const string VISIBLE = "Visible";

		protected Section _section;
		protected string _ident;
		protected string _name;
		protected float _pagePosition;
		private uint _format;
		private bool _visible;
		private bool _active;
		private bool _exist;
		private int _pageIndex;

		protected Base(Section section)
			: this(section, null)
		{
		}

		protected Base(Section section, string ident)
		{
			_section = section;
			_ident = ident;
			_name = "";
			_visible = true;
			_active = true;
			_exist = true;
			_pageIndex = 0;
		}

		public Section Section
		{
			get { return _section; }
		}

		public string Ident
		{
			get { return _ident; }
		}

		public virtual string Name
		{
			get { return _name; }
			set { _name = value; }
		}

		public uint Format
		{
			get { return _format; }
			set { _format = value; }
		}

		/// <summary>wird gedruckt</summary>
		public bool Visible
		{
			get { return _visible; }
			set { _visible = value; }
		}

		/// <summary>ist formatiert und hat Seiten</summary>
		public bool Active
		{
			get { return _active; }
			set { _active = value; }
		}

		/// <summary>steht noch in der Quelle (XML der Position)</summary>
		public bool Exist
		{
			get { return _exist; }
			set { _exist = value; }
		}

		/// <summary>Seite, auf der der Inhalt beginnt</summary>
		public int PageIndex
		{
			get { return _pageIndex; }
			set { _pageIndex = value; }
		}

		/// <summary>Lage des Inhalts auf seiner ersten Seite</summary>
		public float PagePosition
		{
			get { return _pagePosition; }
		}

		public void Rename(string name)
		{
			_name = name;
			_section.Modified = true;
		}

		public virtual XmlSection Save(XmlSection root)
		{
			XmlSection section = root.AppendChildSection(CONTENT);
			section.AppendAttribute(TYPE, GetType().Name);
			section.AppendAttribute(IDENT, _ident);
			section.AppendChild(NAME, _name);
			section.AppendChild(FORMAT, (int)_format);
			section.AppendChild(VISIBLE, _visible.ToString());
			return section;
		}

		public virtual void Load(XmlSection contentSection)
		{
			_ident = contentSection.Attribute(IDENT);
			_name = contentSection.ChildString(NAME, "");
			_format = (uint)contentSection.ChildInt(FORMAT, 0);
			_visible = bool.Parse(contentSection.ChildString(VISIBLE, "true"));
		}

		/// <summary>formatiert den Inhalt; liefert die Seite danach oder -1, wenn es nichts zu drucken gibt</summary>
		public abstract int Render();

		/// <summary>wird beim Löschen gerufen (Dateien des Inhalts entfernen)</summary>
		public virtual bool OnDelete()
		{
			return true;
		}

		/// <summary>hängt den Inhalt an einen anderen Abschnitt</summary>
		public virtual bool Move(Section section)
		{
			if (section == null || section == _section)
				return false;
			_section.Contents.Remove(_ident);
			_section.Modified = true;
			_section = section;
			section.Contents.Add(this);
			section.Modified = true;
			return true;
		}
	}
}
