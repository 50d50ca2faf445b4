/*
 * Finds and checks the license files for an installation: a medium license under the Zennelia
 * folder, a base-service license under BASE, and a program license in the executable folder. It
 * also records which file was chosen and where it came from. LicenseSearch fills FLZ, BaseFLZ and
 * BIN, calls UpdateTyp, then runs Check_KuNr_Ssv and CheckTimeLimitIni, and falls back to
 * LizenzDialog when no usable license remains. FLDIR must be assigned first, because its setter
 * loads the FLKeys list from the service folder, and the type check, the dialog, the time limit
 * and the merge all read that list. FL_Merge_Keys turns a binary license into text, raises
 * versions or demo dates in the parsed blocks, writes the text back and rebuilds the binary. The
 * header and program blocks are kept in fields shared by ReadBinAscii, the two merge methods and
 * WriteBinAscii.
 */
using System;
using System.Collections.Generic;
using System.Text;
using JALDERO.Install.Const;
using System.Windows.Forms;
using System.Globalization;
using System.IO;
using JALDERO.Install.Keys;
using JALDERO.Install.Directories;
using JALDERO.Install.Interface;
using Zennelia.Common;
using Zennelia.Keys.Sections;
using Zennelia.Keys;

namespace JALDERO.Install.License {
    /// <summary>
    /// Searches and checks the license files of the medium,
    /// the base service and the installed program.
    /// </summary>
    class LicensFiles {
        /// <summary>
        /// log Messages
        /// </summary>
        public Logger _log;
        /// <summary>
        /// Assigned only through FLDIR. The path properties below dereference it without a null
        /// check, so after the parameterless constructor they throw until FLDIR is set.
        /// </summary>
        InstallPath m_Dirs;
        /// <summary>
        /// Loaded once by the FLDIR setter. It supplies Version for UpdateTyp, dtDate for the time
        /// limit and the dialog, and PrgList for the version merges.
        /// </summary>
        FLKeys m_FLKeys;
        Licens m_FLZ = new Licens();
        Licens m_BIN = new Licens();
        Licens m_Base = new Licens();
        /// <summary>
        /// Stays 0 unless FLKeys.Read returns a negative code, which is then kept and reported by
        /// GetError. Nothing resets it.
        /// </summary>
        int m_Error = 0;
        /// <summary>
        /// Reset to 0 by LicenseSearch, then set to 1, 2 or -2 by UpdateTyp.
        /// </summary>
        int m_Typ = 0;
        int m_Art = 0;
        bool m_Demo = false;
        /// <summary>
        /// Holds the four header lines of the text license. The array has five slots, but only
        /// indices 0 to 3 are read and written.
        /// </summary>
        string[] m_HeaderLines = new string[5];
        /// <summary>
        /// Keys are the program numbers from the first line of each five-line block. SortedList
        /// makes WriteBinAscii emit the blocks in ascending number order. The list is never
        /// cleared, so blocks from an earlier read stay in it.
        /// </summary>
        SortedList<int, string[]> m_PrgLines = new SortedList<int, string[]>(200);
        
        InstallCallback m_callback;

        /// <summary>
        /// Folder where the chosen license lies and where the dialog starts. It stays empty until a
        /// search or the dialog sets it.
        /// </summary>
        string m_lizenzPath = "";
        /// <summary>
        /// Constructor
        /// </summary>
        public LicensFiles() { }
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="newdirs">class InstallPaths</param>
        public LicensFiles(InstallPath newdirs) {
            // Goes through the property so the installed-program list is loaded with the paths.
            this.FLDIR = newdirs;
        }
        #region " ==   class-Properties   == "

