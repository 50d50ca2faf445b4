/*
 * Holds the installer's constants: install-type and error codes, file, folder and registry names,
 * and format strings. It also has helpers that add or strip one trailing path separator and turn
 * an error code into a message from the project resources. The three-argument GetErrStr builds
 * detailed texts for the four codes that need a customer number or a date. It passes a listed
 * group of codes to the one-argument GetErrStr and reports every other code as unknown. Field
 * initializers fill the static language tables, and every FLConst construction replaces them, so
 * their contents depend on whether an instance has been created yet.
 */
using System;

namespace JALDERO.Install.Const
{
    internal class FLConst
    {
        /// <summary>
        /// The CD_, XXX_ and DEMO_ codes take distinct values from 1 to 10 and skip 7, so none of
        /// them equals ERR_OK (0).
        /// </summary>
        public const int CD_FULL = 1;
        public const int CD_UPDATE = 2;
        public const int CD_DEMO = 3;
        public const int XXX_LEER = 4;
        public const int XXX_XXX = 5;
        public const int XXX_DEMO = 6;
        public const int DEMO_LEER = 8;
        public const int DEMO_DEMO = 9;
        public const int DEMO_XXX = 10;
        public const int ERR_OK = 0;

        /// <summary>
        /// LOG_REGISTRY has the same value 1 as CD_FULL, so the two can only be told apart by the
        /// context they are used in, not by value.
        /// </summary>
        public const int LOG_REGISTRY = 1;
        // FEHLER --------------------------------
        public const int ERR_EXIT = -100;
        /// <summary>
        /// Error codes are negative. Apart from ERR_EXIT at -100, they lie between -1 and -51,
        /// inside the -1 to -99 range noted below, and some numbers in between are left out.
        /// </summary>
        public const int ERR_NO_DIR = -1;
        public const int ERR_NO_KEYS = -2;
        public const int ERR_NO_FLZ = -4;
        public const int ERR_KUNR = -5;
        public const int ERR_NOT_SSV = -6;
        /// <summary>
        ///     Die Lizenzdauer ist abgelaufen.
        /// </summary>
        public const int ERR_LICENSE_TIME = -7;
        public const int ERR_LICENSE_PRGVERSIONS = -8;
        /// <summary>
        ///     Der SSV-Zeitraum ist abgelaufen
        /// </summary>
        public const int ERR_SSV_TIMEOUT = -9;
        /// <summary>
        ///     Der DemoZeitraum ist abgelaufen.
        /// </summary>
        public const int ERR_DEMO_TIMEOUT = -10;
        /// <summary>
        ///     FLDISK.Bin ist nicht oder nicht an dem erwarteten Ort vorhanden
        /// </summary>
        public const int ERR_NO_DISKBIN = -11;
        public const int ERR_DISKDAT = -12;
        /// <summary>
        ///     Es darf nur eine FLZ-Datei im Installationspfad liegen
        /// </summary>
        public const int ERR_2FLZ = -13;
        /// <summary>
        ///     Es darf nur ein Pfad mit Datenbank im Installationspfad sein
        /// </summary>
        public const int ERR_2BASE = -14;
        /// <summary>
        /// Neither GetErrStr overload has a case for -15, so it produces the unknown-code message
        /// carrying the number. The same holds for -20, -41, -47 and -51.
        /// </summary>
        public const int ERR_NO_ZIP = -15;              //Installationsdateien nicht in der richtigen ZIP
        public const int ERR_KEYS = -17;
        public const int ERR_KEYSINI = -18;             //FLKeys.ini nicht da
        public const int ERR_KEYSXML = -19;             //FLKeys.xml nicht da
        public const int ERR_UPDATE_OLDER = -20;        //Updates sind entweder noch nicht installiert oder vor dem letzten Update (ältere Deutschland-Informationen)
        public const int ERR_BACKUP = -25;
        public const int ERR_REG_FALSE = -30;

