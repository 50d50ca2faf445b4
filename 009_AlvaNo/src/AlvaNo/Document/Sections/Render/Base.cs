/*
 * Builds a printed document on top of a CymeRa print document. It keeps one text renderer each for
 * default lines, titles and subtitles, plus underline and RTF renderers, all drawing into that
 * document. A caller attaches a Header and a Section, sets styles, calls RenderStart, issues
 * render calls and finally calls RenderEnd; most render methods return the page number on which
 * their output began. Whenever the print document starts a new page, NewPageStarted redraws the
 * header unless the format is None. Page numbers shown to users are offset by the section's
 * PageStart.
 */
using System;
using System.Collections;
using System.Drawing.Printing;
using System.Windows.Forms;

using Zennelia.Printing; 
using AlvaNo.Document.Page;
using AlvaNo.Document.Sections;
using AlvaNo.Document.Sections.Render;
using AlvaNo.Document.Task;
using Zennelia.Common;
using System.IO;

namespace AlvaNo.Document.Sections.Render
{
	/// <summary>
	/// Basisklasse für das Rendern umgekrampeln in einzelne Einheiten
	/// </summary>
	public class Base
	{
		#region Variablendeklaration
		/// <summary>
		/// The control whose thread RenderRTF marshals onto when it is called from another thread;
		/// it must be assigned before RenderRTF is used.
		/// </summary>
		public static Control    SyncControl = null;

		private delegate int RenderRTFDelegate( string fileName);

		protected DateTime		    _date;
		protected EnumFormat 	    _format;
		
		protected CymeRa    _printDocument;
		protected RenderFLText  _renderDefault;
		protected Style         _defaultStyle;
		
		protected RenderFLText  _renderTitle;
		protected RenderFLText  _renderSubTitle;

		protected RenderUnderline	_renderUnderline;
		protected RenderRTF     _renderRTF;

 		protected Style         _titleStyle;
		protected Style         _subTitleStyle;
		
		protected int           _pageStart;
		protected int           _pageLocked;
		protected int           _chapterIndex;
		protected string        _projectName;
		protected string		_positionName;
		protected string		_descriptionName;
		protected string		_programName;
        protected string        _programShortName;
        protected string        _version;

		protected Header	    	_header;
		protected Section     		_section;
		protected EnumPageMode		_pageMode;
		protected OptionsEnum       _printOptions;
		
		protected   System.Collections.SortedList	_fontList;
		
		public enum EnumPageMode
			{ Design, UpToDate, None }
		public	Base( Header  header, PageSettings settings)
		{
			_pageStart            = 1;
			// 100000 means no locked page; the LockedPage setter maps 0 to the same value.
			_pageLocked           = 100000;
			_chapterIndex	      = 1;
			_printDocument	      = new CymeRa( settings );
			_renderDefault        = new RenderFLText( _printDocument );
			_renderUnderline      = new RenderUnderline( _printDocument );
			_renderUnderline.CountChars = 70;
			// The title and subtitle renderers are built from the default renderer and later get
			// their own styles through SetTitleStyle and SetSubTitleStyle.
			_renderTitle          = new RenderFLText( _renderDefault );
			_renderSubTitle       = new RenderFLText( _renderDefault );
			_printDocument.OnNewPageStarted   += new CymeRa.NewPageStarted(NewPageStarted);
			
			_renderRTF  = new RenderRTF( _printDocument );

			_header	 			  = header;
			_section     		  = null;
			_pageMode    		  = EnumPageMode.UpToDate;
			_format     		  = EnumFormat.All;
			_version              = null;
			_date				  = System.DateTime.Now;
		}

		/// <summary>
		/// Also hands this builder to the header, which takes the print document and widens itself
		/// to the print area.
		/// </summary>
		public void SetHeader( Header header )
		{
			_header = header;
			_header.DocumentBuilder = this;
		}
		
		#endregion

