/*
 * Reads and writes INI-style files without native calls: the public methods pass the stored path
 * to private static helpers that mimic the kernel profile functions. Each helper re-reads the
 * whole file in code page 1252, finds the section with FindSection, bounds it with SectionEnd and
 * finds the key with FindKey; writes then rewrite every line of the file. Nothing is cached
 * between calls.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace Zennelia.Common
{
    /// <summary>
    /// Zugriff auf Ini-Datei.
    /// </summary>
    public partial class IniFile
    {

        // ** Dateizugriffe **
        #region Dateizugriffe
        // Die Profil-Funktionen des Kernels in verwaltetem Code (ANSI-Codepage 1252, ohne BOM): Sektionen und Schlüssel
        // ohne Beachtung der Groß-/Kleinschreibung; key == null löscht die Sektion, val == null den Schlüssel.
        private static long WritePrivateProfileString(string section, string key, string val, string filePath)
        {
            // A missing file starts as an empty line list, so even a section delete on it writes
            // an empty file.
            List<string> lines = File.Exists(filePath) ? new List<string>(File.ReadAllLines(filePath, Encoding.GetEncoding(1252))) : new List<string>();
            int start = FindSection(lines, section), end = start < 0 ? -1 : SectionEnd(lines, start);
            if (key == null)
            {
                if (start >= 0)
                    lines.RemoveRange(start, end - start);
            }
            else
            {
                // Removing a key from a section that does not exist returns before the file is
                // touched.
                if (start < 0 && val == null)
                    return 1;
                // A new section goes to the end of the file with end set to Count, so the key
                // below lands directly after the new header.
                if (start < 0)
                {
                    lines.Add("[" + section + "]");
                    start = lines.Count - 1;
                    end = lines.Count;
                }
                // An existing key keeps everything up to and including its first '=', so its
                // spelling and spacing survive and only the value changes; a key that is not found
                // is inserted at end, just before the next section header.
                int line = FindKey(lines, start, end, key);
                if (line >= 0 && val == null)
                    lines.RemoveAt(line);
                else if (line >= 0)
                    lines[line] = lines[line].Substring(0, lines[line].IndexOf('=') + 1) + val;
                else if (val != null)
                    lines.Insert(end, key + "=" + val);
            }
            // The folder is created first so a path whose directory does not exist yet can still
            // be written; 1 is returned on every path.
            string folder = Path.GetDirectoryName(Path.GetFullPath(filePath));
            Directory.CreateDirectory(folder);
            File.WriteAllLines(filePath, lines.ToArray(), Encoding.GetEncoding(1252));
            return 1;
        }

        private static int GetPrivateProfileString(string section, string key, string def, StringBuilder retVal, int size, string filePath)
        {
            // A null default counts as an empty string, and the default is what comes back when
            // the file, section or key is missing.
            string value = def ?? "";
            if (File.Exists(filePath))
            {
                string[] lines = File.ReadAllLines(filePath, Encoding.GetEncoding(1252));
                int start = FindSection(new List<string>(lines), section);
                int line = start < 0 ? -1 : FindKey(new List<string>(lines), start, SectionEnd(new List<string>(lines), start), key);
                if (line >= 0)
                {
                    value = lines[line].Substring(lines[line].IndexOf('=') + 1).Trim();
                    // One pair of matching quotes around the value is stripped: key = 'abc' yields
                    // abc, while a lone quote or mismatched quotes stay as they are.
                    if (value.Length > 1 && (value[0] == '"' || value[0] == '\'') && value[value.Length - 1] == value[0])
                        value = value.Substring(1, value.Length - 2);
                }
            }
            // The result is cut to size minus one characters, as a native buffer would be; with
            // 255 at most 254 characters come back.
            if (value.Length >= size)
                value = value.Substring(0, size - 1);
            retVal.Length = 0;
            retVal.Append(value);
            return value.Length;
        }

        private static int GetPrivateProfileInt(string section, string key, int def, string filePath)
        {
            StringBuilder value = new StringBuilder();
            GetPrivateProfileString(section, key, null, value, 255, filePath);
            int digits = 0;
            // Only a leading run of digits, with an optional minus sign at the very start, is
            // parsed: 42px gives 42, while px, an empty value, a lone minus or a number too large
            // for int gives the default.
            while (digits < value.Length && (char.IsDigit(value[digits]) || (digits == 0 && value[0] == '-')))
                digits++;
            int result;
            return int.TryParse(value.ToString(0, digits), out result) ? result : def;
        }

        // Zeile der Sektion [section] oder -1.
        private static int FindSection(List<string> lines, string section)
        {
            // Lines are trimmed and compared to [section] ignoring case; with duplicate headers
            // only the first is used.
            for (int i = 0; i < lines.Count; i++)
                if (string.Compare(lines[i].Trim(), "[" + section + "]", true) == 0)
                    return i;
            return -1;
        }

        // Zeile nach dem letzten Eintrag der Sektion, die in Zeile start beginnt.
        private static int SectionEnd(List<string> lines, int start)
        {
            // The section runs until the next line whose first non-blank character is '[', or to
            // the end of the file.
            int end = start + 1;
            while (end < lines.Count && !lines[end].TrimStart().StartsWith("["))
                end++;
            return end;
        }

        /// <summary>
        /// Only lines with '=' after at least one character count as entries; the text before '='
        /// is trimmed and compared ignoring case, and the first match wins.
        /// </summary>
        private static int FindKey(List<string> lines, int start, int end, string key)
        {
            for (int i = start + 1; i < end; i++)
            {
                int equal = lines[i].IndexOf('=');
                if (equal > 0 && string.Compare(lines[i].Substring(0, equal).Trim(), key, true) == 0)
                    return i;
            }
            return -1;
        }
        #endregion

        // ** Felder **
        #region Interne Felder

        // Pfad der Ini-Datei.
        private string _path;

        #endregion

        // ** Konstruktoren **
        #region Konstruktoren

        /// <summary>
        /// Konstrukor mit Dateipfad.
        /// </summary>
        /// <param name="INIPath">Pfad zu Ini-Datei.</param>
        public IniFile(string INIPath) : this()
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
            // A null key makes the helper remove the header together with all entries of the
            // section.
            WritePrivateProfileString(section, null, null, _path);
        }
        
        /// <summary>Ini-Werte schreiben</summary>
        /// <param name="Section">Sektion</param>
        /// <param name="Key">Schlüssel</param>
        /// <param name="Value">Wert</param>
        public void WriteValue(string Section, string Key, string Value)
        {
            // A null Value removes the key instead of writing it.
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

        /// <summary>Ini-Wert lesen und in den Typ T wandeln.</summary>
        public T ReadValue<T>(string Section, string Key, T Default)
        {
            // int goes through the digit parser with its default fallback; every other type is
            // read as a string, with Default turned into text as the fallback, and then converted
            // by Convert.ChangeType, which throws when the text does not fit T.
            if (typeof(T) == typeof(int))
                return (T)(object)ReadValue(Section, Key, (int)(object)Default);
            return (T)Convert.ChangeType(ReadValue(Section, Key, Convert.ToString(Default)), typeof(T));
        }
        #endregion
    }
}