        public const int ERR_EXE = -31;                 // exe nicht im Installationspfad vorhanden
        public const int ERR_ROOT = -32;
        public const int ERR_BASE = -33;
        public const int ERR_USER = -34;
        public const int ERR_EXE_SPECIAL = -36;         // Spezialset passt nicht
        public const int ERR_DATA_EXE = -37;            // DATA-Pfad nicht in der Registry
        public const int ERR_USER_EXE = -38;            // USER-Pfad nicht in der Registry
        public const int ERR_BASE_EXE = -39;            // BASIS-Pfad nicht in der Registry
        public const int ERR_NO_INSTALLATION = -40;     // zu installierende Version bereits in der Registry vorhanden.
        public const int ERR_NO_INSTALLDIR = -41;       // das Installationsverzeichnis liegt in C:\Program Files\ oder darunter
        public const int ERR_INSTALL_UNDEFINED = -42;   // Installationsziel unbekannt.
        public const int ERR_INSTALL_WRITE_DENIED = -43;   // Installationsziel wurde nicht beschrieben, Exe nicht gefunden. 
        public const int ERR_NO_THREAD = -44;            // Installation konnte nicht im Thread gestartet werden.
        public const int ERR_NO_SPACE = -45;            // Kein Platz

        public const int ERR_NOT_ONLY_FL = -46;        //Keine alleinige Installation des Service-Packs

        public const int ERR_FLSERVER = -47;

        // FEHLER max -99

        public const int ERR_FLAKTIV = -50;     // es läuft zennelia.
        public const int ERR_FIREBIRD = -51;

        internal const int KuNr_FL = 22;
        internal const int KuNr_DEMO = 96;
        internal const int KuNr_STUDENT_FL = 977;
        internal const int KuNr_STUDENT_N = 8294;
        internal const int KuNr_SSV = 7842;
        internal const int KuNr_SLOVENSKO = 7775;

        /// <summary>
        /// The explicit values keep each member's number fixed if members are reordered or
        /// inserted, which matters wherever the number is stored or compared as an int.
        /// </summary>
        internal enum license
        {
            medium  = 0,
            basis   = 1,
            exepath = 2,
            dialog  = 3
        }

        /// <summary>
        /// As with license, the values 0 to 3 are pinned explicitly rather than left to declaration
        /// order.
        /// </summary>
        internal enum update
        {
            ersetzen = 0,
            ergaenzen = 1,
            alt_auf_neu = 2,
            neu = 3
        }
        


        internal const int SPACE_LIMIT = 1000000000;    // 1 TB
        internal const int DEMO_PRG_LIMIT = 30;         // max. 30 Mal starten
        internal const int DEMO_INSTALL_LIMIT = 180;    // Maximal 180 Tage

        /// <summary>
        /// These are custom DateTime format strings: day.month.four-digit year, and for TimeFormat
        /// a 24-hour clock (HH) with seconds. Both use literal dots, so the output does not change
        /// with the culture's date separator.
        /// </summary>
        internal const string TimeFormat = "dd.MM.yyyy HH:mm:ss";
        internal const string DateFormat = "dd.MM.yyyy";

        /// <summary>
        /// Passed by name to an encoding lookup, ISO-8859-1 maps each byte 0–255 to one character,
        /// so the umlauts in the licence file each take a single byte.
        /// </summary>
        internal const string LicenseAsciiCoding = "ISO-8859-1";   //für Umlaute in datFloDE.bin

        internal const string LINEstern = "****************************************";
        internal const string LINE = "--------------------------------------------------------------------------------";
        internal const string LINEdbl = "========================================";

