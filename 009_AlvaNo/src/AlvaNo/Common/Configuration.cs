/*
 * Runs the program's start-up checks: license status, the FLDB900/FLDB901 components, the
 * configured directories, and installation of a sample project. CheckLicense sets the demo flag
 * that CheckFLDB reads later, so it has to be called first. _isDemo starts true, and only an
 * accepted license check clears it. CheckFLDB may set RestoreDB for callers to act on. CheckPath
 * validates BasePath, UserBasePath and TmpPath through Zennelia.Environment and writes back any
 * path that was chosen or normalized. Problems are shown in message boxes and reported as a false
 * return rather than as exceptions.
 */
using System;
using System.IO;
using System.Reflection;
using System.Windows.Forms;

using C1.C1Zip;

using AlvaNo.Common;
using AlvaNo.Common.Dialog;
using AlvaNo.Common.Processor;

using Zennelia.API;
using Zennelia.Common;

namespace AlvaNo.Common
{
	public class Configuration
    {
        /// <summary>
        /// Set only by CheckFLDB, when the user confirms swapping FLDB variants, and read through
        /// RestoreDB.
        /// </summary>
        private bool _restoreDB;
        /// <summary>
        /// Starts true. CheckLicense clears it only in the IsSSV case, or on an accepted result
        /// whose limitType has the top bit clear.
        /// </summary>
        private bool _isDemo = true;

		#region Konstruktion/Destruktion ------------------------------------
		public Configuration()
		{
		}
		#endregion

		#region Properties -------------------------------------------------
		public static System.Version AssemblyVersion
		{
			get
			{
				return System.Reflection.Assembly.GetExecutingAssembly().GetName().Version;
			}
		}
		/// <summary>
		/// Takes the Version of the first AssemblyZennelia attribute on the executing assembly and
		/// falls back to "00/00/" when there is none. CheckLicense passes this string to
		/// FLDisk.CheckProgramStart.
		/// </summary>
		public static string FLVersion
		{
			get
			{
				string	version = "00/00/";
				object[] attribs = Assembly.GetExecutingAssembly().GetCustomAttributes(true);

				if (attribs.Length > 0) 
				{
					foreach (var attrib in attribs)
					{
						Type	type = attrib.GetType();
						if (type == typeof(AssemblyZennelia))
						{
							AssemblyZennelia customAttrib = attrib as AssemblyZennelia;
							version = customAttrib.Version;
							break;
						}
					}
				}
				return version;
			}
		}

        /// <summary>
        /// liefert den Demo-Status
        /// </summary>
        public bool IsDemo
        {
            get
            { 
                return _isDemo;
            }
        }
        /// <summary>
        /// liefert, ob die FLDB wiederherzustellen ist
        /// </summary>
        public bool RestoreDB
        {
            get
            {
                return _restoreDB;    
            }
        }
		#endregion

