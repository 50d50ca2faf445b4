/*
 * Runs an install or update of the selected programs on a thread-pool thread and reports progress,
 * log lines and the final result through an InstallCallback. InstallSelection stores paths,
 * selection and backup options in fields and then queues Process_InstallAll, which reads those
 * fields. The worker clears old rollback folders and moves the current program folder aside when a
 * previous version exists. It then installs from archives through ZIP_Install, copies key and
 * label files, restores files the new install lacks and copies the service folder beside the
 * program root. ConfirmEnd lets the user stop at two checkpoints.
 */
using System;
using JALDERO.Install.Interface;
using JALDERO.Install.Const;
using System.IO;
using System.Threading;
using System.Diagnostics;

using System.Collections.Generic;
using System.Windows.Forms;
using JALDERO.Install.Keys;

using JALDERO.Install.Swaping;

using Zennelia.API;

namespace JALDERO.Install
{
    /// <summary>
    /// Brings all together to set up the Zennelia Software
    /// </summary>
    internal class JalbeRa
    {
        /// <summary>
        /// Set by Process_InstallAll from the queued argument; ConfirmEnd reads it, so it is only
        /// valid once the worker has started.
        /// </summary>
        private InstallCallback _callBack = null;

        /// <summary>
        /// Backing field for FLDIR; InstallSelection replaces it, and the worker and BackUp write
        /// Service, EXE and BACKUP_VERSION back into it.
        /// </summary>
        private Directories.InstallPath _Paths;

        /// <summary>
        /// Path where the users install files are delivered
        /// </summary>
        private string _pathTo = Environment.GetFolderPath(Environment.SpecialFolder.MyComputer);

        /// <summary>
        /// The Install to zip file
        /// </summary>
        private ZIP_Install ZI;

        /// <summary>
        /// Backup container string
        /// </summary>
        private string _backupVersion = "RollBack-";

        private bool _success = false;
        private string _pathFromRoot;

        /// <summary>
        /// Filled by the worker from ZIP_Install.Install; InstallSelection returns it before the
        /// worker has run.
        /// </summary>
        private int _NrFiles = 0;

        private List<string> _prgSelected;
        /// <summary>
        /// Decides whether Process_InstallAll calls BackUp before installing.
        /// </summary>
        private bool _oldVersionExists = false;
        /// <summary>
        /// When true BackUp names the moved folder after _backupVersion; when false it gets a
        /// RollBack- name, the pattern Backup_clean deletes.
        /// </summary>
        private bool _doBackup;
        /// <summary>
        /// Passed on to ZIP_Install before each install.
        /// </summary>
        private bool _isSSV = false;
        /// <summary>
        /// Any value other than neu makes the worker copy missing files back from the backup after
        /// installing.
        /// </summary>
        private FLConst.update _updateArt;

        /// <summary>
        /// Must be assigned before the worker runs: Process_InstallAll, Backup_clean, BackUp and
        /// MoveDirRecursiv write to it without a null check.
        /// </summary>
        public Logger _instLog;



        /// <summary>
        /// Class constructor sets the install paths
        /// </summary>
        /// <param name="paths">Install paths - typical strings per client</param>
        internal JalbeRa(Directories.InstallPath paths)
        {
            FLDIR = paths;
        }


        public Directories.InstallPath FLDIR
        {
            get { return _Paths; }
            set { _Paths = value; }
        }



        public ZIP_Install ZIP
        {
            get { return ZI; }
            set { ZI = value; }
        }

        /// <summary>
        /// Writes through to the ZIP_Install instance, so ZIP must be set first or this setter
        /// throws NullReferenceException.
        /// </summary>
        public FLKeys KEYS
        {
            set { ZI.KEYS = value; }
        }

        public bool IsSSV
        {
            set { _isSSV = value; }
        }

