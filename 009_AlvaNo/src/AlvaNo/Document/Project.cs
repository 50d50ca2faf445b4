/*
 * Keeps one open project document in memory: its named sections (sorted case-insensitively by
 * ident), page header and layout, page numbering, dates, revision letter and freeze state, and
 * persists them to and from an XML file in the project folder. Load first opens the text pool,
 * then parses the project file (falling back to a backup copy), rebuilds sections, reconciles them
 * with the project tree and the database positions, and renders the active section and the index.
 * While Load runs, the _init flag keeps SetModified from touching the change date. Save writes the
 * same structure back in the order Load reads it.
 */
using System;
using System.IO;
using AlvaNo;
using AlvaNo.Common;
using AlvaNo.Document;
using AlvaNo.Document.Task;
using AlvaNo.Document.Page;
using AlvaNo.Document.Sections;
using AlvaNo.Document.Sections.Render;
using Zennelia.Common;
using Zennelia.DB;

namespace AlvaNo.Document
{
	public class Project : IDisposable
	{
		/// <summary>
		/// Fixed idents of the special sheets, indexed by casting an EnumSheet value; SheetTitles
		/// pairs each ident with its display title by position.
		/// </summary>
		public static readonly string[] SheetIdents 
			= new string[] { "!TITLE!", "!INDEX!", "!COMMENT!" };

		public static readonly string[] SheetTitles 
			= new string[] { "Titelblatt", "Inhaltsverzeichnis", "Vorbemerkungen" };

		/// <summary>
		/// Format version written into saved files; Load refuses files with a higher version and
		/// converts files with a lower one.
		/// </summary>
		public static readonly Version Version = new Version( "1.0.0.1" );

		public static readonly string RequiredVersion = "1.0.2006.501" ;

		public static readonly string FileName = "DocMan.XML";
		
		private const string ACTIVE = "Active";
		private const string LOCKED = "Locked";
		private const string FREEZE = "Freeze";
		private const string FREEZECOUNT = "FreezeCount";
		private const string NAME = "Name";
		private const string STARTPAGE = "StartPage";
		private const string NEXTPAGE = "NextPage";
		private const string CREATED = "Created";
		private const string CHANGED = "Changed";
		private const string STDHEADER = "StandardHeader";
		private const string SPECHEADER = "SpecialHeader";
		private const string LAYOUT = "Layout";
		private const string HEADER = "Header";
		private const string SPECLAYOUT = "SpecialLayout";
		private const string POSITIONLIST = "PositionList";
		private const string DOCUMENT = "Document";
		private const string PROJECT = "Project";
		private const string PROJECTTREE = "ProjectTree";
		private const string CUSTOMID = "CustomID";
		private const string OPTIONS = "Options";
		private const string PRINTOPT = "Print";
		private const string INDEXOPT = "Index";
		private const string SECTION = "Section";
		private const string VERSION = "Version";
		/// <summary>
		/// Format used for the Created and Changed values on save; ChildDateTime reads them back on
		/// load.
		/// </summary>
		private const string TimeFormat = "dd.MM.yyyy HH:mm:ss";
				
		private bool  _formFeed;
		private bool  _freeze;
		private string _name;
		/// <summary>
		/// A blank means no revision letter; otherwise a letter that IncrementRevision advances.
		/// </summary>
		private char _revision;
		private int		_pageStart;				//! project front page number
		private int    _pageNext;				//! project first free number
		private DateTime _dateCreated;
		private DateTime _dateChanged;
		private Page.Header  _header;			//! Standard Seitenkopf
		private Page.Layout _layout;			//! Standard Seitenelayout
		private Page.Layout _layoutSpecial;		//! Einzelner Anhang
		/// <summary>
		/// Sections keyed by Ident, compared case-insensitively, so "!index!" and "!INDEX!" address
		/// the same entry.
		/// </summary>
		private System.Collections.SortedList _sections;
		private AlvaNo.Document.Sections.Section _activeSection;
		private Version _dataVersion;
		/// <summary>
		/// Counter behind CustomID; each read of CustomID increments it before returning it.
		/// </summary>
		private long _nextPartID;
		private AlvaNo.Document.Sections.Manager _sectionManager;

