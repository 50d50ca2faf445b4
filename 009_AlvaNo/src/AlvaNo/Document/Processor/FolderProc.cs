/*
 * Provides the tree-node processors for folders and for the content items inside sections. Folder
 * shares one static icon for all folder nodes, set through SetIcon. Its Edit reuses
 * ContentRTF.EditDialog on the folder's default RTF content, and its Property applies the folder
 * dialog. ContentFL wraps a Sections.Content.Base held in _data. It inserts RTF files or new RTF
 * text next to the selected item through the section manager and handles delete, rename,
 * visibility and format. After each change it sets the section's Dirty or Modified flags and asks
 * the task manager to render again.
 */
using System.Drawing;
using System.Windows.Forms;
using C1.Win.C1Command;
using AlvaNo.Common.Dialog;
using AlvaNo.Document.Dialog;
using AlvaNo.Document.Page;
using AlvaNo.Document.Sections;
using Zennelia.Controls;
using Zennelia.Printing;

namespace AlvaNo.Document.Processor
{
	public class Folder : Section
	{
		/// <summary>
		/// Static, so one call to SetIcon changes the icon of every folder node at once.
		/// </summary>
		static Image _treeIcon     = null;

		public Folder(Controller controller, Sections.Section parent, string ident) : base(controller)
		{
			// The section is looked up in the project by ident; the parent argument is not
			// consulted.
			_data = _controller.Project[ident];
		}

		public Folder(Controller controller, Sections.Section folder) : base(controller, folder)
		{

		}

		public Folder(Controller controller) : base(controller)
		{

		}

		public static void SetIcon(Image icon)
		{
			_treeIcon = icon;
		}


		public override EnumObject ObjectType
		{
			get
			{
				return EnumObject.Folder;
			}
		}

		public override Image Icon
		{
			get
			{
				return _treeIcon;
			}
		}

		public override void Edit()
		{
			Sections.Folder folder = (Sections.Folder)Data;
			// The folder's default content must be an RTF item, or the cast throws.
			Sections.Content.RTF rtf = (Sections.Content.RTF)folder.Contents.Default;
			if( ContentRTF.EditDialog(rtf) )
			{
				_controller.Project.SetModified();
			}
		}

		public override bool CanCommand(C1Command command, object commandKey)
		{
			EnumCommand cmdEnum = (EnumCommand)commandKey;
			bool        enabled = !SectionData.Locked;
			
			switch( cmdEnum )
			{
				case EnumCommand.Property :
					// Property depends only on the folder being movable, whatever its lock state;
					// every other command is decided by the base class.
					enabled = SectionData.Movable;
				break;
				default :
					enabled = base.CanCommand(command, commandKey);
				break;
			}
			return enabled;
		}

		public override void Property()
		{
			Sections.Folder folder      = (Sections.Folder)_data;
			FolderProperty folderProperty = new FolderProperty(folder);

			if( folderProperty.ShowDialog() == DialogResult.OK )
			{
				// Nothing is marked dirty or re-rendered unless UpdateFolder reports a change.
				if( folderProperty.UpdateFolder(folder) )
				{
					folder.Dirty = true;
					folder.Project.SectionManager.UpdateTitle(folder);
					folder.Project.TaskManager.Render(folder, true, false);
				}
			}
		}
	}


	public class ContentFL : Base
	{
		protected    int   _tableRow = -1;

		/// <summary>
		/// With a null parent, _data stays null. Of the members below, only IsVisible checks for
		/// that; the others dereference Content directly.
		/// </summary>
		public ContentFL(Controller controller, Sections.Section parent, string ident) : base(controller, null)
		{
			if( parent != null )
			{
				_data = parent.Contents[ident];
			}
			else
			{
				_data = null;
			}
		}

		public ContentFL(Controller controller, Sections.Content.Base content) : base(controller, content)
		{

		}

		public Sections.Content.Base Content
		{
			get
			{
				return (Sections.Content.Base )_data;
			}
		}

		/// <summary>
		/// Inserts a new RTF item at the tree row of the current content and links it to that
		/// content through Sibling. Returns null, with nothing added to the section, when the
		/// manager rejects the insert.
		/// </summary>
		protected Sections.Content.RTF InsertRTF(string sourcePath, string name)
		{
			Sections.Section  section = Content.Section;
			Project      project = section.Project;
			Sections.Manager mgr      = project.SectionManager;

			int             row     = mgr.RowFromContent(Content); 
			Sections.Content.RTF rtf     = new Sections.Content.RTF(section, name);
			rtf.SetRtfSource(sourcePath);

			if( mgr.Insert(rtf, name, row) )
			{
				rtf.Sibling = Content.Ident;
				section.Contents.Add(rtf);
				section.Dirty              = true;
				section.Modified           = true;
				project.TaskManager.Render(section, true,true);

				// Puts the tree selection back on the original row and repaints, since the insert
				// shifts rows below it.
				mgr.TreeControl.Row            = row;
				mgr.TreeControl.Invalidate(true);

				project.SetModified();
				return rtf;
			}
			return null;
		}


		public override bool IsContent()
		{
			return true;	
		}

		public override bool IsVisible()
		{
			if( Content == null )
				return false;
			return Content.Visible;
		}

		public override bool IsActive()
		{
			return Content.Active;
		}

