/*
 * Carries out the user commands on the positions of a project: copy, move, delete, duplicate,
 * lock, rename, export, property display and starting the position's program. The selection list
 * and the multi-selection flag are static, so all instances share them, and every constructor call
 * clears them. Copy, Move, Delete, Duplicate and Lock first call PrepareSelected, which falls back
 * to the single DBPosition when the list is empty. Copy and move then both run through DoProcess.
 * While _processing is set, assignments to DBPosition are ignored so the shared selection stays
 * stable, and CanCommand decides per Action whether a registered command may be used.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using C1.Win.C1Command;
using Zennelia;
using Zennelia.Common;
using Zennelia.DB;
using AlvaNo.Common.Dialog;
using AlvaNo.Common.Dialog.Property;
using AlvaNo.Common.Progress;


namespace AlvaNo.Common.Processor
{
	/// <summary>
	/// Objektklasse zur Verarbeitung von Positionen eines Projektes.
	/// Die Klasse enthält Methoden die von ListView.Commands oder
	/// FormMain.Command benutz werden.
    /// </summary>
    public class Position : ICommand
    {
        /// <summary>
        /// Gibt die Akktion an die auf dem Dokument ausgeführt werden soll.
        /// </summary>
        public enum Action
        {
            Copy,         // Kopieren
            Delete,       // Löschen
            Duplicate,    // Dublizieren
            Edit,         // Rechnen
            Export,       // Exportieren
            Lock,         // Sperren
            Move,         // Verschieben
            Rename,       // Umbenennen
            Property,     // Eigenschaften
        };
        /// <summary>
        /// Anzahl der aktiven Aktionen  
        /// </summary>
        const int                   COUNTACTION = 10;

        // Statische Felder, Eigenschaften


		/// <summary>
		/// Liste der durch Konstruktor angebenen FLPosition - Objekte 
		/// </summary>
		protected static ArrayList	_selected		= new ArrayList();
        /// <summary>
        /// Gibt an, ob mehrere Positionen ausgewählt wurden
        /// </summary>		
        protected static bool       _multiSelected  = false;

        // Felder und Eigenschaften für die Einzelverarbeitung


        /// <summary>
        /// Gibt an, ob ein gültiger Eintrag vorliegt
        /// </summary>
        protected bool              _valid;         // Markiert, ob Liste einen Eintrag enthälft -> alles gültig
		/// <summary>
		/// Daten-Element der Position
		/// </summary>
        protected Zennelia.DB.Position _dbPosition;
        /// <summary>
        /// Verwaltung der zugeordneten Kommandos
        /// </summary>
        protected CommandHolder     _commandHolder;
        /// <summary>
        /// Set while a copy, delete, lock or move loop runs, and while the Copy target dialog is
        /// open. The DBPosition setter ignores assignments during that time, so the shared
        /// selection is not cleared under the running loop.
        /// </summary>
        protected bool              _processing;

        /// <summary>
        /// String table resolved from this namespace plus ".Strings". It supplies the localized
        /// messages, titles and button texts looked up by key below.
        /// </summary>
        protected StringResource    _resource;
		
		
		#region Constructor/Destructor
		/// <summary>
		/// Erzeugt einen Kommandoprozessor der inaktiv ist.
		/// </summary>
		public Position() : this((Zennelia.DB.Position)null)
		{
		}
		/// <summary>
		/// Erzeugt ein Kommandoprozessor für den angebenen Zennelia.DB.Position-Eintrag
		/// </summary>
		/// <param name="dbPosition">Der Zennelia.DB.Position-Eintrag</param>
        public Position(Zennelia.DB.Position dbPosition)
        {
			// These static fields are shared with every other Position processor, so creating a
			// new processor resets their selection as well.
			_multiSelected  = false;
			_commandHolder  = new CommandHolder();
			_processing     = false;
            _selected.Clear();
            _dbPosition     = dbPosition;
            // _valid only records that a position was supplied. The selection list stays empty
            // until PrepareSelected or the Selected setter fills it.
            _valid          = dbPosition != null;
            //
            // Ressourcen
            //
            _resource       = new StringResource(typeof(Position).Namespace + ".Strings");
		}		
		#endregion

        #region Properties

        /// <summary>
        /// Gibt an ob für den übergebenen Zennelia.DB.Position - Eintrag eine oder mehrer Kommandos
        /// gültig sind.
        /// </summary>
        public bool Valid
        {
            get
            {
                return _valid;
            }
        }
        /// <summary>
        /// Der dem Kommando zugrunde liegende Zennelia.DB.Position - Eintrag. 
        /// </summary>
        public Zennelia.DB.Position DBPosition
        {
            get
            {
                return _dbPosition;
            }
            set
            {
                // While an operation runs, the assignment is dropped. Otherwise the new position
                // replaces any multi-selection, so Selected and MultiSelected must be set after
                // DBPosition, not before.
                if(!_processing)
                {
                    _multiSelected  = false;
                    _selected.Clear();
                    _dbPosition     = value;
                    _valid          = value != null;
                }
            }
        }
        /// <summary>
        /// Liste der Ausgewählten <see cref="Zennelia.DB.Position"/>-Einträge.
        /// Zumindest muss der <see cref="DBPosition"/> - Eintrag enthalten sein.
        /// </summary>
        public ArrayList Selected
        {
            get
            {
                return _selected;
            }
            set
            {
                // The list is kept by reference and becomes the static selection for all
                // instances. An empty list makes the processor invalid but leaves _dbPosition at
                // its previous value.
                _selected   = value;
                _valid      = _selected.Count > 0;
                if(_valid)
                {
                    // The first entry becomes the position used by single-item work such as
                    // Duplicate, Rename and Edit. The 'as' cast gives null if that entry is not a
                    // Zennelia.DB.Position.
                    _dbPosition     = _selected[0] as Zennelia.DB.Position;
                }
            }
        }
        #endregion

        #region Global virtual methods
        /// <summary>
        /// Ordnet der Aktion ein C1.Win.C1Command.Command zu
        /// <param name="action">Die zu ordnende Aktion</param>
        /// <param name="command">Zugeordnetes Command-Objekt</param>
        /// </summary>
        public virtual void CommandAdd(Action action, C1Command command) {
			// Stores the command in the holder under its Action key. The same collection is
			// exposed through Commands and refreshed by UpdateUI.
			_commandHolder.Add(action, command);
		}		
		/// <summary>
        /// Position in ein anderes Projekt kopieren
        /// </summary>
        /// <returns>Gibt an ob der Eintrag kopiert wurde</returns>
        public virtual bool Copy()
        {
            // A single DBPosition becomes a one-item selection here, so DoProcess handles one or
            // many positions with the same loop.
            if (PrepareSelected())
            {
                ProjectSelect projectSelect = new ProjectSelect();
                projectSelect.Text = "Zielprojekt wählen";
                projectSelect.ButtonOK.Text = _resource.GetString("BtnCopy");
                projectSelect.SetProjectList(MainFrame.ProjectList.List);
                // The project that owns the current position is removed from the list of targets.
                projectSelect.RemoveProject(DBPosition.Project);

                // Set before the modal dialog so the selection cannot be replaced while it is
                // open. DoProcess clears it on the OK path, and the assignment after the if clears
                // it on a cancel or when no project was chosen.
                _processing     = true;
                if (projectSelect.ShowDialog() == DialogResult.OK)
                {
                    Zennelia.DB.Project projectTo = projectSelect.Project;
                    if (projectTo != null)
                        return DoProcess(projectTo, false);
                }
                _processing     = false;
            }
            return false;
        }
        /// <summary>
        /// Kopiert den Eintrag in das angebene Projekt
        /// </summary>
        /// <param name="dbProjectTo">Zielprojekt</param>
        /// <returns>Gibt an, ob der Eintrag kopiert wurde</returns>
        public bool DoCopy(Zennelia.DB.Project dbProjectTo)
        {
            // Copies the selection without a target dialog and without calling PrepareSelected. If
            // the list is still empty, DoProcess returns false.
            return DoProcess(dbProjectTo, false);
        }
        /// <summary>
        /// Löscht die Position
        /// </summary>
        /// <returns>Gibt an ob der Eintrag gelöscht wurde</returns>
        public virtual bool Delete()
        {
            if (PrepareSelected())
            {
                string txtPositionDelete    = _resource.GetString("TxtPositionDelete");
                // Button2 (No) is the default, so pressing Enter does not delete.
                DialogResult  dlg = MessageBox.Show(txtPositionDelete, "AlvaNo", MessageBoxButtons.YesNo,
                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
                if (dlg == DialogResult.Yes)
                {
                    Cursor      lastCursor  = Cursor.Current;
                    Cursor.Current          = Cursors.WaitCursor;
                    //
                    Zennelia.DB.Position dbPosition   = _selected[0] as Zennelia.DB.Position;
                    // All deletions go through the project of the first selected entry, so every
                    // selected position is expected to belong to that project.
                    Zennelia.DB.Project dbProject     = dbPosition.Project;
                    int             notDelete  = 0;
                    //
                    _processing     = true;
                    // The second argument to Delete is true only for a single selection. With
                    // several positions it is false, and the project's Changed is called once
                    // after the loop instead.
                    for(int i = 0; i < _selected.Count; i++)
                    {
                        dbPosition  = (Zennelia.DB.Position)_selected[i];
                        // Locked positions are skipped and counted rather than deleted.
                        if (!dbPosition.Lock)
                        {
                            dbProject.Delete(dbPosition, !MultiSelected);
                        }
                        else
                        {
                            notDelete++;
                        }
                    }
                    if (MultiSelected)
                        dbPosition.Project.Changed();
                    Cursor.Current      = lastCursor;
                    // Example: three selected positions with one locked delete two and report 1.
                    // The method still returns true when entries were skipped.
                    if (notDelete > 0)
                    {
                        // The resource key itself contains the literal text {0}. The count is
                        // inserted into the string that the key returns.
                        txtPositionDelete   = String.Format(_resource.GetString("TxtPosition{0}NotDelted"), notDelete);
                        dlg = MessageBox.Show(txtPositionDelete, "AlvaNo", MessageBoxButtons.OK,
                            MessageBoxIcon.Error);
                    }
                    _processing     = false;
                    return true;
                }
            }
            return false;
        }
        /// <summary>
        /// Dublizieren des Positionseintrages.
        /// </summary>
        /// <returns>Eine Referenz auf den neuen Zennelia.DB.Position-Eintrag</returns>
        public virtual Zennelia.DB.Position Duplicate()
        {
            if (PrepareSelected())
            {
                // The dialog shows the current name and description and proposes a generated
                // unique name as the new name.
                RenameDialog dialog = new RenameDialog(EnumRename.Duplicate);
                dialog.CurrentName  = DBPosition.Name;
                dialog.NewName      = DBPosition.Project.CreateUniqueName(DBPosition);
                dialog.Description  = DBPosition.Description;
                if (dialog.ShowDialog() == DialogResult.OK)
                {
                    string      newName     = dialog.NewName;
                    // An empty name ends the method without a copy, returning null.
                    if (newName.Length > 0)
                    {
                        // Positions are identified by name together with program key, so both the
                        // clash check and the final lookup use the source's PrgKey.
                        ushort      prgKey  = (ushort)DBPosition.PrgKey;
                        Zennelia.DB.Project dbProject   = DBPosition.Project;
                        Zennelia.DB.Position dbPosition = dbProject.Position(newName, prgKey);
                        string      description = dialog.Description;
                        if (dbPosition == null)
                        {
                            // Copy only reports success, so the new position is looked up again by
                            // name and key. A failed copy falls through to null.
                            if (dbProject.Copy(DBPosition, newName, description, true))
                                return dbProject.Position(newName, prgKey);
                        }
                        //
                        // Position mit dem Namen existert bereits
                        //
                        else
                        {
                            // The key contains a literal {0}. The chosen name is formatted into
                            // the text it returns, and the method returns null.
                            string      txtPositionExist    = _resource.GetString("TxtPosition{0}Exist");
                            txtPositionExist                = String.Format(txtPositionExist, newName);
                            MessageBox.Show(txtPositionExist, "AlvaNo", 
                                MessageBoxButtons.OK, 
                                MessageBoxIcon.Information);
                        }                    
                    }
                }
            }
            return null;
        }
        /// <summary>
        /// Berechnen der Position
        /// </summary>
        public virtual bool Edit()
        {
			// The checks run in a fixed order: locked project, program not installed, program
			// already running, locked position. Only when all pass is the program started.
			if (_valid)
            {
                //
                // Name aktives Projekt für die Fehlermeldung
                //
                Zennelia.DB.Project dbProject      = DBPosition.Project;
                // This is the only path that returns false. Every other outcome, including those
                // that only show a message, returns true.
                if (dbProject != null && dbProject.Locked)
                {
                    string  message = string.Format("Der Projektpfad hat mehr als 99 Zeichen.\nDas Programm kann nicht gestartet werden.");
                    MessageBox.Show(message, "AlvaNo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
					return false;
                }
                // A position without an assigned program does nothing and returns true.
                Zennelia.Common.FLProgram flp = DBPosition.Program;
                if ((flp != null))
                {
                    if (!flp.Exist)
                    {
                        string message  = string.Format("Das Programm {0} ist nicht installiert!", flp.Name);
                        MessageBox.Show(message, "AlvaNo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    }
                    else if (flp.IsExecute)
                    {
                        string message  = _resource.GetString("TxtProgram{0}Execute");
                        MessageBox.Show(String.Format(message, flp.Name), "AlvaNo", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                    else if (DBPosition.Lock)
                    {
                        MessageBox.Show(_resource.GetString("TxtPositionLocked"), "AlvaNo", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                    else
                    {
                        DBPosition.ExecuteProgram(false);
						return true;
                    }
                }
            }
			return true;
        }
        /// <summary>
        /// Ändern des Sperrstatus der Position
        /// </summary>
        /// <param name="locked">true if locked</param>
        public virtual bool Lock(bool locked)
        {
            // Applies the lock state to each selected entry. As in Delete, the second argument is
            // true only for a single selection, and multiple entries lead to one Changed call
            // afterwards.
            if (PrepareSelected())
            {
                Zennelia.DB.Position dbPosition   = null;
                //
                _processing     = true;
                for (int i = 0; i < _selected.Count; i++)
                {
                    dbPosition  = (Zennelia.DB.Position)_selected[i];
                    dbPosition.SetLock(locked, !MultiSelected);
                }
                // dbPosition holds the last processed entry here, and its project is notified.
                if (MultiSelected && dbPosition != null)
                {
                    dbPosition.Project.Changed();
                }
                _processing     = false;
            }
            // Returns _valid, not whether any lock state was actually changed.
            return _valid;
        }
        /// <summary>
        /// Position in ein anderes Projekt verschieben
        /// </summary>
        /// <returns>Gibt an ob der Eintrag verschoben wurde</returns>
        public virtual bool Move()
        {
            // Unlike Copy, _processing is not set while the target dialog is open. DoProcess sets
            // it for the move itself.
            if (PrepareSelected())
            {
                ProjectSelect projectSelect = new ProjectSelect();
                projectSelect.ButtonOK.Text = _resource.GetString("BtnMove");
                projectSelect.SetProjectList(MainFrame.ProjectList.List);
                projectSelect.RemoveProject(DBPosition.Project);
                projectSelect.Text = "Zielprojekt wählen";
                if (projectSelect.ShowDialog() == DialogResult.OK)
                {
                    Zennelia.DB.Project projectTo = projectSelect.Project;
                    if (projectTo != null)
                    {
                        // Returns true as soon as a target project was chosen, whatever DoProcess
                        // reports.
                        DoProcess(projectTo, true);
                        return true;
                    }
                }
            }
            return false;
        }
        /// <summary>
        /// Verschiebt den Eintrag in das angebene Projekt
        /// </summary>
        /// <param name="dbProjectTo">Zielprojekt</param>
        /// <returns>Gibt an, ob der Eintrag verschoben wurde</returns>
        public bool DoMove(Zennelia.DB.Project dbProjectTo)
        {
            // Moves the current selection without a dialog. An empty selection makes DoProcess
            // return false.
            return DoProcess(dbProjectTo, true);		
        }
        /// <summary>
        /// Verarbeiten der Liste
        /// <param name="dbProjectTo">Zielprojekt</param>
        /// <param name="move">true Bei Move, false bei Copy</param>
        /// </summary>
        private bool DoProcess(Zennelia.DB.Project dbProjectTo, bool move)
        {
            // Needs a target and a non-empty selection. Otherwise nothing happens and false is
            // returned.
            if (dbProjectTo != null && _selected.Count > 0)
            {
                _processing     = true;
                bool        result      = true;
                bool        abort       = false;
                Zennelia.DB.Project dbProjectFrom = null;
                // One confirmation dialog is reused for every name clash in the loop.
                PositionConfirm positionCopy   = new PositionConfirm();
                //
                foreach (Zennelia.DB.Position  dbPositionFrom in _selected)
                {   
                    DialogResult dlgResult  = DialogResult.OK;
                    string      targetName  = dbPositionFrom.Name;
                    // A clash is a target position with the same name and program key. A unique
                    // name is then proposed and the dialog decides. Without a clash the original
                    // name is kept and dlgResult stays OK.
                    if(dbProjectTo.Position(targetName, (ushort)dbPositionFrom.PrgKey) != null)
                    {
                        positionCopy.SetExistName(targetName);
                        targetName  = dbProjectTo.CreateUniqueName(dbPositionFrom);
                        positionCopy.SetReplaceName(targetName);
                        dlgResult   = positionCopy.ShowDialog();
                    }
                    // The source project is taken from the first selected entry. It is refreshed
                    // after a move.
                    if(dbProjectFrom == null)
                        dbProjectFrom = dbPositionFrom.Project;
                    // OK copies or moves under targetName, and Abort ends the whole loop. Any
                    // other dialog result, such as Cancel, only skips this position.
                    switch(dlgResult)
                    {
                        case DialogResult.OK:
                            if(move)
                            {
                                // A failure sets result to false, but the loop continues with the
                                // remaining positions.
                                if (!dbProjectTo.Move(dbPositionFrom, targetName, false))
                                    result          = false;
                            }
                            else
                            {
                                if (!dbProjectTo.Copy(dbPositionFrom, targetName, false))
                                    result          = false;                            
                            }
                            break;
                        case DialogResult.Abort:
                            abort   = true;
                            break;
                    }
                    if(abort)
                        break;
                }
                // One error message after the loop covers all failed entries.
                if (!result)
                {
                    string r    = move ? "TxtPositionNoCopy" : "TxtPositionNoCopy";
                    MessageBox.Show(_resource.GetString(r), "AlvaNo", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                //
                dbProjectTo.Update(true);
                if(move && dbProjectFrom != null)
                    dbProjectFrom.Update(true);
                _processing     = false;
                return true;
            }
            return false;
        }
        /// <summary>
        /// Umbenennen der Position
        /// </summary>
        public virtual bool Rename()
        {
            // Works on DBPosition alone, not on the selection list.
            if (_valid)
            {
                RenameDialog dialog = new RenameDialog(EnumRename.Position);
                dialog.CurrentName  = DBPosition.Name;
                dialog.Description  = DBPosition.Description;
                dialog.NewName      = DBPosition.Name;
                //
                // Über Prüfung des neuen Positions-Namens
                //
                dialog.ValidateName +=new AlvaNo.Common.Dialog.RenameDialog.ValidateNameEvent(positionRename_ValidateName);
                if (dialog.ShowDialog() == DialogResult.OK && dialog.NewName.Length > 0)
                {
                    // A failed rename shows an error but still returns true. False means the
                    // processor was invalid, the dialog was cancelled or the name was empty.
                    if(!DBPosition.Rename(dialog.NewName, dialog.Description, true))
                    {
                        string txtPositionNoRename   = _resource.GetString("TxtPositionNoRename");
                        MessageBox.Show(txtPositionNoRename, "AlvaNo", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                    return true;
                }
            }
            return false;
        }
        /// <summary>
        /// Exportieren der Position 
        /// </summary>
        /// <returns>Gibt an ob der Datensatz exportiert wurde.</returns>
        public virtual bool Export(EnumDest destination)
        {
            if (_valid)
            {
                // Mail hands the position to the mail dialog. Disk opens the save dialog at the
                // root of drive A:. Any other destination starts in the last export directory from
                // the profile, with the temporary path as default.
                switch(destination)
                {
                    case EnumDest.Mail:
                        SendMail();
                        break;
                    case EnumDest.Disk:
                        Export(@"A:\", false);
                        break;
                    default:
                        string  path    = MainFrame.Profile.Load("Path", "Export", Zennelia.Environment.TmpPath);
                        Export(path, true);
                        break;
                }
            }
            return false;
        }
        private bool Export(string path, bool save)
        {
            bool        result      = false;
            //
            SaveFileDialog      saveDialog  = new SaveFileDialog();   
            // The exchange structure supplies the position name for the suggested file name, with
            // characters that are invalid in file names removed.
            Zennelia.API.DB.Structs.EXCHANGE  exchange    = DBPosition.Exchange();
            saveDialog.Title          = _resource.GetString("TtlPositionExport");
            saveDialog.InitialDirectory   = path;
            saveDialog.DefaultExt     = ".FLPOS";
            saveDialog.Filter         = _resource.GetString("FltPosExport");
            saveDialog.FileName       = Helper.RemoveInvalidChars(exchange.PositionName);
            saveDialog.CheckFileExists= false;
            // 
            if (saveDialog.ShowDialog() == DialogResult.OK)
            {
                // CreateCompressed writes the archive. The chosen directory is saved to the
                // profile whether or not that succeeded, so the next export starts there.
                result  = DBPosition.CreateCompressed(saveDialog.FileName);
                //
                MainFrame.Profile.Save("Path", "Export", System.IO.Path.GetDirectoryName(saveDialog.FileName), false);
            }
            return result;
        }
        private bool SendMail()
        {
            if (_valid)
            {
                // The mail dialog gets the position and sends only on OK, using the main frame's
                // window handle.
                SendMail    dialog      = new SendMail();
                dialog.DBPosition       = DBPosition;
                if(dialog.ShowDialog() == DialogResult.OK)
                    dialog.Send(ViewPage.MainFrame.Handle);
            }
            return false;
        }
        private bool PrepareSelected()
        {
            // Fills an empty selection with the single DBPosition and keeps a list already set
            // through Selected. Example: after the constructor with one position the list is
            // empty, so the first call adds that position and returns true.
            if (_valid && _selected.Count == 0 && _dbPosition != null)
            {
                _selected.Add(_dbPosition);
            }
            return _selected.Count > 0;
        }
        /// <summary>
        /// Eigenschaften der Anwendung
        /// </summary>
        /// <returns></returns>
        public virtual bool ShowProperty()
        {
            if (_valid)
            {
                Zennelia.DB.Position dbPosition   = DBPosition;
                // The large program icon for the dialog is looked up by the position's program
                // key.
                Image           image       = MainFrame.ProgramList.ImageLarge(dbPosition.PrgKey);
                //
                AlvaNo.Common.Dialog.Property.Position  propertyPosition   = new AlvaNo.Common.Dialog.Property.Position(dbPosition, image, true);
                // Changes are written back only on OK. The method returns true for any valid
                // processor.
                if (propertyPosition.ShowDialog() == DialogResult.OK)
                {
                    propertyPosition.UpdatePosition(dbPosition);
                }
                return true;
            }
            return false;
        }
        #endregion

        #region Interface ICommandable
        /// <summary>
        /// Gibt die Liste der Kommandos, die die Klasse bearbeitet, zurück oder:
        /// setzt die Liste der zu bearbeitenden Kommandos neu.
        /// </summary>
        public System.Collections.SortedList Commands 
		{			
			get
			{
				// Reading and replacing the command list both go to the command holder.
				return _commandHolder.Commands;
			}
			set
			{
				_commandHolder.Commands = value;
			}
		}
		
        /// <summary>
        /// Aktualisiert den Status aller verarbeiteten Kommandoobjekte  
        /// </summary>
		public void UpdateUI() {
			_commandHolder.UpdateUI(this);
		}

        /// <summary>
        /// Überprüft, ob ein Kommando in einer bestimmte Objektsituation gültig ist und
        /// ob das Kommando angeklickt werden darf.
        /// </summary>
        /// <param name="command">Das zu überprüfende Kommando</param>
        /// <param name="key">Darf entweder <see cref="Action"/> enthalten.</param>
        /// <returns>true wenn ein Kommando gültig ist oder false wenn nicht </returns>
        public virtual bool CanCommand(C1Command command, object key)
        {
            // The key must be a boxed Action. Any other type throws InvalidCastException at this
            // cast.
            Action     action     = (Action)key;
            // An invalid processor disables every action. Copy and Lock stay enabled for any valid
            // selection, Delete and Move depend on the lock of DBPosition, Duplicate, Export and
            // Property need a single selection, and Edit and Rename need both.
            bool        valid       = Valid;
            //
            if(valid)
            {
                switch (action)
                {
                    case Action.Copy:
                        break;
                    case Action.Delete:
                        // Only DBPosition, the first selected entry, is checked for the lock, not
                        // the other entries of a multi-selection.
                        valid       = !DBPosition.Lock;
                        break;
                    case Action.Duplicate:
                        valid       = !_multiSelected;
                        break;
                    case Action.Edit:
                        valid       = !DBPosition.Lock && !_multiSelected;
                        break;
                    case Action.Export:
                        valid       = !_multiSelected;
                        break;
                    case Action.Lock:
                        break;
                    case Action.Move:
                        valid       = !DBPosition.Lock;
                        break;
                    case Action.Rename:
                        valid       = !DBPosition.Lock && !_multiSelected;
                        break;
                    case Action.Property:
                        valid       = !_multiSelected;
                        break;
                }
            }
            //
            return valid;
        }
        #endregion

        public bool MultiSelected
        {
            get
            {
                return _multiSelected;
            }
            set
            {
                // Setting the flag leaves the selection list unchanged. It controls CanCommand and
                // the per-item argument in Delete and Lock.
                _multiSelected  = value;
            }
        }


        private void positionRename_ValidateName(object sender, ValidateEventArgs e)
        {
            //
            // Eingabe der Projektnamens muss min ein Zeichen sein bzw durch Space beschreibbar
            //
            string newName  = e.Name;
            // Only leading spaces are removed: "  Wall" becomes "Wall". Trailing spaces stay, and
            // a name made only of spaces is rejected.
            string pName    = newName.TrimStart(' ');
            if(pName.Length < 1)
            {
                MessageBox.Show("Der Positionsname muss mindestens aus einem Zeichen bestehen\nund darf nicht ausschliesslich Leerzeichen enthalten !", "Fehler");
                e.Valid     = false;
                return;
            }
            Zennelia.DB.Project dbProject  = DBPosition.Project;
            // The clash check is skipped when the trimmed name equals the current name ignoring
            // case, so a change of letter case alone is allowed. Otherwise any position with that
            // name and program key blocks the rename.
            if (string.Compare(DBPosition.Name, pName, true) != 0 && dbProject.Position(pName, (ushort)DBPosition.PrgKey) != null)
            {
                MessageBox.Show("Eine Position mit diesem Namen existiert bereits\nGeben Sie einen anderen Namen ein !", "Fehler");
                e.Valid     = false;
                return;
            }
            // The trimmed name is handed back through the event arguments.
            e.Name  = pName;
        }
    }
}
