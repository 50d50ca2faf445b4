/*
 * Connects the tab pages of a DotNetMagic tab control to their ViewPage controls and manages them
 * for the main frame. Init must run before the other members: it stores each page in its tab's
 * Tag, creates the layout and header collections, picks the starting project and tab, and hooks
 * the selection events. Lookups by index, type or page object then read those Tag values, and the
 * tracked active index decides which page is hidden and which is shown on each tab switch. Close
 * saves modified collections and the current tab and project to the profile. Persistent separately
 * wraps an XmlDocument that is bound to one file path and root element.
 */
using System;
using System.Collections;
using System.Windows.Forms;
using System.Xml;
using System.IO;

using Crownwood.DotNetMagic.Controls;

using Zennelia.Common;
using Zennelia.DB;

using TabControl = Crownwood.DotNetMagic.Controls.TabControl;
using TabPage = Crownwood.DotNetMagic.Controls.TabPage;

namespace AlvaNo.Common
{
	public class ViewManager 
	{
    public delegate bool ApplyPositionList(Project dbProject, ArrayList archivList, ArrayList documentList);
    public static ApplyPositionList OnApplyPositionList;
		private	TabControl 	_tabControl;

		private MainFrame						_mainFrame;
		private AlvaNo.Document.ViewPage	_documentPage;
		private AlvaNo.Projects.ViewPage	_projektPage;

		private AlvaNo.Document.Page.LayoutCollection	_layouts;
		private AlvaNo.Document.Page.HeaderCollection	_headers;

		private Zennelia.DB.Project					_dbProject;


		/// <summary>
		/// Subscribes to the static position notification so that deleting a position also deletes
		/// its files on disk.
		/// </summary>
		public ViewManager(MainFrame frame, Crownwood.DotNetMagic.Controls.TabControl tabControl)
		{
			_mainFrame	 = frame;
			_tabControl  = tabControl;
			_dbProject   = null;
			_documentPage   = null;
			_projektPage = null;

			Notify.OnPositionEvent += new Notify.PositionEvent(OnPositionEvent);
		}


