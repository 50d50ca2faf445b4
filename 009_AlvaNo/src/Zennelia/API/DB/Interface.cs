/*
 * Manages projects and their positions in the FL database through the native FLDBBase engine,
 * combined with the INI project list FLPROJEKTE.CFG. DataFile wraps one engine handle and one
 * unmanaged buffer, and marshals structures into and out of it; every operation opens and disposes
 * its own DataFile. Project resolves an EXCHANGE to a project file, looking first in the list and
 * then scanning the FLProjekt_* folders, and keeps the list's numbered PROJEKTn sections
 * contiguous. Position finds records under K_POSINFO by walking all of them and matching program
 * key and name, then reads, writes or deletes by (program key, id).
 */
using System;
using System.IO;
using System.Runtime.InteropServices;

using Zennelia.API.DB.Structs;
using Zennelia.Common;

namespace Zennelia.API.DB
{
	/// <summary>
	/// Projekte und Positionen in der FL-Datenbank.
	/// Die Liste der aktiven Projekte steht in BasePath/FLPROJEKTE.CFG (Abschnitte PROJEKT1..n, wie
	/// Zennelia.DB.ProjectFile sie liest). Ein Projekt ist ein Verzeichnis DataPath/FLProjekt_Datum-Name mit der
	/// Datenbankdatei PROJECTDATA.FLDB: der Projektkopf als PROINFO unter (K_PROINFO, 0, 0), jede
	/// Position als PositionRecord unter (K_POSINFO, Programmschlüssel, Positionsnummer).
	/// Die Datensätze schreibt und liest die Datenbank-Engine (FLDBBase).
	/// Rückgabe: >= 0 gelungen, &lt; 0 Fehler (wo nicht anders angegeben).
	/// </summary>
	public class Interface
	{
		/// <summary>
		/// The engine works with short handles. Read and write take two keys, a record number and
		/// the structure size. DataFile counts reads as successful above 0, writes at exactly 0 and
		/// deletes above 0.
		/// </summary>
		[DllImport("FLDBBase.dll", EntryPoint = "DB_Open", CharSet = CharSet.Ansi)]
		private static extern short DBOpen(string path);
		[DllImport("FLDBBase.dll", EntryPoint = "DB_OpenReadOnly", CharSet = CharSet.Ansi)]
		private static extern short DBOpenReadOnly(string path);
		[DllImport("FLDBBase.dll", EntryPoint = "DB_Close")]
		private static extern short DBClose(short hnd);
		[DllImport("FLDBBase.dll", EntryPoint = "DB_Read")]
		private static extern short DBRead(short hnd, short key1, short key2, short num, short size, IntPtr data);
		[DllImport("FLDBBase.dll", EntryPoint = "DB_ReadNext")]
		private static extern short DBReadNext(short hnd, IntPtr data);
		[DllImport("FLDBBase.dll", EntryPoint = "DB_GetKeys")]
		private static extern void DBGetKeys(ref short key1, ref short key2);
		[DllImport("FLDBBase.dll", EntryPoint = "DB_Write")]
		private static extern short DBWrite(short hnd, short key1, short key2, short num, short size, IntPtr data);
		[DllImport("FLDBBase.dll", EntryPoint = "DB_Del")]
		private static extern short DBDel(short hnd, short key1, short key2, short num);

		public const string ProjectFileName = "PROJECTDATA.FLDB";
		private const string LISTNAME = "FLPROJEKTE.CFG";
		private const string SECTION = "PROJEKT{0}";
		private const string DATEFORMAT = "dd.MM.yy,HH:mm:ss";
		/// <summary>
		/// Passed as key2 together with number -1 for the first read of a walk. The real keys of
		/// each hit come back from DBGetKeys.
		/// </summary>
		private const short K_WILD = 32762;

		public static DateTime DateTimeFromUnixTime(uint time)
		{
			return FLDB.DateTimeFromUnixTime(time);
		}

		public static uint UnixTimeFromDateTime(DateTime time)
		{
			return FLDB.UnixTimeFromDateTime(time);
		}

		#region Datenbankdatei
		/// <summary>
		/// eine geöffnete Datenbankdatei; liest und schreibt Strukturen
		/// </summary>
		private class DataFile : IDisposable
		{
			/// <summary>
			/// Negative when the open failed or after Dispose; Valid reports this.
			/// </summary>
			private short _hnd;
			/// <summary>
			/// One buffer serves every read and write of this file, so a marshalled structure must
			/// not be larger than BUFFERSIZE.
			/// </summary>
			private IntPtr _buffer;
			private const int BUFFERSIZE = 4096;

			public DataFile(string path, bool readOnly)
			{
				// The buffer is allocated even when the open fails, so Dispose must still run to
				// free it.
				_hnd = readOnly ? DBOpenReadOnly(path) : DBOpen(path);
				_buffer = Marshal.AllocHGlobal(BUFFERSIZE);
			}

			public bool Valid
			{
				get { return _hnd >= 0; }
			}

