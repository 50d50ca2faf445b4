/*
 * Backs up a project into a zip archive, restores archives of the older and the newer layout, and
 * imports a single exported position into the current project. Backup, both restore methods and
 * the project-list registration are static and work on the global MainFrame project list. Import
 * needs an instance holding a valid DBProject. Both restore paths and the import check archive
 * entry names with IsRelativeEntry before writing, and a restored project is registered through
 * AddToProjectlist, which also raises a project-changed notification. Most outcomes go to message
 * boxes, but RestoreV0 lets exceptions propagate after showing its error message.
 */
namespace AlvaNo.Common.Processor
{
	using System;
	using System.IO;
	using System.Windows.Forms;
	using C1.C1Zip;
	using Zennelia.Common;
	using Zennelia.DB;
	using AlvaNo.Common.Progress;

	/// <summary>
	/// Verarbeitung von Projekten: Sicherung, Wiederherstellung und Import von Positionen.
	/// </summary>
	public class Project
	{
		/// <summary>
		/// Wenn <see cref="Valid"/> false zurückgibt gibt dies an daß <see cref="DBProject"/> auf <see langword="null"/> gesetzt wurde.
		/// </summary>
		protected Zennelia.DB.Project		_dbProject;
		/// <summary>
		/// Mirrors whether _dbProject is non-null. Both constructors and the DBProject setter keep
		/// the two in step.
		/// </summary>
		protected bool					_valid;
		protected string				_importPath;
        protected StringResource        _resource;

		#region Constructor/Destructor
		/// <summary>
		/// Initialisierung des Objekts ohne Angbe eines <see cref="Zennelia.DB.Project"/> Objekts.
		/// </summary>
		public Project() :this( (Zennelia.DB.Project)null)
		{
		}
		/// <summary>
		/// Initialisierung des Objekts mit angabe eines <see cref="Zennelia.DB.Project"/> Objekts.
		/// </summary>
		/// <param name="dbProject">Zennelia.DB.Project Project Objekt</param>
		public Project(Zennelia.DB.Project dbProject)
		{
			//
			// DB.ProjectRef
			//
			_dbProject	= dbProject;
			_valid      = _dbProject != null;
            //
            // Ressourcen
            //
            _resource   = new StringResource(typeof(Project).Namespace + ".Strings");
		}
		#endregion

        #region Public properties

        /// <summary>
        /// Das mit dem Kommando verknüpfte Zennelia.DP.Project-Objekt
        /// </summary>
        public Zennelia.DB.Project DBProject
        {
            get
            {
                return _dbProject;
            }
            set
            {
                _dbProject  = value;
                _valid      = _dbProject  != null;

            }
		}		
        /// <summary>
        /// Gibt an ob die Kommandos gültig sind
        /// </summary>
        public bool Valid
        {
            get
            {
                return _valid;
            }
        }
        #endregion
        
