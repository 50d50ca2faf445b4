/*
 * Handles a document entry whose data is a Sections.Position by passing editing, properties,
 * locking and export to an AlvaNo.Common.Processor.Position built around the entry's database
 * position. Both constructors call Connect once _data is set, so the processor is always created,
 * though with a null database position when the data is not a position.
 */
using System.Drawing;
using C1.Win.C1Command;

namespace AlvaNo.Document.Processor
{
	/// <summary>
	/// Bearbeitet eine Position des Dokuments: Bearbeiten startet ihr FL-Programm,
	/// Eigenschaften und Sperren gehen an die Position in der Datenbank.
	/// </summary>
	public class Position : Section
	{
		private AlvaNo.Common.Processor.Position _dbProcessor;

		public Position(Controller controller, Sections.Section parent, string ident)
			: base(controller)
		{
			_data = _controller.Project[ident];
			Connect();
		}

		public Position(Controller controller, Sections.Position position)
			: base(controller, position)
		{
			Connect();
		}

		private void Connect()
		{
			Sections.Position position = _data as Sections.Position;
			_dbProcessor = new AlvaNo.Common.Processor.Position(position != null ? position.DBPosition : null);
		}

		public override EnumObject ObjectType
		{
			get { return EnumObject.Position; }
		}

		/// <summary>Symbol des Programms der Position</summary>
		public override Image Icon
		{
			get
			{
				Sections.Position position = _data as Sections.Position;
				if (position == null || position.DBPosition == null)
					return null;
				// The small image of the program named by the position's PrgKey.
				return MainFrame.ProgramList.ImageSmall(position.DBPosition.PrgKey);
			}
		}

		public override void Edit()
		{
			_dbProcessor.Edit();
		}

		public override void Property()
		{
			_dbProcessor.ShowProperty();
		}

		public override void Lock()
		{
			Sections.Position position = (Sections.Position)_data;
			// Asks the database side for the opposite of the current lock state; the cast throws
			// when the data is not a Sections.Position.
			_dbProcessor.Lock(!position.Locked);
		}

		public override void Export(AlvaNo.Common.Processor.EnumDest destination)
		{
			_dbProcessor.Export(destination);
		}
	}
}
