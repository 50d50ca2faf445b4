/*
 * Reads the FLInstall.zip package and extracts its entries into the installation folders. The
 * constructor opens the archive and sorts each non-empty entry into a program list or a general
 * list, and also collects the program short names, the .refdir links and the language folders.
 * Install then extracts, in order, the documentation, the language folders, the FLConst.SubDirs
 * folders, the shared components and the selected programs. Each entry is removed from its list
 * once it is extracted, so later passes skip it. A program's refDll.txt can pull files from other
 * program folders into that program's own target folder, together with their language resources.
 */
using System;
using System.Collections.Generic;
using System.IO;
using C1.C1Zip;

using JALDERO.Install.Directories;
using JALDERO.Install.Keys;
using JALDERO.Install.Interface;
using JALDERO.Install.Const;

namespace JALDERO.Install
{
	/// <summary>
	/// Holds one open C1ZipFile in _zf; ZIP_Read must have run (the constructor does this) before
	/// Install, because a missing archive leaves both lists null and Install then aborts at once.
	/// </summary>
	class ZIP_Install
    {
        /// <summary>
        /// Suffix of marker entries; a "name.refdir" entry inside a program folder links that
        /// program to the program called NAME.
        /// </summary>
        private const string _refdir = ".refdir";

#region Variable

        /// <summary>
        /// Name of the per-program list of referenced files; it is also the name of the temporary
        /// copy that Install_RefDLL extracts into FLDIR.Zennelia.
        /// </summary>
        private const string refdll = "refDll.txt";
        private InstallPath _Paths;
        private string _pathFromRoot = "";
        private string _pathTo = "";
		/// <summary>
		/// Running count of entries matched for installation; InstallZip_Selected adds it to
		/// _NrFileAll and then resets it.
		/// </summary>
		private int _NrFiles = 0;
		private int _NrFileAll = 0;
		/// <summary>
		/// Total of extracted files for the current Install call; Abort returns it as the partial
		/// result.
		/// </summary>
		private int _NrSetFiles = 0;
		private FLKeys _keys;
		private List<string> _prgSelected;
		/// <summary>
		/// When set, InstallZip_Selected also installs every program that was not selected.
		/// </summary>
		private bool _isSSV = false;

		public C1.C1Zip.C1ZipFile _zf;
        /// <summary>
        /// SortedList of Zip Programs
        /// </summary>
		public SortedList<string, ZIP_Item> _zfPrgs;
        /// <summary>
        /// SortedList of Zip Files
        /// </summary>
		public SortedList<string, ZIP_Item> _zfList;
        /// <summary>
        /// List of refDir programs
        /// </summary>
        public SortedList<string, string> _zfRefDir;
		/// <summary>
        /// List of short names (programs) from Zip file
        /// </summary>
		public List<string> _zipPrgShort;
		/// <summary>
        /// List of available languages in Zip file
        /// </summary>
		private List<string> _zipLanguage;
        /// <summary>
        /// Internal log-list for logging
        /// </summary>
		public Logger _instLog;

		public FLKeys KEYS
		{
			set { _keys = value; }
		}
		public bool IsSSV
		{
			set { _isSSV = value; }
		}
#endregion

		private string _ZipFileName = "";
		/// <summary>
		/// Set to false by Abort and by a user abort during program installation; never set back to
		/// true within this class.
		/// </summary>
		public bool _success = true;

        /// <summary>
        /// Extensions that mark language resource files; index 0 is also the extension given to
        /// derived language file names.
        /// </summary>
        string[] ext = new string[2]{ ".scr", ".out" };

		public ZIP_Install(InstallPath paths)
		{
			this.FLDIR = paths;
			_pathFromRoot = FLDIR.Install;   // zip root

			_NrFiles = 0;
			_NrSetFiles = 0;

			// The archive is looked up under FLDIR.Zennelia; if it is absent, ZIP_Read returns 0
			// and leaves the lists null.
			_ZipFileName = Path.Combine(FLDIR.Zennelia, "FLInstall.zip");
			_zfPrgs = null;
			_zfList = null;
			_zipLanguage = null;

            _NrFiles = ZIP_Read();
		}
        /// <summary>
        /// Is short name referenced by a .refdir entry of another program
        /// </summary>
        /// <param name="prgShort">short name</param>
        /// <returns>true if the short name is referenced by a .refdir entry</returns>
        public bool ZIP_RefDir(string prgShort)
        {
            // Values in _zfRefDir are uppercase, so the argument is uppercased before the lookup;
            // this throws if ZIP_Read found no archive, because _zfRefDir then stays null.
            bool refDir = false;
            if (_zfRefDir.Count > 0)
                return _zfRefDir.ContainsValue(prgShort.ToUpper());

            return refDir;
        }

