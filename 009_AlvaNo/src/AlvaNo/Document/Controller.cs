/*
 * Drives the document module: it opens one database project at a time, keeps its sections in step
 * with database notifications, and runs the commands for chapters, sheets, layout, freezing,
 * export and printing. The constructor subscribes to static position, project and section-update
 * events, and those handlers share the current `_project` with the command methods. `OpenProject`
 * saves and disposes any previous project before it builds, loads, reflows and starts processing
 * the new one. Exports and printing first call `AssureFormated`, which renders dirty sections on a
 * thread-pool worker while a modal progress dialog blocks. Calls that may come from other threads
 * are marshalled back to the view with `Invoke`.
 */
using System;
using System.Collections;
using System.Drawing.Printing;
using System.IO;
using System.Windows.Forms;

using C1.C1PrintDocument;
using C1.C1PrintDocument.Export;
using C1.Win.C1FlexGrid;
using C1.Win.C1FlexGrid.Util;
using C1.Win.C1PrintPreview;

using Zennelia.Common;
using PageDocument = Zennelia.Printing.PageDocument;

using AlvaNo.Common;
using AlvaNo.Common.Dialog;
using AlvaNo.Document.Dialog;
using AlvaNo.Document.Dialog.Layout;
using AlvaNo.Document.Page;
using AlvaNo.Document.Sections;
using LayoutPage = AlvaNo.Document.Page.Layout;

namespace AlvaNo.Document
{
  /// <summary>
  /// Controller of document-module
  /// </summary>
  public class Controller : AlvaNo.Common.Controller
  {
    #region Event-Handle

    /// <summary>
    /// Raised when another project has been opened
    /// </summary>
    public event ProjectSwitched OnProjectSwitched;

    #endregion

    #region Fields

    /// <summary>
    /// Set by CmdNewPosition before an external program is started. The next PositionWriteXML
    /// notification for a position with no loaded section then creates that section, and the flag
    /// is cleared.
    /// </summary>
    private bool _waitForPosition;

    /// <summary>
    /// Preview control taken from the view page. Open hands it to the renderer as its sync control,
    /// and CloseProject clears its document.
    /// </summary>
    private C1PrintPreview _printPreview;

    /// <summary>
    /// Project tree grid from the view page. CmdInsertSheet uses its row numbers to place sheets.
    /// </summary>
    private C1FlexGrid _projectTree;

    /// <summary>
    /// The open project, or null. Most command methods dereference it without a check, so they must
    /// run only after a project has been opened.
    /// </summary>
    private Project _project;

    /// <summary>
    /// Folder the project is saved to. It starts as the environment data path and is replaced by
    /// the database project's FilePath after a successful load.
    /// </summary>
    private string _projectPath;

    /// <summary>
    /// Progress sink shared between AssureFormated on the UI thread and DoSectionRender on a
    /// worker. The worker sets it back to null when it finishes.
    /// </summary>
    private IProgressCallback _callBack;

    /// <summary>
    /// Stored and returned by the Commands property only; nothing else in this class reads it.
    /// </summary>
    private SortedList _commands;

    #endregion

    #region Construction

    /// <summary>
    /// Constructs and initializes an instance of AlvaNo.Document.Controller.
    /// </summary>
    public Controller(AlvaNo.Common.ViewPage page) : base(page)
    {
      // The base class holds the page as the common type; the cast gives access to the preview and
      // tree fields of this module's page.
      ViewPage viewPage;

      viewPage = page as ViewPage;

      _waitForPosition = false;

      _printPreview = viewPage._printPreview;
      _projectTree = viewPage._treeProject;
      _project = null;
      _projectPath = Zennelia.Environment.DataPath;

      // Static database notifications: every controller instance receives events for all projects,
      // so the handlers filter on _project themselves.
      Zennelia.DB.Notify.OnPositionEvent += new Zennelia.DB.Notify.PositionEvent(OnPositionEvent);
      Zennelia.DB.Notify.OnProjectEvent += new Zennelia.DB.Notify.ProjectEvent(OnProjectEvent);

      Section.SectionUpdate += new AlvaNo.Document.Sections.Section.SectionEvent(Section_SectionUpdate);

      _commands = null;
      _callBack = null;
    }

    #endregion

    #region Control

    /// <summary>
    /// When no project is loaded, it tries in turn the active project, then the recent-file list,
    /// and finally the selection dialog. An empty project list starts project conversion instead.
    /// The controls are refreshed in every case.
    /// </summary>
    public override void Open()
    {
      // The renderer is tied to the preview control before any project loads, so sections rendered
      // during loading can use it.
      AlvaNo.Document.Sections.Render.Base.SyncControl = _printPreview;
      ViewPage.Refresh();

      if (_project == null)
      {
        MainFrame.HideSplash();

        if (MainFrame.ProjectList.Count == 0)
          CmdConvertProjects();
        else
        {
          Zennelia.DB.Project dbProject;

          dbProject = ViewManager.ActiveProject;

          if (dbProject != null)
            OpenProject(dbProject);
          else
            OpenRecentProject();
        }

        // Reached when no active or recent project could be opened, or when conversion left none
        // open.
        if (_project == null)
          CmdOpenProject();
      }

      UpdateControls();
    }

    /// <summary>
    /// Walks the recent files in order and opens the first one that is known to the project list
    /// and whose data file exists on disk. If none qualifies, nothing happens and _project stays
    /// null.
    /// </summary>
    protected void OpenRecentProject()
    {
      string[] recentFiles;

      recentFiles = MainFrame.Profile.RecentFiles;

      if (recentFiles != null && recentFiles.Length > 0)
      {
        Zennelia.DB.Project dbProject;

        foreach (string project in recentFiles)
        {
          dbProject = MainFrame.ProjectList.Project(project);

          if (dbProject != null && System.IO.File.Exists(dbProject.PathAndFile))
          {
            OpenProject(dbProject);

            return;
          }
        }
      }
    }

    /// <summary>
    /// Saves silently and disposes the project, but only when the view page reports that it has
    /// been initialised.
    /// </summary>
    public override void Close()
    {
      if (ViewPage.Init)
        SaveModified(true, true);
    }

    public SortedList Commands
    {
      get { return _commands; }
      set { _commands = value; }
    }

