using System;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using System.Threading;
using System.IO;

namespace AlvaNo.Projects.Dialog
{
	/// <summary>
	/// Dialog um vorhandene Projekte hinzuzufügen.
	/// </summary>
	public class ProjectAdd : System.Windows.Forms.Form
	{
		#region Private Member

		private const int _colSelect		= 0;
		private const int _colVersion		= 1;
		private const int _colName			= 2;
		private const int _colPath			= 3;

		private int _countHiddenProjekts	= 0;
		private int _countSkippedDirectories = 0;		// subdirectories that could not be read
		private int _version				= -1;				// start all projekts
		private Zennelia.DB.ProjectList _projectList;
		private ArrayList _pathList;

		private C1.Win.C1FlexGrid.C1FlexGrid _listProjects;
		private System.Windows.Forms.Label _labelPath;
		private System.Windows.Forms.Button _buttonCancel;
		private System.Windows.Forms.Button _buttonOk;
		private System.Windows.Forms.Label _labelTitel;
		private System.Windows.Forms.CheckBox _checkSubDirectories;
		private Zennelia.Controls.PathSelect _selectPath;
		private System.Windows.Forms.ComboBox _comboVersion;
		private System.ComponentModel.Container components = null;

		#endregion Private Member

		#region Constructors and Initialize

		/// <summary>
		/// Konstruktion initialisiert den Dialog
		/// </summary>
		public ProjectAdd()
		{
			InitializeComponent();

			_pathList			= new ArrayList();
			_selectPath.AddFilter("FLProjekt_\\d\\d\\d\\d-\\d\\d-\\d\\d-", true, true);

			_projectList		= MainFrame.ProjectList;
			_comboVersion.Text	= (string) _comboVersion.Items[0];
			_countHiddenProjekts = 0;
		}	// Kon

		/// <summary>
		/// Alle verwendeten Resourcen freigeben
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}   // Dispose

		/// <summary>
		/// Setze für alle Vontrole die Texte, Schriftart und die Position fest.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources		= new System.ComponentModel.ComponentResourceManager(typeof(ProjectAdd));

			this._listProjects					= new C1.Win.C1FlexGrid.C1FlexGrid();
			this._labelPath						= new System.Windows.Forms.Label();
			this._buttonCancel					= new System.Windows.Forms.Button();
			this._buttonOk						= new System.Windows.Forms.Button();
			this._labelTitel					= new System.Windows.Forms.Label();
			this._checkSubDirectories			= new System.Windows.Forms.CheckBox();
			this._selectPath					= new Zennelia.Controls.PathSelect();
			this._comboVersion					= new System.Windows.Forms.ComboBox();
			
			((System.ComponentModel.ISupportInitialize)(this._listProjects)).BeginInit();
			this.SuspendLayout();
			// 
			// _listProjects
			// 
			resources.ApplyResources(this._listProjects, "_listProjects");
			this._listProjects.ExtendLastCol = true;
			this._listProjects.Name = "_listProjects";
			this._listProjects.Rows.Count = 1;
			this._listProjects.Rows.DefaultSize = 17;
			this._listProjects.AfterEdit += new C1.Win.C1FlexGrid.RowColEventHandler(this._listProjects_AfterEdit);
			// 
			// _labelPath
			// 
			resources.ApplyResources(this._labelPath, "_labelPath");
			this._labelPath.Name = "_labelPath";
			// 
			// _buttonCancel
			// 
			resources.ApplyResources(this._buttonCancel, "_buttonCancel");
			this._buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this._buttonCancel.Name = "_buttonCancel";
			// 
			// _buttonOk
			// 
			resources.ApplyResources(this._buttonOk, "_buttonOk");
			this._buttonOk.DialogResult = System.Windows.Forms.DialogResult.OK;
			this._buttonOk.Name = "_buttonOk";
			this._buttonOk.Click += new System.EventHandler(this._buttonOk_Click);
			// 
			// _labelTitel
			// 
			resources.ApplyResources(this._labelTitel, "_labelTitel");
			this._labelTitel.Name = "_labelTitel";
			// 
			// _checkSubDirectories
			// 
			resources.ApplyResources(this._checkSubDirectories, "_checkSubDirectories");
			this._checkSubDirectories.Name = "_checkSubDirectories";
			this._checkSubDirectories.CheckStateChanged += new System.EventHandler(this._checkSubDirectories_CheckStateChanged);
			// 
			// _selectPath
			// 
			resources.ApplyResources(this._selectPath, "_selectPath");
			this._selectPath.Name = "_selectPath";
			this._selectPath.SelectedLocation = "\\";

			this._selectPath.OnPathSelected += new Zennelia.Controls.PathSelect.PathSelected(this._selectPath_OnPathSelected);