        /// <summary>
        /// Is this a file in the zennelia Zip distribution
        /// </summary>
        /// <param name="pathFile">target path and file</param>
        /// <returns>is file within Zip distribution</returns>
		public bool ZIP_Exist(string pathFile)
		{
			bool match = false;
            // Opens the archive lazily and reuses the same instance for ZIP_Read and for
            // extraction.
            if (File.Exists(_ZipFileName))
            {
                if (_zf == null)
                    _zf = new C1ZipFile(_ZipFileName);

                foreach (C1ZipEntry ze in _zf.Entries)
                {
                    // Only entries with compressed data are tested, so directory entries and empty
                    // files never match.
                    if (ze.SizeCompressed > 0)
                    {
                        // This is a substring test on the full entry path, so a partial name such
                        // as a folder fragment also counts as a hit; the uppercased retry covers
                        // entries stored in capitals.
                        match = ze.FileName.Contains(pathFile);
                        if (!match)
                            match = ze.FileName.Contains(pathFile.ToUpper());

                        if (match)
                            break;
                    }
                }
            }
			return match;
		}

        /// <summary>
        /// read zip distribution from FLInstall.zip
        /// </summary>
        /// <returns></returns>
		public int ZIP_Read()
		{
			int files = 0;
			if (File.Exists(_ZipFileName))
			{
				if (_zf == null)
					_zf = new C1ZipFile(_ZipFileName);

				files = _zf.Entries.Count;
				// Capacities come from the total entry count; keys are the lowercased entry paths,
				// so entries that differ only in case would throw on Add.
				this._zfList = new SortedList<string, ZIP_Item>(files);
				this._zfPrgs = new SortedList<string, ZIP_Item>(files);
                this._zfRefDir = new SortedList<string, string>(200);
                this._zipPrgShort = new List<string>(200);
                this._zipLanguage = new List<string>(20);

                string zipPrgShort = "";
                string refDllShort = "";
                ZIP_Item zItem;
				foreach (C1ZipEntry ze in _zf.Entries)
				{
					// Zero-size entries are skipped, so they never reach any list and are never
					// installed.
					if (ze.SizeCompressed > 0)
					{
						zItem = new ZIP_Item(ze);

						// Entries under "Program Files" are installed per selected program by
						// InstallZip_Selected; all other entries are installed by folder in
						// InstallZip_Files.
						if (ze.FileName.Contains("Program Files"))
							_zfPrgs.Add(ze.FileName.ToLower(), zItem);
						else
							_zfList.Add(ze.FileName.ToLower(), zItem);

                        // zipPrgShort collects program folder names
                        zipPrgShort = zItem.SHORT;
                        // A folder counts as a program only if it holds an .exe, or if it holds a
                        // .refdir marker or is named by one.
                        if (ze.FileName.ToLower().EndsWith(".exe"))
                        {
                            if (!_zipPrgShort.Contains(zipPrgShort))
                                _zipPrgShort.Add(zipPrgShort);
                        }
                        else if (ze.FileName.ToLower().Contains(_refdir))
                        {
                            // short name of refDir programm
                            refDllShort = new FileInfo(ze.FileName).Name;       // file
                            // For "SR8/XYZ.refdir" the marker name becomes "XYZ" and is stored as
                            // _zfRefDir["SR8"] = "XYZ"; both names are then listed as program
                            // short names.
                            refDllShort = refDllShort.Remove(refDllShort.LastIndexOf('.')).ToUpper();
                            // Only the first marker per program folder is kept in the map.
                            if (!_zfRefDir.ContainsKey(zipPrgShort))
                                _zfRefDir.Add(zipPrgShort, refDllShort);

                            if (!_zipPrgShort.Contains(zipPrgShort))
                                _zipPrgShort.Add(zipPrgShort);

                            if (!_zipPrgShort.Contains(refDllShort))
                                _zipPrgShort.Add(refDllShort);
                        }
					}
				}

                // Languages can only be found after _zfList is filled, because they are taken from
                // the general entries.
                ZIP_Languages(_zipLanguage);
			}
			return files;
		}

        /// <summary>
        /// Publically accessible Path structure
        /// </summary>
        public InstallPath FLDIR
        {
            get
            {
                return _Paths;
            }
            set
            {
                _Paths = value;
            }
        }