			/// <summary>
			/// The read size comes from the marshalled size of T. On failure the data argument is
			/// left unchanged.
			/// </summary>
			public bool Read<T>(short key1, short key2, short num, ref T data) where T : struct
			{
				if (DBRead(_hnd, key1, key2, num, (short)Marshal.SizeOf(typeof(T)), _buffer) <= 0)
					return false;
				data = (T)Marshal.PtrToStructure(_buffer, typeof(T));
				return true;
			}

			/// <summary>liest den ersten (first) oder nächsten Datensatz zu key1 und liefert key2 und Nummer</summary>
			public bool Walk<T>(bool first, short key1, ref T data, ref short key2) where T : struct
			{
				// The first call starts a wildcard read on key1, and later calls continue with
				// ReadNext from where the engine stopped. Callers must pass first=true once and
				// then false.
				short result = first ? DBRead(_hnd, key1, K_WILD, -1, (short)Marshal.SizeOf(typeof(T)), _buffer)
					: DBReadNext(_hnd, _buffer);
				if (result <= 0)
					return false;
				short k1 = 0;
				// DBGetKeys takes no handle, so it is called right after the read whose keys it
				// reports; key1 is discarded.
				DBGetKeys(ref k1, ref key2);
				data = (T)Marshal.PtrToStructure(_buffer, typeof(T));
				return true;
			}

			public bool Write<T>(short key1, short key2, short num, T data) where T : struct
			{
				Marshal.StructureToPtr(data, _buffer, false);
				// Only a result of exactly 0 counts as written.
				return DBWrite(_hnd, key1, key2, num, (short)Marshal.SizeOf(typeof(T)), _buffer) == 0;
			}

			public bool Delete(short key1, short key2, short num)
			{
				return DBDel(_hnd, key1, key2, num) > 0;
			}

			/// <summary>
			/// Resets the handle and the buffer, so a second Dispose does nothing.
			/// </summary>
			public void Dispose()
			{
				if (_hnd >= 0)
					DBClose(_hnd);
				_hnd = -1;
				if (_buffer != IntPtr.Zero)
					Marshal.FreeHGlobal(_buffer);
				_buffer = IntPtr.Zero;
			}
		}

		private const string FOLDERPREFIX = "FLProjekt_";

		/// <summary>
		/// das Verzeichnis des Projekts exchange.ProjectName in exchange.DataPath: eines der
		/// Verzeichnisse FLProjekt_* dort, dessen Projektdatei den Namen trägt; null, wenn es keins gibt
		/// </summary>
		private static string ProjectFolder(ref EXCHANGE exchange)
		{
			// The first folder, in GetDirectories order, whose header name matches
			// case-insensitively wins. Folders whose file cannot be read are passed over.
			if (exchange.DataPath == null || !Directory.Exists(exchange.DataPath))
				return null;
			foreach (string folder in Directory.GetDirectories(exchange.DataPath, FOLDERPREFIX + "*"))
			{
				PROINFO info = new PROINFO();
				if (ReadHeader(Path.Combine(folder, ProjectFileName), ref info) && string.Compare(info.Name, exchange.ProjectName, true) == 0)
					return folder;
			}
			return null;
		}

		/// <summary>Verzeichnis für ein neues Projekt: FLProjekt_Datum-Name (mit Zähler, wenn es das schon gibt)</summary>
		private static string NewProjectFolder(string dataPath, string name)
		{
			// If the folder already exists, a counter is appended to the base name: with base and
			// base(2) both present, base(3) is returned. The counter is never stacked onto an
			// earlier suffix.
			string folder = Path.Combine(dataPath, FOLDERPREFIX + DateTime.Now.ToString("yyyy-MM-dd") + "-" + Zennelia.Common.Helper.RemoveInvalidChars(name));
			string result = folder;
			for (int i = 2; Directory.Exists(result); i++)
				result = folder + "(" + i + ")";
			return result;
		}

		private static string ProjectFile(ref EXCHANGE exchange)
		{
			// a project of the older version (PRO?????.PRO) stands in the list with DataPath as its folder
			IniFile list = ListFile();
			// The list is searched from the last entry backward. A match needs the same name,
			// compared case-insensitively, and a Path equal to DataPath after trailing slashes are
			// removed. A null DataPath skips the loop and ProjectFolder then returns null, giving
			// "".
			for (int i = ListCount(list) - 1; i >= 0 && exchange.DataPath != null; i--)
				if (string.Compare(list.ReadValue(string.Format(SECTION, i + 1), "Name", ""), exchange.ProjectName, true) == 0
					&& list.ReadValue(string.Format(SECTION, i + 1), "Path", "").TrimEnd('/', '\\') == exchange.DataPath.TrimEnd('/', '\\'))
					return list.ReadValue(string.Format(SECTION, i + 1), "File", "");
			string folder = ProjectFolder(ref exchange);
			return folder != null ? Path.Combine(folder, ProjectFileName) : "";
		}

