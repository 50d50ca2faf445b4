/*
 * Abstract base for the document's sections. It holds the state every kind shares: identity, page
 * range, frozen and locked pages, format flags, revision texts, contents, and the valid, dirty,
 * process and display flags that steer rendering. CreateObject picks the concrete class from the
 * Type attribute written by Save, and Load reads back the same attributes and children, so a
 * section round-trips through an XmlSection. Subclasses supply the header, print document, builder
 * and page creation. Update raises a static event shared by all sections.
 */
using System;
using System.Drawing.Printing;
using System.Runtime.CompilerServices;
using Zennelia.Printing;
using Zennelia.Common;
using AlvaNo.Document;
using AlvaNo.Document.Page;
using AlvaNo.Document.Sections.Content;

namespace AlvaNo.Document.Sections
{
	public abstract class Section
	{
	// --- delegation ----------------------------------------------------------------------
		public abstract bool		OnDelete();
		public abstract bool		OnRemove();
		public abstract bool		Childless{ get; }
		public abstract Header		Header { get; set; }
		public abstract string 		CreateIdent();
		protected abstract CymeRa	CreatePrintPages();
		public abstract PageDocument	PrintDocument { get; }
		public abstract AlvaNo.Document.Sections.Render.Base Builder { get; }
		public	delegate bool 		RenderDelegate();

		/// <summary>
		/// Adding and removing handlers is synchronized because the handler list is static and
		/// shared by every section.
		/// </summary>
		public static event SectionEvent SectionUpdate
		{
			[MethodImpl( MethodImplOptions.Synchronized )]
			add {
				_sectionUpdate += value;
			}
			[MethodImpl( MethodImplOptions.Synchronized )]
			remove {
				_sectionUpdate -= value;
			}
		}
		public delegate void SectionEvent (object sender, EventArgs e);

		// --- attributes ----------------------------------------------------------------------
		protected bool				_active, _locked, _freeze, _movable, _visible;
		protected string			_name, _ident;
		protected int 				_pageStart, _pageCount, _pagesLocked;
		protected string			_revision, _title, _description;
		protected DateTime			_changeTime;
		protected EnumFormat			_format;
		protected Document.Sections.Content.List _contents;
		protected bool				_valid, _dirty, _process, _modified, _display;
		protected DateTime			_renderTime;
		protected Project			_project;
		// -------------------------------------------------------------------------------------
		private static SectionEvent _sectionUpdate = null;
		private const string IDENT		= "ID";
		private const string ACTIVE		= "Active";
		private const string LOCKED		= "Locked";
		private const string FREEZE		= "Freeze";
		private const string MOVABLE		= "Movable"; 
		private const string FLAGS		= "Flags";
        private const string EMPTY		= "Empty";
        private const string VISIBLE		= "Visible";
        private const string NAME		= "Name";
        private const string COMMENT		= "Kommentar";
        private const string PAGESTART		= "PageStart";
        private const string PAGECOUNT		= "PageCount";
        private const string LOCKEDPAGES	= "LockedPages";
        private const string HEADER		= "Header";
        private const string LAYOUT		= "Layout";
        private const string TITLE		= "Title";
        private const string DESCRIPTION	= "Description";
        private const string TOPID		= "TopID";
        private const string CHANGETIME		= "ChangeTime";
        private const string REVISION		= "Revision";

	public	const string TYPE			= "Type";
	public	const string NoName			= "NoName";
		
		private static string _nameSpace	= typeof(Section).Namespace + ".";

		public Section( Project project, string name, string ident )
		{
			_project		= project;
			_renderTime		= DateTime.MinValue;
			_ident			= ident;
			_visible		= true;
			_active			= true;
			_locked			= false;
			_freeze			= false;
			_valid			= false;
			// New sections start dirty so that the first Render builds them.
			_dirty			= true;
			_process		= false;
			_modified		= false;
			_display		= false;
			_movable		= true;
			_name			= name;
			// The page start is taken from the project's next page when the section is created.
			_pageStart		= project.PageNext;
			_pageCount		= 0;
			_pagesLocked		= 0;
			_revision		= "";
			_title			= "";
			_description		= "";
			_format			= EnumFormat.All;
			_contents		= new Document.Sections.Content.List( this );
		}
		/// <summary>
		/// Maps the Type attribute to a class in this namespace and calls its constructor that
		/// takes only the project; "ContentsIndex" is read as "Index". Returns null for a null
		/// section, a missing attribute or an unknown type name.
		/// </summary>
		public static Section	CreateObject(Project project, XmlSection xmlSection)