		/// <summary>
		/// Call once, after the tab control is filled and before Close, LayoutCollection or
		/// HeaderCollection, because those rely on the collections created here and on the Tag
		/// values set below.
		/// </summary>
		public void Init()
		{
			Zennelia.DB.ProjectList projectList = MainFrame.ProjectList;

			_layouts = new AlvaNo.Document.Page.LayoutCollection();
			_headers = new AlvaNo.Document.Page.HeaderCollection(AlvaNo.Document.Page.LayoutCollection.DefaultPageSettings);
			AlvaNo.Document.Page.Layout.DefaultHeaderName = _headers.Default.Name;

			ViewPage viewPage = null;
			// Each tab's Tag becomes the first child control of a strict ViewPage subclass. A tab
			// without such a child keeps whatever Tag it already had, and CheckViewPage then
			// returns null for it.
			foreach (TabPage tabPage in _tabControl.TabPages)
			{
				Control control = tabPage;
				
				control.Text = tabPage.Title;
				foreach (Control c in tabPage.Controls)
				{
					if (c.GetType().IsSubclassOf(typeof(ViewPage)))
					{
						tabPage.Tag = c;
						ViewPage childPage = (ViewPage)c; 
						if (childPage.Activate == false)
							break;
						viewPage = childPage;
						break;
					}
				}
			}

			_documentPage	= PageFromType(typeof(AlvaNo.Document.ViewPage))  as AlvaNo.Document.ViewPage;
			_projektPage	= PageFromType(typeof(AlvaNo.Projects.ViewPage))  as AlvaNo.Projects.ViewPage;

			// With no projects, a first run of the full program shows the start dialog, and a
			// first run of the demo creates the demo project instead. With projects present, the
			// project used last is restored from the profile.
			if (projectList.Count == 0)
			{
				if (MainFrame.IsDemo == false)
				{
					if (this.MainFrame.FirstRun)
					{
						Common.Dialog.FirstStart iDialog = new AlvaNo.Common.Dialog.FirstStart();

						iDialog.ShowDialog(this.MainFrame);
						if (iDialog.StartType == AlvaNo.Common.Dialog.FirstStart.EnumStartType.search)
						{											   
							Cursor oldCursor = Cursor.Current;

							Cursor.Current = Cursors.WaitCursor;

							// Each ? matches exactly one character, so this picks up project files
							// whose names are PRO followed by five characters with a .PRO
							// extension.
							string[] files = System.IO.Directory.GetFiles(Zennelia.Environment.DataPath, "PRO?????.PRO");
							foreach (string file in files)
							{
								projectList.AddExisting(file, null);
							}
							Notify.EventProject(null, Zennelia.DB.Action.ProjectList);
							Cursor.Current = oldCursor;
						}
						else if (iDialog.StartType == AlvaNo.Common.Dialog.FirstStart.EnumStartType.Select)
						{
							if (_projektPage != null)
							{
								Projects.Controller controller = _projektPage.Controller as Projects.Controller;
								if (controller != null)
									controller.CmdProject.AddSelected();
							}
						}
						else if (iDialog.StartType == AlvaNo.Common.Dialog.FirstStart.EnumStartType.Convert)
						{
							ProjectConvert();
						} 
					}    
				} 
				else
					if (MainFrame.FirstRun)
						AlvaNo.Common.Configuration.CreateDemoProject();
			}
			else
			{ 
				if (AlvaNo.MainFrame.Profile != null)
				{
					try
					{
						string id = AlvaNo.MainFrame.Profile.Load("State", "ProjectID", "");
						Zennelia.DB.Project dbProject = AlvaNo.MainFrame.ProjectList.Project(id);

						_dbProject = dbProject;
					}
					catch (Exception)
					{
						// Falls das Projekt zwischenzeitlich gelöscht wurde
						AlvaNo.MainFrame.Profile.Delete();
					}
				}
			}
		
			// The document tab stays disabled until at least one project exists.
			if (_documentPage != null)
			{
				int index = IndexFromPage(_documentPage);
				EnablePage(index, AlvaNo.MainFrame.ProjectList.Count > 0);
			}

			// The projects page is preferred as the starting page. The handlers are attached
			// before selecting it so that the selection change reaches the show and hide logic.
			viewPage = PageFromType(typeof(AlvaNo.Projects.ViewPage));

			_tabControl.TabIndexChanged += new System.EventHandler(this._tabControl_TabIndexChanged);
			_tabControl.SelectionChanged += new Crownwood.DotNetMagic.Controls.SelectTabHandler(this._tabControl_SelectionChanged);

			if (viewPage  != null)
				SelectPage(viewPage);
			else
				viewPage = this.ViewPage(_active);

			// Records the selected index so that the next tab switch knows which page to hide.
			_active = _tabControl.SelectedIndex;
			
			if (viewPage != null)
				viewPage.OnPageShow(System.EventArgs.Empty);

			// The info is shown when the Show flag is true or the stored version differs from the
			// current assembly version. For example, with Show=false, a stored version of 1.0 and
			// a current version of 1.1, it is shown again. bool.Parse throws on any value other
			// than true or false, ignoring case.
			string xmlRTFInfoVersion  = MainFrame.Profile.Load("RTFInfo", "Version", "");
			bool   bRTFInfoShow       = bool.Parse(MainFrame.Profile.Load("RTFInfo", "Show", "true"));
			string xmlRTFVersion      = AlvaNo.Common.Configuration.AssemblyVersion.ToString();

			if (bRTFInfoShow == false && xmlRTFVersion != xmlRTFInfoVersion)
				bRTFInfoShow = true;

			if (bRTFInfoShow)
			{
				bRTFInfoShow = ShowUpdateInfo(true);

				MainFrame.Profile.Save("RTFInfo", "Show", bRTFInfoShow.ToString(), false);
				MainFrame.Profile.Save("RTFInfo", "Version", xmlRTFVersion, false);
			}
		}

		/// <summary>
		/// Returns true when the RTF file is missing; otherwise it returns the dialog's checkbox
		/// state, which the caller stores as the Show flag.
		/// </summary>
		public static  bool ShowUpdateInfo(bool showVisible)
		{
			bool result = true;

			string file = Zennelia.Environment.LanguageShellPath + "FL-Info-FLM.rtf";
			if (File.Exists(file))
			{
				Zennelia.Dialog.InfoBox iDialog = new Zennelia.Dialog.InfoBox();
				iDialog.ShowRTFVisible = showVisible;
				iDialog.LoadRTF(file);
				iDialog.ShowDialog();

				result = iDialog.CheckShowRTF;
			}
			return result;
		}

		/// <summary>
		/// Only the upper bound is checked. The result is null when the tab holds no ViewPage.
		/// </summary>
		public  Controller	 Controller(int index)
		{
			Controller controller = null;
			if (index < _tabControl.TabPages.Count)
			{
				ViewPage viewPage = this.ViewPage(index);
				if (viewPage != null)	
					controller = viewPage.Controller;
			}
			return controller;
		}


