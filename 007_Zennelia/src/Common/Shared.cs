/*
 * Holds the program list and the settings profile as lazily created static singletons. Each getter
 * builds its object on first use, and setters can replace either one.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.Reflection;
using Zennelia.Common;

namespace Zennelia.Common
{
	public static class Shared
	{
		static Shared()
		{
		}


		private static ProgramList _programList;
		public static ProgramList ProgramList
		{
			get
			{
				// If the constructor throws, _programList stays null and the next get tries again.
				// If only CreateList throws, the partly filled list is kept. Either way a message
				// box is shown.
				if (_programList == null)
				{
					try
					{
						_programList = new ProgramList(false);
						_programList.CreateList();
					}
					catch (Exception ex)
					{
						System.Windows.Forms.MessageBox.Show("Fehler beim lesen der Programmliste\n" + ex.Message, "Interner Fehler");
                    }
                }
                return _programList;
            }
            set
            {
                _programList = value;
            }
		}

        private static Profile _profile;
        /// <summary>
        /// Builds &lt;iniPath&gt;/&lt;appName&gt;.Settings.xml. When AssureIniPath fails, it falls
        /// back to a Zennelia folder under LOCAL_APPDATA. Every call replaces the cached profile.
        /// </summary>
        public static Profile CreateProfile(string appName, string version)
        {
            string iniPath = Environment.IniPath;
            if (!Environment.AssureIniPath())
            {
                string basePath = Environment.GetSpezialFolderPath(Environment.SpecialFolder.LOCAL_APPDATA);
                iniPath = Path.Combine(basePath, "Zennelia");
            }
            if (!Directory.Exists(iniPath))
                Directory.CreateDirectory(iniPath);
            string path = Path.Combine(iniPath, appName + ".Settings.xml");
            _profile = new Profile(path, version);
            return _profile;
        }

        public static Profile Profile 
        {
            get 
            {
                // Uses the entry assembly's name and version; when there is no entry assembly, it
                // throws instead.
                if (_profile == null)
                {
                    Assembly asm = Assembly.GetEntryAssembly();
                    if (asm != null)
                        CreateProfile(asm.GetName().Name, asm.GetName().Version.ToString());
                    else
                        throw new ApplicationException("Die Profile Datei kann nicht erzeugt werden");
                }
                return _profile;
            }
            set 
            {
                _profile = value;
            }
        }
    }
}
