/*
 * Manages the project list view: the user creates, converts, deletes, removes, adds, copies,
 * moves, renames and opens projects, and runs batch work over lists of positions. The outer
 * Controller holds two processors. The Project processor acts on the current project and reaches
 * the document controller through its _document field, which Open fills in. The Position processor
 * starts new positions. The three batch jobs (export, insert into the document, recalculate) share
 * one pattern: the UI thread clears the shared _failedList and queues a worker on the thread pool.
 * It then blocks in a modal busy dialog that the worker updates and ends, and finally lists any
 * failed positions in a dialog.
 */
namespace AlvaNo.Projects
{
	using System;
	using System.Windows.Forms;
	using Zennelia.DB;
	using AlvaNo.Common;

	#region class Controller
	// -------------------------------------------------
	// class Controller
	// -------------------------------------------------
	public class Controller : Common.Controller
	{
		#region private fields
		private Zennelia.DB.Position _dbPosition;
		private ProgramExecute _execute;
		private AlvaNo.Projects.Controls.PanelProjects _panelProjects;
		/// <summary>
		/// Failed positions from the latest batch run. The list is created on first use with
		/// capacity 5 and cleared at the start of each run. The pool worker fills it, and the UI
		/// thread reads it only after the busy dialog has closed.
		/// </summary>
		private System.Collections.ArrayList _failedList;
		/// <summary>
		/// Output format for ExportPositions. It is stored here because the pool worker gets only
		/// the busy dialog as its argument. DoExportPosition reads it for the ini entry and for the
		/// output folder name.
		/// </summary>
		private string _format;
		private Controller.Position _positionProcessor;
		private Controller.Project _projectProcessor;
		/// <summary>
		/// These delegate types let ShowMessage and ShowFaild call themselves again on the UI
		/// thread through Control.Invoke when a pool thread calls them.
		/// </summary>
		private delegate void ShowMessageDelegate(string message, string caption);
		private delegate void ShowFaildDelegate(System.Collections.ArrayList failed, string message, string caption);
		#endregion
		#region public constructor
		// --------------------------------------------------
		public Controller(AlvaNo.Common.ViewPage page) : base(page)
		// --------------------------------------------------
		{
			// The page must be this namespace's ViewPage. With any other page the as-cast gives
			// null, and the next line throws.
			ViewPage viewPage = page as ViewPage;
			_panelProjects = viewPage.PanelProjects;
			_dbPosition = null;
			_projectProcessor = new Controller.Project();
			_positionProcessor = new Controller.Position();
			_failedList = null;
			_format = null;
			_execute = new ProgramExecute(null);
		}
		#endregion
		#region public properties
		public Controller.Position CmdPosition
		{
			// --------------------------------------------------
			get { return _positionProcessor; }
			// --------------------------------------------------
		}
		public Controller.Project CmdProject
		{
			// --------------------------------------------------
			get { return _projectProcessor; }
			// --------------------------------------------------
		}

		#endregion
		#region public methods
		// --------------------------------------------------
		public override void Open()
		// --------------------------------------------------
		{
			// This looks up the document view page. When it exists, the project processor gets
			// that page's controller, so that Delete, Rename, New and RemoveProject can close or
			// open the document. Those methods use _document without a null check, so this must
			// run before them.
			AlvaNo.Common.ViewPage page = ViewManager.PageFromType(typeof(AlvaNo.Document.ViewPage));
			if (page != null)
			{
				_projectProcessor._document =  (AlvaNo.Document.Controller) page.Controller;
			} //if( page != null)
		}

		// --------------------------------------------------
		public override void Close()
		// --------------------------------------------------
		{
			// Stores the current project under this page's profile section, in the child
			// "Project". The child is created if it is missing.
			Zennelia.Common.XmlSection xmlSectionRoot = MainFrame.Profile.Select(ViewPage.Name);
			Zennelia.Common.XmlSection xmlSection = xmlSectionRoot.AssureChild("Project");
			
			// Clears the section before writing, so a stale name and path from an earlier session
			// are not left behind when no project is selected.
			xmlSection.RemoveAll();

			Zennelia.DB.Project dbProject = _projectProcessor.DBProject;

			if( dbProject != null)
			{
				xmlSection.AppendChild("Name", dbProject.Name);
				xmlSection.AppendChild("Path", dbProject.FilePath);
			} // if( dbProject != null)
		}
		// --------------------------------------------------
		public void ConvertProjects()
		// --------------------------------------------------
		{
			// The splash screen is hidden before the wizard so that it cannot cover the modal
			// dialog.
			MainFrame.HideSplash();

			Common.Dialog.ConvertWizard convertWizard = new  AlvaNo.Common.Dialog.ConvertWizard();
			convertWizard.SearchPath = Zennelia.Environment.DataPath;

			// The project list is reloaded only when the wizard ends with OK. On a cancel nothing
			// is refreshed.
			if( convertWizard.ShowDialog(ViewPage) == DialogResult.OK)
			{
				AlvaNo.MainFrame.ProjectList.Refresh(true);
			} // if( convertWizard.ShowDialog(ViewPage) == DialogResult.OK)

		}
		// --------------------------------------------------
		public void SendMail()
		// --------------------------------------------------
		{
			// Without a selected project nothing happens.
			Zennelia.DB.Project dbProject = CmdProject.DBProject;

			if( dbProject != null)
			{
				AlvaNo.Common.Dialog.SendMail sendMail = new AlvaNo.Common.Dialog.SendMail();
				sendMail.DBProject = dbProject;

				if( sendMail.ShowDialog() == DialogResult.OK)
				{

					// Send receives the main window handle, so the mail runs with the main frame
					// as its owner.
					sendMail.Send(Common.Controller.MainFrame.Handle);
				} // if( sendMail.ShowDialog() == DialogResult.OK)
			} // if( dbProject != null)
		}
		#endregion
		#region private methods

