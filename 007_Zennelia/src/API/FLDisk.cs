using System;
using System.Globalization;
using System.IO;
using Microsoft.Win32;

namespace Zennelia.API
{
    /// <summary>
    /// Installation facts of the suite: folders and settings from the registry that the installer
    /// writes, the languages the installation holds (its language folders in ExePath), and the
    /// licence facts. The licence files (FLDisk.BIN/FLDisk.FLZ) are not read here: FLDisk answers as
    /// a machine without a licence (demo, no program licensed, no SSV), and Open of a licence file fails.
    /// </summary>
    public static class FLDisk
    {
        internal const string KeyDirectories = @"Software\Valsatec + Beldevan GmbH\Globals\Directories";
        internal const string KeySettings = @"Software\Valsatec + Beldevan GmbH\Globals\Settings";
        internal const string KeyServer = @"Software\Valsatec + Beldevan GmbH\Globals\Server";

        private static string[] _languageFolders;
        private static int _languageIndex;

        #region Licence
        /// <summary>Opens the installed licence; 0 when it could be read.</summary>
        public static int Open()
        {
            return Open(Path.Combine(RegExePath(), "FLDisk.BIN"));
        }

        /// <summary>Opens a licence file; 0 when it could be read. No licence can be read here.</summary>
        public static int Open(string licenceFile)
        {
            return File.Exists(licenceFile) ? -2 : -1;
        }

        public static void Close() { }

        public static string ClientName() { return ""; }
        public static string ClientNumber() { return "0"; }
        public static int IsSSV() { return 0; }
        public static int IsDemo() { return 1; }
        public static int CountLicenses() { return 0; }
        public static uint ProgramCount() { return 0; }
        public static string BuildDate() { return ""; }

        /// <summary>Version of a licensed program, null when the program is not licensed.</summary>
        public static string ProgramVersion(int programKey) { return null; }

        /// <summary>0 when the program may start; here no program is licensed.</summary>
        public static uint CheckProgramStart(uint programKey, string version, ref uint limitType)
        {
            limitType = 0x80000000;
            return 1;
        }

        /// <summary>Program of the index-th licence entry; here there is none (returns 1, prgId 0).</summary>
        public static uint CheckPrgInstalled(uint index, uint licence, ref uint prgId, ref uint control, IntPtr reserved)
        {
            prgId = 0;
            return 1;
        }

        /// <summary>Converts a licence file to its binary form; the converter is not here (returns 1).</summary>
        public static int WriteBinFile(string source, string target) { return 1; }
        #endregion

        #region Folders
        private static string Dir(RegistryKey root, string name)
        {
            using (RegistryKey key = root.OpenSubKey(KeyDirectories))
            {
                object value = key == null ? null : key.GetValue(name);
                return value == null ? "" : Zennelia.Common.Facilities.AssureBackslash(value.ToString());
            }
        }

        // HKCU first, then HKLM
        private static string UserOrMachineDir(string name)
        {
            string value = Dir(Registry.CurrentUser, name);
            return value.Length > 0 ? value : Dir(Registry.LocalMachine, name);
        }

        public static string RegExePath() { return UserOrMachineDir("ExePath"); }
        public static string RegBasePath() { return Dir(Registry.LocalMachine, "BasePath"); }
        public static string RegDataPath() { return Dir(Registry.LocalMachine, "DataPath"); }
        public static string RegTmpPath() { return UserOrMachineDir("TmpPath"); }
        public static string RegUserPath() { return Dir(Registry.LocalMachine, "UserPath"); }

        /// <summary>The user's settings folder (HKCU UserPath, else the machine's).</summary>
        public static string RegINIPath() { return UserOrMachineDir("UserPath"); }

        public static void RegSetDataPath(string path)
        {
            Registry.SetValue(@"HKEY_LOCAL_MACHINE\" + KeyDirectories, "DataPath", path);
        }

        public static string ExePath { get { return RegExePath(); } }
        public static string BasePath { get { return RegBasePath(); } }
        public static string DataPath { get { return RegDataPath(); } }
        public static string UserPath { get { return RegUserPath(); } }
        public static string IniPath { get { return RegINIPath(); } }

        public static string TmpPath
        {
            get { return RegTmpPath(); }
            set { Registry.SetValue(@"HKEY_CURRENT_USER\" + KeyDirectories, "TmpPath", Zennelia.Common.Facilities.AssureBackslash(value)); }
        }
        #endregion

        #region Settings
        public static int Setting(string name, int defaultValue)
        {
            object value = Registry.GetValue(@"HKEY_CURRENT_USER\" + KeySettings, name, null);
            return value == null ? defaultValue : Convert.ToInt32(value);
        }

        public static void SetSetting(string name, int value)
        {
            Registry.SetValue(@"HKEY_CURRENT_USER\" + KeySettings, name, value, RegistryValueKind.DWord);
        }

        /// <summary>Colour setting number index as 0x00RRGGBB (default white).</summary>
        public static uint RegColor(int index)
        {
            return (uint)Setting("Color" + index, 0xFFFFFF);
        }

        public static string OSVersion()
        {
            return System.Environment.OSVersion.VersionString;
        }
        #endregion

        #region Languages
        public static uint LanguageShell() { return (uint)Setting("LanguageShell", CultureInfo.CurrentUICulture.LCID); }
        public static uint LanguageOut() { return (uint)Setting("LanguageOut", CultureInfo.CurrentCulture.LCID); }
        public static uint LanguageShellID() { return LanguageShell(); }
        public static void SetLanguageShell(uint lcid) { SetSetting("LanguageShell", (int)lcid); }
        public static void SetLanguageOut(uint lcid) { SetSetting("LanguageOut", (int)lcid); }

        /// <summary>Folder of the desktop language in ExePath (e.g. ExePath\Deu\); ExePath when it is missing.</summary>
        public static string LanguageShellPath
        {
            get
            {
                CultureInfo culture = CultureInfo.GetCultureInfo((int)LanguageShellID());
                foreach (string folder in LanguageFolders())
                    if (string.Compare(Path.GetFileName(folder), culture.ThreeLetterWindowsLanguageName, true) == 0)
                        return Zennelia.Common.Facilities.AssureBackslash(folder);
                return RegExePath();
            }
        }

        private static string[] LanguageFolders()
        {
            string exePath = RegExePath();
            return exePath.Length > 0 && Directory.Exists(exePath) ? Directory.GetDirectories(exePath, "???") : new string[0];
        }

        /// <summary>First language the installation holds (LCID), 0 when there is none.</summary>
        public static uint FirstLanguageID()
        {
            _languageFolders = LanguageFolders();
            Array.Sort(_languageFolders, StringComparer.OrdinalIgnoreCase);
            _languageIndex = 0;
            return NextLanguageID();
        }

        /// <summary>Next language of the installation (LCID), 0 after the last.</summary>
        public static uint NextLanguageID()
        {
            while (_languageFolders != null && _languageIndex < _languageFolders.Length)
            {
                string name = Path.GetFileName(_languageFolders[_languageIndex++]);
                CultureInfo found = null;
                foreach (CultureInfo culture in CultureInfo.GetCultures(CultureTypes.SpecificCultures))
                    if (string.Compare(culture.ThreeLetterWindowsLanguageName, name, true) == 0 && (found == null || culture.LCID < found.LCID))
                        found = culture;
                if (found != null)
                    return (uint)found.LCID;
            }
            return 0;
        }
        #endregion
    }
}
