/*
 * Base command handling for document sections, working on _data as a Sections.Section. CanCommand
 * lets lock, visibility and import follow the base rules and allows every other command only on an
 * unlocked section. Rename, Lock and Delete act on the section and then update the project: a
 * rename refreshes the title and marks the project modified, and a deletion removes the section
 * and reflows the pages.
 */
using System.Windows.Forms;
using C1.Win.C1Command;
using AlvaNo.Common.Dialog;

namespace AlvaNo.Document.Processor
{
	/// <summary>
	/// Bearbeitet einen Abschnitt des Dokuments (Position, Verzeichnis, Ordner, Leerseiten):
	/// gemeinsame Befehle Umbenennen, Entfernen, Sperren und Sichtbarkeit.
	/// </summary>
	public class Section : Base
	{
		public Section(Controller controller) : base(controller, null)
		{
		}

		public Section(Controller controller, Sections.Section section) : base(controller, section)
		{
		}

		public override EnumObject ObjectType
		{
			get { return EnumObject.Section; }
		}

		/// <summary>der bearbeitete Abschnitt</summary>
		public Sections.Section SectionData
		{
			get { return _data as Sections.Section; }
		}

		public override bool IsSection()
		{
			return true;
		}

		public override bool IsVisible()
		{
			return SectionData != null && SectionData.Visible;
		}

		public override bool IsLocked()
		{
			return SectionData != null && SectionData.Locked;
		}

		public override bool IsMoveable()
		{
			return SectionData != null && SectionData.Movable;
		}

		/// <summary>
		/// Sperren, Sichtbar und Importieren wie jede Zeile; die übrigen Befehle, solange der Abschnitt nicht gesperrt ist
		/// </summary>
		public override bool CanCommand(C1Command command, object commandKey)
		{
			switch ((EnumCommand)commandKey)
			{
				case EnumCommand.Lock:
				case EnumCommand.Visible:
				case EnumCommand.Import:
					return base.CanCommand(command, commandKey);
			}
			// Also false when there is no section data at all.
			return SectionData != null && !SectionData.Locked;
		}

		public override void Edit()
		{
			// For a plain section, editing means showing its properties.
			Property();
		}

		public override void Print()
		{
			Print(_controller, SectionData);
		}

		public override void Rename()
		{
			Sections.Section section = SectionData;
			// Both name fields start with the current name, so OK without typing passes the same
			// name to Rename.
			RenameDialog dlg = new RenameDialog(EnumRename.Position);
			dlg.CurrentName = section.Name;
			dlg.NewName = section.Name;
			if (dlg.ShowDialog() == DialogResult.OK)
			{
				section.Rename(dlg.NewName);
				_controller.Project.SectionManager.UpdateTitle(section);
				_controller.Project.SetModified();
			}
		}

		public override void Delete()
		{
			Sections.Section section = SectionData;
			string msg = string.Format("Der markierte Abschnitt \"{0}\" wird aus dem Dokument entfernt.", section.Name);
			// The second button, No, is the default, so pressing Enter keeps the section.
			if (MessageBox.Show(msg, "AlvaNo", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.Yes)
			{
				_controller.Project.SectionManager.Remove(section);
				_controller.Project.TaskManager.ReflowPages();
			}
		}

		/// <summary>
		/// druckt einen Abschnitt: der Druckdialog beginnt mit seiner ersten Seite
		/// </summary>
		public static void Print(Controller controller, Sections.Section section)
		{
			controller.CmdPrintPage(section, 0);
		}

		public override void Lock()
		{
			Sections.Section section = SectionData;
			// Unlike Position, which passes locking to the database side, this toggles the
			// section's own Locked flag and marks the project modified.
			section.Locked = !section.Locked;
			_controller.Project.SetModified();
		}
	}
}