		// --------------------------------------------------
		public bool ExportPositions(System.Collections.ArrayList positionList, string format)
		// --------------------------------------------------
		{
			// Each batch run starts with an empty failed list. The same ArrayList instance is kept
			// between runs.
			if( _failedList == null)
			{
				_failedList = new System.Collections.ArrayList(5);
			} // if( _failedList = null)
			else
			{
				_failedList.Clear();
			} // if( _failedList != null)

			// The format must be set before the worker is queued, because the worker reads it from
			// the field.
			_format = format;

			AlvaNo.Common.Dialog.ProgessBusy progessBusy = new AlvaNo.Common.Dialog.ProgessBusy();
			progessBusy.UserData = positionList;

			// The worker runs on a pool thread, and the busy dialog is its only argument, with the
			// positions in UserData.
			System.Threading.ThreadPool.QueueUserWorkItem( new System.Threading.WaitCallback(DoExportPosition), progessBusy );
			// ShowDialog keeps the UI thread in a modal loop until the dialog closes. The worker
			// calls End on the dialog when it finishes. _failedList is read only after this
			// returns.
			progessBusy.ShowDialog();

			if( _failedList.Count > 0)
			{
				string message = string.Format( "Es konnten {0} Positionen nicht Exportiert werden.\n" +
					"Ursache ist, dass manche Programme den Silentmodus\n" + 
					"nicht unterstützen", _failedList.Count.ToString());

				ShowFaild( _failedList, message, "Positionsliste");
			} // if(_failedList.Count > 0)

			// It returns true even when positions failed. Failures are shown only through the
			// failed dialog.
			return true;
		}

		// --------------------------------------------------
		public void DoExportPosition(object callBack)
		// --------------------------------------------------
		{
			AlvaNo.Common.Dialog.ProgessBusy dialogBusy = callBack as Common.Dialog.ProgessBusy;
			System.Collections.ArrayList positionList = dialogBusy.UserData as System.Collections.ArrayList;
			AlvaNo.Document.Controller documentController  = ViewManager.DocumentController;

			// Database events are turned off for the whole batch and turned on again after the
			// loop.
			DBEvents.Enabled = false;
			dialogBusy.Begin();

			string count = positionList.Count.ToString();
			Zennelia.Common.IniFile iniFile = new Zennelia.Common.IniFile();
			Zennelia.Common.IniSection iniSectionOutput = new  Zennelia.Common.IniSection("OUTPUT");

			// Two entries are added in this order, so FileName sits at index 1. The Replace call
			// in the loop depends on that index.
			iniSectionOutput.Add( "Format", _format);
			iniSectionOutput.Add( "FileName", "");

			// The output folder is the executable path followed by the format name and a
			// backslash. It is created when it is missing.
			string outPath = Zennelia.Environment.ExePath + _format + @"\";

			if( !System.IO.Directory.Exists(outPath) )
			{
				System.IO.Directory.CreateDirectory(outPath);
			}

			iniFile.Add( iniSectionOutput);

			for( int i = 0; i < positionList.Count; i++)
			{
				// An abort ends the loop at the next position. The events are still turned on
				// again and the dialog is still ended below.
				if( dialogBusy.IsAborting)
				{
					break;
				} // if( postionUpdate.IsAborting)

				Zennelia.DB.Position dbPosition  = positionList[i] as Zennelia.DB.Position;



				dialogBusy.Info = string.Format( 
					"Position {0} von {1}\n" +
					"Die Nexusausgaben für die Position {2}:{3} werden erzeugt\n",
					i+1, count, dbPosition.Program.Name, dbPosition.Name) +
					"Dies kann je nach Position einige Zeit dauern";

				// The program is looked up by the position's PrgKey in the main frame's program
				// list.
				Zennelia.Common.FLProgram flProgram = AlvaNo.MainFrame.ProgramList[dbPosition.PrgKey];

				// A position whose program is missing, or whose program has bit 0 of Control
				// clear, is not run and is recorded as failed.
				if( flProgram == null || (flProgram.Control & 0x1) == 0)
				{
					_failedList.Add(dbPosition);
				} // if( flProgram == null || ((flProgram.Control & 0x1) == 0)
				else
				{
					try
					{
						Zennelia.DB.Project dbProject = dbPosition.Project;
						iniFile.ProjectPath = dbProject.DataPath;
						iniFile.PositionName = dbPosition.Name;
						iniFile.ProjectName = dbProject.Name;

						// Invalid characters are removed from the position name before it becomes
						// part of the output file name. For example, a position named A gives
						// outPath + "A.txt".
						string outFile = outPath + Zennelia.Common.Helper.RemoveInvalidChars(dbPosition.Name) + ".txt";

						// This overwrites the FileName entry at index 1 in the one shared section,
						// so each run of the program sees only the current position's output file.
						iniSectionOutput.Replace( 1, "FileName", outFile);
						// The program is run with the ini file that now holds this position's
						// project path, position name, project name and output file.
						flProgram.Execute( iniFile, true, true);

					}
					catch( System.Threading.ThreadAbortException)
					{
						// Any exception from running one position, a thread abort included, marks
						// only that position as failed, and the loop goes on.
						_failedList.Add(dbPosition);
					}
					catch(System.Exception)
					{
						_failedList.Add(dbPosition);
					}
				} // if( flProgram == null || ((flProgram.Control & 0x1) == 0)
			} // for int i = 0; i < positionList.Count; i++)


			DBEvents.Enabled = true;
			dialogBusy.End();

		}

