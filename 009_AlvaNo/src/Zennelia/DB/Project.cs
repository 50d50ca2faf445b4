using System;
using System.IO;

using AlvaNo;
using AlvaNo.Common;

namespace Zennelia.DB
{
	/// <summary>
	/// Dieses Projekt beschreibt einige Funktionen für ein DB-Projekt dar
	/// und kapselt den Zugriff auf die Datenbank
	/// </summary>
	public class Project
	{
		public static readonly string NewFileName = "PROJECTDATA.FLDB";

		#region event declaration
		public delegate void DBProjectChanged(object sender, EventArgs e);
		public event DBProjectChanged OnDBProjectChanged;
		#endregion

		private const short K_WILD = 0x7FFA;
		
		private static int _errorCode = 0;
		
		private bool _read = false;
		private bool _locked = false;
		private string _basePath;
		private string _fullPath;
		private string _fileName;
        private Zennelia.API.DB.Structs.ProjectRecord _proInfo;

		internal System.Collections.SortedList _positions;
		internal Zennelia.Common.ProgramList _programList;

		/// <summary>
		/// Initialisiert ein Projekt-Objekt
		/// </summary>
		/// <param name="programList">Die aktuell verwendete ProgrammList</param>
		public Project(Zennelia.Common.ProgramList programList)
		{
			_positions = new System.Collections.SortedList();
			_read = false;
			_locked = false;
			_programList = programList;
		}

		/// <summary>
		/// Initialisiert ein Projekt-Objekt
		/// </summary>
		/// <param name="proInfo">Die aktuellen Projektinformationen</param>
		/// <param name="programList">Die aktuelle ProgrammList</param>
		public Project(ref Zennelia.API.DB.Structs.ProjectRecord proInfo, Zennelia.Common.ProgramList programList)
		{
			_fileName = System.IO.Path.GetFileName(proInfo.Path);
			ProInfo = proInfo;
			_positions = new System.Collections.SortedList();
			_read = false;
			_locked = DataPath.Length>99;
			_programList = programList;
		}

		/// <summary>
		/// Fügt eine neue Position in der Datenbank-Datei hinzu
		/// </summary>
		/// <param name="positionName">Der Name der Position, die hinzugefügt werden soll</param>
		/// <param name="programKey">Der Programmschlüssel der Position</param>
		/// <remarks>
		/// 15.01.05 Verwendet jetzt Methoden der API
		/// </remarks>
		public Position AddPosition(string positionName, ushort programKey)
		{
            Zennelia.API.DB.Structs.EXCHANGE exchange = Exchange();
			exchange.PositionName = positionName;
			exchange.ProgramName = _programList[programKey].Name;
			
            Zennelia.API.DB.Structs.PositionRecord posInfo = 
                new Zennelia.API.DB.Structs.PositionRecord();
			int result = Zennelia.API.DB.Interface.Position.GetProperty(ref exchange, ref posInfo);
			if ( result >= 0 )
			{
				Position dbPosition = new Position(this, ref posInfo, programKey);
				UInt64 ident = dbPosition.Ident;
				if (ident!=0) _positions[ident] = dbPosition;
				return dbPosition;
			}
			return null;
		}

		/// <summary>
		/// Fügt eine neue Position in der Datenbank-Datei hinzu
		/// </summary>
		/// <param name="id">Der Identifier</param>
		/// <param name="prgKey">Der Programmschlüssel</param>
		/// <remarks>
		/// 16.01.05 Verwendet jetzt Methoden der API
		/// </remarks>
		public Position AddPosition(ushort id, ushort prgKey)
		{
			UInt64 ident = Zennelia.DB.Position.CreateIdent(id, prgKey);
			if ((ident!=0) && (!_positions.ContainsKey(ident)))
			{
                Zennelia.API.DB.Structs.PositionRecord posInfo =
                    new Zennelia.API.DB.Structs.PositionRecord();
                int result = Zennelia.API.DB.Interface.Position.GetProperty(
                    _proInfo.Ident, id, prgKey, 
					ref posInfo);
				if ( result >= 0 )
				{
					Position dbPosition = new Position(this, ref posInfo, prgKey);
					_positions[ident] = dbPosition;
					return dbPosition;
				}			
			}
			return null;
		}

