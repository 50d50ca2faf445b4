/*
 * Processor for a named tree branch whose data object is the name string itself. Renaming also
 * writes the new name into the first column of the branch's tree row and marks the project
 * modified.
 */
using C1.Win.C1FlexGrid;
using AlvaNo.Common.Processor;
using AlvaNo.Document.Processor;
using AlvaNo.Document.Sections;
using AlvaNo.Document.Sections.Content;

namespace AlvaNo.Document.Processor
{
	public class Branch : Base
	{
		// --- construction ------------------------------------------------------------------
		public Branch( Controller controller, AlvaNo.Document.Sections.Section parent, string ident ) : this( controller, ident )
		{
		}
		/// <summary>
		/// Passing null to the base leaves Valid false; the name is stored in _data afterwards.
		/// </summary>
		public Branch( Controller controller, string name ) : base( controller, null )
		{
			_data		= name;
		}

	// --- Branch -----------------------------------------------------------------------
		public override EnumObject ObjectType
		{
			get{ return EnumObject.Branch; }
		}

		public string Name
		{
			get	{ return _data as string; }
			set
			{
				_data = value;
				AlvaNo.Document.Sections.Manager manager	= _controller.Project.SectionManager;  
				int row			= manager.RowFromProcessor( this );
				// Only rows above 0 are updated. Any other result leaves the grid and the
				// project's modified state untouched.
				if ( row > 0 )
				{
					(manager.TreeControl as C1FlexGrid)[row, 0] = value;
					_controller.Project.SetModified();
				}
			}
		}
	}
}