        #region Backup and Restore
        public static bool Backup(Zennelia.DB.Project dbProject, string backupFile)
        {
            // Without a project nothing is written and false is returned.
            if(dbProject == null)
                return false;
            string  path, name;
            path    = System.IO.Path.GetDirectoryName(backupFile);
            name    = System.IO.Path.GetFileName(backupFile);
            // An existing archive is only detected for projects with Version above zero.
            // Overwriting needs confirmation, and No ends the backup with false.
            if(dbProject.Version > 0 && System.IO.File.Exists(backupFile))
            {
                string  txtFileExists   = "Eine Datei mit dem Name {0}\nexistiert bereits soll diese überschrieben werden ?";
                txtFileExists           = string.Format(txtFileExists, backupFile);
                DialogResult dlg        = MessageBox.Show(txtFileExists, "Warnung", MessageBoxButtons.YesNo,
                    MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2);
                if(dlg == DialogResult.Yes)
                    System.IO.File.Delete(backupFile);
                else
                    return false;
            }
            //
            // Archiv erstellen;
            //
            Pack        progress    = new Pack();
            progress.Title          = "Projekt sichern";
            // The comment holds version, name and directory of the project on separate lines.
            progress.Comment        = String.Format("V{0}\n{1}\n{2}",
                dbProject.Version, dbProject.Name, dbProject.FilePath);
            DirectoryInfo       dir = new DirectoryInfo(dbProject.FilePath);
            // For Version above zero every file in the project directory is packed with PathLevel
            // 1. Otherwise only files whose base name matches the project file are packed with
            // PathLevel 0: BAU.PRO gives the pattern BAU.*.
            if (dbProject.Version > 0)
            {
                progress.PathLevel      = 1;
                FileInfo[]      files   = dir.GetFiles();
                progress.Progress(files, backupFile);
            }
            else
            {
                progress.PathLevel      = 0;
                string          pattern = Path.GetFileNameWithoutExtension(dbProject.PathAndFile) + ".*";
                FileInfo[]      files   = dir.GetFiles(pattern);
                progress.Progress(files, backupFile);
            }
            // Returns true once the files have been handed to the progress object.
            return true;
        }
        /// <summary>
        /// Wiederherstellen eines alten FLPROJEKT-Archives
        /// </summary>
        /// <param name="zipFile"></param>
        /// <param name="restorePath"></param>
        /// <param name="projectName"></param>
        public static void RestoreV0(C1ZipFile zipFile, string restorePath, string projectName)
        {
            
            // The first entry's base name is used as the project file name. restorePath is joined
            // by plain concatenation and must end with a separator: "C:\Proj\" and "BAU.PRO" give
            // "C:\Proj\BAU.PRO".
            string  restoreName = Path.GetFileNameWithoutExtension(zipFile.Entries[0].FileName);
            string  restoreFile = restoreName;
            string  restoreFull = restorePath + restoreFile + ".PRO";
            bool    restore     = true;
            // An existing project file is only replaced after confirmation. Declining returns at
            // once, before anything is extracted.
            if(File.Exists(restoreFull))
            {
                string  msg = string.Format("Die Projektdatei {0} existiert bereits\nSoll das Projekt überschrieben werden ?", restoreName);
                DialogResult   result  = MessageBox.Show(msg, "AlvaNo", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation);
                if(result == DialogResult.Yes)
                {
                    File.Delete(restoreFull);
                }
                else
                {
                    restore = false;
                    return;
                }
            }
            //
            // Projekt entpaken
            //
            try
            {
                // Entries whose names are rooted or contain a .. segment are skipped instead of
                // extracted.
                for(int i = 0; i < zipFile.Entries.Count; i++)
                {
                    C1ZipEntry  entry   = zipFile.Entries[i];
                    string      relName = entry.FileName.Replace(restoreName, restoreFile);
                    if(!IsRelativeEntry(relName))
                        continue;
                    restoreFull         = restorePath + relName;
                    zipFile.Entries.Extract(i, restoreFull);
                }
                string  projectFile     = restorePath + restoreFile + ".PRO";
                AddToProjectlist(projectFile);
                // Clearing restore marks success. If an exception leaves it set, the finally block
                // shows the error message and the exception still reaches the caller.
                restore = false;
            }
            finally
            {
                if(restore)
                {
                    MessageBox.Show("Es ist ein Fehler aufgetreten\nDas Projekt kann nicht wieder hergestellt werden\n", "AlvaNo", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    restore = false;
                }
            }
        }
        public static void RestoreV1(C1.C1Zip.C1ZipFile zipFile, string restorePath, string projectName, string title)
        {
            bool        error   = false;
            int         items   = zipFile.Entries.Count;
            // The directory name starts at the last FLPROJEKT_ in the upper-cased comment and is
            // cut from the original comment at that index, then trailing slashes are removed. A
            // comment ending in "...\flprojekt_12\" yields "flprojekt_12".
            string      comment = zipFile.Comment.ToUpper();
            int         start   = comment.LastIndexOf("FLPROJEKT_");
            if(start < 0)
            {
                MessageBox.Show("Es ist ein Fehler aufgetreten\nDies ist keine gültige Projektsicherung\n", 
                    "AlvaNo", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            //
            char[]      split   = new char [] { '\\', '/' }; 
            string      backup  = zipFile.Comment.Substring(start);
            backup              = backup.TrimEnd(split);	
            // A name that is rooted or contains a .. segment is refused as not being a valid
            // backup, and nothing is restored.
            if(!IsRelativeEntry(backup))
            {
                MessageBox.Show("Es ist ein Fehler aufgetreten\nDies ist keine gültige Projektsicherung\n", 
                    "AlvaNo", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            // restorePath is concatenated directly, so it needs a trailing separator.
            string      restore = restorePath + backup;
            bool        exists  = System.IO.Directory.Exists(restore);
            //
            // Wenn Verzeichnis existiert-- wird dies ersetzt
            //
            #region create directory
            try
            {
                // An existing directory is only replaced after confirmation when the archive has
                // entries. Yes deletes its top-level files but keeps subdirectories. No sets items
                // to 0, so nothing is extracted and no message follows. In all other cases the
                // directory is created.
                if(exists && items > 0)
                {
                    DialogResult    confirm = MessageBox.Show("Das Projektverzeichnis :\n" + restore + 
                        "\nexistiert bereits. Soll es ersetzt werden ?", "Warnung", MessageBoxButtons.YesNo);
                    if(confirm == DialogResult.Yes)
                    {
                        string[]        files   = System.IO.Directory.GetFiles(restore);
                        foreach (string file in files)    	
                        {
                            File.Delete(file);
                        }
                    }
                    else
                    {
                        items = 0;
                    }
                }
                else
                    System.IO.Directory.CreateDirectory(restore);
            }
            catch (IOException)
            {
                // Any failure while preparing the directory leads to the error message below and
                // stops extraction.
                error   = true;
            }
            catch (Exception)
            {
                error   = true;
            }
            #endregion
            if (error)
            {
                MessageBox.Show("Es ist ein Fehler aufgetreten\nDas Projekt kann nicht wieder hergestellt werden\n", 
                    "AlvaNo", MessageBoxButtons.OK, MessageBoxIcon.Error);
                items   = 0;
            }
            //
            // Jetzt Entpacken
            //
            #region Unpacken
            if (items > 0)
            {
                Unpack  progress    = new Unpack();
                progress.Title      = title;
                progress.Info       = string.Format("Wiederherstellung des Projektes\r\n{0}", projectName);
                // The archive is unpacked into restorePath itself, and the project file is then
                // looked for as NewFileName inside the restore directory. A false result from
                // Unpack shows an error instead.
                if (progress.Progress(zipFile, restorePath))
                {
                    string  projectFile = Path.Combine(restore, Zennelia.DB.Project.NewFileName);
                    AddToProjectlist(projectFile);
                }
                else
                {
                    MessageBox.Show("Es ist ein Fehler aufgetreten\nDas Projekt kann nicht wieder hergestellt werden\n", 
                        "AlvaNo", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            #endregion
        }
        private static bool IsRelativeEntry(string name)
        {
            // Accepts only non-empty, non-rooted names where no segment split at \ or / equals
            // "..". For example "P1\a.par" passes, while "..\a.par" and "C:\a.par" fail.
            if(string.IsNullOrEmpty(name) || Path.IsPathRooted(name))
                return false;
            foreach(string part in name.Split('\\', '/'))
            {
                if(part == "..")
                    return false;
            }
            return true;
        }
        private static void AddToProjectlist(string projectFile)
        {
            // A project file that does not exist is ignored without a message.
            if(File.Exists(projectFile))
            {
                Zennelia.DB.Project  dbRestore   = MainFrame.ProjectList.FromPathAndFile(projectFile);
                if (dbRestore == null)
                {
                    // A project not yet in the list is registered through ToActiv. A key of 0 or
                    // below shows a message, but in both cases the list is refreshed and searched
                    // again.
                    int     key = Zennelia.API.DB.Interface.Project.ToActiv(projectFile);
                    if (key <= 0)
                    {
                        string  txtDbKeyError   = "Das Projekt {0}\n kann nicht zur Projektliste aufgenommen werden.";
                        txtDbKeyError = string.Format(txtDbKeyError, projectFile);
                        MessageBox.Show(txtDbKeyError, "AlvaNo", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                    MainFrame.ProjectList.Refresh(true);
                    dbRestore                     = MainFrame.ProjectList.FromPathAndFile(projectFile);
                }
                // The change notification is raised only for a project now found in the list,
                // including one that was already listed before the restore.
                if (dbRestore != null)
                {
                    Zennelia.DB.Notify.EventProject(dbRestore, Zennelia.DB.Action.ProjectChanged);
                }
            }
        }
        #endregion

        #region Import / Export
        public virtual Zennelia.DB.Position Import(Source import)
        {
            Zennelia.DB.Position       dbPosition   = null;
            //
            if (_valid)
            {
                Zennelia.Common.Profile    profile     = MainFrame.Profile;
                string                  path;
                //
                switch (import)
                {
                    case Source.Disk:
                        path    = "A:\\";
                        break;
                    default:
                        path    = profile.Load("Path", "Import", Zennelia.Environment.TmpPath);
                        break;
                }
                OpenFileDialog      open    = new OpenFileDialog();
                open.Title                  = _resource.GetString("TitleImportPosition");
                open.InitialDirectory       = path;
                open.DefaultExt             = ".FLPOS";
                open.Filter                 = "FL-Positions Daten (*.FLPOS)|*.FLPOS";
                open.CheckFileExists        = true;
                if (open.ShowDialog() == DialogResult.OK)
                {
                    C1ZipFile           zipFile     = new C1ZipFile();
                    try
                    {
                        // The archive is closed in the finally block on every path. An exception
                        // is shown with its message, and the method then returns null or the
                        // position already added.
                        zipFile.Open(open.FileName);
                        //
                        // Wiederherstellung der Position
                        //
                        if (zipFile.Entries.Count > 0)
                        {
                            C1ZipEntry      entry       = zipFile.Entries[0];
                            // The first entry must be a relative name ending in ".pos", compared
                            // case-sensitively. Otherwise nothing is imported.
                            if (entry.FileName.EndsWith(".pos") && IsRelativeEntry(entry.FileName))
                            {
                                // This data file is extracted to the temporary directory and
                                // passed to the import API through the exchange structure.
                                string          tmpFile     = Zennelia.API.FLDisk.TmpPath + entry.FileName;
                                zipFile.Entries.Extract(0, tmpFile);
                                Zennelia.API.DB.Structs.EXCHANGE  exchange    = DBProject.Exchange();
                                exchange.TmpPath            = Zennelia.Environment.TmpPath;
                                exchange.TmpFile            = tmpFile;
                                //
                                string[]        info        = zipFile.Comment.Split('|');      
                                Zennelia.Common.FLProgram  flProgram   = MainFrame.ProgramList[info[0]];
                                if (info.Length > 2 && flProgram != null)
                                {
                                    // The directory of the chosen file is remembered in the
                                    // profile only for imports from disk.
                                    if (import == Source.Disk)
                                    {
                                        path    = System.IO.Path.GetDirectoryName(open.FileName);
                                        profile.Save("Path", "Import", path, false);
                                    }
                                    //
                                    // Als Information wird die alte Ident benötigt um die 
                                    // Parameterdatei umzubennen
                                    //
                                    string  dbName  = DBProject.CreateUniqueName(info[1], (ushort)flProgram.Key);
                                    exchange.ProgramName    = info[0];
                                    exchange.PositionName   = dbName;
                                    // A result of 0 or more counts as success. The position is
                                    // then added under exchange.PositionName, which is passed by
                                    // ref and read back after the call.
                                    int     importResult    = Zennelia.API.DB.Interface.Position.Import(ref exchange);
                                    if (importResult >= 0)
                                    {
                                        dbPosition      = DBProject.AddPosition(exchange.PositionName, (ushort)flProgram.Key);
                                        if (dbPosition != null)
                                        {
                                            Zennelia.DB.Notify.EventProject(DBProject, Zennelia.DB.Action.ProjectChanged);
                                            // The remaining entries are further files of the
                                            // position. The old ident in each name is replaced by
                                            // the new FileIdent before extraction into the project
                                            // directory, so with old P3 and new P7, "P3.par"
                                            // becomes "P7.par".
                                            for (int i = 1; i < zipFile.Entries.Count; i++)
                                            {
                                                entry       = zipFile.Entries[i];
                                                string      relName = entry.FileName.Replace(info[2], dbPosition.FileIdent);
                                                if (!IsRelativeEntry(relName))
                                                    continue;
                                                string      file    = dbPosition.Project.FilePath + relName;
                                                zipFile.Entries.Extract(i, file);
                                            }
                                            // The temporary data file is deleted only on this
                                            // success path.
                                            File.Delete(tmpFile);
                                        }
                                        else
                                        {
                                            MessageBox.Show("Interner Fehler\nDie Position konnte nicht importiert werden!", "Fehler");
                                        }
                                    }
                                }
                            }
                        }
                    }
                    catch(Exception ex)
                    {
                        MessageBox.Show(ex.Message);
                    }
                    finally
                    {
                        zipFile.Close();
                    }
                }
            }
            return dbPosition;
        }
        #endregion


    }
}