		public					MainFrame						MainFrame						{ get { return _mainFrame;}}
		public					AlvaNo.Document.ViewPage		DocumentPage					{ get { return _documentPage;}}
		/// <summary>
		/// Null when there is no document page, or when its controller is not a document
		/// controller.
		/// </summary>
		public					AlvaNo.Document.Controller	DocumentController				{ get 
																								{ 
																									if (_documentPage == null) 
																										return null; 

																									return _documentPage.Controller as AlvaNo.Document.Controller;
																								}}


		public					Zennelia.DB.Project				ActiveProject					
		{ 
			get 
			{ 
				return _dbProject;
			}
			// The document tab is enabled only for a non-null project whose Version is non-zero;
			// null or version 0 disables it.
			set 
			{
				_dbProject = value;

				bool enable = false;
				if (_dbProject != null)
					enable = (_dbProject.Version != 0);

				int index = IndexFromPage(_documentPage);
				EnablePage(index, enable); 
			}
		}


		/// <summary>
		/// Index of the tab whose page was last shown, or -1 before any page has been tracked.
		/// </summary>
		private int								_active 						= -1;

		/// <summary>
		/// Notifies every page that it is closing, writes only the collections that were modified,
		/// and then stores the selected page's full type name and the active project's Ident.
		/// </summary>
		public  void Close()
		{      
			foreach (TabPage tabPage in _tabControl.TabPages)
			{
				ViewPage page = this.CheckViewPage(tabPage.Tag);
				if (page != null)
					page.OnPageClose(System.EventArgs.Empty);
			}

			if (_layouts.Modify)
			{
				_layouts.Save();
			}

			if (_headers.Modify)
			{
				_headers.Save();
			}

			AlvaNo.MainFrame.Profile.Save("State", "ViewType"  , SelectedPage.GetType().FullName, false);
			if (ActiveProject != null)
				AlvaNo.MainFrame.Profile.Save("State", "ProjectID"  , ActiveProject.Ident, false);
		}

		public ViewPage SelectedPage
		{
			get 
			{ 
				return CheckViewPage(_tabControl.SelectedTab.Tag); 
			}
		}

		/// <summary>
		/// IsSubclassOf is strict, so an object whose type is exactly ViewPage gives null, as do
		/// null and non-page Tags.
		/// </summary>
		private ViewPage CheckViewPage(Object page)
		{
			if (page != null && page.GetType().IsSubclassOf(typeof(ViewPage)))
			{
				return (ViewPage)page;
			}
			return null;
		}


		public ViewPage ViewPage(int index)
		{
			TabPage tabPage = _tabControl.TabPages[index];
			return this.CheckViewPage(tabPage.Tag); 
		}


		/// <summary>
		/// Compares Tags by reference and returns -1 when no tab holds the object.
		/// </summary>
		public int IndexFromPage(Object selectPage)
		{
			for (int i = 0; i < _tabControl.TabPages.Count; i++)
			{
				TabPage tabPage = _tabControl.TabPages[i];
				if (tabPage.Tag == selectPage)
					return i; 
			}
			return -1;
		}


		/// <summary>
		/// Enables or disables the tab page control itself, so the page's contents follow its
		/// state.
		/// </summary>
		public void EnablePage(int pageIndex, bool enable)
		{
			TabPage tabPage = _tabControl.TabPages[pageIndex];
			((Control)tabPage).Enabled = enable;
		}


		/// <summary>
		/// False when no tab holds a page of exactly this type, since PageFromType does not match
		/// derived types.
		/// </summary>
		public Boolean SelectPage(System.Type viewPageType)
		{
			ViewPage viewPage = PageFromType(viewPageType);

			if (viewPage == null)
				return false;

			return SelectPage(viewPage); 
		}

		public Boolean SelectPage(Object selectPage)
		{
			foreach (TabPage tabPage in _tabControl.TabPages)
			{
				if (tabPage.Tag == selectPage)
				{
					tabPage.Selected = true;
					return true;
				}
			}
			return false; 
		}


		/// <summary>
		/// Every read calls Load before returning the collection; the setter replaces it without
		/// loading.
		/// </summary>
		public AlvaNo.Document.Page.LayoutCollection LayoutCollection
		{
			get 
			{
				_layouts.Load();
				return _layouts; 
			}
			set { _layouts = value; }
		}