        /// <summary>
        /// FLDiskFLZ and FLUpdateFLZ both end in .FLZ, so a directory search with FLDiskFilter
        /// finds both kinds of file, not only FLDisk.FLZ.
        /// </summary>
        internal const string FLDiskFLZ = "FLDisk.FLZ";
        /// <summary>
        /// The wildcard matches any name ending in .FLZ. Windows file search compares names without
        /// regard to case, so .flz files match too.
        /// </summary>
        internal const string FLDiskFilter = "*.FLZ";   // kommen alle FLDisk-flz diesem Filter?
        internal const string FLDiskBIN = "FLDisk.BIN";
        internal const string FLUpdateFLZ = "FLUpdate.FLZ";
        internal const string FLKeysXML = "FLKeys.XML";
        internal const string FLKeysINI = "FLKeys.INI";
        internal const string FLKeysDAT = "FLKeys.DAT";
        internal const string FLKeys = "FLKeys";
        internal const string FLLabel = "LABEL.ID";
        internal const string FLVersion = "LABEL.HISTORY";          // Note: in Zennelia.Tools regenerateLabel.FLVersionHistory
        internal const string FLAktuel = "FLAktuel.Bat";
        internal const string FLReport = "jalbeRa.log";
        internal const string FLRefDll = "refDll.txt";            //enthält die neu zuregistrierenden Dlls (Quelle: kf\Resources)
        internal const string FLRefDllLog = "refDll_txt.log";      //Protokoll des Registrierenden
        /// <summary>
        /// These are folder names relative to an install or data root. Paths are built by joining
        /// them with AddSlash or a separator, since none of them carries a separator of its own.
        /// </summary>
        internal const string ExePath = "Zennelia";
        internal const string FLRoot = "FLStatik";
        internal const string FLBase = "Basis";
        internal const string FLData = "Daten";
        internal const string FLUsers = "User";                   // Pfad für User-File, Durchsuchen erst weutr unten
        internal const string FLTemp = "Tmp";
        internal const string FLProject = "Projekte";
        internal const string Backup = "Zennelia.Backup";            // Ordner für RollBack
        internal const string Aktuell = "Zennelia.Aktuell";          // für FLMenuZenneliaAktuell
        internal const string Service = "Zennelia.Service";         // Pfad, wenn neues Datenbankformat in Zennelia.Aktuell oder Zennelia.Bakup vorhanden brreitstellen
        internal const string FireBird = "FireBird";              // Datenbankengin Firebird inkl. Uninstaller
        internal const string FireBirdTo = "Zennelia.FireBird";      // Installationsquelle für Firebird
        internal const string RollBack = "RollBack-";            // Name des Ordners der Version
        internal const string FLInstalZip = "FLInstall.zip";      // Bootdatei Nur 1 x in einem (!) Disk_Bin-Pfad
        //Systempfade
        internal const string ZenneliaNET = "Zennelia.NET";             // Zennelia.Net-Ordner
        internal const string ZenneliaApp = "Zennelia.App";             // Zennelia.App-Ordner

        /// <summary>
        /// These are mixed-case folder names. FULDLLS to FRILONET further down hold the same names
        /// in upper case, and an ordinal == comparison treats the two spellings as different
        /// strings.
        /// </summary>
        internal const string EvneVelDlls = "EvneVel Dlls";               // EVNEVEL_DLLs
        internal const string EvneVelData = "EvneVel Data";               // EVNEVEL_DATA
        internal const string EvneVelOcx = "EvneVel Ocx";                 // EVNEVEL_OCX
        internal const string ProgramFiles = "Program Files";               // PRGFILES
        internal const string SupportFiles = "Support Files";               // SUPPORT

        internal const string EvneVelPdf = "PDF";                   // PDF sollte in EVNEVEL-DLLS vorhanden sein
        /// <summary>
        /// The static initializer can use RES, FET and SBH although they are declared later,
        /// because constants are fixed at compile time. The constructor assigns the same three
        /// names again in the same order.
        /// </summary>
        internal static string[] SubDirs = { RES, FET, SBH };

        /// <summary>
        /// These are upper-case forms of EvneVelDlls, EvneVelData, EvneVelOcx, ProgramFiles,
        /// SupportFiles, ZenneliaApp and ZenneliaNET, for code that works on upper-cased names.
        /// </summary>
        internal const string FULDLLS = "EVNEVEL DLLS";               // EVNEVEL_DLLs
        internal const string FULDATA = "EVNEVEL DATA";               // EVNEVEL_DATA
        internal const string FULOCX = "EVNEVEL OCX";                 // EVNEVEL_OCX
        internal const string PRGFILES = "PROGRAM FILES";               // PRGFILES
        internal const string SUPPORT = "SUPPORT FILES";               // SUPPORT
        internal const string FRILOAPP = "ZENNELIA.APP";             // Zennelia.App-Ordner
        internal const string FRILONET = "ZENNELIA.NET";             // Zennelia.Net-Ordner

        internal const string PDF = "PDF";                   // PDF sollte in EVNEVEL-DLLS vorhanden sein
        /// <summary>
        /// This 17-code list applies only until the first FLConst is constructed. The constructor
        /// then replaces it with six codes in a different order, so index positions are not stable
        /// across that point.
        /// </summary>
        internal static string[] LanguagesShort = { "DEU", "ENG", "FRA", "ESP", "ITA", "CSY", "SKY", "PLK", "BGR", "ROM", "UKR", "RUS", "LTH", "NOR", "SVE", "SRL", "TRK" };