		private static bool ReadHeader(string file, ref PROINFO info)
		{
			if (!File.Exists(file))
				return false;
			// Opened read-only; the header lives under (K_PROINFO, 0, 0).
			using (DataFile data = new DataFile(file, true))
				return data.Valid && data.Read(FLDB.K_PROINFO, 0, 0, ref info);
		}

		private static bool WriteHeader(string file, PROINFO info)
		{
			using (DataFile data = new DataFile(file, false))
				return data.Valid && data.Write(FLDB.K_PROINFO, 0, 0, info);
		}

		/// <summary>
		/// Counts every position record under K_POSINFO, across all program keys.
		/// </summary>
		private static short CountPositions(string file)
		{
			short count = 0;
			using (DataFile data = new DataFile(file, true))
			{
				PositionRecord record = new PositionRecord();
				short key2 = 0;
				for (bool found = data.Walk(true, FLDB.K_POSINFO, ref record, ref key2); found; found = data.Walk(false, FLDB.K_POSINFO, ref record, ref key2))
					count++;
			}
			return count;
		}
		#endregion

		#region Projektliste
		/// <summary>
		/// Each call builds a new IniFile for BasePath/FLPROJEKTE.CFG, so no list object is kept
		/// between operations.
		/// </summary>
		private static IniFile ListFile()
		{
			return new IniFile(Path.Combine(Zennelia.Environment.BasePath, LISTNAME));
		}

		/// <summary>
		/// Counting stops at the first PROJEKTn without an Ident. With PROJEKT1 and PROJEKT2 filled
		/// and PROJEKT3 empty the result is 2, even if PROJEKT4 exists, which is why RemoveEntry
		/// closes gaps.
		/// </summary>
		private static int ListCount(IniFile list)
		{
			int count = 0;
			while (list.ReadValue(string.Format(SECTION, count + 1), "Ident", "").Length > 0)
				count++;
			return count;
		}

		/// <summary>
		/// Returns a zero-based index; its section is PROJEKT(index+1). The file path is compared
		/// case-insensitively.
		/// </summary>
		private static int ListIndexOfFile(IniFile list, string file)
		{
			int count = ListCount(list);
			for (int i = 0; i < count; i++)
				if (string.Compare(list.ReadValue(string.Format(SECTION, i + 1), "File", ""), file, true) == 0)
					return i;
			return -1;
		}

		/// <summary>
		/// Creates the section or overwrites it. Path is the file's directory, and the position
		/// count is taken by opening the file.
		/// </summary>
		private static void WriteEntry(IniFile list, int index, string file, PROINFO info)
		{
			string section = string.Format(SECTION, index + 1);
			list.WriteValue(section, "Ident", info.Ident.ToString());
			list.WriteValue(section, "Path", Path.GetDirectoryName(file));
			list.WriteValue(section, "Name", info.Name);
			list.WriteValue(section, "File", file);
			list.WriteValue(section, "Created", DateTimeFromUnixTime(info.CreateTime).ToString(DATEFORMAT));
			list.WriteValue(section, "Changed", DateTimeFromUnixTime(info.ChangeTime).ToString(DATEFORMAT));
			list.WriteValue(section, "Ctrl", info.Control.ToString());
			list.WriteValue(section, "User", info.Author);
			list.WriteValue(section, "Number Positions", CountPositions(file).ToString());
		}

		/// <summary>
		/// Copies the UNC keys as well, which WriteEntry never writes, so they survive a shift.
		/// </summary>
		private static void CopyEntry(IniFile list, int from, int to)
		{
			string source = string.Format(SECTION, from + 1), target = string.Format(SECTION, to + 1);
			foreach (string key in new string[] { "Ident", "Path", "Name", "File", "Created", "Changed", "Ctrl", "User", "Number Positions", "UNCPath", "UNCFile" })
				list.WriteValue(target, key, list.ReadValue(source, key, ""));
		}

		/// <summary>
		/// Shifts later entries down and deletes the last section. With 4 entries, removing index 1
		/// copies PROJEKT3 into PROJEKT2 and PROJEKT4 into PROJEKT3, then deletes PROJEKT4.
		/// </summary>
		private static bool RemoveEntry(IniFile list, int index)
		{
			int count = ListCount(list);
			if (index < 0 || index >= count)
				return false;
			for (int i = index; i < count - 1; i++)
				CopyEntry(list, i + 1, i);
			list.DeleteSection(string.Format(SECTION, count));
			return true;
		}

		/// <summary>
		/// Highest listed ident plus one; idents that do not parse are ignored, and an empty list
		/// gives 1.
		/// </summary>
		private static uint NewIdent(IniFile list)
		{
			uint ident = 0;
			int count = ListCount(list);
			for (int i = 0; i < count; i++)
			{
				uint value;
				if (uint.TryParse(list.ReadValue(string.Format(SECTION, i + 1), "Ident", "0"), out value) && value > ident)
					ident = value;
			}
			return ident + 1;
		}

		private static DateTime ReadDate(string text, DateTime preset)
		{
			DateTime date;
			return DateTime.TryParseExact(text, DATEFORMAT, null, System.Globalization.DateTimeStyles.None, out date) ? date : preset;
		}