		private bool  _valid;
		/// <summary>
		/// True only while Load runs, so SetModified leaves the change date and modified flag alone
		/// during loading.
		/// </summary>
		private bool  _init;
		private bool  _modified;				//! Project is modified
		private bool  _newDate;					//! Project DateChanged set
		private bool  _pagesValid;				//! acivpaper is valid PageNumbermode
		private bool  _notesSheet;
		private int		_pageCount;				//! Projekt numpages
		private string _path;					//! Projekt-Pfad, wenn abgespeichert
		
		private Controller _controller;
		private Zennelia.DB.Project _dbProject;			//! Meine referenz aus der Datenbank
		private AlvaNo.Document.Task.Manager _taskManager;

		private AlvaNo.Common.Persistent _insertions;		//! Persitenter Texte
		private XmlSection _contentsSection;
		private AlvaNo.Document.Sections.Render.Position _positionBuilder;
		
		//-----------------------
		public Project( Controller workSpace, Zennelia.DB.Project dbProject )
		{
			// Without a database project the instance stays invalid and has no section or task
			// managers, so Load, Save and Dispose need a non-null dbProject.
			_dbProject = dbProject;
			_path = dbProject != null ? dbProject.FilePath : null;
			_controller = workSpace;
			_pageStart = 1;
			_pageNext = 1;	// 1
			_pageCount = 0;
			_nextPartID = 1;
			
			_header = null;
			_layout = null;
			_layoutSpecial = null;
			_dateCreated = DateTime.Now;
			_dateChanged = _dateCreated;
			_dataVersion = Version;
			_insertions = null;
			_contentsSection = null;

			_freeze = false;
			_revision = ' ';
                    
			_pagesValid = false;
			_init = false;
			_newDate = false;
			_notesSheet = false;
			_formFeed = false;

			// Case-insensitive comparer so lookups by ident ignore letter case.
			_sections = new System.Collections.SortedList( System.Collections.CaseInsensitiveComparer.Default );

			ViewPage viewPage = (ViewPage) workSpace.ViewPage;

			if( _dbProject == null )
			{
				_valid = false;
				_name = null;
				_positionBuilder = null;
				return;
			}

			_valid = true;
			_name = _dbProject.Name;
			_sectionManager = new Sections.Manager( this );
			_taskManager = new Task.Manager( this );
		}
		public void Dispose()
		{
			Dispose(true);
			GC.SuppressFinalize(this);
		}

		public virtual void Dispose(bool disposing)
		{
			if (disposing)
			{
				// Only the task manager is released here; it exists only when a database project
				// was given.
				_taskManager.Dispose();
			}
		}

		public void Save( string projectPath )
		{
			XmlSection docSection;
			XmlSection project;
			XmlSection parent;
			XmlSection section;

			// projectPath is joined directly to the file name, so it must end with a directory
			// separator.
			string fileName = projectPath + FileName;
			// Opened without reading the existing file; the Project node is then cleared, so each
			// save replaces the previous content.
			Persistent config = new Persistent(fileName,DOCUMENT,false);

			if( _insertions != null )
				_insertions.Save();
			
			project = config.Root.AssureChild(PROJECT);
			project.RemoveAll();
			project.AppendAttribute(VERSION, Version);
			project.AppendAttribute(FREEZE, _freeze);
			if( _activeSection != null )
				project.AppendChild(ACTIVE, _activeSection.Ident );
			// The revision character is stored as its numeric code and cast back to char on load.
			project.AppendChild(FREEZECOUNT, (int)_revision );
			project.AppendChild(NAME, Name );

			project.AppendChild( STARTPAGE, PageStart );
			project.AppendChild( NEXTPAGE, PageNext );
			project.AppendChild( CREATED, DateCreated.ToString(TimeFormat) );
			project.AppendChild( CHANGED, DateChanged.ToString(TimeFormat) );

			// Standard-Seitenkopf
			parent = project.AppendChildSection(STDHEADER);
			// Save expects header and layout to be set; Load assigns defaults to both after a
			// successful load.
			_header.Save( parent );

			// Standard-Seitenformat
			parent = project.AppendChildSection(LAYOUT);
			_layout.Save( parent );

			project.AppendChild( CUSTOMID,  _nextPartID.ToString() );

			parent = config.Root.AppendChildSection(POSITIONLIST);
			// Sections are written in the list's sorted key order, each section and its contents
			// into the same SECTION node, which Load reads back by row index.
			foreach( Section s in _sections.GetValueList() )
			{
				section = parent.AppendChildSection(SECTION);
				s.Save( section );
				s.Contents.Save( section );
			}
			docSection = config.Root.AppendChildSection(PROJECTTREE);
			SectionManager.Save( docSection );

			config.Save();
			config = null;
		}

