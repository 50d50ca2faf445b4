namespace AlvaNo.Document.Processor
{
	/// <summary>
	/// Bearbeitet das Inhaltsverzeichnis des Dokuments; es wird bei jeder Änderung neu erstellt
	/// und lässt sich weder umbenennen noch sperren.
	/// </summary>
	public class Index : Section
	{
		public Index(Controller controller, Sections.Section parent, string ident)
			: base(controller)
		{
			_data = _controller.Project[ident];
		}

		public Index(Controller controller, Sections.Section section)
			: base(controller, section)
		{
		}

		public override EnumObject ObjectType
		{
			get { return EnumObject.Index; }
		}

		public override bool IsLocked()
		{
			return false;
		}

		/// <summary>bietet nur an, was das Verzeichnis ausführt: Bearbeiten (neu erstellen), Einfügen und Drucken</summary>
		public override bool CanCommand(C1.Win.C1Command.C1Command command, object commandKey)
		{
			switch ((EnumCommand)commandKey)
			{
				case EnumCommand.Rename:
				case EnumCommand.Delete:
				case EnumCommand.Lock:
				case EnumCommand.Visible:
				case EnumCommand.Property:
					base.CanCommand(command, commandKey);	// die Häkchen von Sperren und Sichtbar
					return false;
			}
			return base.CanCommand(command, commandKey);
		}

		public override void Rename()
		{
		}

		public override void Lock()
		{
		}

		/// <summary>erstellt das Verzeichnis neu</summary>
		public override void Edit()
		{
			Sections.Section section = SectionData;
			section.Dirty = true;
			_controller.Project.TaskManager.Render(section, true, true);
		}
	}
}