        /// <summary>
        /// Starts the installation of the selected programs in the background
        /// </summary>
        /// <param name="Dirs"></param>
        /// <returns>Number of Files</returns>
        internal int InstallSelection(Directories.InstallPath Dirs, List<string> prgs, bool backup, FLConst.update update, string version, InstallCallback callback)
        {
            // Returns -44 without queuing anything, because every later step reports through the
            // callback.
            if (callback == null)
            { return -44; }

            _NrFiles = 0;
            this.FLDIR = Dirs;
            _pathFromRoot = FLDIR.Install;
            _pathTo = FLDIR.EXE;
            _prgSelected = prgs;

            // version must not be null, since its Length is read; an empty string means there is
            // no previous version to back up.
            _backupVersion = version;
            if (_backupVersion.Length > 0)
            {
                _oldVersionExists = true;
            }

            _doBackup = backup;

            _updateArt = update;

            // Hands the backup flag to the callback before the work starts.
            callback.UserData = _doBackup;

            // The callback travels as the work item's state; the fields set above are the worker's
            // only input, so they must not be changed until it ends.
            ThreadPool.QueueUserWorkItem(new WaitCallback(this.Process_InstallAll), callback);
            // Returns at once, so this is the value reset above (0), not the count the worker
            // stores later.
            return _NrFiles;
        }


        private void Process_InstallAll(object argument)
        {
            _success = true;
            _callBack = argument as InstallCallback;
            // Begin comes before any log or progress call on the callback.
            _callBack.Begin();

            _callBack.AddLog = ".Backup clean";
            // Removes leftover RollBack- folders, or creates the backup folder if it is missing,
            // before a new backup is made.
            Backup_clean();

            int res;
            if (_oldVersionExists)
            {
                //file system versions
                res = BackUp(_callBack);
                if (res < 0)
                {
                    _callBack.AddLogMessage = FLConst.GetErrStr(res);
                }
            }

            // First checkpoint: if the user confirms cancelling, ConfirmEnd has already called
            // End(false), so the worker just returns.
            if (ConfirmEnd())
                { return; }

            _callBack.Title = Properties.Resources.copy + "... ";

            DateTime start = DateTime.Now;
            //file system samples
            //Version Ordner existiert nicht? - dann anlegen
            if (!Directory.Exists(FLDIR.EXE))
            {
                // After BackUp the program folder may have been moved away, so it is recreated
                // before extraction.
                Directory.CreateDirectory(FLDIR.EXE);
            }

            _callBack.AddLog = ".Install ZIP ";
            if (ZI == null)
            { ZI = new ZIP_Install(FLDIR); }
            // The log and SSV flag are pushed onto the installer on every run, including when ZI
            // was supplied through ZIP.
            ZI._instLog = _instLog;
            ZI.IsSSV = _isSSV;
            // The returned count is stored, but the flow continues regardless of its value.
            _NrFiles = ZI.Install(_prgSelected, _callBack);

            Directories.InstallPath.DirectoryAttribute(FLDIR.Service, "-r");

            _callBack.AddLog = ".Copy FLKEys ";
            // Key files are copied from the service folder into the program folder with overwrite;
            // XML and INI failures are logged, while DAT and LABEL.ID failures are ignored.
            try
            {
                File.Copy(System.IO.Path.Combine(FLDIR.Service, "FLKeys.XML"), System.IO.Path.Combine(FLDIR.EXE, "FLKeys.XML"), true);
            }
            catch (Exception e)
            {
                _callBack.AddLogMessage = "#Copy FLKeys.XML :" + e.Message;
            }
            try
            {
                File.Copy(System.IO.Path.Combine(FLDIR.Service, "FLKeys.INI"), System.IO.Path.Combine(FLDIR.EXE, "FLKeys.INI"), true);
            }
            catch (Exception e)
            {
                _callBack.AddLogMessage = "#Copy FLKeys.INI :" + e.Message;
            }
            try
            {
                File.Copy(System.IO.Path.Combine(FLDIR.Service, "FLKeys.DAT"), System.IO.Path.Combine(FLDIR.EXE, "FLKeys.DAT"), true);
            }
            catch { ; }
            try
            {
                File.Copy(System.IO.Path.Combine(FLDIR.Zennelia, "LABEL.ID"), System.IO.Path.Combine(FLDIR.EXE, "LABEL.ID"), true);
            }
            catch { ; }

            // Second checkpoint, after the archive install and key copies.
            if (ConfirmEnd())
            { return; }

            DateTime stop = DateTime.Now;
            TimeSpan l = new TimeSpan((stop.Ticks - start.Ticks));

            // For an update, the new program folder is topped up with files only the moved-aside
            // version had; a fresh install (neu) skips this.
            if(_updateArt != FLConst.update.neu)
            {
                Quick_CopyBack(_pathTo, FLDIR.BACKUP_VERSION, _updateArt, _callBack);
            }

            string fromService = FLDIR.Service;
            // The service tree is copied to a fixed folder under EXERoot, and FLDIR.Service is
            // switched to it only when at least one file was copied.
            string newService = Path.Combine(FLDIR.EXERoot, "Zennelia.Service");

            _instLog.Add(Properties.Resources.service + " ");

            _callBack.Title = Properties.Resources.service;
            // The range equals the total file count, matching CopyRekursive's single progress step
            // per file.
            _callBack.SetRange(0, CountRekursive(fromService));
            _callBack.StepTo(0);
            // Example: a service tree with 12 files copies 12 and switches Service. A result of 0,
            // or -1 when the target cannot be created, ends the run with End(false) and skips the
            // final cleanup.
            int args = CopyRekursive(fromService, newService, true, _callBack);
            if (args > 0)
            { this.FLDIR.Service = newService; }
            else
            {
                _callBack.End(false);
                return;
            }

            // Restores FLDIR.EXE to the program folder captured in InstallSelection.
            FLDIR.EXE = _pathTo;
            _callBack.Title = "";

            _callBack.End(_success);

            // Runs after End, so RollBack- folders in the backup folder are removed only once the
            // copy-back from them is finished.
            Backup_clean();

        }