		/// <summary>
		/// Version is 1 for a PROJECTDATA.FLDB file and 0 for any other file. Dates that do not
		/// parse fall back to today. The password is always left empty here.
		/// </summary>
		private static void FillRecord(IniFile list, int index, ref ProjectRecord record)
		{
			string section = string.Format(SECTION, index + 1);
			record = new ProjectRecord();
			record.Size = (short)Marshal.SizeOf(typeof(ProjectRecord));
			record.Path = list.ReadValue(section, "File", "");
			record.Version = (ushort)(record.Path.EndsWith(ProjectFileName, StringComparison.OrdinalIgnoreCase) ? 1 : 0);
			uint ident;
			uint.TryParse(list.ReadValue(section, "Ident", "0"), out ident);
			record.Ident = ident;
			record.Name = list.ReadValue(section, "Name", "");
			record.Author = list.ReadValue(section, "User", "");
			record.Passwort = "";
			record.Created = list.ReadValue(section, "Created", "");
			record.Changed = list.ReadValue(section, "Changed", "");
			record.CreateTime = UnixTimeFromDateTime(ReadDate(record.Created, DateTime.Today));
			record.ChangeTime = UnixTimeFromDateTime(ReadDate(record.Changed, DateTime.Today));
			record.NumberOfPositions = CountPositions(record.Path);
			ushort ctrl;
			ushort.TryParse(list.ReadValue(section, "Ctrl", "0"), out ctrl);
			record.Ctrl = ctrl;
		}
		#endregion

		/// <summary>
		/// Projekte: die Liste der aktiven Projekte und die Projektdateien
		/// </summary>
		public class Project
		{
			/// <summary>erstes Projekt der Liste; liefert seinen Index oder -1</summary>
			public static int GetFirst(ref ProjectRecord record)
			{
				return GetNext(0, ref record);
			}

			/// <summary>Projekt ab dem Index <paramref name="index"/>; liefert seinen Index oder -1</summary>
			public static int GetNext(int index, ref ProjectRecord record)
			{
				// An index out of range clears Name and returns -1 without touching the other
				// fields. Callers iterate with GetNext(i + 1).
				IniFile list = ListFile();
				if (index < 0 || index >= ListCount(list))
				{
					record.Name = "";
					return -1;
				}
				FillRecord(list, index, ref record);
				return index;
			}

			/// <summary>das Projekt DataPath/ProjectName</summary>
			public static int GetProperty(ref EXCHANGE exchange, ref ProjectRecord record)
			{
				// A listed project is described from its list entry, not its header. If
				// ProjectFile gives "", ReadHeader fails the File.Exists check and -1 results.
				string file = ProjectFile(ref exchange);
				IniFile list = ListFile();
				int index = ListIndexOfFile(list, file);
				if (index >= 0)
				{
					FillRecord(list, index, ref record);
					return index;
				}
				return GetPropertyFromFile(file, ref record);
			}

			/// <summary>liest die Angaben eines Projekts aus seiner Datei (auch eines nicht aktiven)</summary>
			public static int GetPropertyFromFile(string file, ref ProjectRecord record)
			{
				// Returns 0 on success, not a list index.
				PROINFO info = new PROINFO();
				if (!ReadHeader(file, ref info))
					return -1;
				record = new ProjectRecord();
				record.Size = (short)Marshal.SizeOf(typeof(ProjectRecord));
				record.Version = (ushort)(file.EndsWith(ProjectFileName, StringComparison.OrdinalIgnoreCase) ? 1 : 0);
				record.Ident = info.Ident;
				record.Path = file;
				record.Name = info.Name;
				record.Author = info.Author;
				record.Passwort = info.Password;
				record.CreateTime = info.CreateTime;
				record.ChangeTime = info.ChangeTime;
				record.Created = DateTimeFromUnixTime(info.CreateTime).ToString(DATEFORMAT);
				record.Changed = DateTimeFromUnixTime(info.ChangeTime).ToString(DATEFORMAT);
				record.NumberOfPositions = CountPositions(file);
				record.Ctrl = info.Control;
				return 0;
			}

			/// <summary>nimmt eine Projektdatei in die Liste auf; liefert ihre Kennung (ab 1) oder -1</summary>
			public static int ToActiv(string file)
			{
				return ToActiv(file, null);
			}

			/// <summary>nimmt eine Projektdatei unter dem Namen <paramref name="name"/> (null: ihrem) in die Liste auf</summary>
			public static int ToActiv(string file, string name)
			{
				// A name that differs from the header's is written into the file first. An
				// unlisted file is appended at the end with a new ident, for example 8 when the
				// listed idents are 3 and 7. A listed file whose header ident is 0 takes the ident
				// from its list entry.
				PROINFO info = new PROINFO();
				if (!ReadHeader(file, ref info))
					return -1;
				IniFile list = ListFile();
				if (name != null && name != info.Name)
				{
					info.Name = name;
					WriteHeader(file, info);
				}
				int index = ListIndexOfFile(list, file);
				if (index < 0)
				{
					index = ListCount(list);
					info.Ident = NewIdent(list);
					WriteHeader(file, info);
				}
				else if (info.Ident == 0 && uint.TryParse(list.ReadValue(string.Format(SECTION, index + 1), "Ident", ""), out info.Ident))
					WriteHeader(file, info);	// a file put back over its listed project keeps the project's ident
				WriteEntry(list, index, file, info);
				return (int)info.Ident;
			}

