/*
 * Wraps the Windows private-profile functions for the single INI path given to the constructor;
 * each call reads or writes through the system, and nothing is cached here.
 */
using System.Runtime.InteropServices;
using System.Text;

namespace Zennelia.Tools
{
	public class IniFile
	{
		#region declarations
		[DllImport("kernel32")]
		private static extern long WritePrivateProfileString(
			string section, string key,
			string val, string filePath);
		[DllImport("kernel32")]
		private static extern int GetPrivateProfileString(
			string section, string key,
			string def, StringBuilder retVal,
			int size, string filePath);
		[DllImport("kernel32")]
		private static extern int GetPrivateProfileInt(
			string section, string key, int def,
			string filePath);
		#endregion

		#region members
		private string _path;
		#endregion

		#region methods and properties
		public IniFile()
		{
		}

		public IniFile(string INIPath)
		{
			_path = INIPath;
		}

		public void DeleteSection(string section)
		{
			// A null key makes the system delete the whole section.
			WritePrivateProfileString(section, null, null, _path);
		}

		public void WriteValue(string Section, string Key, string Value)
		{
			WritePrivateProfileString(Section, Key, Value, _path);
		}

		public void WriteValue(string Section, string Key, int Value)
		{
			WriteValue(Section, Key, Value.ToString());
		}

		public string ReadValue(string Section, string Key, string Default)
		{
			// Values longer than 254 characters come back cut off at the buffer size.
			StringBuilder temp = new StringBuilder(255);
			GetPrivateProfileString(Section, Key, Default, temp, 255, _path);
			return temp.ToString();

		}

		public int ReadValue(string Section, string Key, int Default)
		{
			// The system returns Default when the key is missing.
			return GetPrivateProfileInt(Section, Key, Default, _path);
		}

		#endregion
	}
}