        /// <summary>
        /// Moves one folder into `to` under its own name. It returns 1 when the whole folder moves
        /// at once, otherwise one per file handled. If the single move fails, the target folder is
        /// created and each file is moved, or copied with overwrite and then deleted; a file that
        /// fails both is logged but still counted. Subfolders recurse the same way, except those
        /// whose names contain one of the four excluded fragments, which stay behind.
        /// </summary>
        private int MoveDirRecursiv(DirectoryInfo from, DirectoryInfo to, bool overwrite)
        {
            int procount = 0;
            try
            {
                from.MoveTo(Path.Combine(to.FullName, from.Name));
                procount++;
            }
            catch
            {
                DirectoryInfo to1 = new DirectoryInfo(Path.Combine(to.FullName, from.Name));

                try
                {
                    to1.Create();
                }
                catch { ; }

                // If the target could not be created, the folder's contents stay in place and the
                // count stays 0.
                if (to1.Exists)
                {
                    foreach (FileInfo fi in from.GetFiles())
                    {
                        try
                        {
                            System.IO.File.Move(fi.FullName, Path.Combine(to1.FullName, fi.Name));
                        }
                        catch
                        {
                            try
                            {
                                System.IO.File.Copy(fi.FullName, Path.Combine(to1.FullName, fi.Name), overwrite);
                                System.IO.File.Delete(fi.FullName);
                            }
                            catch (Exception e)
                            {
                                _instLog.Add("### MoveDirRecursiv :" + e.Message);
                            }
                        }
                        procount++;
                    }

                    //Moving directories
                    foreach (DirectoryInfo subDir in from.GetDirectories())
                    {
                        if (!(subDir.Name.Contains("Zennelia.Backup") ||
                           subDir.Name.Contains("Zennelia.Service") ||
                           subDir.Name.Contains("RollBack-") ||
                           subDir.Name.Contains("Zennelia.Firebird")))
                        {
                            procount += MoveDirRecursiv(subDir, to1, overwrite);
                        }
                    }
                }
            }

            return procount;
        }