			/// <summary>legt das Projekt DataPath/ProjectName an und nimmt es in die Liste auf</summary>
			public static int New(ref EXCHANGE exchange)
			{
				// The name must not be blank. A file that ProjectFile already resolves for this
				// name, or a missing DataPath, makes the call fail. The header is written with
				// Version 1, and ToActiv then assigns the ident and adds the list entry.
				if (exchange.ProjectName == null || exchange.ProjectName.Trim().Length == 0)
					return -1;
				if (File.Exists(ProjectFile(ref exchange)) || exchange.DataPath == null || !Directory.Exists(exchange.DataPath))
					return -1;
				string folder = NewProjectFolder(exchange.DataPath, exchange.ProjectName);
				Directory.CreateDirectory(folder);
				string file = Path.Combine(folder, ProjectFileName);
				PROINFO info = new PROINFO();
				info.Name = exchange.ProjectName;
				info.Author = exchange.Author;
				info.Password = "";
				info.Version = 1;
				info.CreateTime = info.ChangeTime = UnixTimeFromDateTime(DateTime.Now);
				if (!WriteHeader(file, info))
					return -1;
				return ToActiv(file, null);
			}

			/// <summary>nimmt das Projekt aus der Liste (die Dateien bleiben); liefert 1, wenn es darin stand</summary>
			public static int Remove(ref EXCHANGE exchange)
			{
				// An unlisted project gives index -1, which RemoveEntry rejects, so 0 is returned.
				IniFile list = ListFile();
				return RemoveEntry(list, ListIndexOfFile(list, ProjectFile(ref exchange))) ? 1 : 0;
			}

			/// <summary>nimmt das Projekt aus der Liste und löscht sein Verzeichnis</summary>
			public static int Delete(ref EXCHANGE exchange)
			{
				// The folder is found only by scanning FLProjekt_* folders, so a project known
				// only through the list gives -1.
				string folder = ProjectFolder(ref exchange);
				if (folder == null)
					return -1;
				Remove(ref exchange);
				Directory.Delete(folder, true);
				return 0;
			}

			/// <summary>kopiert das Projekt nach dst.DataPath/dst.ProjectName (mit neuem Namen und Autor)</summary>
			public static int Copy(ref EXCHANGE src, ref EXCHANGE dst)
			{
				// Fails if a project with the target name already exists in dst.DataPath. Only
				// top-level files are copied. The copy's header ident is set to 0 and the copy is
				// not added to the list.
				string from = ProjectFolder(ref src);
				if (from == null || ProjectFolder(ref dst) != null || dst.DataPath == null || !Directory.Exists(dst.DataPath))
					return -1;
				string to = NewProjectFolder(dst.DataPath, dst.ProjectName);
				CopyFolder(from, to);
				return SetNameAndAuthor(Path.Combine(to, ProjectFileName), dst.ProjectName, dst.Author, true);
			}

			/// <summary>verschiebt das Projekt nach dst.DataPath/dst.ProjectName; liefert 1, wenn es gelang</summary>
			public static int Move(ref EXCHANGE src, ref EXCHANGE dst)
			{
				// Returns 1 or 0, unlike most calls here. The folder keeps its name under
				// dst.DataPath, the source is deleted after copying, and a listed project gets its
				// entry rewritten with the new path.
				string from = ProjectFolder(ref src);
				if (from == null || dst.DataPath == null || !Directory.Exists(dst.DataPath))
					return 0;
				IniFile list = ListFile();
				int index = ListIndexOfFile(list, ProjectFile(ref src));
				string to = Path.Combine(dst.DataPath, Path.GetFileName(from));
				if (Directory.Exists(to))
					return 0;
				CopyFolder(from, to);
				Directory.Delete(from, true);
				string file = Path.Combine(to, ProjectFileName);
				SetNameAndAuthor(file, dst.ProjectName, dst.Author, false);
				if (index >= 0)
				{
					PROINFO info = new PROINFO();
					ReadHeader(file, ref info);
					WriteEntry(list, index, file, info);
				}
				return 1;
			}

			/// <summary>benennt das Projekt um (in seiner Datei und in der Liste)</summary>
			public static int Rename(ref EXCHANGE from, ref EXCHANGE to)
			{
				string file = ProjectFile(ref from);
				PROINFO info = new PROINFO();
				if (!ReadHeader(file, ref info))
					return -1;
				// only to a name no other project there carries
				string other = ProjectFolder(ref to);
				// Renaming is allowed when the target name is unused, or when it is already found
				// in this project's own folder, for example a change of case only.
				if (other != null && other != Path.GetDirectoryName(file))
					return -1;
				info.Name = to.ProjectName;
				info.ChangeTime = UnixTimeFromDateTime(DateTime.Now);
				WriteHeader(file, info);
				IniFile list = ListFile();
				int index = ListIndexOfFile(list, file);
				if (index >= 0)
					WriteEntry(list, index, file, info);
				return 1;
			}

