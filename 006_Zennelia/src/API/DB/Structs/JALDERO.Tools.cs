namespace Zennelia.API.DB.Structs
{
	using System;
	using System.Runtime.InteropServices;
	using System.Drawing;
	using Zennelia.Common;
	using System.ComponentModel;


	//==============================================================================
	[StructLayout(LayoutKind.Sequential, Pack=2)]
	public struct POSINFO
	{
		// Kennung (Hexadezimalzahl)
		public UInt16 Id;
		// Kontrollwort
		public UInt16 Control;
		// Aenderungsstand des Arbeitsbereiches
		public Int16 DataVersion;
		// Programmkennung
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=6)]
		public string ProgramVersion;
		// Aufgabenstellung
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=40)]
		public string Synopsis;
		// Kurzbezeichnung Pos.
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=10)]
		public string NameShort;
		// Ident-Nr. Projekt
		public Int32 Id1;
		// Ident.Nr. Position
		public Int32 Id2;
		// laufende Nummer Position im Projekt
		public Int16 NumRecord;
		// Zeitpunkt Erstellung
		public UInt32 CreateTime;
		// Zeitpunkt Bearbeitung
		public UInt32 ChangeTime;
		// wird an andere Programmversion nicht uebergeben
		public WORLD3D Coord;
	}

	//==============================================================================
	[StructLayout(LayoutKind.Sequential, Pack=2)]
	public struct PAGEINFO
	{
		// lfd. Nr.der ersten Seite in der Druckliste (Option)
		public UInt16 Start;
		// Anzahl der Seiten (Option)
		public UInt16 Count;
		// Zeitpunkt letzter Ausdruck (Option)
		public UInt32 PrintTime;
		// Reserve
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=17)]
		public string Reserve;
	}

	//==============================================================================
	[StructLayout(LayoutKind.Sequential,Pack=2)]
	public struct WORLD3D
	{
		// Cursorposition
		private POINT3D PO;
		//Normalenvektor X-Achse
		private POINT3D NormX;
		//Normalenvektor Z-Achse
		private POINT3D NormZ;
	}

	[StructLayout(LayoutKind.Sequential, Pack=2)]
	public struct POINT3D
	{
		//Koordinate
		private float X;
		//Koordinate
		private float Y;
		//Koordinate
		private float Z;
	}


	//==============================================================================
	[StructLayout(LayoutKind.Sequential,Pack=2)]
	public struct PositionRecord
	{
		// Basisinformation (Arbeitsdatei)
		public POSINFO Base;
		// Druckinformation (Druckdatei)
		public PAGEINFO Page;
		// Erweiterung der Basisinformation (Alt-Schnittstelle)
		public POSINFOEX Extend;
	}

	//==============================================================================
	[StructLayout(LayoutKind.Sequential,Pack=2)]
	public struct ProjectRecord
	{
			
		// Groesse des Projektsaetzes
		public Int16 Size;
		// Aenderungsstand der Projektdateien
		public UInt16 Version;
		// Ident-Nummer Projekt
		public UInt32 Ident;
		// Dateipfad
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=260)]
		public string Path;
		// Projekt - Name
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=42)]
		public string Name;
			// Autor
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=30)]
		public string Author;
		// Passwort
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=10)]
		public string Passwort;
		// Zeitpunkt Erstellung
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=25)]
		public string Created;
		// Zeitpunkt Bearbeitung
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=25)]
		public string Changed;
		// Anzahl der Berechnungsfälle
		public Int16 NumberOfPositions;
		// Erstellungszeit
		public UInt32 CreateTime;
		// Aenderungszeit
		public UInt32 ChangeTime;
		// Control-Flag
		public UInt16 Ctrl;
	}

	//==============================================================================
	[StructLayout(LayoutKind.Sequential, Pack=2)]
	public struct PROINFO
	{
		// Kennung (Hexadezimalzahl)
		public UInt16 Id;
		// Kontrollwort
		public UInt16 Control;
		// Projektname
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=42)]
		public string Name;
		// Projektnummer
		public UInt32 Ident;
		// Versionsnummer
		public UInt16 Version;
		// Autor
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=30)]
		public string Author;
		// Passwort
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=10)]
		public string Password;
		// Zeitpunkt Erstellung
		public UInt32 CreateTime;
		// Zeitpunkt Bearbeitung
		public UInt32 ChangeTime;
		// laufende Nummer der Berechnungsfaelle
		public Int16 	ClientNumber;
	}
}