        /// <summary>
        /// Moves folder `from` to `to`. If that single move fails, it moves only the subfolders
        /// named in the fixed list and the top-level files whose extension occurs in the extension
        /// string. Returns 1 for the whole-folder move, otherwise the MoveDirRecursiv counts plus
        /// one per file moved or copied and deleted. Other subfolders and files remain in `from`.
        /// </summary>
        public int FL_MoveRekursive(string from, string to, bool overwrite, InstallCallback callback)
        {
            int procount = 0;
            int proStep = 1;

            DirectoryInfo fromInfo = new DirectoryInfo(from);
            try
            {
                fromInfo.MoveTo(to);
                procount++;
            }
            catch
            {
                if (!Directory.Exists(to))
                { Directory.CreateDirectory(to); }
                DirectoryInfo toInfo = new DirectoryInfo(to);

                // Progress is reset for each phase: first one step per subfolder, then one step
                // per top-level file.
                callback.SetRange(0, fromInfo.GetDirectories().Length);
                callback.StepTo(0);

                foreach (DirectoryInfo subfromInfo in fromInfo.GetDirectories())
                {
                    switch (subfromInfo.Name.ToLower())
                    {
                        case "deu":
                        case "eng":
                        case "fra":
                        case "ita":
                        case "csy":
                        case "plk":
                        case "res":
                        case "sbh":
                        case "fet":
                            callback.Increment(proStep);
                            procount += MoveDirRecursiv(subfromInfo, toInfo, overwrite);
                            break;
                    }
                }

                int dir = fromInfo.GetFiles().Length;
                callback.SetRange(0, dir);
                callback.StepTo(0);

                string file;

                // The test is a substring search of the lowercased extension in this concatenated
                // list, so for example ".dll" or ".xml" matches.
                string extensions = ".dll.ocx.exe.900.asc.bin.cnt.dat.db.exe.hlp.iee.ini.mdb.pdf.uk.txt.xml.std";
                foreach (FileInfo subfromInfo in fromInfo.GetFiles())
                {
                    callback.Increment(proStep);
                    if (extensions.Contains(subfromInfo.Extension.ToLowerInvariant()))
                    {
                        file = Path.Combine(toInfo.FullName, subfromInfo.Name);

                        try
                        {
                            System.IO.File.Move(subfromInfo.FullName, file);
                            procount++;

                        }
                        catch
                        {
                            try
                            {
                                System.IO.File.Copy(subfromInfo.FullName, file, overwrite);
                                System.IO.File.Delete(subfromInfo.FullName);
                                procount++;

                            }
                            catch (Exception e)
                            {
                                // A file that can be neither moved nor copied is shown in a
                                // message box and not counted.
                                MessageBox.Show(e.Message);
                            }

                        }
                    }
                }

                // Leaves the progress range sized by subfolder count and stepped to zero for the
                // next phase.
                callback.SetRange(0, fromInfo.GetDirectories().Length);
                callback.StepTo(0);
            }
            return procount;
        }