			/// <summary>
			/// übernimmt ein Projekt älterer Version (Projektdatei PRO?????.PRO mit den Positionsdateien daneben)
			/// als destination/Projektname/PROJECTDATA.FLDB; liefert 1, wenn es gelang, sonst 0
			/// </summary>
			public static int Convert(string oldFile, string destination, ref ProjectRecord record)
			{
				// The target is a new FLProjekt_* folder built by NewProjectFolder. Besides the
				// project file, files from the old folder are copied when they are not .PRO files
				// and contain '_' after the first character: "POS_001.DAT" is copied, "_X.DAT" is
				// not. The result is not added to the list.
				PROINFO info = new PROINFO();
				if (!ReadHeader(oldFile, ref info) || info.Name == null || info.Name.Length == 0)
					return 0;
				string folder = NewProjectFolder(destination, info.Name);
				string file = Path.Combine(folder, ProjectFileName);
				Directory.CreateDirectory(folder);
				File.Copy(oldFile, file);
				string oldFolder = Path.GetDirectoryName(oldFile);
				foreach (string position in Directory.GetFiles(oldFolder))
				{
					string name = Path.GetFileName(position);
					if (string.Compare(position, oldFile, true) != 0 && !name.EndsWith(".PRO", StringComparison.OrdinalIgnoreCase) && name.IndexOf('_') > 0)
						File.Copy(position, Path.Combine(folder, name), true);
				}
				info.Version = 1;
				WriteHeader(file, info);
				return GetPropertyFromFile(file, ref record) >= 0 ? 1 : 0;
			}

			/// <summary>
			/// die Projekte älterer Version (PRO?????.PRO) im Verzeichnis <paramref name="path"/> (und darunter,
			/// wenn <paramref name="subDirectories"/>): je Zeile der Projektname, zwei Rückstriche und die Datei
			/// </summary>
			public static string GetStreamPRO(string path, bool subDirectories)
			{
				// Files whose header cannot be read are skipped. Each line is the name, two
				// backslash characters, the full path and '\n'; a missing folder gives "".
				System.Text.StringBuilder stream = new System.Text.StringBuilder();
				if (!Directory.Exists(path))
					return "";
				SearchOption option = subDirectories ? SearchOption.AllDirectories : SearchOption.TopDirectoryOnly;
				foreach (string file in Directory.GetFiles(path, "PRO?????.PRO", option))
				{
					PROINFO info = new PROINFO();
					if (ReadHeader(file, ref info))
						stream.Append(info.Name).Append(@"\\").Append(file).Append('\n');
				}
				return stream.ToString();
			}

			/// <summary>
			/// repariert eine Projektdatei: Positionen ohne Namen werden entfernt, die Liste erhält die neue Anzahl
			/// </summary>
			public static int Repair(string file)
			{
				// Keys are collected during the walk and deleted afterwards, so the walk never
				// runs while records are being removed. A listed project has its entry rewritten,
				// which updates Number Positions. Returns the number of records removed.
				PROINFO info = new PROINFO();
				if (!ReadHeader(file, ref info))
					return -1;
				int removed = 0;
				using (DataFile data = new DataFile(file, false))
				{
					PositionRecord record = new PositionRecord();
					short key2 = 0;
					System.Collections.ArrayList empty = new System.Collections.ArrayList();
					for (bool found = data.Walk(true, FLDB.K_POSINFO, ref record, ref key2); found; found = data.Walk(false, FLDB.K_POSINFO, ref record, ref key2))
						if (record.Extend.Name == null || record.Extend.Name.Trim().Length == 0)
							empty.Add(new short[] { key2, (short)record.Base.Id });
					foreach (short[] key in empty)
						if (data.Delete(FLDB.K_POSINFO, key[0], key[1]))
							removed++;
				}
				IniFile list = ListFile();
				int index = ListIndexOfFile(list, file);
				if (index >= 0)
					WriteEntry(list, index, file, info);
				return removed;
			}

			/// <summary>
			/// Copies top-level files only, overwriting existing ones; subfolders are not copied.
			/// </summary>
			private static void CopyFolder(string from, string to)
			{
				Directory.CreateDirectory(to);
				foreach (string file in Directory.GetFiles(from))
					File.Copy(file, Path.Combine(to, Path.GetFileName(file)), true);
			}