		/// <summary>
		/// Kopiert eine Position in dieses Projekt
		/// </summary>
		/// <param name="positionFrom">Das Ursprungselement</param>
		/// <param name="positionNameTo">Der Name des neuen Zielelements</param>
		/// <param name="notify">Gibt an, ob eine Notifizierung ausgelöst werden soll</param>
		/// <remarks>
		/// 15.01.05 Die Änderung wird nur ausgeführt, wenn das Zielelement noch
		///              nicht besteht
		/// </remarks>
		public bool Copy(Position positionFrom, string positionNameTo, bool notify)
		{
			return Copy(positionFrom, positionNameTo, null, notify);
		}

		/// <summary>
		/// Kopiert eine Position in dieses Projekt
		/// </summary>
		/// <param name="positionFrom">Das Ursprungselement</param>
		/// <param name="positionNameTo">Der Name des neuen Zielelements</param>
		/// <param name="description">Die neue Baumaßnahme in der Zielposition</param>
		/// <param name="notify">Gibt an, ob eine Notifizierung ausgelöst werden soll</param>
		/// <remarks>
		/// 15.01.05 Die Änderung wird nur ausgeführt, wenn das Zielelement noch
		///              nicht besteht
		/// 03.09.07 Unterstützt jetzt auch Beschreibungsangaben
		/// </remarks>
		public bool Copy(Position positionFrom, 
			string positionNameTo, string description, bool notify)
		{
			bool result = true;
			ushort prgKey = (ushort) positionFrom.PrgKey;
			Position dummyPos = this.Position(positionNameTo, prgKey);
			if (dummyPos==null)
			{
				// Beschreibt die Ursprungsdatei
                Zennelia.API.DB.Structs.EXCHANGE exFrom = positionFrom.Exchange();

				// Beschreibt die neu entstehende Datei im Projekt
                Zennelia.API.DB.Structs.EXCHANGE exTo = positionFrom.Exchange();
				exTo.PositionName = positionNameTo;
				exTo.ProjectName = this.Name;
				exTo.DataPath = this.DataPath;
				if (description!=null) exTo.Description = description;

				// Kopiert erst die Dateien...
				_errorCode = Zennelia.API.DB.Interface.Position.Copy(ref exFrom, ref exTo);

				if (_errorCode>0)
				{
					Position newPos = this.AddPosition(positionNameTo, prgKey);
                    if (newPos != null)
                    {
                        positionFrom.CopyFiles(newPos);
                    }
					if (notify) this.Update(true);
				}
				else
				{
					result = false;
				}
			}
			return result;
		}

		/// <summary>
		/// Verschiebt eine Position in dieses Projekt
		/// </summary>
		/// <param name="positionFrom">Das Ursprungselement</param>
		/// <param name="positionNameTo">Der Name des neuen Zielelements</param>
		/// <param name="notify">Gibt an, ob eine Notifizierung ausgelöst werden soll</param>
		/// <remarks>
		/// 15.01.05 Die Änderung wird nur ausgeführt, wenn das Zielelement noch
		///              nicht besteht
		/// </remarks>
		public bool Move(Position positionFrom, string positionNameTo, bool notify)
		{
			bool result = true;
			ushort prgKey = (ushort) positionFrom.PrgKey;
			Position dummyPos = this.Position(positionNameTo, prgKey);
			if (dummyPos==null)
			{
				// Beschreibt die Ursprungsdatei
                Zennelia.API.DB.Structs.EXCHANGE exFrom = positionFrom.Exchange();

				// Beschreibt die neu entstehende Datei im Projekt
                Zennelia.API.DB.Structs.EXCHANGE exTo = positionFrom.Exchange();
				exTo.ProjectName = this.Name;
				exTo.PositionName = positionNameTo;
				exTo.DataPath = this.DataPath;

				// Verschiebt erst die Dateien...
				_errorCode = Zennelia.API.DB.Interface.Position.Move(ref exFrom, ref exTo);

				if (_errorCode>0)
				{
					Position newPos = this.AddPosition(positionNameTo, prgKey);
                    if (newPos != null)
                    {
                        positionFrom.CopyFiles(newPos);
                    }
					positionFrom.Project.Remove(positionFrom);
					if (notify) 
					{
						this.Update(true);
						Project fromProject = positionFrom.Project;
						if (fromProject!=null) fromProject.Update(true);
					}
				}
				else
				{
					result = false;
				}
			}
			return result;
		}

