using System;
using System.IO;
using Zennelia.Common;
using Zennelia.API;
using System.Runtime.InteropServices;

namespace Zennelia
{
	/// <summary>
	/// Summary description for Environment.
	/// </summary>
	public class Environment
	{
		private static string _exePath="";
		private static string _basePath="";
        private static string _clientName = "";
        private static int _licenses = 0;
        private static string _clientNumber = "0";
        private static bool _isSSV = false;
        private static bool _isDemo = false;

        public static bool IsDemo { get { return _isDemo; } }
        public static bool IsSSV { get { return _isSSV; } }
        public static int CountLicenses { get { return _licenses; } }

		static Environment()
		{
            try
            {
                _exePath = FLDisk.RegExePath();
                _basePath = FLDisk.RegBasePath();

                FLDisk.Open();
                _clientName = FLDisk.ClientName();
                _clientNumber = FLDisk.ClientNumber();
                _isSSV = FLDisk.IsSSV() == 1 ? true : false;
                _licenses = FLDisk.CountLicenses();
                _isDemo = FLDisk.IsDemo() == 1 ? true : false;
                FLDisk.Close();
            }
            catch (Exception)
            {
                FLDisk.Close();
            }
		}

        /// <summary>
        /// The path of the executables.
        /// </summary>
        public static string ExePath
        {
            get
            {
                return _exePath;
            }
        }

		/// <summary>
		/// 
		/// </summary>
		/// <value>The data folder path.</value>
		public static string DataPath
		{
			get
			{
                return Zennelia.Common.Facilities.RemoveBackslash(FLDisk.RegDataPath());
			}
            set
            {
                FLDisk.RegSetDataPath(Zennelia.Common.Facilities.AssureBackslash(value));
            }
		}

		/// <summary>
		/// 
		/// </summary>
		/// <value>The TMP folder path.</value>
		public static string TmpPath
		{
			get
			{
				return Zennelia.Common.Facilities.RemoveBackslash(FLDisk.RegTmpPath());
			}
			set
			{
				FLDisk.TmpPath = value;
			}
		}

		/// <summary>
		/// 
		/// </summary>
		/// <value>The user folder path.</value>
		public static string UserPath
		{
			get
			{
				return Zennelia.Common.Facilities.RemoveBackslash(FLDisk.RegUserPath());
			}
		}

        /// <summary>
        /// 
        /// </summary>
        /// <value>The Parth to settings folder path.</value>
        public static string IniPath
        {
            get
            {
                return FLDisk.RegINIPath();
            }
        }

        public static bool AssureIniPath()
        {
            bool result = false;
            if (Directory.Exists(UserPath))
            {
                string iPath = IniPath;
                if (!Directory.Exists(iPath))
                {
                    try
                    {
                        Directory.CreateDirectory(iPath);
                        result = true;
                    }
                    catch (Exception)
                    {
                    }
                }
                else
                {
                    result = true;
                }
            }
            return result;
        }
		/// <summary>
		/// Gets the base path read at startup.
		/// </summary>
		/// <value>the folder path.</value>
		public static string BasePath
		{
			get
			{
				return _basePath;
			}
			set
			{
				_basePath = value;
			}
		}

		/// <summary>
		/// 
		/// </summary>
		/// <value>the root folder.</value>
		public static string RootPath
		{
			get
			{
				return FLRegistry.RootPath;
			}
		}

		public static string BackupPath
		{
			get
			{
                string dir = Zennelia.Common.Shared.Profile.Load("Path", "Backup", DataPath);
                if (!Directory.Exists(dir))
                {
                    dir = Directory.GetCurrentDirectory();
                }
                return dir;
			}
			set
			{
                Zennelia.Common.Shared.Profile.Save("Path", "Backup", value, false);
 			}
		}

		public static string ProjectFolderPath
		{
			get
			{
				string DataPath = FLRegistry.ProjectFolderPath;
				if (DataPath == null || DataPath == "")
				{
					DataPath = Environment.DataPath;
				}
				return DataPath;
			}
		}