    /// <summary>
    /// Returns true without doing anything when the project is already open, and false for a null
    /// project or one with Version 0. Otherwise the current project is saved silently and disposed
    /// first. The new project is assigned before Load so that code called during loading sees it.
    /// If Load fails, only a message is shown; the method still returns true and the project stays
    /// assigned.
    /// </summary>
    public bool OpenProject(Zennelia.DB.Project dbProject)
    {
      if (_project != null && dbProject == _project.DBProject)
        return true;

      if (dbProject == null || dbProject.Version == 0)
        return false;

      bool operationSucceeded = false;

      if (dbProject != null)
      {
        // With silent set, SaveModified never asks and returns Yes, so this branch is entered
        // whenever a project is given.
        if (SaveModified(true, true) != DialogResult.Cancel)
        {
          Cursor oldCursor;
          ViewPage viewPage;
          Project project;

          oldCursor = Cursor.Current;
          Cursor.Current = Cursors.WaitCursor;

          project = new Project(this, dbProject);

          // An invalid project is dropped before it replaces anything in the view manager, but the
          // previous project has already been disposed by SaveModified.
          if (!project.Valid)
          {
            _project = null;
            Cursor.Current = oldCursor;
            return false;
          }

          viewPage = ViewPage as ViewPage;

          ViewManager.ActiveProject = dbProject;

          _project = project;
          // Runs a full garbage collection right after the previous project was disposed.
          GC.Collect();

          // open project
          if (!_project.Load())
          {
            Zennelia.Common.Facilities.MessageBoxOK("Es ist ein Fehler aufgetreten.\nDas gewählte Projekt kann nicht geladen werden !");
          }
          else
          {
            AlvaNo.Projects.ViewPage pageProjects;
            AlvaNo.Projects.Controller controllerProjects;


            _projectPath = dbProject.FilePath;

            // Tells the projects page, if that page exists, which database project is now current.
            pageProjects = ViewManager.PageFromType(typeof(AlvaNo.Projects.ViewPage)) as AlvaNo.Projects.ViewPage;
            if (pageProjects != null)
            {
              controllerProjects = pageProjects.Controller as AlvaNo.Projects.Controller;
              controllerProjects.DBProject = _project.DBProject;
            }

            // The order matters: stale sections are refreshed from newer XML first, then pages are
            // reflowed, the controls are updated, and only then does background processing begin.
            ReloadPositions();

            _project.TaskManager.ReflowPages();
            UpdateControls();
            _project.TaskManager.BeginProcessing();

            // A project with no sections gets an index sheet. Otherwise the first tree entry is
            // shown.
            if (_project.SectionCount == 0)
              CmdInsertSheet(EnumSheet.IndexSheet);
            else
              _project.SectionManager.TreeControl.Tree.Show(0);

            // The preview takes the project's page settings, and its pages are cleared so that
            // nothing from the previous project remains.
            viewPage.PrintPreview.PageSettings = _project.Layout.PageSettings;
            viewPage.PrintPreview.Pages.Clear();

            if (OnProjectSwitched != null)
              OnProjectSwitched(this, new ProjectEventArgs(_project.DBProject));
          }

          Cursor.Current = oldCursor;

          operationSucceeded = true;

          viewPage.ShowFreeze(_project.Freeze);
        }
      }

      return operationSucceeded;
    }

    /// <summary>
    /// Creates position and synchronizes with db if silent is false
    /// </summary>
    public bool CreatePosition(Zennelia.DB.Position dbPosition, bool silent)
    {
      // When called from a worker thread, the call re-enters itself on the view's thread through
      // Invoke and returns that result.
      if (ViewPage.InvokeRequired)
      {
        CreatePositionDelegate pD;

        pD = new CreatePositionDelegate(CreatePosition);

        return (bool) ViewPage.Invoke(pD, new object[] {dbPosition, silent});
      }

      Zennelia.Common.FLProgram flProgram;

      // A position whose program key is unknown to the program list is ignored, and the method
      // returns false.
      flProgram = MainFrame.ProgramList[dbPosition.PrgKey];

      if (flProgram != null)
      {
        string fileIdent;
        Position position;
        string filePath;

        fileIdent = dbPosition.FileIdent;

        // Sections are keyed by the position's FileIdent. An existing section is only updated, and
        // the method then returns false.
        position = (Position) _project.Sections[fileIdent];

        if (position == null)
        {
          position = new Position(_project, dbPosition);

          filePath = position.XmlFileName;

          // Returns true whenever the XML file exists, even if CreateFromXml fails. Without the
          // file it returns false.
          if (File.Exists(filePath))
          {
            if (position.CreateFromXml(filePath, true) == true)
            {
              // The flag is cleared before the notification, so the PositionArchiv handler in
              // OnPositionEvent does not remove the new section: it removes only when Archiv is
              // true.
              dbPosition.Archiv = false;
              dbPosition.SetVisible(true);

              // synchronization with db
              if (silent == false)
                Zennelia.DB.Notify.EventPosition(dbPosition, Zennelia.DB.Action.PositionArchiv);
            }

            return true;
          }
        }
        else
          position.Update(false);
      }

      return false;
    }

    /// <summary>
    /// Removes positions that no longer exist in the database project
    /// </summary>
    private void TrimPositions()
    {
      // Collects the sections whose database position no longer exists, then deletes them in a
      // second pass. Deleting inside the index loop would shift the list and skip entries.
      SortedList positions;
      ArrayList toDel;

      positions = _project.Sections;

      toDel = new ArrayList(positions.Count);
      for (int i = 0; i < positions.Count; i++)
      {
        Position position;

        // Sections that are not positions, such as sheets and folders, give null here and are
        // kept.
        position = positions.GetByIndex(i) as Position;

        if (position != null && 
            _project.DBProject.Position(position.DBPosition.Ident) == null)
        {
          toDel.Add(position);
        }
      }

      foreach(Position position in toDel)
        Project.SectionManager.Delete(position);
    }

    /// <summary>
    /// For each database position that has a FileIdent, a loaded and active section is refreshed
    /// from `&lt;project FilePath&gt;&lt;ident&gt;.XML` only when its change time is older than the
    /// database's. Positions that have no section are not created here.
    /// </summary>
    private void ReloadPositions()
    {
      if (_project != null)
      {
        SortedList positions;
        string ident;
        string filePath;
        Position position;

        positions = _project.DBProject.Positions;

        foreach (Zennelia.DB.Position dbPosition in positions.GetValueList())
        {
          ident = dbPosition.FileIdent;

          if (ident != null)
          {
            filePath = _project.FilePath + ident + ".XML";

            position = (Position) _project[ident];

            if (position != null)
            {
              if (position.Active == true && position.ChangeTime < dbPosition.ChangeTime)
                position.Refresh(filePath);
            }
          }
        }
      }
    }

    /// <summary>
    /// Reads the sections Projekt1, Projekt2, … of Projekte.INI under the base path, one after
    /// another. It stops after the first section whose Path or Name is empty; for example, if
    /// Projekt3 lacks Name, it stops after reading i = 3. The values read are not kept.
    /// </summary>
    public void AdjustPositions()
    {
      string path;
      IniFile iniFile;
      int i;
      bool loop;
      string section;
      string filePath;
      string ident;

      path = Zennelia.Environment.BasePath + "Projekte.INI";
      iniFile = new IniFile(path);

      i = 1;
      loop = true;
      section = "Projekt" + i.ToString();

      do
      {
        section = "Projekt" + i.ToString();

        filePath = iniFile.ReadValue(section, "Path", "");
        ident = iniFile.ReadValue(section, "Name", "");

        if (ident.Length <= 0 ||
            filePath.Length <= 0)
          loop = false;

        i ++;
      }
      while (loop == true);
    }

