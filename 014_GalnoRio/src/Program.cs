/*
 * Permits one running copy per machine by taking a named mutex and a byte lock on a temp file,
 * then shows the splash and checks the machine and user environment. If the checks pass, it runs
 * the main window in a loop. Each pass resets the program list and the UI language before building
 * a new MainFrame, so setting Restart reopens the window.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.Threading;

using Zennelia;
using Zennelia.Common;
using Zennelia.UI.Dialogs;
using FLD = Zennelia.API;

namespace GalnoRio
{
    static class Program
    {
        private static Mutex _mutex;
        private static FileStream _instanceLock;

        /// <summary>
        /// Read after Application.Run returns; if true, Main builds a fresh MainFrame with the
        /// current language.
        /// </summary>
        public static bool Restart = false;

        /// <summary>
        /// Der Haupteinstiegspunkt für die Anwendung.
        /// </summary>
        [STAThread]
        static void Main()
        {
            _mutex = new Mutex(true, "GalnoRio");
            // WaitOne(0) returns at once instead of blocking. The && means LockInstance runs only
            // after the mutex is held; if either fails, the already-running message is shown.
            if (_mutex.WaitOne(0, false) && LockInstance())
            {
                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);

                Splash.DoShow(SystemInformation.UserName, Zennelia.Environment.ClientName, Zennelia.Environment.ClientNumber);

                // prüfen
                try
                {
                    // Rechner und Benutzerumgebung prüfen
                    Configuration.CheckEnvironment();
                    Configuration.CheckUserEnvironment();
                }
                catch (Exception ex)
                {
                    Splash.DoHide();
                    Zennelia.UI.Messages.ShowError(ex);
                    // Leaving here means the window loop never starts.
                    return;
                }

                // Anzeigen
                do
                {
                    // Cleared on each pass, so one restart request reopens the window only once.
                    Restart = false;

                    // Programmliste neu laden
                    Shared.ProgramList = null;

                    #region Sprache umschalten
                    long languageShellId = FLD.FLDisk.LanguageShellID();

                    // The shell language ID is cast to int and used as a culture identifier. It is
                    // set before MainFrame is constructed so the window's resources load in that
                    // language.
                    System.Globalization.CultureInfo ciNeu = new System.Globalization.CultureInfo((int)languageShellId);
                    System.Threading.Thread.CurrentThread.CurrentUICulture = ciNeu;
                    #endregion

                    Application.Run(new MainFrame());
                } while (Restart);
            }
            else
            {
                System.Windows.Forms.MessageBox.Show(Properties.Resources.MSG_ProgramIsRunning);
            }
        }

        /// <summary>
        /// Unter Mono gilt ein benannter Mutex nur im eigenen Prozess: die gesperrte Datei hält die Einzelinstanz rechnerweit.
        /// </summary>
        private static bool LockInstance()
        {
            try
            {
                // FileShare.ReadWrite lets a second process open the file, so its Lock call is
                // what fails.
                _instanceLock = new FileStream(Path.Combine(Path.GetTempPath(), "GalnoRio.lock"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite);
                _instanceLock.Lock(0, 1);
                return true;
            }
            catch (IOException)
            {
                // Another process holds the byte lock.
                return false;
            }
        }
    }
}