		public AlvaNo.Document.Page.HeaderCollection HeaderCollection
		{
			get 
			{
				_headers.Load();
				return _headers; 
			}
			set { _headers = value; }
		}
		
		#region Menüfunktionen

		/// <summary>
		/// Switches to the projects tab before showing the wizard. A saved search path that no
		/// longer exists falls back to the data path, and the path is stored only when the wizard
		/// ends with OK.
		/// </summary>
		public void ProjectConvert()
		{
			AlvaNo.Common.Dialog.ConvertWizard iWizard = new AlvaNo.Common.Dialog.ConvertWizard();
			SelectPage(typeof(AlvaNo.Projects.ViewPage));

			string searchPath = AlvaNo.MainFrame.Profile.Load("Path", "Project", Zennelia.Environment.DataPath);
			if (Directory.Exists(searchPath) == false)
				searchPath = Zennelia.Environment.DataPath;

			iWizard.SearchPath = searchPath; 
			if(iWizard.ShowDialog() == DialogResult.OK)
			{
				AlvaNo.MainFrame.Profile.Save("Path", "Project", iWizard.SearchPath, false);
			}

		}

		/// <summary>
		/// The passed project is preselected, or the active one when null. A missing saved backup
		/// path falls back to the current working directory, and the project list is refreshed only
		/// after OK.
		/// </summary>
		public void ProjectBackup(Project dbProject)
		{
			AlvaNo.MainFrame.HideSplash();
			AlvaNo.Common.Dialog.Backup iDialog = new AlvaNo.Common.Dialog.Backup();
			iDialog.SetProjectList(AlvaNo.MainFrame.ProjectList);
			iDialog.DefaultProject = dbProject != null ? dbProject : _dbProject;

			string backupPath = AlvaNo.MainFrame.Profile.Load("Path", "Backup", Zennelia.Environment.DataPath);
			if (Directory.Exists(backupPath) == false)
				backupPath = Directory.GetCurrentDirectory();

			iDialog.BackupPath = backupPath; 
			if (iDialog.ShowDialog(this.MainFrame) == DialogResult.OK)
			{
				AlvaNo.MainFrame.ProjectList.Refresh(true);
				AlvaNo.MainFrame.Profile.Save("Path", "Backup", iDialog.BackupPath, false);
			}
		}

		public void ProjektRestore()
		{
			AlvaNo.Common.Dialog.Restore iDialog = new AlvaNo.Common.Dialog.Restore();

			// The default restore source is the FLDisk data path, while the target is the active
			// project's data path or the environment data path.
			iDialog.RestorePath	= AlvaNo.MainFrame.Profile.Load("Path", "Backup", Zennelia.API.FLDisk.DataPath);

			Zennelia.DB.Project dbProject = MainFrame.ViewManager.ActiveProject;
			iDialog.DataPath   = dbProject != null ? dbProject.DataPath : Zennelia.Environment.DataPath;
			if (iDialog.ShowDialog(this.MainFrame) == DialogResult.OK)
			{
				AlvaNo.MainFrame.Profile.Save("Path", "Backup", iDialog.RestorePath, false);
			}
		}

		/// <summary>
		/// Offers the full project list with the active project preselected.
		/// </summary>
		public void ProjektRepair()
		{
			AlvaNo.Common.Dialog.ProjectRepair iDialog = new AlvaNo.Common.Dialog.ProjectRepair();

			iDialog.ProjectList = AlvaNo.MainFrame.ProjectList;
			iDialog.SelectedProject = ActiveProject;

			if (iDialog.ShowDialog() == DialogResult.OK)
			{

				Zennelia.DB.Position dbPosition;
				SortedList positions = iDialog.SelectedProject.Positions;

				for (int i = 0; i < positions.Count; i++)
				{
					dbPosition = positions.GetByIndex(i) as Zennelia.DB.Position;

					bool invalid = dbPosition.Invalid;
				}

			}
		}

		/// <summary>
		/// The trash is built from the program list in the temp path before the dialog opens.
		/// </summary>
		public void DataRecovery()
		{
			AlvaNo.Common.Dialog.Recovery iDialog = new AlvaNo.Common.Dialog.Recovery();

			iDialog.CreateTrash(AlvaNo.MainFrame.ProgramList, Zennelia.Environment.TmpPath);
			iDialog.ShowDialog();
		}
		#endregion

		#region Events