    /// <summary>
    /// Gets a boolean value indicating, if a project is valid or not
    /// </summary>
    public bool ProjectValid
    {
      // False when no project is open or when the open project reports itself invalid.
      get
      {
        if (_project == null ||
            _project.IsValid == false)
          return false;

        return true;
      }
    }

    public Project Project
    {
      get { return _project; }
    }

    /// <summary>
    /// Gets the path of the current project-folder
    /// </summary>
    public string ProjectPath
    {
      get { return _projectPath; }
    }

    public bool WaitForPosition
    {
      get { return _waitForPosition; }
      set { _waitForPosition = value; }
    }

    #endregion

    #region Utility

    /// <summary>
    /// Returns Yes unless a prompt was shown and answered otherwise. The project is saved only when
    /// this controller or the project is modified and the answer is Yes. With terminate set,
    /// background processing is ended before saving, and the project is disposed whether or not it
    /// was saved. _project is not cleared here: CloseProject nulls it and OpenProject overwrites
    /// it.
    /// </summary>
    private DialogResult SaveModified(bool silent,
                           bool terminate)
    {
      DialogResult result;

      result = DialogResult.Yes;

      if (_project != null)
      {
        // ascertain if project is modified
        if (Modified == true || _project.Modified == true)
        {
          if (silent == false)
          {
            result = System.Windows.Forms.MessageBox.Show("Möchten Sie die Änderungen Dokument speichern", "Projekt löschen ?",
                                                                       MessageBoxButtons.YesNoCancel,
                                                                       MessageBoxIcon.Asterisk);
          }

          // save project now
          if (result == DialogResult.Yes)
          {
            // The save folder is created on demand, because a new project's path may not exist
            // yet.
            if (!Directory.Exists(_projectPath))
              Directory.CreateDirectory(_projectPath);

            if (terminate == true)
              _project.TaskManager.EndProcessing();

            _project.Save(_projectPath);
          }
        }

        if (terminate == true)
          _project.Dispose();
      }

      return result;
    }

    /// <summary>
    /// Requires an open project. It returns at once when nothing is modified. Otherwise it marshals
    /// to the view's thread and saves without ending processing or disposing, so the project stays
    /// usable.
    /// </summary>
    public void SaveProject()
    {
      // save project only if modified
      if (Modified == false && _project.Modified == false)
        return;

      if (ViewPage.InvokeRequired)
      {
        SaveProjectDelegate pD;

        pD = new SaveProjectDelegate(SaveProject);

        ViewPage.Invoke(pD);
      }
      else
        SaveModified(true, false);
    }

    /// <summary>
    /// Update controls and display
    /// </summary>
    protected void UpdateControls()
    {
      // Sets the window title and the tree header cell to the project name, and refills the
      // project combo with every project from the project list before selecting the current name.
      if (_project != null)
      {
        ViewPage viewPage;

        viewPage = ViewPage as ViewPage;

        viewPage.UpdateRecentProjects();

        viewPage.Title = ("Projekt: " + _project.Name);
        viewPage.ShowTitle();

        viewPage._treeProject[0, 0] = ("Projekt: " + _project.Name);

        viewPage._comboProjects.Items.Clear();

        System.Collections.IList projects;
        Zennelia.DB.Project project;

        projects = MainFrame.ProjectList.List;

        for (int i = 0; i < projects.Count; i ++)
        {
          project = (Zennelia.DB.Project) projects[i];

          viewPage._comboProjects.Items.Add(project);
        }

        viewPage._comboProjects.Text = _project.Name;
      }
    }

    #endregion

    #region Commands

    /// <summary>
    /// Lists the subfolders of projectPath that contain DocMan.XML. The item text is the part after
    /// the last backslash, and the Tag holds the full folder path; for example, `…\Data\ProjA`
    /// becomes `ProjA`.
    /// </summary>
    protected void OnOpenFillList(System.Windows.Forms.ListView list,
                               string projectPath)
    {
      list.Items.Clear();

      String [] projectDirs;
      String path;
      int idx;
      System.Windows.Forms.ListViewItem lvItem;

      projectDirs = Directory.GetDirectories(projectPath);

      foreach (String projectDir in projectDirs)
      {
        path = projectDir + "\\DocMan.XML";

        if (File.Exists(path))
        {
          idx = projectDir.LastIndexOf('\\') + 1;
          lvItem = list.Items.Add(projectDir.Substring(idx, projectDir.Length - idx));
          lvItem.Tag = projectDir;
        }
      }
    }

    /// <summary>
    /// Creates a Html-File from the print-document of a section
    /// </summary>
    public void CmdCreateHtml(AlvaNo.Document.Sections.Section section, int page)
    {
      // Passes the page argument through to DoExport, where a negative page exports the whole
      // section and any other value exports that single page index.
      if (section != null)
      {
        System.Windows.Forms.SaveFileDialog dlgSave;

        dlgSave = new System.Windows.Forms.SaveFileDialog();
        dlgSave.FileName = Helper.RemoveInvalidChars(section.Name);
        dlgSave.DefaultExt = "Html";
        dlgSave.Title = "Ausgabe als Html-Datei speichern";
        dlgSave.Filter = "Html-Dateien|*.html|Alle Dateien|*.*";
        dlgSave.InitialDirectory = Zennelia.Environment.DataPath;
        if (dlgSave.ShowDialog() == DialogResult.OK &&
            dlgSave.FileName.Length > 0)
        {
          HtmlExporter exp;

          exp = new HtmlExporter();
          exp.PreviewInBrowser = false;

          DoExport(exp, section, page, dlgSave.FileName);
        }
      }
    }

    /// <summary>
    /// Opens a Project
    /// </summary>
    public void CmdOpenProject()
    {
      // Only projects whose project file exists on disk are counted. If at least one exists, the
      // selection dialog is shown with the full project list. If none exists, the first listed
      // project is tried, which OpenProject rejects when it is null or has Version 0.
      ArrayList projects;

      projects = new ArrayList();

      if (MainFrame.ProjectList.Count > 0)
      {
        string filePath;

        foreach (Zennelia.DB.Project project in MainFrame.ProjectList.List)
        {
          filePath = project.FilePath + Project.FileName;
          if (File.Exists(filePath))
            projects.Add(project);
        }

        if (projects.Count > 0)
        {
          AlvaNo.Common.Dialog.ProjectSelect projectSelect;

          projectSelect = new AlvaNo.Common.Dialog.ProjectSelect();
          projectSelect.SetProjectList(MainFrame.ProjectList.List);

          if (projectSelect.ShowDialog() == DialogResult.OK)
            OpenProject(projectSelect.Project);
        }
        else
        {
          Zennelia.DB.Project project;

          project = MainFrame.ProjectList.Project(0);

          OpenProject(project);
        }
      }
    }

