/*
 * Plain data record for one entry of the standard file, with identification, paths, timestamps,
 * user and position count kept as strings plus an integer version.
 */
namespace Zennelia.DB {
	using System;
	using System.IO;
	using System.Windows.Forms;

	/// <summary>
	/// Zugriff auf Daten der Standarddatei 
	/// </summary>
	public class FileItem {
		public string Ident;
		public string Path;
		public string Name;
		public string File;
        public string Created;
        public string Changed;
        public string Ctrl;
        public string User;
        public string NumberPositions;
		public string UNCPath;
		public string UNCFile;

		public int Version;		// Projektversion

	}
}
