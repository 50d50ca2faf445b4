using System.Text;
using System.Runtime.InteropServices; //Dlls (kernel32.dll)

namespace Zennelia.Common
{
    /// <summary>
    /// Zugriff auf Ini-Datei.
    /// </summary>
    public class IniFile
    {

        // ** Kernel-Zugriffe **
        #region Kernel-Zugriffe
        [DllImport("kernel32", EntryPoint = "WritePrivateProfileStringW", ExactSpelling = true, CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        private static extern long WritePrivateProfileString(string section, string key, string val, string filePath);
        [DllImport("kernel32", EntryPoint = "GetPrivateProfileStringW", ExactSpelling = true, CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        private static extern int GetPrivateProfileString(string section, string key, string def, System.Text.StringBuilder retVal, int size, string filePath);
        [DllImport("kernel32", EntryPoint = "GetPrivateProfileIntW", ExactSpelling = true, CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        private static extern int GetPrivateProfileInt(string section, string key, int def, string filePath);
        #endregion

        // ** Felder **
        #region Interne Felder

        // Pfad der Ini-Datei.
        private string _path;

        #endregion

        // ** Konstruktoren **
        #region Konstruktoren

        /// <summary>
        /// Konstruktor.
        /// </summary>
        public IniFile() { }

        /// <summary>
        /// Konstrukor mit Dateipfad.
        /// </summary>
        /// <param name="INIPath">Pfad zu Ini-Datei.</param>
        public IniFile(string INIPath)
        {
            _path = INIPath;
        }

        #endregion

        // ** Methoden **
        #region Methoden

        /// <summary>Sektion löschen.
        /// <param name="section">Sectionname für Ini Datei</param>
        /// </summary>
        public void DeleteSection(string section)
        {
            WritePrivateProfileString(section, null, null, _path);
        }
        
        /// <summary>Ini-Werte schreiben</summary>
        /// <param name="Section">Sektion</param>
        /// <param name="Key">Schlüssel</param>
        /// <param name="Value">Wert</param>
        public void WriteValue(string Section, string Key, string Value)
        {
            WritePrivateProfileString(Section, Key, Value, _path);
        }

        /// <summary>
        /// Ini-Werte schreiben.
        /// </summary>
        /// <param name="Section">Sektion</param>
        /// <param name="Key">Schlüssel</param>
        /// <param name="Value">Wert</param>
        public void WriteValue(string Section, string Key, int Value)
        {
            this.WriteValue(Section, Key, Value.ToString());
        }

        /// <summary>Ini-Werte lesen.
        /// <param name="Section">Sektion</param>
        /// <param name="Key">Schlüssel</param>
        /// <param name="Default">bei Missachtung der Ini-Datei</param>
        /// <returns>ausgelesene Daten</returns>
        /// </summary>
        public string ReadValue(string Section, string Key, string Default)
        {
            System.Text.StringBuilder Value = new System.Text.StringBuilder(255);
            GetPrivateProfileString(Section, Key, Default, Value, 255, _path);
            return Value.ToString();
        }

        /// <summary>Ini-Werte lesen.
        /// <param name="Section">Sektion</param>
        /// <param name="Key">Schlüssel</param>
        /// <param name="Default">bei Missachtung der Ini-Datei</param>
        /// <returns>ausgelesene Daten</returns>
        /// </summary>
        public int ReadValue(string Section, string Key, int Default)
        {
            return GetPrivateProfileInt(Section, Key, Default, _path);
        }
        #endregion
    }
}