    public void CmdReflowProject()
    {
      // A full reformat of the whole project. CmdLayoutSettings relies on it after the layout has
      // changed.
      _project.Reformat(true);
    }

    /// <summary>
    /// Refreshes the active section
    /// </summary>
    public void CmdRefresh()
    {
      Section section;

      section = _project.ActiveSection;

      if (section != null)
        section.Update(true);
    }

    /// <summary>
    /// Reloads the active position
    /// </summary>
    public void CmdReload()
    {
      // Only positions can be reloaded. For other sections, and when no section is active, nothing
      // happens.
      Position position;

      position = _project.ActiveSection as Position;

      if (position != null)
      {
        DialogResult result;

        result = System.Windows.Forms.MessageBox.Show("Die Position wird neu eingefügt.\nZuvor manuell eingefügte Bilder u. Texte gehen evtl. verloren!\nSoll die Position trotzdem neu gelesen werden?",
                                       "Warnung",
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Warning);
        if (result == DialogResult.Yes)
          position.Reload();
      }
    }

    /// <summary>
    /// Converts projects
    /// </summary>
    public void CmdConvertProjects()
    {
      ViewManager.ProjectConvert();
    }

    /// <summary>
    /// Start fl-program
    /// </summary>
    public void CmdNewPosition(bool document)
    {
      // Does nothing without an open project. When the dialog asks only to create, it returns
      // before starting the program. Otherwise the wait flag is set before the start, so the
      // program's later XML-write notification is turned into a new section.
      if (_project != null)
      {
        PositionStartNew dlgStartFlProgram;

        dlgStartFlProgram = new PositionStartNew();

        if (dlgStartFlProgram.ShowDialog() == DialogResult.OK)
        {
          Zennelia.Common.FLProgram flProgram;

          flProgram = dlgStartFlProgram.Selected;

          if (dlgStartFlProgram.CreateOnly == true)
            return;

          _waitForPosition = true;
          _project.TaskManager.ProgramTask.Start(flProgram, null, false);
        }
      }
    }

    /// <summary>
    /// Add new chapter
    /// </summary>
    public void CmdNewChapter()
    {
      ChapterEdit dlgChapterEdit;

      dlgChapterEdit = new ChapterEdit();

      if (dlgChapterEdit.ShowDialog() == DialogResult.OK)
      {
        Manager sectionManager;

        sectionManager = _project.SectionManager;

        // AppendChapter returns the row of the new chapter, which becomes the selected tree row
        // before the tree is repainted.
        sectionManager.TreeControl.Row = sectionManager.AppendChapter(dlgChapterEdit.ChapterName);
        sectionManager.TreeControl.Invalidate(true);

        _project.SetModified();
      }
    }

    /// <summary>
    /// Close a project
    /// </summary>
    public void CloseProject()
    {
      // SaveModified ends processing and disposes the project. The tree sections and the preview
      // document are then cleared so that nothing points at the disposed project.
      if (_project == null)
        return;

      SaveModified(true, true);

      _project.SectionManager.Empty();
      _printPreview.C1PrintDocument = null;
      _project = null;
    }

    /// <summary>
    /// The row is a tree-grid row; the state change is delegated to the section manager, and the
    /// project is marked modified.
    /// </summary>
    public void CmdChangeState(int row)
    {
      _project.SectionManager.ChangeState(row);
      _project.SetModified();
    }

    /// <summary>
    /// Saves a layout to file with new user given name
    /// </summary>
    public void CmdSaveLayout()
    {
      // Stores a clone of the project layout under the name chosen in the dialog. An existing
      // entry with the same name is replaced, and the collection is saved.
      LayoutCollection newLayout;
      LayoutSave dlgSave;

      newLayout = ViewManager.LayoutCollection;

      dlgSave = new LayoutSave(newLayout);
      dlgSave.LayoutName = Project.Layout.Name;

      if (dlgSave.ShowDialog() == DialogResult.OK)
      {
        LayoutPage newStandard;

        newStandard = Project.Layout.Clone() as LayoutPage;
        newStandard.Name = dlgSave.LayoutName;

        newLayout[newStandard.Name] = newStandard;
        newLayout.Save();
      }
    }

    /// <summary>
    /// Saves a header to file with new user given name
    /// </summary>
    public void CmdSaveHeader()
    {
      // Same pattern as CmdSaveLayout, for the project's standard header.
      HeaderCollection newHeader;
      HeaderSave dlgSave;

      newHeader = ViewManager.HeaderCollection;

      dlgSave = new HeaderSave(newHeader);
      dlgSave.HeaderName = Project.HeaderStandard.Name;

      if (dlgSave.ShowDialog() == DialogResult.OK)
      {
        Header newStandard;

        newStandard = Project.HeaderStandard.Clone() as Header;
        newStandard.Name = dlgSave.HeaderName;

        newHeader[newStandard.Name] = newStandard;
        newHeader.Save();
      }
    }

    /// <summary>
    /// Sets or releases the page freeze
    /// </summary>
    public void CmdFreeze()
    {
      // Freezing is applied directly and also raises the revision. Releasing needs a confirmation,
      // and only when the project is currently frozen; releasing an unfrozen project leaves result
      // at No, so nothing changes. Pages are reflowed and the freeze indicator refreshed after any
      // OK, even when the freeze did not change.
      ProjectFreeze dlgFreeze;

      dlgFreeze = new ProjectFreeze();

      dlgFreeze.Freeze = Project.Freeze;
      if (dlgFreeze.ShowDialog() == DialogResult.OK)
      {
        DialogResult result;

        result = DialogResult.Yes;
        if (dlgFreeze.Freeze == false)
        {
          if (Project.Freeze == true)
          {
            result = System.Windows.Forms.MessageBox.Show("Solle die Seitenfixierung wirklich aufgehoben werden?",
                                                          "Frage", MessageBoxButtons.YesNo, MessageBoxIcon.Question);
          }
          else
            result = DialogResult.No;
        }
        else
        {
           _project.IncrementRevision(null);
        }

        if (result == DialogResult.Yes)
          Project.Freeze = dlgFreeze.Freeze;

        _project.TaskManager.ReflowPages();
        { 
          ViewPage viewPage;

          viewPage = ViewPage as ViewPage;

          viewPage.ShowFreeze(Project.Freeze);
        }
      }
    }