		{
			object[] args = new object[]{ project };
			if ( xmlSection != null )
			{
				string s = xmlSection.Attribute( Section.TYPE );
				if ( s == "ContentsIndex" )
					s = "Index";
				if ( s != null )
				{
					Type t = Type.GetType( _nameSpace + s );
					if ( t != null )
						return (Section)Activator.CreateInstance( t, args );
				}
			}
			return null;
		}
		public virtual bool		Load( XmlSection section )
		{
			// Load always marks the section active, since Active is not saved.
			_active		= true;
			_freeze		= bool.Parse( section.Attribute( FREEZE, "false" ) );
			_visible	= bool.Parse( section.Attribute( VISIBLE, "true" ) );
			_movable	= bool.Parse( section.Attribute( MOVABLE, "true" ) );

			// The ident comes from an ID child element first and otherwise from the ID attribute,
			// upper-cased.
			_ident		= section.ChildString( IDENT, "" );
			if ( _ident.Length < 1 )
				_ident	= section.Attribute( IDENT ).ToUpper();
			// The default flags used when FLAGS is absent differ for idents that start with '!'.
			EnumFormat f	= (EnumFormat) 319;
			if ( Ident[0] == '!' )
				f	= (EnumFormat) 1;
			string s	= section.Attribute( FLAGS, f.ToString());
			// Save writes _format.ToString(), which Enum.Parse turns back into the same value.
			_format		= (EnumFormat) Enum.Parse( typeof(EnumFormat), s );

			Name		= section.ChildString( NAME, "" );
			PageStart	= section.ChildInt( PAGESTART, 0 );
			PageCount	= section.ChildInt( PAGECOUNT, 0 );
			PagesLocked	= section.ChildInt( LOCKEDPAGES, 0 );
			Revision	= section.ChildString( REVISION, "" );
			_title		= section.ChildString( TITLE, "" );
			_description	= section.ChildString( DESCRIPTION, "" );
			_changeTime	= section.ChildDateTime( CHANGETIME );
			// A loaded section counts as valid and dirty, so it is rendered again.
			_valid		= true;
			_dirty		= true;
			return true;
		}
		public virtual void		Save( XmlSection section )
		{
			// The runtime class name is stored so that CreateObject can recreate the same
			// subclass.
			section.AppendAttribute( TYPE, this.GetType().Name );
			section.AppendAttribute( IDENT, _ident );
			section.AppendAttribute( FREEZE, _freeze );
		
			section.AppendAttribute( MOVABLE, _movable );
			section.AppendAttribute( VISIBLE, _visible );
			section.AppendAttribute( FLAGS, _format.ToString() );

			section.AppendChild( NAME, Name );
			section.AppendChild( PAGESTART, _pageStart );
			section.AppendChild( PAGECOUNT, _pageCount );
			section.AppendChild( LOCKEDPAGES, _pagesLocked );
			// Empty revision, title and description are omitted; Load reads them back as empty
			// strings.
			if ( _revision.Length > 0 )
				section.AppendChild( REVISION, _revision );
			if ( _title.Length > 0 )
				section.AppendChild( TITLE, _title );
			if ( _description.Length > 0 )
				section.AppendChild( DESCRIPTION, _description );
			section.AppendChild( CHANGETIME, _changeTime );
		}
		public virtual void		Update( bool silent )
		{
			// Listeners are notified only when silent is false and at least one handler is
			// attached.
			if ( !silent && _sectionUpdate != null )
				_sectionUpdate( this, EventArgs.Empty );
		}
		public virtual bool		Reload()
		{
			return false;
		}
		public virtual bool		Render()
		{
			_dirty = false;
			return true;
		}
		public virtual void		Print( PrinterSettings settings )
		{
		}
		/// <summary>
		/// Renaming marks the section modified, which also marks the project, and dirty, so it is
		/// rendered again.
		/// </summary>
		public void			Rename( string name )
		{
			Name = name;
			Modified = true;
			Dirty = true;
		}
        public virtual bool             Active
        {
            get
            {
                return _active;
            }
            set
            {
                _active = value;
            }
        }
        public bool			AllowFormfeed
        {
			// Each flag property tests or sets a single EnumFormat bit without touching the
			// others.
			get { return ( _format & EnumFormat.Formfeeds ) == EnumFormat.Formfeeds; }
			set
			{
				if ( value == true )
					_format |= EnumFormat.Formfeeds;
				else
					_format &= ~EnumFormat.Formfeeds;
			}
        }
        public Document.Sections.Content.List Contents
        {
            get
            {
                return _contents;
            }
        }
        public DateTime                 ChangeTime
        {
            get
            {
                return _changeTime;
            }
            set
            {
                _changeTime = value;
            }
        }
        public virtual string           Description
        {
            get
            {
                return _description;
            }
            set
            {
                _description = value;
            }
        }
        public virtual bool             Dirty
        {
            get
            {
				// When the header shows the change time, the section becomes dirty whenever the
				// project's change date differs from the one recorded at the last render. Header
				// must not be null here; Vacant, whose Header is null, overrides this getter.
				if ( Header.IsChangeTime && _project.DateChanged != RenderTime )
					_dirty = true;
				return _dirty;
            }
            set
            {
                _dirty = value;
            }
        }
        public virtual bool             Empty
        {
            get
            {
                // Empty looks only at the contents list, not at the page count.
                return Contents.Count == 0;
            }
        }
        public virtual EnumFormat       Format
        {
            get
            {
                return _format;
            }
            set
            {
                _format = value;
            }
        }
        public bool			Freeze
        {
			get { return _freeze; }
			set
			{
				// Freezing takes a snapshot of the current page count as locked pages. Unfreezing
				// a frozen section clears the locked pages and the revision. Setting the current
				// value again changes nothing else.
				if ( value )
				{
					if ( ! _freeze )
						_pagesLocked = _pageCount;
				}
				else
				{
					if ( _freeze )
						_pagesLocked = 0;
					if ( _freeze )
						_revision = "";
				}
				_freeze = value;
			}
        }
        public bool			ShowIndex
        {
			get { return ( _format & EnumFormat.Index ) == EnumFormat.Index; }
			set 
			{
				if ( value == true )
					_format |= EnumFormat.Index;
				else
					_format &= ~EnumFormat.Index;
			}
        }
        public bool			ShowSheet
        {
			get { return ( _format & EnumFormat.Sheet ) == EnumFormat.Sheet; }
			set
			{
				if ( value == true )
					_format |= EnumFormat.Sheet;
				else
					_format &= ~EnumFormat.Sheet;
			}
        }
        public bool			UseMacro
        {
			get { return ( _format & EnumFormat.Macro ) == EnumFormat.Macro; }
			set
			{
				if ( value == true )
					_format |= EnumFormat.Macro;
				else
					_format &= ~EnumFormat.Macro;
			}
        }
        public string			Ident
        {
			get { return _ident; }
        }
        public bool			InProcess
        {
			get { return _process; }
        }
        public virtual bool		Locked
        {
			get { return _locked; }
			set { _locked = value; }
        }
        public bool			Modified
        {
			get { return _modified; }
			set
			{
				_modified = value;
				// Only true is passed on to the project; clearing the flag leaves the project's
				// state as it is.
				if ( _modified )
					_project.SetModified();
			}
        }
		public virtual bool 	Movable
        {
			get { return _movable; }
			set { _movable = value; }
        }
        public virtual string		Name
        {
			get { return _name; }
			set { _name = value; }
        }
        public int			PageCount
        {
			get { return _pageCount; }
			set { _pageCount = value; }
        }
        public int			PageEnd
        {
			// Last page of the section: start 3 with 4 pages gives 6, and with 0 pages the result
			// is one before the start.
			get { return _pageStart + _pageCount - 1; }
        }
        public int			PagesLocked
        {
			// Zero or negative locked pages mean all current pages count as locked; for example,
			// _pagesLocked 0 with 5 pages yields 5.
			get { return ( _pagesLocked <= 0 ) ? _pageCount : _pagesLocked; }
			set { _pagesLocked = value; }
        }
        public int			PageStart
        {
			get { return _pageStart; }
			set { _pageStart = value; }
        }
        public Project			Project
        {
			get { return _project; }
        }
        public bool			Redisplay
        {
			get { return _display; }
			set { _display = value; }
        }
        public DateTime			RenderTime
        {
			get { return _renderTime; }
			set { _renderTime = value; }
        }
        public string			Revision
        {
			get { return _revision; }
			set { _revision = value; }
        }
        public System.Windows.Forms.Control SyncControl
        {
            get
            {
                return _project.ViewPage;
            }
        }
        public virtual string         Synopsis
        {
            get
            {
                return "";
            }
        }
        public virtual bool             Valid
        {
            get
            {
                return _valid;
            }
            set
            {
                _valid = value;
            }
        }
        public virtual bool		Visible
        {
			get { return _visible; }
			set { _visible = value; }
        }
	}
}