		#region Methoden ----------------------------------------------------
		/// <summary>
		/// prüft die Programmlizenz
		/// </summary>
		/// <param name="programKey">Programm ID</param>
		/// <returns>true, wenn registriert</returns>
		public bool CheckLicense(uint programKey)
		{
			// In the IsSSV environment no license query is made, and the program runs as
			// registered.
			if (Zennelia.Environment.IsSSV)
			{
				_isDemo = false;
				return true;
			}

			uint	limitType = 0;
			uint	result = FLDisk.CheckProgramStart(programKey, FLVersion, ref limitType);
			bool	ok = true;

			// Results 0, 11 and 12 are accepted alike, and each clears demo mode only when bit 31
			// (0x80000000) of limitType is clear. For example, limitType 0x80000001 keeps demo
			// mode. Any other result leaves _isDemo true and shows the demo message.
			switch(result)
			{
				case 0:			// Programm ist freigeschaltet
					// Demo ??
					if ((limitType & 0x80000000) == 0)
					{
						_isDemo = false;
					}
					break;

				case 11:		// Programm hat noch Gültigkeit
				case 12:		// Programm hat noch Gültigkeit, dann Hinweis
					// Demo ??
					if ((limitType & 0x80000000) == 0)
					{
						_isDemo = false;
					}
					break;

				default:
					ok = false;
					break;
			}

			if (!ok)
			{
				MainFrame.ShowDemoMessage();
			}
			// The caller gets true in every case, and the outcome is carried by IsDemo.
			return true;
		}
        /// <summary>
        /// prüft und aktualisiert FLDB
        /// </summary>
        /// <returns></returns>
        public bool CheckFLDB()
        {
            // ExePath is joined directly with file names, so the checks depend on it ending with a
            // separator.
            string	curPath = Zennelia.Environment.ExePath;

            // testen, ob die Versionskomponente im Programmverzeichnis vorhanden ist
            if (!File.Exists(curPath + "FLDB901.dll"))
			{
                MessageBox.Show("Die Komponente <FLDB901.DLL> existiert nicht.\nBitte installieren Sie den AlvaNo neu.\n", "Fehler");
				return false;
			}

            if (!File.Exists(curPath + "FLDB900.dll"))
            {
                MessageBox.Show("Die Komponente <FLDB900.DLL> existiert nicht.\nBitte installieren Sie die FL-Programme neu.\n", "Fehler");
                return false;
            }

            // Sicherung, wenn nicit vorhanden
            if (!File.Exists(curPath + "FLDB900.bak"))
            {
                // A backup of FLDB900.900 is made only when no .bak exists yet. Copy failures are
                // ignored so the check can continue.
                try
                {
                    File.Copy(curPath + "FLDB900.900", curPath + "FLDB900.bak", true);
                }
                catch (Exception)
                {
                }
            }
            
            // Demo?
            VersionInfo		version = new VersionInfo();

            version.File = curPath + "FLDB900.dll";
            string	oldVersion = version.FileVersion;
            // FileVersion is split on commas and the third field is parsed as the variant. For "9,
            // 0, 1, 0", versions[2] is " 1", which int.Parse accepts as 1. Fewer than three
            // fields, or a non-numeric third field, throws.
            string[]	versions = oldVersion.Split(',');

            // Produktversion lesen
            int	testVersion = int.Parse(versions[2]);

            // In a non-demo run, a variant other than 1 asks whether to swap. No returns false.
            // Yes sets RestoreDB and goes straight to the copy without comparing versions.
            if (testVersion != 1 && !_isDemo)
            {
                // vertauschte FLDB-Varianten
                ChangeFLDB		changeFLDB = new ChangeFLDB();
                if (changeFLDB.ShowDialog() == DialogResult.No)
                {
                    return false;
                }
                _restoreDB = true;
            }
            else
            {
                // Version vergleichen
                version.File = curPath + "FLDB901.dll";

                // When FLDB901 has the same version string as FLDB900, FLDB900 is current and
                // nothing is copied.
                if (version.FileVersion == oldVersion)
                {
                    return true;
                }
            }
            // Datei kopieren
            try
            {
                // Overwrites FLDB900.dll with FLDB901.dll. A failure is shown to the user and
                // returned as false.
                File.Copy(curPath + "FLDB901.dll", curPath + "FLDB900.dll", true);
            }
            catch(Exception ex)
            {
                MessageBox.Show("Die Komponente <FLDB901.DLL> kann nicht kopiert werden.\n" + ex.Message, "Fehler");
                return false;
            }
            return true;
        }
		/// <summary>
		/// Prüft, ob die Pfade richtig ist
		/// </summary>
		/// <returns></returns>
		public bool CheckPath()
		{
            // BasePath
            string	path = Zennelia.Environment.BasePath;
            // BasePath is written back only when the checked path differs ignoring case, for
            // example after a directory was picked or a trailing backslash was added. A failed
            // check stops everything with false.
            if (CheckPath(ref path, "die Contoso Projektliste")) 
			{
                if (String.Compare(path, Zennelia.Environment.BasePath, true) != 0)
				{
					Zennelia.Environment.BasePath = path;
				}
			}
			else
			{
				return false;
			}

            // UserBasePath
            path = Zennelia.Environment.UserBasePath;
            // UserBasePath is created without asking. Only at that creation is the shared project
            // list copied in, if the user has none, and copy errors are ignored.
            if (!Directory.Exists(path))
            {
                // Pfad anlegen
                if (!CreatePath(path))
                    return false;

                
                // User-Projektliste anlegen, wenn nicht vorhanden
                string	userList = Zennelia.Environment.UserBasePath + FileNames.ProjectListFileName;

                if (!File.Exists(userList))
                {
                    string	projectList = Zennelia.Environment.BasePath + FileNames.ProjectListFileName;
                    if (File.Exists(projectList))
                    {
                        try
                        {
                            File.Copy(projectList, userList);
                        }
                        catch (Exception)
                        {
                        }
                    }
                }
		    }


            // TmpPath
            path = Zennelia.Environment.TmpPath;
            // TmpPath follows the same check and write-back rule as BasePath.
            if (CheckPath(ref path, "den Tmp-Pfad")) 
			{
				if (String.Compare(path, Zennelia.Environment.TmpPath, true) != 0)
				{
					Zennelia.Environment.TmpPath = path;
				}
			}
			else
			{
				return false;
			}
            
            return true;
		}
		/// <summary>
		/// Testen, ob der Pfad noch in Ordnung ist
		/// </summary>
		/// <param name="path">Welcher Pfad</param>
		/// <returns>false wenn Fehler</returns>
		private bool CheckPath(ref string path, string name)
		{
			// A missing directory is first offered for creation. Declining, or a failed creation,
			// opens SelectPath, and the picked location is accepted only if it exists. Cancelling
			// leaves ok false and path unchanged. On success, path goes through AssureBackslash
			// before it is returned by ref.
			bool	ok = false;

			// Pfad testen
			if(!Directory.Exists(path))
			{
				bool	testFlow = true;
				string	message = String.Format("Der eingestellte Pfad <{0}>\n für {1} existiert nicht.\nSoll er angelegt werden ?", path, name);
				if (MessageBox.Show(message, "Meldung", MessageBoxButtons.YesNo) == DialogResult.Yes)
				{
					// Pfad anlegen
					ok = CreatePath(path);
					if (ok)
					{
						testFlow = false;
					}
				}
				else
				{
					testFlow = true;
				}
			
				if (testFlow)
				{
					Zennelia.Dialog.SelectPath	selectPath = new Zennelia.Dialog.SelectPath();
					selectPath.Message = String.Format("Der eingestellte Pfad für {0} existiert nicht\nWählen sie ein gültiges Verzeichnis", name);
					selectPath.Title = "Fehler";
					selectPath.SelectedLocation = path;

					if (selectPath.ShowDialog() == DialogResult.OK)
					{
						// testen, ob der Pfad da ist
						if(Directory.Exists(selectPath.SelectedLocation))
						{
							ok = true;
							path = selectPath.SelectedLocation;
						}
					}
				}
			}
			else
			{
				ok = true;
			}

			if (ok) 
			{
				path = Zennelia.Common.Facilities.AssureBackslash(path);
			}
			return ok;
		}
		/// <summary>
		/// erstellt einen Pfad
		/// </summary>
		/// <param name="path"></param>
		/// <returns></returns>
		private bool CreatePath(string path)
		{
			bool	ok = false;

			try
			{
				// CreateDirectory also creates missing parent directories. Any exception is shown
				// to the user and turned into false.
				Directory.CreateDirectory(path);
				ok = true;
			}
			catch(Exception x)
			{
				MessageBox.Show("Der Pfad <" + path + "> kann nicht erstellt werden\n" + x.Message, "Fehler");
			}

			return ok;
		}
		/// <summary>
		/// Installiert das Demo-Projekt, wenn das Benutzer-Verzeichnis neu angelegt wurde
		/// </summary>
		/// <returns></returns>
		static public bool CreateDemoProject()
		{
            // Restores the sample backup from BasePath into DataPath through Project.RestoreV1.
            // Returns false only when the backup file is absent.
            string	backupName = Zennelia.Environment.BasePath + "FL-Manager Beispiel.FLBAK";

            if (File.Exists(backupName))
            {
                C1ZipFile	zipFile = new C1ZipFile();
                zipFile.Open(backupName);
                // Version 1 laden
                Project.RestoreV1(zipFile, Zennelia.Common.Facilities.AssureBackslash(Zennelia.Environment.DataPath), "FL-Manager Beispiel", "Kopieren");
                return true;
            }
			return false;
		}
		#endregion
    }
}
