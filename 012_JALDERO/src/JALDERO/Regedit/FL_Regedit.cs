/*
 * Keeps the program's installation and user directory paths in private fields, loads them from the
 * machine-wide Directories registry key, fills gaps with defaults, checks or creates the folders
 * and writes the result back to the registry. SetDefaultsRoot and SetDefaultsFromRoot only fill
 * fields that are still empty or point to missing folders, so they give registry-based results
 * only after ReadDirs has run. WriteDirs calls SetDefaultsFromRoot itself before storing, then
 * mirrors the exe path into the current user's hive. Other members read and write per-user
 * language codes, version and server strings, a demo label and limit under the classes root, and
 * an uninstall entry. Static helpers decide whether a folder is a drive root or a well-known
 * system folder, and whether a tree exceeds a size limit.
 */
using JALDERO.Install;
using JALDERO.Install.Const;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Threading;

namespace JALDERO.Regedit
{
    /// <summary>
    /// Zugriff auf Basisverzeichnisse und Benutzerpfade
    /// (Regedit). 
    /// </summary>
    public class FL_Regedit
    {

        #region Register
        // Pfade bzw. Keys
        private const string _cHKLM_FL      = @"HKEY_LOCAL_MACHINE";
        /// <summary>
        /// Hive names that are prepended to the key constants below; each key constant starts with
        /// a backslash, so the two concatenate to a full key name such as
        /// "HKEY_LOCAL_MACHINE\SOFTWARE\...\Globals\Directories", the form Registry.GetValue and
        /// Registry.SetValue take.
        /// </summary>
        private const string _cHKCU_FL      = @"HKEY_CURRENT_USER";
                                                                                            
        /// <summary>
        /// Subkeys of one Globals branch: Backup holds the version strings, Directories the paths,
        /// Settings the language codes, Server the server values; the last constant is a separate
        /// branch outside Globals, used only by FL_ALLPLAN.
        /// </summary>
        private const string _cKeyGlobal    = @"\SOFTWARE\Valsatec + Beldevan GmbH\Globals";
        private const string _cKeyBack      = @"\SOFTWARE\Valsatec + Beldevan GmbH\Globals\Backup";
        private const string _cKeyDirs      = @"\SOFTWARE\Valsatec + Beldevan GmbH\Globals\Directories";
        private const string _cKeySettings  = @"\SOFTWARE\Valsatec + Beldevan GmbH\Globals\Settings";
        private const string _cKeyServer    = @"\SOFTWARE\Valsatec + Beldevan GmbH\Globals\Server";
        private const string _cKeyAllPlan   = @"\SOFTWARE\Valsatec + Beldevan GmbH\F+L STATIK";

        // Keys
        private const string _cKeyExe       = @"ExePath";
        /// <summary>
        /// Value names inside the Directories key; ProjectPath is only read, by LogWrite, and never
        /// written here.
        /// </summary>
        private const string _cKeyRoot      = @"RootPath";
        private const string _cKeyBase      = @"BasePath";
        private const string _cKeyUser      = @"UserPath";
        private const string _cKeyTmp       = @"TmpPath";
        private const string _cKeyData      = @"DataPath";
        private const string _cKeyProject   = @"ProjectPath";
        private const string _cKeyActivInst = @"activeInstallation";
        private const string _cKey_Installed = @"installedVersion";
        private const string _cKeyLastRelease = @"lastRelease";

        /// <summary>
        /// Value names inside the Server key, read and written by the SERVER_* properties.
        /// </summary>
        private const string _cKeyLocal     = @"localComputer";
        private const string _cKeyServerName = @"Name";
        private const string _cKeyPort      = @"FirebirdPort";

        /// <summary>
        /// The same classes-root subkey in two forms: without a leading backslash for CreateSubKey,
        /// which takes a path relative to Registry.ClassesRoot, and with one for concatenation
        /// after "HKEY_CLASSES_ROOT".
        /// </summary>
        private const string _cKeyDemoNew   = @"JALDERO.Flz";
        private const string _cKeyDemo      = @"\JALDERO.Flz";
        private const string _cKeyLabel     = @"label";
        private const string _cKeyLimit     = @"limit";

        /// <summary>
        /// DWORD values in the current user's Settings key that hold the output and shell language
        /// codes.
        /// </summary>
        private const string _cKeyLangOut   = @"LanguageOut";   
        private const string _cKeyLangIn    = @"LanguageShell";   
 
        /// <summary>
        /// Unlike the other key constants, this one already contains its hive and is passed to
        /// Registry.GetValue as it stands by FLNET.
        /// </summary>
        private const string _cKeyFLStatus  = @"HKEY_LOCAL_MACHINE\SYSTEM\ControlSet001";
        private const string _cKeyFlNet     = @"ZenneliaNet";


        #endregion

        # region Pfadvariablen
        #region private Variablen
        // ExePath, RootPath, BasePath, DataPath, UserPath
        private string _exePath  = "";
        /// <summary>
        /// Working copies of the paths; an empty string means not known yet. The property setters
        /// only change them when the folder exists or can be created, while ReadDirs and the
        /// default methods assign them directly.
        /// </summary>
        private string _rootPath = "";
        private string _basePath = "";
        private string _userPath = "";
        private string _tmpPath  = "";
        private string _dataPath = "";
        private string _iniPath  = "";

