namespace AlvaNo.Common
{
	/// <summary>
	/// Ereignisdaten mit dem betroffenen Projekt (null: keines gewählt)
	/// </summary>
	public class ProjectEventArgs : System.EventArgs
	{
		private Zennelia.DB.Project _project;

		public ProjectEventArgs(Zennelia.DB.Project project)
		{
			_project = project;
		}

		public Zennelia.DB.Project Project
		{
			get { return _project; }
		}
	}
}