namespace Zennelia.Common
{
	using System;
	using System.Drawing;
	using System.Collections;
	using System.IO;
	using Zennelia.API;
	using Zennelia.Tools;
	using System.Windows.Forms;
	using Zennelia.Common;
	using System.Runtime.InteropServices;
	using System.ComponentModel;
	

	//==================================================================

	public enum EnumFileAccess			
	{
		
		
		// Specific access rights.

		FileReadData = 0x0001,  
		FileWriteData = 0x0002,
		FileAppendData = 0x0004, 
		FileReadEA = 0x0008, 
		FileWriteEA = 0x0010, 	
		FileExecute = 0x0020, 
		FileDeleteChild = 0x0040, 
		FileReadAttributes = 0x0080, 
		FileWriteAttributes = 0x0100, 


		// Standard Access Rights

		Delete                 = 0x10000,  // (DE) 65536
		ReadControl            = 0x20000,  // (RC) 131072   
		WriteDAC               = 0x40000,  // (WD) 262144
		WriteOwner             = 0x80000,  // (WO) 524288
		Synchronize            = 0x100000, // (SY) 1048576

		AccessSystemSecurrity  = 0x1000000, // (AS) 16777216
		MaximumAllowed         = 0x2000000, // (MA) 33554432



		// These are the generic rights.
		StandartRightsRequired	=	(Delete | ReadControl | WriteDAC | WriteOwner), // 983040
  

        
		FileAllAccess			= ( StandartRightsRequired    |
							      Synchronize        |
				  		          0x3FF              ),


		FileGenericRead			= (ReadControl | FileReadData | FileReadAttributes | FileReadEA | Synchronize),
		FileGenericWrite		= (WriteDAC | FileWriteData | FileWriteAttributes | FileWriteEA | Synchronize),
	
		NotValid                = 0x00
	}
	

	/// <summary>
	/// Randseiten
	/// </summary>
	public enum EnumBorderSide
	{
		/// <summary>
		/// Rand an der linken Seite
		/// </summary>
		[Description("Linker Rand")]
		Left = 1,
		/// <summary>
		/// Rand an der oberen Seite
		/// </summary>
		[Description("Oberer Rand")]
		Top = 2,
		/// <summary>
		/// Rand an der unteren Seite
		/// </summary>
		[Description("Unterer Rand")]
		Bottom = 4,
		/// <summary>
		/// Rand an der rechten Seite
		/// </summary>
		[Description("Rechter Rand")]
		Right = 8
	}
}

namespace Zennelia.Common
{
	using System;
	using Microsoft.Win32;
	using System.Windows.Forms;
	using System.Collections;
	using Zennelia.Common;
	using Zennelia.Tools;
	using Zennelia.API;
	using System.Drawing;
	using System.IO;

	//==============================================================================
	public class ProgramList
	{
		public ProgramList(bool autoCreate)
		{
			_icons = new Icons();
			_programList = new SortedList(80);
			_groupList = new ArrayList(10);

			string iniFile = Path.Combine(Environment.ExePath,"FLKeys.INI");
			string datFile = Path.Combine(Environment.ExePath,FLKeysFile);

			// Bibliothek öffnen
			FLDisk.FLDiskOpen();
			
			if(autoCreate)
			{
				if(File.Exists(iniFile))
				{
					// neue Methode (ab 2006)
					CreateFromIni(iniFile);
				}
				else
				{
					// alte Methode (bis 2005)
					CreateFromDat(datFile);
				}
			}

			// Bibliothek schließen
			FLDisk.FLDiskClose();
		}

