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