        /// <summary>
        /// Set by ReadDirs: true when the registry holds no RootPath (or the Directories key is
        /// missing and the field stayed empty). It starts true, so before ReadDirs runs the
        /// installation counts as new.
        /// </summary>
        public bool _rootNew = true;
        /// <summary>
        /// Both flags are set only by SetDefaultsRoot, when it had to supply the exe path or the
        /// root path itself; nothing here resets them.
        /// </summary>
        private bool _exeDefault = false;
        private bool _rootIsDefault = false;

        /// <summary>
        /// Fallback root computed by SetDefaultsRoot: a fixed subfolder on the drive FindFix picks.
        /// </summary>
        private string _rootDefault = "";
        #endregion

        /// <returns>Anzahl der gesetzten Defaultwerte</returns>
        public int SetDefaultsRoot()
        {
            // Counts how many of the two paths (exe, root) had to be defaulted, so the result is
            // 0, 1 or 2.
            int iErr = 0;
            // RootPath 
            _rootDefault = Path.Combine(FindFix(), "ZenneliaStatik");

            // EXE-Path auf Defaultwert setzen falls keiner angegeben ist.
            if (_exePath == "")
            {
                // The field is assigned first, then the EXEPATH setter appends the version folder
                // name and creates the folder; if creation fails, the setter keeps nothing and the
                // plain Program Files subfolder from this line remains.
                _exePath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), "Zennelia");
                EXEPATH  = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), "Zennelia");
                _exeDefault = true;
                iErr++;
            }

            // Root-Path auf Defaultwert setzen
            if (_rootPath == "")
            {
                // The root is taken as the parent of the first of base, user or tmp path that
                // exists as a folder, e.g. an existing base "D:\Data\Basis" gives root "D:\Data".
                // The length test above 3 keeps a bare drive root such as "D:\" out, since it has
                // no parent.
                if (Exist(_basePath))
                {
                    if (_basePath.Length > 3)
                    {
                        _rootPath = Directory.GetParent(_basePath).FullName;
                    }
                }
                else if (Exist(_userPath)) 
                {
                    if (_userPath.Length > 3)
                    {
                        _rootPath = Directory.GetParent(_userPath).FullName;
                    }
                }
                else if (Exist(_tmpPath))
                {
                    if (_tmpPath.Length > 3)
                    {
                        _rootPath = Directory.GetParent(_tmpPath).FullName;
                    }
                }
                else
                {
                    _rootPath = _rootDefault;
                }
                // Set whenever the root was empty on entry, even when it came from an existing
                // subfolder rather than from _rootDefault.
                _rootIsDefault = true;
                iErr++;
            }
            // If the chosen root neither exists nor can be created, or is still empty (e.g. the
            // base path was only "D:\" so no parent was taken), the default root is used without
            // any attempt to create it.
            if (!CheckAndCreate(_rootPath))
            {
                _rootPath = _rootDefault;
            }
            return iErr;
        }

        /// <summary>
        /// For each of base, user, data and tmp path, in that order: keep the current value if it
        /// is an existing folder, else try the HKLM Directories value, else use a fixed subfolder
        /// of _rootPath. _rootPath must be set first; the fallbacks are only path strings and are
        /// not created here.
        /// </summary>
        public void SetDefaultsFromRoot()
        {
            int iErr = 0;

            // basePath 
            {
                // The if guards only the try block, so the registry is consulted only when the
                // current value is not an existing folder. When the key itself is missing,
                // GetValue returns null and ToString throws; the empty catch leaves the field as
                // it was.
                if (!Exist(_basePath))
                try
                {
                    _basePath = Registry.GetValue(_cHKLM_FL + _cKeyDirs, _cKeyBase, "").ToString();
                }
                catch
                {
                }
                if (!Exist(_basePath))
                {
                    // Reached when neither the field nor the registry named an existing folder,
                    // e.g. root "E:\Prog" gives "E:\Prog\Basis".
                    _basePath = Path.Combine(_rootPath,  @"Basis");
                    iErr++;
                }
            }
            
            // userPath 
            {
                if (!Exist(_userPath))
                try
                {
                    _userPath = Registry.GetValue(_cHKLM_FL + _cKeyDirs, _cKeyUser, "").ToString();
                }
                catch
                {
                }
                if (!Exist(_userPath))
                {
                    _userPath = Path.Combine(_rootPath, @"User");
                    iErr++;
                }
            }
            
            // dataPath
            {
                if (!Exist(_dataPath))
                try
                {
                    _dataPath = Registry.GetValue(_cHKLM_FL + _cKeyDirs, _cKeyData, "").ToString();
                }
                catch
                {
                }
                if (!Exist(_dataPath))
                {
                    _dataPath = Path.Combine(_rootPath, @"Daten");
                    iErr++;
                }
            }

            // tmpPath
            {
                if (!Exist(_tmpPath))
                try
                {
                    _tmpPath = Registry.GetValue(_cHKLM_FL + _cKeyDirs, _cKeyTmp, "").ToString();
                }
                catch
                {
                }
                if (!Exist(_tmpPath))
                {
                    _tmpPath = Path.Combine(_rootPath, @"Tmp");
                    iErr++;
                }
            }
        }

        /// <summary>
        /// HKLM_FL + _cKeyDirs
        /// </summary>
        public int ReadDirs()
        {
            // Overwrites every field unconditionally from the registry: a missing value name
            // yields the default "", while a missing key makes GetValue return null, so ToString
            // throws and the field keeps its earlier content.
            int iErr = 0;

            // ExePath
            {
                try
                {
                    _exePath = Registry.GetValue(_cHKLM_FL + _cKeyDirs, _cKeyExe, "").ToString();
                }
                catch { }
            }

            // RootPath
            {
                try
                {
                    _rootPath = Registry.GetValue(_cHKLM_FL + _cKeyDirs, _cKeyRoot, "").ToString();
                }
                catch { }
            }

            // BasePath
            {
                try
                {
                    _basePath = Registry.GetValue(_cHKLM_FL + _cKeyDirs, _cKeyBase, "").ToString();
                }
                catch { }
            }

            // UserPath
            {
                try
                {
                    _userPath = Registry.GetValue(_cHKLM_FL + _cKeyDirs, _cKeyUser, "").ToString();
                }
                catch { }
            }

            // TmpPath
            {
                try
                {
                    _tmpPath = Registry.GetValue(_cHKLM_FL + _cKeyDirs, _cKeyTmp, "").ToString();
                }
                catch { }
            }

            // DataPath
            {
                try
                {
                    _dataPath = Registry.GetValue(_cHKLM_FL + _cKeyDirs, _cKeyData, "").ToString();
                }
                catch { }
            }

            // IniPath
            {
                try
                {
                    // The ini path is read from UserPath in the current user's hive, not the
                    // machine hive; if that is empty, the INIPATH getter later derives a per-user
                    // folder instead.
                    _iniPath = Registry.GetValue(_cHKCU_FL + _cKeyDirs, _cKeyUser, "").ToString();
                }
                catch { }
            }

            // für Config ermitteln
            if (_rootPath == "")
            {
                // _rootNew records only whether RootPath was found; the other paths do not affect
                // it.
                _rootNew = true;
            }
            else
            {
                _rootNew = false;
            }

            return iErr;
        }

        private string FindFix()
        {
            // Returns the first ready fixed drive whose name does not contain "C:\", else "C:\"
            // itself. Example: drives C: (fixed), D: (CD-ROM), E: (fixed) give "E:\"; with only C:
            // the result is "C:\".
            string s = @"C:\";
            DriveInfo[] drives = DriveInfo.GetDrives();
            foreach (DriveInfo drive in drives)
            {
                if (drive.IsReady && drive.DriveType == DriveType.Fixed && !drive.Name.Contains(s))
                {
                    s = drive.Name;
                    break; 
                }
            }
            return s;
        }

        private bool Exist(string p)
        {
            // True only for a non-empty path that names an existing folder after FLConst.DelSlash;
            // null and "" give false without touching the file system.
            if (!string.IsNullOrEmpty(p) && Directory.Exists(FLConst.DelSlash(p)))
                return true;
            return false;
        }

        /// <summary>
        /// Eintragen der aktuellen Ordner
        /// HKLM_FL + _cKeyDirs
        /// </summary>
        public void WriteDirs()
        {
            // Fills base, user, data and tmp paths first so that no empty or missing path is
            // written; every value is stored with FLConst.AddSlash applied.
            SetDefaultsFromRoot();

            // ExePath
            Registry.SetValue(_cHKLM_FL + _cKeyDirs, _cKeyExe, FLConst.AddSlash(_exePath), RegistryValueKind.String);

            // Verwaltungsverzeichnis
            Registry.SetValue(_cHKLM_FL + _cKeyDirs, _cKeyRoot, FLConst.AddSlash(_rootPath), RegistryValueKind.String);

            // AufrufPfade
            Registry.SetValue(_cHKLM_FL + _cKeyDirs, _cKeyBase, FLConst.AddSlash(_basePath), RegistryValueKind.String);
            Registry.SetValue(_cHKLM_FL + _cKeyDirs, _cKeyUser, FLConst.AddSlash(_userPath), RegistryValueKind.String);
            Registry.SetValue(_cHKLM_FL + _cKeyDirs, _cKeyData, FLConst.AddSlash(_dataPath), RegistryValueKind.String);
            Registry.SetValue(_cHKLM_FL + _cKeyDirs, _cKeyTmp , FLConst.AddSlash(_tmpPath), RegistryValueKind.String);

            // Einstellungen
            RemoveHKCUExePath();
            WriteHKCUExePath(FLConst.AddSlash(_exePath));
        }
        #endregion

        #region Sprache
        public int SHELL
        {
            get
            {
                try
                {
                    // The current UI culture, mapped by LCID_SystemToFL, is the default when the
                    // value is missing. If the Settings key itself is missing, GetValue returns
                    // null, unboxing to int throws, and the catch returns the unmapped LCID; e.g.
                    // de-AT gives 1031 in the first case but 3079 in the second.
                    int l = Thread.CurrentThread.CurrentUICulture.LCID;
                    l = LCID_SystemToFL(l);
                    return (int)Registry.GetValue(_cHKCU_FL + _cKeySettings, _cKeyLangIn, l);
                }
                catch
                {
                    return Thread.CurrentThread.CurrentUICulture.LCID;
                }
            }
            set
            {
                // Stored as a DWORD; Registry.SetValue creates the Settings key if needed.
                Registry.SetValue(_cHKCU_FL + _cKeySettings, _cKeyLangIn, value, Microsoft.Win32.RegistryValueKind.DWord);
            }
        }

        public int OUT
        {
            get
            {
                try
                {
                    // Same lookup as SHELL, but for the output language value, with the same
                    // mapped default and the same unmapped fallback when the key is missing.
                    int l = Thread.CurrentThread.CurrentUICulture.LCID;
                    l = LCID_SystemToFL(l);
                    return (int)Registry.GetValue(_cHKCU_FL + _cKeySettings, _cKeyLangOut, l);
                }
                catch
                {
                    return Thread.CurrentThread.CurrentUICulture.LCID;
                }
            }
            set
            {
                Registry.SetValue(_cHKCU_FL + _cKeySettings, _cKeyLangOut, value, Microsoft.Win32.RegistryValueKind.DWord);
            }
        }

        /// <summary>
        /// JALDERO-Sprachcode aus Systemwerten ermitteln.
        /// </summary>
        private int LCID_SystemToFL(int SysLcid)
        {
            // Reduces any regional variant of German, English, French or Italian to one fixed code
            // per language by the culture name prefix, e.g. de-CH (2055) gives 1031 and en-GB
            // gives 1033; any other language, such as ja-JP (1041), is returned unchanged. An
            // unsupported id makes the CultureInfo constructor throw, which the callers' catch
            // blocks absorb.
            CultureInfo ci = new CultureInfo(SysLcid);
            string s = ci.Name; // de-DE; en-UK; it-IT; fr-FR
            if (s.StartsWith("de-"))
            {
                return 1031;
            }
            if (s.StartsWith("en-"))
            {
                return 1033;
            }
            if (s.StartsWith("fr-"))
            {
                return 1036;
            }
            if (s.StartsWith("it-"))
            {
                return 1040;
            }
            return SysLcid;
        }

        #endregion

        #region Pfade 
        #region nicht registry
        public string EXEROOT
        {
            get
            {
                // Strips the version folder name and everything after its last case-insensitive
                // occurrence, e.g. "D:\Apps\" followed by that folder name gives "D:\Apps\", then
                // FLConst.DelSlash is applied. A path without the name is returned with only
                // DelSlash applied.
                string p = EXEPATH;
                if (!string.IsNullOrEmpty(p) && p.ToLower().Contains(@"Zennelia.Aktuell".ToLower()))
                {
                    p = p.Remove(p.ToLower().LastIndexOf(@"Zennelia.Aktuell".ToLower()));
                }
                return FLConst.DelSlash(p);
            }
        }

        public string EXEPATH
        {
            get
            {
                return FLConst.DelSlash(_exePath);
            }
            set
            {
                // Any path that does not already contain the version folder name gets it appended
                // as a subfolder, so EXEPATH always ends up at that folder. The field changes only
                // if the folder exists or can be created; otherwise the assignment is silently
                // ignored.
                if (!value.ToLower().Contains(@"Zennelia.Aktuell".ToLower()))
                    value = Path.Combine(value, "Zennelia.Aktuell");

                if (CheckAndCreate(value))
                    _exePath = value;
            }
        }

        /// <summary>
        /// Defaultwert angesetzt weil kein entsprechender Regedit-Eintrag vorhanden ist.
        /// </summary>
        public bool EXE_IsDefault
        {
            get
            {
                // Reports only what SetDefaultsRoot decided; values set later through EXEPATH do
                // not change it.
                return _exeDefault;
            }
        }
        #endregion

        /// <summary>
        /// Zugriff auf Verzeichnis mit den Software-Verzeichnissen.
        /// </summary>
        public string ROOTPATH
        {
            get
            {
                return FLConst.DelSlash(_rootPath);
            }
            set
            {
                // As with every path setter here, a value that is empty, lies on a drive that does
                // not exist, or cannot be created leaves the field unchanged without any error.
                if (CheckAndCreate(value))
                    _rootPath = value;
            }
        }

        /// <summary>
        /// Defaultwert angesetzt weil kein entsprechender Regedit-Eintrag vorhanden ist.
        /// </summary>
        public bool ROOT_IsDefault
        {
            get
            {
                return _rootIsDefault;
            }
        }

        /// <summary>
        /// Zugriff auf F+L-Basisverz..
        /// </summary>
        public string BASEPATH
        {
            get
            {
                return FLConst.DelSlash(_basePath);
            }
            set
            {
                if (CheckAndCreate(value))
                    _basePath = value;
            }
        }

        /// <summary>
        /// Zugriff auf Benutzerdaten
        /// </summary>
        public string DATAPATH
        {
            get
            {
                return FLConst.DelSlash(_dataPath);
            }
            set
            {
                if (CheckAndCreate(value))
                    _dataPath = value;
            }
        }

        /// <summary>
        /// Zugriff auf Benutzerverz. 
        /// </summary>
        public string USERPATH
        {
            get
            {
                return FLConst.DelSlash(_userPath);
            }
            set
            {
                if (CheckAndCreate(value))
                    _userPath = value;
            }
        }

        /// <summary>
        /// Zugriff auf Benutzervz. für Projektdaten
        /// </summary>
        public string INIPATH
        {
            get
            {
                // When ReadDirs found no per-user value, the ini path defaults to a subfolder of
                // the user path named after the Windows user name and is cached in the field; this
                // getter does not create the folder.
                if (_iniPath == "")
                    _iniPath = Path.Combine((_userPath), Environment.UserName);

                return FLConst.DelSlash(_iniPath);
            }
            set
            {
                if (CheckAndCreate(value))
                    _iniPath = value;
            }
        }

        /// <summary>
        /// Zugriff auf Temporär-Verz.
        /// </summary>
        public string TMPPATH
        {
            get
            {
                return FLConst.DelSlash(_tmpPath);
            }
            set
            {
                if (CheckAndCreate(value))
                    _tmpPath = value;
            }
        }
        #endregion

        #region ZenneliaNet:
        /// <summary>
        /// Prüfung, ob der Lizenzserver räumlich verlegt ist.
        /// </summary>
        public bool FLNET
        {
            get
            {
                long iw = 0;
                // Missing key gives null, which Convert.ToInt32 turns into 0, and a missing value
                // gives the default 0L, so both read as false; 0 and 1 also mean false, while 2
                // and higher mean true.
                iw = Convert.ToInt32(Registry.GetValue(_cKeyFLStatus, _cKeyFlNet, 0L));
                if (iw >= 2) // jede Zahl größer 1 ist als ZenneliaNet zu interpretiern.
                    return true;
                return false;
            }
        }       

        #endregion

        #region Allgemeiner Schlüssel:
        public string FL_ALLPLAN
        {
            set
            {
                // Write-only; Registry.SetValue creates the key if needed and stores the string as
                // a string value.
                Registry.SetValue(_cHKLM_FL + _cKeyAllPlan, "ZenneliaVersion", value);
            }
        }

        /// <summary>
        /// installierte verfahren (erhalten mit InstallUpdate)
        /// (HKLM_FL+Globals\Backup)
        /// </summary>
        public string INSTALLED_VERSION
        {
            get
            {
                // Returns null when the Backup key is missing, and "" when only the value is
                // missing.
                return (string)Registry.GetValue(_cHKLM_FL + _cKeyBack, _cKey_Installed, "");
            }
            set
            {
                // Registry.SetValue creates the Backup key if needed; a string value is stored as
                // a string.
                Registry.SetValue(_cHKLM_FL + _cKeyBack, _cKey_Installed, value);
            }
        }

        /// <summary>
        /// (HKLM_FL+Globals\Backup)
        /// </summary>
        public string ACTIV_VERSION
        {
            get
            {
                return (string)Registry.GetValue(_cHKLM_FL + _cKeyBack, _cKeyActivInst, "");
            }
            set
            {
                Registry.SetValue(_cHKLM_FL + _cKeyBack, _cKeyActivInst, value);
            }
        }

        /// <summary>
        /// (HKLM_FL+Globals\Backup)
        /// </summary>
        public string LAST_RELEASE
        {
            get
            {
                return (string)Registry.GetValue(_cHKLM_FL + _cKeyBack, _cKeyLastRelease, "");
            }
            set
            {
                Registry.SetValue(_cHKLM_FL + _cKeyBack, _cKeyLastRelease, value);
            }
        }
        public void RemoveLastRelease()
        {
            // Opened writable so that the value can be deleted; a missing key gives null and
            // nothing happens, and DeleteValue with false does not throw when the value is already
            // gone.
            RegistryKey regK = Registry.LocalMachine.OpenSubKey(_cKeyBack.TrimStart('\\'), true);
            if (regK != null)
            {
                regK.DeleteValue(_cKeyLastRelease, false);
                regK.Close();
            }
        }

        /// <summary>
        /// (HKLM_FL+Globals\Server)
        /// </summary>
        public string SERVER_LOCAL
        {
            get
            {
                return (string)Registry.GetValue(_cHKLM_FL + _cKeyServer, _cKeyLocal, "");
            }
            set
            {
                Registry.SetValue(_cHKLM_FL + _cKeyServer, _cKeyLocal, value);
            }
        }

        /// <summary>
        /// (HKLM_FL+Globals\Server)
        /// </summary>
        public string SERVER_NAME
        {
            get
            {
                return (string)Registry.GetValue(_cHKLM_FL + _cKeyServer, _cKeyServerName, "");
            }
            set
            {
                Registry.SetValue(_cHKLM_FL + _cKeyServer, _cKeyServerName, value);
            }
        }

        /// <summary>
        /// nur lesbar
        /// (HKLM_FL+Globals\Server)
        /// </summary>
        public string SERVER_PORT
        {
            get
            {
                // Read-only; like the other server getters it returns null when the Server key is
                // missing and "" when the value is missing.
                return (string)Registry.GetValue(_cHKLM_FL + _cKeyServer, _cKeyPort, "");
            }
        }
        #endregion

        #region allgemein

        public string DEMO_LABEL
        {
            get
            {
                // The subkey is created first so that GetValue finds the key and returns the
                // "Demo" default for a missing value instead of null.
                Registry.ClassesRoot.CreateSubKey(_cKeyDemoNew);
                return (string)Registry.GetValue(@"HKEY_CLASSES_ROOT" + _cKeyDemo, _cKeyLabel, "Demo");
            }
            set
            {
                Registry.ClassesRoot.CreateSubKey(_cKeyDemoNew);
                Registry.SetValue(@"HKEY_CLASSES_ROOT" + _cKeyDemo, _cKeyLabel, value);
            }
        }

        public DateTime DEMO_LIMIT
        {
            get
            {
                Registry.ClassesRoot.CreateSubKey(_cKeyDemoNew);
                // With the key ensured above, a missing limit value reads as today's date.
                return (DateTime)Registry.GetValue(@"HKEY_CLASSES_ROOT" + _cKeyDemo, _cKeyLimit, DateTime.Today);
            }
            set
            {
                Registry.ClassesRoot.CreateSubKey(_cKeyDemoNew);
                Registry.SetValue(@"HKEY_CLASSES_ROOT" + _cKeyDemo, _cKeyLimit, value);
            }
        }

        /// <summary>
        /// Löschen eines vorhandenen DemoEintrags (in der Regel nach Installation einer Archivversion).
        /// </summary>
        public void DeleteDemo()
        {
            try
            {
                // Removes the whole demo subkey with all its values; any exception, for example
                // when the key does not exist, is swallowed.
                Registry.ClassesRoot.DeleteSubKeyTree(_cKeyDemo);
            }
            catch
            {
            }
        }

        #endregion

        #region HKEY_CURRENT_USER
        /// <summary>
        /// Entfernen des Schlüssels HKCU_FL\Globals\Directories\ExePath
        /// </summary>
        private void RemoveHKCUExePath()
        {
            string sp = _cKeyDirs.TrimStart('\\');
            // A missing Directories key in the current user's hive gives null, and DeleteValue
            // then throws; DeleteValue also throws when the value is absent. Both cases end in the
            // empty catch.
            RegistryKey regK = Registry.CurrentUser.OpenSubKey(sp, true);
            try
            {
                regK.DeleteValue(_cKeyExe);
            }
            catch
            {
            }
        }
        /// <summary>
        /// Erzeugen des Schlüssels HKCU_FL\Globals\Directories\ExePath
        /// </summary>
        private void WriteHKCUExePath(string value)
        {
            try
            {
                // Registry.SetValue creates the current user's Directories key if needed; failures
                // are swallowed, so WriteDirs always completes.
                Registry.SetValue(_cHKCU_FL + _cKeyDirs, _cKeyExe, value.ToString());
            }
            catch
            {
            }
        }
        #endregion

        #region Windows-Registry
        public void Uninstall(string UninstallString, string DisplayName)
        {
            try
            {
                // Two independent steps: the older uninstall entry is deleted as a whole tree,
                // then the new entry receives the two given strings. Each step has its own catch,
                // so a missing old entry does not stop the new one from being written.
                Registry.LocalMachine.DeleteSubKeyTree(@"SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\F+L STATIK");
            }
            catch
            {
            }
            try
            {
                string k = @"HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\Zennelia";
                string u = "UninstallString";
                string d = "DisplayName";
                Registry.SetValue(k, u, UninstallString);
                Registry.SetValue(k, d, DisplayName);
            }
            catch
            {
            }
        }
        #endregion

        #region Sprache
        public bool LanguageRead(out int iIn, out int iOut)
        {
            try
            {
                // Always returns true. SHELL and OUT already catch their own registry errors, so
                // this fallback applies only if one of them still throws.
                iIn  = SHELL;
                iOut = OUT;
            }
            catch
            {
                iIn  = Thread.CurrentThread.CurrentUICulture.LCID;
                // The fallback for the output language uses the thread's regional culture, whereas
                // the shell language and the fallbacks inside SHELL and OUT use the UI culture.
                iOut = Thread.CurrentThread.CurrentCulture.LCID;
            }
            return true;
        }

        public bool LanguageWrite(int iIn, int iOut)
        {
            try
            {
                // Returns false when either write throws, e.g. when the current user's Settings
                // key cannot be written. If the shell value succeeds and the output value fails,
                // the shell value stays written.
                SHELL = iIn;
                OUT   = iOut;
            }
            catch
            {
                return false;
            }
            return true;
        }
        #endregion

        #region [ private Functions ]
        #region [ CheckDir ]
        private bool CheckDir(string dir)
        {
            DirectoryInfo di;
            // True only when the path is non-empty, its drive root exists and the folder itself
            // exists; unlike CheckAndCreate, it never creates anything.
            if (string.IsNullOrEmpty(dir)) return false;

            di = new DirectoryInfo(dir);
            if (!di.Root.Exists)
                return false;

            if (Directory.Exists(dir))
                return true;

            return false;
        }
        #endregion

        #region [ CheckAndCreate ]
        private bool CheckAndCreate(string dir)
        {
            DirectoryInfo di;
            if (string.IsNullOrEmpty(dir)) return false;
            
            di = new DirectoryInfo(dir);
            // Checking the root first keeps CreateDirectory from being tried on a drive that is
            // absent, e.g. "X:\Data" with no X: drive returns false at once.
            if (!di.Root.Exists)
                return false;

            if (Directory.Exists(dir))
                return true;

            try
            {
                // "C:\Temp" geht nicht weil "KEIN Schreibzugriff erlaubt wird"
                Directory.CreateDirectory(dir);
                return true;
            }
            catch
            {
                return false;
            }            
        }
        #endregion

        public int IsZenneliaAktuell()
        {
            // nicht aktuell wenn nicht                    "%wdir%aktuell\"
            int Errors = 0;
            // Returns FLConst.ERR_EXE only for an exe path longer than 2 characters that lacks the
            // version folder name (case-insensitive); an empty or very short path counts as fine
            // and returns 0.
            if (EXEPATH.Length > 2 && (!EXEPATH.ToLower().Contains(@"Zennelia.Aktuell".ToLower())))
            {
                Errors = FLConst.ERR_EXE;
            }
            return Errors;
        }

        public int CheckAll(Logger log)
        {
            int Errors = 0;
            bool bOk   = true;
            // With a logger, each failure is logged (the error text plus two formatted lines, the
            // second marked "#") and the checks continue; without one, a failing exe path returns
            // FLConst.ERR_EXE at once.
            if (!CheckAndCreate(EXEPATH))
            {
                if (log != null)
                {
                    bOk = false;
                    log.Add(FLConst.GetErrStr(FLConst.ERR_EXE));
                    log.Add(string.Format("{0,-12} \t {1,-12}\t'{2}'", "", "ExePath  =", EXEPATH));
                    log.Add(string.Format("{0,-12} \t {1,-12}\t'{2}'", "#", "ExePath  =", EXEPATH));
                }
                else
                    return FLConst.ERR_EXE;
            }
            if (!CheckAndCreate(BASEPATH))
            {
                if (log != null)
                {
                    bOk = false;
                    log.Add(FLConst.GetErrStr(FLConst.ERR_BASE));
                    log.Add(string.Format("{0,-12} \t {1,-12}\t'{2}'", "", "BasePath  =", BASEPATH));
                    log.Add(string.Format("{0,-12} \t {1,-12}\t'{2}'", "#", "BasePath  =", BASEPATH));
                }
                // The base path is reset to a fixed subfolder of the root whether or not a logger
                // was given; the setter creates it or, if that fails, silently keeps the old
                // value.
                BASEPATH = Path.Combine(ROOTPATH, @"Basis");
            }
            // The user path is only tested for existence here, not created; the replacement under
            // the root is then created by the USERPATH setter.
            if (!CheckDir(USERPATH))
            {
                if (log != null)
                {
                    bOk = false;
                    log.Add(FLConst.GetErrStr(FLConst.ERR_USER));
                    log.Add(string.Format("{0,-12} \t {1,-12}\t'{2}'", "", "UserPath  =", USERPATH));
                    log.Add(string.Format("{0,-12} \t {1,-12}\t'{2}'", "#", "UserPath  =", USERPATH));
                }
                USERPATH = Path.Combine(ROOTPATH, "User"); 
            }

            // bOk turns false only when a logger was given, so without one the base and user paths
            // are repaired silently and the conflict checks below still run.
            if (!bOk)
                return FLConst.ERR_REG_FALSE;

            // Later checks overwrite Errors, so when several apply the result has the priority
            // base-equals-exe, then data-equals-exe, then exe-is-special. Comparisons ignore case
            // but not differing trailing separators.
            if (EXEPATH.Length > 2)
            {
                if (IsSpecial(EXEPATH)) Errors = FLConst.ERR_EXE_SPECIAL;
                if (DATAPATH.ToLower() == EXEPATH.ToLower()) Errors = FLConst.ERR_DATA_EXE;

                if (BASEPATH.ToLower() == EXEPATH.ToLower()) Errors = FLConst.ERR_BASE_EXE;

                if (USERPATH.ToLower() == EXEPATH.ToLower())
                {
                    // A user path equal to the exe path is not reported as an error; it is
                    // redirected to the root folder instead.
                    USERPATH = ROOTPATH;
                }
            }
            return Errors;
        }

        public static bool IsSpecial(string dirName)
        {
            bool bIsSpecialDir = false;
            string lowerDir = dirName.ToLower();
            // A path that equals its own root (compared in lower case), e.g. "d:\", counts as
            // special; otherwise it must match one of the 13 listed system folders exactly, so
            // "c:\windows\system32\" with a trailing backslash does not match the System folder.
            string rootOnly = Directory.GetDirectoryRoot(lowerDir);
            if (rootOnly == lowerDir)
                bIsSpecialDir = true;

            if (!bIsSpecialDir)
            {
                List<string> sl = new List<string>(20);
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.Cookies).ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.Desktop).ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory).ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.Favorites).ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.History).ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.InternetCache).ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.Programs).ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.Recent).ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.SendTo).ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.StartMenu).ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.Startup).ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.System).ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.Templates).ToLower());

                // List.Contains compares whole strings, so a subfolder of a system folder, e.g.
                // the Desktop plus "\Work", is not special.
                if (sl.Contains(lowerDir))
                    bIsSpecialDir = true;
            }
            return bIsSpecialDir;
        }

        public static bool IsSpecialRoot(string dirName)
        {
            bool bSpecialDir = false;
            string lowerDir = dirName.ToLower();
            // Same drive-root test as IsSpecial, with a longer list that also includes the common
            // program files, personal and program files folders.
            string rootOnly = Directory.GetDirectoryRoot(lowerDir);
            if (rootOnly == lowerDir)
                bSpecialDir = true;

            if (!bSpecialDir)
            {
                List<string> sl = new List<string>(20);
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles).ToLower());
                // Besides the full folder paths, the list holds the bare lowercase enum names
                // (e.g. "desktop"), so a relative name equal to one of them also counts as
                // special.
                sl.Add("CommonProgramFiles".ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.Cookies).ToLower());
                sl.Add("Cookies".ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.Desktop).ToLower());
                sl.Add("Desktop".ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory).ToLower());
                sl.Add("DesktopDirectory".ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.Favorites).ToLower());
                sl.Add("Favorites".ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.History).ToLower());
                sl.Add("History".ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.InternetCache).ToLower());
                sl.Add("InternetCache".ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.Personal).ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles).ToLower());
                sl.Add("ProgramFiles".ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.Programs).ToLower());
                sl.Add("Programs".ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.Recent).ToLower());
                sl.Add("Recent".ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.SendTo).ToLower());
                sl.Add("SendTo".ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.StartMenu).ToLower());
                sl.Add("StartMenu".ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.Startup).ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.System).ToLower());
                sl.Add("System".ToLower());
                sl.Add(Environment.GetFolderPath(Environment.SpecialFolder.Templates).ToLower());
                sl.Add("Templates".ToLower());

                if (sl.Contains(lowerDir))
                    bSpecialDir = true;
            }
            return bSpecialDir;
        }

        public static bool DirSizeCheck(string dirName)
        {
            long size = 0;
            bool b = true;
            DirectoryInfo di = new DirectoryInfo(dirName);
            // Sums the sizes of all files in the folder and every subfolder; GetFiles throws if
            // the folder is missing or a subfolder cannot be read, and nothing here catches that.
            FileInfo[] rgFiles = di.GetFiles("*.*", SearchOption.AllDirectories);

            foreach (FileInfo fi in rgFiles)
            {
                size += fi.Length;
            }
            // The limit is 1,000,000,000 bytes in decimal; e.g. files of 600,000,000 and
            // 500,000,000 bytes sum to 1,100,000,000 and give false, while exactly 1,000,000,000
            // still gives true.
            if (size > 1000000000) // 1GB
                b = false;

            return b;
        }

        public void LogWrite(Logger log)
        {
            // The first section logs the in-memory paths, which after the default and check
            // methods can differ from what the machine hive holds; empty paths are left out.
            log.Add(string.Format("{0,-12} ", ".Registry HKLM:"));
            if (EXEPATH != "")
                log.Add(string.Format("{0,-12} \t {1,-12}\t'{2}'", ".", "ExePath  =", EXEPATH));
            if (BASEPATH != "")
                log.Add(string.Format("{0,-12} \t {1,-12}\t'{2}'", ".", "BasePath =", BASEPATH));
            if (USERPATH != "")
                log.Add(string.Format("{0,-12} \t {1,-12}\t'{2}'", ".", "UserPath =", USERPATH));
            if (DATAPATH != "")
                log.Add(string.Format("{0,-12} \t {1,-12}\t'{2}'", ".", "DataPath =", DATAPATH));
            if (TMPPATH != "")
                log.Add(string.Format("{0,-12} \t {1,-12}\t'{2}'", ".", "TmpPath  =", TMPPATH));
            if (ROOTPATH != "")
                log.Add(string.Format("{0,-12} \t {1,-12}\t'{2}'", ".", "RootPath =", ROOTPATH));

            log.Add(string.Format("{0,-12} ", ".Registry HKCU:"));
            string sh = "";
            try 
            {
                // The second section reads the current user's hive directly: a missing value is
                // logged as an empty string, while a missing key makes ToString throw on null and
                // the line is skipped.
                sh = Registry.GetValue(_cHKCU_FL + _cKeyDirs, _cKeyData, "").ToString();
                log.Add(string.Format("{0,-12} \t {1,-12}\t'{2}'", ".", "DataPath =", sh));
            }
            catch { }
            try 
            {
                sh = Registry.GetValue(_cHKCU_FL + _cKeyDirs, _cKeyTmp,  "").ToString();
                log.Add(string.Format("{0,-12} \t {1,-12}\t'{2}'", ".", "TmpPath  =", sh));
            }
            catch { }
            try 
            {
                sh = Registry.GetValue(_cHKCU_FL + _cKeyDirs, _cKeyUser, "").ToString();
                log.Add(string.Format("{0,-12} \t {1,-12}\t'{2}'", ".", "UserPath =", sh));
            }
            catch { }
            try 
            {
                sh = Registry.GetValue(_cHKCU_FL + _cKeyDirs, _cKeyProject, "").ToString();
                log.Add(string.Format("{0,-12} \t {1,-12}\t'{2}'", ".", "ProjektPath =", sh));
            }
            catch { }
        }
        #endregion
    }
}