		/// <summary>
		/// Holds the path to user data.
		/// This is intended to hold application data in roaming mode
		/// and can be used as the path for config files.
		/// </summary>
		public static string UserBasePath
		{
			get
			{
				return FLRegistry.BasePathCU;
			}
		}

		public static bool IsLocalComputer
		{
			get
			{
				return (FLRegistry.LocalComputer == "1");
			}
		}

		/// <summary>
		/// set from registry
		/// </summary>
		public static string LanguageShellPath
		{
			get
			{
				return FLDisk.LanguageShellPath;
			}
		}

        public static string ClientName
        {
            get
            {
                return _clientName;
            }
        }

        public static string ClientNumber
        {
            get
            {
                return _clientNumber;
            }
        }

        /// <summary>
        /// Returns the localised SpecialFolders
        /// </summary>
        public static string GetSpecialFolderPath(SpecialFolder specialFolder)
        {
            // The CSIDL values are those of System.Environment.SpecialFolder. A folder that this
            // system does not have (the start menus, the common folders) is kept under the user's data folder.
            string path = System.Environment.GetFolderPath((System.Environment.SpecialFolder)(int)specialFolder);
            if (string.IsNullOrEmpty(path))
            {
                path = Path.Combine(Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "Zennelia"), specialFolder.ToString());
                Directory.CreateDirectory(path);
            }
            return path;
        }

        /// <summary>
        /// Depricated. Proposal: Use GetSpecialFolderPath
        /// </summary>
        public static string GetSpezialFolderPath(SpecialFolder specialFolder)
        {
           return GetSpecialFolderPath( specialFolder);
        }