    /// <summary>
    /// Requires a valid printer for the layout's page settings; otherwise only a message is shown.
    /// On OK, the collections, layout, header and options are written back, the notes and title
    /// sheet formats are adjusted, and the whole project is reformatted, marked modified and saved
    /// at once.
    /// </summary>
    public void CmdLayoutSettings()
    {
      if (Project == null)
        return;

      if (Project.Layout.PageSettings.PrinterSettings.IsValid == false)
      {
        Zennelia.Common.Facilities.MessageBoxOK(
          "Seiteneinstellungen sind ohne installiertenDrucker nicht möglich !");
      }
      else
      {
        AlvaNo.Document.Dialog.Layout.Settings dlgLayoutSettings;
        AlvaNo.Document.Sections.Section sectionNotes;
        Options projectOptions;

        dlgLayoutSettings = new AlvaNo.Document.Dialog.Layout.Settings(ViewManager.LayoutCollection, ViewManager.HeaderCollection);

        sectionNotes = Project.SectionFromSheet(EnumSheet.NotesSheet);

        dlgLayoutSettings.SetPropertyMode(true);

        dlgLayoutSettings.PageLayout = Project.Layout;
        dlgLayoutSettings.PageHeader = Project.HeaderStandard;

        projectOptions = Project.Layout.Options;

        dlgLayoutSettings.PrintOptions = projectOptions.Print;
        dlgLayoutSettings.IndexOptions = projectOptions.Index;
        dlgLayoutSettings.NotesExist = sectionNotes != null ? true : false;

        if (dlgLayoutSettings.ShowDialog() == DialogResult.OK)
        {
          ViewManager.LayoutCollection = dlgLayoutSettings.LayoutCollection;
          ViewManager.HeaderCollection = dlgLayoutSettings.HeaderCollection;

          Project.Layout = dlgLayoutSettings.PageLayout;
          // The new layout is also written out as an INI file and handed to the positions builder,
          // so that new positions use it.
          Project.Layout.CreateIni();

          Project.PositionsBuilder.SetLayout(dlgLayoutSettings.PageLayout);

          Project.HeaderStandard = dlgLayoutSettings.PageHeader;
          projectOptions.Print = dlgLayoutSettings.PrintOptions;
          projectOptions.Index = dlgLayoutSettings.IndexOptions;

          _project.SetSheetFormat(EnumSheet.NotesSheet,
                                  projectOptions);

          AlvaNo.Document.Sections.Section sectionF;

          sectionF = _project.SectionFromSheet(EnumSheet.TitleSheet);
          if (sectionF != null)
            sectionF.Format = (projectOptions.Print & OptionsEnum.TitelHeader) != 0 ?
                                EnumFormat.Default : EnumFormat.Extended;

          dlgLayoutSettings.NotesExist = Project.ContainsSheet(EnumSheet.NotesSheet);

          CmdReflowProject();

          _project.SetModified();
          _project.Save(_projectPath);
        }
      }
    }
    /// <summary>
    /// Creates PDF-File from the print-document of a section
    /// </summary>
    /// <param name="section"></param>
    /// <param name="page"></param>
    public void CmdCreatePDF(AlvaNo.Document.Sections.Section section, int page)
    {
      // In demo mode no file is written; only the demo message is shown.
      if (MainFrame.IsDemo)
      {
        MainFrame.ShowDemoMessage();
        return;
      }

      if (section != null)
      {
        System.Windows.Forms.SaveFileDialog dlgSave;

        dlgSave = new System.Windows.Forms.SaveFileDialog();
        dlgSave.FileName = Helper.RemoveInvalidChars(section.Name);
        dlgSave.DefaultExt = "PDF";
        dlgSave.Title = "Ausgabe als PDF-Datei speichern";
        dlgSave.Filter = "PDF-Dateien|*.pdf|Alle Dateien|*.*";
        // The start folder is remembered in the profile under Path/PDF-Export and defaults to the
        // environment data path. After the export, the folder of the chosen file is stored back.
        dlgSave.InitialDirectory = MainFrame.Profile.Load("Path", "PDF-Export", Zennelia.Environment.DataPath);
        if (dlgSave.ShowDialog() == DialogResult.OK &&
            dlgSave.FileName.Length > 0)
        {
          PdfExporter exp;

          exp = new PdfExporter();
          exp.EmbedTrueTypeFonts = true;
          exp.PreviewInAcrobat = false;
          exp.UseCompression = true;

          string path;

          path = System.IO.Path.GetDirectoryName(dlgSave.FileName);

          DoExport(exp, section, page, dlgSave.FileName);

          MainFrame.Profile.Save("Path", "PDF-Export", path, false);
        }
      }
    }

    /// <summary>
    /// Worker-thread body started by AssureFormated. It renders each dirty, non-empty section in
    /// list order and advances the progress by that section's page count, stopping when the dialog
    /// signals an abort. Any exception, including thread abort or interrupt, marks the section
    /// being handled as dirty again so that a later pass renders it. The finally block always
    /// reports the result and clears _callBack.
    /// </summary>
    private void DoSectionRender(object objSections)
    {
      ArrayList sections;
      bool result;
      Section section;

      sections = objSections as ArrayList;
      result = true;
      section = null;
      try
      {
        if (_callBack != null)
        {
          _callBack.Begin();

          foreach (Section srcSection in sections)
          {
            section = srcSection;

            if (srcSection.Dirty == true && srcSection.Empty == false)
            {
              _callBack.SetActionText("Position :  " + srcSection.Name);
              srcSection.Render();
              _callBack.Increment(srcSection.PageCount);
            }

            if (_callBack.IsAborting == true)
            {
              result = false;
              break;
            }
          }
        }
      }
      catch (System.Threading.ThreadAbortException)
      {
        if (section != null)
          section.Dirty = true;
        result = false;
      }
      catch (System.Threading.ThreadInterruptedException)
      {
        if (section != null)
          section.Dirty = true;
        result = false;
      }
      catch (Exception)
      {
        if (section != null)
          section.Dirty = true;
        result = false;
      }
      finally
      {
        if (_callBack != null)
          _callBack.End(result);
        _callBack = null;
      }
    }

