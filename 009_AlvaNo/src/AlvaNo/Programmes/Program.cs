using System.IO;

using Zennelia.Common;

namespace AlvaNo.Programmes
{
	/// <summary>
	/// Zusammenfaßen der Programm Informationen
	/// </summary>
	public class Program : Zennelia.Common.FLProgram
	{
		#region Private Data

		private string _directory;	// directory of the programm

		#endregion Private Data

		#region Constructors

		/// <summary>
		/// Default constructor with no data
		/// </summary>
		public Program()
		{
		}

		/// <summary>
		/// Constructor with all data for the new programm
		/// </summary>
		public Program(string name, string argument, string description, string version, string file, string directory, ProgramList programList) :
		  base(name, argument, description, version, file, programList)
		{
			_directory	= directory;
		}	// Constructor

		#endregion Konstruktors


		#region Properties

		/// <summary>
		/// Wokring directory of the programm
		/// </summary>
		public override string WorkingDirectory 
		{
			get
			{
				return _directory;
			}
			set
			{
				_directory = value;
			}
		}	// WorkingDirectory

		#endregion Properties


		#region ReadFromXML and WriteToXML

		/// <summary>
		/// Read all data from the XML General section
		/// </summary>
		/// <param name="prgSection">XML section for one programm</param>
		public override void Read (XmlSection prgSection)
		{
			base.Read (prgSection);
			_purchased	= true;		// an own program, as when it was added

			string path	= Path.GetDirectoryName(_fileName);		// default
			_directory	= prgSection.ChildString("Directory", path);
		}	// Read


		/// <summary>
		/// Write all data to the XML General section
		/// </summary>
		/// <param name="prgSection">XML section for one programm</param>
		public override void Write (XmlSection prgSection)
		{
			base.Write (prgSection);

			prgSection.AppendChild("Directory",	_directory);
		}	// Write

		#endregion

	}		// class
}			// namespace