        /// <summary>
        /// Pfad where selected license was found
        /// </summary>
        public string FLZPath {
            get { return m_lizenzPath; }
            set { m_lizenzPath = value; }
        }
        /// <summary>
        /// contains medium license
        /// </summary>
        public Licens FLZ {
            get { return m_FLZ; }
            set { m_FLZ = value; }
        }
        /// <summary>
        /// contains license of the current program
        /// </summary>
        public Licens BIN {
            get { return m_BIN; }
            set { m_BIN = value; }
        }
        /// <summary>
        /// contains license of the ZenneliaBasisService
        /// </summary>
        public Licens BaseFLZ {
            get { return m_Base; }
            set { m_Base = value; }
        }
        /// <summary>
        /// contains list of installed programs
        /// </summary>
        internal FLKeys flKeys {
            get { return m_FLKeys; }
            set { m_FLKeys = value; }
        }
        /// <summary>
        /// description of current type of install
        /// </summary>
        public int TYP {
            get { return m_Typ; }
            set { m_Typ = value; }
        }
        /// <summary>
        /// description of current type of install
        /// </summary>
        public int ART {
            get { return m_Art; }
            set { m_Art = value; }
        }
        /// <summary>
        /// demolicense
        /// </summary>
        public bool DEMO {
            get { return m_Demo; }
            set { m_Demo = value; }
        }

        #region   #### InstallPaths class ####

        /// <summary>
        /// Installation/Common/
        ///         Application Data/Basis
        /// </summary>
        public string CApDa {
            get { return m_Dirs.CApDa; }
        }
        /// <summary>
        /// .../Basis/Service
        /// </summary>
        public string Service {
            get { return m_Dirs.Service; }
        }
        /// <summary>
        /// .../Basis/Service/../Zennelia
        /// </summary>
        public string ZENNELIA {
            get { return m_Dirs.Zennelia; }
        }
        public string INSTALL {
            get { return m_Dirs.Install; }
        }
        public FLConst.license MEDIUM {
            get { return m_Dirs.MEDIUM; }
            set { m_Dirs.MEDIUM = value; }
        }
        public string EXE {
            get { return m_Dirs.EXE; }
        }
        public string ROOT {
            get { return m_Dirs.ROOT; }
        }
        public string BASE {
            get { return m_Dirs.BASE; }
        }
        public string DATA {
            get { return m_Dirs.DATA; }
        }
        public string PROJECT {
            get { return m_Dirs.PROJECT; }
        }
        public string USERS {
            get { return m_Dirs.USERS; }
        }
        public string TEMP {
            get { return m_Dirs.TEMP; }
        }
        public bool ROOTNew {
            get { return m_Dirs.ROOTNew; }
        }
        public InstallPath FLDIR {
            get { return m_Dirs; }
            set {
                // A null value or the same instance changes nothing. FLKeys is read only while
                // m_FLKeys is still null, so a later path change does not reload it from the new
                // service folder.
                if (value != null && m_Dirs != value) {
                    m_Dirs = value;
                    if (m_FLKeys == null) {
                        // read installed programs
                        //
                        m_FLKeys = new FLKeys();
                        // On a negative result the code is stored, but the FLKeys object is kept,
                        // and UpdateTyp can still see an empty Version.
                        int ret = m_FLKeys.Read(m_Dirs.Service);
                        if (ret < 0)
                            m_Error = ret;
                    }
                }
            }
        }

        #endregion #### InstallPath class

        #endregion #### enddclass-Properties ####

        public InstallCallback CALLBACK {
            get { return m_callback; }
            set{m_callback=value;}
        }

        /// <summary>
        /// get returncode from checking Licensfiles
        /// </summary>
        /// <returns>0 licensfiles ok</returns>
        public int GetError() {
            // Reflects only the FLKeys read. Codes from the search and checks are returned
            // directly and not stored here.
            return this.m_Error;
        }

        /// <summary>
        /// Update the type of installation.
        /// </summary>
        /// <returns>an error-number</returns>
        internal int UpdateTyp() {
            // Defaults to 2. It becomes -2 when no keys or no version were read, and 1 when the
            // license file path contains the CApDa folder, compared ignoring case. For example, a
            // FileName inside that folder with different capitals still gives 1.
            this.m_Typ = 2;
            if (m_FLKeys == null || string.IsNullOrEmpty(m_FLKeys.Version)) {
                // ERROR
                this.m_Typ = -2;
            }
            else if (this.FLZ.Exists && this.FLZ.FileName.ToLower().Contains(this.FLDIR.CApDa.ToLower())) {
                this.m_Typ = 1;
            }
            return this.m_Typ;
        }