    /// <summary>
    /// Creates a PDF-File from all positions
    /// </summary>
    public void CmdCreatePDF()
    {
      // Renders any dirty sections first, then concatenates the pages of every visible section
      // that has a print document, in section order, into one PDF. Export errors are shown in a
      // message box. The folder is remembered even when there were no pages to export.
      if (MainFrame.IsDemo)
      {
        MainFrame.ShowDemoMessage();
        return;
      }

      ArrayList sections;

      // Arguments as used for printing, so export and print cover the same section list.
      sections = _project.SectionManager.Sections(null, true);

      if (AssureFormated(sections) == false)
        return;

      System.Windows.Forms.SaveFileDialog dlgSave;

      dlgSave = new System.Windows.Forms.SaveFileDialog();
      dlgSave.FileName = Zennelia.Common.Helper.RemoveInvalidChars(Project.Name);
      dlgSave.DefaultExt = "PDF";
      dlgSave.Title = "Ausgabe als PDF-Datei speichern";
      dlgSave.Filter = "PDF-Dateien|*.pdf";
      dlgSave.InitialDirectory = MainFrame.Profile.Load("Path", "PDF-Export", Zennelia.Environment.DataPath);
      if (dlgSave.ShowDialog() == DialogResult.OK &&
          dlgSave.FileName.Length > 0)
      {
        Cursor oldCursor;
        ArrayList pages;

        oldCursor = Cursor.Current;
        Cursor.Current = Cursors.WaitCursor;

        pages = new ArrayList(100);
        foreach (Section section in sections)
        {
          if (section.PrintDocument != null && 
              section.Visible == true)
          {
            pages.AddRange(section.PrintDocument.Pages);
          }
        }

        if (pages.Count > 0)
        {
          try
          {
            PdfExporter exp;

            exp = new PdfExporter();
            exp.EmbedTrueTypeFonts = true;
            exp.PreviewInAcrobat = false;
            exp.UseCompression = true;

            exp.ShowOptions = false;
            exp.Document = pages;
            exp.OutputFileName = dlgSave.FileName; 
            exp.Export();
          }
          catch (Exception e)
          {
            System.Windows.Forms.MessageBox.Show(e.Message);
          }
        }

        Cursor.Current = oldCursor;

        string path;

        path = System.IO.Path.GetDirectoryName(dlgSave.FileName);

        MainFrame.Profile.Save("Path", "PDF-Export", path, false);
      }
    }

    private void OnLongOpInProgress(object sender, LongOpInProgressArgs e)
    {

    }

    /// <summary>
    /// Creates RTF-File from the print-document of a section
    /// </summary>
    /// <param name="section"></param>
    /// <param name="page"></param>
    public void CmdCreateRTF(AlvaNo.Document.Sections.Section section, int page)
    {
      if (section != null)
      {
        System.Windows.Forms.SaveFileDialog dlgSave;

        dlgSave = new System.Windows.Forms.SaveFileDialog();
        dlgSave.FileName = Helper.RemoveInvalidChars(section.Name);
        dlgSave.DefaultExt = "RTF";
        dlgSave.Title = "Ausgabe als RTF-Datei speichern";
        dlgSave.Filter = "RTF-Dateien|*.rtf|Alle Dateien|*.*";
        dlgSave.InitialDirectory = Zennelia.Environment.DataPath;
        if (dlgSave.ShowDialog() == DialogResult.OK &&
            dlgSave.FileName.Length > 0)
        {
           RtfExporter exp;

          exp = new RtfExporter();

          DoExport(exp, section, page, dlgSave.FileName);
        }
      }
    }

    /// <summary>
    /// A negative page exports all pages of the section. Otherwise only `Pages[page]` is wrapped in
    /// a one-item list; for example, page 0 exports just the first page. Any failure, including a
    /// page index out of range, appears only as a message box.
    /// </summary>
    private void DoExport(IExporter exporter, AlvaNo.Document.Sections.Section section,
                          int page, string fileName)
    {
      try
      {
        if (page < 0)
          exporter.Document = section.PrintDocument.Pages;
        else
        {
          ArrayList doc;

          doc = new ArrayList(1);
          doc.Add(section.PrintDocument.Pages[page]);

          exporter.Document = doc;
        }

        exporter.ShowOptions = false;
        exporter.OutputFileName = fileName;
        exporter.Export();
      }
      catch (Exception e)
      {
        System.Windows.Forms.MessageBox.Show(e.Message);
      }
    }

    /// <summary>
    /// Sums the page counts of dirty, non-empty sections. With zero pages it returns true without a
    /// dialog. Otherwise _callBack is set before the worker is queued, because the worker reads it,
    /// and the modal progress dialog blocks until rendering ends. It returns false only when the
    /// dialog closes with Cancel.
    /// </summary>
    public bool AssureFormated(ArrayList sections)
    {
      int pageCnt;

      pageCnt = 0;
      foreach (AlvaNo.Document.Sections.Section section in sections)
      {
        if (section.Dirty && section.Empty == false)
          pageCnt += section.PageCount;
      }

      if (pageCnt > 0)
      {
        ProgressSingle dlgProgress;

        dlgProgress = new ProgressSingle();
        dlgProgress.Text = "Positionen formatieren";
        dlgProgress.SetInfoText("Nicht alle Positionen sind formatiert\r\nEs werden nun alle fehlenden Positionen formatiert");
        dlgProgress.SetRange(0, pageCnt);

        _callBack = dlgProgress;

        System.Threading.ThreadPool.QueueUserWorkItem(new System.Threading.WaitCallback(DoSectionRender), sections);

        if (dlgProgress.ShowDialog() == DialogResult.Cancel)
          return false;
      }

      return true;
    }

    /// <summary>
    /// Moves section
    /// </summary>
    /// <param name="srcRow">source-row</param>
    /// <param name="destRow">destination-row</param>
    public void CmdMoveSection(int srcRow, int destRow)
    {
      // Moving a group changes page numbering across the project, so pages are reformatted and
      // reflowed, and the active section is rendered again.
      _project.SectionManager.MoveGroup(srcRow, destRow);

      _project.Reformat(false);

      _project.SectionManager.ReflowPages();
      if (_project.ActiveSection != null)
        _project.TaskManager.Render(_project.ActiveSection, true, true);

      _project.SetModified();
    }

    /// <summary>
    /// Moves content
    /// </summary>
    /// <param name="srcRow">source-row</param>
    /// <param name="destRow">destination-row</param>
    public void CmdMoveContent(int srcRow, int destRow)
    {
      // Unlike CmdMoveSection, this only reflows pages and does no reformat.
      _project.SectionManager.MoveContent(srcRow, destRow, true);
      _project.SectionManager.ReflowPages();

      _project.SetModified();
    }