			/// <summary>
			/// A null author keeps the old one. With newIdent the header ident is set to 0, so
			/// ToActiv hands out a fresh ident if the file is listed later.
			/// </summary>
			private static int SetNameAndAuthor(string file, string name, string author, bool newIdent)
			{
				PROINFO info = new PROINFO();
				if (!ReadHeader(file, ref info))
					return -1;
				info.Name = name;
				if (author != null)
					info.Author = author;
				if (newIdent)
					info.Ident = 0;
				info.ChangeTime = UnixTimeFromDateTime(DateTime.Now);
				return WriteHeader(file, info) ? 0 : -1;
			}
		}

		/// <summary>
		/// Positionen eines Projekts
		/// </summary>
		public class Position
		{
			private static short ProgramKey(string programName)
			{
				// A null or unknown program name gives key 0.
				FLProgram program = programName != null ? Shared.ProgramList.FromName(programName) : null;
				return program != null ? (short)program.Key : (short)0;
			}

			/// <summary>sucht die Position nach Name und Programm; liefert ihre Nummer oder -1</summary>
			private static int Find(DataFile data, string name, short programKey, ref PositionRecord record)
			{
				short key2 = 0;
				// Returns the first record whose program key matches and whose name matches
				// case-insensitively. On a miss, record holds whatever was read last.
				for (bool found = data.Walk(true, FLDB.K_POSINFO, ref record, ref key2); found; found = data.Walk(false, FLDB.K_POSINFO, ref record, ref key2))
					if (key2 == programKey && string.Compare(record.Extend.Name, name, true) == 0)
						return record.Base.Id;
				return -1;
			}

			private static short NextId(DataFile data, short programKey)
			{
				PositionRecord record = new PositionRecord();
				short key2 = 0, id = 0;
				// One above the highest id of this program: ids 1, 2 and 5 give 6. With no
				// records, or only id 0, the result is 1.
				for (bool found = data.Walk(true, FLDB.K_POSINFO, ref record, ref key2); found; found = data.Walk(false, FLDB.K_POSINFO, ref record, ref key2))
					if (key2 == programKey && record.Base.Id >= id)
						id = (short)(record.Base.Id + 1);
				return id == 0 ? (short)1 : id;
			}

			public static int GetProperty(ref EXCHANGE exchange, ref PositionRecord record)
			{
				using (DataFile data = new DataFile(ProjectFile(ref exchange), true))
					return data.Valid ? Find(data, exchange.PositionName, ProgramKey(exchange.ProgramName), ref record) : -1;
			}

			/// <summary>die Position <paramref name="id"/> des Programms im Projekt mit der Kennung <paramref name="projectIdent"/></summary>
			public static int GetProperty(uint projectIdent, ushort id, ushort programKey, ref PositionRecord record)
			{
				ProjectRecord project = new ProjectRecord();
				// Takes the first list entry with this ident and reads by keys directly, without
				// walking; success returns the id itself.
				for (int i = Interface.Project.GetFirst(ref project); i >= 0; i = Interface.Project.GetNext(i + 1, ref project))
				{
					if (project.Ident != projectIdent)
						continue;
					using (DataFile data = new DataFile(project.Path, true))
						return data.Valid && data.Read(FLDB.K_POSINFO, (short)programKey, (short)id, ref record) ? id : -1;
				}
				return -1;
			}

			/// <summary>schreibt die Position in die Datei exchange.TmpFile (Export)</summary>
			public static int Export(ref EXCHANGE exchange)
			{
				PositionRecord record = new PositionRecord();
				short programKey = ProgramKey(exchange.ProgramName);
				using (DataFile data = new DataFile(ProjectFile(ref exchange), true))
					if (!data.Valid || Find(data, exchange.PositionName, programKey, ref record) < 0)
						return 0;
				// Any older export file is removed first, so the file holds only this record,
				// under its original program key and id.
				if (File.Exists(exchange.TmpFile))
					File.Delete(exchange.TmpFile);
				using (DataFile target = new DataFile(exchange.TmpFile, false))
					return target.Valid && target.Write(FLDB.K_POSINFO, programKey, (short)record.Base.Id, record) ? 1 : 0;
			}

			/// <summary>
			/// übernimmt die Position aus der Datei exchange.TmpFile (Export) ins Projekt, unter
			/// exchange.PositionName, wenn angegeben; liefert die neue Nummer oder -1
			/// </summary>
			public static int Import(ref EXCHANGE exchange)
			{
				PositionRecord record = new PositionRecord();
				short programKey = 0;
				// Takes the first record of the export file; the walk's key2 supplies its program
				// key.
				using (DataFile source = new DataFile(exchange.TmpFile, true))
					if (!source.Valid || !source.Walk(true, FLDB.K_POSINFO, ref record, ref programKey))
						return -1;
				if (exchange.PositionName != null && exchange.PositionName.Length > 0)
					record.Extend.Name = exchange.PositionName;
				return Add(ProjectFile(ref exchange), programKey, record);
			}

