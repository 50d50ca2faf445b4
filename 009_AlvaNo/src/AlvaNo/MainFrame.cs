/*
 * Hosts the application's main window and its process start-up. The static constructor runs before
 * Main and may open a trace log. It then checks the license, the database, the program path and a
 * printer; only when all of them pass does it set DBVersion to 1, show the splash and build the
 * shared program and project lists. Main runs the form only for a single instance, guarded by a
 * named mutex plus a locked file, and the constructor and Load wire the status-bar icons, the user
 * profile and the view manager. Most commands are then forwarded to the selected view page or the
 * view manager, pages merge their own links into the File, Edit, View and Extra menus through
 * PrepareMenu, and closing unregisters the DB event window and saves layout and profile.
 */
using System;
using System.IO;
using System.ComponentModel;
using System.Globalization;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Printing;
using System.Reflection;
using System.Windows.Forms;
using System.Threading;

using Zennelia.API;
using Zennelia.Common;
using Zennelia.DB;
using EventArgs = System.EventArgs;
using Zennelia.Controls;
using Zennelia.Components;

using C1.Win.C1Command;
using Crownwood.DotNetMagic.Common;
using AlvaNo.Document;

namespace AlvaNo
{
    public class MainFrame : System.Windows.Forms.Form
    {
        /// <summary>
        /// Set by the static constructor when the first command-line argument is /TRACE in any
        /// letter case; read through IsTrace.
        /// </summary>
        private static bool _trace;
        /// <summary>
        /// Designer component that InitializeComponent tells to restore this form's location;
        /// layout saving itself goes through the static LayoutManager.Save calls.
        /// </summary>
        private LayoutManager _layoutManager;
        /// <summary>
        /// Passed to LayoutManager.Version in the static constructor together with the state file
        /// name.
        /// </summary>
        public const string LayoutVersion = "1.0.1.1";
        /// <summary>
        /// Handed to the configuration's license check; a failed check stops the static constructor
        /// before DBVersion is set, so Main never opens the window.
        /// </summary>
        public const uint ProgramKey = 20050;
        public const string INTRO_FILE_1 = "FL-INTRO1-FLM.rtf";
        public const string INTRO_FILE_2 = "FL-INTRO2-FLM.rtf";
        public const string INTRO_FILE_ALL = "FL-Manager-Einführung in die Anwendung.pdf";
        /// <summary>
        /// Raised from _statusBar_PanelClick when the task LED panel is clicked; the program LED
        /// panel raises OnProgramLEDClick instead.
        /// </summary>
        public event TaskLEDClick OnTaskLEDClick;
        public event ProgramLEDClick OnProgramLEDClick;
        /// <summary>
        /// Raised from the Edit and File menu Popup handlers with the menu as sender, so pages can
        /// adjust their items just before the menu opens.
        /// </summary>
        public event EditMenuPopup OnEditMenuPopup;
        public event FileMenuPopup OnFileMenuPopup;

        /// <summary>
        /// Created with initial ownership in Main and kept in a static field, so it stays
        /// referenced until the process ends.
        /// </summary>
        static Mutex _mutex = null;
        //----.. Contextmenüs
        private int _countMenuFile = 0;
        private int _countMenuEdit = 0;
        private int _countMenuView = 0;
        private int _countMenuExtra = 0;

        /// <summary>
        /// Created only in MainFrame_Load, so it is null until the form has loaded; most command
        /// handlers forward through it.
        /// </summary>
        private AlvaNo.Common.ViewManager _viewManager;

        /// <summary>
        /// Loaded once from embedded resources in the constructor and shared by the two LED panels:
        /// red marks an active task, green an active program, and gray is the idle state for both.
        /// </summary>
        private Icon _ledRed;
        private Icon _ledGray;
        private Icon _ledGreen;

        /// <summary>
        /// Stays at the default 0 unless every start-up check in the static constructor passes;
        /// Main runs the form only when it is 1.
        /// </summary>
        private static int DBVersion;
        private static Profile _profile = null;
        /// <summary>
        /// Created on the first ShowSplash and reset to null by HideSplash, which makes repeated
        /// HideSplash calls do nothing and lets a later ShowSplash build a new dialog.
        /// </summary>
        private static AlvaNo.Common.Controls.Splash _splashDlg = null;
        
        // Programblatt
        public static Zennelia.Common.ProgramList _programList;
        // Projektblatt
        public static Zennelia.DB.ProjectList _projectList;

        /// <summary>
        /// Built in the static constructor before any check, so it exists even when a later check
        /// fails; IsDemo and MainFrame_Closed read it later.
        /// </summary>
        static public AlvaNo.Common.Configuration _config;
        private C1CommandLink _lnkHelpMenu;
        private C1CommandMenu _menuHelp;
        private C1CommandLink _lnkMenHelpContent;
        private C1Command _cmdHelpContent;
        private C1CommandLink _lnkMenHelpIndex;
        private C1CommandLink _lnkMenHelpSearch;
        private C1Command _cmdHelpIndex;
        private C1Command _cmdHelpSearch;
        private C1Command _cmdHelpInfo;
        private C1CommandLink _lnkMenHelpInfo;
        private Crownwood.DotNetMagic.Controls.TabControl _tabWorkSheet;
        private Crownwood.DotNetMagic.Controls.TabPage _tabPageProjects;
        private Crownwood.DotNetMagic.Controls.TabPage _tabPageDocument;
        private Crownwood.DotNetMagic.Controls.TabPage _tabPageProgram;
        private AlvaNo.Projects.ViewPage _viewPageProjects;
        private AlvaNo.Document.ViewPage _viewPageDocument;
        private C1Command _cmdPDFDokument;
        private C1CommandLink _lnkMenPDFDokument;
        /// <summary>
        /// Window message number returned by DBEvents.RegisterWindow in MainFrame_Load; the
        /// constructor sets it to -1 until then.
        /// </summary>
        protected int _registredMessage;

        /// <summary>
        /// Writes to AlvaNo.log in the INI path and is only created when tracing is on.
        /// </summary>
        private static TextWriterTraceListener _logListener;

        /// <summary>
        /// True when the settings file did not exist at construction; the test runs before Profile
        /// is created from that file name.
        /// </summary>
        private bool _firstRun;

        internal C1MainMenu _mainMenu;
        private C1CommandHolder _cmdHolderMain;
        private System.Windows.Forms.ImageList _imageMenu;
        private System.Windows.Forms.ImageList _imageTab;
        private C1CommandDock _commandDockBar;
        private System.ComponentModel.IContainer components;
        private C1ContextMenu _contextMenuNew;
        internal C1Command _cmdFileOpen;
        internal C1Command _cmdFileSave;
        internal C1Command _cmdFileExit;
        internal C1CommandMenu _menuEdit;
        internal C1Command _cmdEditCut;
        internal C1Command _cmdEditCopy;
        internal C1Command _cmdEditPaste;
        internal C1Command _cmdEditDelete;
        internal C1Command _cmdEditUndo;
        internal C1Command _cmdEditRedo;
        internal C1CommandMenu _menuView;
        internal C1CommandMenu _menuToolbar;
        internal C1Command _cmdViewSymbol;
        internal C1Command _cmdViewList;
        internal C1Command _cmdViewDetails;
        internal C1CommandMenu _menuExtra;
        private C1CommandLink _lnkMenuExit;
        private C1CommandLink _lnkFileMenu;
        private C1CommandLink _lnkEditMenu;
        private C1CommandLink _lnkViewMenu;
        private C1CommandLink _lnkExtraMenu;
        private C1CommandLink _lnkMenuToolbar;
        private System.Windows.Forms.StatusBarPanel _statusMessage;
        private C1Command _cmdFileNew;
        internal System.Windows.Forms.StatusBarPanel _statusPageCount;
        private System.Windows.Forms.StatusBarPanel _statusPage;
        private System.Windows.Forms.StatusBarPanel _statusPrgLED;
        private System.Windows.Forms.StatusBarPanel _statusProgram;
        private System.Windows.Forms.StatusBar _statusBar;
        private System.Windows.Forms.StatusBarPanel _statusTaskLED;
        private C1Command _cmdUserProfile;
        private C1Command _cmdProjectConvert;
        private C1Command _cmdProjectlist;
        internal C1Command _cmdSettings;
        private C1CommandLink _lnkMenLayout;
        internal C1Command _cmdLayout;
        private C1CommandLink _lnkMenBackup;
        internal C1Command _cmdBackup;
        private C1CommandLink _lnkMenUserProfile;
        private C1CommandLink _lnkMenProjectConvert;
        private C1CommandLink _lnkMenProjectList;
        private C1CommandLink _lnkMenRestore;
        private C1CommandLink _lnkMenSettings;
        private C1CommandLink _lnkBarSaveAndExit;
        private C1Command _cmdSaveAndExit;
        private C1Command _cmdProgramPage;
        private C1Command _cmdDocumentPage;
        private C1Command _cmdProjectPage;
        private C1ToolBar _mainToolbar;
        private AlvaNo.Programmes.ViewPage _viewPageProgram;
        private C1Command _cmdDataRecovery;
        internal C1CommandMenu _menuFile;
        private C1CommandLink _lnkMenProjPage;
        private C1CommandLink _lnkMenDocPage;
        private C1CommandLink _lnkMenProgPage;
        private C1Command _cmdUpdateInfo;
        private C1CommandLink _lnkMenUpdateInfo;
        private C1CommandLink _lnkMenRecovery;
        private C1CommandLink _lnkMenRepair;
        private C1Command _cmdProjectRepair;
        private C1Command _cmdRestore;