        internal const string FET = "FET";                   // Installationspfad
        internal const string RES = "RES";                   // Installationspfad
        internal const string SBH = "SBH";                   // Installationspfad Geht darüber hinaus, hier nur künftige
        internal const string CApDaFL = "Zennelia";
        internal const string CApDaI = "Installation";
        internal const string CApDaS = "Service";
        /// <summary>
        /// CApDaFLI and CApDaFLS are CApDaFL joined to CApDaI or CApDaS with one backslash. These
        /// are regular strings, so the backslash is written as an escaped \\ instead of using @ as
        /// elsewhere.
        /// </summary>
        internal const string CApDaFLI = "Zennelia\\Installation";
        internal const string CApDaFLS = "Zennelia\\Service";

        /// <summary>
        /// FLDB may refer to FLDB_0 before its declaration because both are constants. It evaluates
        /// to "FLDB900.dll".
        /// </summary>
        internal const string FLDB = FLDB_0 + ".dll";      // neue Datenbankschema
        internal const string FLDB_0 = "FLDB900";          // 900er Datenbankschema
        internal const string FLDB_1 = "FLDB901";          // 901er Datenbankschema
        internal const string FLDB_2 = "FLDB9X";          // 902er .net Datenbankschema


        internal const string DLLDoNotReg = "DLLnotRegister.TXT";              // muss gleich sein in JALDERO.Writer
        internal const string DLLDoReg = "DLLRegister.TXT";                   // muss gleich sein in JALDERO.Writer
        internal const string FCC = "FCC.Exe";                    // Datenbanktool
        internal const string TorleLix = "ZenneliaConfig.Exe";       // Konfigurationstool
        internal const string FLUninstall = "UninstallZennelia.Exe";       // Deinstalller
        internal const string flServer = "licserver.example";

        internal const string flInstall_standard = "Standard";
        internal const string flInstall_FromDisk = "Benutzerauswahl...";
        internal const string flInstall_Alfa = "Alfa";                       // für Preview des nächsten Update-Standes bzw. auch Testversionen
        internal const string flInstall_Beta = "Beta";                       // für Preview des nächsten Update-Standes bzw. auch Testversionen
        internal const string flInstall_PreRelease = "Pre-Release";                       // für Preview des nächsten Update-Standes bzw. auch Testversionen
        internal const string flInstall_Release = "Release";                       // für Preview des nächsten Update-Standes bzw. auch Testversionen
        internal const string flInstallPath_Alfa = @"\\fileserver.example\produkte\alpha\2008";                       // für Preview des nächsten Update-Standes bzw. auch Testversionen
        internal const string flInstallPath_Beta = @"\\fileserver.example\produkte\beta\2008";                       // für Preview des nächsten Update-Standes bzw. auch Testversionen
        internal const string flInstallPath_PreRelease = @"\\fileserver.example\produkte\PreRelease\2008";                       // für Preview des nächsten Update-Standes bzw. auch Testversionen
        internal const string flInstallPath_Release = @"\\fileserver.example\produkte\Release\2008";                       // für Preview des nächsten Update-Standes bzw. auch Testversionen
        /// <summary>
        /// The path already ends with a backslash, so AddSlash returns it unchanged and DelSlash
        /// strips exactly that one backslash.
        /// </summary>
        internal const string flDiskBin_Path = @"P:\Disk_Bin\";