			// 
			// _comboVersion
			// 
			this._comboVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			resources.ApplyResources(this._comboVersion, "_comboVersion");
			this._comboVersion.Items.AddRange(new object[] {
																	resources.GetString("_comboVersion.Items"),
																	resources.GetString("_comboVersion.Items1"),
																	resources.GetString("_comboVersion.Items2")});
			this._comboVersion.Name = "_comboVersion";
			// 
			// ProjectAdd
			// 
			resources.ApplyResources(this, "$this");
			this.CancelButton = this._buttonCancel;
			this.Controls.Add(this._comboVersion);
			this.Controls.Add(this._selectPath);
			this.Controls.Add(this._checkSubDirectories);
			this.Controls.Add(this._labelTitel);
			this.Controls.Add(this._buttonCancel);
			this.Controls.Add(this._buttonOk);
			this.Controls.Add(this._labelPath);
			this.Controls.Add(this._listProjects);
			this.Name = "ProjectAdd";
			((System.ComponentModel.ISupportInitialize)(this._listProjects)).EndInit();
			this.ResumeLayout(false);
		}


		#endregion Constructors and Initialize

		#region Properties and Functions

		/// <summary>
		/// Initial Dirctory for project Search
		/// </summary>
		public string InitialDirectory
		{
			get
			{
				return _selectPath.SelectedLocation;
			}
			set
			{
				_selectPath.SelectedLocation = value;
			}
		}

		/// <summary>
		/// Number of projects was not shown, because the path to long
		/// </summary>
		public int CountHiddenProjects
		{
			get
			{
				return _countHiddenProjekts;
			}
		}	// CountHiddenProjects

		/// <summary>
		/// Return path for project index
		/// </summary>
		/// <param name="index">project index</param>
		/// <returns></returns>
		public string ProjectPath (int index)
		{
			index ++;
			if (index > 0 && index < _listProjects.Rows.Count)
			{
				return _listProjects.Rows[index].UserData as string;
			}
			return null;
		}	// ProjectPath

		/// <summary>
		/// Return Name for project index
		/// </summary>
		/// <param name="index">project index</param>
		/// <returns></returns>
		public string ProjectName (int index)
		{
			index ++;
			if (index > 0 && index < _listProjects.Rows.Count)
			{
				return _listProjects[index, 2] as string;
			}
			return null;
		}	// ProjectName


		/// <summary>
		/// Return if project is selected
		/// </summary>
		/// <param name="index">project index</param>
		/// <returns></returns>
		public bool ProjectSelected (int index)
		{
			index ++;
			if (index > 0 && index < _listProjects.Rows.Count)
			{
				return (bool) _listProjects[index, 0];
			}
			return false;
		}	// ProjectSelected


		/// <summary>
		/// Return Projektversion 0 DOS or 1 for Windows
		/// </summary>
		/// <param name="index"></param>
		/// <returns></returns>
		public int ProjectVersion (int index)
		{
			index ++;
			if (index > 0 && index < _listProjects.Rows.Count)
			{
				return (int) _listProjects[index, 1];
			}
			return -1;
		}	// ProjectVersion


		/// <summary>
		/// Es werden nur Projekte angezeigt und zurückgegeben, deren Namen nicht 
		/// in der Projektliste vorkommen.
		/// </summary>
		public int ProjectCount
		{
			get
			{
				return _listProjects.Rows.Count -1;
			}
		}	// WprojectCount


		/// <summary>
		/// Erstellen der Projektliste in der Tabelle und ggf in der Projektliste.
		/// </summary>
		private void CreateProjectList (string pathSelected)
		{
			_version = -1;
			if (_comboVersion.Text == (string) _comboVersion.Items[1])
				_version = 0;
			else if ( _comboVersion.Text == (string) _comboVersion.Items[2])
				_version = 1;

			Common.Dialog.ProgessBusy progress = new Common.Dialog.ProgessBusy();
			progress.Title = "Verzeichnisse werden durchsucht .... ";
			progress.UserData = pathSelected;

			ThreadPool.QueueUserWorkItem(new WaitCallback(this.DoSearchProjects), progress);
			progress.ShowDialog();

			if (progress.DialogResult == DialogResult.OK)
			{
				_listProjects.Rows.RemoveRange(1, _listProjects.Rows.Count -1);

				for ( int i=0; i<_pathList.Count; i++)
				{
					Zennelia.API.DB.Structs.ProjectRecord record = (Zennelia.API.DB.Structs.ProjectRecord) _pathList[i];
					C1.Win.C1FlexGrid.Row row = _listProjects.Rows.Add();

					row.UserData		= record.Path;
					_listProjects[row.Index, 0] = false;
					_listProjects[row.Index, 1] = record.Version;
					_listProjects[row.Index, 2] = record.Name;
					_listProjects[row.Index, 3] = record.Path;
				}

				if (_countHiddenProjekts > 0)  // some projects was hidden because the path length to long
				{
					string info = string.Format("Es konnte {0} Projekt(e) nicht angezeigt werden\nweil der Pfad mehr als 99 Zeichen hat.", _countHiddenProjekts);
					MessageBox.Show (this, info, "Warnung");
				}

				if (_countSkippedDirectories > 0)  // some subdirectories could not be read
				{
					string info = string.Format("{0} Unterverzeichnis(se) konnten nicht durchsucht werden.\nDie Projektliste ist möglicherweise unvollständig.", _countSkippedDirectories);
					MessageBox.Show (this, info, "Warnung");
				}
			}

			_pathList.Clear();
		}	// CreateProjectList



		/// <summary>
		/// This is a long action so creat it in a background thread.
		/// </summary>
		/// <param name="dialog">The busy progress dialog</param>
		private void DoSearchProjects(object dialog)
		{
			Common.Dialog.ProgessBusy progress	= dialog as Common.Dialog.ProgessBusy;
			string pathSelected					= progress.UserData as string;

			try
			{
				_countHiddenProjekts = 0;
				_countSkippedDirectories = 0;
				_pathList.Clear();
				progress.Begin();

				if (_version == -1 || _version == 1)		// new Projects
				{
					FindProjectsNew (pathSelected, progress);
				}
				if (!progress.IsAborting)
				{
					if (_version == -1 || _version == 0)	// old projects
					{
						FindProjectsOld (pathSelected, progress);
					}
				}

				if (progress.IsAborting)
				{
					_pathList.Clear();
					progress.DialogResult = DialogResult.Cancel;
				}
			}
			catch (ThreadAbortException)
			{}
			catch (ThreadInterruptedException)
			{}
			catch (Exception)
			{}
			finally
			{
				if (progress != null)
					progress.DialogResult = DialogResult.OK;
			}

		}	// DoSearchProjects


		/// <summary>
		/// Alle Projekte mit Ordnerstruktur aus dem angegebenen Pfad
		/// </summary>
		/// <param name="path"></param>
		/// <param name="progress"></param>
		private void FindProjectsNew (string path, Common.Dialog.ProgessBusy progress)
		{
			string[] dirList = Directory.GetDirectories(path);
			progress.Info = path;

			for (int i=0; i<dirList.Length; i++)
			{
				if (progress.IsAborting)
					return;

				string directory = dirList[i];
				int pos		= directory.LastIndexOf(Path.DirectorySeparatorChar);

				if (String.Compare (directory, pos+1, "FLProjekt_", 0, 10, true) == 0)	// it is a Project directory
				{
					string path_ProjektData	= Path.Combine(directory, Zennelia.DB.Project.NewFileName);
					if (File.Exists(path_ProjektData))
					{
						if (pos < 99)		// if path for MCI sdl0 is to long
						{
							Zennelia.API.DB.Structs.ProjectRecord record = new Zennelia.API.DB.Structs.ProjectRecord();

							try 
							{
								Zennelia.API.DB.Interface.Project.GetPropertyFromFile (path_ProjektData, ref record);

								if (!MainFrame.ProjectList.Exist(ref record))
								{
									record.Path		= path_ProjektData;
									record.Version	= 1;
									_pathList.Add(record);
								}
							}
							catch (Exception)
							{}
						}
						else
							_countHiddenProjekts ++;
					}
				}
				else if (_checkSubDirectories.Checked)
				{
					try
					{
						FindProjectsNew(directory, progress);
					}
					catch (UnauthorizedAccessException)
					{
						_countSkippedDirectories ++;
					}
					catch (IOException)
					{
						_countSkippedDirectories ++;
					}
				}
			}
		}	// FindProjects


		/// <summary>
		/// Alle alten Projektdateien aus dem angegebenen Pfad
		/// </summary>
		/// <param name="path"></param>
		/// <param name="progress"></param>
		private void FindProjectsOld (string path, Common.Dialog.ProgessBusy progress)
		{
			progress.Info = path;

			string[] fileList = Directory.GetFiles(path, "PRO?????.PRO");

			for (int i=0; i<fileList.Length; i++)
			{
				if (progress.IsAborting)
					return;

				string pathfile	= fileList[i];
				string directory = Path.GetDirectoryName( pathfile);

				if (directory.Length < 99)		// if path for MCI sdl0 is to long
				{
					Zennelia.API.DB.Structs.ProjectRecord record = new Zennelia.API.DB.Structs.ProjectRecord();
					int recordCount = Zennelia.API.DB.Interface.Project.GetPropertyFromFile(pathfile, ref record);

					if (recordCount >= 0)
					{
						Zennelia.API.DB.Interface.Project.GetPropertyFromFile(pathfile, ref record);

						if (!MainFrame.ProjectList.Exist(ref record))
						{
							record.Path	= pathfile;
							_pathList.Add(record);
						}
					}
				}
				else
					_countHiddenProjekts ++;
			}

			// Look in all subdictories for PRO?????.PRO files
			if (_checkSubDirectories.Checked)
			{
				string[] dirList = Directory.GetDirectories(path);
				foreach (string dir in dirList)
				{
					try
					{
						FindProjectsOld (dir, progress);
					}
					catch (UnauthorizedAccessException)
					{
						_countSkippedDirectories ++;
					}
					catch (IOException)
					{
						_countSkippedDirectories ++;
					}
				}
			}

		}	// FindProjects


		/// <summary>
		/// Prüft, ob ein anderes ausgewähltes Projekt bereits diesen Namen hat
		/// </summary>
		/// <param name="name"></param>
		/// <param name="selectRow"></param>
		/// <returns></returns>
		private bool NameExist(string name, int selectRow)
		{
			for (int i=1; i<_listProjects.Rows.Count; i++)
			{
				if (selectRow != i)
				{
					if ((bool) _listProjects[i, 0])		// is selected
					{
						string itemName	= _listProjects[i, 2] as string;
						if (String.Compare(itemName, name, true) == 0)
						{
							return true;
						}
					}
				}
			}

			return false;	// project not found
		}	// ProjectExist

		#endregion Properties and Function

		#region Event Handling

		/// <summary>
		/// Grid edit event
		/// </summary>
		private void _listProjects_AfterEdit(object sender, C1.Win.C1FlexGrid.RowColEventArgs e)
		{
			int activRow	= _listProjects.Row;


			if (_listProjects.Col == _colName)		// Rename a column value
			{
				string name	= _listProjects[activRow, 2] as string;

				if ( name == null || name.Length < 1)				// Name must have a length
				{
					MessageBox.Show (this, "Projekte ohne Namen sind nicht erlaubt.\nBitte geben Sie einen gültigen Namen ein (F2 Taste)", "Fehler");
					_listProjects[activRow, 0] = false;		// not accept row
					_listProjects[activRow, 2] = "Unbekannt";
					_listProjects.Col = 2;					// for rename
					return;
				}

				if (_projectList.NameExist(name))
				{
					MessageBox.Show (this, "In der Projektliste befindet sich bereits ein Projekt mit diesem Namen.\nBitte ändern Sie den Namen ", "Fehler");
					_listProjects[activRow, 0] = false;		// not accept row
					_listProjects.Col = 2;					// for rename
					return;
				}
			}
			else if (_listProjects.Col == _colSelect && _listProjects.Rows[activRow].UserData != null)
			{
				if ((bool) _listProjects[activRow, 0])		// Project is Selected
				{
					string info		= "";
					bool error		= false;
					string name		= _listProjects[activRow, 2] as string;

					if (_projectList.NameExist(name))
					{
						info	= "In der Projektliste befindet sich bereits ein Projekt mit diesem Namen.";
						error = true;
					}

					if (NameExist(name, activRow))
					{
						info	= "In dieser Auswahlliste ist bereits ein Projekt mit diesem Namen gewählt.";
						error = true;
					}


					if (error)
					{
						MessageBox.Show (this, info + "\nBitte ändern Sie den Namen in der Tabelle (F2 Taste)", "Fehler");
						_listProjects[activRow, 0] = false;		// not accept row
						_listProjects.Col = 2;					// for rename
					}

				}
			}
		}	// _listProjects_AfterEdit

		
		/// <summary>
		/// CheckBox Suche in den Unterverzeichnissen geändert.
		/// </summary>
		private void _checkSubDirectories_CheckStateChanged(object sender, System.EventArgs e)
		{
			CreateProjectList (_selectPath.SelectedLocation);
		}	// _checkSubDirectories_CheckStateChanged


		/// <summary>
		/// Projektpfad wurde im PathSelect control ausgewählt.
		/// </summary>
		private void _selectPath_OnPathSelected(object sender, Zennelia.Controls.PathSelectedEventArgs e)
		{
			if (e.PathValid)
				CreateProjectList(e.PathSelected);
			else
			{
				if ( _listProjects.Rows.Count > 1)
				{
					_listProjects.Rows.RemoveRange(1, _listProjects.Rows.Count -1);
				}
			}
		}	// _selectPath_OnPathSelected


		/// <summary>
		/// Es wird vom Benutzer einer der angezeigten Projekte hinzugefügt.
		/// </summary>
		private void _buttonOk_Click(object sender, System.EventArgs e)
		{
			Close ();
		}	// _buttonOk_Click

		#endregion Event Handling

	}	// class ProjectAdd
}		// namespace AlvaNo.Projects.Dialog