        /// <summary>
        /// Sets the static page back-reference, builds the designer controls, records the designer
        /// menu sizes, loads the LED icons and opens the user profile.
        /// </summary>
        public MainFrame()
        {
            // Assigned before InitializeComponent, so the static back-reference is already set
            // when that method constructs the three view pages.
            AlvaNo.Common.ViewPage._mainFrame = this;
                  
            //
            // Required for Windows Form Designer support
            //
            InitializeComponent();

            // Snapshot of the designer-built link counts: File holds 1 (Exit), Edit 0, View 3 and
            // Extra 9; PrepareMenu trims each menu back to this size before merging a page's
            // links.
            _countMenuFile = this._menuFile.CommandLinks.Count;
            _countMenuEdit = this._menuEdit.CommandLinks.Count;
            _countMenuView = this._menuView.CommandLinks.Count;
            _countMenuExtra = this._menuExtra.CommandLinks.Count;

            _registredMessage = -1;

            // Ikonen für Statusbar
            Assembly myAssembly = this.GetType().Module.Assembly;
            // The resource names must match the embedded icon names exactly, as no fallback icon
            // is provided.
            _ledRed  = new Icon(myAssembly.GetManifestResourceStream("AlvaNo.LEDRed24.ico"));
            _ledGray = new Icon(myAssembly.GetManifestResourceStream("AlvaNo.LEDGray24.ico"));            
            _ledGreen= new Icon(myAssembly.GetManifestResourceStream("AlvaNo.LEDGreen24.ico"));
            
            // Sprache & Einstellungen laden
            string version = myAssembly.GetName().Version.ToString();
            string profileName = FileNames.SettingsFile;

            // Wenn noch keine Settings vorhanden sind, dann ist es der erste Aufruf
            _firstRun = File.Exists(profileName) == false;

            // The profile gets the settings file name and the assembly version; it is kept in a
            // static field so the static Profile property serves it, and MainFrame_Closed saves
            // it.
            _profile = new Profile(profileName, version);
           

  
            Zennelia.DB.Notify.SyncControl = this;
        }

        /// <summary>
        /// Runs once before Main, because Main is a static member of this class; each failed check
        /// returns early, leaving DBVersion at 0 and the program and project lists null.
        /// </summary>
        static MainFrame()
        {
            bool bDeleteLogFile = false;

            // Trace einschalten
            string[] args = System.Environment.GetCommandLineArgs();
            // Only the first argument after the executable path is examined, e.g. "AlvaNo.exe
            // /trace" turns tracing on while "AlvaNo.exe /x /trace" does not.
            if( args.Length > 1 )
            {
                // Trace starten ?
                if( args[1].ToUpper() == "/TRACE" )
                {
                    _trace = true;
                }
            }

            if( _trace )
            {
                string trcPath = Path.Combine(Zennelia.Environment.IniPath, "AlvaNo.log");
                StreamWriter wr = null;
                // A missing log file is created; an existing one keeps its content and new output
                // is appended.
                if( File.Exists(trcPath) == false || bDeleteLogFile )
                {
                    wr = File.CreateText(trcPath);
                }
                else
                {
                    wr = File.AppendText(trcPath);
                }

                _logListener = new TextWriterTraceListener(wr);
                _logListener.Name = "AlvaNo";
                Trace.Listeners.Add(_logListener);

                // AutoFlush writes every trace line straight to the file, so the log holds
                // everything written up to the moment the process stops.
                Trace.AutoFlush = true;
                Trace.IndentLevel = 0;
                Trace.IndentSize = 2;
            }

            _config = new AlvaNo.Common.Configuration();

            // Lizenzen speziell für den FL-Manager prüfen
            if( _config.CheckLicense(ProgramKey) == false )
            {
                // Returning here leaves DBVersion at 0, so Main skips Application.Run and the
                // process ends without a window; the returns after the database and path checks
                // behave the same.
                return;
            }

            // FL-Datenbank gefunden ?
            if( _config.CheckFLDB() == false )
            {
				return;
			}

            // Verzeichnis Programme gefunden
            if (_config.CheckPath() == false)
            {
                return;
            }

            // Ist ein Drucker installiert ?
            if (PrinterSettings.InstalledPrinters.Count == 0)
            {
                // Checked before the splash is shown, so the user sees only this message box, and
                // Main then exits because DBVersion is still 0.
                MessageBox.Show("Es ist noch kein Drucker installiert.\n"+
                                "Das Programm kann ohne installierten Drucker nicht gestartet werden.\n", "Fehler");
                return;
            }

            // FL- oder Zennelia!-Datenbank vorhanden ?
            DBVersion = 1;

            // Shown only after all checks pass; MainFrame_Load hides it once the window has
            // loaded.
            ShowSplash();

  			// Programmlistenobjekt erstellen ( auf Programm- und Konstruktionsschicht ist dies nicht vorhanden )
			_programList = new Zennelia.Common.ProgramList(true);

			// Projektlistenobjekt erstellen
			// noch keine FLM-Liste vorhanden, daher ist diese nur schreibgeschützt
            _projectList = new Zennelia.DB.ProjectList(_programList);

            // Layout 24.9.2009
            LayoutManager.Path = Zennelia.Environment.IniPath;
            // Set before any MainFrame exists, so the LayoutManager.Save calls in WndProc and
            // MainFrame_Closed write the state file in the INI path under LayoutVersion.
            LayoutManager.SaveAllways = false;
            LayoutManager.FileName = FileNames.StateFileName;
            LayoutManager.Version = LayoutVersion;
        }

        /// <summary>
        /// Clean up any resources being used.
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
        }