        // +++ RegistryStrings --------------------
        internal const string HKLM = @"HKEY_LOCAL_MACHINE";          // der Schlüssel in der Registry
        internal const string HKCU = @"HKEY_CURRENT_USER";          // der Schlüssel in der Registry
        internal const string HKCR = @"HKEY_CLASSES_ROOT";          // der Schlüssel in der Registry
        /// <summary>
        /// HK_FL and the key fragments below each begin with a backslash. Appending one to a hive
        /// name such as HKLM therefore gives a full key path with exactly one separator between the
        /// parts.
        /// </summary>
        internal const string HK_FL = @"\SOFTWARE\Example Software";
        internal const string globKey = @"\Globals";            // Schlüssel für die genereller Zennelia-Parameter im Computer     (DATEN)
        /// <summary>
        /// backKey and serverKey are built from globKey at compile time, giving \Globals\Backup and
        /// \Globals\Server.
        /// </summary>
        internal const string backKey = globKey + @"\Backup";            // Schlüssel für die genereller Zennelia-Parameter im Computer     (DATEN)
        internal const string dirsKey = @"\Directories";       // Pfade von Zennelia (  ist am meisten variabel!)     (DATEN)
        internal const string serverKey = globKey + @"\Server";       // Pfade von Zennelia (  ist am meisten variabel!)     (DATEN)
        internal const string settingsKey = @"\Settings";       // Benutzereinstellungen in Zennelia (Nachbehandlung)     (DATEN)
        /// <summary>
        /// keyServer equals HKLM + serverKey, that is HKEY_LOCAL_MACHINE followed by
        /// \Globals\Server, written out as one literal.
        /// </summary>
        internal const string keyServer = @"HKEY_LOCAL_MACHINE\Globals\Server";
        internal const string local_Key = "localComputer";
        internal const string server_Key = "Name";
        internal const string port_Key = "FirebirdPort";
        internal const string demoKey = @"JALDERO.Flz";
        internal const string keyDemo = @"HKEY_CLASSES_ROOTFL.Flz";
        internal const string label_Key = "label";
        internal const string limit_Key = "limit";
        internal const string swapname = "activeInstallation.txt";

        /// <summary>
        /// In these composite formats, {0,-15} left-aligns the first argument in a field 15
        /// characters wide, then a space and a tab follow. A width of -1 never pads, so the second
        /// argument appears as is. For example "Pfad" becomes "Pfad" plus 11 spaces before " \t".
        /// </summary>
        internal const string MsgF15_2 = "{0,-15} \t{1,-1}";
        internal const string MsgF15_3 = "{0,-15} \t{1,-1}\t{2,-1}";

        /// <summary>
        /// Unlike MsgF25_3, MsgF25_2 also pads the second argument on the right to 25 characters,
        /// so a following column would line up.
        /// </summary>
        internal const string MsgF25_2 = "{0,-25} \t{1,-25}";
        internal const string MsgF25_3 = "{0,-25} \t{1,-1}\t{2,-1}";

        internal const int FreeSpace = 650;

        /// <summary>
        /// LanguagesLength is a fixed count of 20. It is not derived from the arrays here, which
        /// hold 17, then 6 short codes, and 5 rows in Languages.
        /// </summary>
        internal const int LanguagesLength = 20;	// Anzahl Sprachen in FLSnapshot

        public bool _msgBoxOn;
        /// <summary>
        /// The table stays null until an FLConst is constructed. The constructor then gives it five
        /// rows of three columns.
        /// </summary>
        internal static string[,] Languages;

        /// <summary>
        /// Each construction rebuilds the static tables, so every instance sees the same shared
        /// contents. Static callers see the initializer values, or null for Languages, until the
        /// first instance exists.
        /// </summary>
        internal FLConst()
        {
            // Each row holds the short code in column 0, the German language name in column 1, and
            // the numeric code as a string in column 2, matching the Länder, Kurzcode, Langcode
            // note.
            Languages = new string[5, 3];	// Länder, Kurzcode, Langcode

            Languages[0, 0] = "DEU"; Languages[0, 1] = "deutsch"; Languages[0, 2] = "1031";
            Languages[1, 0] = "ENG"; Languages[1, 1] = "englisch"; Languages[1, 2] = "1033";
            Languages[2, 0] = "ITA"; Languages[2, 1] = "italienisch"; Languages[2, 2] = "1040";
            Languages[3, 0] = "PLK"; Languages[3, 1] = "polnisch"; Languages[3, 2] = "1045";
            Languages[4, 0] = "FRA"; Languages[4, 1] = "französisch"; Languages[4, 2] = "1036";

            // This replaces the 17-entry static list with six codes, and that list then holds
            // until the next construction.
            LanguagesShort = new string[] { "DEU", "ENG", "FRA", "ITA", "CSY", "PLK" };
            SubDirs = new string[] { RES, FET, SBH };
        }
        /// <summary>
        /// Adds one separator when s ends in neither '/' nor '\'. For example "C:\Tmp" becomes
        /// "C:\Tmp" plus Path.DirectorySeparatorChar, while "C:\Tmp/" and "C:\Tmp\" are returned
        /// unchanged. Null is returned as null.
        /// </summary>
        public static string AddSlash(string s)
        {
            if (s != null)
            {
                // Both separator kinds are accepted as already present, but the appended character
                // is the platform's own separator, not a copy of either.
                if (!s.EndsWith("/") && !s.EndsWith("\\"))
                    return s + System.IO.Path.DirectorySeparatorChar;
            }
            return s;
        }

