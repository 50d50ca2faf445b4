/*
 * Edits and controls RTF content items. EditDialog opens the content's file in an RTF editor set
 * up with the project's page settings and standard font. On OK it marks the owning section changed
 * and queues re-rendering of both the section and the project index. CanCommand decides which menu
 * commands such an item allows, and passes unlisted commands on to ContentFL.
 */
using System;
using C1.Win.C1Command;
using Zennelia.Controls;
using Zennelia.Printing;
using AlvaNo.Common;
using AlvaNo.Document.Page;
using AlvaNo.Document.Sections;
using AlvaNo.Document.Sections.Content;

namespace AlvaNo.Document.Processor
{
	public class ContentRTF : ContentFL
	{
		public ContentRTF(Controller controller, Sections.Section parent, string ident) : base(controller, parent, ident)
		{
		}

		public ContentRTF(Controller controller, Sections.Content.Base content) : base(controller, content)
		{
		}

		/// <summary>
		/// Returns true only when the editor closes with OK. Folder.Edit relies on this to decide
		/// whether to mark the project modified.
		/// </summary>
		public static bool EditDialog(Sections.Content.RTF contentRTF)
		{
			bool        result = false;
			Sections.Section  section = contentRTF.Section;

			RTFEditor rtfEditorDialog   = new RTFEditor();
			rtfEditorDialog.PageSettings = section.Project.Layout.PageSettings;
			rtfEditorDialog.OpenFile(contentRTF.PathAndFile());

			Style    style =  section.Project.Layout.Styles[ Layout.Standard ] as Style;
			rtfEditorDialog.SetFont(style.Font);

			if( rtfEditorDialog.ShowDialog() == System.Windows.Forms.DialogResult.OK )
			{
				// The section is re-rendered first, and then the index is marked dirty and
				// rendered, so the index picks up the section's new content.
				section.ChangeTime = DateTime.Today;

				section.Dirty              = true;
				section.Modified           = true;
				section.Project.TaskManager.Render(section, false, true);
				section.Project.Index.Dirty = true;
				section.Project.TaskManager.Render(section.Project.Index, false, false);
				result      = true;
			}
			return result;
		}

		public override EnumObject ObjectType
		{
			get
			{
				return EnumObject.ContentRTF;
			}
		}

		public override void Edit()
		{
			// The cast throws if _data is not an RTF content object.
			EditDialog((Sections.Content.RTF)_data);
		}

		public override bool CanCommand(C1Command command, object commandKey)
		{
			// A locked section disables every command for its content, including those the base
			// class would allow.
			if( Content.Section.Locked )
				return false;

			// Unboxing to EnumCommand throws if commandKey is not of that enum type.
			EnumCommand cmdEnum = (EnumCommand)commandKey;
			bool        enabled = false;

			switch( cmdEnum )
			{
				case EnumCommand.Delete :
					enabled = true;
					break;

				case EnumCommand.Edit :
					enabled = true;
					break;
                case EnumCommand.Print :
                    enabled = true;
                    break;
                case EnumCommand.Rename:
					enabled = true;
					break;
				case EnumCommand.Visible :
					enabled = true;
					break;
				// These four cases fall through to the break with enabled still false, so they are
				// disabled here rather than deferred to the base class.
				case EnumCommand.Archiv :
				case EnumCommand.Duplicate :
				case EnumCommand.Lock :
				case EnumCommand.Property :
					break;
				
				default :
					enabled = base.CanCommand(command, commandKey);
					break;
			}
			return enabled;
		}
	}
}