        /// <summary>
        /// Test ShortPrgs 
        /// </summary>
        /// <param name="ShortPrg">Shortname</param>
        /// <returns>match</returns>
        public bool ZIP_ShortPrgs(string ShortPrg)
        {
            // _zipPrgShort holds uppercase names taken from ZIP_Item.SHORT, so the argument is
            // uppercased to match.
            return _zipPrgShort.Contains(ShortPrg.ToUpper());
        }
        /// <summary>
        /// Find installed language in Zip distrubution
        /// </summary>
        /// <param name="ZL"></param>
        /// <returns></returns>
        public int ZIP_Languages(List<string> ZL)
		{
			// Appends to the caller's list without clearing it and returns the list's new size.
			// The languages appear in the sorted key order of _zfList, which makes index 0 the
			// language that Install_RefDLL later uses as the base language.
			if (_zfList.Count > 0)
			{
				string lang = "";
				foreach (string key in _zfList.Keys)
				{
                    // A key such as "…/deu/ivgammp5.scr" adds "DEU", the name of the folder that
                    // directly holds the file.
                    if (key.EndsWith(ext[0]) || key.EndsWith(ext[1]))
                    {
                        lang = new DirectoryInfo(key).Parent.Name.ToUpper();
                        if (! ZL.Contains(lang))
                            ZL.Add(lang);
                    }
				}
			}

			return ZL.Count;
		}
#region Installation--------------------

        /// <summary>
        /// Create all required directories in selected path for installation
        /// </summary>
        private bool CreateDirectory(string dest, InstallCallback callBack)
        {
			string message;
            try
            {
                // Returns true if the folder already exists. A SecurityException is reported to
                // the user as missing rights; every other failure gets a generic message, and in
                // both cases the details go only to the log.
                if (!Directory.Exists(dest))
                    Directory.CreateDirectory(dest);

                return true;
            }
            catch (System.Security.SecurityException ex)
            {
				message = String.Format(Properties.Resources.dirNoRights_f1, dest);
                callBack.AddMessage = message;
                callBack.AddLog = "### Create " + dest;
                callBack.AddLog = "### " + ex.Message;
                return false;    // User has no rights
            }
			catch (Exception ex)
            {
                callBack.AddMessage = String.Format(Properties.Resources.dirError_f1, dest);
                callBack.AddMessage = "  Something is going wrong...";
                callBack.AddLog = "### Create " + dest;
                callBack.AddLog = "### " + ex.Message;
                return false;
            }
        }

        /// <summary>
		/// Install the distribution and the selected programs
        /// </summary>
        /// <param name="prgs"></param>
        /// <param name="callBack"></param>
		/// <returns></returns>
		public int Install(List<string> prgs, InstallCallback callBack)
		{
			// Each stage adds its count to _NrSetFiles. Every early exit goes through Abort, which
			// returns that partial count and clears _success.
			int InstalledFiles = 0;
			_NrSetFiles = 0;
            if (_zfList == null || _zfPrgs == null)
                 return Abort();

            // The caller's list is stored rather than copied, and InstallZip_Selected appends
            // .refdir-linked programs to it, so the caller sees those additions.
            _prgSelected = prgs;

			// First create install roots
			_pathTo = Path.Combine(FLDIR.EXERoot, "Zennelia.Aktuell");

			string newpath = _pathTo;
			// The folder path gets a trailing separator from FLConst.AddSlash before it is
			// created.
			newpath = FLConst.AddSlash(_pathTo);

            if (!CreateDirectory(newpath, callBack))
                return Abort();
            
			if (callBack.IsAborting)
				return Abort();

			callBack.InfoText = Properties.Resources.doku + ":";
            InstalledFiles = InstallZip_Files("PDF", callBack);
            _NrSetFiles += InstalledFiles;

			if (callBack.IsAborting)
				return Abort();

			callBack.InfoText = Properties.Resources.languages + ": ";
			// A language folder that is still empty after its extraction is deleted again, so that
			// languages without files leave no folder behind.
			foreach (string lang in _zipLanguage)
			{
				newpath = Path.Combine(_pathTo, lang);
				CreateDirectory(newpath, callBack);
				InstalledFiles = InstallZip_Files(lang, callBack);
				// The same applies to the sub-folders below: any folder left with no files and no
				// sub-folders is removed.
				_NrSetFiles += InstalledFiles;
                // remove empty diretories
                if (Directory.GetFiles(newpath).Length == 0 && Directory.GetDirectories(newpath).Length == 0)
                    System.IO.Directory.Delete(newpath);
			}

			if (callBack.IsAborting)
				return Abort();

			foreach (string folder in FLConst.SubDirs)
			{
				newpath = Path.Combine(_pathTo, folder);
				CreateDirectory(newpath, callBack);
				InstalledFiles = InstallZip_Files(folder, callBack);
				_NrSetFiles += InstalledFiles;
                // remove empty diretories
                if (Directory.GetFiles(newpath).Length == 0 && Directory.GetDirectories(newpath).Length == 0)
                    System.IO.Directory.Delete(newpath);
			}
			
			if (callBack.IsAborting)
				return Abort();
			callBack.InfoText = Properties.Resources.components + ":";
			// Components are matched by folder name in the general list; FLDIR.EXE/Zennelia.NET is
			// created first, although each entry's own target folder is also created during
			// matching.
			string[] comps = {	"FuL Ocx", "FuL Dlls", "FuL Data", 
								"Zennelia.App", "Zennelia.NET" };
            newpath = Path.Combine(FLDIR.EXE, "Zennelia.NET");
            CreateDirectory(newpath, callBack);
			foreach (string id in comps)
			{
				InstalledFiles = InstallZip_Files(id, callBack);
				_NrSetFiles += InstalledFiles;
			}

			if (callBack.IsAborting)
				return Abort();
			
			callBack.InfoText = Properties.Resources.prgs + ":";
			// An empty program selection counts as an abort: the files already installed stay in
			// place, but _success becomes false.
			if (_prgSelected.Count == 0)
				return Abort();

			InstalledFiles = InstallZip_Selected(callBack);
			_NrSetFiles += InstalledFiles;

			if (callBack.IsAborting)
				return Abort();

			return _NrSetFiles;
		}