		/// <summary>
		/// Gibt die Indizes in der FLKeys-Datei (beginnend bei 0) wieder, die den
		/// Gruppen nach Framework 2.0 entsprechen (beginnend bei 1)
		/// </summary>
		public static int[] GroupFromIndex = 
			{1,3,5,4,8,2,7,6,10,9,0,0,0,0};
		/// <summary>
		/// Gibt für die Indizes der FLKeys-Datei (beginnend bei 0) die zugehörigen
		/// Gruppen gemäß Framework 2.0 (beginnend bei 1) wieder
		/// </summary>
		public static int[] IndexFromGrp = 
			{-1,0,5,1,3,2,7,6,4,9,8,-1,-1,-1};
		/// <summary>
		/// Verknüpft Gruppennamen mit den Indizes der FLKeys-Datei. Die hinterlegten Gruppen
		/// entsprechen jedoch noch keinen zu dieser Zeit erst abgelegten Namen sondern lediglich
		/// den früheren FLKeys-Namen
		/// </summary>
		public static SortedList NamesToIndex = new SortedList(12);
		private static char[] _separator = {';'};
		public const int _unknownKey = 20001;
		public const string FLKeysFile = "FLKeys.DAT";
		internal static string[] _names =
			{"Allgemein","Stabwerke","Stahlbeton",
				 "Stahlbau","Hausdächer","Holzbau",
				 "Grundbau","Platten und Scheiben","Verbundbau",
				 "Mauerwerk","Dienstprogramme"};

		//===================================================
		// statischer Konstruktor
		static ProgramList()
		{
			// früher definierte Namen aufnehmen. Die Reihenfolge der Gruppen in den 
			// früheren Namen von 2005 und früher entsprechen den neuen Prüfgruppen
			for(int i = 0;i < _names.Length;i++)
			{
				NamesToIndex.Add(_names[i],i);
			}
		}

		/// <summary>
		/// Erzeugt eine Programmliste anhand der Daten der Datei FLKeys.DAT
		/// </summary>
		/// <param name="keysDatFile"></param>
		public void CreateFromDat(string keysDatFile)
		{
			CreateGroupsDefault();

			FileStream stream = File.OpenRead(keysDatFile);
			if(stream.CanRead == false)
				return;

			StreamReader reader =new StreamReader(stream,System.Text.Encoding.Default);

			string iconBase = Environment.ExePath + @"res\";
			_programList.Clear();

			// Unbekanntes Programm hinzufügen
			FLProgram program = 
				new FLProgram("###","","Nicht erkanntes Programm","00/00","",this);
			_programList[_unknownKey] = program;

			// FLKeys-Datei auslesen
			while(reader.Peek() > -1)
			{
				string line = reader.ReadLine();
				string[] buffer = line.Split(_separator,7);
				if(buffer.Length == 7)
				{
					program = new FLProgram(buffer); 
					string iconFile = iconBase + program.Name + ".ico";
					program.ReadIcons(iconFile,_icons);
					int groupNumber = int.Parse(program.Group);
					Append(program,groupNumber);
				}
			}

			stream.Close();
		}


		/// <summary>
		/// erzeugt aus FLKeys.INI
		/// </summary>
		/// <param name="keysINIFile"></param>
		public void CreateFromIni(string keysINIFile)
		{
			bool ok = true;
			int counter = 1;

			IniFile keysINI = new IniFile(keysINIFile);
			IniFile keysLang = keysINI;

			string iconBase = Environment.ExePath + @"res\";

			CreateGroupsFromINI(keysINI,keysLang);

			do // alle Programme auslesen
			{
				string sectionName = string.Format("PRG{0}",counter);
				PrgSection prgSect = new PrgSection();
				if(prgSect.Read(keysINI,keysLang,sectionName))
				{
					int grpKey = IndexFromGrp[prgSect.Gruppe];
					if(grpKey >= 0)
					{
						FLProgram program;
						string version;
						// bereits vorhanden?

						if(!_programList.ContainsKey(prgSect.Key))
						{
							version = FLDisk.ProgramVersion(prgSect.Key);

							program = new FLProgram(prgSect.Key,prgSect.Name,
								prgSect.ShortName,prgSect.DataName,
								prgSect.ExeName,prgSect.ExePar,grpKey.ToString(),
								(uint)prgSect.Silent,version);
						}
						else
						{

							program = _programList[prgSect.Key] as FLProgram;
						}


						string iconFile = iconBase + program.Name + ".ico";
						program.ReadIcons(iconFile,_icons);
						Append(program,grpKey);
					}
				}
				else
				{
					ok = false;
				}

				counter ++ ;
			} while(ok);
		}