		#region Eigenschaften
		public virtual Section Section
		{
			// Print options come from the section's project layout. PagesLocked replaces the
			// locked page only when it is greater than zero, so a section with 0 keeps the earlier
			// value.
			set { _section = value;
				_printOptions = _section.Project.Layout.Options.Print;
				if( _section.PagesLocked > 0)
					_pageLocked = _section.PagesLocked;
				_pageStart	= _section.PageStart;

			}
			get { return _section;}
		}
		/// <summary>
		/// Must run before any render call. It reserves the header height plus 5 at the top of each
		/// page, so a header 40 high gives 45. When the format is None it reserves nothing. It then
		/// starts printing.
		/// </summary>
		public virtual void RenderStart()
		{
			_header.PrintDocument = _printDocument;
			_header.DocumentBuilder = this;
			if( _format != EnumFormat.None )
				_printDocument.PageHeaderHeight = _header.Bounds.Height+ 5; 
			else
				_printDocument.PageHeaderHeight = 0;
			_printDocument.StartPrinting();
 		}
		
		public virtual int RenderEmptyLine()
		{			
			// The page is read before rendering, so the result is the current page before the line
			// is placed.
			int pageNo = _printDocument.CurrentPage;
			_renderDefault.Text = " ";
			_printDocument.Render( _renderDefault); 
			return pageNo;
		}
		
		public int RenderLine( string line )
		{			
			int pageNo = _printDocument.CurrentPage;
			_renderDefault.Text = line;
			_printDocument.Render( _renderDefault); 
			return pageNo;
		}

		public int RenderVersion()
		{			
			int pageNo = _printDocument.CurrentPage;
			// A null or empty version prints nothing; otherwise the version is followed by a blank
			// line.
			if( _version != null && _version.Length > 0)
			{
				_renderDefault.Text = _version;
				_printDocument.Render( _renderDefault ); 
				_renderDefault.Text = " ";
				_printDocument.Render( _renderDefault ); 
			}
			return pageNo;
		}
		
 		public int RenderNewPage()
		{
			// Returns the number of the page being closed, not the new one.
			int pageNo = _printDocument.CurrentPage;
            _printDocument.NewPage();
        	return pageNo;
		}

		public void RenderTitle( string title )
		{
			_renderTitle.Text= title;
			_printDocument.Render( _renderTitle ); 
		}

		public void RenderSubTitle( string title )
		{
			_renderSubTitle.Text= title;
			_printDocument.Render( _renderSubTitle ); 
		}

		public virtual void RenderEnd()
		{
			_printDocument.EndPrinting(); 
		}

        public virtual void BeginSection()
        {
            // Beginne Sectionsinhalt
            _printDocument.ContentBegin();
        }

		public EnumPageMode PageMode
		{
			get{ return _pageMode;}
			set{ _pageMode = value;}
		}
		public DateTime Date
		{
			get{ return _date;}
			set{ _date = value;}
		}
		public EnumFormat Format
		{
			get{ return _format;}
			set{ _format = value;}
		}
		public int ChapterIndex
		{
			get{ return _chapterIndex;}
			set{ _chapterIndex = value;}
		}

		public OptionsEnum PrintOptions { get { return _printOptions; } }
		public virtual bool PageAndSheet { get { return true; } }
		public int PageNext
		{
			get 
			{	
				
				// Example: PageStart 5 with 3 pages already in the document gives 8.
				return _pageStart+_printDocument.Pages.Count;
          	}
		}
		
		public int PageCurrent
		{
			get 
			{	
				int count = _printDocument.CurrentPage;
				// Example: PageStart 5 and current page 3 give 7; on the first page the value
				// equals PageStart.
				return _pageStart + count -1 ;
            }
		}

		public int PageStart
		{
			get{ return _pageStart; }
		}
		public int PageCount
		{
			get {	int count = _printDocument.Pages.Count; 
					return count;
				}
		}

		public int LockedPage
		{
			get{ return _pageLocked;}
			// 0 means no lock and is stored as 100000.
			set{ if( value == 0)
					_pageLocked = 100000;
				else
					_pageLocked = value;
			}
		}
		public PageSettings PageSettings
		{
			get{ return _printDocument.PageSettings; }
			set{ _printDocument.PageSettings = value; }
		}