		// --------------------------------------------------
		public bool DocumentInsert(System.Collections.ArrayList positionList)
		// --------------------------------------------------
		{
			// Without an open document view nothing is inserted, and false is returned.
			AlvaNo.Document.Controller documentController = ViewManager.DocumentController;

			if( documentController == null)
			{
				return false;
			} // if( documentController == null)

			// Only the first position decides which project the document opens. The list must not
			// be empty.
			Zennelia.DB.Position dbPosition = positionList[0] as Zennelia.DB.Position;
			Zennelia.DB.Project dbPositionProject = dbPosition.Project;

			// The document opens the first position's project only when that project exists and
			// has a nonzero Version. If opening fails, the user is told and nothing is inserted.
			if( dbPositionProject != null && dbPositionProject.Version > 0 &&  !documentController.OpenProject(dbPositionProject) )
			{
				System.Windows.Forms.MessageBox.Show("Das Projekt " + dbPositionProject.Name + " kann nicht geöffnet werden !");
				return false;
			} // if( dbPositionProject != null && dbPositionProject.Version > 0 && debProject =! postionUpdate.ActiveProject )


			if( _failedList == null)
			{
				_failedList = new System.Collections.ArrayList(5);
			} // if( _failedList = null)
			else
			{
				_failedList.Clear();
			} // if( _failedList != null)


			AlvaNo.Common.Dialog.ProgessBusy progessBusy = new AlvaNo.Common.Dialog.ProgessBusy();
			progessBusy.UserData = positionList;

			// This uses the same worker and modal-dialog pattern as ExportPositions, with
			// DoCreatePosition as the worker.
			System.Threading.ThreadPool.QueueUserWorkItem( new System.Threading.WaitCallback(DoCreatePosition), progessBusy );
			progessBusy.ShowDialog();


			if( _failedList.Count > 0)
			{
				string message = string.Format( "Es konnten {0} Positionen nicht\n" +
					"in ins Dokument aufgenommen werden.\n" + 
					"Diese Positionen einzeln starten und abspeichern\n" + 
					"Danach ins Dokument einfügen", _failedList.Count.ToString());

				ShowFaild( _failedList, message, "Positionsliste");
			} // if(_failedList.Count > 0)

			return true;
		}