        /// <summary>
        /// System Path 
        /// </summary>
        public enum SpecialFolder
        {
            // User Profile
            DESKTOP = 0,
            INTERNET = 0x0001,
            PROGRAMS = 0x0002,
            CONTROLS = 0x0003,
            PRINTERS = 0x0004,
            PERSONAL = 0x0005,
            MYDOCUMENTS = 0x0005,
            FAVORITES = 0x0006,
            STARTUP = 0x0007,
            RECENT = 0x0008,
            SENDTO = 0x0009,
            BITBUCKET = 0x000a,
            STARTMENU = 0x000b,
            MYMUSIC = 0x000d,
            MYVIDEO = 0x000e,
            DESKTOPDIRECTORY = 0x0010,
            DRIVES = 0x0011,
            NETWORK = 0x0012,
            NETHOOD = 0x0013,
            FONTS = 0x0014,
            TEMPLATES = 0x0015,
            COMMON_STARTMENU = 0x0016,
            COMMON_PROGRAMS = 0x0017,
            COMMON_STARTUP = 0x0018,
            COMMON_DESKTOPDIRECTORY = 0x0019,
            APPDATA = 0x001a,
            PRINTHOOD = 0x001b,
            LOCAL_APPDATA = 0x001c,
            ALTSTARTUP = 0x001d,	// not supported
            COMMON_ALTSTARTUP = 0x001e,	// not supported 
            COMMON_FAVORITES = 0x001f,
            INTERNET_CACHE = 0x0020,
            COOKIES = 0x0021,
            HISTORY = 0x0022,
            COMMON_APPDATA = 0x0023,	// All Users\Application Data 
            WINDOWS = 0x0024,	// GetWindowsDirectory() 
            SYSTEM = 0x0025,	// GetSystemDirectory() 
            PROGRAM_FILES = 0x0026,	// C:\Program Files 
            MYPICTURES = 0x0027,	// C:\Program Files\My Pictures 
            PROFILE = 0x0028,	// USERPROFILE 
            SYSTEMX86 = 0x0029,	// x86 system directory on RISC 
            PROGRAM_FILESX86 = 0x002a,	// x86 C:\Program Files on RISC 
            PROGRAM_FILES_COMMON = 0x002b,	// C:\Program Files\Common 
            PROGRAM_FILES_COMMONX86 = 0x002c,	// x86 Program Files\Common on RISC 
            COMMON_TEMPLATES = 0x002d,  
            COMMON_DOCUMENTS = 0x002e,	// All Users\Documents
            COMMON_ADMINTOOLS = 0x002f,	// All Users\Start Menu\Programs\Administrative Tools 
            ADMINTOOLS = 0x0030,	// <user name>\Start Menu\Programs\Administrative Tools 
            CONNECTIONS = 0x0031,	// Network and Dial-up Connections 
            COMMON_MUSIC = 0x0035,	// All Users\My Music
            COMMON_PICTURES = 0x0036,	// All Users\My Pictures 
            COMMON_VIDEO = 0x0037,	// All Users\My Video 
            RESOURCES = 0x0038,	// Resource Direcotry 
            RESOURCES_LOCALIZED = 0x0039,	// Localized Resource Direcotry 
            COMMON_OEM_LINKS = 0x003a,	// Links to All Users OEM specific apps 
            CDBURN_AREA = 0x003b,	// USERPROFILE\Local Settings\Application Data\Microsoft\CD Burning 
            COMPUTERSNEARME = 0x003d,	// Computers Near Me (computered from Workgroup membership) 
            FLAG_CREATE = 0x8000,   // combine with CSIDL_ value to force folder creation in SHGetFolderPath() 
            FLAG_DONT_VERIFY = 0x4000,   // combine with CSIDL_ value to return an unverified folder path 
            FLAG_DONT_UNEXPAND = 0x2000,   // combine with CSIDL_ value to avoid unexpanding environment variables 
            FLAG_NO_ALIAS = 0x1000,   // combine with CSIDL_ value to insure non-alias versions of the pidl 
            FLAG_PER_USER_INIT = 0x0800,   // combine with CSIDL_ value to indicate per-user init (eg. upgrade) 
            // names of the callers
            Desktop = DESKTOP,
            Programs = PROGRAMS,
            CommonDesktopdirectory = COMMON_DESKTOPDIRECTORY,
            CommonPrograms = COMMON_PROGRAMS,
            CommonStartmenu = COMMON_STARTMENU,
            AllUsersStartMenu = COMMON_STARTMENU,
        }
        
        public static string CurrentOSName()
        {
            OperatingSystem os = System.Environment.OSVersion;
            string version = "";
            if (os.Platform == PlatformID.Win32Windows)
            {
                if (os.Version.Minor == 10)
                    version = "Windows 98";
                if (os.Version.Minor == 90)
                    version = "Windows Me";
            }

            if (os.Platform == PlatformID.Win32NT)
            {
                if (os.Version.Major == 4)
                    version = "Windows NT 4.0";
                if (os.Version.Major == 5)
                {
                    switch (os.Version.Minor)
                    {
                        case 0:
                            version = "Windows 2000";
                            break;
                        case 1:
                            version = "Windows XP";
                            break;
                        case 2:
                            version = "Windows Server 2003";
                            break;
                    }
                }

                if (os.Version.Major == 6)
                {
                    switch (os.Version.Minor)
                    {
                        case 0:
                            if (os.Version.Revision == 1800)
                                version = "Windows Home Server";
                            else if (os.Version.Revision == 6001)
                                version = "Windows Vista SP1";
                            else
                                version = "Windows Vista";
                            break;
                        case 1:
                            version = "Windows 7";
                            break;
                    }
                }
            }
            if (version == "")
                version = "Unbekannte Windows-Version";
            version += ", Revision " + os.Version.Revision.ToString();

            return version;
        }

        /// <summary>
        /// Lets the desktop show changed links; the desktops here watch their folders themselves.
        /// </summary>
        public static void RefreshDesktop()
        {
        }
    }
}