		public string ProjectName
		{
			get { return _projectName; }
			set { _projectName = value; }
		}
		public string Revision
		{
			get 
			{ if( _section == null) 
					return "";	
				return	_section.Revision;}
		}
		public string PositionName
		{
			get { return _positionName; }
			set { _positionName = value; }
		}
		public string DescriptionName
		{
			get { return _descriptionName; }
			set { _descriptionName = value; }
		}
		public string ProgramName
		{
			get { return _programName; }
			set { _programName = value; }
		}

        public string ProgramShortName
        {
            get { return _programShortName; }
            set { _programShortName = value; }
        }
        public string Version 
        {  get { return _version; }
           set { _version = value; }
        }
        
        public CymeRa PrintDocument
        {
            get { return _printDocument; }
        }
		#endregion

		#region Public - Methode
		public int RenderRTF( string fileName )
		{
			// When called from a thread other than SyncControl's, such as the command worker, the
			// call is run again synchronously on SyncControl's thread and its page number is
			// returned.
			if( SyncControl.InvokeRequired == true )
			{
				RenderRTFDelegate rtfDelegate = new RenderRTFDelegate( RenderRTF);
				return (int)SyncControl.Invoke( rtfDelegate, new object[]{ fileName } );
			}
 			// A missing file renders nothing and returns the current page.
 			if( System.IO.File.Exists( fileName ) == false )
				return _printDocument.CurrentPage;

			StreamReader reader = new StreamReader( fileName );
			string rtfData = reader.ReadToEnd();
			reader.Close();

			_printDocument.RestartContent();
			_renderRTF.RtfText = rtfData ;
			

			// When the whole RTF block is taller than the space left on the page, a new page is
			// started first so the block begins at the top of a page. The returned page is read
			// after that break.
			if( _renderRTF.Height > _printDocument.AvailablePrintHeight )
			{
				_printDocument.NewPage();
			}
			int page = _printDocument.CurrentPage;
			_printDocument.Render( _renderRTF );
			return page;
		}
		public virtual Border PageBorder
		{
			get{ return _printDocument.PageBorder;}
			set{ _printDocument.PageBorder = value;}
		}
		
		/// <summary>
		/// Copies the style with a left padding of 2 and shares that copy between the default and
		/// underline renderers. The RTF renderer gets a padding of 3 on both sides.
		/// </summary>
		public virtual void SetDefaultStyle( Style style )
		{
			if( _defaultStyle != style ) 
			{
				Style newStyle = new Style( style );
				newStyle.Padding.Left = 2;
				_renderDefault.Style = newStyle;
				_defaultStyle = newStyle ;
				_renderUnderline.Style = newStyle;
				_renderRTF.Style.Padding.Left=3;
				_renderRTF.Style.Padding.Right=3;
			 
			}
		}
		 
		public virtual void SetTitleStyle( Style style )
		{
			// _titleStyle keeps the caller's reference, so calling again with the same object does
			// nothing. The renderer works on a copy with a left padding of 2.
			if( _titleStyle  != style)
			{
				_renderTitle.Style = new Style(   style );
				_titleStyle = style;
				_renderTitle.Style.Padding.Left=2;
			}
		}
		
		public virtual void SetSubTitleStyle( Style style )
		{
			if( _subTitleStyle != style)
			{
				_renderSubTitle.Style = new Style( style  );
				_subTitleStyle = style;
				_renderSubTitle.Style.Padding.Left=2;
			}
		}
		#endregion

		#region Eventhandling
		/// <summary>
		/// Raised by the print document at each new page. The header is redrawn unless the format
		/// is None, which matches RenderStart reserving no header space in that case.
		/// </summary>
		private void NewPageStarted(object sender, System.EventArgs e)
		{
			if( this._format != EnumFormat.None )
				_header.RenderAll();
		}

		private void PageFinishing(object sender, System.EventArgs e)
		{
		}
		#endregion
	}
}