		/// <summary>
		/// Bildet einen eindeutigen Positions-Namen aus einem Basisnamen
		/// </summary>
		/// <param name="positionFrom">Ein Basis-Objekt, aus dem der
		///   Positions-Name geschöpft wird</param>
		/// <returns>Einen eindeutigen Positions-Namen</returns>
		public string CreateUniqueName(Position positionFrom)
		{
			return CreateUniqueName(positionFrom.Name, (ushort) positionFrom.PrgKey);
		}

		/// <summary>
		/// Bildet einen eindeutigen Positions-Namen aus einem Basisnamen
		/// </summary>
		/// <param name="positionName">Der Name einer Ausgangsposition, aus der
		///   der eindeutige Positions-Name gebildet wird</param>
		/// <param name="programKey">Der Programmschlüssel der Positions-Name gebildet wird</param>
		/// <returns>Einen eindeutigen Positions-Namen</returns>
		/// <remarks>
		/// 16.01.05 Die Methode untersucht jetzt die neu gebildeten Positionsnamen
		///              und bildet so lange Namen, bis der Name eindeutig ist
		/// </remarks>
		public string CreateUniqueName(string positionName, ushort programKey)
		{
			int i = 1;
			int pos = positionName.LastIndexOf("(");
			if (pos>0) positionName = positionName.Substring(0, pos);
			string uniqueName = positionName;
			Position positionFrom = this.Position(positionName, programKey);
			while (positionFrom != null)
			{
				uniqueName = string.Format("{0}({1})", positionName, i.ToString());
				++i;
				positionFrom = this.Position(uniqueName, programKey);
			}
			return uniqueName;
		}

		public override string ToString()
		{
			return this.Name;
		}

		#region Eigenschaften
		/// <summary>
		/// Liest die Programmliste des Projektes
		/// </summary>
		public Zennelia.Common.ProgramList ProgramList
		{
			get
			{
				return _programList;
			}
		}

		/// <summary>
		/// Liest/schreibt das Programm-Datenverzeichnis des Projektes
		/// </summary>
		public string DataPath
		{
			get
			{
				return _basePath;
			}
			set
			{
				_basePath = value;
			}
		}

		/// <summary>
		/// Liest den Namen des Projektes
		/// </summary>
		public string Name
		{
			get
			{
				return _proInfo.Name; 
			}
			set
			{
				_proInfo.Name = value;
			}
		}

		/// <summary>
		/// Liest den vollständigen Pfad
		/// </summary>
		public string FilePath
		{
			get
			{
				return _fullPath;
			}
		}

		/// <summary>
		/// Liest den vollständigen Dateipfad 
		/// </summary>
		public string PathAndFile  
		{
			get
			{
				return _proInfo.Path; 
			}
		}

		/// <summary>
		/// Liest die Erstellungszeit des Projektes
		/// </summary>
		public System.DateTime CreateTime
		{
			get
			{
                return Zennelia.API.DB.Interface.DateTimeFromUnixTime(_proInfo.CreateTime);
			}
		}

		/// <summary>
		/// Liest/Schreibt die Anzahl Positionen
		/// </summary>
		public int CountPositions
		{
			get
			{
				return _proInfo.NumberOfPositions; 
			}
			set
			{
				_proInfo.NumberOfPositions = (short) value; 
			}
		}

		/// <summary>
		/// Liest die letzte Änderungzeit des Projektes
		/// </summary>
		public System.DateTime ChangeTime
		{
			get
			{
                return Zennelia.API.DB.Interface.DateTimeFromUnixTime(_proInfo.ChangeTime);
			}
		}

		
		/// <summary>
		/// Liest/schreibt den Statusbyte für die Kontrolle des Projektes
		/// </summary>
		public ushort Controler
		{
			get
			{
				return _proInfo.Ctrl; 
			}
			set
			{
				_proInfo.Ctrl = value; ;
			}
		}

		/// <summary>
		/// Liest/schreibt den Autor des Projektes
		/// </summary>
		public string Author
		{
			get
			{
				return _proInfo.Author; 
			}
			set
			{
				_proInfo.Author = value; 
			}
		}

