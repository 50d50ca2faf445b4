using System;
using System.Diagnostics;
using System.IO;

using Zennelia;

namespace GalnoRio
{
    /// <summary>
    /// Prüft die Installation, auf der GalnoRio läuft, und kennt die Startprogramme der Datenbankarten
    /// </summary>
    internal static class Configuration
    {
        private const string ConfigFolder = "Zennelia.Service";
        private const string ConfigFile = "ZenneliaConfig.exe";

        /// <summary>
        /// Prüft die Installation auf dem Rechner: das Programmverzeichnis aus der Registry muss vorhanden sein
        /// </summary>
        public static void CheckEnvironment()
        {
            string exePath = Zennelia.Environment.ExePath;
            if (String.IsNullOrEmpty(exePath) || !Directory.Exists(exePath))
                throw new ApplicationException("Keine ZENNELIA-Installation gefunden.\nDas Programmverzeichnis '" + exePath + "' ist nicht vorhanden.");
        }

        /// <summary>
        /// Prüft die Umgebung des Benutzers: das Verzeichnis für die Einstellungen muss vorhanden sein oder angelegt werden können
        /// </summary>
        public static void CheckUserEnvironment()
        {
            if (!Zennelia.Environment.AssureIniPath())
                throw new ApplicationException("Das Benutzerverzeichnis '" + Zennelia.Environment.UserPath + "' ist nicht vorhanden.");
        }

        /// <summary>
        /// Die Datenbankart der Installation: FLDB900.DLL ist die Kopie von FLDB900.900 (Express),
        /// FLDB901.DLL (Dokumentenverwaltung) oder FLDB9X.DLL (Kunden- und Kontaktverwaltung)
        /// </summary>
        public static Database GetCurrentDatabase()
        {
            FileInfo db900 = new FileInfo(Path.Combine(Zennelia.Environment.ExePath, "FLDB900.DLL"));
            if (!db900.Exists)
                return Database.Missing;

            if (db900.Length > 700000)
            {
                FileInfo db901 = new FileInfo(Path.Combine(Zennelia.Environment.ExePath, "FLDB901.DLL"));
                return (db901.Exists && db901.Length == db900.Length) ? Database.DocumentManagement : Database.Express;
            }
            if (File.Exists(Path.Combine(Zennelia.Environment.ExePath, "FLDB9X.DLL")))
                return Database.CustomerAndContactManagement;
            return Database.Unknown;
        }

        /// <summary>
        /// Name des Startprogramms zur Datenbankart (so heißen auch seine Verknüpfungen)
        /// </summary>
        public static string GetStarterName(Database db)
        {
            switch (db)
            {
                case Database.Express: return "FLExplorer";
                case Database.DocumentManagement: return "AlvaNo";
                case Database.CustomerAndContactManagement: return "ZenneliaControlCenter";
                default: return "";
            }
        }

        /// <summary>
        /// Programmdatei des Startprogramms zur Datenbankart
        /// </summary>
        public static string GetStarterFileName(Database db)
        {
            string file;
            switch (db)
            {
                case Database.Express: file = "FLExplorer.exe"; break;
                case Database.DocumentManagement: file = "AlvaNo.exe"; break;
                case Database.CustomerAndContactManagement: file = "FCC.exe"; break;
                default: return "";
            }
            return Path.Combine(Zennelia.Environment.ExePath, file);
        }

        /// <summary>
        /// ZenneliaConfig liegt im Service-Verzeichnis neben dem Programmverzeichnis
        /// </summary>
        public static string GetConfigFileName()
        {
            string exePath = Zennelia.Environment.ExePath.TrimEnd('\\', '/');
            string root = Path.GetDirectoryName(exePath) ?? exePath;
            return Path.Combine(Path.Combine(root, ConfigFolder), ConfigFile);
        }

        /// <summary>
        /// Startet das Startprogramm der Datenbankart im Programmverzeichnis
        /// </summary>
        public static void ExecuteApplication(Database db)
        {
            string fileName = GetStarterFileName(db);
            if (!File.Exists(fileName))
                throw new FileNotFoundException("Das Programm '" + fileName + "' ist nicht vorhanden.", fileName);

            ProcessStartInfo si = new ProcessStartInfo(fileName);
            si.WorkingDirectory = Path.GetDirectoryName(fileName);
            Process.Start(si);
        }
    }
}