		public string Revision
		{
			get { return _revision.ToString() ; }
			// Only the first character of the value is kept, so a null or empty string cannot be
			// assigned.
			set { _revision = value[0]; }
		}

		public bool Load()
		{
			bool res = true;
			bool mod = false;

			// Text-Pool
			string textsFile = _dbProject.FilePath + "Texte.XML";
			try	{
				_insertions = new Persistent( textsFile, "matters",
					File.Exists(textsFile) );
				_contentsSection = _insertions.Root.AssureChild("contents");
			}
			catch( Exception ){
				if( File.Exists( textsFile ) )
					File.Delete( textsFile );
				_insertions = new Persistent( textsFile, "matters", false );
				_contentsSection = _insertions.Root.AssureChild("contents");
			}

			// Suppresses SetModified while sections are added and properties set below.
			_init = true;
			string filePath = _dbProject.FilePath + FileName;
			// With no project file the project starts empty and is reconciled against the tree and
			// positions.
			if( !File.Exists( filePath ) ) // alt ProjectFileName
			{
				SectionManager.Empty();
				AdjustSections();
			}
			else
			{
				Persistent config = null;
				int attempt = 0;
				string backup = filePath + ".bak";
				// At most two attempts: the first reads the file as is; if it throws, the second
				// copies the backup over the file and reads again. A success on the first try
				// increments attempt twice, ending the loop.
				do 
				{
					try
					{
						if( attempt > 0 && File.Exists( backup ) )
							File.Copy( backup, filePath, true );
						config = new Persistent(filePath,DOCUMENT,true );
						attempt++;
					}
                    catch (Exception e )
					{
						if( attempt == 0 )
						{
							// The error message appears only when no backup exists to recover
							// from.
							if( !File.Exists( backup ) )
								System.Windows.Forms.MessageBox.Show (
									"Fehler beim öffnen des Projektes\n" + e.Message, "Fehler" );
						}
					}
					attempt++;
				} while( attempt < 2 );

				if( config == null )
				{
					_init = false;
					return false;
				}

				XmlSection project = config.Root.ChildSection(PROJECT);
				ViewPage viewPage = (ViewPage) _controller.ViewPage;
				if( project != null )
				{
					_freeze     = bool.Parse( project.Attribute(FREEZE,"false") );
					string actID =  project.ChildString( ACTIVE );
					Name = _dbProject.Name;
					string ver = project.Attribute(VERSION,"1.0.0.0");
					Version dataVersion = new Version( ver );
					_dataVersion = dataVersion;
					// A file written by a newer format version is not loaded; the method returns
					// false.
					if( dataVersion > Version )
					{
						_init = false;
						return false;
					}
					// The revision letter is kept only for frozen projects; unfrozen ones always
					// get a blank.
					if( _freeze )
						_revision = (char)project.ChildInt( FREEZECOUNT, (int)' ' );
					else
						_revision = ' ';
					PageStart = project.ChildInt ( STARTPAGE, 0 );
					PageNext  = project.ChildInt ( NEXTPAGE, 0 );
					DateCreated = project.ChildDateTime( CREATED );
					DateChanged = project.ChildDateTime( CHANGED );
					// A change date earlier than the creation date is replaced by today's date.
					if( DateChanged < DateCreated )
					{
						DateChanged = DateTime.Today;
					}
					XmlSection header;
					XmlSection layout;

					// Standard Seitenkopf
                    header = project.ChildSection( STDHEADER ) ;
					string name; 
					if( header != null && 
						( (name = header.Attribute( NAME )) != null ) )
					{
						_header = new Page.Header( name );
						_header.Load( header );
					}
					
					// Standard Seitenlayout
					layout = project.ChildSection( LAYOUT );
					if( layout != null && 
						( (name = layout.Attribute( NAME )) != null ) )
					{
						_layout = new Page.Layout( name, false );
						_layout.Load( layout );
						// The special layout starts as the same object as the standard layout.
						_layoutSpecial = _layout;
						if( _header != null )
							_header.PageSettings = _layout.PageSettings;
					}

					// Options override the layout's defaults; Chapter and Section rows default to
					// 1, print and index flags keep the layout's current values when absent.
					XmlSection options = project.ChildSection( OPTIONS );
					if( options != null )
					{
						_layout.Options.ChapterRows = int.Parse( options.Attribute( "Chapter", "1" ) );
						_layout.Options.SectionRows = int.Parse( options.Attribute( SECTION, "1" ) );
                        _layout.Options.Print = (OptionsEnum)options.ChildInt( PRINTOPT, (int)_layout.Options.Print );
						_layout.Options.Index = (OptionsEnum)options.ChildInt( INDEXOPT, (int)_layout.Options.Index );
					}

					// Restores the ident counter so CustomID continues after the highest number
					// already issued.
					_nextPartID = project.ChildInt( CUSTOMID, 
						(int)_nextPartID );

					int row = 0;
					AlvaNo.Document.Sections.Section  newPart = null;
					XmlSection projectList = config.Root.ChildSection(POSITIONLIST);

					// Falls die Version abweicht, die DBProject XML korrigieren
					if( _dataVersion != Version )
						ConvertVersion( projectList );

					// Rows are read by index until none is left; a section that fails to create,
					// load its data or its contents, or ends invalid, is skipped and marks the
					// project modified.
					XmlSection section = projectList.ChildSection( row );
					while( section != null )
					{
						newPart = Document.Sections.Section.CreateObject( this, section );
						if( newPart != null && 
							newPart.Load( section ) && 
							newPart.Contents.Load( section ) &&
							newPart.Valid	)
						{
							Add( newPart );
						}
						else
							mod = true;
						section = projectList.ChildSection( ++row ); // next
					}
                            

					// Start-section
					if( actID != null )
						_activeSection = (AlvaNo.Document.Sections.Section) _sections[ actID ];

					// An invalid active section is replaced by the last section parsed from the
					// file.
					if( _activeSection != null && !_activeSection.Valid )
						_activeSection = newPart;

					XmlSection tree = config.Root.ChildSection(PROJECTTREE);
					res = SectionManager.Load( tree );
                    // Runs after the tree is loaded so sections without a tree row can be dropped.
                    AdjustSections();

					if(		_activeSection != null && 
						_activeSection != Index		)
					{
						TaskManager.Render( _activeSection, false, true );
					}

					int activeIndex = SectionManager.RowFromSection(_activeSection);
					SectionManager.SelectedRow = activeIndex;
					// Hidden sections other than the index are switched off in the tree.
					foreach( Section s in Sections.GetValueList() )
					{
						if( s != Index && !s.Visible )
						{
							SectionManager.SetState( s, false );
						}
					}

                    // The index is rendered last, after page reflow, so it sees every section's
                    // final pages.
                    if( Index != null )
					{
						SectionManager.ReflowPages();
						TaskManager.Render( Index, false, false );
					}

					// Set only here because Add and other calls above could otherwise flag the
					// project as modified.
					_modified = mod;// erst am schluß, sonst wirds gesetzt
				}
			}
			if( res )
			{
				// Without a stored layout, the default layout and the header it names are taken
				// from the view manager; a still-missing header falls back to the default header.
				if( _layout == null )
				{
					_layout = Controller.ViewManager.LayoutCollection.Default;
					_header = Controller.ViewManager.HeaderCollection[_layout.PageHeaderName];
				}
				if( _header == null )
				{
					_header = Controller.ViewManager.HeaderCollection.Default;
				}
				_layout.PageHeaderName = _header.Name;
				_layoutSpecial = _layout;
			}

			if(_layout != null)
				_layout.CreateIni();

			// After a load, the current file is copied to the backup that a later failed load
			// restores from.
			if( File.Exists( filePath ) )
			{
				string backup = filePath + ".bak";
				File.Copy( filePath, backup, true );
			}
			_init = false;
			return res;
		}
		/// <summary>
		/// Drops sections that are invalid or have no row in the project tree, then archives
		/// database positions that have no section and removes sections whose position is archived.
		/// </summary>
		private void AdjustSections()
		{
			#region Adjust project-tree
			int i = 0;
			AlvaNo.Document.Sections.Section section;
			// The index advances only when a section is kept, because Delete shrinks the list and
			// shifts the next entry into position i.
			while( i < _sections.Count )
			{
				section = (AlvaNo.Document.Sections.Section) _sections.GetByIndex( i );
				int row = SectionManager.RowFromSection( section );
				// A row of 0 or less means the tree has no node for this section.
				if( !section.Valid || row <= 0 )
				{
					if( row > 0 )
						SectionManager.RemoveTreeNode( row );
					Delete( section );
				}
				else
				{
					if( _activeSection == null )
						_activeSection = section;
					i++;
				}
			}
			#endregion
			#region Adjust positionen 
			System.Collections.SortedList positions = DBProject.Positions;
			for(i = 0; i < positions.Count; i++ )
			{
				Zennelia.DB.Position position = (Zennelia.DB.Position)positions.GetByIndex( i );
				string kennzahl = position.FileIdent;
				// A position is matched to a section through its FileIdent; a position without
				// one, or without a matching section, is archived.
				if( kennzahl != null && _sections.Contains( kennzahl ) )
				{
					if( position.Archiv == true )
						Remove( (AlvaNo.Document.Sections.Section) _sections[ kennzahl ] );
				}
				else
					position.Archiv = true;
			}
			#endregion
		}
		public XmlSection ContentsSection
		{
			get { return _contentsSection; }
		}
		public string CustomID
		{
			// Each read yields a new number: right after construction the first read returns "2",
			// the next "3".
			get { return (++_nextPartID).ToString(); }
		}
		public Version DataVersion
		{
			get { return _dataVersion; }
		}