		// --------------------------------------------------
		public void DoCreatePosition(object callBack)
		// --------------------------------------------------
		{
			AlvaNo.Common.Dialog.ProgessBusy dialogBusy = callBack as Common.Dialog.ProgessBusy;
			System.Collections.ArrayList positionList = dialogBusy.UserData as System.Collections.ArrayList;
			AlvaNo.Document.Controller documentController  = ViewManager.DocumentController;

			DBEvents.Enabled = false;

			string count = positionList.Count.ToString();
			// With showError false, each failure below goes into _failedList and is reported in
			// one dialog at the end, instead of one message box per position.
			bool showError = false;

			for( int i = 0; i < positionList.Count; i++)
			{
				if( dialogBusy.IsAborting)
				{
					break;
				} // if( postionUpdate.IsAborting)

				Zennelia.DB.Position dbPosition  = positionList[i] as Zennelia.DB.Position;

				dialogBusy.Info = string.Format( 
					"Position {0} von {1}\n" +
					"Die Ausgaben für die Position {2}:{3} werden erzeugt\n",
					i+1, count, dbPosition.Program.Name, dbPosition.Name) +
					"Dies kann je nach Position einige Zeit dauern";


				if( documentController != null)
				{
					// The first attempt inserts the position's existing output (second argument
					// false). Only when that fails does the code try to run the program.
					if( !documentController.CreatePosition( dbPosition, false) )
					{
						Zennelia.Common.FLProgram flProgram = AlvaNo.MainFrame.ProgramList[dbPosition.PrgKey];

						// A missing program or one that is already running cannot produce output,
						// so the position counts as failed.
						if( flProgram == null)
						{
							if( showError)
							{
								ShowMessage( "Das für die Ausgabe der Position " + dbPosition.Name + 
											 " notwendige Programm ist nicht installiert !", "Fehler");

							} // if( showError)
							else
							{
								_failedList.Add(dbPosition);
							} // if( !showError)
						} // if( flProgram == null)
						else if( flProgram.IsExecute)
						{
							if( showError)
							{
								ShowMessage( "Die Ausgabe für die Position " + dbPosition.Name + 
											 " kann nicht erzeugt werden\n" + 
											 "weil das Program " + flProgram.Name + " bereits läuft !", "Fehler");
							} // if( showError)
							else
							{
								_failedList.Add(dbPosition);
							} // if( !showError)
						} // if( flProgram.IsExecute)
						else
						{

							try
							{
								Zennelia.DB.Project dbProject = dbPosition.Project;
								// After the program has run, the second CreatePosition call
								// (argument true) retries the insert. A failure here is also
								// recorded as failed.
								flProgram.Execute( dbProject.DataPath, dbProject.Name, dbPosition.Name, true, true);

								if( !documentController.CreatePosition( dbPosition, true))
								{
									if( showError)
									{
										ShowMessage( "Die Ausgabe für die Position " + dbPosition.Name + 
											" kann nicht erzeugt werden", "Interner Fehler");
									} // if( showError)
									else
									{
										_failedList.Add(dbPosition);
									} // if( !showError)
								} // if( !createPosition( dbPosition, true))
							}
							catch( System.Threading.ThreadAbortException)
							{
								_failedList.Add(dbPosition);
							}
							catch(System.Exception)
							{
								_failedList.Add(dbPosition);
							}

						} // if( !inProgram.IsExecute)

					} // if( !documentController.CreatePosition( dbPosition, false) )

					// The pages are reflowed after each position, whether or not the insert
					// worked.
					documentController.ReflowPages();

				} // if( documentController != null)
			} // for int i = 0; i < positionList.Count; i++)

			// One ProjectChanged notification is sent for the document's project after the loop,
			// because database events are off during the batch.
			Zennelia.DB.Notify.EventProject(documentController.Project.DBProject, Zennelia.DB.Action.ProjectChanged);

			DBEvents.Enabled = true;
			dialogBusy.End();
		}

		// --------------------------------------------------
		public void Calculate(System.Collections.ArrayList positionList )
		// --------------------------------------------------
		{
			// Reading index 0 means an empty list throws here, before any worker is queued.
			Zennelia.DB.Position dbPosition = positionList[0] as Zennelia.DB.Position;

			if( _failedList == null)
			{
				_failedList = new System.Collections.ArrayList(5);
			} // if( _failedList = null)
			else
			{
				_failedList.Clear();
			} // if( _failedList != null)


			AlvaNo.Common.Dialog.ProgessBusy progessBusy = new AlvaNo.Common.Dialog.ProgessBusy();
			progessBusy.UserData = positionList;

			// This uses the same worker and modal-dialog pattern as the other batch jobs, with
			// DoCalculate as the worker.
			System.Threading.ThreadPool.QueueUserWorkItem( new System.Threading.WaitCallback(DoCalculate), progessBusy );
			progessBusy.ShowDialog();

			if( _failedList.Count > 0)
			{
				string message = string.Format( "Es konnten {0} Positionen nicht\n" +
					"neu gerechnet werden.\n", _failedList.Count.ToString());

				ShowFaild( _failedList, message, "Positionsliste");
			} // if(_failedList.Count > 0)

		}

		// --------------------------------------------------
		public void DoCalculate(object callBack)
		// --------------------------------------------------
		{
			AlvaNo.Common.Dialog.ProgessBusy dialogBusy = callBack as Common.Dialog.ProgessBusy;
			System.Collections.ArrayList positionList = dialogBusy.UserData as System.Collections.ArrayList;
			AlvaNo.Document.Controller documentController  = ViewManager.DocumentController;

			string count = positionList.Count.ToString();

			for( int i = 0; i < positionList.Count; i++)
			{
				// An abort returns at once. Unlike the other workers, this one then skips End on
				// the dialog.
				if( dialogBusy.IsAborting)
				{
					return;
				} // if( postionUpdate.IsAborting)

				Zennelia.DB.Position dbPosition  = positionList[i] as Zennelia.DB.Position;

				dialogBusy.Info = string.Format( 
					"Position {0} von {1}\n" +
					"Die Ausgaben für die Position {2}:{3} werden erzeugt\n",
					i+1, count, dbPosition.Program.Name, dbPosition.Name) +
					"Dies kann je nach Position einige Zeit dauern";

				try
				{
					// When no program is found, flProgram is null, and Execute throws. The catch
					// below then records the position as failed.
					Zennelia.Common.FLProgram flProgram = AlvaNo.MainFrame.ProgramList[dbPosition.PrgKey];
					Zennelia.DB.Project dbProject = dbPosition.Project;
					flProgram.Execute( dbProject.DataPath, dbProject.Name, dbPosition.Name, true, true);
				}
				catch( System.Threading.ThreadAbortException)
				{
					_failedList.Add(dbPosition);
				}
				catch(System.Exception)
				{
					_failedList.Add(dbPosition);
				}
			} // for int i = 0; i < positionList.Count; i++)

			dialogBusy.End();
		}