			private static int Add(string file, short programKey, PositionRecord record)
			{
				// Fails if a position of the same name already exists in that program. Otherwise
				// the record gets the next free id and a fresh ChangeTime.
				using (DataFile data = new DataFile(file, false))
				{
					if (!data.Valid)
						return -1;
					PositionRecord existing = new PositionRecord();
					if (Find(data, record.Extend.Name, programKey, ref existing) >= 0)
						return -1;
					short id = NextId(data, programKey);
					record.Base.Id = (ushort)id;
					record.Base.ChangeTime = UnixTimeFromDateTime(DateTime.Now);
					return data.Write(FLDB.K_POSINFO, programKey, id, record) ? id : -1;
				}
			}

			/// <summary>kopiert die Position in das Projekt von <paramref name="to"/> unter to.PositionName</summary>
			public static int Copy(ref EXCHANGE from, ref EXCHANGE to)
			{
				PositionRecord record = new PositionRecord();
				short programKey = ProgramKey(from.ProgramName);
				using (DataFile data = new DataFile(ProjectFile(ref from), true))
					if (!data.Valid || Find(data, from.PositionName, programKey, ref record) < 0)
						return -1;
				record.Extend.Name = to.PositionName;
				// The copy gets a new creation time here; Add sets its id and ChangeTime.
				record.Base.CreateTime = UnixTimeFromDateTime(DateTime.Now);
				return Add(ProjectFile(ref to), programKey, record);
			}

			/// <summary>verschiebt die Position in das Projekt von <paramref name="to"/></summary>
			public static int Move(ref EXCHANGE from, ref EXCHANGE to)
			{
				// The source is deleted only after the copy succeeded. A move onto the same
				// project under the same name fails the duplicate check, so nothing is deleted.
				int id = Copy(ref from, ref to);
				if (id >= 0)
					Delete(ref from);
				return id;
			}

			public static int Rename(ref EXCHANGE from, ref EXCHANGE to)
			{
				short programKey = ProgramKey(from.ProgramName);
				using (DataFile data = new DataFile(ProjectFile(ref from), false))
				{
					PositionRecord record = new PositionRecord();
					if (!data.Valid || Find(data, from.PositionName, programKey, ref record) < 0)
						return -1;
					PositionRecord other = new PositionRecord();
					// The duplicate check is skipped when the names differ only in case, so such a
					// rename is allowed. The description is replaced along with the name.
					if (string.Compare(from.PositionName, to.PositionName, true) != 0 && Find(data, to.PositionName, programKey, ref other) >= 0)
						return -1;
					record.Extend.Name = to.PositionName;
					record.Extend.Description = to.Description;
					record.Base.ChangeTime = UnixTimeFromDateTime(DateTime.Now);
					return data.Write(FLDB.K_POSINFO, programKey, (short)record.Base.Id, record) ? record.Base.Id : -1;
				}
			}

			public static int Delete(ref EXCHANGE exchange)
			{
				short programKey = ProgramKey(exchange.ProgramName);
				using (DataFile data = new DataFile(ProjectFile(ref exchange), false))
				{
					PositionRecord record = new PositionRecord();
					if (!data.Valid || Find(data, exchange.PositionName, programKey, ref record) < 0)
						return -1;
					return data.Delete(FLDB.K_POSINFO, programKey, (short)record.Base.Id) ? 0 : -1;
				}
			}

			/// <summary>setzt (activ) oder löscht ein Bit der Steuerung der Position</summary>
			public static int SetFlag(ref EXCHANGE exchange, ushort flag, bool activ)
			{
				short programKey = ProgramKey(exchange.ProgramName);
				using (DataFile data = new DataFile(ProjectFile(ref exchange), false))
				{
					PositionRecord record = new PositionRecord();
					if (!data.Valid || Find(data, exchange.PositionName, programKey, ref record) < 0)
						return -1;
					// With Control 0x0005, setting flag 0x0002 gives 0x0007, and clearing 0x0004
					// gives 0x0001.
					record.Base.Control = activ ? (ushort)(record.Base.Control | flag) : (ushort)(record.Base.Control & ~flag);
					return data.Write(FLDB.K_POSINFO, programKey, (short)record.Base.Id, record) ? 0 : -1;
				}
			}

			/// <summary>setzt die Erstellungszeit der Position</summary>
			public static int SetCreateTime(ref EXCHANGE exchange, uint createTime)
			{
				short programKey = ProgramKey(exchange.ProgramName);
				using (DataFile data = new DataFile(ProjectFile(ref exchange), false))
				{
					PositionRecord record = new PositionRecord();
					if (!data.Valid || Find(data, exchange.PositionName, programKey, ref record) < 0)
						return -1;
					// Only CreateTime changes; ChangeTime is left as it is.
					record.Base.CreateTime = createTime;
					return data.Write(FLDB.K_POSINFO, programKey, (short)record.Base.Id, record) ? 0 : -1;
				}
			}

			/// <summary>
			/// Vorschaubild der Position als Handle einer Metadatei; die Datenbank-Engine hier liefert
			/// keins (IntPtr.Zero), die Seitenbilder der Position liegen als Dateien im Projekt.
			/// </summary>
			public static IntPtr GetPreview(ref EXCHANGE exchange)
			{
				return IntPtr.Zero;
			}
		}
	}
}