        /// <summary>
        /// Update the kind of installation.
        /// </summary>
        /// <returns>an error-number</returns>
        internal int InstallArt() {
            // Decision table: FLZ client 96 with BIN client 96 gives 9, with another BIN client
            // gives 10, and with no BIN gives 8. Any other FLZ client with no BIN gives 4, with
            // BIN client 96 gives 6, and otherwise gives 5.
            this.m_Art = 0;
            //--------------------
            int clnr = FLZ.Info.ClientNo;
            if (clnr == 96) {
                // DEMO is only ever set to true here and never cleared.
                DEMO = true;
                if (BIN.Exists) {
                    int k = m_BIN.Info.ClientNo;
                    if (k == 96) {
                        this.m_Art = 9;
                    }
                    else
                        this.m_Art = 10;
                }
                else
                    this.m_Art = 8;
            }
            else {
                this.m_Art = 4;
                if (BIN != null && BIN.Exists) {
                    int k = BIN.ClNr;
                    if (k == 96) {
                        this.m_Art = 6;
                    }
                    else
                        this.m_Art = 5;
                }
            }
            return this.m_Art;
        }

        /// <summary>
        /// Search the two possible Licens files
        /// </summary>
        /// <returns>0 OK,
        ///         +1 license medium found 
        ///         +2 bin license found 
        ///         -nns error <see cref="ErrFL"/></returns>
        internal int LicenseSearch() {
            // Resets the type so a stale value from an earlier search does not skip the SSV
            // precheck.
            int flZ = 0;
            TYP = 0;

            if (FLZ == null) {
                this.FLZ = new Licens();
            }
            // A Search result above 1 aborts with -13. A result of 0 points FLZ at FLDisk.FLZ in
            // that folder so that Exists can still be tested.
            int ret = FLZ.Search(this.FLDIR.Zennelia, "*.FLZ");
            if (ret > 1) {
                return -13;
            }
            if (ret == 0) {
                FLZ.FileName = Path.Combine(this.FLDIR.Zennelia, "FLDisk.FLZ");
            }
            if (FLZ.Exists) {
                // Records the medium file as the chosen path and marks the medium as the license
                // source.
                FLZPath = FLZ.FileName;
                flZ++;
                this.MEDIUM = FLConst.license.medium;
            }

            if (BaseFLZ == null) {
                this.BaseFLZ = new Licens();
            }
            // The base folder is searched only when BASE is set, with the same rules and -14 as
            // the abort code.
            if (this.FLDIR.BASE != "") {
                ret = BaseFLZ.Search(this.FLDIR.BASE, "*.FLZ");
                if (ret > 1) {
                    return -14;
                }
                if (ret == 0) {
                    BaseFLZ.FileName = Path.Combine(this.FLDIR.BASE, "FLDisk.FLZ");
                }
                if (BaseFLZ.Exists) {
                    flZ++;
                    if (!FLZ.Exists) {
                        // Without a medium license, FLZ takes the base file, so later checks may
                        // compare BaseFLZ with the same file.
                        FLZ.FileName = BaseFLZ.FileName;
                        this.MEDIUM = FLConst.license.basis;
                    }
                }
            }
            // search license of updating or install
            //
            if (this.BIN == null) {
                this.BIN = new Licens();
            }
            // there is maybe more than one zennelia-installation
            if (Directory.Exists(FLDIR.EXE)) {
                if (BIN.Search(FLDIR.EXE, "FLDisk.BIN") == 0) {
                    BIN.FileName = Path.Combine(FLDIR.EXE, "FLDisk.BIN");
                }
            }
            else if (Directory.Exists(this.FLDIR.EXERoot)) {
                if (BIN.Search(this.FLDIR.EXERoot, "FLDisk.BIN") == 0) {
                    this.BIN.FileName = Path.Combine(FLDIR.EXERoot, "FLDisk.BIN");
                }
            }
            flZ += BIN.Exists ? 1 : 0;

            // A non-demo program license becomes FLZ only when neither the medium nor the base
            // gave one. A failing ReadInfo is swallowed, and FLZ keeps the assigned name.
            if (BIN.Exists && !BIN.Info.Is_DEMO && !FLZ.Exists) {
                try {
                    FLZ.FileName = BIN.FileName;
                    FLZ.ReadInfo();
                    FLZ.Own = true;
                    MEDIUM = FLConst.license.exepath;
                }catch { }
            }

            // A license found under CApDa skips the SSV precheck. Otherwise an existing non-SSV
            // license returns -6, and a missing one opens the dialog.
            UpdateTyp();
            if (TYP != 1) {
                if (FLZ.Exists) {
                    if (FLZ.Info.Is_SSV == false)
                        return -6;
                }
                else
                    return LizenzDialog(false);
            }
            // wenn Dialog FLZ definiert
            //
            int ach_ret = 0;
            // If ReadInfo fails, ach_ret stays 0 and an existing FLZ is accepted without the
            // client or time checks.
            if (FLZ.ReadInfo()) {
                // prüfe auf Client Nr und SSV-Medium
                //
                ach_ret = Check_KuNr_Ssv();
                if (ach_ret == 0) {
                    ach_ret = CheckTimeLimitIni();
                }
            }
            // A -9 from either check, or a still-missing file, gives the user one chance to pick
            // another license.
            if (ach_ret == -9 || !FLZ.Exists) {
                ach_ret = LizenzDialog(false);
            }
            return ach_ret;
        }