		public void Add( AlvaNo.Document.Sections.Section section ) // SortedList
		{
			// Assigning by key replaces any section already stored under the same ident.
			_sections[ section.Ident ] = section;
			SetModified();
			if( Index != null )
				Index.Dirty = true;
			// The running page count grows by the added section's pages.
			_pageCount += section.PageCount;
			// Adding the notes sheet applies the sheet format from the layout options and sets the
			// notes flag.
			if( section.Ident == SheetIdents[(int)EnumSheet.NotesSheet] )
			{
				SetSheetFormat( EnumSheet.NotesSheet, _layout.Options );
				_notesSheet = true;
			}
		}
		public void Show()
		{
			// With nothing active, the first section in sorted key order becomes active.
			if( _activeSection == null && SectionCount > 0 )
				_activeSection = (AlvaNo.Document.Sections.Section) Sections.GetByIndex(0);
			
			if( _activeSection != null )
			{
				int row = _sectionManager.RowFromSection(_activeSection);
				_sectionManager.ShowPreviewPage(_activeSection, row );
			}
		}
		/// <summary>
		/// Marks every section dirty, optionally renders each through the task manager, then
		/// reflows page numbers across the project.
		/// </summary>
		public void Reformat( bool render)
		{ 
			for( int i = 0; i < _sections.Count; i++ )
			{
				AlvaNo.Document.Sections.Section section = 
					(AlvaNo.Document.Sections.Section) _sections.GetByIndex(i);
				section.Dirty = true;
				if( render )
					TaskManager.Render( section, false, true );
			}
			TaskManager.ReflowPages();
		}
		public int SectionCount
		{
			get { return _sections.Count; }
		}
		public AlvaNo.Document.Sections.Section this[string name]
		{
			get 
			{
				return (AlvaNo.Document.Sections.Section) _sections[ name ];
			}
		}
		public AlvaNo.Document.Sections.Section ActiveSection
		{
			get { return _activeSection; }
			set {
				_activeSection = value;
			}
		}
		public bool Exist(string sectionName)
		{
			if( sectionName != null )
			{
				AlvaNo.Document.Sections.Section section = Sections[sectionName] 
					as AlvaNo.Document.Sections.Section;
				return section != null;
			}
			return false;
		}
		/// <summary>
		/// With no argument the letter advances by one character unless it is already 'g'. With an
		/// argument a blank revision becomes 'a'; otherwise the argument's first character is taken
		/// only if it sorts later, so 'c' with "e" gives 'e' while 'c' with "b" stays 'c'.
		/// </summary>
		public void IncrementRevision( string revision )
		{
			if( revision == null )
			{
				if( _revision != 'g' )
					_revision++;
			}
			else if( _revision == ' ' )
				_revision = 'a';
			else if( revision[0] > _revision )
				_revision = revision[0];
		}