		/// <summary>
        /// Aborts the install procedure in case of problems or stops the execution
        /// </summary>
        public int Abort()
        {
            // Installation does not stop here; the caller must return this value at once.
            _success = false;
            return _NrSetFiles;
        }

		/// <summary>
		/// Install specific files from Zip file
		/// </summary>
		/// <param name="folder">Zip folder</param>
		/// <param name="callBack"></param>
		/// <returns></returns>
		private int InstallZip_Files(string folder, InstallCallback callBack)
		{
			int InstalledFiles = 0;

			// initial start
			string pathToAll = FLDIR.EXE;
			string fileTo = pathToAll;
			// Only sets the progress caption; the match below works the same way for every folder
			// name.
			switch (folder.ToUpper())
			{
                case "FUL OCX": callBack.InfoText = Properties.Resources.components + "/Ocx"; break;
                case "FUL DLLS": callBack.InfoText = Properties.Resources.components + "/Dll "; break;
                case "FUL DATA":
                case "SBH":
                case "FET": callBack.InfoText = Properties.Resources.data + String.Format("({0},{1})", Properties.Resources.material, Properties.Resources.crossSections); break;
                case "RES": callBack.InfoText = Properties.Resources.icons; break;
                case "PDF": callBack.InfoText = Properties.Resources.help; break;
                case "ZENNELIA.APP": callBack.InfoText = Properties.Resources.service; break;
                case "ZENNELIA.NET": callBack.InfoText = Properties.Resources.components + "/NET"; break;
				default: callBack.InfoText = folder; break;
			}
			
			// "Fet" becomes "/FET/"; the keys are lowercase and both sides are uppercased, so
			// "x/fet/a.dat" matches. The slashes keep a folder such as "PDFX" from matching "PDF".
			folder = "/" + folder.ToUpper() + "/";
			SortedList<string, string> selection = new SortedList<string,string>(50);

			// collect items for installation
			foreach (KeyValuePair<string, ZIP_Item> item in _zfList)
			{	
				if (item.Key.ToUpper().Contains(folder.ToUpper()))
				{
					_NrFiles++;
                    // Each entry is sent to EXERoot combined with its ZIP_Item.TO folder, not to
                    // the folder that was created in Install.
                    pathToAll = Path.Combine(FLDIR.EXERoot, item.Value.TO);
                    if (CreateDirectory(pathToAll, callBack))
                    {
                        fileTo = Path.Combine(pathToAll, item.Value.FILE);  // fileTo to extract to
                        // A file is only selected if it is missing, or if it is older than the
                        // date stored for the zip entry; files that are already up to date are
                        // skipped and not counted.
                        if (!File.Exists(fileTo) || ( File.Exists(fileTo) && File.GetLastWriteTime(fileTo) < item.Value.DATE) )
							selection.Add(item.Key, fileTo);
                    }
				}
			}
            // The progress range covers only the selected files; a failed extraction is logged and
            // does not advance the bar.
            callBack.SetRange(0, selection.Count);
            callBack.StepTo(0);
            foreach (KeyValuePair<string, string> sel in selection)
			{
				try
				{
					// extract a single Entry
                    _zf.Entries.Extract(sel.Key, sel.Value);
					// Removing the entry means a later folder pass that also matches this path,
					// such as a PDF folder inside a language folder, does not extract it again.
					_zfList.Remove(sel.Key);
					InstalledFiles++;
				}
				catch (Exception e)
				{
					callBack.AddMessage = "...Zip-Extraction: " + sel.Value + " " + Properties.Resources.error;
					callBack.AddLog = e.Message;
					continue;
				}
				callBack.Increment(1);
			}
			callBack.InfoText = "";
            callBack.StepTo(0);
			return InstalledFiles;
		}

