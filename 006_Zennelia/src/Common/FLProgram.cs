/*
 * Describes an application that can be started and watched. The constructors fill key, names,
 * file, group, control bits and version from different sources and record whether the executable
 * exists. Custom entries draw decreasing negative keys from a static counter that Read also
 * lowers. Execute writes a handoff INI file with project and position data, adds its quoted path
 * after /C to the arguments, and starts the program through one reused Process, refusing while a
 * previous run is still alive. When waiting, it polls every 200 ms and kills the process once
 * Suspend has set the top control bit.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;


namespace Zennelia.Common
{
	/// <summary>
	/// Programme die aufgerufen und deren Status überwacht werden kann
	/// </summary>
	public class FLProgram
	{
		#region declaration
		public static uint WildKey						= 32762;
		/// <summary>
		/// Each member is a single bit, so values can be combined with bitwise or.
		/// </summary>
		public enum EnumFeature : int
		{
			StepSteel			= 0x00080000,
			StepWood			= 0x00100000,
			Glaser				= 0x00200000,
			AllPlot				= 0x00400000,
			AllStar				= 0x00800000,
		}

		public enum EnumLanguage : int
		{
			Unknown				= 0x02000000,
			Italy				= 0x04000000,
			French				= 0x08000000,
			English				= 0x10000000,
		}

		public enum EnumClient : int
		{
			Student				= 0x20000000,
			Unknown				= 0x40000000,
			Demo				= int.MinValue,
			STUDENTEN			= Student,
			DEMO				= Demo,
		}

		/// <summary>
		/// Top bit of _ctrl: Suspend sets it, and Execute then kills the process and clears the bit
		/// again.
		/// </summary>
		protected static uint SUSPEND						= 0x80000000;
		/// <summary>
		/// Shared by all instances. Starting from -1, the first custom program gets -2 and the next
		/// -3; after Read loads a key of -5, the next custom program gets -6.
		/// </summary>
		protected static int _customKey						= -1;

		#endregion
		#region members

		protected Process _prgExec;
		protected bool _exist;
		protected bool _purchased;
		protected internal bool _zennelia;
		internal	int			_key;				//Programmkennung
		/// <summary>
		/// Bit 0 allows a silent run: Execute honours a silent request only when it is set.
		/// </summary>
		protected uint			_ctrl;			//Steuerbits
		protected int			_iconID;		//Id innerhalb der IconListe
		protected string		_name;			//Name der Anwendung
		protected string		_shortName;		//Kurzname der Anwendung
		protected string		_description;	//Beschreibung
		protected string		_group;			//Programmgruppe
		protected string		_fileName;		//Dateiname der Anwendung *.exe
		protected string		_arguments;		//Parameter
		protected string		_version;		//Version
		protected string		_iconFile;		//Icon-Datei (FLKeys)
		private int[]			_refProgs;		//referenzierte Programme
		private int[]			_refData;		//referenzierte Daten
		private static readonly string quot = new string('"', 1);

		#endregion
		#region methods
		#region construction and initialization
		[DllImport("Shell32.dll", CharSet=CharSet.Auto)] 
		public static extern System.IntPtr ExtractIcon(IntPtr hInstance, string strFileName, uint uiIconIndex); 
		/// <summary>
		/// Konstruktor
		/// </summary>
		public FLProgram()
		{
			_iconID = 0;
			_prgExec = null;
			_exist = false;
		}
		public FLProgram(string name, string arguments, string description,
							string version, string file, ProgramList programList) : this(name, name, arguments, description, version, file, programList)
		{
		}
		
		/// <summary>
		/// Custom entry: it takes the next negative key, counts as purchased and takes its icon
		/// from the executable.
		/// </summary>
		public FLProgram(string name, string shortName, string arguments, string description,
			string version, string file, ProgramList programList)
		{
			_key = --_customKey;
			_name = name;
			_shortName = shortName;
			_description = description;
			_fileName = file;
			_exist = File.Exists(_fileName);
			_arguments = arguments;
			_group = "Custom";
			_ctrl = 0;
			_version = version;
			_purchased = true;
			_zennelia = false;
			CreateIconID(programList);
		}

		/// <summary>
		/// The executable is looked up under Environment.ExePath with ".exe" appended; the program
		/// counts as purchased only when a version is given.
		/// </summary>
		public FLProgram(int key, string name, string shortName, string dataName, string exeName, string arguments,
			string group, uint ctrl, string version)
		{
			_key = key;
			_name = dataName;
			_shortName = shortName;
			_description = name;
			_fileName = Environment.ExePath + exeName + ".exe";
			_exist = File.Exists(_fileName);
			_arguments = arguments;
			_group = group;
			_ctrl = ctrl;
			_version = version;
			_purchased = (_version != null);
			_zennelia = true;
		}

		/// <summary>
		/// Programm aus FLKeys.INI / FLKeys.XML
		/// </summary>
		public FLProgram(int key, string shortName, string name, string dataName, string exeName, string icon,
			string arguments, string version, string group, bool silent)
		{
			_key = key;
			_name = dataName;
			_shortName = shortName;
			_description = name;
			// ".exe" is added only when exeName has no extension, so "Calc" becomes "Calc.exe"
			// while "Calc.bat" stays as given.
			_fileName = Environment.ExePath + (Path.HasExtension(exeName) ? exeName : exeName + ".exe");
			_exist = File.Exists(_fileName);
			_arguments = arguments;
			_group = group;
			_ctrl = silent ? 1u : 0u;
			_version = version;
			_iconFile = icon;
			// -1 stays until ReadIcons adds an icon, which it does only when the icon file exists.
			_iconID = -1;
			_purchased = Zennelia.API.FLDisk.ProgramVersion(key) != null;
			_zennelia = true;
		}

		/// <summary>
		/// Expects at least seven items: key, name, description, executable base name, arguments,
		/// group name and control bits; int.Parse and uint.Parse throw on text that is not a
		/// number. The group is stored as the group's index from ProgramList.NamesToIndex, or "0"
		/// for an unknown group name.
		/// </summary>
		public FLProgram(string[] items)
		{
			_key = int.Parse(items[0]);
			_name = items[1];
			_shortName = _name;
			_description = items[2];
			_fileName = Environment.ExePath + items[3] + ".exe";
			_exist = File.Exists(_fileName);
			_arguments = items[4];
			_group = "0";
			if (ProgramList.NamesToIndex.ContainsKey(items[5]))
			{
				_group = ProgramList.NamesToIndex[items[5]].ToString();
			}
			_ctrl = uint.Parse(items[6]);
			_version = Zennelia.API.FLDisk.ProgramVersion(_key);
			_zennelia = true;
			_purchased = (_version != null);
		}

		public virtual void Read(XmlSection prgSection)
		{
			_key = int.Parse(prgSection.ChildString("Key"));
			_name = prgSection.ChildString("Name");
			_shortName = prgSection.ChildString("ShortName", _name);
			_description = prgSection.ChildString("Description");
			_group = prgSection.ChildString("GroupName");
			_fileName = prgSection.ChildString("File");
			_arguments = prgSection.ChildString("Argument");
			_version = prgSection.ChildString("Version");
			_ctrl = uint.Parse(prgSection.ChildString("Control", "0"));
			// Keeps the static counter at or below every loaded key, so later custom programs do
			// not take a key already in use.
			_customKey = Math.Min(_key, _customKey);
			_exist = File.Exists(_fileName);
			_zennelia = bool.Parse(prgSection.ChildString("IsZennelia", "false"));
			_iconID = -1;
		}

		/// <summary>
		/// The element names match those Read looks for, so a written section loads back.
		/// </summary>
		public virtual void Write(XmlSection prgSection)
		{
			prgSection.AppendChild("Key", _key);
			prgSection.AppendChild("Name", _name);
			prgSection.AppendChild("ShortName", _shortName);
			prgSection.AppendChild("Description", _description);
			prgSection.AppendChild("GroupName", _group);
			prgSection.AppendChild("File", _fileName);
			prgSection.AppendChild("Argument", _arguments);
			prgSection.AppendChild("Version", _version);
			prgSection.AppendChild("Control", _ctrl);
			prgSection.AppendChild("IsZennelia", _zennelia);
		}

		public void ReadIcons(string iconFile, Icons icons)
		{
			if (File.Exists(iconFile))
			{
				Icon iconSmall = new Icon(iconFile, 16, 16);
				Icon iconLarge = new Icon(iconFile, 32, 32);
				_iconID = icons.Add(iconSmall, iconLarge);
			}
		}
		/// <summary>
		/// Ließt das erste Icon aus der angegebenen Datei aus
		/// </summary>
		/// <param name="fileName">Zu verwendende Datei</param>
		/// <returns>Icon oder null</returns>
		public static Icon IconFromFile(string fileName)
		{
			try
			{
				// Any exception while extracting is swallowed and reported as null, the same as
				// for a missing file.
				return File.Exists(fileName) ? Icon.ExtractAssociatedIcon(fileName) : null;
			}
			catch (Exception)
			{
				return null;
			}
		}

		/// <summary>
		/// Registers the executable's associated icon as both the small and the large image; 0 is
		/// used when none can be read.
		/// </summary>
		public void CreateIconID(ProgramList programList)
		{
			Icon icon = IconFromFile(_fileName);
			if (icon != null)
			{
				_iconID = programList.Icons.Add(icon, icon);
			}
			else
			{
				_iconID = 0;
			}
		}
		#endregion

		public bool Execute(string projectPath, string projectName, string positionName, bool silent, bool waitForExit)
		{
			IniFile iniFile = new IniFile(projectPath, projectName, positionName);
			return Execute(iniFile, silent, waitForExit);
		}



		/// <summary>
		/// Returns false only when the executable does not exist; whether the process actually
		/// started is not passed on.
		/// </summary>
		public bool Execute(IniFile iniFile, bool silent, bool waitForExit)
		{
			if (! _exist) return false;

			string iniFileName = Zennelia.API.FLDisk.IniPath + "DocMan.INI";
			// Removing the previous file means no keys from an earlier call remain in it.
			if (File.Exists(iniFileName))
			{
				File.Delete(iniFileName);
			}
			// Silent only when requested and bit 0 of Control is set: silent true with Control 0
			// gives false.
			iniFile.Silent = silent & ((Control & 1) == 1);
			iniFile.Write(iniFileName);
			string args = Arguments + " /C " + quot + iniFileName + quot;

			Execute(waitForExit, args);
			return true;
		}


		/// <summary>
		/// Starten einer Anwendung
		/// </summary>
		/// <param name="waitForExit">Auf das Programmende warten</param>
		/// <param name="arguments">Parameter</param>
		/// <returns>TRUE wenn der aufruf erfolgreich war</returns>
		/// <remarks>
		/// Die Funktion startet ein vorhandenes Programm mit den angegebenen Parametern.<br></br>
		/// Läuft das Programm noch, wird es nicht erneut gestartet.
		/// Beim Warten auf das Programmende kann der Lauf mit Suspend abgebrochen werden.
		/// </remarks>
		public bool Execute(bool waitForExit, string arguments)
		{
			if (!_exist)
			{
				return false;
			}
			bool result = false;

			if (_prgExec == null)
			{
				_prgExec = new Process();
			}

			// A non-empty file name shows this Process was started before; while that run has not
			// exited, no second one is started.
			if (_prgExec.StartInfo.FileName.Length > 0)
			{
				if (!_prgExec.HasExited)
				{
					return false;
				}
			}
			_prgExec.StartInfo.FileName = FileName;
			// Only programs with IsZennelia set get the executable's folder as working directory;
			// others keep the StartInfo default.
			if (IsZennelia)
			{
				_prgExec.StartInfo.WorkingDirectory = WorkingDirectory;
			}
			_prgExec.StartInfo.Arguments = arguments;

			if (_prgExec.Start())
			{
				// Blocks the calling thread, so only a Suspend from another thread can end the
				// wait early.
				while (waitForExit && ! _prgExec.HasExited && ((_ctrl & SUSPEND) == 0))
				{
					Thread.Sleep(200);
				}
				
				// Also runs without waiting: a Suspend issued before the call kills the new
				// process right after it starts.
				if ((_ctrl & SUSPEND) == SUSPEND)
				{
					_prgExec.Kill();
					_ctrl &= ~SUSPEND;
				}
                result = true;
			}
			return result;
		}

		public bool Execute(bool waitForExit)
		{
			return Execute(waitForExit, Arguments);
		}

		public void Suspend()
		{
			_ctrl |= SUSPEND;
		}


		#endregion
		#region properties
		/// <summary>
		/// Empty unless the process was started and is still running.
		/// </summary>
		public string ExecProgramName
		{
			get 
			{
				if (_prgExec != null && _prgExec.StartInfo.FileName.Length != 0)
				{
					if (!_prgExec.HasExited)
					{
						return _prgExec.StartInfo.FileName;
					}
				}
				return "";
			}
		}

		public bool IsExecute
		{
			get 
			{
				if (_prgExec != null)
				{
					return !_prgExec.HasExited;
				}
				return false;
			}
		}

		public virtual string FileName
		{
			get 
			{
				return _fileName;
			} 
		}

		public int Key
		{
			get {return _key;}
		}
		public uint Control
		{
			get {return _ctrl;}
		}
		public string Name
		{
			get {return _name;}
			set {_name = value;}
		}
		public string ShortName
		{
			get {return _shortName;}
			set {_shortName = value;}
		}
		public string Description
		{
			get {return _description;}
			set {_description = value;}
		}
		public string Group
		{
			get {return _group;}
		}
		public string File1
		{
			get {return null;}
		}
		public string Arguments
		{
			get {return _arguments;}
			set {_arguments = value;}
		}
		public int IconID
		{
			get {return _iconID;}
			set {_iconID = value;}
		}
		public string IconFile
		{
			get {return _iconFile;}
		}
		public int[] RefProgs
		{
			get {return _refProgs;}
			set {_refProgs = value;}
		}
		public int[] RefData
		{
			get {return _refData;}
			set {_refData = value;}
		}
		public string Version
		{
			get {return _version;}
		}

		/// <summary>
		/// Falls back to the current time when the executable is missing.
		/// </summary>
		public DateTime CreationTime
		{
			get
			{
				string fileName = FileName;

				if (File.Exists(fileName))
				{
					return File.GetCreationTime(fileName);
				}
				return DateTime.Now;
			}
		}

		public virtual string WorkingDirectory
		{
			get {return Path.GetDirectoryName(FileName);}
			set {}
		}

		public bool Exist
		{
			get {return _exist;}
		}
		public bool Purchased
		{
			get {return _purchased;}
		}
		public bool Licensed
		{
			get {return _purchased;}
		}
		/// <summary>
		/// Das "nicht erkannte Programm" wird nicht angezeigt
		/// </summary>
		public bool IsVisible
		{
			// The entry whose key is ProgramList._unknownKey is hidden.
			get {return _key != ProgramList._unknownKey;}
		}
		public bool IsZennelia
		{
			get {return _zennelia;}
		}
		#endregion
		#region inner classes
		public delegate bool ExecuteDelegate(string projectPath, string projectName, string positionName, bool silent, bool waitForExit);
		#endregion
		
		[DllImport("user32.dll", CharSet=CharSet.Auto)] 
		private static extern IntPtr LoadImage( IntPtr hInst, string name, uint uType, int cxDesired, int cyDesired, uint fuLoad );
	}
}