		/// <summary>
		/// The section can veto its deletion through OnDelete; when it agrees it leaves the list
		/// and page numbers are reflowed without rendering.
		/// </summary>
		public bool Delete( AlvaNo.Document.Sections.Section section )
		{
			if( section.OnDelete() )
			{
				if( section.Ident == SheetIdents[(int)EnumSheet.NotesSheet] )
				{
					_notesSheet = false;
				}
				SetModified();
				_sections.Remove( section.Ident );
				Reformat(false);
				return true;
			}
			return false;
		}

		/// <summary>
		/// Same as Delete but asks OnRemove and leaves the notes flag alone; AdjustSections uses it
		/// for archived positions.
		/// </summary>
		public bool Remove( AlvaNo.Document.Sections.Section section )
		{
			if( section.OnRemove() )
			{
				SetModified();
				_sections.Remove( section.Ident );
				Reformat(false);
				return true;
			}
			return false;
		}

		public Zennelia.DB.Project DBProject
		{
			get { return _dbProject; }
		}

		public AlvaNo.Document.Sections.Manager SectionManager
		{
			get { return _sectionManager; }
		}

		public AlvaNo.Document.Task.Manager TaskManager
		{
			get {
				return _taskManager;
			}
		}
		/// <summary>
		/// Built on first access from the standard header and layout; later changes to
		/// HeaderStandard or Layout are pushed into it once it exists.
		/// </summary>
		public AlvaNo.Document.Sections.Render.Position PositionsBuilder
		{
			get {
				if( _positionBuilder == null )
				{
					_positionBuilder = new AlvaNo.Document.Sections.Render.Position(
						HeaderStandard, Layout.PageSettings );
					_positionBuilder.ProjectName = Name;
					_positionBuilder.SetLayout( _layout );
				}
				return _positionBuilder;
			}
		}
		public ViewPage ViewPage
		{
			get { return (ViewPage) _controller.ViewPage; }
		}
		public Controller Controller
		{
			get { return _controller; }
		}
		public bool Modified
		{
			get {
				return _modified;
			}
		}