		// --------------------------------------------------
		private void ShowMessage( string message, string caption)
		// --------------------------------------------------
		{
			// A call from a pool worker is sent to the UI thread through Invoke, which waits until
			// the message box has been closed.
			if( ViewPage.InvokeRequired)
			{
				ShowMessageDelegate showMessage = new ShowMessageDelegate(ShowMessage);
				ViewPage.Invoke( showMessage, new object[] { message, caption}); 
			} // if if( ViewPage.InvokeRequired)
			else
			{
				System.Windows.Forms.MessageBox.Show( message, caption);
			} // if(!ViewPage.InvokeRequired)
		}

		// --------------------------------------------------
		private void ShowFaild( System.Collections.ArrayList failed, string message, string caption)
		// --------------------------------------------------
		{
			// The failed-list dialog is shown on the UI thread, whichever thread calls this.
			if( ViewPage.InvokeRequired)
			{
				ShowFaildDelegate showFaild = new ShowFaildDelegate(ShowFaild);
				ViewPage.Invoke( showFaild, new object[] { failed, message, caption}); 
			} // if if( ViewPage.InvokeRequired)
			else
			{
				AlvaNo.Projects.Dialog.ProjectList projectList = new AlvaNo.Projects.Dialog.ProjectList();
				projectList.Message = message;
				projectList.Title = caption;
					
				ListBox listBox = projectList.ListBox;

				// Each failed position is listed as its name followed by the name of its program.
				foreach( Zennelia.DB.Position dbPosition in failed)
				{
					listBox.Items.Add( dbPosition.Name + "  Program: " + dbPosition.Program.Name);
				} // foreach( Position dbPositionItem in failed)
					
				projectList.ShowDialog();

			} // if(!ViewPage.InvokeRequired)
		}

		#endregion

		#region public funktions/methods
		// --------------------------------------------------
		public Zennelia.DB.Project DBProject
		// --------------------------------------------------
		{
			get { return _projectProcessor.DBProject; }
			// Setting the project also makes it the view manager's active project, when a view
			// manager exists.
			set 
			{ 
				_projectProcessor.DBProject = value; 
				if( MainFrame.ViewManager != null)
				{
					MainFrame.ViewManager.ActiveProject = value;
				} // if( ViewManager != null)
			}
		}
		// --------------------------------------------------
		public Zennelia.DB.Position DBPosition
		// --------------------------------------------------
		{
			get { return _positionProcessor.DBPosition; }
			set 
			{ 
				_positionProcessor.DBPosition = value; 
			}
		}

		// --------------------------------------------------
		public new ViewPage ViewPage
		// --------------------------------------------------
		{
			// This hides the base property and returns the page cast to this namespace's ViewPage.
			get { return (ViewPage) base.ViewPage; }
		}