        /// <summary>
        /// Open user dialog for selecting the license file.
        /// </summary>
        /// <param name="ZenneliaNet">Zennelia.NET license file</param>
        /// <returns>an error-number</returns>
        internal int LizenzDialog(bool ZenneliaNet) {
            int ret = 0;
            // Starts in the user's documents folder when no license folder is known yet.
            if (string.IsNullOrEmpty(this.m_lizenzPath)) {
                this.m_lizenzPath = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal);
            }
            // prevent to use FLDiskNT.FLZ
            if (Directory.Exists(this.BASE)) {
                this.m_lizenzPath = this.BASE;
            }
            LicenseDialog lic = new LicenseDialog(this.m_lizenzPath);
            // Needs FLKeys, so FLDIR must have been assigned before the dialog opens.
            lic.LIMIT = m_FLKeys.dtDate;

            // Any result other than Cancel is accepted. The chosen file replaces FLZ and is marked
            // as owned, with the dialog as its source.
            if (DialogResult.Cancel != lic.SearchFile(this.m_lizenzPath, "FLDisk.FLZ", true)) {
                FLZ.FileName = lic.LicenseFile;
                FLZ.Own = true;
                MEDIUM = FLConst.license.dialog;

                if (FLZ.Exists) {
                    // The checks then run as in LicenseSearch: -6 for a non-SSV file, then the
                    // client numbers, then the time limit. A cancelled dialog or a missing file
                    // gives -4.
                    if (FLZ.Info.Is_SSV == false)
                        return -6;
                    ret = Check_KuNr_Ssv();
                    if (ret == 0)
                        ret = CheckTimeLimitIni();
                }
                else
                    return -4;
            }
            else
                return -4;

            return ret;
        }

        #region " ==            Funktions         == "