		/// <summary>
		/// Gruppen - Definitionen aus FLKeys.INI auslesen
		/// </summary>
		/// <param name="keysINI"></param>
		/// <param name="keysLang"></param>
		private void CreateGroupsFromINI(IniFile keysINI, IniFile keysLang)
		{
			// temporär Gruppen (ohne Sondergruppen) nach Gruppenkennung sortieren
			SortedList gList = new SortedList(12);
			int counter = 1;
			bool ok = true;

			// falls noch keine FLKeysL.INI zur Verfügung steht, diejenige von
			// FLKeys.INI nehmen 
			if(keysLang == null)
				keysLang = keysINI;

			do //alle Gruppen auslesen
			{
				string sectionName = string.Format("GRP{0}",counter++);
				PrgGroup prgGrp = new PrgGroup();
				ok = prgGrp.Read(keysINI,keysLang,sectionName, _icons.ImageListGroups);
				if(ok)
				{
					if(!prgGrp.IsService)
					{
						gList.Add(prgGrp.Ident,prgGrp);
					}
				}
			} while(ok && counter < 12);  // Maximal 11 Gruppen (Typ 0-10)

			int count = gList.Count;

			for(int i = 0;i < count; i++)
			{
				int ident = GroupFromIndex[i];
				PrgGroup objGrp = gList[ident] as PrgGroup;
				_groupList.Add(objGrp);
			}
		}

		/// <summary>
		/// Standard-Gruppen den vorgegebenen Icons zuordnen
		/// </summary>
		/// <remarks>
		/// es sind je nach Bedarf erweiterungsfähig</remarks>
		private void CreateGroupsDefault() 
		{
			for ( int i=0 ; i<_names.Length ; i++ ) 
			{
				string groupName = _names[i];
				int ident = i + 1;
				string resourceName = string.Format("GRP{0}",ident);
					
				Image groupSymbol = 
					(ident < _icons.ImageListGroups.Images.Count)
					? _icons.ImageListGroups.Images[ident] 
					: _icons.ImageListGroups.Images[0];

				PrgGroup pGroup = 
					new PrgGroup(i,groupName,groupSymbol,ident+1,true);
				_groupList.Add(pGroup);
			}
		}

		public FLProgram GetByIndex(int index)
		{
			return (FLProgram)_programList.GetByIndex(index);
		}

		/// <summary>
		/// Programmnamen zu KeyId heraussuchen
		/// </summary>
		/// <param name="programKey"></param>
			/// <returns></returns>
		public string NameFromKey(int programKey)
		{
			FLProgram prog = (FLProgram)_programList[programKey];
			if(prog != null)
				return prog.Name;
			else
				return null;
		}

		/// <summary>
		/// Programm - Objekt anhand des Namens suchen (Groß - /Kleinschr. egal)
		/// </summary>
		/// <param name="name"></param>
			/// <returns></returns>
		public FLProgram FromName(string name)
		{
			FLProgram prg;
			string nameU = name.ToUpper();

			for(int i = 0; i < _programList.Count; i++)
			{
				prg = _programList.GetByIndex(i) as FLProgram;
				if(nameU == prg.Name.ToUpper())
					return prg;
			}
			return null;
		}

		/// <summary>
		/// Programmobjekt anhand des Dateinamens auslesen
		/// </summary>
		/// <param name="fileName"></param>
			/// <returns></returns>
		public FLProgram FromFile(string fileName)
		{
			FLProgram fp;
			for(int i=0;i<_programList.Count;i++)
			{
				fp = _programList.GetByIndex(i) as FLProgram;
				if(string.Compare(fileName,fp.FileName,true)==0)
				{
					return fp;
				}
			}
			return null;
		}

		/// <summary>
		/// Gruppe des Programmobjekts ermitteln
		/// </summary>
		/// <param name="program"></param>
			/// <returns></returns>
		public PrgGroup GroupFromProgram(FLProgram program)
		{
			int index = System.Int32.Parse(program.Group);
			PrgGroup grp =  _groupList[index] as PrgGroup;
			return grp;
		}