        /// <summary>
        /// Same two-stage move as FL_MoveRekursive but without filters. Every subfolder goes
        /// through MoveDirRecursiv, whose name exclusions still apply one level down, and every
        /// top-level file is moved, or copied with overwrite and deleted. BackUp treats a result of
        /// 0 or less as a failed backup.
        /// </summary>
        public int MoveRekursive(string from, string to, bool overwrite, InstallCallback callback)
        {
            int procount = 0;
            int proStep = 1;

            DirectoryInfo fromInfo = new DirectoryInfo(from);
            try
            {
                fromInfo.MoveTo(to);
                procount++;
            }
            catch
            {
                if (!Directory.Exists(to))
                { Directory.CreateDirectory(to); }
                DirectoryInfo toInfo = new DirectoryInfo(to);

                callback.SetRange(0, fromInfo.GetDirectories().Length);
                callback.StepTo(0);

                foreach (DirectoryInfo subfromInfo in fromInfo.GetDirectories())
                {
                    callback.Increment(proStep);
                    procount += MoveDirRecursiv(subfromInfo, toInfo, overwrite);

                }

                int dir = fromInfo.GetFiles().Length;
                callback.SetRange(0, dir);
                callback.StepTo(0);

                string file;
                foreach (FileInfo subfromInfo in fromInfo.GetFiles())
                {
                    callback.Increment(proStep);
                    file = Path.Combine(toInfo.FullName, subfromInfo.Name);

                    try
                    {
                        System.IO.File.Move(subfromInfo.FullName, file);
                        procount++;
                    }
                    catch
                    {
                        try
                        {
                            System.IO.File.Copy(subfromInfo.FullName, file, overwrite);
                            System.IO.File.Delete(subfromInfo.FullName);
                            procount++;
                        }
                        catch (Exception e)
                        {
                            MessageBox.Show(e.Message);
                        }

                    }
                }

                callback.SetRange(0, fromInfo.GetDirectories().Length);
                callback.StepTo(0);

            }
            return procount;
        }

        /// <summary>
        /// Copies the tree under `from` into `to`, creating folders as needed, and returns the
        /// number of files copied. A file standing where the target folder belongs is deleted
        /// first. If preparing the target fails, a message box appears and -1 is returned, which a
        /// recursive caller adds to its total. Single copy failures are skipped but still advance
        /// progress, so a full run steps exactly CountRekursive(from) times.
        /// </summary>
        public int CopyRekursive(string from, string to, bool overwrite, InstallCallback callback)
        {
            int procount = 0;
            int proStep = 1;

            DirectoryInfo fromInfo = new DirectoryInfo(from);
            DirectoryInfo toInfo = new DirectoryInfo(to);

            try
            {
                if (File.Exists(to))
                {
                    File.Delete(to);
                }
                if (!toInfo.Exists)
                {
                    toInfo.Create();
                }
            }
            catch (Exception e)
            {
                MessageBox.Show(e.Message, "Break in Install/Zennelia.Service");
                return -1;
            }

            foreach (FileInfo subfromInfo in fromInfo.GetFiles())
            {
                try
                {
                    System.IO.File.Copy(subfromInfo.FullName, Path.Combine(toInfo.FullName, subfromInfo.Name), overwrite);
                    procount++;
                }
                catch
                {
                    ;
                }
                callback.Increment(proStep);
            }

            foreach (DirectoryInfo subfromInfo in fromInfo.GetDirectories())
            {

                procount += CopyRekursive(subfromInfo.FullName, Path.Combine(to, subfromInfo.Name), overwrite, callback);
            }

            return procount;
        }


        /// <summary>
        /// Counts all files below `from` (folders not counted) to size the progress range for
        /// CopyRekursive; a missing folder makes GetFiles throw.
        /// </summary>
        public int CountRekursive(string from)
        {
            DirectoryInfo fromInfo = new DirectoryInfo(from);
            int procount = 0;
            procount += fromInfo.GetFiles().Length;

            foreach (DirectoryInfo subfromInfo in fromInfo.GetDirectories())
            {
                procount += CountRekursive(subfromInfo.FullName);
            }
            return procount;
        }