		#region Processor Project
		// --------------------------------------------------
		public class Project : AlvaNo.Common.Processor.Project
		// --------------------------------------------------
		{
			#region public field
			/// <summary>
			/// The document controller, set by the outer controller's Open. Delete, Rename,
			/// RemoveProject and New use it.
			/// </summary>
			public AlvaNo.Document.Controller _document;
			#endregion

			#region public funktions/methods

			// --------------------------------------------------
			public bool New()
			// --------------------------------------------------
			{
				bool applyChanges = false;
				// The start folder is the last path saved in the profile, with the data path as
				// the default. When a project is active, its data path is used instead.
				string path = MainFrame.Profile.Load( "Path", "Project", Zennelia.Environment.DataPath);

				Zennelia.DB.Project dbProject = _document.ViewManager.ActiveProject;
				if( dbProject != null)
				{
					path =  dbProject.DataPath;
				} // if( dbudProject == null)
				
				AlvaNo.Common.Dialog.ProjectNew  projectNew = new  AlvaNo.Common.Dialog.ProjectNew();
				projectNew.ProjectList = MainFrame.ProjectList;
				projectNew.Path = path;
				projectNew.ProjectName = "";
				projectNew.Autor = System.Environment.UserName;

				// The name must be longer than one character. A one-character or empty name is
				// handled like a cancel.
				if( projectNew.ShowDialog() == DialogResult.OK
					&& projectNew.ProjectName.Length > 1)
				{
					path = projectNew.Path;

					// Creation is tried only when the chosen folder exists. The path is saved to
					// the profile only in that case.
					bool newSucceeded = System.IO.Directory.Exists(path);

					if( newSucceeded)
					{
						MainFrame.Profile.Save( "Path", "Project", projectNew.Path, false);
						newSucceeded = MainFrame.ProjectList.New( projectNew.Path, projectNew.ProjectName, projectNew.Autor);
					} // if( newSucceeded)

					if( !newSucceeded)
					{
						System.Windows.Forms.MessageBox.Show( "Das Projekt " + projectNew.ProjectName + " konnte nicht angelegt werden", "Fehler");
					} // if( !converting)

					// This is true whenever the dialog was accepted with a valid name, even if
					// creating the project failed and an error was shown.
					applyChanges = true;
				} // if( projectNew.ShowDialog() == DialogResult.OK

				return applyChanges;
			}

			// --------------------------------------------------
			public bool Convert()
			// --------------------------------------------------
			{
				bool applyChanges = false;

				// Valid comes from the base processor. Without a valid project no dialog is shown,
				// and false is returned.
				if( Valid)
				{
					string message = string.Format( "Soll das Projekt \"{0}\" wirklich konvertiert werden ?\n" + 
						"( Orginaldateien bleiben erhalten )", _dbProject.Name);

					// The second button (No) is the default, so pressing Enter does not start the
					// conversion.
					DialogResult result = System.Windows.Forms.MessageBox.Show( message,
						"AlvaNo", MessageBoxButtons.YesNo, MessageBoxIcon.Warning,  MessageBoxDefaultButton.Button2);

					if( result == DialogResult.Yes)
					{
						if( !MainFrame.ProjectList.Convert( DBProject, DBProject.DataPath) )
						{
							System.Windows.Forms.MessageBox.Show( 
								"Die FL-Datenverwaltung konnte das Projekt nicht in die Projekliste einfügen", "Interner Fehler");
						}
						else
						{
							applyChanges = true;
						} // if( !convertResult)
					} // if( MessageBox.Show( message ...)
				} // if( Valid)

				return applyChanges;
			}

			// --------------------------------------------------
			public bool Delete()
			// --------------------------------------------------
			{
				if( Valid)
				{
					// This gets the project open in the document, or null when none is open. It
					// decides the warning text and whether the document must be closed first.
					Zennelia.DB.Project dbDocumentProject =  (_document.Project != null) ? _document.Project.DBProject : null;
					
					string message;

					if( dbDocumentProject == _dbProject)
					{
						message = string.Format( "Das Projekt \"{0}\" ist das aktive Dokument,\n" +
							"Soll es trotzdem inklusive Inhalt komplett gelöscht werden ?", _dbProject.Name);
					} // if( _documentProject == _dbProject)
					else
					{
						message = string.Format( "Das Projekt \"{0}\" ist nicht leer,\n" +
							"Soll es trotzdem inklusive Inhalt komplett gelöscht werden ?", _dbProject.Name);
					} // if( _documentProject != _dbProject)

					DialogResult result = System.Windows.Forms.MessageBox.Show( message,
						"AlvaNo", MessageBoxButtons.YesNo, MessageBoxIcon.Warning,  MessageBoxDefaultButton.Button2);

					if( result == DialogResult.Yes)
					{
						// The document is closed before the project is deleted while it is still
						// showing that project.
						if( dbDocumentProject == _dbProject)
						{
							_document.CloseProject();
						} // if( _documentProject == _dbProject)

						MainFrame.ProjectList.Delete( _dbProject);

						// It returns true after the user confirms, whatever the project list's
						// Delete call gave back.
						return true;
					} // if( result == DialogResult.Yes)
				} // if( Valid)

				return false;	// dosen't change
			}

			// --------------------------------------------------
			public bool Remove()
			// --------------------------------------------------
			{
				bool removed = false;

				if( Valid)
				{
					string message = string.Format( "Soll das Projekt \"{0}\" aus der Projekliste gelöscht werden ?\n" +
						"( Dateien bleiben erhalten )", _dbProject.Name);

					DialogResult result = System.Windows.Forms.MessageBox.Show( message,
						"AlvaNo", MessageBoxButtons.YesNo, MessageBoxIcon.Warning,  MessageBoxDefaultButton.Button2);

					if( result == DialogResult.Yes)
					{
						// Only the list entry is removed. RemoveProject closes the document first
						// when it shows this project.
						removed = RemoveProject( _dbProject);
					} // if( result == DialogResult.Yes)

				} // if( Valid)

				return removed;
			}

			// --------------------------------------------------
			public void AddSelected()
			// --------------------------------------------------
			{
				// The start folder is the profile's saved path, or the data path as the default.
				// It is overridden by the selected project's data path.
				string path = MainFrame.Profile.Load( "Path", "Project", Zennelia.Environment.DataPath);

				if( _dbProject != null)
				{
					path =  _dbProject.DataPath;
				} // if( _dbProject != null)

				AlvaNo.Projects.Dialog.ProjectAdd dlg = new AlvaNo.Projects.Dialog.ProjectAdd();
				dlg.InitialDirectory = path;

				if( dlg.ShowDialog() == DialogResult.OK) 
				{
					int count = dlg.ProjectCount;
					System.Collections.ArrayList projectList = new System.Collections.ArrayList(10);

					path = dlg.InitialDirectory;

					MainFrame.Profile.Save( "Path", "Project", path, false);

					for( int i = 0; i < count; i++)
					{
						if( dlg.ProjectSelected(i))
						{
							string projPath = dlg.ProjectPath(i);
							// Each selected project is stored as its path, a newline and its name.
							// DoAddProjects splits this again at the newline, for example a path
							// "dir" and a name "P" become "dir\nP".
							string projectAdd =  projPath + "\n" + dlg.ProjectName(i);
							projectList.Add(projectAdd);
						} // if( dlg.ProjectSelected(i))
					} // for int i = 0; i < count; i++

					DialogResult dialogResult = DialogResult.OK;

					// When nothing is selected, no worker runs and the list is not refreshed.
					if( projectList.Count > 0)
					{
						// Events stay off while the worker adds projects. After the dialog they
						// are turned on again, and the list is refreshed once.
						DBEvents.Enabled = false;

						AlvaNo.Common.Dialog.ProgressSingle progessSingle =
							new AlvaNo.Common.Dialog.ProgressSingle();

						progessSingle.Text = "Projekte aktivieren";
						progessSingle.SetRange( 0, projectList.Count);
						// Abort is disabled until the worker has started. DoAddProjects turns it
						// on as its first step.
						progessSingle.EnableAbort(false);

						System.Threading.ThreadPool.QueueUserWorkItem( 
							new System.Threading.WaitCallback(DoAddProjects), 
							new object[] { progessSingle, projectList });


						// The dialog result comes from the worker's End call. A result other than
						// OK means that at least one AddExisting call failed.
						dialogResult = progessSingle.ShowDialog();

						if( dialogResult != DialogResult.OK)
						{
							System.Windows.Forms.MessageBox.Show(
								"Es konnten nicht alle Projekte in\n" +
								"die Projektliste aufgenommen werden.", "AlvaNo",
								MessageBoxButtons.OK, MessageBoxIcon.Information);
						} // if( dialogResult != DialogResult.OK)

						DBEvents.Enabled = true;
						MainFrame.ProjectList.Refresh(true);
			
					} // if( projectList.Count > 0)
				} // if( dlg.ShowDialog() == DialogResult.OK) 
			}


			// --------------------------------------------------
			private void DoAddProjects(object argObject)
			// --------------------------------------------------
			{
				object[] arguments = argObject as object[];

				AlvaNo.Common.Dialog.ProgressSingle progess = arguments[0] as AlvaNo.Common.Dialog.ProgressSingle;
				System.Collections.ArrayList projectList = arguments[1] as System.Collections.ArrayList;
				Zennelia.DB.ProjectList dbProjectList = AlvaNo.MainFrame.ProjectList;
				bool resultAll = true;

				// The queued argument is an object array in the order dialog, then list. The
				// indexes 0 and 1 above depend on that order.
				progess.EnableAbort(true);

				foreach( string projPath in projectList)
				{
					if( progess.IsAborting)
					{
						break;
					} // if( progesss.IsAborting)

					// result[0] is the project path and result[1] is the project name, from the
					// format built in AddSelected.
					string[] result = projPath.Split('\n');

					progess.SetInfoText( string.Format("Projekt {0} in die Projektliste aufnehmen", result[1]));
					bool resultAdd = dbProjectList.AddExisting( result[0], result[1]);

					if( !resultAdd)
					{
						resultAll = false;
					} // if( !resultAdd)

					progess.Increment(1);
				} // foreach( stringstring projPath in projectList)

				// The dialog ends with false if any add failed, even when the others succeeded.
				progess.End(resultAll);
			}

			// --------------------------------------------------
			public void Copy()
			// --------------------------------------------------
			{
				if( _valid)
				{
					// The dialog is filled from the project's exchange struct. Source and target
					// start with the same path, name and author, so the user edits only the
					// target.
					Zennelia.API.DB.Structs.EXCHANGE exchange = _dbProject.Exchange();

					AlvaNo.Common.Dialog.ProjectCopy  projectCopy = new AlvaNo.Common.Dialog.ProjectCopy( true);
					projectCopy.Text = "Zielprojekt wählen";
					projectCopy.PathFrom = exchange.DataPath;
					projectCopy.NameFrom = exchange.ProjectName;
					projectCopy.AutorFrom = exchange.Author;
					projectCopy.PathTo = exchange.DataPath;
					projectCopy.NameTo = exchange.ProjectName;
					projectCopy.AutorTo = exchange.Author;

					if( projectCopy.ShowDialog() == DialogResult.OK)
					{
						bool result;
						result = MainFrame.ProjectList.CopyTo( _dbProject, projectCopy.PathTo, projectCopy.NameTo, projectCopy.AutorTo);
						
						if( !result)
						{
							System.Windows.Forms.MessageBox.Show( "Interner Fehler\nDas Projekt konnte nicht kopiert werden!", "Fehler");
						} // if( !result)
					} // if( localForm.ShowDialog() == DialogResult.OK)

					// The dialog is disposed after use, whether the copy ran or not.
					projectCopy.Dispose();

				} // if( _valid)
			}

			// --------------------------------------------------
			public void Move()
			// --------------------------------------------------
			{
				if( _valid)
				{
					AlvaNo.Common.Dialog.ProjectCopy  projectCopy = new AlvaNo.Common.Dialog.ProjectCopy( false);
					projectCopy.PathFrom =  _dbProject.DataPath;
					projectCopy.NameFrom = _dbProject.Name;
					projectCopy.AutorFrom = _dbProject.Author;
					projectCopy.PathTo =  _dbProject.DataPath;
					projectCopy.NameTo = _dbProject.Name;
					projectCopy.AutorTo = _dbProject.Author;

					if( projectCopy.ShowDialog() == DialogResult.OK)
					{
						// The constructor argument false marks this dialog as the move variant.
						// The project list moves the project to the chosen target.
						MainFrame.ProjectList.Move( _dbProject, projectCopy.PathTo, projectCopy.NameTo, projectCopy.AutorTo);
					} // if( localForm.ShowDialog() == DialogResult.OK)

					projectCopy.Dispose();
				} // if( _valid)
			}


			// --------------------------------------------------
			public bool Open()
			// --------------------------------------------------
			{
				bool applyChanges = true;

				// The document opens the project only when there is a document controller, the
				// processor is valid and the project's Version is not 0. Otherwise false is
				// returned. The result of OpenProject is not checked.
				if( _document != null && _valid && _dbProject.Version != 0)
				{
					_document.OpenProject(_dbProject);
				} // if( _document != null && isValid && (_dbProject.Version != 0)
				else
				{
					applyChanges = false;
				}

				return applyChanges;
			}

			// --------------------------------------------------
			public void Property()
			// --------------------------------------------------
			{
				if( Valid)
				{
					AlvaNo.Common.Dialog.Property.Project projectProperty = new  AlvaNo.Common.Dialog.Property.Project( _dbProject);
					projectProperty.ShowDialog();
				}
			}

			// --------------------------------------------------
			public bool Rename()
			// --------------------------------------------------
			{
				bool rename = false;

				// The rename dialog starts with the current name in both fields. An accepted empty
				// name is ignored.
				AlvaNo.Common.Dialog.RenameDialog renameDlg =  new AlvaNo.Common.Dialog.RenameDialog( AlvaNo.Common.Dialog.EnumRename.Project);
				renameDlg.Text = "Projekt umbenennen";
				renameDlg.CurrentName = _dbProject.Name;
				renameDlg.NewName = _dbProject.Name;

				if( renameDlg.ShowDialog() == DialogResult.OK && renameDlg.NewName.Length > 0)
				{
					// The document is closed before the rename when it shows this project.
					if(  _document.Project != null && _document.Project.DBProject == _dbProject)
					{
						_document.CloseProject();
					} // if( _documentProject == _dbProject)
					
					rename = _dbProject.Rename( renameDlg.NewName );
					
					if( rename)
					{
						// A successful rename is announced through a ProjectRename notification so
						// that other views can update.
						Zennelia.DB.Notify.EventProject( _dbProject, Zennelia.DB.Action.ProjectRename);
					} // if( rename)
					else
					{
						System.Windows.Forms.MessageBox.Show( "Das Projekt konnte nicht umbenannt werden !", "Interner Fehler");
					} // if(! rename)
				} // if( renameDlg.ShowDialog() == DialogResult.OK && renameDlg.NewName.Length > 0)

				return rename;
			}
			#endregion

			#region private funktions/methods
			// --------------------------------------------------
			private bool RemoveProject( Zennelia.DB.Project dbProject)
			// --------------------------------------------------
			{
				// It compares against the processor's _dbProject, so it closes the document only
				// when the project shown there is the current one.
				Zennelia.DB.Project dbDocumentProject =  (_document.Project != null) ? _document.Project.DBProject : null;

				if( dbDocumentProject == _dbProject)
				{
					_document.CloseProject();
				} // if( _documentProject == _dbProject)
				
				return  MainFrame.ProjectList.Remove(dbProject);
			}
			#endregion
		}
		#endregion
		#region Processor Position
		// --------------------------------------------------
		public class Position : AlvaNo.Common.Processor.Position
		// --------------------------------------------------
		{
			#region public funktions/methods
			// --------------------------------------------------
			public bool New( Zennelia.DB.Project dbProject, Zennelia.DB.Position dbPosition)
			// --------------------------------------------------
			{
				bool applyChanges = false;

				if( dbProject != null)
				{
					// A locked project gets only a warning. The message gives a project path
					// longer than 99 characters as the reason.
					if( dbProject.Locked)
					{
						string message = string.Format( 
							"Der Projektpfad hat mehr als 99 Zeichen.\n"+
							"Eine neue Position kann nicht angelegt werden.");
						System.Windows.Forms.MessageBox.Show( message, "AlvaNo",   MessageBoxButtons.OK, MessageBoxIcon.Warning);
					} // if( dbProject.Locked)
					else
					{
						AlvaNo.Common.Dialog.PositionStartNew positionStartNew = new  AlvaNo.Common.Dialog.PositionStartNew();

						// When a position is given, its program is preselected in the dialog.
						if( dbPosition != null)
						{
							positionStartNew.Selected =  dbPosition.Program;
						} // if( dbPosition != null)

						if( positionStartNew.ShowDialog() == DialogResult.OK)
						{
							Zennelia.Common.FLProgram selected = positionStartNew.Selected;
			

							// Unless the dialog asks only to create, the program is started for
							// the project with a null position name and both flags false.
							if( !positionStartNew.CreateOnly )
							{
								selected.Execute( dbProject.DataPath, dbProject.Name, null, false, false);
							} // if( !applyNew.CreateOnly )
				
							// This is true whenever the dialog is accepted, whether the program
							// was started or not.
							applyChanges = true;
						} // if( positionStartNew.ShowDialog() == DialogResult.OK)
					} // if( !dbProject.Locked)
				} //if( dbProject != null)

				return applyChanges;
			}
			#endregion
		}
		#endregion
	} // public class Controller : AlvaNo.Common.Controller
		#endregion
}
#endregion
