/*
 * Reads single string values from the suite's registry keys, either machine-wide or per user, and
 * returns an empty string when the value is missing, so callers can test for Length == 0 without a
 * null check.
 */
using Microsoft.Win32;

namespace Zennelia.API
{
    /// <summary>
    /// Values of the suite's registry keys that the installer writes, besides FLDisk's folders.
    /// </summary>
    public static class FLRegistry
    {
        private static string Value(string key, string name)
        {
            // A missing key and a missing value both come back as null here, because null is
            // passed as the default.
            object value = Registry.GetValue(key, name, null);
            return value == null ? "" : value.ToString();
        }

        public static string RootPath
        {
            get { return Value(@"HKEY_LOCAL_MACHINE\" + FLDisk.KeyDirectories, "RootPath"); }
        }

        public static string ProjectFolderPath
        {
            get { return Value(@"HKEY_LOCAL_MACHINE\" + FLDisk.KeyDirectories, "ProjectPath"); }
        }

        /// <summary>
        /// Reads BasePath from the current user's key, while FLDisk.RegBasePath reads only the
        /// machine's.
        /// </summary>
        public static string BasePathCU
        {
            get { return Value(@"HKEY_CURRENT_USER\" + FLDisk.KeyDirectories, "BasePath"); }
        }

        public static string LocalComputer
        {
            get { return Value(@"HKEY_LOCAL_MACHINE\" + FLDisk.KeyServer, "localComputer"); }
        }
    }
}