        /// <summary>
        /// Deletes every RollBack-* folder directly inside the backup folder under EXERoot and logs
        /// each deletion; a folder that cannot be deleted is logged and left. If the backup folder
        /// does not exist, it is created instead.
        /// </summary>
        private void Backup_clean()
        {
            DirectoryInfo backupfromInfo = new DirectoryInfo(Path.Combine(FLDIR.EXERoot, "Zennelia.Backup"));

            if (backupfromInfo.Exists)
            {
                int delcount = 0;
                //Ordner versionDir nach den alten Backup-Ordnern durchsuchen
                foreach (DirectoryInfo subDirBackup in backupfromInfo.GetDirectories("RollBack-*"))
                {
                    try
                    {
                        subDirBackup.Delete(true);
                        _instLog.Add("# Cleaning backup : " + subDirBackup.Name);
                        delcount++;
                    }
                    catch (Exception e)
                    {
                        _instLog.Add("### Backup_clean:" + e.Message);

                    }
                }
            }
            else
            {
                backupfromInfo.Create();
            }
        }

        /// <summary>
        /// Moves the current program folder FLDIR.EXE to FLDIR.BACKUP_DIR after deleting any folder
        /// already there. A direct folder move is tried first, then MoveRekursive file by file.
        /// Returns -25 when the old backup cannot be deleted or nothing could be moved. Afterwards
        /// a fresh program folder is created and FLDisk.BIN is copied into it from the backup.
        /// </summary>
        private int BackUp(InstallCallback callback)
        {
            int procount = 0;
            string to = FLDIR.EXE;
            string backup = FLDIR.BACKUP_VERSION;

            // The name is set before BACKUP_DIR is read below; without a requested backup it is
            // RollBack- followed by the current tick count.
            if (_doBackup)
            { FLDIR.BACKUP_VERSION = _backupVersion; }
            else
            { FLDIR.BACKUP_VERSION = "RollBack-" + DateTime.Now.Ticks.ToString(); }

            callback.Title = Properties.Resources.bckup;
            callback.InfoText = '+' + FLDIR.BACKUP_VERSION;
            //This is the EXE of current installation (before update)
            DirectoryInfo fromInfo = new DirectoryInfo(FLDIR.EXE);
            DirectoryInfo backupInfo = new DirectoryInfo(FLDIR.BACKUP_DIR);
            if (backupInfo.Exists)
            {
                try
                {
                    backupInfo.Delete(true);
                }
                catch
                {
                    callback.AddLogMessage = Properties.Resources.bckupDelError;
                    return -25;
                }
            }

            //Move the complete folder to
            // "<Root>\Zennelia.Backup\Backup_Install.<path name>"
            try
            {
                fromInfo.MoveTo(backupInfo.FullName);

                // A successful move into a folder without the RollBack- prefix is logged as a kept
                // backup.
                if (!backupInfo.Name.Contains("RollBack-"))
                {
                    //Duble Backup
                    callback.AddLogMessage = Properties.Resources.bckupin + backupInfo.Name;
                }
            }
            catch
            {
                procount = MoveRekursive(to, backupInfo.FullName, true, callback);
                if (procount <= 0)
                {
                    _instLog.Add("### Backup Error: moveRekursive from " + to + " to " + backupInfo.FullName);
                    return -25;
                }
            }
            // If the program path does not already contain the fixed subfolder name (compared
            // without case), that subfolder is appended, and this new folder receives FLDisk.BIN.
            if (!to.ToLower().Contains("Zennelia.Aktuell".ToLower()))
            {
                to = Path.Combine(to, "Zennelia.Aktuell");
            }
            try
            {
                Directory.CreateDirectory(to);
                string fldiskFileBackup = Path.Combine(backupInfo.FullName, "FLDisk.BIN");
                string fldiskFileAktuell = Path.Combine(to, "FLDisk.BIN");
                try
                {
                    File.Copy(fldiskFileBackup, fldiskFileAktuell, true);
                    // A successful copy sets the result to 0, which Process_InstallAll does not
                    // treat as an error; only negative results are logged.
                    procount = 0;
                }
                catch (Exception e)
                {
                    _instLog.Add("### BackUp :" + e.Message);
                }
            }
            catch { ; }

            callback.InfoText = " ";
            return procount;
        }

