using System;
using System.Threading;
using Zennelia.Common;

namespace Zennelia.DB
{
	/// <summary>
	/// Startet ein FL-Programm für ein Projekt im Hintergrund und wartet auf sein Ende,
	/// damit die Oberfläche bedienbar bleibt. Dispose bricht ein laufendes Programm ab.
	/// </summary>
	public class ProgramExecute : IDisposable
	{
		private Project _project;
		private FLProgram _program;
		private Thread _thread;

		public ProgramExecute(Project project)
		{
			_project = project;
		}

		/// <summary>
		/// startet <paramref name="program"/> mit dem Projekt (und der Position, wenn angegeben)
		/// </summary>
		/// <returns>false, wenn noch ein Programm läuft</returns>
		public bool Start(FLProgram program, string positionName, bool silent)
		{
			if (IsRunning)
				return false;

			_program = program;
			string path = _project != null ? _project.DataPath : null;
			string name = _project != null ? _project.Name : null;
			_thread = new Thread(delegate() { program.Execute(path, name, positionName, silent, true); });
			_thread.IsBackground = true;
			_thread.Start();
			return true;
		}

		/// <summary>
		/// läuft noch ein gestartetes Programm?
		/// </summary>
		public bool IsRunning
		{
			get { return _thread != null && _thread.IsAlive; }
		}

		public void Dispose()
		{
			if (IsRunning)
			{
				_program.Suspend();
				_thread.Join(2000);
			}
			_thread = null;
		}
	}
}
