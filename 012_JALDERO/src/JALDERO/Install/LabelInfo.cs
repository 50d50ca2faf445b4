/*
 * Reads an install label from a LABEL.ID file, whose first line is a version and second line a
 * date, and exposes both with fallbacks. The constructor reads from the shared application data
 * folder, and Version falls back to a name built from the Date getter.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Zennelia.Common;
using JALDERO.Install.Properties;

namespace JALDERO.Install
{
	internal class LabelInfo
	{
		private string _labelPath = "";
		private string _labelFile = "";
		private string _labelVersion = "-";
		private string _labelDate = "";

		internal LabelInfo()
		{
			// Store the label file in the common application data folder instead of the install location
			string userProfile = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData);
			_labelPath = Path.Combine(userProfile, "Zennelia");
			Read();
		}

		internal string Version
		{
			get 
			{ 
				// Date is never empty by the time it is read here, so an unread version of "-"
				// becomes "Release-" plus the Date text.
				if (_labelVersion == "-" && Date != "")
					return "Release-" + Date;
				return _labelVersion; 
			}
			set { _labelVersion = value; }
		}

		internal string Date
		{
			get
			{
				if (_labelDate == "")
				{
					if (File.Exists(_labelFile))
					{
						DateTime dating = File.GetLastWriteTime(_labelFile);
						// Month and day are not zero-padded, so month 3 day 7 ends in "-3-7".
						_labelDate = dating.Year.ToString()+"-"+dating.Month.ToString()+"-"+dating.Day.ToString();
					}
					else
						_labelDate = DateTime.Now.ToShortDateString();
				}
				return _labelDate;
			}
			set 
			{
				_labelDate = value.Replace(":", "-");
				_labelDate = _labelDate.Replace('/','.');
			}			
		}	
 
		public bool Read()
		{
			return Read(_labelPath);
		}

		public bool Read(string path)
		{
			_labelFile = Path.Combine(path, "LABEL.ID");
			try
			{
				StreamReader sr = new StreamReader(_labelFile);
				Version = sr.ReadLine();
				// A missing second line gives null here, which throws in the Date setter, so Read
				// returns false.
				Date = sr.ReadLine();
				sr.Dispose();
				// Cuts the version at its first '#', so "5.2###x" becomes "5.2".
				if (Version.Contains("###")) Version = Version.Remove(Version.IndexOf('#'));
				return true;
			}
			catch (Exception)
			{
				return false;
			}

		}
	}
}