        #region Vom Windows Form Designer generierter Code
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MainFrame));
            this._mainMenu = new C1.Win.C1Command.C1MainMenu();
            this._lnkFileMenu = new C1.Win.C1Command.C1CommandLink();
            this._menuFile = new C1.Win.C1Command.C1CommandMenu();
            this._lnkMenuExit = new C1.Win.C1Command.C1CommandLink();
            this._cmdFileExit = new C1.Win.C1Command.C1Command();
            this._lnkEditMenu = new C1.Win.C1Command.C1CommandLink();
            this._menuEdit = new C1.Win.C1Command.C1CommandMenu();
            this._lnkViewMenu = new C1.Win.C1Command.C1CommandLink();
            this._menuView = new C1.Win.C1Command.C1CommandMenu();
            this._lnkMenProjPage = new C1.Win.C1Command.C1CommandLink();
            this._cmdProjectPage = new C1.Win.C1Command.C1Command();
            this._lnkMenDocPage = new C1.Win.C1Command.C1CommandLink();
            this._cmdDocumentPage = new C1.Win.C1Command.C1Command();
            this._lnkMenProgPage = new C1.Win.C1Command.C1CommandLink();
            this._cmdProgramPage = new C1.Win.C1Command.C1Command();
            this._lnkExtraMenu = new C1.Win.C1Command.C1CommandLink();
            this._menuExtra = new C1.Win.C1Command.C1CommandMenu();
            this._lnkMenLayout = new C1.Win.C1Command.C1CommandLink();
            this._cmdLayout = new C1.Win.C1Command.C1Command();
            this._lnkMenBackup = new C1.Win.C1Command.C1CommandLink();
            this._cmdBackup = new C1.Win.C1Command.C1Command();
            this._lnkMenRestore = new C1.Win.C1Command.C1CommandLink();
            this._cmdRestore = new C1.Win.C1Command.C1Command();
            this._lnkMenSettings = new C1.Win.C1Command.C1CommandLink();
            this._cmdSettings = new C1.Win.C1Command.C1Command();
            this._lnkMenUserProfile = new C1.Win.C1Command.C1CommandLink();
            this._cmdUserProfile = new C1.Win.C1Command.C1Command();
            this._lnkMenProjectConvert = new C1.Win.C1Command.C1CommandLink();
            this._cmdProjectConvert = new C1.Win.C1Command.C1Command();
            this._lnkMenRepair = new C1.Win.C1Command.C1CommandLink();
            this._cmdProjectRepair = new C1.Win.C1Command.C1Command();
            this._lnkMenProjectList = new C1.Win.C1Command.C1CommandLink();
            this._cmdProjectlist = new C1.Win.C1Command.C1Command();
            this._lnkMenRecovery = new C1.Win.C1Command.C1CommandLink();
            this._cmdDataRecovery = new C1.Win.C1Command.C1Command();
            this._lnkHelpMenu = new C1.Win.C1Command.C1CommandLink();
            this._menuHelp = new C1.Win.C1Command.C1CommandMenu();
            this._lnkMenHelpContent = new C1.Win.C1Command.C1CommandLink();
            this._cmdHelpContent = new C1.Win.C1Command.C1Command();
            this._lnkMenHelpIndex = new C1.Win.C1Command.C1CommandLink();
            this._cmdHelpIndex = new C1.Win.C1Command.C1Command();
            this._lnkMenHelpSearch = new C1.Win.C1Command.C1CommandLink();
            this._cmdHelpSearch = new C1.Win.C1Command.C1Command();
            this._lnkMenUpdateInfo = new C1.Win.C1Command.C1CommandLink();
            this._cmdUpdateInfo = new C1.Win.C1Command.C1Command();
            this._lnkMenPDFDokument = new C1.Win.C1Command.C1CommandLink();
            this._cmdPDFDokument = new C1.Win.C1Command.C1Command();
            this._lnkMenHelpInfo = new C1.Win.C1Command.C1CommandLink();
            this._cmdHelpInfo = new C1.Win.C1Command.C1Command();
            this._cmdEditCut = new C1.Win.C1Command.C1Command();
            this._cmdEditCopy = new C1.Win.C1Command.C1Command();
            this._cmdEditPaste = new C1.Win.C1Command.C1Command();
            this._cmdEditDelete = new C1.Win.C1Command.C1Command();
            this._menuToolbar = new C1.Win.C1Command.C1CommandMenu();
            this._lnkMenuToolbar = new C1.Win.C1Command.C1CommandLink();
            this._cmdViewSymbol = new C1.Win.C1Command.C1Command();
            this._cmdViewDetails = new C1.Win.C1Command.C1Command();
            this._cmdViewList = new C1.Win.C1Command.C1Command();
            this._cmdFileNew = new C1.Win.C1Command.C1Command();
            this._cmdHolderMain = new C1.Win.C1Command.C1CommandHolder();
            this._contextMenuNew = new C1.Win.C1Command.C1ContextMenu();
            this._cmdFileOpen = new C1.Win.C1Command.C1Command();
            this._cmdFileSave = new C1.Win.C1Command.C1Command();
            this._cmdEditUndo = new C1.Win.C1Command.C1Command();
            this._cmdEditRedo = new C1.Win.C1Command.C1Command();
            this._cmdSaveAndExit = new C1.Win.C1Command.C1Command();
            this._imageMenu = new System.Windows.Forms.ImageList(this.components);
            this._commandDockBar = new C1.Win.C1Command.C1CommandDock();
            this._mainToolbar = new C1.Win.C1Command.C1ToolBar();
            this._lnkBarSaveAndExit = new C1.Win.C1Command.C1CommandLink();
            this._imageTab = new System.Windows.Forms.ImageList(this.components);
            this._statusBar = new System.Windows.Forms.StatusBar();
            this._statusTaskLED = new System.Windows.Forms.StatusBarPanel();
            this._statusMessage = new System.Windows.Forms.StatusBarPanel();
            this._statusPrgLED = new System.Windows.Forms.StatusBarPanel();
            this._statusProgram = new System.Windows.Forms.StatusBarPanel();
            this._statusPage = new System.Windows.Forms.StatusBarPanel();
            this._statusPageCount = new System.Windows.Forms.StatusBarPanel();
            this._layoutManager = new Zennelia.Components.LayoutManager(this.components);
            this._tabWorkSheet = new Crownwood.DotNetMagic.Controls.TabControl();
            this._tabPageProjects = new Crownwood.DotNetMagic.Controls.TabPage();
            this._viewPageProjects = new AlvaNo.Projects.ViewPage();
            this._tabPageDocument = new Crownwood.DotNetMagic.Controls.TabPage();
            this._viewPageDocument = new AlvaNo.Document.ViewPage();
            this._tabPageProgram = new Crownwood.DotNetMagic.Controls.TabPage();
            this._viewPageProgram = new AlvaNo.Programmes.ViewPage();
            ((System.ComponentModel.ISupportInitialize)(this._cmdHolderMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this._commandDockBar)).BeginInit();
            this._commandDockBar.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this._statusTaskLED)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this._statusMessage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this._statusPrgLED)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this._statusProgram)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this._statusPage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this._statusPageCount)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this._layoutManager)).BeginInit();
            this._tabWorkSheet.SuspendLayout();
            this._tabPageProjects.SuspendLayout();
            this._tabPageDocument.SuspendLayout();
            this._tabPageProgram.SuspendLayout();
            this.SuspendLayout();
            // 
            // _mainMenu
            // 
            this._mainMenu.CommandHolder = null;
            this._mainMenu.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkFileMenu,
            this._lnkEditMenu,
            this._lnkViewMenu,
            this._lnkExtraMenu,
            this._lnkHelpMenu});
            resources.ApplyResources(this._mainMenu, "_mainMenu");
            this._mainMenu.Name = "_mainMenu";
            // 
            // _lnkFileMenu
            // 
            this._lnkFileMenu.Command = this._menuFile;
            resources.ApplyResources(this._lnkFileMenu, "_lnkFileMenu");
            // 
            // _menuFile
            // 
            this._menuFile.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkMenuExit});
            this._menuFile.Name = "_menuFile";
            resources.ApplyResources(this._menuFile, "_menuFile");
            this._menuFile.Popup += new System.EventHandler(this._menuFile_Popup);
            // 
            // _lnkMenuExit
            // 
            this._lnkMenuExit.Command = this._cmdFileExit;
            this._lnkMenuExit.Delimiter = true;
            resources.ApplyResources(this._lnkMenuExit, "_lnkMenuExit");
            // 
            // _cmdFileExit
            // 
            this._cmdFileExit.Name = "_cmdFileExit";
            resources.ApplyResources(this._cmdFileExit, "_cmdFileExit");
            this._cmdFileExit.Click += new C1.Win.C1Command.ClickEventHandler(this.cmdFileExit_Click);
            // 
            // _lnkEditMenu
            // 
            this._lnkEditMenu.Command = this._menuEdit;
            resources.ApplyResources(this._lnkEditMenu, "_lnkEditMenu");
            // 
            // _menuEdit
            // 
            this._menuEdit.Name = "_menuEdit";
            resources.ApplyResources(this._menuEdit, "_menuEdit");
            this._menuEdit.Popup += new System.EventHandler(this._menuEdit_Popup);
            // 
            // _lnkViewMenu
            // 
            this._lnkViewMenu.Command = this._menuView;
            resources.ApplyResources(this._lnkViewMenu, "_lnkViewMenu");
            // 
            // _menuView
            // 
            this._menuView.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkMenProjPage,
            this._lnkMenDocPage,
            this._lnkMenProgPage});
            this._menuView.Name = "_menuView";
            resources.ApplyResources(this._menuView, "_menuView");
            // 
            // _lnkMenProjPage
            // 
            this._lnkMenProjPage.ButtonLook = C1.Win.C1Command.ButtonLookFlags.Text;
            this._lnkMenProjPage.Command = this._cmdProjectPage;
            // 
            // _cmdProjectPage
            // 
            this._cmdProjectPage.ImageIndex = 19;
            this._cmdProjectPage.Name = "_cmdProjectPage";
            resources.ApplyResources(this._cmdProjectPage, "_cmdProjectPage");
            this._cmdProjectPage.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectPage_Click);
            // 
            // _lnkMenDocPage
            // 
            this._lnkMenDocPage.ButtonLook = C1.Win.C1Command.ButtonLookFlags.Text;
            this._lnkMenDocPage.Command = this._cmdDocumentPage;
            // 
            // _cmdDocumentPage
            // 
            this._cmdDocumentPage.ImageIndex = 20;
            this._cmdDocumentPage.Name = "_cmdDocumentPage";
            resources.ApplyResources(this._cmdDocumentPage, "_cmdDocumentPage");
            this._cmdDocumentPage.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdDocumentPage_Click);
            // 
            // _lnkMenProgPage
            // 
            this._lnkMenProgPage.ButtonLook = C1.Win.C1Command.ButtonLookFlags.Text;
            this._lnkMenProgPage.Command = this._cmdProgramPage;
            // 
            // _cmdProgramPage
            // 
            this._cmdProgramPage.ImageIndex = 18;
            this._cmdProgramPage.Name = "_cmdProgramPage";
            resources.ApplyResources(this._cmdProgramPage, "_cmdProgramPage");
            this._cmdProgramPage.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProgramPage_Click);
            // 
            // _lnkExtraMenu
            // 
            this._lnkExtraMenu.Command = this._menuExtra;
            resources.ApplyResources(this._lnkExtraMenu, "_lnkExtraMenu");
            // 
            // _menuExtra
            // 
            this._menuExtra.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkMenLayout,
            this._lnkMenBackup,
            this._lnkMenRestore,
            this._lnkMenSettings,
            this._lnkMenUserProfile,
            this._lnkMenProjectConvert,
            this._lnkMenRepair,
            this._lnkMenProjectList,
            this._lnkMenRecovery});
            this._menuExtra.Name = "_menuExtra";
            resources.ApplyResources(this._menuExtra, "_menuExtra");
            // 
            // _lnkMenLayout
            // 
            this._lnkMenLayout.Command = this._cmdLayout;
            resources.ApplyResources(this._lnkMenLayout, "_lnkMenLayout");
            // 
            // _cmdLayout
            // 
            this._cmdLayout.Name = "_cmdLayout";
            resources.ApplyResources(this._cmdLayout, "_cmdLayout");
            this._cmdLayout.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdLayout_Click);
            // 
            // _lnkMenBackup
            // 
            this._lnkMenBackup.Command = this._cmdBackup;
            this._lnkMenBackup.SortOrder = 1;
            resources.ApplyResources(this._lnkMenBackup, "_lnkMenBackup");
            // 
            // _cmdBackup
            // 
            this._cmdBackup.ImageIndex = 26;
            this._cmdBackup.Name = "_cmdBackup";
            resources.ApplyResources(this._cmdBackup, "_cmdBackup");
            this._cmdBackup.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdBackup_Click);
            // 
            // _lnkMenRestore
            // 
            this._lnkMenRestore.Command = this._cmdRestore;
            this._lnkMenRestore.SortOrder = 2;
            resources.ApplyResources(this._lnkMenRestore, "_lnkMenRestore");
            // 
            // _cmdRestore
            // 
            this._cmdRestore.Name = "_cmdRestore";
            this._cmdRestore.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdRestore_Click);
            // 
            // _lnkMenSettings
            // 
            this._lnkMenSettings.Command = this._cmdSettings;
            this._lnkMenSettings.SortOrder = 3;
            resources.ApplyResources(this._lnkMenSettings, "_lnkMenSettings");
            // 
            // _cmdSettings
            // 
            this._cmdSettings.Name = "_cmdSettings";
            resources.ApplyResources(this._cmdSettings, "_cmdSettings");
            this._cmdSettings.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdSettings_Click);
            // 
            // _lnkMenUserProfile
            // 
            this._lnkMenUserProfile.Command = this._cmdUserProfile;
            this._lnkMenUserProfile.SortOrder = 4;
            resources.ApplyResources(this._lnkMenUserProfile, "_lnkMenUserProfile");
            // 
            // _cmdUserProfile
            // 
            this._cmdUserProfile.Enabled = false;
            this._cmdUserProfile.Name = "_cmdUserProfile";
            // 
            // _lnkMenProjectConvert
            // 
            this._lnkMenProjectConvert.Command = this._cmdProjectConvert;
            this._lnkMenProjectConvert.Delimiter = true;
            this._lnkMenProjectConvert.SortOrder = 5;
            resources.ApplyResources(this._lnkMenProjectConvert, "_lnkMenProjectConvert");
            // 
            // _cmdProjectConvert
            // 
            this._cmdProjectConvert.Name = "_cmdProjectConvert";
            this._cmdProjectConvert.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectConvert_Click);
            // 
            // _lnkMenRepair
            // 
            this._lnkMenRepair.Command = this._cmdProjectRepair;
            this._lnkMenRepair.SortOrder = 6;
            // 
            // _cmdProjectRepair
            // 
            this._cmdProjectRepair.Name = "_cmdProjectRepair";
            resources.ApplyResources(this._cmdProjectRepair, "_cmdProjectRepair");
            this._cmdProjectRepair.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectRepair_Click);
            // 
            // _lnkMenProjectList
            // 
            this._lnkMenProjectList.Command = this._cmdProjectlist;
            this._lnkMenProjectList.SortOrder = 7;
            resources.ApplyResources(this._lnkMenProjectList, "_lnkMenProjectList");
            // 
            // _cmdProjectlist
            // 
            this._cmdProjectlist.ImageIndex = 13;
            this._cmdProjectlist.Name = "_cmdProjectlist";
            this._cmdProjectlist.Visible = false;
            this._cmdProjectlist.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdProjectlist_Click);
            // 
            // _lnkMenRecovery
            // 
            this._lnkMenRecovery.Command = this._cmdDataRecovery;
            this._lnkMenRecovery.Delimiter = true;
            this._lnkMenRecovery.SortOrder = 8;
            // 
            // _cmdDataRecovery
            // 
            this._cmdDataRecovery.ImageIndex = 25;
            this._cmdDataRecovery.Name = "_cmdDataRecovery";
            resources.ApplyResources(this._cmdDataRecovery, "_cmdDataRecovery");
            this._cmdDataRecovery.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdDataRecovery_Click);
            // 
            // _lnkHelpMenu
            // 
            this._lnkHelpMenu.Command = this._menuHelp;
            // 
            // _menuHelp
            // 
            this._menuHelp.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkMenHelpContent,
            this._lnkMenHelpIndex,
            this._lnkMenHelpSearch,
            this._lnkMenUpdateInfo,
            this._lnkMenPDFDokument,
            this._lnkMenHelpInfo});
            this._menuHelp.HideNonRecentLinks = false;
            this._menuHelp.Name = "_menuHelp";
            resources.ApplyResources(this._menuHelp, "_menuHelp");
            // 
            // _lnkMenHelpContent
            // 
            this._lnkMenHelpContent.Command = this._cmdHelpContent;
            // 
            // _cmdHelpContent
            // 
            this._cmdHelpContent.ImageIndex = 21;
            this._cmdHelpContent.Name = "_cmdHelpContent";
            resources.ApplyResources(this._cmdHelpContent, "_cmdHelpContent");
            this._cmdHelpContent.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdHelpContent_Click);
            // 
            // _lnkMenHelpIndex
            // 
            this._lnkMenHelpIndex.Command = this._cmdHelpIndex;
            // 
            // _cmdHelpIndex
            // 
            this._cmdHelpIndex.ImageIndex = 23;
            this._cmdHelpIndex.Name = "_cmdHelpIndex";
            resources.ApplyResources(this._cmdHelpIndex, "_cmdHelpIndex");
            this._cmdHelpIndex.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdHelpIndex_Click);
            // 
            // _lnkMenHelpSearch
            // 
            this._lnkMenHelpSearch.Command = this._cmdHelpSearch;
            // 
            // _cmdHelpSearch
            // 
            this._cmdHelpSearch.ImageIndex = 24;
            this._cmdHelpSearch.Name = "_cmdHelpSearch";
            resources.ApplyResources(this._cmdHelpSearch, "_cmdHelpSearch");
            this._cmdHelpSearch.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdHelpSearch_Click);
            // 
            // _lnkMenUpdateInfo
            // 
            this._lnkMenUpdateInfo.Command = this._cmdUpdateInfo;
            this._lnkMenUpdateInfo.Delimiter = true;
            // 
            // _cmdUpdateInfo
            // 
            this._cmdUpdateInfo.Name = "_cmdUpdateInfo";
            resources.ApplyResources(this._cmdUpdateInfo, "_cmdUpdateInfo");
            this._cmdUpdateInfo.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdUpdateInfo_Click);
            // 
            // _lnkMenPDFDokument
            // 
            this._lnkMenPDFDokument.Command = this._cmdPDFDokument;
            // 
            // _cmdPDFDokument
            // 
            this._cmdPDFDokument.Name = "_cmdPDFDokument";
            resources.ApplyResources(this._cmdPDFDokument, "_cmdPDFDokument");
            this._cmdPDFDokument.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdPDFDokument_Click);
            // 
            // _lnkMenHelpInfo
            // 
            this._lnkMenHelpInfo.Command = this._cmdHelpInfo;
            // 
            // _cmdHelpInfo
            // 
            this._cmdHelpInfo.Name = "_cmdHelpInfo";
            resources.ApplyResources(this._cmdHelpInfo, "_cmdHelpInfo");
            this._cmdHelpInfo.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdHelpInfo_Click);
            // 
            // _cmdEditCut
            // 
            this._cmdEditCut.ImageIndex = 8;
            this._cmdEditCut.Name = "_cmdEditCut";
            resources.ApplyResources(this._cmdEditCut, "_cmdEditCut");
            this._cmdEditCut.Visible = false;
            this._cmdEditCut.Click += new C1.Win.C1Command.ClickEventHandler(this.cmdEditCut_Click);
            // 
            // _cmdEditCopy
            // 
            this._cmdEditCopy.ImageIndex = 7;
            this._cmdEditCopy.Name = "_cmdEditCopy";
            resources.ApplyResources(this._cmdEditCopy, "_cmdEditCopy");
            this._cmdEditCopy.Visible = false;
            this._cmdEditCopy.Click += new C1.Win.C1Command.ClickEventHandler(this.cmdEditCopy_Click);
            // 
            // _cmdEditPaste
            // 
            this._cmdEditPaste.ImageIndex = 9;
            this._cmdEditPaste.Name = "_cmdEditPaste";
            resources.ApplyResources(this._cmdEditPaste, "_cmdEditPaste");
            this._cmdEditPaste.Visible = false;
            this._cmdEditPaste.Click += new C1.Win.C1Command.ClickEventHandler(this.cmdEditPaste_Click);
            // 
            // _cmdEditDelete
            // 
            this._cmdEditDelete.ImageIndex = 10;
            this._cmdEditDelete.Name = "_cmdEditDelete";
            resources.ApplyResources(this._cmdEditDelete, "_cmdEditDelete");
            this._cmdEditDelete.Visible = false;
            this._cmdEditDelete.Click += new C1.Win.C1Command.ClickEventHandler(this.cmdEditDelete_Click);
            // 
            // _menuToolbar
            // 
            this._menuToolbar.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkMenuToolbar});
            this._menuToolbar.Name = "_menuToolbar";
            resources.ApplyResources(this._menuToolbar, "_menuToolbar");
            this._menuToolbar.Visible = false;
            // 
            // _lnkMenuToolbar
            // 
            resources.ApplyResources(this._lnkMenuToolbar, "_lnkMenuToolbar");
            // 
            // _cmdViewSymbol
            // 
            this._cmdViewSymbol.ImageIndex = 14;
            this._cmdViewSymbol.Name = "_cmdViewSymbol";
            resources.ApplyResources(this._cmdViewSymbol, "_cmdViewSymbol");
            this._cmdViewSymbol.Visible = false;
            this._cmdViewSymbol.Click += new C1.Win.C1Command.ClickEventHandler(this.cmdViewSymbol_Click);
            // 
            // _cmdViewDetails
            // 
            this._cmdViewDetails.ImageIndex = 16;
            this._cmdViewDetails.Name = "_cmdViewDetails";
            resources.ApplyResources(this._cmdViewDetails, "_cmdViewDetails");
            this._cmdViewDetails.Visible = false;
            this._cmdViewDetails.Click += new C1.Win.C1Command.ClickEventHandler(this.cmdViewDetails_Click);
            // 
            // _cmdViewList
            // 
            this._cmdViewList.ImageIndex = 15;
            this._cmdViewList.Name = "_cmdViewList";
            resources.ApplyResources(this._cmdViewList, "_cmdViewList");
            this._cmdViewList.Visible = false;
            this._cmdViewList.Click += new C1.Win.C1Command.ClickEventHandler(this.cmdViewList_Click);
            // 
            // _cmdFileNew
            // 
            this._cmdFileNew.ImageIndex = 0;
            this._cmdFileNew.Name = "_cmdFileNew";
            // 
            // _cmdHolderMain
            // 
            this._cmdHolderMain.Commands.AddRange(new object[] {
            this._menuFile,
            this._contextMenuNew,
            this._cmdFileNew,
            this._cmdFileOpen,
            this._cmdFileSave,
            this._cmdFileExit,
            this._menuEdit,
            this._cmdEditCut,
            this._cmdEditCopy,
            this._cmdEditPaste,
            this._cmdEditDelete,
            this._cmdEditUndo,
            this._cmdEditRedo,
            this._menuView,
            this._menuToolbar,
            this._cmdViewSymbol,
            this._cmdViewList,
            this._cmdViewDetails,
            this._cmdSettings,
            this._menuExtra,
            this._cmdLayout,
            this._cmdBackup,
            this._cmdRestore,
            this._cmdUserProfile,
            this._cmdProjectConvert,
            this._cmdProjectlist,
            this._cmdSaveAndExit,
            this._cmdProgramPage,
            this._cmdDocumentPage,
            this._cmdProjectPage,
            this._menuHelp,
            this._cmdHelpContent,
            this._cmdHelpIndex,
            this._cmdHelpSearch,
            this._cmdHelpInfo,
            this._cmdPDFDokument,
            this._cmdDataRecovery,
            this._cmdUpdateInfo,
            this._cmdProjectRepair});
            this._cmdHolderMain.ImageList = this._imageMenu;
            this._cmdHolderMain.Owner = this;
            this._cmdHolderMain.SmoothImages = false;
            // 
            // _contextMenuNew
            // 
            this._contextMenuNew.ImageIndex = 0;
            this._contextMenuNew.Name = "_contextMenuNew";
            resources.ApplyResources(this._contextMenuNew, "_contextMenuNew");
            // 
            // _cmdFileOpen
            // 
            this._cmdFileOpen.ImageIndex = 3;
            this._cmdFileOpen.Name = "_cmdFileOpen";
            resources.ApplyResources(this._cmdFileOpen, "_cmdFileOpen");
            this._cmdFileOpen.Click += new C1.Win.C1Command.ClickEventHandler(this.cmdFileOpen_Click);
            // 
            // _cmdFileSave
            // 
            this._cmdFileSave.ImageIndex = 4;
            this._cmdFileSave.Name = "_cmdFileSave";
            resources.ApplyResources(this._cmdFileSave, "_cmdFileSave");
            this._cmdFileSave.Click += new C1.Win.C1Command.ClickEventHandler(this.cmdFileSave_Click);
            // 
            // _cmdEditUndo
            // 
            this._cmdEditUndo.ImageIndex = 11;
            this._cmdEditUndo.Name = "_cmdEditUndo";
            resources.ApplyResources(this._cmdEditUndo, "_cmdEditUndo");
            // 
            // _cmdEditRedo
            // 
            this._cmdEditRedo.ImageIndex = 12;
            this._cmdEditRedo.Name = "_cmdEditRedo";
            resources.ApplyResources(this._cmdEditRedo, "_cmdEditRedo");
            // 
            // _cmdSaveAndExit
            // 
            this._cmdSaveAndExit.ImageIndex = 17;
            this._cmdSaveAndExit.Name = "_cmdSaveAndExit";
            resources.ApplyResources(this._cmdSaveAndExit, "_cmdSaveAndExit");
            this._cmdSaveAndExit.Click += new C1.Win.C1Command.ClickEventHandler(this._cmdSaveAndExit_Click);
            // 
            // _imageMenu
            // 
            this._imageMenu.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("_imageMenu.ImageStream")));
            this._imageMenu.TransparentColor = System.Drawing.Color.Transparent;
            this._imageMenu.Images.SetKeyName(0, "");
            this._imageMenu.Images.SetKeyName(1, "");
            this._imageMenu.Images.SetKeyName(2, "");
            this._imageMenu.Images.SetKeyName(3, "");
            this._imageMenu.Images.SetKeyName(4, "");
            this._imageMenu.Images.SetKeyName(5, "");
            this._imageMenu.Images.SetKeyName(6, "");
            this._imageMenu.Images.SetKeyName(7, "");
            this._imageMenu.Images.SetKeyName(8, "");
            this._imageMenu.Images.SetKeyName(9, "");
            this._imageMenu.Images.SetKeyName(10, "");
            this._imageMenu.Images.SetKeyName(11, "");
            this._imageMenu.Images.SetKeyName(12, "");
            this._imageMenu.Images.SetKeyName(13, "");
            this._imageMenu.Images.SetKeyName(14, "");
            this._imageMenu.Images.SetKeyName(15, "");
            this._imageMenu.Images.SetKeyName(16, "");
            this._imageMenu.Images.SetKeyName(17, "");
            this._imageMenu.Images.SetKeyName(18, "");
            this._imageMenu.Images.SetKeyName(19, "");
            this._imageMenu.Images.SetKeyName(20, "");
            this._imageMenu.Images.SetKeyName(21, "");
            this._imageMenu.Images.SetKeyName(22, "");
            this._imageMenu.Images.SetKeyName(23, "");
            this._imageMenu.Images.SetKeyName(24, "");
            this._imageMenu.Images.SetKeyName(25, "");
            this._imageMenu.Images.SetKeyName(26, "");
            // 
            // _commandDockBar
            // 
            this._commandDockBar.Controls.Add(this._mainToolbar);
            this._commandDockBar.Id = 1;
            resources.ApplyResources(this._commandDockBar, "_commandDockBar");
            this._commandDockBar.Name = "_commandDockBar";
            // 
            // _mainToolbar
            // 
            this._mainToolbar.CommandHolder = this._cmdHolderMain;
            this._mainToolbar.CommandLinks.AddRange(new C1.Win.C1Command.C1CommandLink[] {
            this._lnkBarSaveAndExit});
            resources.ApplyResources(this._mainToolbar, "_mainToolbar");
            this._mainToolbar.MinButtonSize = 28;
            this._mainToolbar.Name = "_mainToolbar";
            // 
            // _lnkBarSaveAndExit
            // 
            this._lnkBarSaveAndExit.Command = this._cmdSaveAndExit;
            // 
            // _imageTab
            // 
            this._imageTab.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("_imageTab.ImageStream")));
            this._imageTab.TransparentColor = System.Drawing.Color.Transparent;
            this._imageTab.Images.SetKeyName(0, "");
            this._imageTab.Images.SetKeyName(1, "");
            this._imageTab.Images.SetKeyName(2, "");
            // 
            // _statusBar
            // 
            resources.ApplyResources(this._statusBar, "_statusBar");
            this._statusBar.Name = "_statusBar";
            this._statusBar.Panels.AddRange(new System.Windows.Forms.StatusBarPanel[] {
            this._statusTaskLED,
            this._statusMessage,
            this._statusPrgLED,
            this._statusProgram,
            this._statusPage,
            this._statusPageCount});
            this._statusBar.ShowPanels = true;
            this._statusBar.PanelClick += new System.Windows.Forms.StatusBarPanelClickEventHandler(this._statusBar_PanelClick);
            // 
            // _statusTaskLED
            // 
            this._statusTaskLED.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents;
            this._statusTaskLED.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None;
            resources.ApplyResources(this._statusTaskLED, "_statusTaskLED");
            // 
            // _statusMessage
            // 
            this._statusMessage.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring;
            resources.ApplyResources(this._statusMessage, "_statusMessage");
            // 
            // _statusPrgLED
            // 
            resources.ApplyResources(this._statusPrgLED, "_statusPrgLED");
            this._statusPrgLED.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None;
            // 
            // _statusProgram
            // 
            resources.ApplyResources(this._statusProgram, "_statusProgram");
            // 
            // _statusPage
            // 
            this._statusPage.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.Raised;
            resources.ApplyResources(this._statusPage, "_statusPage");
            // 
            // _statusPageCount
            // 
            resources.ApplyResources(this._statusPageCount, "_statusPageCount");
            // 
            // _layoutManager
            // 
            this._layoutManager.Parent = this;
            // 
            // _tabWorkSheet
            // 
            this._tabWorkSheet.BoldSelectedPage = true;
            resources.ApplyResources(this._tabWorkSheet, "_tabWorkSheet");
            this._tabWorkSheet.IDEPixelBorder = true;
            this._tabWorkSheet.ImageList = this._imageTab;
            this._tabWorkSheet.MaximumHeaderWidth = 220;
            this._tabWorkSheet.Name = "_tabWorkSheet";
            this._tabWorkSheet.OfficeDockSides = false;
            this._tabWorkSheet.PositionTop = true;
            this._tabWorkSheet.SelectedIndex = 0;
            this._tabWorkSheet.ShrinkPagesToFit = false;
            this._tabWorkSheet.Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE;
            this._tabWorkSheet.TabPages.AddRange(new Crownwood.DotNetMagic.Controls.TabPage[] {
            this._tabPageProjects,
            this._tabPageDocument,
            this._tabPageProgram});
            this._tabWorkSheet.TextTips = true;
            // 
            // _tabPageProjects
            // 
            this._tabPageProjects.Controls.Add(this._viewPageProjects);
            this._tabPageProjects.ImageIndex = 0;
            this._tabPageProjects.InactiveBackColor = System.Drawing.Color.Empty;
            this._tabPageProjects.InactiveTextBackColor = System.Drawing.Color.Empty;
            this._tabPageProjects.InactiveTextColor = System.Drawing.Color.Empty;
            resources.ApplyResources(this._tabPageProjects, "_tabPageProjects");
            this._tabPageProjects.Name = "_tabPageProjects";
            this._tabPageProjects.SelectBackColor = System.Drawing.Color.Empty;
            this._tabPageProjects.SelectTextBackColor = System.Drawing.Color.Empty;
            this._tabPageProjects.SelectTextColor = System.Drawing.Color.Empty;
            // 
            // _viewPageProjects
            // 
            this._viewPageProjects.Activate = true;
            resources.ApplyResources(this._viewPageProjects, "_viewPageProjects");
            this._viewPageProjects.ExtraMenu = null;
            this._viewPageProjects.Name = "_viewPageProjects";
            this._viewPageProjects.OptionMenu = null;
            this._viewPageProjects.SubMenuNew = null;
            this._viewPageProjects.Title = null;
            this._viewPageProjects.ViewCommand = null;
            // 
            // _tabPageDocument
            // 
            this._tabPageDocument.Controls.Add(this._viewPageDocument);
            resources.ApplyResources(this._tabPageDocument, "_tabPageDocument");
            this._tabPageDocument.ImageIndex = 1;
            this._tabPageDocument.InactiveBackColor = System.Drawing.Color.Empty;
            this._tabPageDocument.InactiveTextBackColor = System.Drawing.Color.Empty;
            this._tabPageDocument.InactiveTextColor = System.Drawing.Color.Empty;
            this._tabPageDocument.Name = "_tabPageDocument";
            this._tabPageDocument.SelectBackColor = System.Drawing.Color.Empty;
            this._tabPageDocument.Selected = false;
            this._tabPageDocument.SelectTextBackColor = System.Drawing.Color.Empty;
            this._tabPageDocument.SelectTextColor = System.Drawing.Color.Empty;
            // 
            // _viewPageDocument
            // 
            this._viewPageDocument.Activate = false;
            resources.ApplyResources(this._viewPageDocument, "_viewPageDocument");
            this._viewPageDocument.ExtraMenu = null;
            this._viewPageDocument.Name = "_viewPageDocument";
            this._viewPageDocument.OptionMenu = null;
            this._viewPageDocument.SubMenuNew = null;
            this._viewPageDocument.Title = null;
            this._viewPageDocument.ViewCommand = null;
            // 
            // _tabPageProgram
            // 
            this._tabPageProgram.Controls.Add(this._viewPageProgram);
            this._tabPageProgram.ImageIndex = 2;
            this._tabPageProgram.InactiveBackColor = System.Drawing.Color.Empty;
            this._tabPageProgram.InactiveTextBackColor = System.Drawing.Color.Empty;
            this._tabPageProgram.InactiveTextColor = System.Drawing.Color.Empty;
            resources.ApplyResources(this._tabPageProgram, "_tabPageProgram");
            this._tabPageProgram.Name = "_tabPageProgram";
            this._tabPageProgram.SelectBackColor = System.Drawing.Color.Empty;
            this._tabPageProgram.Selected = false;
            this._tabPageProgram.SelectTextBackColor = System.Drawing.Color.Empty;
            this._tabPageProgram.SelectTextColor = System.Drawing.Color.Empty;
            // 
            // _viewPageProgram
            // 
            this._viewPageProgram.Activate = false;
            this._viewPageProgram.AllVisible = false;
            resources.ApplyResources(this._viewPageProgram, "_viewPageProgram");
            this._viewPageProgram.EditMenu = null;
            this._viewPageProgram.ExtraMenu = null;
            this._viewPageProgram.Name = "_viewPageProgram";
            this._viewPageProgram.OptionMenu = null;
            this._viewPageProgram.SubMenuNew = null;
            this._viewPageProgram.Title = null;
            this._viewPageProgram.ViewCommand = null;
            // 
            // MainFrame
            // 
            resources.ApplyResources(this, "$this");
            this.Controls.Add(this._tabWorkSheet);
            this.Controls.Add(this._statusBar);
            this.Controls.Add(this._commandDockBar);
            this.Controls.Add(this._mainMenu);
            this.Name = "MainFrame";
            this._layoutManager.SetRestoreLocation(this, true);
            this.Load += new System.EventHandler(this.MainFrame_Load);
            this.Closed += new System.EventHandler(this.MainFrame_Closed);
            ((System.ComponentModel.ISupportInitialize)(this._cmdHolderMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this._commandDockBar)).EndInit();
            this._commandDockBar.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this._statusTaskLED)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this._statusMessage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this._statusPrgLED)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this._statusProgram)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this._statusPage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this._statusPageCount)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this._layoutManager)).EndInit();
            this._tabWorkSheet.ResumeLayout(false);
            this._tabPageProjects.ResumeLayout(false);
            this._tabPageDocument.ResumeLayout(false);
            this._tabPageProgram.ResumeLayout(false);
            this.ResumeLayout(false);

        }
        #endregion
        #region main

        /// <summary>
        /// Held open for the whole process; closing this stream would release the byte-range lock
        /// and let a second instance start.
        /// </summary>
        private static FileStream _instanceLock;

        // ein benannter Mutex gilt unter Mono nur im eigenen Prozess: die gesperrte Datei hält die Einzelinstanz
        // (je Benutzer wie der Mutex je Sitzung unter Windows)
        private static bool LockInstance()
        {
            try
            {
                string folder = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData);
                // CreateDirectory does nothing when the folder already exists, so a first run
                // needs no prior setup.
                Directory.CreateDirectory(folder);
                // FileShare.ReadWrite lets a second process open the same file; the exclusion
                // comes from Lock on the first byte, which throws IOException in that process, so
                // LockInstance returns false.
                _instanceLock = new FileStream(Path.Combine(folder, "AlvaNo.lock"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite);
                _instanceLock.Lock(0, 1);
                return true;
            }
            catch (IOException)
            {
                return false;
            }
        }

        /// <summary>
        /// Runs the form only when both the mutex and the file lock are obtained and DBVersion is
        /// 1; otherwise it reports that the program is already running, or exits without a message
        /// when a start-up check failed.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            _mutex = new Mutex(true, "AlvaNo");
            // The && short-circuits, so the lock file is only tried after the mutex is acquired;
            // failing either one shows the already-running message.
            if( _mutex.WaitOne(0, false) == true && LockInstance() )
            {
                if (DBVersion == 1)
                {
                    // Prüft die installierte Sprache, um die Einstellungen des Projektdatums
                    // anzupassen
                    int shellLangID = (int)Zennelia.API.FLDisk.LanguageShellID();
                    if (shellLangID != 1031) // Nicht deutsch
                    {
                        // Any non-German shell language ID becomes a CultureInfo that is set only
                        // as the UI culture; CurrentCulture is left unchanged.
                        CultureInfo curCulture = new CultureInfo(shellLangID);
                        Thread.CurrentThread.CurrentUICulture = curCulture;
                    }

                    // Lets the splash shown by the static constructor process its pending messages
                    // before the form is built.
                    Application.DoEvents();

                    Application.Run(new MainFrame());

                    // Run returns only after the form closes; MainFrame_Load has normally hidden
                    // the splash already, and HideSplash does nothing when the field is null.
                    HideSplash();
                }
            }
            else
            {
                MessageBox.Show("Das Programm AlvaNo läuft bereits !!!");
            }
        }
        #endregion

 
        static public bool IsTrace
        {
            get { return _trace; }
        }

        
       /// <summary>
       /// Null when the static constructor returned before creating the lists; ProgramList behaves
       /// the same.
       /// </summary>
       static public Zennelia.DB.ProjectList ProjectList
        {
            get { return _projectList; }
        }

        static public Zennelia.Common.ProgramList ProgramList
        {
            get { return _programList; }
        }

        // neue Verarbeitung im MessageQueue welche mit der AtDB von FL-Schub kommuniziert
        // ausschliesslich für den Zennelia.DB.DBEvents-Mechanismus verwendet wird
        protected override void WndProc(ref System.Windows.Forms.Message message)
        {
            // Until MainFrame_Load registers the window, the value is -1. After that, messages
            // with the registered number go to DBEvents.SaveEvent and never reach the base class.
            if (message.Msg == _registredMessage)
            {
                // Dies ist in ViewPage eine statische Methode
                AlvaNo.Common.ViewPage.DBEvents.SaveEvent(this.Handle, message.WParam);
                return;
            }
            // On message 16 the view manager is closed and the layout saved before the base class
            // handles the message; MainFrame_Closed saves the layout once more afterwards.
            if (message.Msg == 16)
            {
                _viewManager.Close();
                LayoutManager.Save();
            }
            base.WndProc(ref message);
        }
     
     #region Properties

        static public Profile Profile { get { return _profile; } }

        public bool FirstRun { get { return _firstRun; } }
    	/// <summary>
    	/// Reads _config, which the static constructor creates before its first check.
    	/// </summary>
    	static public bool IsDemo { get { return _config.IsDemo; } }

        /// <summary>
        /// Shows a fixed notice that no valid license was found and that only printing and PDF
        /// export are unavailable; callers decide when to show it.
        /// </summary>
        static public void ShowDemoMessage()
        {
            string msg = "Für das Programm wurde keine gültige Lizenz gefunden.\n"
                      +  "Das Programm ist aber bis auf die Druckausgabe bzw.\n"
                      +  "den PDF-Export voll funktionsfähig";

            MessageBox.Show(msg, "Meldung");
        }
        #endregion
	
	#region Dialogs

        /// <summary>
        /// Reuses an existing splash or creates one from the user name and client name; Refresh
        /// paints it at once, since no message loop runs yet during start-up.
        /// </summary>
        public static void ShowSplash()
        {
            // Programm starten
            if (_splashDlg == null)
            {
                _splashDlg = new AlvaNo.Common.Controls.Splash(SystemInformation.UserName, Zennelia.Environment.ClientName, Zennelia.Environment.ClientName);
            }

            _splashDlg.Show();
            _splashDlg.Refresh();
        }

        public static void HideSplash()
        {
            if (_splashDlg != null)
            {
                _splashDlg.Close();
                _splashDlg = null;
            }
        }
        #endregion

        #region private
        /// <summary>
        /// The window leaves the DB event mechanism before layout and profile are written.
        /// FLDBSelect.exe is started last, with -c, and only when the configuration asks for a
        /// database restore and FLDB900.900 is in the program folder.
        /// </summary>
        void MainFrame_Closed(object sender, EventArgs e)
        {
            // Dies sollte bereits zuvor im Close der Page schon geschehen sein
            string basePath = Zennelia.Environment.ExePath;

            AlvaNo.Common.ViewPage.DBEvents.UnregisterWindow();

            LayoutManager.Save();

            _profile.Save();

            // The path is built by plain concatenation, so ExePath must end with a directory
            // separator for FLDB900.900 to be found; the AlvaNo.hlp lookup in ShowHelp relies on
            // the same.
            if (_config.RestoreDB && File.Exists(basePath + "FLDB900.900")) //FL7
            {
                System.Diagnostics.Process.Start("FLDBSelect.exe", "-c");
            }
        }

        /// <summary>
        /// The window handle exists by Load, so registration happens here; the returned message
        /// number is what WndProc compares incoming messages against.
        /// </summary>
        void MainFrame_Load(object sender, System.EventArgs e)
        {
            // Als Fenster für den DB-Event-Mechanismus registrieren

            _registredMessage = AlvaNo.Common.ViewPage.DBEvents.RegisterWindow(this);

            AlvaNo.Common.ViewPage._mainFrame = this;

            // FLM-Zennelia-Credits ausblenden
            HideSplash();

            // The view manager is created only here, so every command that forwards through
            // _viewManager depends on Load having run.
            _viewManager = new AlvaNo.Common.ViewManager(this, _tabWorkSheet);
            _viewManager.Init();
        }
        #endregion

        #region Dockable
        /// <summary>
        /// Exposes the tab control that MainFrame_Load hands to the view manager.
        /// </summary>
        public Crownwood.DotNetMagic.Controls.TabControl TabControl
        {
            get { return _tabWorkSheet; }
        }
        #endregion
        #region ViewManager

        public AlvaNo.Common.ViewManager ViewManager { get { return _viewManager; } }
        
        #endregion
        #region View-Event

        /// <summary>
        /// Syncs the three view commands' check marks to a view chosen elsewhere without notifying
        /// the selected page; SmallIcon leaves the current marks untouched.
        /// </summary>
        public void SetViewSymbol(View view)
        {
            switch (view)
            {
                case View.Details:
                    _cmdViewDetails.Checked = true;
                    _cmdViewList.Checked = false;
                    _cmdViewSymbol.Checked = false;
                    break;

                case View.LargeIcon:
                    _cmdViewDetails.Checked = false;
                    _cmdViewList.Checked = false;
                    _cmdViewSymbol.Checked = true;
                    break;

                case View.List:
                    _cmdViewDetails.Checked = false;
                    _cmdViewList.Checked = true;
                    _cmdViewSymbol.Checked = false;
                    break;

                case View.SmallIcon:
                    break;
            }
        }

        /// <summary>
        /// Sets the check marks first and then lets the selected page switch its display; with no
        /// selected page only the marks change.
        /// </summary>
        private void cmdViewSymbol_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
        {
            _cmdViewDetails.Checked = false;
            _cmdViewList.Checked = false;
            _cmdViewSymbol.Checked = true;

            AlvaNo.Common.ViewPage pge = _viewManager.SelectedPage;
            if (pge != null)
            {
                pge.OnViewSymbol(e);
            }
        }

        private void cmdViewList_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
        {
            _cmdViewDetails.Checked = false;
            _cmdViewList.Checked = true;
            _cmdViewSymbol.Checked = false;

            AlvaNo.Common.ViewPage pge = _viewManager.SelectedPage;
            if (pge != null)
            {
                pge.OnViewList(e);
            }
        }

        private void cmdViewDetails_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
        {
            _cmdViewDetails.Checked = true;
            _cmdViewList.Checked = false;
            _cmdViewSymbol.Checked = false;

            AlvaNo.Common.ViewPage pge = _viewManager.SelectedPage;
            if (pge != null)
            {
                pge.OnViewDetails(e);
            }
        }

        #endregion

        private void cmdFileExit_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
        {
            Close();
        }

        #region File-Event

        /// <summary>
        /// File and edit commands only forward to the page the view manager reports as selected;
        /// nothing happens when none is selected.
        /// </summary>
        private void cmdFileOpen_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
        {
            AlvaNo.Common.ViewPage pge = _viewManager.SelectedPage;
            if (pge != null)
            {
                pge.OnFileOpen(e);
            }
        }

        private void cmdFileSave_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
        {
            AlvaNo.Common.ViewPage pge = _viewManager.SelectedPage;
            if (pge != null)
            {
                pge.OnFileSave(e);
            }
        }

        #endregion

        #region EditEvent

        private void cmdEditCopy_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
        {
            AlvaNo.Common.ViewPage pge = _viewManager.SelectedPage;
            if (pge != null)
            {
                pge.OnEditCopy(e);
            }
        }

        private void cmdEditCut_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
        {
            AlvaNo.Common.ViewPage pge = _viewManager.SelectedPage;
            if (pge != null)
            {
                pge.OnEditCut(e);
            }
        }

        private void cmdEditPaste_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
        {
            AlvaNo.Common.ViewPage pge = _viewManager.SelectedPage;
            if (pge != null)
            {
                pge.OnEditPaste(e);
            }
        }

        private void cmdEditDelete_Click(object sender, C1.Win.C1Command.ClickEventArgs e)
        {
            AlvaNo.Common.ViewPage pge = _viewManager.SelectedPage;
            if (pge != null)
            {
                pge.OnEditDelete(e);
            }
        }
        #endregion
        #region public
        /// <summary>
        /// Derives the mode from the check marks, with List taking priority over LargeIcon and then
        /// Details. When none is checked, the getter checks Details itself and returns it, so
        /// reading the property can change the menu.
        /// </summary>
        public View ViewMode
        {
            get 
            { 
               View view = View.LargeIcon;
                if (_cmdViewList.Checked)
                {
                    view = View.List;
                }
                else if (_cmdViewSymbol.Checked)
                {
                    view = View.LargeIcon;
                }
                else if (_cmdViewDetails.Checked)
                {
                    view = View.Details;
                }
                else
                {
                    _cmdViewDetails.Checked = true;
                    view = View.Details;
                }

                return view;
            } 
        }

        public C1CommandDock DockingBar
        {
            get { return _commandDockBar; }
        }

        #endregion

        #region menu

        /// <summary>
        /// Replaces the New context menu's links with copies of newMenu's links; passing null
        /// leaves the context menu empty.
        /// </summary>
        public void SetNewMenu(C1CommandMenu newMenu)
        {
            ((C1CommandMenu)_contextMenuNew).CommandLinks.Clear();

            if (newMenu != null)
            {
                foreach (C1CommandLink l in newMenu.CommandLinks)
                {
                    ((C1CommandMenu)_contextMenuNew).CommandLinks.Add(CreateLink(l) );
                }
            }
        }

        /// <summary>
        /// Also renames the top-level File entry after the page menu's Text; with null, the page
        /// links are removed but the caption keeps its last value.
        /// </summary>
        public void SetMenuFile(C1CommandMenu menu)
        {
            PrepareMenu(_menuFile, menu, _countMenuFile, 1);
            
            if (menu != null)
            {
                _lnkFileMenu.Text = menu.Text;
            }
        }

        /// <summary>
        /// Edit has no designer links, so defaultSize 0 and insertBack 0 mean page links are simply
        /// appended and all of them removed on the next call.
        /// </summary>
        public void SetMenuEdit(C1CommandMenu menu)
        {
            PrepareMenu(_menuEdit, menu, _countMenuEdit, 0);
        }

        /// <summary>
        /// View keeps its three page-switch links at the top; page links are appended after them
        /// and stripped from index 3 on the next call.
        /// </summary>
        public void SetMenuView(C1CommandMenu menu)
        {
            PrepareMenu(_menuView, menu, _countMenuView, 0);
        }

        public void SetMenuOption(C1CommandMenu menu)
        {
        }

        public void SetMenuExtra(C1CommandMenu menu)
        {
            PrepareMenu(_menuExtra, menu, _countMenuExtra, 0);
        }



        /// <summary>
        /// Restores mainMenu to its first defaultSize links, then merges subMenu; insertBack is how
        /// many designer links stay at the end. For File (defaultSize 1, insertBack 1) holding
        /// three page links plus Exit (count 4), remCount is 3 and RemoveRange(0, 3) drops the page
        /// links. Merging three new links then starts at index 1 − 1 = 0 and inserts at 0, 1 and 2,
        /// leaving Exit at 3.
        /// </summary>
        private void PrepareMenu(C1CommandMenu mainMenu, C1CommandMenu subMenu, int defaultSize, int insertBack)
        {
           
            if (mainMenu.CommandLinks.Count > defaultSize)
            {
                int remCount = mainMenu.CommandLinks.Count - defaultSize;
                // The range starts insertBack links earlier because merged links sit in front of
                // the trailing designer links; with insertBack 0 it starts right after the
                // designer links.
                mainMenu.CommandLinks.RemoveRange(defaultSize - insertBack, remCount);
            }

            if (subMenu != null)
            {
                int index = mainMenu.CommandLinks.Count - insertBack;
                foreach (C1CommandLink l in subMenu.CommandLinks)
                {
                    if (insertBack > 0)
                    {
                        mainMenu.CommandLinks.Insert(index++, CreateLink(l));
                    }
                    else
                    {
                        mainMenu.CommandLinks.Add(CreateLink(l));
                    }
                }
            }
        }

        /// <summary>
        /// Builds a new link on the same command and copies text, delimiter, look and merge
        /// settings, so subMenu keeps its own links while the main menu gets equivalent ones.
        /// </summary>
        private C1CommandLink CreateLink(C1CommandLink link)
        {
            C1CommandLink res = new C1CommandLink(link.Command);
            res.Text = link.Text;
            res.Delimiter = link.Delimiter;
            res.ButtonLook = link.ButtonLook;
            res.MergeOrder = link.MergeOrder;
            res.MergeType = link.MergeType;
            return res;
       }

        public C1CommandMenu MenuFile
        {
            get { return _menuFile; }
        }

        public C1CommandMenu MenuEdit
        {
            get { return _menuEdit; }
        }

        public C1CommandMenu MenuView
        {
            get { return _menuView; }
        }

        public C1CommandMenu MenuExtra
        {
            get { return _menuExtra; }
        }

        #endregion
        #region Statusbar
        public delegate void TaskLEDClick(object sender, EventArgs e);

        public delegate void ProgramLEDClick(object sender, EventArgs e);

        public delegate void EditMenuPopup(object sender, EventArgs e);

        public delegate void FileMenuPopup(object sender, EventArgs e);

        /// <summary>
        /// Lets ShowTaskStatus re-invoke itself on the UI thread.
        /// </summary>
        private delegate void ShowTaskStatusDelegate(string message, bool active);

        /// <summary>
        /// Callable from worker threads: off the UI thread it re-enters itself through Invoke,
        /// which blocks the caller until the UI thread has set the text and the LED.
        /// </summary>
        public void ShowTaskStatus(string message, bool active)
        {
            if (this.InvokeRequired)
            {
                ShowTaskStatusDelegate val = new ShowTaskStatusDelegate(ShowTaskStatus);
                this.Invoke(val, new object[] { message, active });
            }
            else
            {
                _statusMessage.Text = message;

                if (active == true)
                {
                    _statusTaskLED.Icon = _ledRed;
                }
                else
                {
                    _statusTaskLED.Icon = _ledGray;
                }
            }
        }

        /// <summary>
        /// Unlike ShowTaskStatus it has no InvokeRequired check, so callers must already be on the
        /// UI thread; active shows the green LED, otherwise gray.
        /// </summary>
        public void ShowProgramStatus(string message, bool active)
        {
            _statusProgram.Text = message;

            if (active == true)
            {
                _statusPrgLED.Icon = _ledGreen;
            }
            else
            {
                _statusPrgLED.Icon = _ledGray;
            }
        }
        #endregion


        /// <summary>
        /// Tries AlvaNo.PDF in the PDF folder under the shell language path, then AlvaNo.hlp in the
        /// program folder, and otherwise names the expected PDF path in a message. A PDF that
        /// exists but fails to open shows the error from ShowPDF and still falls back to the .hlp
        /// file.
        /// </summary>
        private void ShowHelp()
        {
            string basePath = System.IO.Path.Combine(FLDisk.LanguageShellPath, "PDF");

            if (this.ShowPDF(basePath, "AlvaNo.PDF") == false)
            {

                string path = Zennelia.Environment.ExePath + "AlvaNo.hlp";
                if (File.Exists(path))
                {
                    Help.ShowHelp(this, path);
                }
                else
                {
                    Zennelia.Common.Facilities.MessageBoxOK("Die Hilfe ist nicht installiert:\n" + System.IO.Path.Combine(basePath, "AlvaNo.PDF"));
                }
            }
        }

        /// <summary>
        /// Returns true only when the file exists and the shell launch does not throw; a missing
        /// file returns false without any message, leaving the reaction to the caller.
        /// </summary>
        private bool ShowPDF(string location, string file)
        {
            bool res = false;

            string path = Path.Combine(location, file);
            
            if (File.Exists(path))
            {
                Zennelia.Common.ShellExecute shell = new Zennelia.Common.ShellExecute();
                try
                {
                    shell.OwnerHandle = this.Handle;
                    shell.Path = path;
                    shell.WorkingFolder = location;
                    shell.Execute();
                    res = true;
                }
                catch (Exception ex)
                {
                    Zennelia.Common.Facilities.MessageBoxOK(ex.Message);
                }
            }

            return res;
        }

        /// <summary>
        /// Raises the matching event only when it has subscribers; clicks on the other four panels
        /// are ignored.
        /// </summary>
        private void _statusBar_PanelClick(object sender, StatusBarPanelClickEventArgs e)
        {
            // == Program-LED ==
            if (e.StatusBarPanel == _statusPrgLED)
            {
                if (OnProgramLEDClick != null) { OnProgramLEDClick(this, new EventArgs()); }

                return;
            }

            // == Task-LED ==
            if (e.StatusBarPanel == _statusTaskLED)
            {
                if (OnTaskLEDClick != null) { OnTaskLEDClick(this, new EventArgs()); }
            }
        }
        
        /// <summary>
        /// Opens the layout dialog only when the default page settings hold a valid printer; the
        /// layout and header collections are saved after the dialog closes, whichever way it was
        /// closed.
        /// </summary>
        private void _cmdLayout_Click(object sender, ClickEventArgs e)
        {
           if ( AlvaNo.Document.Page.LayoutCollection.DefaultPageSettings.PrinterSettings.IsValid  )
            {
                    AlvaNo.Common.Dialog.LayoutController pg = new AlvaNo.Common.Dialog.LayoutController(_viewManager);
                    pg.ShowDialog();
                    _viewManager.LayoutCollection.Save();
                    _viewManager.HeaderCollection.Save();           
            }
            else
            {
                Zennelia.Common.Facilities.MessageBoxOK("Seitenenstellungen sind ohne installiertenDrucker nicht möglich !");
            }
        }
        
        /// <summary>
        /// Backup, restore, conversion, recovery and repair are handed entirely to the view
        /// manager; this handler passes null to ProjectBackup.
        /// </summary>
        private void _cmdBackup_Click(object sender, ClickEventArgs e)
        {
            _viewManager.ProjectBackup(null);
        }

        private void _cmdRestore_Click(object sender, ClickEventArgs e)
        {
            _viewManager.ProjektRestore();
        }

        private void _cmdProjectConvert_Click(object sender, ClickEventArgs e)
        {
            _viewManager.ProjectConvert();
        }

        private void _cmdSettings_Click(object sender, ClickEventArgs e)
        {
            AlvaNo.Common.Dialog.Settings.Settings pge = new AlvaNo.Common.Dialog.Settings.Settings();
            pge.ShowDialog();

        }

        /// <summary>
        /// After the user confirms a project, the document page is looked up by type and its
        /// controller opens the project before that page is selected; a null page or controller
        /// ends the handler without a message.
        /// </summary>
        private void _cmdProjectlist_Click(object sender, ClickEventArgs e)
        {
            AlvaNo.Common.Dialog.ProjectSelect pge = new AlvaNo.Common.Dialog.ProjectSelect();

            pge.SetProjectList(ProjectList.List);
            if (pge.ShowDialog() == DialogResult.OK)
            {
                AlvaNo.Common.ViewPage vpge = _viewManager.PageFromType(typeof(AlvaNo.Document.ViewPage));
                if (vpge != null)
                {
                    AlvaNo.Document.Controller cons = (AlvaNo.Document.Controller)vpge.Controller;
                    if (cons != null)
                    {

                        cons.OpenProject(pge.Project);
                        _viewManager.SelectPage(vpge);
                    }
                }
            }
        }

        /// <summary>
        /// Closes the form just like Exit; layout and profile are written in MainFrame_Closed.
        /// </summary>
        private void _cmdSaveAndExit_Click(object sender, ClickEventArgs e)
        {
            Close();
        }

        /// <summary>
        /// Page commands select the designer-built view pages through the view manager rather than
        /// through the tab control.
        /// </summary>
        private void _cmdDocumentPage_Click(object sender, ClickEventArgs e)
        {
            _viewManager.SelectPage(_viewPageDocument);
        }

        private void _cmdProgramPage_Click(object sender, ClickEventArgs e)
        {
            _viewManager.SelectPage(_viewPageProgram);
        }

        private void _cmdProjectPage_Click(object sender, ClickEventArgs e)
        {
            _viewManager.SelectPage(_viewPageProjects);
        }

        private void _tabWorkSheet_SelectionChanged(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Content, index and search all open the same help through ShowHelp.
        /// </summary>
        private void _cmdHelpContent_Click(object sender, ClickEventArgs e)
        {
            this.ShowHelp();
        }

        private void _cmdHelpIndex_Click(object sender, ClickEventArgs e)
        {
            this.ShowHelp();
        }

        private void _cmdHelpSearch_Click(object sender, ClickEventArgs e)
        {
            this.ShowHelp();
        }

        /// <summary>
        /// Shown modally with this form as owner.
        /// </summary>
        private void _cmdHelpInfo_Click(object sender, ClickEventArgs e)
        {
            AlvaNo.Common.Dialog.ProgramInfo pge = new AlvaNo.Common.Dialog.ProgramInfo();
            pge.ShowDialog(this);
        }

        /// <summary>
        /// Opens the introduction PDF from the language shell folder; when the file is missing,
        /// ShowPDF returns false and nothing is shown.
        /// </summary>
        private void _cmdPDFDokument_Click(object sender, ClickEventArgs e)
        {
            Zennelia.Common.ShellExecute shell = new Zennelia.Common.ShellExecute();

            string basePath = Zennelia.Environment.LanguageShellPath;

            this.ShowPDF(basePath, INTRO_FILE_ALL);
        }

        /// <summary>
        /// Forwards the popup with the menu as sender, so a subscriber can tell which menu is
        /// opening.
        /// </summary>
        private void _menuEdit_Popup(object sender, EventArgs e)
        {
            if (OnEditMenuPopup != null)
            {
                OnEditMenuPopup(sender, e);
            }
        }

        private void _menuFile_Popup(object sender, EventArgs e)
        {
            if (OnFileMenuPopup != null)
            {
                OnFileMenuPopup(sender, e);
            }
        }

        private void _cmdDataRecovery_Click(object sender, ClickEventArgs e)
        {
            _viewManager.DataRecovery();
        }

        private void _cmdUpdateInfo_Click(object sender, ClickEventArgs e)
        {
            AlvaNo.Common.ViewManager.ShowUpdateInfo(false);
        }

        private void _cmdProjectRepair_Click(object sender, ClickEventArgs e)
        {
            _viewManager.ProjektRepair();
        }

    }
}