		/// <summary>
		/// Liest das Passwort des Projektes
		/// </summary>
		public string Password
		{
			get
			{
				return _proInfo.Passwort; 
			}
		}

		/// <summary>
		/// Setzt/liest die Projekt-Detailinformationen des aktuellen Projektes
		/// </summary>
		/// <remarks>
		/// 15.01.05 Verwendet jetzt Methoden und Strukturen der API
		/// </remarks>
		public Zennelia.API.DB.Structs.ProjectRecord ProInfo
		{
			get
			{
				return _proInfo;
			}
			set
			{
				_proInfo = value;
				_fullPath = System.IO.Path.GetDirectoryName(_proInfo.Path) + System.IO.Path.DirectorySeparatorChar;
				_basePath = (this.Version>0) ? BasePath(_fullPath) : _fullPath;
			}
		}

		/// <summary>
		/// Liest/schreibt den Sperrzustand des Projektes
		/// </summary>
		public bool Locked
		{
			set
			{
				_locked = value;
			}
			get 
			{
				return _locked;
			}
		}
		#endregion Eigenschaften
		
		/// <summary>
		/// Teilt einen Projekpfad in ein Statusstring auf und gibt die Elemente als Array zurück
		/// </summary>
		public static string[] SplitPath(string fullPath)
		{
			string[] result = new string[2];
			char[] delimiter = { '\\', '/' };
			int lastIndex = fullPath.Length-1;
			if (fullPath.EndsWith("\\")) --lastIndex;
			int pos = fullPath.LastIndexOfAny(delimiter, lastIndex, fullPath.Length-1) + 1;
			result[0] = fullPath.Substring(0, pos);
			if (pos <= lastIndex)
			{
				result[1] = fullPath.Substring(pos, lastIndex-pos+1);
			}
			else
			{
				result[1] = "";
			}
			return result;
		}

		/// <summary>
		/// Liefert den Grundpfad eines Verzeichnisses
		/// </summary>
		private string BasePath(string fullPath)
		{
			char[] delimiter = { '\\', '/' };
			int lastIndex = fullPath.Length-1;
			if (fullPath.EndsWith("\\") || fullPath.EndsWith("/")) --lastIndex;
			int pos = fullPath.LastIndexOfAny(delimiter, lastIndex, fullPath.Length-1) + 1;
			return fullPath.Substring(0, pos);
		}

        public Zennelia.API.DB.Structs.EXCHANGE Exchange()
		{
            return new Zennelia.API.DB.Structs.EXCHANGE()
                {
                    DataPath = DataPath,
                    ProjectName = _proInfo.Name 
                };
		}

		/// <summary>
		/// Liest den Identifier des Projektes
		/// </summary>
		public string Ident
		{
			get
			{
				return _proInfo.Ident.ToString();
			}
		}

		/// <summary>
		/// Gibt eine Position zurück
		/// </summary>
		/// <param name="positionID">Der gesuchte Identifier</param>
		/// <param name="programKey">Der Programmschlüssel</param>
		/// <remarks>
		/// Initialisiert das Projekt, falls noch nicht geschehen
		/// </remarks>
		public Position Position(ushort positionID, ushort programKey)
		{
			if (!_read) Read(false);
			UInt64 ident = Zennelia.DB.Position.CreateIdent(positionID, programKey);
			return (Position) _positions[ident];
		}

		/// <summary>
		/// Gibt eine Position zurück
		/// </summary>
		/// <param name="name">Der Name der Position</param>
		/// <param name="programKey">Der Programmschlüssel</param>
		/// <remarks>
		/// Initialisiert das Projekt, falls noch nicht geschehen
		/// </remarks>
		public Position Position(string name, ushort programKey)
		{
			if (!_read) Read(false);
			foreach (Position position in _positions.GetValueList())
			{
				if (position.PrgKey == programKey)
					if (string.Compare(position.Name, name, true)==0)
						return position;
			}
			return null;
		}

		/// <summary>
		/// Gibt eine Position zurück
		/// </summary>
		/// <param name="ident">Der Identifier der gesuchten Position</param>
		/// <remarks>
		/// Initialisiert das Projekt, falls noch nicht geschehen
		/// </remarks>
		public Position Position(UInt64 ident)
		{
			if (!_read) Read(false);
			return (Position) _positions[ident];
		}