		/// <summary>
		/// Outside Load this stamps today's date as the change date and flags the project modified.
		/// </summary>
		public void SetModified()
		{
			if( !_init )
			{
				DateChanged = DateTime.Today;
				_newDate = true;
				_modified = true;
			}
		}

		public bool Freeze
		{
			get { return _freeze; }
			// The value is passed to every section; unfreezing also clears the revision letter.
			set {
				_freeze = value;
				for( int i = 0; i < _sections.Count; i++ )
				{
					AlvaNo.Document.Sections.Section section = _sections.GetByIndex(i) 
						as AlvaNo.Document.Sections.Section;
					section.Freeze = value;
					_modified = true;
				}
				if( !_freeze )
					_revision = ' ';
			}
		}
		public string Name
		{
			get { return _name; }
			set { _name = value; }
		}

		/// <summary>
		/// Sets the sheet's format to Folder, adding Chapter when the index options contain the
		/// Chapter flag; returns false when the sheet is not in the project.
		/// </summary>
		public bool SetSheetFormat( EnumSheet sheet, Options options )
		{
			bool ret = false;
			string name = SheetIdents[(int)sheet];
			if( _sections.ContainsKey(name) )
			{
				AlvaNo.Document.Sections.Section section = 
					(AlvaNo.Document.Sections.Section) _sections[ name ];
				Document.Sections.EnumFormat f = AlvaNo.Document.Sections.EnumFormat.Folder;
				if( (options.Index & OptionsEnum.Chapter ) != 0 )
					f |= AlvaNo.Document.Sections.EnumFormat.Chapter;
				section.Format = f; 
				ret = true;
			}
			return ret;
		}
		public AlvaNo.Document.Sections.Section SectionFromSheet( EnumSheet sheet )
		{
			string name = SheetIdents[(int)sheet];
			if( !_sections.ContainsKey(name) )
				return null;
			return _sections[ SheetIdents[(int)sheet] ]  
				as AlvaNo.Document.Sections.Section;
		}
		public bool Valid
		{
			get { return _valid; }
		}
		public int PageStart			// page start mane project
		{
			get { return _pageStart; }
			set { _pageStart = value; }
		}
		public int PageNext				// page start for next section
		{
			get { return _pageNext; }
			set { _pageNext = value; }
		}
		public bool NewDateTime
		{
			get { return _newDate; }
			set {
				// Setting true stamps today's date as the change date; setting false leaves the
				// date as it is.
				if( value == true )
					_dateChanged = DateTime.Today;
				_newDate = value;
			}
		}
		public DateTime DateCreated
		{										// creation date
			get { return _dateCreated; }
			set { _dateCreated = value; }
		}
		public DateTime DateChanged
		{										// change date
			get { return _dateChanged; }
			set { _dateChanged = value; }
		}
		public Page.Header HeaderStandard
		{										// default paper page
			get { return _header; }
			set { 
				// A new header takes the current layout's page settings so both describe the same
				// page.
				_header = value;
				if( _layout != null )
					_header.PageSettings = _layout.PageSettings;

				if( _positionBuilder != null )
					_positionBuilder.SetHeader( _header );

			}
		}
		public Page.Header HeaderSpecial
		{
			get { return _header; }
			set { _header = value; }
		}
		public string LayoutName 
		{
			get { return _layout.Name; }
		}
		public Page.Layout Layout
		{
			get { return _layout; }
			set {
				// Changing the layout pushes its page settings into the header and the position
				// builder if they exist.
				_layout = value;
				if( _header != null )
				{
					_header.PageSettings = _layout.PageSettings;
				}
				if( _positionBuilder != null )
					_positionBuilder.PageSettings = _layout.PageSettings;
			}
		}
		public string SpecialLayoutName 
		{
			get { return _layoutSpecial.Name; }
		}
		public Page.Layout SpecialLayout
		{
			get { return _layoutSpecial; }
			set { _layoutSpecial = value; }
		}
		public System.Collections.SortedList Sections  
													// current document
		{
			get { return _sections; }
		}
		public bool IsValid      					// valid
		{
			get { return _valid; }
		}
		public bool PagesValid   					// page numbers valid
		{
			get { return _pagesValid; }
			set { _pagesValid = value; }
		}
		public string Path							// project path
		{
			get { return _path; }
		}
		public string FilePath						// project path
		{
			get { return _dbProject.FilePath; }
		}
		public bool AllowFormFeed					// double tfl-line on right table-side!!
		{
			get		{ return _formFeed;	}
			set		{ _formFeed = value;	}
		}
		public AlvaNo.Document.Sections.Index Index
		{
			// Returns null when the project has no index sheet, since the SortedList indexer gives
			// null for a missing key.
			get	 { return (AlvaNo.Document.Sections.Index) _sections["!INDEX!"];	}
		}
		public bool ContainsSheet( EnumSheet sheet)
		{
			return _sections.ContainsKey( SheetIdents[(int)sheet] );
		}
		public bool NotesSheet
		{
			get	{ return _notesSheet;	}
		}
		/// <summary>
		/// Appends fresh CustomID numbers until the ident is unused; token "Pos" gives "Pos_2", or
		/// "Pos_3" if "Pos_2" is taken.
		/// </summary>
		public string CreateIdent( string token )
		{
			string ident;
			do
			{
				ident = token + "_" + CustomID;
			}
			while( this.Sections.ContainsKey( ident ) );

			return ident;
		}
		/// <summary>
		/// Renames the Type attribute of every descendant Content node from ContentFL to Zennelia
		/// and from ContentRTF to RTF, leaving other types unchanged.
		/// </summary>
		private void ConvertVersion( XmlSection projectSection )
		{
			// fl => ContentFL -> Zennelia
			// rtf => ContentRTF -> RTF
            
			System.Xml.XmlNodeList knotes = projectSection.XmlNode.SelectNodes(
				"descendant::Content" );
            
			foreach( System.Xml.XmlNode child in knotes )
			{
				System.Xml.XmlNode node =  child.Attributes.GetNamedItem("Type");
				if( node.Value == "ContentFL" )
				{
					node.Value = "Zennelia";
				}
				else if( node.Value == "ContentRTF" )
				{
					node.Value = "RTF";
				}
			}
		}
	}
}