		public override bool IsLocked()
		{
			return Content.Section.Locked;
		}

		public override EnumObject ObjectType
		{
			get
			{
				return EnumObject.ContentFL;
			}
		}	
	
		public override void Delete()
		{
			string msg = string.Format("Der markierte Abschnitt \"{0}\" wird gelöscht.", Content.Name);
			// Button2 makes "No" the default, so pressing Enter does not delete.
			DialogResult result = MessageBox.Show(msg, "AlvaNo", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
			if( result == DialogResult.Yes )
			{
				_controller.Project.SectionManager.Delete(Content);
				_controller.Project.TaskManager.Render(Content.Section, true, true);
			}
		}
		
		public override void Rename()
		{
			RenameDialog dlg = new RenameDialog(EnumRename.Content);
			dlg.CurrentName = Content.Name;
			dlg.NewName     = Content.Name;

			if( dlg.ShowDialog() == DialogResult.OK )
			{
				Sections.Manager mgr = _controller.Project.SectionManager;
            			// The new name is applied even when it equals the old one; the tree title
            			// is refreshed afterwards.
            			Content.Rename(dlg.NewName);
				mgr.UpdateTitle(Content);
			}
		}

		public override void Create(EnumCreate type, bool append)
		{
			switch (type)
			{
				case EnumCreate.RtfFile:
				{
					OpenFileDialog dlg = new OpenFileDialog();

					dlg.Filter  = "RTF-Dateien|*.rtf";
					// Starts in the last directory used for inserts and falls back to the temp
					// path the first time.
					dlg.InitialDirectory = MainFrame.Profile.Load("Path", "Insert", System.IO.Path.GetTempPath());

					if( dlg.ShowDialog() == DialogResult.OK )
					{
						string name = System.IO.Path.GetFileNameWithoutExtension(dlg.FileName);
						InsertRTF(dlg.FileName, name);
						// The directory is saved whether or not InsertRTF succeeded.
						MainFrame.Profile.Save("Path", "Insert", System.IO.Path.GetDirectoryName(dlg.FileName), false);
					}
					break;
				}
				case EnumCreate.RtfNew:
				{
					Project      project = Content.Section.Project;
					Style        style   = project.Layout.Styles[Layout.Standard] as Style;
					// The editor writes into this temp file. Insertion happens only if the file
					// exists after OK, so closing without saving inserts nothing.
					string       fileName = Zennelia.Common.Facilities.CreateTmpFileName("~Tmp", ".rtf");

					RTFEditor rtfEditorDialog   = new RTFEditor();
					rtfEditorDialog.PageSettings = Content.Section.Project.Layout.PageSettings;	
					rtfEditorDialog.SetFont(style.Font);
					rtfEditorDialog.FileName = fileName;

					if( rtfEditorDialog.ShowDialog() == DialogResult.OK )
					{
						if( System.IO.File.Exists(fileName) )
						{
							this.InsertRTF(fileName, "freier Text");
							// The temp file is deleted right after insertion, so anything that
							// later reads the source path finds it gone.
							System.IO.File.Delete(fileName);
						}
					}
					break;
				}
			}

		}

		public override void Export(Common.Processor.EnumDest destination)
		{
		}

		public override void Visible()
		{
			// Toggles the stored state through the manager, then sets the command's check mark
			// from the resulting Visible value.
			_controller.Project.SectionManager.SetState(Content, !Content.Visible);

			C1Command cmdCheck = _commandHolder.Command(EnumCommand.Visible);
			cmdCheck.Checked = Content.Visible;
		}


		public override void Print()
		{
			// Prints the whole owning section, not just this item.
			Section.Print(_controller, Content.Section);
		}

		public override bool CanCommand(C1Command command , object commandKey)
		{
			EnumCommand cmdEnum = (EnumCommand)commandKey;
			bool        enabled = false;

			switch( cmdEnum )
			{
				case EnumCommand.InsertNew   :
				case EnumCommand.InsertFile  :
				case EnumCommand.InsertVacant:
				{
					enabled = true;
					break;
				}
				case EnumCommand.Lock :
				{
					// Lock is never enabled for content, but its check mark mirrors the owning
					// section's lock.
					command.Checked = IsLocked();
					enabled = false;
					break;
				}
                case EnumCommand.Print: enabled = true; break;
                case EnumCommand.Property:
                    enabled = true;
                    break;
				// These commands stay disabled for plain content; ContentRTF enables several of
				// them for RTF items.
				case EnumCommand.Archiv:
				case EnumCommand.Delete:
				case EnumCommand.Duplicate:
				case EnumCommand.Edit:
				case EnumCommand.Rename:
					break;
                default:
					enabled = base.CanCommand(command, commandKey);
				break;
			}
			return enabled;
		}

		public override void Property()
		{
			FLContent contentDlg = new  FLContent();
			contentDlg.Format = Content.Format;
			contentDlg.Title  = Content.Name;

			if( contentDlg.ShowDialog() == DialogResult.OK )
			{
				Content.Format     = contentDlg.Format;

				// Only contents of a Position section are re-rendered; for any other section the
				// new format is stored but nothing is redrawn.
				Sections.Position position = Content.Section as Sections.Position;
				if( position != null )
				{
					position.Dirty = true;
					position.Project.TaskManager.Render(position, true, true);
				}
			}
		}

	}

}
