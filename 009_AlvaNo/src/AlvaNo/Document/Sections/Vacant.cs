/*
 * A placeholder section that reserves pages without producing content. It has no header, print
 * document or builder and starts with one page. Its Render only clears the dirty flag and
 * refreshes the preview when it is the active section.
 */
using Zennelia.Common;
using Zennelia.Printing;
using AlvaNo.Document.Page;

namespace AlvaNo.Document.Sections
{
	public class Vacant : Section
	{
		public Vacant( Project project ) : this( project, null, null )
		{
		}
		public Vacant( Project project, string name ) : this( project, name, project.CreateIdent( "VOID" ) )
		{
		}
		public Vacant( Project project, string name, string ident ) : base( project, name, ident )
       		{
			PageCount		= 1;
		}

		public override bool	OnDelete()
		{
			return true;
		}
		public override bool	OnRemove()
		{
			return true;
		}
		public override bool	Childless
		{
			get{ return false; }
		}
		/// <summary>
		/// Only the getter is overridden, and the setter stays the base one. It skips Section's
		/// header change-time check because Header is null here.
		/// </summary>
		public override bool	Dirty
		{
			get
			{
				return _dirty;
			}
		}
		public override Header	Header
		{
			get{ return null; }
			set{}
		}
		public override PageDocument PrintDocument
		{
			get{ return null; }
		}
		public override AlvaNo.Document.Sections.Render.Base Builder
		{
			get{ return null; }
		}
		public override string	CreateIdent()
		{
			return null;
		}
		protected override CymeRa CreatePrintPages()
		{
			return null;
		}
		public override bool	Render()
		{
			_dirty = false;
			if ( _project.ActiveSection == this )
				_project.SectionManager.ShowPreviewPage( this, -1 );
			return true;
		}
	}
}