		/// <summary>
		/// Install the selected programs from Zip file
		/// </summary>
		/// <param name="callBack"></param>
		/// <returns></returns>
		private int InstallZip_Selected(InstallCallback callBack)
		{
			callBack.InfoText = "Program Files";
			callBack.AddLogMessage = " ";
			callBack.AddLogMessage = Properties.Resources.installDo + " " + Properties.Resources.prgs; 
			callBack.AddMessage = " ";

			string dots = "     ";

			// _NrFiles now starts counting again from zero for the program stage.
			_NrFileAll += _NrFiles;
			_NrFiles = 0;
            int NrPrgs = 0;
            int FilesInstalled = 0;
			int filesAllInstalled = 0;

            // add .refDir prgs
			string addPrg = "";
            // The selection is matched against SHORT, which is uppercase, so the names in
            // _prgSelected must be uppercase to match. Non-selected short names are collected in
            // rest for the SSV case.
            List<string> rest = new List<string>(_zfPrgs.Count);
            foreach (KeyValuePair<string, ZIP_Item> item in _zfPrgs)
            {
                if (_prgSelected.Contains(item.Value.SHORT))
                {
                    addPrg = item.Value.FILE.ToLower();
                    // A selected program's "xyz.refdir" entry adds "XYZ" to the selection, so the
                    // linked program is installed as well.
                    if (addPrg.EndsWith(_refdir))
                    {
                        // A program added here is matched against the _zfPrgs entries that follow
                        // in sorted order; entries seen before it were already put into rest.
                        addPrg = addPrg.Replace(_refdir, "").ToUpper();
                        if (!_prgSelected.Contains(addPrg))
                            _prgSelected.Add(addPrg);   // install .refDir
                    }
                }
                else
                    if (!rest.Contains(item.Value.SHORT))
                        rest.Add(item.Value.SHORT);
            }
			
			// install each selected item
            callBack.SetRange(0, _prgSelected.Count);
            callBack.StepTo(0);
			string failedItems = "";
            // Each program's result also counts its .refdir markers, so a program whose folder
            // holds only a marker still counts as installed.
            foreach (string prg in _prgSelected)
            {
				FilesInstalled = InstallZip_Prgs(prg, callBack);							// Installiere Programmbereich
				filesAllInstalled += FilesInstalled;
                NrPrgs++;
                // A successful program is appended to the last message line through the shared
                // dots buffer, and the progress bar moves one step.
                if (FilesInstalled > 0)
                {
					callBack.ChangeLastMessage(ref dots, prg + " ");
                    callBack.Increment(1);
                }
				else
					failedItems += prg + ", ";

				// An abort is checked after each program, so the program currently being extracted
				// always finishes.
				if (callBack.IsAborting)
				{
					_success = false;
					return filesAllInstalled;
				}
            }
			
			// SSV will install all program files
            if (_isSSV)
            {
                // Programs in rest whose entries were already extracted as references by an
                // earlier program find nothing left to extract.
                callBack.SetRange(0, rest.Count);
                callBack.StepTo(0);
                foreach (string prg in rest)
                {
                    if (InstallZip_Prgs(prg, callBack) > 0)
                        callBack.Increment(1);
                }
            }

            return filesAllInstalled;
		}

		/// <summary>
		/// Collects a program's entries into one selection and extracts them into their TO folders.
		/// A refDll.txt entry contributes the files it lists, while .refdir markers are only
		/// counted. The method returns the number of extracted files plus the number of markers.
		/// </summary>
		private int InstallZip_Prgs(string folder, InstallCallback callBack)
		{
			int InstalledFiles = 0;
			SortedList<string, string> selection = new SortedList<string, string>(50);
			
			int RefDlls = 0;
			int RefLines = 0;
			int ItemNr = 0;
			int RefFiles = 0;
			string pathToAll = "";
			string fileTo = "";
            // "sr8" becomes "/SR8/" and is matched against uppercased keys, the same way as in
            // InstallZip_Files.
            string folder2 = "/" + folder.ToUpper() + "/";
			foreach (KeyValuePair<string, ZIP_Item> item in _zfPrgs)
			{
                if (item.Key.ToUpper().Contains(folder2.ToUpper()))
				{
                    // do not install .refdir from zip file
                    if (item.Key.ToLower().EndsWith(_refdir))
                    {
                        // Markers are counted in ItemNr so that they add to the result, but they
                        // are never extracted.
                        ItemNr++;
                        continue;
                    }

					pathToAll = Path.Combine(FLDIR.EXERoot, item.Value.TO);
                    if (!Directory.Exists(pathToAll))
                        if (!CreateDirectory(pathToAll, callBack))
                            continue;

                    // The reference list is counted as one installed item, even though the list
                    // itself is not added to the selection.
                    if (item.Key.ToLower().Contains(refdll.ToLower()))
					{
						RefFiles = Install_RefDLL(item, selection, folder, pathToAll, callBack);
						_NrFiles += RefFiles;

						RefDlls++;
						InstalledFiles++;
					}
					else
					{
						// The key can already be present if an earlier refDll.txt line in this
						// program added it; RefLines only counts such repeats.
						if (!selection.ContainsKey(item.Key))
						{
							fileTo = Path.Combine(pathToAll, item.Value.FILE);  // fileTo to extract to
							selection.Add(item.Key, fileTo);
							_NrFiles++;
						}
						else
							RefLines++;
					}
				}
			}

            // Files added by Install_RefDLL are extracted into this program's target folder, not
            // their own, and their removal from _zfPrgs keeps the owning program from extracting
            // them again.
            foreach (KeyValuePair<string, string> sel in selection)
			{
				try
				{
					// extract a single Entry
                    _zf.Entries.Extract(sel.Key, sel.Value);
					_zfPrgs.Remove(sel.Key);
					InstalledFiles++;
				}
				catch (Exception e)
				{
					callBack.AddLog = "### Extracting " + sel.Key + " to " + sel.Value;
					callBack.AddLog = "### Exception  " + e.Message;
					continue;
				}
			}
			return InstalledFiles + ItemNr;
		}