        /// <summary>
        /// Removes only the last character, and only when it is '/' or '\'. For example "C:\Tmp\"
        /// becomes "C:\Tmp", while "C:\Tmp\\" still keeps one trailing backslash. Null and empty
        /// input come back unchanged.
        /// </summary>
        public static string DelSlash(string s)
        {
            if (s != null && s != "" )
            {
                if (s.EndsWith("/") || s.EndsWith("\\"))
                    return s.Remove(s.Length-1);
            }
            return s;
        }
        /// <summary>
        /// Builds the text shown for a result code. Four codes get formatted resource texts with
        /// the customer number or a date inserted; for example -9 gives the formatted timeout line
        /// plus two more lines. The listed group uses the one-argument overload, and anything else
        /// becomes the unknown-code text.
        /// </summary>
        public static string GetErrStr(int erg, int KuNr, DateTime time)
        {
            string err = "";
            switch (erg)
            {
                case ERR_NOT_SSV:                           // -6
                    err = string.Format(Properties.Resources.ERR_NOT_SSV_f1, KuNr);
                    break;
                case ERR_LICENSE_TIME:
                    // ToShortDateString follows the current culture's short date pattern, so the
                    // date in the message changes with the user's regional settings and does not
                    // follow DateFormat.
                    err = string.Format(Properties.Resources.ERR_LICENSE_TIME_f1,time.ToShortDateString());
                    break;
                case ERR_SSV_TIMEOUT:                       // -9
                    // The three resource texts are joined with "\n", giving a three-line message:
                    // the formatted timeout, a second explanation line, and the contact text.
                    err = string.Format(Properties.Resources.ERR_SSV_TIMEOUT_f1,time.ToShortDateString());
                    err += "\n" + Properties.Resources.ERR_SSV_TIMEOUT2;
                    err += "\n" + Properties.Resources.ERR_CONTAKT_FL;
                    break;
                case ERR_DEMO_TIMEOUT:                      // -10
                    err = string.Format(Properties.Resources.ERR_DEMO_TIMEOUT_f1, time.ToShortDateString());
                    err += "\n" + Properties.Resources.ERR_CONTAKT_FL;
                    break;
                // Only the codes listed in this group reach the texts of GetErrStr(int). Codes
                // such as -13, -14 or -100, which that overload does name, still fall to the
                // default case here.
                case ERR_NO_SPACE: 
                case ERR_NO_THREAD: 
                case ERR_INSTALL_WRITE_DENIED: 
                case ERR_INSTALL_UNDEFINED: 
                case ERR_NO_INSTALLATION: 
                case ERR_USER: 
                case ERR_BASE: 
                case ERR_ROOT: 
                case ERR_EXE: 
                case ERR_BACKUP: 
                case ERR_KEYSXML: 
                case ERR_KEYSINI: 
                case ERR_DISKDAT: 
                case ERR_NO_DISKBIN: 
                case ERR_LICENSE_PRGVERSIONS: 
                case ERR_KUNR: 
                case ERR_NO_FLZ: 
                case ERR_NO_KEYS:
                    err = GetErrStr(erg);
                    break;
                default:
                    // The code is inserted as its decimal text, so -13 appears in the message as
                    // "-13".
                    err = string.Format(Properties.Resources.ERR_UNKNOWN_f1, erg.ToString());
                    break;
            }
            return err;
        }

