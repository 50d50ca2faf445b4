/*
 * Keeps the folder paths an installation works with. MediumChanged derives the Zennelia,
 * Installation and Service folders from a source folder; both constructors call it, and the
 * parameterless one passes the common application data folder. The program folder always ends in
 * Zennelia.Aktuell. A data root yields the Basis, Daten, Projekte, User and Tmp folders.
 * SetRegistry fills these from an FL_Regedit and GetRegistry writes them back. ROOT must be set
 * before BASE, DATA, USERS and TEMP, because a changed root overwrites all of them.
 */
using System;
using System.IO;
using System.Windows.Forms;
using JALDERO.Install.Const;
using JALDERO.Regedit;

namespace JALDERO.Install.Directories
{
	public class InstallPath
	{
		/// <summary>
		/// True once ROOT has been given a value different from the current one. The ROOT setter
		/// never clears it; only SetRegistry replaces it.
		/// </summary>
		private bool _RootNew;
		private FLConst.license _medium;
		private string _CApDa = "";
		private string _Paths = "";
		private string _Zennelia = "";
		private string _Install = "";
		private string _Service = "";
		private string _Backup = "";
		private string _Program = "";
		private string _Root = "";
		private string _Base = "";
		private string _Data = "";
		private string _Project = "";
		private string _Users = "";
		private string _User = "";
		private string _Temp = "";
		private string _InstallTmp = "";

		public InstallPath()
		{
			_CApDa = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData);
			MediumChanged(_CApDa);
		}

