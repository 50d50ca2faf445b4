namespace Zennelia.Common
{
	using System;
	using Microsoft.Win32;
	using System.Windows.Forms;
	using System.Collections;
	using System.Collections.Generic;
	using Zennelia.Common.Helper;
	using Zennelia.Common;
	using Zennelia.API;
	using System.Drawing;
	using System.IO;

	//==============================================================================
	public class ProgramList
	{
		public ProgramList(bool autoCreate)
		{
			_icons = new Icons();
			_programList = new Dictionary<int, FLProgram>(80);
			_groupList = new Dictionary<string, PrgGroup>(10);

			if(autoCreate)
			{
				CreateList();
			}
		}

		/// <summary>
		/// Erzeugt die Programmliste aus FLKeys.XML, FLKeys.INI oder FLKeys.DAT im Programmverzeichnis
		/// </summary>
		public void CreateList()
		{
			string xmlFile = Path.Combine(Zennelia.Environment.ExePath,"FLKeys.XML");
			string iniFile = Path.Combine(Zennelia.Environment.ExePath,"FLKeys.INI");
			string datFile = Path.Combine(Zennelia.Environment.ExePath,FLKeysFile);

			// Bibliothek öffnen
			FLDisk.Open();

			_programList.Clear();
			_groupList.Clear();
			if(File.Exists(xmlFile))
			{
				Create(new FLKeysXML(xmlFile, (int)FLDisk.LanguageShellID()));
			}
			else if(File.Exists(iniFile))
			{
				// neue Methode (ab 2006)
				CreateFromIni(iniFile);
			}
			else
			{
				// alte Methode (bis 2005)
				CreateFromDat(datFile);
			}

			// Bibliothek schließen
			FLDisk.Close();
		}

		/// <summary>
		/// Gruppen und Programme eines FLKeys-Lesers aufnehmen
		/// </summary>
		internal void Create(FLKeysReader reader)
		{
			for(PrgGroup group = reader.FirstGroup(_icons.ImageListGroups); group != null; group = reader.NextGroup())
			{
				_groupList[group.Ident] = group;
			}
			for(FLProgram program = reader.FirstProgram(); program != null; program = reader.NextProgram())
			{
				Append(program, program.Group);
			}
		}

		/// <summary>
		/// Bild aus der Datei iconFile (im Programmverzeichnis oder in dessen res-Ordner) unter dem
		/// Schlüssel name in die Bildliste aufnehmen; null, wenn die Datei fehlt
		/// </summary>
		public static Image LoadIcon(string iconFile, string name, ImageList imageList)
		{
			string file = IconPath(iconFile);
			if(!imageList.Images.ContainsKey(name) && file != null)
			{
				using(Icon icon = new Icon(file, imageList.ImageSize))
				{
					imageList.Images.Add(name, icon);
				}
			}
			return imageList.Images.ContainsKey(name) ? imageList.Images[name] : null;
		}

		/// <summary>
		/// Symbole eines Programms aus seiner Icon-Datei in die Bildlisten aufnehmen (IconID)
		/// </summary>
		public static void LoadProgramIcons(FLProgram program)
		{
			program.IconID = 0;
			string file = IconPath(program.IconFile ?? program.Name + ".ico");
			if(file != null)
			{
				program.ReadIcons(file, _icons);
			}
		}

		// Icon-Datei im Programmverzeichnis oder in dessen res-Ordner; null, wenn sie fehlt
		private static string IconPath(string iconFile)
		{
			string file = Path.Combine(Zennelia.Environment.ExePath, iconFile);
			if(!File.Exists(file))
				file = Path.Combine(Path.Combine(Zennelia.Environment.ExePath, "res"), iconFile);
			return File.Exists(file) ? file : null;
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

			string iconBase = Path.Combine(Zennelia.Environment.ExePath, "res");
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
					string iconFile = Path.Combine(iconBase, program.Name + ".ico");
					program.ReadIcons(iconFile,_icons);
					Append(program,program.Group);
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
			Create(new FLKeysINI(keysINIFile, (int)FLDisk.LanguageShellID()));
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
					new PrgGroup(i.ToString(),groupName,groupSymbol,true);
				pGroup.IconID = (ident < _icons.ImageListGroups.Images.Count) ? ident : 0;
				_groupList.Add(pGroup.Ident, pGroup);
			}
		}

		public FLProgram GetByIndex(int index)
		{
			return new List<FLProgram>(_programList.Values)[index];
		}

		/// <summary>
		/// Programmnamen zu KeyId heraussuchen
		/// </summary>
		/// <param name="programKey"></param>
			/// <returns></returns>
		public string NameFromKey(int programKey)
		{
			FLProgram prog = this[programKey];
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
			string nameU = name.ToUpper();

			foreach(FLProgram prg in _programList.Values)
			{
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
			foreach(FLProgram fp in _programList.Values)
			{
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
			PrgGroup grp;
			_groupList.TryGetValue(program.Group, out grp);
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
				FLProgram prog = _programList[programKey];
				if(prog.IconID < 0)
					LoadProgramIcons(prog);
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
				FLProgram prog = _programList[programKey];
				if(prog.IconID < 0)
					LoadProgramIcons(prog);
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
		private void Append(FLProgram program,string groupID)
		{
			if(_groupList.ContainsKey(groupID))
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
				PrgGroup prg = _groupList[groupID];
				if(prg != null && !prg.ProgramList.ContainsKey(program.Key))
				{
					prg.ProgramList.Add(program.Key,program);
				}
				if(prg != null && program.Exist)
				{
					prg.HasExistPrgs = true;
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

		public Dictionary<int, FLProgram> Programms
		{
			get
			{
				return _programList;
			}
		}

		public Dictionary<string, PrgGroup> Groups
		{
			get
			{
				return _groupList;
			}
		}

		public static ImageList ImageListGroups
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
				return new List<int>(_programList.Keys);
			} 
		}

		public static ImageList ImageListLarge
		{
			get
			{
				return _icons.ImageListLarge;
			}
		}

		public static ImageList ImageListSmall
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
				FLProgram prog;
				_programList.TryGetValue(programKey, out prog);
				if(prog != null)
				{
					if(!prog.Exist)
					{
						if(_programList.ContainsKey(-programKey))
						{
							prog = _programList[-programKey];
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

		private static Icons _icons = new Icons();
		private Dictionary<int, FLProgram> _programList;
		private Dictionary<string, PrgGroup> _groupList;
	}

}