        /// <summary>
        /// prüfe auf Client Nr und SSV-Medium
        /// </summary>
        /// <returns></returns>
        internal int Check_KuNr_Ssv() {
            int ret = 0;
            // Demo licenses on either the medium or the program side pass without the
            // client-number comparison.
            if (FLZ.Info.Is_DEMO) {
                return 0;
            }
            // wenn flz.bin aber nicht main.bin im Programmdirectory
            if (BIN.Exists && BIN.Info.Is_DEMO) {
                return ret;
            }
            if (FLZ.Exists) {
                // The base license, when present, is the reference. Otherwise it is the program
                // license. For example, FLZ client 1200 with a base client 1300 gives -5.
                if (BaseFLZ.Exists) {
                    if (BaseFLZ.ClNr != FLZ.ClNr)
                        return -5;
                }
                else {
                    if (BIN.Exists && BIN.ClNr != FLZ.ClNr) {
                        return -5;
                    }
                }
            }
            // Only for type 2 must both the medium and the base license be SSV, otherwise -6.
            if (TYP == 2) {
                if (FLZ.Exists && FLZ.Info.Is_SSV == false)
                    return -6;
                //
                if (BaseFLZ.Exists && BaseFLZ.Info.Is_SSV == false)
                    return -6;
            }
            return ret;
        }

        /// <summary>
        /// prüft on im zeitbeschränkte Version ausgelaufen ist
        /// </summary>
        /// <returns>fehler wenn abgelaufen<see cref="ErrFL.LicenseOld"/></returns>
        internal int CheckTimeLimitIni() {
            // The installed-program date from FLKeys is passed as the reference, so FLKeys must be
            // loaded.
            return FLZ.CheckTimeLimit(m_FLKeys.dtDate);
        }

        #endregion #### endregion ####