		/// <summary>
		/// Forwards to the index handler so that both tab events share one hide and show path.
		/// </summary>
		private void _tabControl_SelectionChanged(TabControl sender, TabPage oldPage, TabPage newPage)
		{
			_tabControl_TabIndexChanged(sender, System.EventArgs.Empty);
		}

		/// <summary>
		/// Hides the previously tracked page before showing the new one. For example, switching
		/// from tab 0 to tab 2 calls OnPageHide on page 0, sets _active to 2 and then calls
		/// OnPageShow on page 2.
		/// </summary>
		private void _tabControl_TabIndexChanged(object sender, System.EventArgs e)
		{
			if (_active >= 0)
			{
				ViewPage page = this.CheckViewPage(_tabControl.TabPages[_active].Tag);
				if	(page != null)
					page.OnPageHide(e);
			}

			_active = _tabControl.SelectedIndex;
			ViewPage viewPage = this.CheckViewPage(_tabControl.TabPages[_active].Tag);
			if (viewPage != null)
				viewPage.OnPageShow(e);
		}


		/// <summary>
		/// Returns the first page whose runtime type equals the given type exactly, or null.
		/// </summary>
		public ViewPage PageFromType(System.Type viewPageType)
		{
			foreach (TabPage tabPage in _tabControl.TabPages)
			{
				ViewPage viewPage = this.CheckViewPage(tabPage.Tag);
				if	(viewPage != null && viewPage.GetType() == viewPageType)
					return viewPage;
			}
			return null;
		}
		#endregion

		/// <summary>
		/// Only PositionDelete is handled. With FileIdent P01, every P01img*.emf file and P01.XML
		/// are deleted from the project's FilePath, which must end with a directory separator
		/// because it is joined by plain concatenation.
		/// </summary>
		public void OnPositionEvent(object sender, Zennelia.DB.EventArgs e)
		{
			if (e.Action == Zennelia.DB.Action.PositionDelete)
			{
				if (Directory.Exists(e.Project.FilePath))
				{
					string ident = e.Position.FileIdent;
					string search =  ident + "img*.emf";
					string[] images = Directory.GetFiles(e.Project.FilePath, search);
					foreach(string file in images)
					{
						File.Delete(file);				
					}
					File.Delete(e.Project.FilePath + ident + ".XML");
				}
			}
		}
	}

	/// <summary>
	/// Keeps an XmlDocument together with its root section and the file path it is saved to.
	/// </summary>
	public class Persistent : IDisposable
	{
		/// <summary>
		/// Only drops the references, because the document holds no unmanaged resources.
		/// </summary>
		private void Dispose(bool disposing)
		{
			if (_document != null)
			{
				_root		= null;
				_document   = null;
			}
		}

		public void Dispose()
		{
			Dispose(true);
			GC.SuppressFinalize(this);
		}


		~Persistent()
		{
			_root		= null;
			_document   = null;
		}


		protected	XmlDocument			_document;
		protected	XmlSection			_root;
		protected	string				_path;

		/// <summary>
		/// When loading, the file is read and the root is selected by name; any failure is rethrown
		/// as a NullReferenceException carrying the original message, and a missing root leaves the
		/// section wrapping null. Otherwise a new document with a UTF-8 declaration and the root
		/// element is built in memory, and nothing is written until Save. A null XmlResolver stops
		/// external resources from being fetched.
		/// </summary>
		public Persistent(string path, string rootName, bool load)
		{
			_document	= new XmlDocument();
			_document.XmlResolver = null;
			XmlNode node = null;

			if (load)
			{
				try
				{
					_document.Load(path);
					node = _document.SelectSingleNode(rootName);
				}
				catch (Exception e)
				{
					throw new NullReferenceException("Das original Dokument kann nicht geöffnet werden\n" + e.Message);
				}
			}
			else
			{
				if (_document.DocumentElement == null)
				{
					XmlDeclaration declaration;
					declaration = _document.CreateXmlDeclaration("1.0", "UTF-8", "yes");
					_document.AppendChild(declaration);
				}
				XmlNode newNode = _document.CreateElement(rootName);
				node = _document.AppendChild(newNode);
			}

			_root		= new XmlSection(node);
			_path		= path;
		}

		/// <summary>
		/// Writes the whole document to the constructor's path, replacing any existing file.
		/// </summary>
		public	void			Save()
		{
			if (_document != null)
			{
				_document.Save(_path);
			}
		}

		public	XmlSection			Root
		{
			get { return _root; }
		}
	}
}