		/// <summary>
		/// Ermittelt, ob eine Position bereits in einem Projekt existiert
		/// </summary>
		/// <param name="dbPosition">Definiert eine Position</param>
		/// <remarks>
		/// 16.01.05 Überarbeitet, um die Positionen zutreffend zu vergleichen
		/// </remarks>
		public bool Exist(Position dbPosition)
		{
			if (Position(dbPosition.Name, (ushort) dbPosition.PrgKey)!=null)
			{
				return true;
			}
			return false;
		}

		/// <summary>
		/// Importiert eine Datei als Datenbank-Eintrag in das Projekt
		/// </summary>
		/// <param name="filePath">Definiert den Dateipfad der zu importierenden Quelldatei</param>
		/// <param name="positionName">Der Name der neuen Projektdbesetzung</param>
		/// <param name="program">Das Programm-Objekt, das diese Datei bearbeiten kann</param>
		/// <param name="notify">Gibt an, ob eine Notifizierung ausgelöst werden soll</param>
		/// <remarks>
		/// 16.01.05 Verwendet jetzt API-Methoden
		/// </remarks>
		public bool ImportFromFile(string filePath, string positionName, Zennelia.Common.FLProgram program, bool notify)
		{
			bool result = false;
            Zennelia.API.DB.Structs.EXCHANGE exchange = this.Exchange();
			exchange.ProgramName = program.Name;
			exchange.PositionName = positionName;
			exchange.TmpPath = Zennelia.Environment.TmpPath;
			exchange.TmpFile = filePath;

			int recordState = Zennelia.API.DB.Interface.Position.Import(ref exchange);
			if ( recordState >= 0 )
			{
				// Platziert den Satz
				Position dbPosition = this.AddPosition(exchange.PositionName, (ushort) program.Key);
				if (dbPosition!=null)
				{
					Notify.EventProject(this, Action.ProjectChanged);
					result = true;
				}
			}
			return result;
		}

		/// <summary>
		/// Gibt die Positionsliste des Projektes zurück
		/// </summary>
		public System.Collections.SortedList Positions
		{
			get
			{
				if (!_read) Read(false);
				return _positions;
			}
		}

		/// <summary>
		/// Gibt die Positionsliste des Projektes zurück
		/// </summary>
		public System.Collections.SortedList FilterPositions(short programKey)
		{
			if (!_read) Read(false);
			System.Collections.SortedList sortedList = new 
				System.Collections.SortedList();
			foreach (Position position in _positions.GetValueList())
			{
				if ((programKey==K_WILD) || (position.PrgKey == programKey))
				{
					sortedList[position.Ident] = position;
				}
			}
			return sortedList;
		}

		/// <summary>
		/// Benennt das Projekt auf einen neuen Namen um
		/// </summary>
		/// <param name="newName">Der neue Projektname</param>
		/// <remarks>
		/// 15.01.05 Die Änderung wird nur ausgeführt, wenn das betreffende Projekt
		///              noch nicht besteht
		/// </remarks>
		public bool Rename(string newName)
		{
            Zennelia.API.DB.Structs.EXCHANGE exFrom = Exchange();
            Zennelia.API.DB.Structs.EXCHANGE exTo = Exchange();
			exTo.ProjectName = newName;

            int result = Zennelia.API.DB.Interface.Project.Rename(ref exFrom, ref exTo);
			if (result>0)
			{
				Name = newName;
				return true;
			}
			return false;
		}