        #region " ############# read,Write,mergeBin ######### "
        /// <summary>
        /// reads the asc-licensedata
        /// </summary>
        /// <param name="asc">Ascii-File </param>
        /// <returns>number of Prg Modules</returns>
        int ReadBinAscii(string asc) {
            int j = 0;
            int prgno = 0;
            // ISO-8859-1 is used for both reading and writing, so each byte maps to one character
            // and non-ASCII text keeps its bytes.
            System.Text.Encoding latain1 = Encoding.GetEncoding("ISO-8859-1");
            StreamReader reader = new StreamReader(asc, latain1);
            // The first four lines are the header, which WriteBinAscii writes back unchanged.
            while (j < 4) {
                m_HeaderLines[j++] = reader.ReadLine();
            }
            try {
                // Each program is a block of five lines: the program number at index 0, the
                // version at 3 and, as MergeDemo shows, a date at 4. A short final block leaves
                // its missing entries null.
                do {
                    j = 0;
                    string[] line = new string[5];
                    // if eof set j==0 null in array line
                    //
                    while (!reader.EndOfStream && j < 5) {
                        //
                        line[j++] = reader.ReadLine();
                    }
                    // prg no
                    prgno = Convert.ToInt32(line[0]);
                    //
                    // get version
                    ulong version = VersionDate.ParseVersion(line[3]);
                    PrgSection sec;
                    // When the installed version of this program is higher, the block takes the
                    // installed version string, so the rewritten license never lists less than
                    // what is installed.
                    if(flKeys.PrgList.TryGetValue(prgno,out sec)) {
                        if(sec.uiVersion>version)
                            line[3] = sec.Version;
                    }

                    // For a repeated program number the first block is kept, and each later one is
                    // only logged as a warning.
                    if (!m_PrgLines.Keys.Contains(Convert.ToInt32(line[0])))
                        m_PrgLines.Add(Convert.ToInt32(line[0]), line);
                    else
                        if (m_callback != null) {
                            // Log output goes to the callback when one is set. Otherwise _log must
                            // have been assigned.
                            m_callback.AddLogMessage = "## Warning reading " + asc;
                            m_callback.AddLogMessage = "## Twice key : " + line[0];
                        }
                        else {
                            _log.Add("## Warning reading " + asc);
                            _log.Add("## Twice key : " + line[0]);
                        }
                } while (!reader.EndOfStream);
            } catch (Exception exc) {
                if (m_callback != null) {
                    m_callback.AddLogMessage = "### Error in Read " + asc;
                    m_callback.AddLogMessage = "### Exception    :" + exc.Message;
                }
                else {
                    _log.Add("### ReadBinAscii :" + asc);
                    _log.Add("### Exception    :" + exc.Message);
                }
                return -11;
            }
            reader.Close();
            // Returns the total blocks held, including any left from earlier reads.
            return m_PrgLines.Count;
        }
        /// <summary>
        /// Writes the updated bin-licensedata
        /// </summary>
        /// <param name="asc">ascii-File</param>
        /// <returns>number of written Prg Modules</returns>
        int WriteBinAscii(string asc) {
            int count = 0;
            int j = 0;
            string file = asc;
            System.Text.Encoding latain1 = Encoding.GetEncoding("ISO-8859-1");
            StreamWriter writer;
            try {
                // Overwrites the text file: four header lines, then five lines per block in key
                // order.
                writer = new StreamWriter(file, false, latain1);
                j = 0;
                while (j < 4) {
                    writer.WriteLine(m_HeaderLines[j++]);
                }
                foreach (KeyValuePair<int, string[]> table in m_PrgLines) {
                    j = 0;
                    while (j < 5) {
                       writer.WriteLine(table.Value[j++]);
                    }
                    count++;
                }
            } catch (Exception exc) {
                // ### Warning
                if (m_callback != null) {
                    m_callback.AddLogMessage = "### WriteBinAscii Exception: " + exc.Message;
                }
                else {
                    _log.Add("### WriteBinAscii Exception: " + exc.Message);
                }
                return -11;
            }
            writer.Close();
            // Returns the number of blocks written. An empty list gives 0, which FL_Merge_Keys
            // logs as a write error.
            return count;
        }
        /// <summary>
        /// Merges Modules in Kuerzel, not SSV
        /// </summary>
        /// <returns></returns>
        int MergeSSV() {
            ulong v1 = 0, v2 = 0;
            int indv = 3, ret = 0;
            PrgSection sec;
            // Only programs that are also installed are counted. Their version is raised to the
            // installed one when the file lists a lower one, as in ReadBinAscii.
            foreach (KeyValuePair<int, string[]> table in m_PrgLines) {
                if(m_FLKeys.PrgList.TryGetValue(table.Key,out sec)) {
                    v1 = VersionDate.ParseVersion(sec.Version);
                    v2 = VersionDate.ParseVersion(table.Value[indv]);
                    if (v2 < v1) {
                        table.Value[indv] = sec.Version;
                    }
                    ret++;
                }
            }
            // A count of 0 means no block matched an installed program, and the caller turns that
            // into -40.
            return ret;
        }
        /// <summary>
        /// Merges 30 Tage Demo
        /// </summary>
        /// <returns></returns>
        int MergeDemo() {
            int j = 0;
            int ind = 4;
            String oldFormat = DateTimeFormatInfo.CurrentInfo.ShortDatePattern;
            // Switches the short date pattern to day.month.four-digit year so ToShortDateString
            // gives that format. The old pattern is restored after the loop.
            DateTimeFormatInfo.CurrentInfo.ShortDatePattern = "dd.MM.yyyy";
            // change Date in HeaderLines [1]
            m_HeaderLines[1] = DateTime.Now.AddDays(30).ToShortDateString();
            foreach (KeyValuePair<int, string[]> table in m_PrgLines) {
                table.Value[ind] = DateTime.Now.AddDays(30).ToShortDateString();
                j++;
            }
            DateTimeFormatInfo.CurrentInfo.ShortDatePattern = oldFormat;
            return j;
        }
        /// <summary>
        /// merges Module in Prg und bin ascii
        /// </summary>
        /// <returns></returns>
        public int FL_Merge_Keys(string binFile) {
            // -40 stays as the result if nothing overwrites it.
            int ret = -40;
            if (m_callback != null) {
                m_callback.AddLogMessage = "...DiskMerge begin";
            }
            else {
                _log.Add("...DiskMerge begin");
            }
            // Resets the process exit code before the merge starts.
            System.Environment.ExitCode = 0;
            //
            // delete file # asc
            //
            string oldbin = binFile.Replace("FLUpdate.FLZ", "##P04Q##");
            // Removes a leftover file whose name is formed by putting a fixed marker in place of
            // FLUpdate.FLZ in binFile.
            if (System.IO.File.Exists(oldbin)) {
                System.IO.File.Delete(oldbin);
            }
            // Replaces the last extension with .asc, so FLUpdate.FLZ becomes FLUpdate.asc in the
            // same folder. binFile must contain a dot, otherwise Remove(-1) throws outside any
            // try.
            string asc = binFile.Remove(binFile.LastIndexOf('.')) + ".asc";
            try {
                // delete asc File
                if(System.IO.File.Exists(asc)) {
                    System.IO.File.Delete(asc);
                }
            } catch (Exception exc3) {
                if (m_callback != null) {
                    m_callback.AddLogMessage = "## Warning: Delete " + asc + " " + exc3.Message;
                }
                else {
                    _log.Add("## Warning : Delete " + asc + " " + exc3.Message);
                }
            }
            // create from binFile the asc
            //
            try {
                // Converts the binary license to text. Any failure returns -43 at once, without
                // the end log line.
                Protection.BinToAscii(binFile, asc);
                ret = 0;
            } catch (Exception exc) {
                if (m_callback != null) {
                    m_callback.AddLogMessage = "### Error :Exception from BinToAscii #";
                    m_callback.AddLogMessage = "### from " + binFile;
                    m_callback.AddLogMessage = "### to " + asc;
                    m_callback.AddLogMessage = "### " + exc.Message;
                }
                else {
                    _log.Add("### Exception from Protection.BinToAscii #");
                    _log.Add("### from " + binFile);
                    _log.Add("### to " + asc);
                    _log.Add("### " + exc.Message);
                }
                return -43;
            }
            // A negative or zero read result skips the merge and is returned as is.
            ret = ReadBinAscii(asc);
            if (ret > 0) {
                // SSV licenses get the version merge, and demo licenses get the 30-day date merge.
                // For any other kind, ret stays the block count and the file is rewritten
                // unchanged apart from the version raises made while reading.
                if (FLZ.Info.Is_SSV) {
                    ret = MergeSSV();
                }
                else if (FLZ.Info.Is_DEMO) {
                    ret = MergeDemo();
                }
                if (ret == 0) {
                    if (m_callback != null) {
                        m_callback.AddLogMessage = "## Warning None program allowed to install, all license versions are smaller.";
                    }
                    else {
                        _log.Add("## Warning None program allowed to install, all license versions are smaller.");
                    }
                    ret = -40;
                }
                else {
                    // A positive write count leads to deleting the old binary and rebuilding it
                    // from the text. On success ret is the number of blocks written.
                    ret = WriteBinAscii(asc);
                    if (ret > 0) {
                        try {
                            if(File.Exists(binFile))
                                File.Delete(binFile);
                            Protection.BinFromAscii(asc, binFile);
                        } catch (Exception exc2) {
                            //
                            // wenn System-Aux, System-LDM keine Schreibrechte erteit , kommt diese Meldung
                            // liegt dann die Berechtigung von hide main.bin um
                            //
                            if (m_callback != null) {
                                m_callback.AddLogMessage = "### Error: WRITE_DENIED ";
                                m_callback.AddLogMessage = "### " + exc2.Message;
                            }
                            else {
                                _log.Add("### WRITE_DENIED ");
                                _log.Add("### " + exc2.Message);
                            }
                            // A failure while deleting or rebuilding returns -43. By then the old
                            // binary may already be gone.
                            ret = -43;
                        }
                    }
                    else {
                        if (m_callback != null) {
                            m_callback.AddLogMessage = "### Error Write asc :  nr = " + ret.ToString();
                        }
                        else {
                            _log.Add("### Error Write asc nr = " + ret.ToString());
                        }
                    }
                }
            }
            if (m_callback != null) {
                m_callback.AddLogMessage = "...DiskMerge end";
            }
            else {
                _log.Add("...DiskMerge end");
            }
            return ret;
        }
        #endregion
    }
}