		/// <summary>
		/// Reads one refDll.txt entry line by line in the form "title key file" and adds each
		/// listed file, together with its language files, to the selection. The result counts the
		/// listed files plus the language files that LanguageFiles adds. Any exception, including a
		/// non-numeric key, stops all lines that remain.
		/// </summary>
		private int Install_RefDLL(	KeyValuePair<string, ZIP_Item> item, 
									SortedList<string, string> selection,
									string folder,
									string toDir,
									InstallCallback callBack)
		{
			int FilesInstalled = 0;
			string dir = "";
            string refFile = "";
            string install = "", src = "";
			// The list is extracted to a fixed temporary file, which is deleted before and after
			// use; the deletions ignore any errors.
			string refDll = Path.Combine(FLDIR.Zennelia, refdll);
			folder = "/" + folder.ToUpper() + "/";
			string line = "";
			string prgKeyString = "";
			string target = "";
			string titel = "";
			int prgKey, i = 0;
			if (File.Exists(refDll))
				try { File.Delete(refDll); } catch { }
			
			StreamReader sr = null;
			try
			{
				_zf.Entries.Extract(item.Key, refDll);
				sr = new StreamReader(refDll);
				while (!sr.EndOfStream)
				{
					line = sr.ReadLine();
					if (line.Length > 0)
					{
						// Leading spaces are removed, tabs become spaces, and RemoveEmptyEntries
						// leaves only the real tokens, so the empty-token skip loops below never
						// advance.
						while (line.StartsWith(" "))
							line = line.Substring(1);
						line = line.Replace('\t', ' ');

						string[] items = line.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
						// A line with fewer than three tokens is logged and skipped; tokens after
						// the third are ignored.
						if (items.Length < 3)
						{
							callBack.AddLog = "### " + folder + "refDLL:line formate error (PrgTitel PrgKey FileName)";
							continue;
						}

						i = 0;
						while (i < items.Length && items[i].Length == 0)
							i++;							
						titel = items[i++];		//0

						while (items[i].Length == 0)
							i++;						
						prgKeyString = items[i];
						// The first token is overwritten below; only the key decides the program
						// folder. Key 0 maps to the "DLLGruppe" folder, and any other key is
						// resolved through _keys.Titel.
						prgKey = Convert.ToInt32(prgKeyString);		//1
						i++;
						
						while (items[i].Length == 0)							
							i++;						
						refFile = items[i];		//2

						if (prgKey == 0)
							titel = "DLLGruppe";
						else
							titel = _keys.Titel(prgKey);
						// An unknown key returns an empty title; the line is then logged and
						// skipped.
						if (titel == "")
						{
							callBack.AddLog = "### " + folder + "refDLL, not existing Prgkey: " + line;
							continue;
						}

						target = "/" + titel + "/";
						if (refFile.Contains("\\"))
							refFile = refFile.Replace("\\", "/");
						// With key "zennelia/program files/sr8/refdll.txt", folder "/SR8/" and key
						// 0, dir becomes "zennelia/program files/DLLGruppe/" and install becomes
						// dir + "foo.dll", which is looked up in lowercase.
						dir = item.Key.Replace(folder.ToLower(), target);
						dir = dir.Remove(dir.LastIndexOf('/') + 1);
						install = dir + refFile;
						src = Path.Combine(toDir, refFile);
						// If the file is not in the archive, a warning is logged only when the
						// file is also missing from the target folder.
						if (!_zfPrgs.ContainsKey(install.ToLower()))
						{
							if (!File.Exists(src))
								callBack.AddLog = "### " + folder + "refDLL, missing file: " + target + refFile;
						}
						else
						{
							// Names with no dot, or with a dot only at the start, are skipped
							// completely.
							if (refFile.IndexOf('.') > 0)
							{
								if (!selection.ContainsKey(install.ToLower()))
								{
									selection.Add(install.ToLower(), src);
								}
								FilesInstalled++;
								// The first language found in the archive is the base; if the list
								// is empty, this indexing throws and the outer catch ends the
								// reading.
								string sub = this._zipLanguage[0] + "/";
                                if (!install.ToLower().EndsWith(ext[0]) && !install.ToLower().EndsWith(ext[1]))
								{
                                    // For base language DEU, "foo.dll" turns into
                                    // "DLLGruppe/DEU/foo_DEU.scr", the base-language resource that
                                    // belongs to the file; .scr and .out names are passed on
                                    // unchanged.
                                    refFile = refFile.Remove(refFile.LastIndexOf('.')) + "_" + _zipLanguage[0] + ext[0];
									install = dir + sub + refFile;
								}
								FilesInstalled += LanguageFiles(install, selection);
							}
						}
					}
				}
			}
			catch (System.Exception e)
			{
				// The failing line is logged as well, so a bad key or file name can be found in
				// refDll.txt.
				callBack.AddLog = "### " + folder + "refDLL: " + line;
				callBack.AddLog = "### " + folder + "refDLL: " + e.Message;
			}
			// The reader is closed before the temporary file is deleted.
			if (sr != null)
				sr.Close();
			if (File.Exists(refDll))
				try { File.Delete(refDll); } catch { }
			return FilesInstalled;
		}