        /// <summary>
        /// Finds the backup of `to` by replacing the folder's own name in its full path with the
        /// backup folder plus Version; for example C:\Root\Bin becomes C:\Root\&lt;backup
        /// folder&gt;\V1. It then copies back files that are missing. Returns the number copied and
        /// clears the callback's info text, progress and title.
        /// </summary>
        private int Quick_CopyBack(string to, string Version, FLConst.update update,InstallCallback callback)
        {
            int copyCount = 0;
            DirectoryInfo toInfo = new DirectoryInfo(to);
            DirectoryInfo bkpInfo = new DirectoryInfo(toInfo.FullName.Replace(toInfo.Name,Path.Combine("Zennelia.Backup", Version)));

            if (update == FLConst.update.ergaenzen)
            {
                _callBack.Title = Properties.Resources.fileAdd;
            }
            copyCount += Quick_CopySubdir(bkpInfo, toInfo, update,callback);

            callback.InfoText = " ";
            callback.StepTo(0);
            callback.Title = "";
            return copyCount;
        }

        /// <summary>
        /// Copies each file below fromDir to the same relative path under toDir only if no file
        /// exists there yet. Freshly installed files are therefore never overwritten, and only
        /// files unique to the old version come back. Files whose uppercased name occurs in the
        /// excluded list are skipped. Returns the count copied; a missing source folder is logged
        /// and gives 0.
        /// </summary>
        private int Quick_CopySubdir(DirectoryInfo fromDir, DirectoryInfo toDir, FLConst.update update, InstallCallback callback)
        {
            int copyCount = 0;
            DirectoryInfo fromInfo = fromDir;
            callback.AddLog = ">";
            callback.AddLog = "> Ergänzen";

            int stepInner = 1;
            if (fromInfo.Exists)
            {
                string excluded = "activeInstallation.txt zenneliaConfig.log jalbeRa.log zenneliaSetup.log label.HISTORY fldisk.bin";
                excluded = excluded.ToUpper();
                FileInfo[] fileInfo = fromInfo.GetFiles("*.*", System.IO.SearchOption.AllDirectories);

                callback.SetRange(0, fileInfo.Length);
                callback.StepTo(0);
                
                FileInfo toFileInfo;
                foreach (FileInfo subfromInfo in fileInfo)
                {
                    if (!excluded.Contains(subfromInfo.Name.ToUpper()))
                    {
                        callback.Increment(stepInner);
                        // The target path replaces the source root inside the file's full path, so
                        // nested folders are recreated below.
                        toFileInfo = new FileInfo(subfromInfo.FullName.Replace(fromInfo.FullName, toDir.FullName));
                        if (!Directory.Exists(toFileInfo.DirectoryName))
                        {
                            Directory.CreateDirectory(toFileInfo.DirectoryName);
                        }
                        try
                        {
                            if (!File.Exists(toFileInfo.FullName))
                            {
                                // Copies without overwrite; a failing file is ignored and not
                                // counted.
                                File.Copy(subfromInfo.FullName, toFileInfo.FullName, false);
                                callback.InfoText = subfromInfo.Name;
                                callback.AddLog = String.Format(">    {0,-25} ", subfromInfo.Name);
                                copyCount++;
                            }
                        }
                        catch { ; }
                    }
                }
            }
            else
            {
                callback.AddLog = "### Error QuickCopySubDir: Not existing dir: " + fromDir.FullName;
            }
            callback.AddLog = ">  ";
            return copyCount;
        }

