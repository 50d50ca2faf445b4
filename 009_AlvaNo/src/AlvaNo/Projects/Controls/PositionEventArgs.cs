/*
 * Event data that carries one database position, set in the constructor and exposed read-only.
 */
using System;

namespace AlvaNo.Projects.Controls
{
	public class PositionEventArgs : EventArgs
	{
		Zennelia.DB.Position _dbPosition;

		public PositionEventArgs(Zennelia.DB.Position dbPosition) 
		{
			_dbPosition = dbPosition;
		}

		public Zennelia.DB.Position DBPosition
		{
			get
			{
				return _dbPosition;
			}
		}
	}
}