        /// <summary>
        /// Takes a base-language resource path such as "…/DEU/foo_DEU.scr" and selects it together
        /// with its .scr and .out variants for every language in the archive. All of them are
        /// extracted below FLDIR.EXE, not into the program folder. Only the variants are counted,
        /// not the base file.
        /// </summary>
        private int LanguageFiles(string deuRes, SortedList<string, string> selection)
		{
			int FilesInstalled = 0;
			if (_zfPrgs.ContainsKey(deuRes.ToLower()))
			{
				string dir_lang = deuRes;
				// The three characters after the last '_' are taken as the language code;
				// "foo_DEU.scr" gives "DEU/", and sufix becomes "DEU.".
				string lang = deuRes.Substring(deuRes.LastIndexOf('_') + 1, 3) + "/";   //"DEU";
				string sufix = lang.Replace("/", ".");
				string install = deuRes;
				// REF is the archive prefix in front of the language folder. Replacing it with
				// FLDIR.EXE + "/" turns "…/DLLGruppe/DEU/foo_DEU.scr" into "EXE/DEU/foo_DEU.scr".
				string REF = deuRes.Remove(deuRes.ToLower().LastIndexOf(lang.ToLower()));
				string src= "";
				string pthEXE = FLDIR.EXE + "/";
				if (!selection.ContainsKey(install.ToLower()))
				{
					src = install.Replace(REF, pthEXE);
					selection.Add(install.ToLower(), src);
				}

				// For language ENG this tries "…/ENG/foo_ENG.scr" and "…/ENG/foo_ENG.out"; paths
				// that are already selected, such as the base .scr, are not counted again.
				foreach (string n in _zipLanguage)
				{
					// Takes the language folder from the path in its original case, so that
					// Replace finds it.
					lang = dir_lang.Substring(dir_lang.ToLower().IndexOf(lang.ToLower()), lang.Length);
					install = dir_lang.Replace(lang, n + "/");
					install = install.Replace(sufix, n + ".");
					for(int ext_nr = 0; ext_nr < 2; ext_nr++)
					{
						install = install.Remove(install.LastIndexOf('.')) + this.ext[ext_nr];
						if (_zfPrgs.ContainsKey(install.ToLower()))
						{
							if (!selection.ContainsKey(install.ToLower()))
							{
								src = install.Replace(REF, pthEXE);
								selection.Add(install.ToLower(), src);
								FilesInstalled++;
							}
						}
					}
				}
			}
			return FilesInstalled;
		}

        /// <summary>
        /// Returns the OriginalFilename from the version information of FLDB900.dll in the given
        /// folder, or an empty string if that file is absent.
        /// </summary>
        private string GetFLDBOriginal(string path)
        {
            string exe = "";

            string buff = Path.Combine(path, "FLDB900.dll");
            if (File.Exists(buff))
            {
                System.Diagnostics.FileVersionInfo fileInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(buff);
                exe = fileInfo.OriginalFilename;
            }
            return exe;
        }