		/// <summary>
		/// Liest den Projektinhalt im DB-Format
		/// </summary>
		/// <param name="refresh"></param>
		/// <remarks>
		/// 16.01.05 Verwendet jetzt die API
		/// </remarks>
		private void Read(bool refresh)
		{
			short prgKey = K_WILD;
			if (System.IO.File.Exists(this.PathAndFile))
			{
				int count = refresh ? _positions.Count : 10;
				System.Collections.SortedList positions = new 
					System.Collections.SortedList(count);

                Zennelia.API.DB.PositionReader reader = new Zennelia.API.DB.PositionReader();
                reader.PrgKey = prgKey;
				if (reader.Open(this.PathAndFile, true))
				{
                    short recordState = reader.Read(-1);
					short programKey   = prgKey;
					while (recordState > 0)
					{
						if (prgKey==K_WILD)
						{
                            short group = 0, number = prgKey;
                            reader.GetKeys(ref group, ref number);
                            programKey = number;
						}
						UInt64 ident = Zennelia.DB.Position.CreateIdent(reader._record.Base.Id, (ushort) programKey);
						if ((refresh) && (_positions.ContainsKey(ident)))
						{
							Position position = _positions[ident] as Position;
							position.Record = reader._record;
							positions[ident] = position;
						}
						else if (ident!=0)
						{
							Position position = new Position(this, ref reader._record,
								(ushort) programKey);
							positions[ident] = position;
						}
						recordState = reader.ReadNext();
					}
					reader.Close();

					_positions = positions;
					_read = true;
				}
			}
		}

		/// <summary>
		/// Löscht eine Position aus der Datenbank-Bestandsdatei
		/// </summary>
		/// <param name="position">Definiert die Position, die gelöscht werden soll</param>
		/// <remarks>
		/// 16.01.05 Die API-Methoden verwenden, Bestände-Löschen untersuchen
		/// </remarks>
		public bool Delete(Position position)
		{
			bool result = true;
			if (_positions.Contains(position.Ident))
			{
				// Fehler beim Löschen?
                Zennelia.API.DB.Structs.EXCHANGE exchange = position.Exchange();
                _errorCode = Zennelia.API.DB.Interface.Position.Delete(ref exchange);
				if ( _errorCode>=0 ) result = Remove(position);
				else result=false;
			}
			return result;
		}

		/// <summary>
		/// Löscht eine Position aus der Datenbank-Bestandsdatei
		/// </summary>
		/// <param name="position">Definiert die Position, die gelöscht werden soll</param>
		/// <param name="notify">Gibt an, ob eine Notifizierung ausgelöst werden soll</param>
		/// <remarks>
		/// 16.01.05 Die API-Methoden verwenden, Bestände-Löschen untersuchen
		/// </remarks>
		public bool Delete(Position position, bool notify)
		{
			bool result = this.Delete(position);
			if (result)
			{
				if (notify) Notify.EventPosition(position,
					Action.PositionDelete);
			}			
			return result;
		}

		/// <summary>
		/// Entfernt die Datei einer Position aus der Projektdaten
		/// </summary>
		/// <remarks>
		/// 16.01.05 Die Datensätze im Datei-Dict müssen auch entfernt werden
		/// </remarks>
		public bool Remove(Position position)
		{
			if (_positions.Contains(position.Ident))
			{
				position.DeleteFiles();
				_positions.Remove(position.Ident);
				_proInfo.NumberOfPositions = (short) _positions.Count;
				return true;
			}
			return false;
		}

		/// <summary>
		/// Aktualisiert den aktuellen Zustand des Projektes
		/// </summary>
		public void Refresh(bool notify)
		{
			Read(true);
			if (notify) Notify.EventProject(this, Action.ProjectChanged);
		}

        /// <summary>
        /// Called, when the File Watcher sees a File Change.
        /// </summary>
        /// <param name="source">File Watcher</param>
        /// <param name="e">What happened</param>
        protected void OnProjectFileChanged(object source, FileSystemEventArgs e)
        {
            if (OnDBProjectChanged!=null)
            {
                OnDBProjectChanged(this, new EventArgs(Action.ProjectChanged, (Project) null));
            }
        }

		/// <summary>
		/// Aktualisiert die Projektstrukturinformationen
		/// </summary>
		public void Update(bool notify)
		{
			Zennelia.API.DB.Structs.EXCHANGE exchange = Exchange();
			_errorCode = Zennelia.API.DB.Interface.Project.GetProperty(ref exchange, ref _proInfo);
			if (notify) Notify.EventProject(this, 
				Action.ProjectChanged);
		}

		/// <summary>
		/// Aktualisiert alle informierten Objekte
		/// </summary>
		public void Changed()
		{
			Notify.EventProject(this, 
				Action.ProjectChanged);
		}
		
		/// <summary>
		/// Gibt die Version an
		/// </summary>
		public uint Version
		{
			get {return _proInfo.Version;}
		}
	}
}