        /// <summary>
        /// Restores a whole backup. If the backup copy of `to` exists (path derived as in
        /// Quick_CopyBack), `to` is deleted and the backup folder is moved into its place. Returns
        /// 1 on success, -1 when the move fails after the deletion, and 0 when no backup exists.
        /// </summary>
        private int BackUp_MoveBack(string to, string Version,InstallCallback callback)
        {
            int procount = 0;
            DirectoryInfo toInfo = new DirectoryInfo(to);
            string fromPath = toInfo.Name;
            string frompath = toInfo.FullName.Replace(fromPath, Path.Combine("Zennelia.Backup", Version));

            if (Directory.Exists(frompath))
            {
                callback.AddLog = "...Reinstall backup " + frompath;
                //kompletter Pfad existiert im Backup-Ordner - wiederherstellen

                DirectoryInfo fromInfo = new DirectoryInfo(frompath);

                if (Directory.Exists(to))
                {
                    Directory.Delete(to, true);
                }
                try
                {
                    fromInfo.MoveTo(to);
                    procount = 1;
                }
                catch (Exception e)
                {
                    callback.AddLogMessage = "### Reinstall backup: " + e.Message;
                    procount = -1;
                }

            }
            callback.InfoText = " ";
            callback.StepTo(0);
            callback.Title = "";
            return procount;
        }

        /// <summary>
        /// Returns the OriginalFilename from the version resource of FLDB900.dll in `path`, or an
        /// empty string when that file is missing.
        /// </summary>
        private string GetFLDBOriginal(string path)
        {
            string result = "";
            string FLDBDLL = Path.Combine(path, "FLDB900.dll");
            if (File.Exists(FLDBDLL))
            {
                FileVersionInfo fileInfo = FileVersionInfo.GetVersionInfo(FLDBDLL);

                result = fileInfo.OriginalFilename;
            }

            return result;
        }

        /// <summary>
        /// Copies over FLDB900.dll the FLDB9*.dll variant whose version resource names Origin as
        /// OriginalFilename (ignoring case). The current FLDB900.dll is first saved as FLDB900.900
        /// when its OriginalFilename equals its own path, ignoring case. Returns the copied
        /// variant's path, or FLDB900.dll's path when nothing matched or the search failed.
        /// FLDB900.dll must exist, because its version info is read without a guard.
        /// </summary>
        private string SetFLDBOriginal(string path, string Origin)
        {
            string result = "";
            string FLDBDLL = Path.Combine(path, "FLDB900.dll");
            string FLDB900 = FLDBDLL.Substring(0, FLDBDLL.Length - 3) + "900";
            //intern Original sichern
            FileVersionInfo fileInfo = FileVersionInfo.GetVersionInfo(FLDBDLL);
            if (fileInfo.OriginalFilename.ToUpper() == FLDBDLL.ToUpper())
            {
                try
                {
                    File.Copy(FLDBDLL, FLDB900, true);
                }
                catch (Exception)
                {
                }
            }

            result = FLDBDLL;
            try
            {
                foreach (string subfile in Directory.GetFiles(path, "FLDB9*.dll"))
                {
                    fileInfo = FileVersionInfo.GetVersionInfo(subfile);
                    if (fileInfo.OriginalFilename.Equals(Origin, StringComparison.CurrentCultureIgnoreCase))
                    {
                        File.Copy(subfile, FLDBDLL, true);
                        result = subfile;
                        break;
                    }
                }
            }
            catch (Exception)
            {
            }
            return result;
        }

        /// <summary>
        /// When the callback reports an abort request, asks a Yes/No question naming the program
        /// folder. Yes ends the callback with failure and returns true so the worker stops; No lets
        /// the install continue.
        /// </summary>
        private bool ConfirmEnd()
        {
            if (_callBack.IsAborting)
            {

                string outs = String.Format(Properties.Resources.Format3, FLDIR.EXE);
                string outend = Properties.Resources.reallyCancel;
                if (MessageBox.Show(outs + outend, Properties.Resources.cancel, MessageBoxButtons.YesNo) == System.Windows.Forms.DialogResult.Yes)
                {
                    _callBack.End(false);
                    return true;
                }
            }
            return false;
        }




    }
}
