/*
 * A section that renders its contents into a paged print document. Render rebuilds only when the
 * _dirty flag is set. CreatePrintPages configures the project's shared position builder with this
 * folder's names, border, locked pages and chapter index, then lets the section manager render
 * this section into it. The result is wrapped in a PageDocument whose page count becomes
 * PageCount. Load and Save add an optional named header, and the counter used by CreateIdent, to
 * the base section fields.
 */
using System.Drawing;
using System.Drawing.Printing;
using System.Xml;
using Zennelia.Common;
using Zennelia.Printing;
using AlvaNo.Document.Sections;
using AlvaNo.Document.Sections.Render;
using AlvaNo.Document.Sections.Content;
using AlvaNo.Document.Page;
using AlvaNo.Document.Processor;

namespace AlvaNo.Document.Sections
{
	public class Folder : Section
	{	
		protected Header		_header;
		protected Render.Base		_documentBuilder;
		protected PageDocument		_printDocument;
		protected XmlDocument		_xmlDocument;
		/// <summary>
		/// Next suffix handed out by CreateIdent. It starts at 1 and is saved only once it has
		/// moved past 1, so a missing TopID loads back as 1.
		/// </summary>
		protected int			_topID = 1;

   // --- standard protocol -------------------------------------------------------------
		public Folder( Project project ) : this( project, null, null )
		{
		}
		/// <summary>
		/// New folders get a project-generated ident. The one-argument constructor leaves name and
		/// ident null for Load to fill in.
		/// </summary>
		public Folder( Project project, string name ) : this( project, name, project.CreateIdent( "PART" ) )
		{
		}
		private const string HEADER	= "Header";
		private const string LAYOUT	= "Layout";
		private const string TITLE	= "Title";
		private const string DESCRIPTION= "Description";
		private const string TOPID	= "TopID";

		public Folder( Project project, string name, string ident ) : base( project, name, ident )
       		{
			_printDocument	 = null;
			_documentBuilder = null;
			_xmlDocument	 = null;
			_format		 = EnumFormat.Document;
       		}
   		public override bool   	Load( XmlSection section )
   		{
			bool loaded = base.Load( section );
			if ( loaded )
			{
				string headerName = section.ChildString( HEADER );
				if ( headerName != null )
					_header = _project.Controller.ViewManager.HeaderCollection[headerName];
				_topID = section.ChildInt( TOPID, 1 );
			}
			return loaded;
		}
   		public override void   	Save( XmlSection section )
   		{
			if ( _header != null )
				section.AppendChild( HEADER, _header.Name );
			if ( _topID > 1 )
				section.AppendChild( TOPID, _topID );
			base.Save( section );
		}
   // --- content -------------------------------------------------------------
		public override bool   	Childless
		{
			get{ return true; }
		}
   		public override bool	OnDelete()
   		{
   			return true;
		}
   		public override bool	OnRemove()
   		{
       			return true;
		}
		public override Header	Header
		{
			get
			{
				// Without its own header, the folder uses the project's standard header.
				if ( _header != null )
					return _header;
				return _project.HeaderStandard;
			}
			set{ _header = value; }
		}
		public override PageDocument PrintDocument
		{
			get{ return _printDocument; }
		}
		public override AlvaNo.Document.Sections.Render.Base Builder
		{
			get{ return _documentBuilder; }
		}
		public override bool Render()
		{
			bool result = false;
			// Hidden folders drop their document and count zero pages.
			if ( ! Visible )
			{
				_pageCount = 0;
				_printDocument = null;
			}
			else
			{
				if ( _dirty )
				{
					// RenderTime takes the project's change date. When the header shows the change
					// time, the Dirty property compares the two to detect later changes.
					RenderTime		= _project.DateChanged;
					// _process is reported by InProcess while the rebuild runs and is cleared
					// after it.
					_process		= true;

					Header.ChangeDateTime	= RenderTime;
					CymeRa source	= CreatePrintPages();
					if ( source != null )
					{
						_printDocument		= new PageDocument( source.DefaultPageSettings );
						_printDocument.Pages	= source.Pages;
					}
					else
						_printDocument = null;
					_active		= _printDocument != null;
					_process	= false;
					_display	= true;
				}
				if ( _printDocument != null )
				{
					_pageCount = _printDocument.Pages.Count;
					result	= true;
				}
				else
				{
					_pageCount	= 0;
					_active		= false;
				}
			}
			// The preview is refreshed whenever this is the active section, even when nothing was
			// rebuilt.
			if ( _project.ActiveSection == this )
				_project.SectionManager.ShowPreviewPage( this, -1 );
			_dirty = false;
			return result;
		}
		public override void	Print( PrinterSettings settings )
		{
			// Folders without contents print nothing; otherwise, a missing document is rendered
			// first.
			if ( Empty )
				return;
			if ( _printDocument == null )
				Render();
			if ( _printDocument != null )
			{
				System.Drawing.Printing.Margins margins;
				margins = _printDocument.DefaultPageSettings.Margins;
				// Margins are set to zero for printing and restored afterwards. The colour setting
				// follows the project layout.
				_printDocument.DefaultPageSettings.Margins = new System.Drawing.Printing.Margins(0, 0, 0, 0);
				_printDocument.DefaultPageSettings.Color = _project.Layout.PageSettings.Color;
				_printDocument.PrinterSettings = settings;
				_printDocument.Print();
				_printDocument.DefaultPageSettings.Margins = margins;
			}	
		}
		protected override CymeRa CreatePrintPages()
		{
			_dirty = false;
			if ( Active )
			{
				Render.Position builder = _project.PositionsBuilder;
				_documentBuilder = builder;
				builder.PageBorder	= _project.Layout.PageBorder;
				builder.Section		= this;
				builder.ProjectName	= _project.Name;
				builder.LockedPage	= PagesLocked;
				builder.PositionName	= Name;
				builder.DescriptionName	= Description;
				builder.ChapterIndex	= _project.SectionManager.ChapterIndex( this );
				builder.RenderStart();
				_project.SectionManager.Render( this );
				builder.RenderEnd();
				return builder.PrintDocument;
			}
			return null;
		}
		public override string	CreateIdent()
		{
			// Example: with Ident "A" and _topID 3, the result is "A_3" and the counter becomes 4.
			string s = Ident + "_" + _topID.ToString();
			_topID ++;
			return s;
		}
	}
}
