/*
 * Holds one language ID with its short and long name, defaulting to German (1031, "DEU",
 * "deutsch"), and writes all three into the "Language" section of an IniFile.
 */
using Zennelia.Common;

namespace Zennelia.Keys.Sections
{
  /// <summary>
	/// This class automates the Registry-Section Language.
	/// </summary>
	public class LCIDSection
	{
		private  const string section = "Language";

		private const string KEY_ID = "LCID";
		private const string KEY_LName = "longname";
		private const string KEY_SName = "shortname";

		private int		_Id;
		private string	_longname;
		private string	_shortname;

		/// <summary>
		/// Constructor
		/// </summary>
		public LCIDSection()
		{
			Set(1031, "DEU", "deutsch");
		}

		public void Set(int ID, string s_name, string l_name)
		{
			_Id = ID;
			_shortname = s_name;
			_longname = l_name;
		}

		/// <summary>
		/// Returns the numeric ID as text, e.g. "1031".
		/// </summary>
		public string ID
		{
			get { return _Id.ToString(); }
		}

		public string Long
		{
			get { return _longname; }
		}

		public string Short
		{
			get { return _shortname; }
		}

		/// <summary>
		/// Writes the LCID, shortname and longname keys in that order.
		/// </summary>
		internal void Write(IniFile iniFile, int i)
		{
			iniFile.WriteValue(section, KEY_ID, _Id);
			iniFile.WriteValue(section, KEY_SName, _shortname);
			iniFile.WriteValue(section, KEY_LName, _longname);
		}

	}
}