        /// <summary>
        /// Maps one result code to a plain message, mostly resource strings that follow the UI
        /// language. Some cases return fixed literals, and any code without a case, including
        /// ERR_OK (0), gets the unknown-code text carrying the number.
        /// </summary>
        public static string GetErrStr(int erg)
        {
            string err = "";
            switch (erg)
            {
                // Returns the constant's own name instead of a resource text.
                case ERR_EXIT:
                    err = "ERR_EXIT";
                    break;
                case ERR_NO_DIR:
                    err = Properties.Resources.ERR_NODIR;
                    break;
                case ERR_NOT_SSV:                   // -6
                    err = Properties.Resources.NoSSV;
                    break;
                case ERR_LICENSE_TIME:
                    err = Properties.Resources.ERR_LIC_TIMEOUT;
                    break;
                case ERR_SSV_TIMEOUT:               // -9
                    err = Properties.Resources.ERR_SSV_TIMEOUT;
                    break;
                case ERR_DEMO_TIMEOUT:              // -10
                    err = Properties.Resources.ERR_DEMO_TIMEOUT;
                    break;
                case ERR_2FLZ:
                    err = Properties.Resources.ERR_2FLZ;
                    break;
                case ERR_2BASE:
                    err = Properties.Resources.ERR_2BASE;
                    break;
                case ERR_EXE_SPECIAL:
                    err = Properties.Resources.ERR_EXE_SPECIAL;
                    break;
                case ERR_DATA_EXE:
                    err = Properties.Resources.ERR_DATA_EXE;
                    break;
                case ERR_USER_EXE:
                    err = Properties.Resources.ERR_USER_EXE;
                    break;
                case ERR_BASE_EXE:
                    err = Properties.Resources.ERR_BASE_EXE;
                    break;
                case ERR_NOT_ONLY_FL:
                    // This text and the one for ERR_FLAKTIV are fixed literals, so they are not
                    // localized like the resource-based messages.
                    err = "ERR_NOT_ONLY_FL in backup";
                    break;
                case ERR_FLAKTIV:
                    err = "Zennelia process activ!";
                    break;
                case ERR_NO_KEYS:                   // -2
                    err = Properties.Resources.ERR_NO_KEYSINI;
                    break;
                case ERR_KEYSINI:                   // -18
                    err = Properties.Resources.ERR_FLKeysIni;
                    break;
                case ERR_KEYS:
                    err = Properties.Resources.ERR_KEYS;
                    break;
                case ERR_KEYSXML:                   // -19
                    err = Properties.Resources.ERR_FLKeysXml;
                    break;
                case ERR_NO_FLZ:
                    // Two resource strings are joined with a single space, giving a general
                    // licence text followed by the specific FLZ text.
                    err = Properties.Resources.licMissing + " " + Properties.Resources.ERR_NO_FLZ;
                    break;
                case ERR_KUNR:
                    err = Properties.Resources.ERR_KUNR;
                    break;
                case ERR_LICENSE_PRGVERSIONS:       // -8
                    err = Properties.Resources.ERR_LICENSE_PRGVERSIONS;
                    break;
                case ERR_NO_DISKBIN:                // -11
                    err = Properties.Resources.ERR_NO_DISKBIN;
                    break;
                case ERR_DISKDAT:                   // -12
                    err = Properties.Resources.ERR_DISKDAT;
                    break;
                case ERR_NO_INSTALLATION:           // -40
                    err = Properties.Resources.ERR_NO_INSTALLATION;
                    break;
                case ERR_INSTALL_UNDEFINED:         // -42
                    err = Properties.Resources.ERR_INSTALL_UNDEFINED;
                    break;
                case ERR_INSTALL_WRITE_DENIED:      // -43
                    err = Properties.Resources.ERR_INSTALL_WRITE_DENIED;
                    break;
                case ERR_NO_THREAD:                 // -44
                    err = Properties.Resources.ERR_NO_THREAD;
                    break;
                case ERR_BACKUP:
                    err = Properties.Resources.ERR_BACKUP;
                    break;
                case ERR_NO_SPACE:
                    err = Properties.Resources.ERR_Space;
                    break;
                case ERR_EXE:
                    err = Properties.Resources.ERR_ExeZenneliaAktuell;
                    break;
                case ERR_BASE:
                    // These German literals for ERR_BASE and ERR_USER do not come from the
                    // resources, so they appear unchanged whatever the UI language.
                    err = "BasePath existiert nicht oder kann nicht verarbeitet werden";
                    break;
                case ERR_ROOT:
                    err = Properties.Resources.ERR_NO_ROOT;
                    break;
                case ERR_USER:
                    err = "UserPath existiert nicht oder kann nicht verarbeitet werden";
                    break;
                case ERR_REG_FALSE:
                    err = Properties.Resources.ERR_Registry;
                    break;
                default:
                    // This matches the default of the three-argument overload, so an unknown code
                    // reads the same through either entry point.
                    err = string.Format(Properties.Resources.ERR_UNKNOWN_f1, erg.ToString());
                    break;
            }

            return err;
        }
    }
}
