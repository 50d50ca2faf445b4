/*
 * Processor for a chapter branch in the section tree. It enables the insert, delete and rename
 * commands on top of the Base defaults and renames through a dialog and the inherited Name setter.
 * On delete, it removes every child section from the section manager and then the chapter's tree
 * node, after the user confirms.
 */
using System;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using C1.Win.C1Command;
using AlvaNo.Common.Dialog;
using AlvaNo.Common.Processor;
using AlvaNo.Document.Processor;
using AlvaNo.Document.Sections;
using AlvaNo.Document.Sections.Content;

namespace AlvaNo.Document.Processor
{
	public class Chapter : Branch
	{
		// --- construction ------------------------------------------------------------------
		public Chapter( Controller controller, AlvaNo.Document.Sections.Section parent, string ident ) : base( controller, parent, ident )
		{
		}
		public Chapter( Controller controller, string name ) : base( controller, name )
		{
		}

	// --- Chapter ---------------------------------------------------------------------
		public override bool	IsChapter()
		{
			return true;
		}

		public override EnumObject ObjectType
		{
			get{ return EnumObject.Chapter; }
		}
		#region UI
		public override bool	CanCommand( C1Command command, object commandKey )
		{	
			EnumCommand eCommand = (EnumCommand)commandKey;
			bool result;
			switch ( eCommand )
			{
				case EnumCommand.InsertNew:
				case EnumCommand.InsertFile:
				case EnumCommand.InsertVacant:
					result = true;
					break;
				case EnumCommand.Delete:
					result = true;
					break;
				case EnumCommand.Rename:
					result = true;
					break;
				default:
					result = base.CanCommand( command, commandKey );
					break;
			}
			return result;
		}    
		public override void Rename()
		{
			RenameDialog dlg = new RenameDialog( EnumRename.Chapter );
			dlg.CurrentName = Name;
			dlg.NewName = Name;
			if ( dlg.ShowDialog() == DialogResult.OK )
				Name = dlg.NewName;
			return;
		}
		public override void Delete()
		{
			AlvaNo.Document.Sections.Manager manager = _controller.Project.SectionManager;  
			int row = manager.RowFromProcessor( this );
			C1FlexGrid grid = manager.TreeControl;
			// Row 0, or a processor not found in the tree, means nothing is deleted.
			if ( row > 0 )
			{
				Section section;
				bool delete = false;
				C1.Win.C1FlexGrid.Node node = grid.Rows[row].Node;
				if ( node.Children > 0 )
				{
					bool locked = false;
					// A single locked child blocks the whole delete; the loop still visits every
					// child.
					for ( C1.Win.C1FlexGrid.Node i = node.GetNode( NodeTypeEnum.FirstChild ); i != null; i = i.GetNode( NodeTypeEnum.NextSibling ) )
					{
						section = (Section)i.Row.UserData;
						if ( section.IsLocked() )
							locked = true;
					}	
					string text = "Das Kapitel enthält " + node.Children + " Positionen.\n";
					if ( locked )
					{
						text += "Mindestens eine davon ist gelocked\nDas Kapitel desshalb nicht gelöscht werden!";
						System.Windows.Forms.MessageBox.Show(_controller.ViewPage, text, "Fehler", 
							MessageBoxButtons.OK, MessageBoxIcon.Stop);
						return;
					}
					else
					{
						text += "Sollen die Positionen archiviert und das Kapitel dann gelöscht werden ?";
						DialogResult choice = MessageBox.Show(_controller.ViewPage, text, "Warnung", 
							MessageBoxButtons.YesNo, MessageBoxIcon.Warning);
						if ( choice == DialogResult.Yes )
						{
							// Children are removed from last to first. The previous sibling is
							// fetched before each Remove so the walk can continue once the current
							// node is gone.
							for ( C1.Win.C1FlexGrid.Node i = node.GetNode( NodeTypeEnum.LastChild ); i != null; )
							{
								C1.Win.C1FlexGrid.Node n = i.GetNode( NodeTypeEnum.PreviousSibling );
								section = (Section)i.Row.UserData;
								manager.Remove( section.SectionData  );
								i = n;
							}
							delete = true;
						}
					}
				}
				else
				{
					// An empty chapter is deleted without asking.
					delete = true;
				}
				if ( delete )
				{
					// Before the node is removed, the selection moves to the row above it. That is
					// the previous sibling, or that sibling's last child when it is an expanded
					// chapter with children. With no previous sibling, the selection is left as it
					// is.
					C1.Win.C1FlexGrid.Node oldNode = node.GetNode( NodeTypeEnum.PreviousSibling ); 
					if ( oldNode != null )
					{
						Base dumpObject = oldNode.Row.UserData as Base;
						if ( dumpObject.IsChapter() && (oldNode.Children > 0) && oldNode.Expanded )
							oldNode = oldNode.GetNode( NodeTypeEnum.LastChild );  
						grid.Row = oldNode.Row.Index;
					}						
					node.RemoveNode();
				}	
			}
		}
		#endregion
	}
}