        /// <summary>
        /// Try to replace the installation with FLDB900.dll with OriginalFileName in Origin
        /// </summary>
        /// <param name="path">from ZIP toPath</param>
        /// <param name="Origin"></param>
        /// <returns></returns>
        private string SetFLDBOriginal(string path, string Origin)
        {
            // A copy of FLDB900.dll is kept as FLDB900.900 and is not overwritten if it already
            // exists. The first FLDB9*.dll whose OriginalFilename matches Origin, ignoring case,
            // is copied over FLDB900.dll, and its path is returned. Any exception ends the search
            // and returns the last path set.
            string exe = "";

            string buff = Path.Combine(path, "FLDB900.dll");
            // Cuts the three extension letters, so "…\FLDB900.dll" becomes "…\FLDB900.900".
            string orig = buff.Substring(0, buff.Length - 3) + "900";
            if (File.Exists(buff))
            {
                try
                {
                    File.Copy(buff, orig);
                }
                catch (Exception) { }

                exe = buff;   //FLDB900.dll is still in place

                try
                {
                    System.Diagnostics.FileVersionInfo fileInfo;
                    foreach (string file in Directory.GetFiles(path, "FLDB9*.dll"))
                    {
                        fileInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(file);
                        if (fileInfo.OriginalFilename.Equals(Origin, StringComparison.CurrentCultureIgnoreCase))
                        {
                            File.Copy( file, buff, true);
                            exe = file;
                            break;
                        }
                    }
                }
                catch (Exception) { }
            }
            return exe;
        }
#endregion
    }

	/// <summary>
	/// a single Zip file item
	/// </summary>
	class ZIP_Item
	{
		/// <summary>
		/// Wraps one zip entry and derives its file name, its short name and its target folder,
		/// relative to EXERoot, from the entry path.
		/// </summary>
		private C1ZipEntry _ze;
		private string _fileName;
		private string _NameShort = "";
		private string _Name = "";
		private string _PathTo = "Zennelia.Aktuell";

		/// <summary>
		/// Both separators are accepted, so paths stored with either style split the same way.
		/// </summary>
		static char[] slash = { '\\', '/' };
		#region members
		internal ZIP_Item(C1ZipEntry e)
		{
			_fileName = e.FileName;
			_ze = e;
			string[] splits = _fileName.Split(slash);
            _PathTo = "Zennelia.Aktuell";

            // Paths with fewer than three segments keep an empty name and short name, and the
            // default target folder.
            if (splits.Length > 2)
            {
                _Name = splits[splits.Length - 1];          // e.g. IVGAMMP5.scr
                _NameShort = splits[splits.Length - 2].ToUpper();      // e.g. DEU
                
                // FET and RES files go to Zennelia.Aktuell/FET or Zennelia.Aktuell/RES, even when
                // they sit deeper in the archive.
                if (_NameShort.ToUpper() == "FET")
                    _PathTo = Path.Combine("Zennelia.Aktuell", _NameShort);
                else if (_NameShort.ToUpper() == "RES")
                    _PathTo = Path.Combine("Zennelia.Aktuell", _NameShort);
                else if (_fileName.ToUpper().Contains("PROGRAM FILES"))         // Progman
                {
                    // For "X/Program Files/SR8/DEU/PDF/h.pdf" the short name is SR8. If DEU is
                    // listed in FLConst.LanguagesShort, the target is Zennelia.Aktuell/DEU/PDF;
                    // any other program file goes to Zennelia.Aktuell.
                    _NameShort = splits[2].ToUpper();                 // e.g. SR8  Short folder name
                    if (this.IsLanguageFolder(splits[3]))
                    {
                        _PathTo = Path.Combine("Zennelia.Aktuell", splits[3].ToUpper());
                        if (splits[splits.Length - 2].ToUpper() == "PDF")
                            _PathTo = Path.Combine(_PathTo, "PDF");
                    }
                }
                else
                {
                    // Other paths keep their folders below the first one: "X/DEU/a.scr" goes to
                    // Zennelia.Aktuell/DEU. For the component folders the second segment is
                    // dropped as well, so "X/FuL Dlls/a.dll" goes to Zennelia.Aktuell.
                    int i = 1;
                    _NameShort = splits[1].ToUpper();
                    if (_NameShort == "FUL DLLS" || _NameShort == "FUL DATA" || _NameShort == "FUL OCX" || _NameShort == "ZENNELIA.APP")
                        i = 2;
                    while (i < (splits.Length-1))
                        _PathTo = Path.Combine(_PathTo, splits[i++]);
                }
            }
		}
		#endregion

		/// <summary>
		/// Compares the name with FLConst.LanguagesShort, ignoring case.
		/// </summary>
		public bool IsLanguageFolder(string folder)
		{
			bool l = false;
			foreach (string lang in FLConst.LanguagesShort)
			{
				if (folder.ToUpper() == lang.ToUpper())
				{
					l = true;
					break;
				}
			}
			return l;
		}
		
		#region properties
		public string FILE { get { return _Name; } }
		public string SHORT { get { return _NameShort; } }
		/// <summary>
		/// Zip installation folder
		/// </summary>
		public string FROM { get { return _fileName; } }
		/// <summary>
		/// to installation folder
		/// </summary>
		public string TO { get { return _PathTo; } }
		/// <summary>
		/// InstallZip_Files compares this entry date with the target file's last write time to
		/// decide whether to replace the file.
		/// </summary>
		public DateTime DATE { get { return _ze.Date; } }
		#endregion
	}
}
