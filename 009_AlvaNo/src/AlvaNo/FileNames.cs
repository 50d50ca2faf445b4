using System.IO;

namespace AlvaNo
{
	/// <summary>
	/// Die Namen der Dateien, in denen der FL-Manager Einstellungen, Fensterzustand,
	/// Kopfzeilen und die Projektliste ablegt.
	/// </summary>
	public class FileNames
	{
		/// <summary>Name der Projektliste (im Basis- und im Benutzerverzeichnis)</summary>
		public const string ProjectListFileName = "FLPROJEKTE.CFG";

		/// <summary>Name der Datei mit dem Fensterzustand (im Ini-Verzeichnis)</summary>
		public const string StateFileName = "AlvaNo.State.xml";

		/// <summary>Einstellungen des Programms</summary>
		public static string SettingsFile
		{
			get { return Path.Combine(Zennelia.Environment.IniPath, "AlvaNo.Settings.xml"); }
		}

		/// <summary>Gespeicherte Kopfzeilen</summary>
		public static string HeaderFile
		{
			get { return Path.Combine(Zennelia.Environment.IniPath, "AlvaNo.Header.xml"); }
		}

		/// <summary>Gespeicherte Seitenlayouts</summary>
		public static string LayoutFile
		{
			get { return Path.Combine(Zennelia.Environment.IniPath, "AlvaNo.Layout.xml"); }
		}
	}
}