		public InstallPath(string path)
		{
			_CApDa = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData);
			MediumChanged(path);
		}

		public string CApDa { get { return _CApDa; } }

		public string InstallTmp { get { return _InstallTmp; } }

		public string MediumPath
		{
			get { return _Paths; }
			set { _Paths = value; }
		}

		/// <summary>
		/// The setters of Zennelia, Install and Service discard their value, so these paths change
		/// only through MediumChanged.
		/// </summary>
		public string Zennelia
		{
			get { return _Zennelia; }
			set {}
		}

		public string Install
		{
			get { return _Install; }
			set {}
		}

		public string Service
		{
			get { return _Service; }
			set {}
		}

		public string EXE
		{
			get { return _Program; }
			set
			{
				_Program = FLConst.DelSlash(value);
				// The check is case-insensitive and matches the name anywhere in the path. For
				// example, "C:\Prg" becomes "C:\Prg\Zennelia.Aktuell", while a path that already
				// contains the name is kept unchanged.
				if (!_Program.ToLower().Contains("Zennelia.Aktuell".ToLower()))
				{
					_Program = Path.Combine(_Program, "Zennelia.Aktuell");
				}
			}
		}

		public string EXERoot
		{
			get
			{
				int tp = _Program.ToLower().IndexOf("Zennelia.Aktuell".ToLower());
				// tp - 1 also drops the separator before the name, so "C:\Prg\Zennelia.Aktuell"
				// gives "C:\Prg". A path that starts with the name (tp 0) is returned whole.
				if (tp > 0)
				{
					return _Program.Remove(tp - 1);
				}
				else
				{
					return _Program;
				}
			}
			// Goes through EXE, so the stored value gains Zennelia.Aktuell, which this getter then
			// strips again.
			set { EXE = value; }
		}

		public string BACKUP_VERSION
		{
			get
			{
				// Only null becomes DEMO; an empty string is returned as it is.
				if (_Backup == null)
				{
					_Backup = "DEMO";
				}
				return _Backup;
			}
			// Colons and dots become hyphens, so "1.2:3" is stored as "1-2-3". A null value throws
			// a NullReferenceException.
			set { _Backup = value.Replace(":", "-").Replace(".", "-"); }

		}

		public string BACKUP_DIR
		{
			get
			{
				string bkDir = Path.Combine(EXERoot, "Zennelia.Backup");
				// Each read creates Zennelia.Backup under EXERoot if it is missing, and falls back
				// to EXERoot if creation fails. The version subfolder itself is not created.
				if (!Directory.Exists(bkDir))
				{
					try
					{
						Directory.CreateDirectory(bkDir);
					}
					catch
					{
						bkDir = EXERoot;
					}
				}
				return Path.Combine(bkDir, BACKUP_VERSION);
			}
		}

		public string ROOT
		{
			get { return _Root; }
			set
			{
				if (_Root != value)
				{
					_RootNew = true;
				}
				_Root = value;
				// Roots of three characters or fewer, such as "C:\", are not trimmed.
				if (_Root.Length > 3)
				{
					_Root = FLConst.DelSlash(_Root);
					string[] testroot = { "Basis", "User", "Tmp", "Daten", "Projekte" };
					int tp = 0;
					foreach (string s in testroot)
					{
						// Slashes are normalised and a trailing backslash is appended, so a final
						// segment also matches. The names are tried in list order and the first
						// hit wins. For example, "D:\Data\Basis" finds "\Basis\" at 7, and
						// Remove(8) leaves "D:\Data\".
						tp = (_Root.Replace('/', '\\') + "\\").LastIndexOf("\\" + s + "\\");
						if (tp > 0)
						{
							_Root = _Root.Remove(tp + 1);
							break;
						}
					}
				}
				// The subfolders are recomputed on a changed root, or only where they are still
				// empty. Otherwise values set earlier through BASE and the other setters survive.
				if (_RootNew || _Base == "")
				{
					_Base = Path.Combine(_Root, "Basis");
				}
				if (_RootNew || _Data == "")
				{
					_Data = Path.Combine(_Root, "Daten");
				}
				if (_RootNew || _Project == "")
				{
					_Project = Path.Combine(_Root, "Projekte");
				}
				if (_RootNew || _Users == "")
				{
					_Users = Path.Combine(_Root, "User");
				}
				if (_RootNew || _User == "")
				{
					_User = Path.Combine(_Users, Environment.UserName);
				}
				if (_RootNew || _Temp == "")
				{
					_Temp = Path.Combine(_Root, "Tmp");
				}

			}
		}

		public string BASE
		{
			get { return _Base; }
			set { _Base = value; }
		}

		public string DATA
		{
			get { return _Data; }
			set { _Data = value; }
		}

		public string PROJECT
		{
			get { return _Project; }
			set { _Project = value; }
		}

		public string USERS
		{
			get { return _Users; }
			set
			{
				// The match is case-insensitive. It cuts at the last occurrence of the user name,
				// so "...\User\" plus the current user name becomes "...\User\" and keeps its
				// separator. _User is not updated here.
				if (value.ToLower().EndsWith(Environment.UserName.ToLower()))
				{
					_Users = value.Remove(value.ToLower().LastIndexOf(Environment.UserName.ToLower()));
				}
				else
				{
					_Users = value;
				}
			}
		}

		public string TEMP
		{
			get { return _Temp; }
			set { _Temp = value; }
		}

		public bool ROOTNew { get { return _RootNew; } }

		internal FLConst.license MEDIUM
		{
			get { return _medium; }
			set { _medium = value; }
		}

		#region Routinen

		public void SetRegistry(FL_Regedit reg)
		{
			EXE = reg.EXEPATH;
			// ROOT derives every subfolder first, then the registry values for BASE, DATA, USERS
			// and TEMP override them. _RootNew from the ROOT setter is finally replaced by the
			// registry's flag.
			ROOT = reg.ROOTPATH;
			BASE = reg.BASEPATH;
			DATA = reg.DATAPATH;
			USERS = reg.USERPATH;
			TEMP = reg.TMPPATH;
			_RootNew = reg._rootNew;
		}

		public void GetRegistry(FL_Regedit rg)
		{
			// Writes the raw fields; _User and the medium paths are not stored.
			rg.EXEPATH = _Program;
			rg.ROOTPATH = _Root;
			rg.BASEPATH = _Base;
			rg.DATAPATH = _Data;
			rg.USERPATH = _Users;
			rg.TMPPATH = _Temp;
		}

		public void MediumChanged(string installFrom)
		{
			_Paths = installFrom;

			_Zennelia = Path.Combine(_Paths, "Zennelia");
			_Install = Path.Combine(_Paths, "Zennelia", "Installation");
			_Service = Path.Combine(_Paths, "Zennelia", "Service");
			// InstallTmp is the same folder as Zennelia.
			_InstallTmp = _Zennelia;
		}

		public bool CheckAndCreate(string dir)
		{
			// Returns true for a null or empty dir and for an existing folder. After a creation
			// attempt it returns false only if CreateDirectory threw.
			if (String.IsNullOrEmpty(dir))
			{
				return true;
			}
			bool returned;

			if (!Directory.Exists(dir))
			{
				try
				{
					Directory.CreateDirectory(dir);
					returned = true;
				}
				catch
				{
					returned = false;
				}
			}
			else
			{
				return true;
			}
			return returned;
		}


		#endregion

		#region privat

		private void EndSlash(bool On)
		{
			string[] temp ={ _CApDa, _Paths, _Zennelia, _Install, _Service, _Program, _Root,
									  _Base, _Data, _Users, _User, _Temp };

			if (On)
			{
				for (int i = 0; i < temp.Length; i++)
				{
					temp[i] = FLConst.AddSlash(temp[i]);
				}
			}
			else
			{
				for (int i = 0; i < temp.Length; i++)
				{
					temp[i] = FLConst.DelSlash(temp[i]);
				}
			}
		}
		#endregion

		#region Utility

		/// <summary>
		/// "+r" marks only .dll and .exe files read-only; "-r" clears read-only on every file. Both
		/// act on the top folder only. Any other attrib or a missing folder does nothing.
		/// </summary>
		public static void DirectoryAttribute(string path, string attrib)
		{
			DirectoryInfo di = new DirectoryInfo(path);
			if (di.Exists)
			{
				if (attrib == "+r")
				{
					foreach (FileInfo fi in di.GetFiles("*.dll"))
					{
						File.SetAttributes(fi.FullName, File.GetAttributes(fi.FullName) | FileAttributes.ReadOnly);
					}
					foreach (FileInfo fi in di.GetFiles("*.exe"))
					{
						File.SetAttributes(fi.FullName, File.GetAttributes(fi.FullName) | FileAttributes.ReadOnly);
					}
				}
				if (attrib == "-r")
				{
					foreach (FileInfo fi in di.GetFiles())
					{
						if ((File.GetAttributes(fi.FullName) & FileAttributes.ReadOnly) == FileAttributes.ReadOnly)
						{
							File.SetAttributes(fi.FullName, File.GetAttributes(fi.FullName) & ~FileAttributes.ReadOnly);
						}
					}
				}
			}
		}
		#endregion
	}
}