    /// <summary>
    /// Insert a sheet
    /// </summary>
    public void CmdInsertSheet(EnumSheet sheet)
    {
      Section section;
      string parentIdent;
      Manager sectionManager;
      int row;
      string title;

      section = null;
      // Sheet idents and titles are indexed by the enum value, so EnumSheet must match the order
      // of those arrays.
      parentIdent = Project.SheetIdents[(int)sheet];
      sectionManager = _project.SectionManager;
      row = _projectTree.Rows.Fixed;

      // A sheet that already exists is not inserted a second time.
      if (_project.ContainsSheet(sheet))
        return;

      // The target row is the grid's fixed rows plus one for each present sheet whose enum value
      // is lower than the target, since the target itself is absent. For example, with 1 fixed row
      // and sheets 0 and 1 present, inserting sheet 2 gives row 3.
      for (int i = 0; i < Project.SheetIdents.Length; i ++)
      {
        EnumSheet sheetLocal;

        sheetLocal = (EnumSheet) i;

        if (_project.ContainsSheet(sheetLocal))
          row ++;

        if (sheet == sheetLocal)
          break;
      }

      title = Project.SheetTitles[(int)sheet];

      switch (sheet)
      {
        case EnumSheet.TitleSheet:
        case EnumSheet.NotesSheet:
          {
            AlvaNo.Document.Sections.Content.RTF contentRTF;

            section = new Folder(_project, title, parentIdent);

            section.Movable = false;
            section.Format = EnumFormat.Name;
            // The notes sheet gets the Sheet format flag as well when the Notes print option is
            // set.
            if (sheet == EnumSheet.NotesSheet && (_project.Layout.Options.Print & OptionsEnum.Notes) != 0)
              section.Format |= EnumFormat.Sheet;

            contentRTF = new AlvaNo.Document.Sections.Content.RTF(section, title);

            // Inserts at the computed row when the grid has that many rows, and appends otherwise.
            // A failed insert discards the section.
            if (_projectTree.Rows.Count > row)
            {
              if (!sectionManager.Insert(section, section.Name, row))
                section = null;
            }
            else
              sectionManager.Append(section);

            if (section != null)
            {
              SheetFromConfig(section, contentRTF);

              section.Name = title;
            }
            break;
          }

        case EnumSheet.IndexSheet:
          {
            section = new Index(_project, title);
             
            // The index is always inserted at the computed row, with no append fallback.
            if (!sectionManager.Insert(section, section.Name, row))
              section = null;

            break;
          }
      }

      if (section != null)
      {
        // A newly inserted sheet becomes the active section only when none is active yet.
        if (_project.ActiveSection == null)
          _project.ActiveSection = section;

        Project.Add(section);

        _project.TaskManager.Render(section, false, true);

        // Resetting to -1 first makes the following assignment a real row change even when that
        // row was already selected.
        _projectTree.Row = -1;
        _projectTree.Row = row;

        _projectTree.Invalidate(true);
      }
    }

    /// <summary>
    /// Load content from config when new sheet
    /// is created
    /// </summary>
    /// <param name="section"></param>
    /// <param name="content"></param>
    private void SheetFromConfig(Section section, AlvaNo.Document.Sections.Content.RTF content)
    {
      // Looks for `<ident>.rtf` in the base path. If it is missing, the embedded resource
      // `AlvaNo.<ident>.rtf` is copied there, when such a resource exists. The content is pointed
      // at that file only when its own file does not exist yet, and it is then added to the
      // section.
      string ident;
      string filename;

      ident = section.Ident;
      filename = Zennelia.Environment.BasePath + ident + ".rtf";

      if (File.Exists(filename) == false)
      {
        string resourceIdent;
        System.Reflection.Assembly asmCurrent;

        resourceIdent = "AlvaNo." + ident + ".rtf";

        asmCurrent = GetType().Module.Assembly;

        asmCurrent.GetManifestResourceNames();

        Stream streamRessource;

        streamRessource = asmCurrent.GetManifestResourceStream(resourceIdent);
        if (streamRessource != null)
        {
          byte[] data;
          FileStream destFile;

          data = new byte[streamRessource.Length];

          streamRessource.Read(data, 0, (int)streamRessource.Length);

          destFile = new FileStream(filename, FileMode.Create);

          destFile.Write(data, 0, (int)streamRessource.Length);
          destFile.Close();
        }
      }

      if (File.Exists(content.PathAndFile()) == false)
        content.SetRtfSource(filename);
      section.Contents.Add(content);
    }

    /// <summary>
    /// The dialog works with project-wide page numbers, while the section prints with numbers
    /// counted from its own start. With PageStart 5 and page 0, the dialog proposes page 5; after
    /// OK, subtracting 4 gives local page 1.
    /// </summary>
    public void CmdPrintPage(AlvaNo.Document.Sections.Section section, int page)
    {
      if (MainFrame.IsDemo)
      {
        MainFrame.ShowDemoMessage();
        return;
      }

      PrintDialog dlgPrint;

      dlgPrint = new PrintDialog();

      dlgPrint.AllowSomePages = false;
      dlgPrint.PrinterSettings = Project.Layout.PageSettings.PrinterSettings;
      dlgPrint.PrinterSettings.PrinterName = Project.Layout.PrinterName;
      dlgPrint.AllowSomePages = true;
      dlgPrint.AllowSelection = false;

      PrinterSettings printerSettings;

      printerSettings = dlgPrint.PrinterSettings;

      printerSettings.FromPage = section.PageStart + page;
      printerSettings.ToPage = section.PageStart + page;
      printerSettings.PrintRange = PrintRange.SomePages;

      if (dlgPrint.ShowDialog() == DialogResult.OK)
      {
        dlgPrint.PrinterSettings.FromPage -= (section.PageStart - 1);
        dlgPrint.PrinterSettings.ToPage -= (section.PageStart - 1);

        section.Print(dlgPrint.PrinterSettings);
      }
    }

    /// <summary>
    /// Lets the user choose sections; a cancelled selection prints nothing. The chosen sections are
    /// rendered if needed before printing.
    /// </summary>
    public void CmdPrintSections()
    {
      ArrayList sections;

      sections = _project.SectionManager.Sections(null, true);

      SectionsSelect dlgSelect;

      dlgSelect = new SectionsSelect();
      dlgSelect.SetSections(sections);
      
      if (dlgSelect.ShowDialog() == DialogResult.OK)
        sections = dlgSelect.GetSelectedSections();
      else
        return;

      if (AssureFormated(sections) == false)
        return;

      // print ...
      PrintSections(sections);
    }

    /// <summary>
    /// Prints all positions
    /// </summary>
    public void CmdPrintAll()
    {
      // Prints every section from the manager, after rendering any dirty ones.
      if (MainFrame.IsDemo)
      {
        MainFrame.ShowDemoMessage();
        return;
      }

      ArrayList sections;

      sections = _project.SectionManager.Sections(null, true);

      if (AssureFormated(sections) == false)
        return;

      // print ...
      PrintSections(sections);
    }