		public Icons Icons
		{
			get
			{
				return _icons;
			}
		}

		/// <summary>
		/// Image für die Programmleiste vom Typ Klein
		/// </summary>
		/// <param name="programKey"></param>
		public System.Drawing.Image ImageSmall(int programKey)
		{
			// existiert Keyword?
			if(_programList.ContainsKey(programKey))
			{
				FLProgram prog = (FLProgram)_programList[programKey];
				int iconIdx = prog.IconID;
				Image img = _icons.ImageListSmall.Images[iconIdx];
				return img;
			}
			else  // ... wenn nein, trotzdem nehmen
				return _icons.ImageListSmall.Images[0];     //Unbekanntes Programm wenigstens anzeigen
		}


		/// <summary>
		/// Image für die Programmleiste vom Typ Groß
		/// </summary>
		/// <param name="programKey"></param>
		public Image ImageLarge(int programKey)
		{
			// existiert Keyword?
			if(_programList.ContainsKey(programKey))
			{
				FLProgram prog = (FLProgram)_programList[programKey];
				int iconIdx = prog.IconID;
				Image img = _icons.ImageListLarge.Images[iconIdx];
				return img;
			}
			// ... wenn nein, trotzdem nehmen
			return _icons.ImageListLarge.Images[0];
		}

		/// <summary>
		/// Prüfprogramm mit seinen Eigenschaften an die ProgramList anfügen 
		/// </summary>
		/// <param name="program"></param>Das Prüfprogramm
		/// <param name="groupID"></param>
		private void Append(FLProgram program,int groupID)
		{
			if(groupID < _groupList.Count)
			{
				if(!_programList.ContainsKey(program.Key))
				{
					_programList[program.Key] = program;
				}
				// bei bereits vorhandenem Schlüssel unter dem negativen Schlüssel ablegen
				else if(program.IsZennelia)
				{
					_programList[-program.Key] = program;
				}

				// Programmobjekt über die entsprechende Gruppe ansprechbar machen
				PrgGroup prg = _groupList[groupID] as PrgGroup;
				if(prg != null && !prg.ProgramList.ContainsKey(program.Key))
				{
					prg.ProgramList.Add(program.Key,program);
				}
			}
		}


		#region ##### GET & SET #####

		public int Count
		{
			get
			{
				return _programList.Count;
			}
		}

		public IList Programms
		{
			get
			{
				return _programList.GetValueList();
			}
		}

		public ArrayList Groups
		{
			get
			{
				return _groupList;
			}
		}

		public ImageList ImageListGroups
		{
			get
			{
				return _icons.ImageListGroups;
			}
		}

		public IList Keys
		{
			get
			{
				return _programList.GetKeyList();
			} 
		}

		public ImageList ImageListLarge
		{
			get
			{
				return _icons.ImageListLarge;
			}
		}

		public ImageList ImageListSmall
		{
			get
			{
				return _icons.ImageListSmall;
			}
		}

		/// <summary>
		/// Programmobjekt anhand des Keys heraussuchen
		/// </summary>
		public FLProgram this[int programKey]
		{
			get
			{
				FLProgram prog = (FLProgram)_programList[programKey];
				if(prog != null)
				{
					if(!prog.Exist)
					{
						if(_programList.ContainsKey(-programKey))
						{
							prog = (FLProgram)_programList[-programKey];
						}
					}
				}
				return prog;
			}
		}

		/// <summary>
		/// Programmobjekt anhand des Namens heraussuchen
		/// </summary>
		/// <param name="name"></param>
		public FLProgram this[string name]
		{
			get
			{
				string nameLo = name.ToLower();

				foreach(FLProgram prog in _programList.Values)
				{
					if(prog.Name.ToLower() == nameLo)
					{
						return prog;
					}
				}

				return null;
			}
		}

		#endregion

		[System.Runtime.InteropServices.DllImport("user32.dll", CharSet=System.Runtime.InteropServices.CharSet.Auto)]
		private static extern IntPtr LoadImage(IntPtr hInst,
			string name, uint uType,
			int cxDesired, int cyDesired,
			uint fuLoad);

		private Icons _icons;
		private SortedList _programList;
		private ArrayList _groupList;
	}

}
