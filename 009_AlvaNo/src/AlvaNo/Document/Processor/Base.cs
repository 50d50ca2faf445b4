/*
 * Supplies the default behaviour of a tree-item processor. It keeps the controller, a command
 * holder and a data object, answers command queries, and creates new sections. Most command
 * handlers are empty, so subclasses override only what they support. Create asks the user through
 * a dialog and adds a Folder or Vacant section to the section manager, either appended or inserted
 * at the tree's current row. It then hands the new section to the task manager for rendering;
 * CreateRTFFile is the shared step that builds an RTF-backed folder.
 */
using System;
using System.Drawing;
using System.IO;
using System.Collections;
using C1.Win.C1FlexGrid;
using C1.Win.C1Command;
using Zennelia.DB;
using Zennelia.Common;
using Zennelia.Controls;
using Zennelia.Printing;
using AlvaNo.Common.Dialog;
using AlvaNo.Common.Processor;
using AlvaNo.Document.Page;
using AlvaNo.Document.Sections;
using AlvaNo.Document.Sections.Content;
using AlvaNo.Document.Dialog;

namespace AlvaNo.Document.Processor
{
	public abstract class Base : ICommand
	{
    // --- attributes ----------------------------------------------------------------------
		protected Controller           _controller;
		protected CommandHolder        _commandHolder;
		protected bool                 _valid;
		protected object               _data;
		protected int                  _location;
     // --- delegation ----------------------------------------------------------------------
        public abstract EnumObject	ObjectType { get; }
	// --- construction ----------------------------------------------------------------------
		public Base( Controller controller, object data )
		{
			_commandHolder	= new CommandHolder( controller.Commands );
			_controller	= controller;
			// Valid is fixed here: a processor built with null data stays invalid even if Data is
			// set later.
			_valid		= data != null;
			_data		= data;
			_location	= 0;
		}
	// --- für standard untypisierte Sections -------------------------------------------	
        public virtual object		Data
        {
            get{ return _data; }
            set{ _data = value; }
        }
        public bool		        Valid
        {
			get{ return _valid; }
        }
	// --- Commanding ---------------------------------------------------------------------
		public virtual bool		IsActive()
		{
			return true;
		}
		public virtual bool		IsChapter()
		{
			return false;
		}
		public virtual bool		IsSection()
		{
			return false;
		}
		public virtual bool		IsContent()
		{
			return false;
		}
		public virtual bool		IsVisible()
		{
			return true;
		}
		public virtual bool		IsLocked()
		{
			// Returns locked by default, which leaves the Visible command disabled in CanCommand
			// unless a subclass overrides this.
			return true;
		}
		public virtual bool		IsMoveable()
		{
			return true;
		}
		/// <summary>
		/// Default answers: Lock and Visible also set the command's check mark. Import is always
		/// enabled, Visible is enabled only when the item is not locked, and every other command is
		/// disabled.
		/// </summary>
		public virtual bool		CanCommand( C1Command command, object commandKey )
		{
			bool result = false;
			EnumCommand eCommand = (EnumCommand)commandKey;
			switch ( eCommand )
			{
				case	EnumCommand.Lock:
					command.Checked = IsLocked();
					result = true;
					break;
				case	EnumCommand.Import:
					result = true;
					break;
				case	EnumCommand.Visible:
					command.Checked	= IsVisible();
					result		= ! IsLocked();
					break;
			}
			return result;
		}
		public virtual Image		Icon
		{
			get{ return null; }
		}
		public virtual void		UpdateUI()
		{
			_commandHolder.UpdateUI( this );
		}
		public virtual SortedList	Commands
		{
			get { return _commandHolder.Commands; }
			set { _commandHolder.Commands = value; }
		}
		public bool              	MultiSelected
		{
			get { return _commandHolder.MultiSelected; }
            set { _commandHolder.MultiSelected = value; }
		}
	// --- commanding standards ------------------------------------------------------------
		public virtual void        	Edit()
		{
		}
		public virtual void	  	Delete()
		{
		}
		public virtual void		Rename()
		{
		}
		public virtual int		Location
		{
			get { return _location; }
			set { _location = value; }
		}
	// --- commanding default --------------------------------------------------------------
		public virtual void		Duplicate()
		{
			return;
		}
		public virtual void		Export( EnumDest destination )
		{
			return;
		}
		public virtual void		Import( AlvaNo.Common.Processor.Source source )
		{
			// The import runs through a processor for the project's database record. Only a
			// non-null imported position becomes a new position in the controller.
			AlvaNo.Common.Processor.Project p = new AlvaNo.Common.Processor.Project( _controller.Project.DBProject );
			Zennelia.DB.Position position = p.Import( source );
			if ( position != null )
				_controller.CreatePosition( position, false );
			return;
		}
		public virtual void		Create( EnumCreate type, bool append )
		{
			Sections.Section section = null;
			switch ( type )
			{
				case EnumCreate.RtfFile:
				{	
					System.Windows.Forms.OpenFileDialog dlg = new System.Windows.Forms.OpenFileDialog();
					dlg.Filter = "RTF-Dateien|*.rtf";
					// The dialog starts in the folder remembered in the profile and falls back to
					// the data path.
					dlg.InitialDirectory = MainFrame.Profile.Load( "Path", "Insert", Zennelia.Environment.DataPath );
					if ( dlg.ShowDialog() == System.Windows.Forms.DialogResult.OK )
					{
						section = CreateRTFFile( dlg.FileName, "Freie Position", append );
						// The chosen file's full path is written back to the profile under the
						// same keys.
						string path = Path.GetFullPath( dlg.FileName );
						MainFrame.Profile.Save( "Path", "Insert", path, append );
					}
					break;
				}
				case EnumCreate.RtfNew:
				{
					// A new RTF is edited in a temporary file that uses the project's page
					// settings and the Standard style font. It becomes a section only if the
					// editor returns OK and the file exists, and it is deleted after the section
					// has been built from it.
					string file = Zennelia.Common.Facilities.CreateTmpFileName( "~Tmp", ".rtf" );
					Project project = _controller.Project;
					RTFEditor rtfEditor = new RTFEditor();
					rtfEditor.PageSettings	= project.Layout.PageSettings;
					rtfEditor.FileName = file;
					Style style = project.Layout.Styles[ Layout.Standard] as Style;
					rtfEditor.SetFont( style.Font );
					if ( rtfEditor.ShowDialog() == System.Windows.Forms.DialogResult.OK && File.Exists( file ) )
					{
						section = CreateRTFFile( file, "Freie Position", append );
						File.Delete( file );
					}
					break;
				}
				case EnumCreate.Vacant:
				{
					EmptyPages view = new EmptyPages();
					if ( view.ShowDialog() == System.Windows.Forms.DialogResult.OK )
					{
						AlvaNo.Document.Sections.Manager manager = _controller.Project.SectionManager;
						// The current tree row is read before the insert, because in non-append
						// mode the new section is placed at that row.
						int row = manager.TreeControl.Row;
						AlvaNo.Document.Sections.Vacant vacant = new AlvaNo.Document.Sections.Vacant ( _controller.Project, view.SectionName );
						vacant.Description = view.Description;
						vacant.PageCount   = view.CountPages;
						vacant.Format      = view.Format;
						// Append has no result to check, so insert starts true. Insert may return
						// false, and then the vacant section is neither added to the project nor
						// rendered.
						bool insert = true;
						if ( append )
						{
							manager.Append( vacant );
						}
						else
						{
							insert = manager.Insert( vacant, vacant.Name, row );
						}
						if ( insert )
						{
							_controller.Project.Add( vacant );
							manager.TreeControl.Invalidate( true );
							section = vacant;
						}
					}
					break;
				}
				case EnumCreate.Image:
				{
					break;
				}
			}
			// Any section created above, RTF or vacant, is queued for rendering. The image case
			// and cancelled dialogs leave section null.
			if ( section != null )
				_controller.Project.TaskManager.Render( section, true, true );
			return;
		}
		public virtual void		Archiv()
		{
		}
		public virtual void		Lock()
		{
		}
		public virtual void		Visible()
		{
		}
		public virtual void		Print()
		{
		}
		public virtual void		Property()
		{
		}
	// --- local ---------------------------------------------------------------------------
		protected Sections.Section	CreateRTFFile( string sourcePath, string caption, bool append )
		{
			// Creates a Folder titled with caption, places it the same way Create places a vacant
			// section, and gives it one RTF content read from sourcePath as its default content.
			// Returns null when the manager refuses the insert, so Create skips rendering.
			// Afterwards the tree row is set back to the remembered row and the tree is repainted.
			Sections.Section result = null;                 
			AlvaNo.Document.Sections.Manager manager = _controller.Project.SectionManager;
			int row = manager.TreeControl.Row;
			Sections.Folder section = new Sections.Folder( _controller.Project, caption );
			bool insert = true;
			if ( append )
			{
				manager.Append( section );
			}
			else
			{
				
				insert = manager.Insert( section, section.Name, row );
			}
			if ( insert )
			{
				AlvaNo.Document.Sections.Content.RTF content = new AlvaNo.Document.Sections.Content.RTF( section, caption );
				content.SetRtfSource( sourcePath );
				section.Contents.Default = content;
				section.Valid = true;
				manager.TreeControl.Row = row;
				manager.TreeControl.Invalidate( true );
				result = section;
			}
			return result;
		}
	}
}
