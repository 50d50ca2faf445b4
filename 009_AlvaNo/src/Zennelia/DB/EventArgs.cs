/*
 * Carries an Action together with the Project it affects and, when one is given, a Position.
 */
using System;

namespace Zennelia.DB
{
	/// <summary>
	/// Summary description for EventArgs.
	/// </summary>
	public class EventArgs : System.EventArgs
	{
		private Action _action;
		private Project _dbProject;
		private Position _dbPosition;

		public EventArgs(Action action, Position dbPosition)
		{
			_action = action;
			_dbPosition = dbPosition;
			// Takes the project from the position, so dbPosition must not be null here.
			_dbProject = _dbPosition.Project;
		}
		public EventArgs(Action action, Project dbProject)
		{
			_action = action;
			// Events about a whole project carry no Position, so handlers must check for null.
			_dbPosition = null;
			_dbProject = dbProject;
		}
		public Action Action{get{return _action;}}
		public Project Project{get{return _dbProject;}}
		public Position Position{get{return _dbPosition;}}
	}
}
