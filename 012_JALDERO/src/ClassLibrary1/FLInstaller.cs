/*
 * Runs as an MSI installer custom action that stages files under the common application data
 * folder and starts the programs that perform the actual setup. Install first extracts the license
 * archive, then shows a modal form, and only when that form closes with OK starts two executables
 * from the Service subfolder. OnCommitted runs afterwards and launches MsiZap.exe, then reports
 * the overall outcome. The public success flag is shared across these steps: unzipLicense and
 * startInstall clear it on failure, and OnCommitted reads it for its final log line. Every step
 * appends timestamped lines to one log file.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Configuration.Install;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using C1.C1Zip;

namespace ClassLibrary1
{
    [RunInstaller(true)]
    public class FLInstaller : Installer
    {
        /// <summary>
        /// Full path of the log file, set once in the constructor before the first log call.
        /// </summary>
        protected string m_LogPath;
        private IContainer components;
        /// <summary>
        /// Starts true and is only ever set to false, so one failed step is enough for OnCommitted
        /// to report errors.
        /// </summary>
        public bool success = true;

        public FLInstaller()
        {
            // The Zennelia folder must already exist here, because StreamWriter does not create
            // missing directories and the log call below would throw.
            m_LogPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData);
            m_LogPath = Path.Combine(m_LogPath, "Zennelia", "ZenneliaSetup.log");

            log("Start Setup");
            InitializeComponent();
        }

        protected void log(string s)
        {
            // The file is opened in append mode and closed on every call, so no handle stays open
            // between installer phases.
            StreamWriter w = new StreamWriter(m_LogPath, true);
            s = DateTime.Now.ToString() + " : " + s;
            w.WriteLine(s);
            w.Close();
        }

        public void startInstall()
        {
            try
            {
                log("Start startInstall");

                string strProgFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData);

                //Delete install package zip-file   
                string sourcePath = Path.Combine(strProgFolder, "Zennelia", "FLInstall.zip");
                // This replaces the path assigned on the line above, so FLService.zip is the only
                // file checked and deleted here, and it is also the path named in the next log
                // line.
                sourcePath = Path.Combine(strProgFolder, "Zennelia", "FLService.zip");
                if (File.Exists(sourcePath))
                {
                    log("Lösche '" + sourcePath + "'");
                    File.Delete(sourcePath);
                }

                log("Starte Installation mit '" + sourcePath + "'");

                string strPath = Path.Combine(strProgFolder, "Zennelia", "Service");

                sourcePath = Path.Combine(strPath, "TaltaTro.exe");
                // A missing executable is logged and clears success, but the method goes on to the
                // next executable instead of stopping.
                if (!File.Exists(sourcePath))
                {
                    log("Fehler : '" + sourcePath + "' nicht vorhanden !");
                    success = false;
                }
                else
                {
                    log("Aufruf von : '" + sourcePath);

                    Process proc = new Process();
                    ProcessStartInfo process = new ProcessStartInfo(sourcePath);
                    // Arguments starts out empty, so appending leaves exactly "/i".
                    process.Arguments += "/i";
                    proc.StartInfo = process;
                    proc.StartInfo.FileName = sourcePath;
                    proc.StartInfo.WorkingDirectory = strPath;
                    proc.StartInfo.CreateNoWindow = false;
                    proc.StartInfo.UseShellExecute = true;
                    proc.StartInfo.RedirectStandardOutput = false;
                    proc.StartInfo.WindowStyle = ProcessWindowStyle.Normal;
                    proc.Start();
                    // Waits at most 10 seconds and does not check whether the process has exited,
                    // so the second executable may start while the first is still running.
                    proc.WaitForExit(10000);
                }

                sourcePath = Path.Combine(strPath, "ZallaVo.exe");
                if (!File.Exists(sourcePath))
                {
                    log("Fehler : '" + sourcePath + "' nicht vorhanden !");
                    success = false;
                }
                else
                {
                    log("Aufruf von : '" + sourcePath);

                    Process proc = new Process();
                    ProcessStartInfo process = new ProcessStartInfo(sourcePath);
                    process.Arguments += "/i";
                    proc.StartInfo = process;
                    proc.StartInfo.FileName = sourcePath;
                    proc.StartInfo.WorkingDirectory = strPath;
                    proc.StartInfo.CreateNoWindow = false;
                    proc.StartInfo.UseShellExecute = true;
                    proc.StartInfo.RedirectStandardOutput = false;
                    proc.StartInfo.WindowStyle = ProcessWindowStyle.Normal;
                    // This process is started without any wait, so Install can return while it is
                    // still running.
                    proc.Start();
                }
            }
            catch
            {
                // An exception from either launch ends the try block and is only logged, and the
                // success flag is not changed.
                log("Fehler beim Aufruf von 'ZallaVo.exe'");
            }
            log("Ende startInstall");
        }

        public DialogResult startUnzip()
        {
            // Visual styles and text rendering have to be configured before the first form is
            // created, so these calls come before the form is constructed.
            System.Windows.Forms.Application.EnableVisualStyles();
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(false);

            ZenviNix.frmUnzip f1 = new ZenviNix.frmUnzip();
            f1.ShowDialog();
            // Install compares this result with DialogResult.OK to decide whether startInstall
            // runs.
            return f1.DialogResult;
        }

        protected void unzipLicense()
        {
            log("Start unzipLicense");

            // Extracts every entry of FLDisk.cab into the Zennelia folder and then deletes the
            // archive; any exception clears success and skips the rest of the block, including the
            // delete.
            C1ZipFile zipFile = new C1ZipFile();
            try
            {
                String strAllUserPathAndFile = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData);
                String strFile = Path.Combine(strAllUserPathAndFile, "Zennelia", "FLDisk.cab");
                log("Öffne Archiv <" + strFile + ">");
                zipFile.Open(strFile);

                if (zipFile.Entries.Count > 0)
                {
                    String strBase = Path.GetFullPath(Path.Combine(strAllUserPathAndFile, "Zennelia"));
                    // The trailing separator keeps the prefix test below from accepting a sibling
                    // folder whose name merely starts with Zennelia.
                    if (!strBase.EndsWith(Path.DirectorySeparatorChar.ToString()))
                        strBase += Path.DirectorySeparatorChar;

                    for (int i = 0; i < zipFile.Entries.Count; i++)
                    {
                        C1ZipEntry ze = zipFile.Entries[i];
                        // The entry name is resolved to an absolute path, so relative segments
                        // collapse first; for example, an entry named ..\x.dll resolves to a path
                        // directly under the common application data folder, which does not start
                        // with the base folder and is skipped.
                        String strFilename = Path.GetFullPath(Path.Combine(strBase, ze.FileName));
                        if (!strFilename.StartsWith(strBase, StringComparison.OrdinalIgnoreCase))
                        {
                            log("Überspringe : <" + ze.FileName + ">");
                            continue;
                        }
                        zipFile.Entries.Extract(i, strFilename);
                        log("Entpacke : <" + strFilename + ">");
                    }
                }
                else
                {
                    log("... keine Lizenzdatei vorhanden !");
                }

                log("Schliesse Archiv <" + strFile + ">");
                // The archive is closed before File.Delete, because the file cannot be deleted
                // while the zip object still holds it open.
                zipFile.Close();

                log("Ende unzipLicense");

                log("Lösche <" + strFile + ">");
                File.Delete(strFile);
            }
            catch (Exception)
            {
                log("Fehler beim Entpacken der Lizenzdatei !");
                success = false;
                return;
            }
        }

        protected override void OnCommitted(IDictionary savedState)
        {
            /*  Nach erfolgreicher Installation wird sie aus der Registry entfernt.
             *  Wir liegen aber anschließend bei den Updates.
             *  Daher muss das Programm MsiZap.exe ausgeführt werden, um
             *  den jeweiligen Installationseintrag
             *  aus der Registry zu entfernen. Sonst wird kein Update angeboten.    
             */


            log("Start OnCommited");
            // Calling the base implementation raises the Committed event for any subscribers
            // before MsiZap runs.
            base.OnCommitted(savedState);

            string strProgFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData);
            strProgFolder = Path.Combine(strProgFolder, "Zennelia");

            log("Zurücksetzen der Installation.");

            Process proc = new Process();
            ProcessStartInfo process = new ProcessStartInfo("MsiZap.exe");
            proc.StartInfo = process;
            proc.StartInfo.FileName = Path.Combine(strProgFolder, "MsiZap.exe");
            // The T option is followed by the product code whose installation entry MsiZap.exe
            // removes.
            proc.StartInfo.Arguments = "T {9B7A87BB-BB10-4991-A89C-E38660A76B05}";
            proc.StartInfo.WorkingDirectory = strProgFolder;
            proc.StartInfo.CreateNoWindow = false;
            proc.StartInfo.UseShellExecute = true;
            proc.StartInfo.RedirectStandardOutput = false;
            proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
            proc.Start();
            // Waits with no timeout, so commit does not finish until MsiZap.exe exits.
            proc.WaitForExit();

            log("Ende Commited");

            if (success == true)
            {
                log("Installationsdateien erfolgreich bereitgestellt!");
            }
            else
            {
                log("Setup-Programm wurde mit Fehler(n) abgebrochen !");
            }
        }

        public override void Install(IDictionary stateSaver)
        {
            log("Start Install");
            // base.Install runs first so that installers nested in Installers and the
            // Installing/AfterInstall events run before this class extracts and launches anything.
            base.Install(stateSaver);

            // unzipLicense runs whether or not it succeeds, and a failure there does not prevent
            // the dialog or startInstall.
            unzipLicense();

            if (startUnzip() == DialogResult.OK)
            {   
                startInstall();
            }

            log("Ende Install");
        }

        protected override void OnAfterInstall(IDictionary savedState)
        {
            log("Start OnAfterInstall");
            base.OnAfterInstall(savedState);

            log("Ende OnAfterInstall");
        }

        protected override void Dispose(bool disposing)
        {
            // components is created in InitializeComponent, so it is null only if disposal happens
            // before construction finishes.
            if (disposing && (components != null))
                components.Dispose();
            base.Dispose(disposing);
        }

        /// <summary>
        /// Creates the container that Dispose releases.
        /// </summary>
        private void InitializeComponent()
        {
            components = new Container();
        }
    }
}