    /// <summary>
    /// Counts pages only for visible, non-empty sections. A section without a print document asks
    /// the user whether to go on: No stops the whole print, and Yes leaves that section out. The
    /// pages are joined in section order into one PageDocument and printed with zero margins, and
    /// the previous margins are put back afterwards.
    /// </summary>
    private void PrintSections(ArrayList sections)
    {
      if (sections.Count > 0)
      {
        int pageCnt;

        pageCnt = 0;
        foreach (Section section in sections)
        {
          if (section.Visible == true && section.Empty == false)
          {
            if (section.PrintDocument == null)
            {
              string message;

              message = String.Format("Die Position <{0}> konnte nicht formatiert werden.\nDie Position muss evtl. neu eingefügt werden\nSoll trotzdem gedruckt werden ?", section.Name);

              if (System.Windows.Forms.MessageBox.Show(message, "Fehler", MessageBoxButtons.YesNo) == DialogResult.No)
                return;
              else 
                continue;
            }

            pageCnt += section.PageCount;
          }
        }

        PrintDialog dlgPrint;

        dlgPrint = new PrintDialog();

        dlgPrint.AllowSomePages = true;
        dlgPrint.PrinterSettings = Project.Layout.PageSettings.PrinterSettings;
        dlgPrint.PrinterSettings.PrinterName = Project.Layout.PrinterName;
        dlgPrint.PrinterSettings.FromPage = 1;
        // The proposed range covers all counted pages, starting at 1.
        dlgPrint.PrinterSettings.ToPage = pageCnt;

        if (dlgPrint.ShowDialog() == DialogResult.OK)
        {
          Cursor oldCursor;
          PrinterSettings printerSettings;
          PageDocument doc;
          Margins oldMargins;

          oldCursor = Cursor.Current;
          Cursor.Current = Cursors.WaitCursor;

          printerSettings = dlgPrint.PrinterSettings;

          doc = new PageDocument(Project.Layout.PageSettings);
          doc.Pages = new ArrayList(pageCnt);
          doc.PrinterSettings = printerSettings;
          oldMargins = doc.DefaultPageSettings.Margins;

          doc.DefaultPageSettings.Margins = new Margins(0, 0, 0, 0);

          // first step - concentrate pages...
          foreach (Section section in sections)
          {
            if (section.Visible == true && 
                section.Empty == false &&
                section.PrintDocument != null)
            {
              doc.Pages.AddRange(section.PrintDocument.Pages);
            }
          }

          doc.Print();

          doc.DefaultPageSettings.Margins = oldMargins;

          Cursor.Current = oldCursor;
        }
      }
    }

    /// <summary>
    /// Delete position
    /// </summary>
    /// <param name="dbPosition"></param>
    /// <returns></returns>
    public bool Remove(Zennelia.DB.Position dbPosition)
    {
      // The section is looked up by the position's FileIdent and removed through the section
      // manager. The method always returns true.
      string fileIdent;
      AlvaNo.Document.Sections.Section section;

      fileIdent = dbPosition.FileIdent;
      section = (AlvaNo.Document.Sections.Section) _project.Sections[fileIdent];

      Project.SectionManager.Remove(section);

      return true;
    }

    /// <summary>
    /// Forces reflow (re-evaluation of viewable pages)
    /// </summary>
    public void ReflowPages()
    {
      if (_project != null)
        _project.TaskManager.ReflowPages();
    }

    /// <summary>
    /// Has an empty body.
    /// </summary>
    public void CmdUpdate()
    {
    }

    #endregion

    #region Events

    /// <summary>
    /// Ignored while no project is open. Otherwise the page is enabled only when projects exist. A
    /// project change trims the sections whose positions were deleted in the database, and a new
    /// project enables the page.
    /// </summary>
    public void OnProjectEvent(object sender,
                               Zennelia.DB.EventArgs e)
    {
      if (_project == null)
        return;

      ViewPage.SetEnabled(MainFrame.ProjectList.Count > 0);

      switch (e.Action)
      {
        case Zennelia.DB.Action.ProjectChanged: TrimPositions(); break;
        case Zennelia.DB.Action.ProjectNew:
          {
            ViewPage.Enabled = true;
            break;
          }
      }
    }

    /// <summary>
    /// Only events for the open project are handled, and the section is found by the position's
    /// FileIdent. Delete, rename, archive and visibility changes act only when a section exists. An
    /// XML write updates an existing section, or creates one if CmdNewPosition is waiting for it,
    /// and always marks the project modified. A copy creates a section only while this page is the
    /// selected one.
    /// </summary>
    public void OnPositionEvent(object sender,
                                Zennelia.DB.EventArgs e)
    {
      if (_project == null ||
          _project.DBProject != e.Project)
        return;

      string fileIdent;
      AlvaNo.Document.Sections.Section section;

      fileIdent = e.Position.FileIdent;
      section = (AlvaNo.Document.Sections.Section) _project.Sections[fileIdent];

      switch (e.Action)
      {
        case Zennelia.DB.Action.PositionDelete:
          {
            if (section != null)
              Project.SectionManager.Delete(section);
            break;
          }

        case Zennelia.DB.Action.PositionRename:
          {
            if (section != null)
              _project.SectionManager.UpdateTitle(section);
            break;
          }

        case Zennelia.DB.Action.PositionWriteXML:
          {
            if (section != null)
              section.Update(false);
            else
            {
              if (_waitForPosition == true)
                CreatePosition(e.Position, false);

              // Cleared even when no section was created, so only the first unknown position after
              // a start is taken.
              _waitForPosition = false;
            }

            Project.SetModified();
            break;
          }

        case Zennelia.DB.Action.PositionCopy:
          {
            if (ViewManager.SelectedPage != ViewPage)
              break;

            CreatePosition(e.Position, false);

            break;
          }

        case Zennelia.DB.Action.PositionArchiv:
          {
            if (section != null && e.Position.Archiv == true)
              Project.SectionManager.Remove(section);
            break;
          }

        case Zennelia.DB.Action.PositionVisible:
          {
            if (section != null)
              Project.SectionManager.SetState(section, section.Visible);

            break;
          }
      }
    }

    /// <summary>
    /// Acts only while the project is frozen. The user picks a revision for the changed section; on
    /// OK, the section is rendered again, the index is marked dirty and rendered, and the project
    /// revision is raised to match.
    /// </summary>
    private void Section_SectionUpdate(object sender, EventArgs e)
    {
      if (_project.Freeze == true)
      {
        Section section;
        RevisionLevel dlgRev;

        section = sender as Section;

        dlgRev = new RevisionLevel();
        dlgRev.Revision = _project.Revision;

        if (dlgRev.ShowDialog() ==  DialogResult.OK)
        {
          section.Revision = dlgRev.Revision;

          _project.TaskManager.Render(section, true, true);
          _project.Index.Dirty = true;
          _project.TaskManager.Render(_project.Index, false, false);

          _project.IncrementRevision(section.Revision);
        }
      }
    }

    #endregion

    #region Delegates

    /// <summary>
    /// Signature used when CreatePosition marshals itself to the view's thread.
    /// </summary>
    private delegate bool CreatePositionDelegate(Zennelia.DB.Position dbPosition, bool silent);

    /// <summary>
    /// Signature of OnProjectSwitched, which receives the newly opened database project.
    /// </summary>
    public delegate void ProjectSwitched(object sender, ProjectEventArgs e);

    /// <summary>
    /// Signature used when SaveProject marshals itself to the view's thread.
    /// </summary>
    private delegate void SaveProjectDelegate();

    #endregion
  }
}
