/*
 * Runs a program installation from a ribbon window. On load it reads directory settings from the
 * registry, finds a license and checks whether installation is allowed. It then fills a grid with
 * the licensed programs that the install archive contains. Pressing install runs a numbered chain
 * of pre-checks, writes the directories and hands the checked grid rows to an installer object,
 * which reports back through the callback members at the end of the class; each callback marshals
 * onto the UI thread with Invoke before it touches a control. When the installer signals the end,
 * DoEnd writes version data, runs configuration, rebuilds shortcuts and registers the uninstaller,
 * or rolls back from the backup directory if the run was aborted. Messages go to the main list
 * box, the detail list box and a log file, and the Details tab filters the log by its line
 * prefixes ".", "#" and ">".
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using System.Collections;
using C1.Win.C1Ribbon;

using System.Diagnostics;
using Microsoft.Win32;
using JALDERO.Install;
using Zennelia.Common;
using JALDERO.Regedit;
using JALDERO.Install.Const;
using System.Globalization;
using System.Threading;
using Zennelia.Keys;
using Zennelia.Keys.Sections;
using JALDERO.Install.Keys;
using JALDERO.Install.PreInstall;
using JALDERO.Install.License;
using JALDERO.Install.Directories;
using JALDERO.Install.Interface;
using JALDERO.Install.Swaping;
using JALDERO.Install.Shortcut;

namespace JALDERO.Install
{
	/// <summary>
	/// Implements InstallCallback so the installer started in _install can drive the status bar,
	/// progress bars and message lists while it works.
	/// </summary>
	public class frmInstall : C1RibbonForm, InstallCallback
	{


		#region Private 
		/// <summary>
		/// Column indexes into _fgProgramme, shared by FillGrid2, _install and the context-menu
		/// handlers; row 0 is the header row, so every loop over data rows starts at 1.
		/// </summary>
		private int colChk = 1;
		private int colShort = 2;
		private int colName = 3;
		private int colUp = 4;
		private int colLiz = 5;
		private int colGrp = 6;
		/// <summary>
		/// True when the install archive holds FCC.exe; only then are the server settings read in
		/// Load, the FireBird folder copied in _install and a different message shown on exit.
		/// </summary>
		private bool _fccexe = true;
		/// <summary>
		/// Label of the previously installed release; "-" means none was found, and because its
		/// length is 1 it also fails the length-3 tests in IsDemo, while _install turns it into an
		/// empty label.
		/// </summary>
		private string _OldLabel = "-";
		/// <summary>
		/// ID read from the old installation's header; CheckUpdateArt compares it with the new ID
		/// to detect an older version being put over a newer one.
		/// </summary>
		private long _OldID = 1;
		/// <summary>
		/// OriginalFilename of the old FLDB900.dll, kept so DoEnd can restore that variant after
		/// the update and so FL_Shortcut can decide on the launcher link.
		/// </summary>
		private string _FLDBOriginal = "";
		private string _medium = "";
		private string _versionText = "";
		/// <summary>
		/// Human-readable source of the license file, filled in by LicenseInfoToMessage from
		/// FLDIRS.MEDIUM and the file's write date.
		/// </summary>
		private string LiFile = "medium";
		/// <summary>
		/// When true, closing the form deletes the temporary data folder through CleanUp; Load
		/// clears it when the flag file exists, and the extras dialog can change it.
		/// </summary>
		private bool _cleanUp = true;
		private string _serverName = "";
		/// <summary>
		/// UI and output language IDs; Load replaces the 1031 defaults with the thread culture and
		/// then the registry, and _cmdInstallAll_Click writes them back to the registry.
		/// </summary>
		private int _lcidIn = 1031;
		private int _lcidOut = 1031;

		/// <summary>
		/// LCID the grid titles were last filled with; _pgProgramme_Enter refills the grid only
		/// when the combo selection maps to a different LCID.
		/// </summary>
		private int lcid;

		private FL_Regedit _reg;
		private int _FLError;
		/// <summary>
		/// Result of the last PreInstallCheck loop, so a repeated check can clear an _FLError that
		/// is still left over from that loop.
		/// </summary>
		private int _checkError;
		private ZIP_Install ZI;
		/// <summary>
		/// Number of checked grid rows; FillGrid2 increments it and the context-menu handlers
		/// recompute or adjust it.
		/// </summary>
		private int countSelected;
		private bool _msgBoxOn;
		private bool _StatusZENNELIANet;
		/// <summary>
		/// Controls the extra "#22" messages and desktop links; Load sets it from the flag file and
		/// then recomputes it with Zennelia22.
		/// </summary>
		private bool _status22;
		private bool _OldRelease;
		/// <summary>
		/// How the installer treats the existing program folder; CheckUpdateArt, SetFormLayout,
		/// IsDemo and the extras flow all write it before _install passes it on.
		/// </summary>
		private JALDERO.Install.Const.FLConst.update _updateArt;

		private PreInstaller _PreInstaller;
		private JalbeRa _installer;
		/// <summary>
		/// Program and group sections from the key file; FillGrid2 and LogWrite read from both, and
		/// a program's GrpId must be a key in _flGroups.
		/// </summary>
		private SortedList<int, PrgSection> _flPrograms;
		private SortedList<int, GrpSection> _flGroups;


		private Logger _log;
		private bool _server;

		/// <summary>
		/// Installation variant from _PreInstaller.InstallArt, adjusted in IsDemo and read again by
		/// Demo_BackupVersion, so IsDemo must run first.
		/// </summary>
		private int _installArt;

		private Languages lngs;
		/// <summary>
		/// _isAborted is the abort request raised by the ESC button during a callback run; _stop is
		/// set by End and DoEnd and blocks a second abort request.
		/// </summary>
		private bool _isAborted;
		private bool _stop;
		private System.ComponentModel.IContainer components;
		#endregion

		#region ProgressInvoker-Delegate
		/// <summary>
		/// Delegate signatures that match the Do-methods, so the callback members can pass them to
		/// Control.Invoke with boxed arguments.
		/// </summary>
		public delegate void ProgressInvoker(int val, bool step);
		#endregion
		#region RangeInvoker-Delegate 
		public delegate void RangeInvoker(int minimum, int maximum);
		#endregion
		#region SetTextInvoker-Delegate 
		public delegate void SetTextInvoker(string text);
		#endregion

		#region private 
		private PictureBox pBox;
		internal System.Windows.Forms.Label label2;
		internal System.Windows.Forms.TextBox _txSettingsRootPath1;
		internal System.Windows.Forms.Button _cmdSettingsRootPath1;
		internal System.Windows.Forms.Label label4;
		internal System.Windows.Forms.TextBox _txSettingsExe1;
		internal System.Windows.Forms.Button _cmdSettingsExe1;
		private System.Windows.Forms.ListBox listBox1;
		internal System.Windows.Forms.Label label5;
		internal System.Windows.Forms.TextBox textBox1;
		internal System.Windows.Forms.Button button2;
		internal System.Windows.Forms.Label label6;
		internal System.Windows.Forms.TextBox textBox2;
		internal System.Windows.Forms.Button button3;

		private C1.Win.C1Command.C1DockingTab _tabCtrl;
		private C1.Win.C1Command.C1DockingTabPage _pgAllgemein;
		private System.Windows.Forms.ListBox _lbMessages;
		internal System.Windows.Forms.Label lbRootPath;
		internal System.Windows.Forms.Button _cmdRootPath;
		internal System.Windows.Forms.Label lbExePath;
		internal System.Windows.Forms.Button _cmdExePath;
		private C1.Win.C1Command.C1DockingTabPage _pgProgramme;
		private C1.Win.C1FlexGrid.C1FlexGrid _fgProgramme;
		private C1StatusBar c1StatusBar;
		private RibbonLabel _sbTime;
		private RibbonSeparator ribbonSeparator1;
		private RibbonLabel _sbFile;
		private System.Windows.Forms.FolderBrowserDialog _folderDialog;
		private System.Windows.Forms.Timer _timer;
		private System.ComponentModel.BackgroundWorker backgroundWorker;
		private RibbonLabel _sbInfo;
		private RibbonProgressBar _sbPartProgress;
		private RibbonProgressBar _sbProgress;
		private C1Ribbon c1Ribbon1;
		private RibbonApplicationMenu ribbonApplicationMenu1;
		private RibbonConfigToolBar ribbonConfigToolBar1;
		private RibbonButton Deutsch;
		private RibbonQat ribbonQat1;
		private RibbonLabel _Titel;
		private RibbonButton _sbESC;
		private System.Windows.Forms.ContextMenuStrip _gridMenu;
		private System.Windows.Forms.ToolStripMenuItem _menuItem1;
		private System.Windows.Forms.ToolStripMenuItem _menuItem2;
		private System.Windows.Forms.ToolStripMenuItem _menuItem3;
		private System.Windows.Forms.ToolStripMenuItem _menuItem4;
		private System.Windows.Forms.ToolStripMenuItem _menuItem5;
		internal System.Windows.Forms.Label lbSettingsExe;
		internal System.Windows.Forms.TextBox _txtExePath;
		internal System.Windows.Forms.Button _cmdSetExe;
		internal System.Windows.Forms.Label label8;
		internal System.Windows.Forms.TextBox _txtRootPath;
		internal System.Windows.Forms.Button _cmdSetRoot;
		private System.Windows.Forms.Timer _timerUnzip;
		private System.Windows.Forms.GroupBox _grpZiel;
		private RibbonButton ribbonButton1;
		private RibbonButton AppMenu_Dokumentation;
		private RibbonButton AppMenu_Service;
		private RibbonButton AppMenu_Homepage;
		private RibbonButton _sbInstall;
		private C1.Win.C1Command.C1DockingTabPage _pgDetails;
		private System.Windows.Forms.OpenFileDialog _openDialog;
		private System.Windows.Forms.Button _cmdInstallAll;
		private System.Windows.Forms.GroupBox _grpInstall;
		private System.Windows.Forms.ComboBox _cbLanguageScr;
		private System.Windows.Forms.Label label11;
		private System.Windows.Forms.GroupBox _grpBackUp;
		private System.Windows.Forms.CheckBox _chB_BackUp;
		private RibbonButton AppMenu_Extras;
		private RibbonSeparator ribbonSeparator2;
		private System.Windows.Forms.GroupBox _grpDiagnose;
		private System.Windows.Forms.RadioButton _rbError;
		private System.Windows.Forms.RadioButton _rbLizenz;
		private System.Windows.Forms.RadioButton _rbUpdate;
		private System.Windows.Forms.RadioButton _rbIntern;
		private System.Windows.Forms.RadioButton _rbConfig;
		private System.Windows.Forms.RadioButton _rbInstall;
		private System.Windows.Forms.Panel panel1;
		private System.Windows.Forms.ListBox _lbMsgConfig;
		private System.Windows.Forms.ListBox _lbMsgInstall;
		private System.Windows.Forms.ListBox _lbMsgDiagnose;
		#endregion
		#region Konstruktoren
		/// <summary>
		/// Konstruktor Install.NET
		/// </summary>
		public frmInstall(string culture)
		{
			#region Language
			// An empty culture keeps the thread's current culture; otherwise both the formatting
			// and UI culture switch before InitializeComponent, so ApplyResources loads the
			// localized texts and layout.
			if (culture != "")
			{
				CultureInfo ci = new CultureInfo(culture);
				System.Threading.Thread.CurrentThread.CurrentCulture = ci;
				System.Threading.Thread.CurrentThread.CurrentUICulture = ci;
				string basis = Properties.Resources.basis;
			}
			#endregion
			
			// Must follow the culture switch, because the designer code reads every text through
			// the resource manager for the current UI culture.
			InitializeComponent();

			_msgBoxOn = false;
		}
		#endregion

		#region Windows Form Designer generated code
		/// <summary>
		/// Disposes the designer container, which owns the timers and the context menu created with
		/// this.components.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Designer-built layout: most sizes, positions and texts come from ApplyResources for the
		/// current culture, and the event subscriptions made here are the only wiring for the
		/// handlers further down.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmInstall));
			this.pBox = new System.Windows.Forms.PictureBox();
			this.label2 = new System.Windows.Forms.Label();
			this._txSettingsRootPath1 = new System.Windows.Forms.TextBox();
			this._cmdSettingsRootPath1 = new System.Windows.Forms.Button();
			this.label4 = new System.Windows.Forms.Label();
			this._txSettingsExe1 = new System.Windows.Forms.TextBox();
			this._cmdSettingsExe1 = new System.Windows.Forms.Button();
			this.listBox1 = new System.Windows.Forms.ListBox();
			this.label5 = new System.Windows.Forms.Label();
			this.textBox1 = new System.Windows.Forms.TextBox();
			this.button2 = new System.Windows.Forms.Button();
			this.label6 = new System.Windows.Forms.Label();
			this.textBox2 = new System.Windows.Forms.TextBox();
			this.button3 = new System.Windows.Forms.Button();
			this._tabCtrl = new C1.Win.C1Command.C1DockingTab();
			this._pgAllgemein = new C1.Win.C1Command.C1DockingTabPage();
			this._grpInstall = new System.Windows.Forms.GroupBox();
			this._cmdInstallAll = new System.Windows.Forms.Button();
			this._lbMessages = new System.Windows.Forms.ListBox();
			this._grpBackUp = new System.Windows.Forms.GroupBox();
			this._chB_BackUp = new System.Windows.Forms.CheckBox();
			this._grpZiel = new System.Windows.Forms.GroupBox();
			this._cbLanguageScr = new System.Windows.Forms.ComboBox();
			this.label11 = new System.Windows.Forms.Label();
			this._cmdSetRoot = new System.Windows.Forms.Button();
			this._cmdSetExe = new System.Windows.Forms.Button();
			this._txtExePath = new System.Windows.Forms.TextBox();
			this._txtRootPath = new System.Windows.Forms.TextBox();
			this.label8 = new System.Windows.Forms.Label();
			this.lbSettingsExe = new System.Windows.Forms.Label();
			this._pgProgramme = new C1.Win.C1Command.C1DockingTabPage();
			this._fgProgramme = new C1.Win.C1FlexGrid.C1FlexGrid();
			this._gridMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
			this._menuItem1 = new System.Windows.Forms.ToolStripMenuItem();
			this._menuItem2 = new System.Windows.Forms.ToolStripMenuItem();
			this._menuItem3 = new System.Windows.Forms.ToolStripMenuItem();
			this._menuItem4 = new System.Windows.Forms.ToolStripMenuItem();
			this._menuItem5 = new System.Windows.Forms.ToolStripMenuItem();
			this._pgDetails = new C1.Win.C1Command.C1DockingTabPage();
			this.panel1 = new System.Windows.Forms.Panel();
			this._lbMsgDiagnose = new System.Windows.Forms.ListBox();
			this._lbMsgConfig = new System.Windows.Forms.ListBox();
			this._lbMsgInstall = new System.Windows.Forms.ListBox();
			this._grpDiagnose = new System.Windows.Forms.GroupBox();
			this._rbError = new System.Windows.Forms.RadioButton();
			this._rbLizenz = new System.Windows.Forms.RadioButton();
			this._rbUpdate = new System.Windows.Forms.RadioButton();
			this._rbIntern = new System.Windows.Forms.RadioButton();
			this._rbConfig = new System.Windows.Forms.RadioButton();
			this._rbInstall = new System.Windows.Forms.RadioButton();
			this.lbRootPath = new System.Windows.Forms.Label();
			this._cmdRootPath = new System.Windows.Forms.Button();
			this.lbExePath = new System.Windows.Forms.Label();
			this._cmdExePath = new System.Windows.Forms.Button();
			this.c1StatusBar = new C1.Win.C1Ribbon.C1StatusBar();
			this._sbTime = new C1.Win.C1Ribbon.RibbonLabel();
			this.ribbonSeparator1 = new C1.Win.C1Ribbon.RibbonSeparator();
			this._Titel = new C1.Win.C1Ribbon.RibbonLabel();
			this._sbProgress = new C1.Win.C1Ribbon.RibbonProgressBar();
			this._sbInfo = new C1.Win.C1Ribbon.RibbonLabel();
			this._sbPartProgress = new C1.Win.C1Ribbon.RibbonProgressBar();
			this._sbFile = new C1.Win.C1Ribbon.RibbonLabel();
			this._sbInstall = new C1.Win.C1Ribbon.RibbonButton();
			this.ribbonSeparator2 = new C1.Win.C1Ribbon.RibbonSeparator();
			this._sbESC = new C1.Win.C1Ribbon.RibbonButton();
			this._folderDialog = new System.Windows.Forms.FolderBrowserDialog();
			this._timer = new System.Windows.Forms.Timer(this.components);
			this.backgroundWorker = new System.ComponentModel.BackgroundWorker();
			this.c1Ribbon1 = new C1.Win.C1Ribbon.C1Ribbon();
			this.ribbonApplicationMenu1 = new C1.Win.C1Ribbon.RibbonApplicationMenu();
			this.ribbonButton1 = new C1.Win.C1Ribbon.RibbonButton();
			this.AppMenu_Dokumentation = new C1.Win.C1Ribbon.RibbonButton();
			this.AppMenu_Service = new C1.Win.C1Ribbon.RibbonButton();
			this.AppMenu_Homepage = new C1.Win.C1Ribbon.RibbonButton();
			this.AppMenu_Extras = new C1.Win.C1Ribbon.RibbonButton();
			this.ribbonConfigToolBar1 = new C1.Win.C1Ribbon.RibbonConfigToolBar();
			this.Deutsch = new C1.Win.C1Ribbon.RibbonButton();
			this.ribbonQat1 = new C1.Win.C1Ribbon.RibbonQat();
			this._timerUnzip = new System.Windows.Forms.Timer(this.components);
			this._openDialog = new System.Windows.Forms.OpenFileDialog();
			((System.ComponentModel.ISupportInitialize)(this.pBox)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this._tabCtrl)).BeginInit();
			this._tabCtrl.SuspendLayout();
			this._pgAllgemein.SuspendLayout();
			this._grpInstall.SuspendLayout();
			this._grpBackUp.SuspendLayout();
			this._grpZiel.SuspendLayout();
			this._pgProgramme.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this._fgProgramme)).BeginInit();
			this._gridMenu.SuspendLayout();
			this._pgDetails.SuspendLayout();
			this.panel1.SuspendLayout();
			this._grpDiagnose.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.c1StatusBar)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.c1Ribbon1)).BeginInit();
			this.SuspendLayout();
			// 
			// pBox
			// 
			resources.ApplyResources(this.pBox, "pBox");
			this.pBox.Name = "pBox";
			this.pBox.TabStop = false;
			// 
			// label2
			// 
			resources.ApplyResources(this.label2, "label2");
			this.label2.ForeColor = System.Drawing.Color.DarkBlue;
			this.label2.Name = "label2";
			// 
			// _txSettingsRootPath1
			// 
			this._txSettingsRootPath1.BackColor = System.Drawing.Color.AliceBlue;
			resources.ApplyResources(this._txSettingsRootPath1, "_txSettingsRootPath1");
			this._txSettingsRootPath1.Name = "_txSettingsRootPath1";
			// 
			// _cmdSettingsRootPath1
			// 
			this._cmdSettingsRootPath1.BackColor = System.Drawing.Color.AliceBlue;
			resources.ApplyResources(this._cmdSettingsRootPath1, "_cmdSettingsRootPath1");
			this._cmdSettingsRootPath1.Name = "_cmdSettingsRootPath1";
			this._cmdSettingsRootPath1.UseVisualStyleBackColor = true;
			// 
			// label4
			// 
			resources.ApplyResources(this.label4, "label4");
			this.label4.ForeColor = System.Drawing.Color.DarkBlue;
			this.label4.Name = "label4";
			// 
			// _txSettingsExe1
			// 
			this._txSettingsExe1.BackColor = System.Drawing.Color.AliceBlue;
			resources.ApplyResources(this._txSettingsExe1, "_txSettingsExe1");
			this._txSettingsExe1.Name = "_txSettingsExe1";
			this._txSettingsExe1.Tag = "_PathProgram";
			// 
			// _cmdSettingsExe1
			// 
			this._cmdSettingsExe1.BackColor = System.Drawing.Color.AliceBlue;
			resources.ApplyResources(this._cmdSettingsExe1, "_cmdSettingsExe1");
			this._cmdSettingsExe1.Name = "_cmdSettingsExe1";
			this._cmdSettingsExe1.UseVisualStyleBackColor = true;
			// 
			// listBox1
			// 
			this.listBox1.BackColor = System.Drawing.Color.LightSteelBlue;
			resources.ApplyResources(this.listBox1, "listBox1");
			this.listBox1.Name = "listBox1";
			// 
			// label5
			// 
			resources.ApplyResources(this.label5, "label5");
			this.label5.ForeColor = System.Drawing.Color.DarkBlue;
			this.label5.Name = "label5";
			// 
			// textBox1
			// 
			this.textBox1.BackColor = System.Drawing.Color.AliceBlue;
			resources.ApplyResources(this.textBox1, "textBox1");
			this.textBox1.Name = "textBox1";
			// 
			// button2
			// 
			this.button2.BackColor = System.Drawing.Color.AliceBlue;
			resources.ApplyResources(this.button2, "button2");
			this.button2.Name = "button2";
			this.button2.UseVisualStyleBackColor = true;
			// 
			// label6
			// 
			resources.ApplyResources(this.label6, "label6");
			this.label6.ForeColor = System.Drawing.Color.DarkBlue;
			this.label6.Name = "label6";
			// 
			// textBox2
			// 
			this.textBox2.BackColor = System.Drawing.Color.AliceBlue;
			resources.ApplyResources(this.textBox2, "textBox2");
			this.textBox2.Name = "textBox2";
			this.textBox2.Tag = "_PathProgram";
			// 
			// button3
			// 
			resources.ApplyResources(this.button3, "button3");
			this.button3.Name = "button3";
			this.button3.UseVisualStyleBackColor = true;
			// 
			// _tabCtrl
			// 
			this._tabCtrl.Controls.Add(this._pgAllgemein);
			this._tabCtrl.Controls.Add(this._pgProgramme);
			this._tabCtrl.Controls.Add(this._pgDetails);
			this._tabCtrl.ForeColor = System.Drawing.Color.DarkBlue;
			this._tabCtrl.Indent = 6;
			resources.ApplyResources(this._tabCtrl, "_tabCtrl");
			this._tabCtrl.Name = "_tabCtrl";
			this._tabCtrl.Padding = new System.Drawing.Point(10, 0);
			this._tabCtrl.SelectedIndex = 3;
			this._tabCtrl.SplitterWidth = 5;
			this._tabCtrl.TabAreaBorder = true;
			this._tabCtrl.TabAreaSpacing = 0;
			this._tabCtrl.TabsSpacing = 10;
			this._tabCtrl.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2007;
			this._tabCtrl.VisualStyle = C1.Win.C1Command.VisualStyle.Custom;
			this._tabCtrl.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2007Blue;
			// 
			// _pgAllgemein
			// 
			this._pgAllgemein.Controls.Add(this._grpInstall);
			this._pgAllgemein.Controls.Add(this._lbMessages);
			this._pgAllgemein.Controls.Add(this._grpBackUp);
			this._pgAllgemein.Controls.Add(this._grpZiel);
			resources.ApplyResources(this._pgAllgemein, "_pgAllgemein");
			this._pgAllgemein.ForeColor = System.Drawing.Color.DarkBlue;
			this._pgAllgemein.Name = "_pgAllgemein";
			this._pgAllgemein.TabBackColor = System.Drawing.Color.Transparent;
			this._pgAllgemein.TabBackColorSelected = System.Drawing.Color.Transparent;
			this._pgAllgemein.Click += new System.EventHandler(this._pgAllgemein_Click);
			this._pgAllgemein.KeyDown += new System.Windows.Forms.KeyEventHandler(this._pgAllgemein_KeyDown);
			// 
			// _grpInstall
			// 
			this._grpInstall.BackColor = System.Drawing.Color.Transparent;
			this._grpInstall.Controls.Add(this._cmdInstallAll);
			this._grpInstall.ForeColor = System.Drawing.Color.DarkBlue;
			resources.ApplyResources(this._grpInstall, "_grpInstall");
			this._grpInstall.Name = "_grpInstall";
			this._grpInstall.TabStop = false;
			// 
			// _cmdInstallAll
			// 
			resources.ApplyResources(this._cmdInstallAll, "_cmdInstallAll");
			this._cmdInstallAll.BackColor = System.Drawing.Color.Transparent;
			this._cmdInstallAll.ForeColor = System.Drawing.Color.MidnightBlue;
			this._cmdInstallAll.Name = "_cmdInstallAll";
			this._cmdInstallAll.UseVisualStyleBackColor = true;
			this._cmdInstallAll.Click += new System.EventHandler(this._cmdInstallAll_Click);
			// 
			// _lbMessages
			// 
			resources.ApplyResources(this._lbMessages, "_lbMessages");
			this._lbMessages.BackColor = System.Drawing.SystemColors.Window;
			this._lbMessages.ForeColor = System.Drawing.Color.DarkBlue;
			this._lbMessages.Name = "_lbMessages";
			this._lbMessages.TabStop = false;
			// 
			// _grpBackUp
			// 
			this._grpBackUp.BackColor = System.Drawing.Color.Transparent;
			this._grpBackUp.Controls.Add(this._chB_BackUp);
			this._grpBackUp.ForeColor = System.Drawing.Color.DarkBlue;
			resources.ApplyResources(this._grpBackUp, "_grpBackUp");
			this._grpBackUp.Name = "_grpBackUp";
			this._grpBackUp.TabStop = false;
			// 
			// _chB_BackUp
			// 
			resources.ApplyResources(this._chB_BackUp, "_chB_BackUp");
			this._chB_BackUp.Checked = true;
			this._chB_BackUp.CheckState = System.Windows.Forms.CheckState.Checked;
			this._chB_BackUp.ForeColor = System.Drawing.Color.DarkBlue;
			this._chB_BackUp.Name = "_chB_BackUp";
			this._chB_BackUp.UseVisualStyleBackColor = true;
			// 
			// _grpZiel
			// 
			this._grpZiel.BackColor = System.Drawing.Color.Transparent;
			this._grpZiel.Controls.Add(this._cbLanguageScr);
			this._grpZiel.Controls.Add(this.label11);
			this._grpZiel.Controls.Add(this._cmdSetRoot);
			this._grpZiel.Controls.Add(this._cmdSetExe);
			this._grpZiel.Controls.Add(this._txtExePath);
			this._grpZiel.Controls.Add(this._txtRootPath);
			this._grpZiel.Controls.Add(this.label8);
			this._grpZiel.Controls.Add(this.lbSettingsExe);
			this._grpZiel.ForeColor = System.Drawing.Color.DarkBlue;
			resources.ApplyResources(this._grpZiel, "_grpZiel");
			this._grpZiel.Name = "_grpZiel";
			this._grpZiel.TabStop = false;
			// 
			// _cbLanguageScr
			// 
			this._cbLanguageScr.BackColor = System.Drawing.SystemColors.Window;
			this._cbLanguageScr.DisplayMember = "1";
			this._cbLanguageScr.ForeColor = System.Drawing.Color.DarkBlue;
			this._cbLanguageScr.Items.AddRange(new object[] {
				resources.GetString("_cbLanguageScr.Items"),
				resources.GetString("_cbLanguageScr.Items1"),
				resources.GetString("_cbLanguageScr.Items2"),
				resources.GetString("_cbLanguageScr.Items3"),
				resources.GetString("_cbLanguageScr.Items4")});
			resources.ApplyResources(this._cbLanguageScr, "_cbLanguageScr");
			this._cbLanguageScr.Name = "_cbLanguageScr";
			this._cbLanguageScr.ValueMember = "1";
			this._cbLanguageScr.SelectionChangeCommitted += new System.EventHandler(this._cbLanguageScr_SelectionChangeCommitted);
			this._cbLanguageScr.SelectedIndexChanged += new System.EventHandler(this._cbLanguageScr_SelectedIndexChanged);
			// 
			// label11
			// 
			resources.ApplyResources(this.label11, "label11");
			this.label11.Name = "label11";
			// 
			// _cmdSetRoot
			// 
			resources.ApplyResources(this._cmdSetRoot, "_cmdSetRoot");
			this._cmdSetRoot.ForeColor = System.Drawing.Color.MidnightBlue;
			this._cmdSetRoot.Name = "_cmdSetRoot";
			this._cmdSetRoot.UseVisualStyleBackColor = true;
			this._cmdSetRoot.Click += new System.EventHandler(this._cmdRootPath_Click);
			// 
			// _cmdSetExe
			// 
			resources.ApplyResources(this._cmdSetExe, "_cmdSetExe");
			this._cmdSetExe.ForeColor = System.Drawing.Color.MidnightBlue;
			this._cmdSetExe.Name = "_cmdSetExe";
			this._cmdSetExe.UseVisualStyleBackColor = true;
			this._cmdSetExe.Click += new System.EventHandler(this._cmdExePath_Click);
			// 
			// _txtExePath
			// 
			this._txtExePath.AcceptsReturn = true;
			resources.ApplyResources(this._txtExePath, "_txtExePath");
			this._txtExePath.BackColor = System.Drawing.Color.WhiteSmoke;
			this._txtExePath.ForeColor = System.Drawing.Color.DarkBlue;
			this._txtExePath.Name = "_txtExePath";
			this._txtExePath.ReadOnly = true;
			this._txtExePath.Tag = "_exePath";
			this._txtExePath.TextChanged += new System.EventHandler(this._txtExePath_TextChanged);
			// 
			// _txtRootPath
			// 
			this._txtRootPath.BackColor = System.Drawing.Color.WhiteSmoke;
			resources.ApplyResources(this._txtRootPath, "_txtRootPath");
			this._txtRootPath.ForeColor = System.Drawing.Color.DarkBlue;
			this._txtRootPath.Name = "_txtRootPath";
			this._txtRootPath.ReadOnly = true;
			this._txtRootPath.Validated += new System.EventHandler(this._txtRootPath_Validated);
			this._txtRootPath.Leave += new System.EventHandler(this._txtRootPath_Leave);
			// 
			// label8
			// 
			resources.ApplyResources(this.label8, "label8");
			this.label8.ForeColor = System.Drawing.Color.DarkBlue;
			this.label8.Name = "label8";
			// 
			// lbSettingsExe
			// 
			resources.ApplyResources(this.lbSettingsExe, "lbSettingsExe");
			this.lbSettingsExe.ForeColor = System.Drawing.Color.DarkBlue;
			this.lbSettingsExe.Name = "lbSettingsExe";
			// 
			// _pgProgramme
			// 
			resources.ApplyResources(this._pgProgramme, "_pgProgramme");
			this._pgProgramme.Controls.Add(this._fgProgramme);
			this._pgProgramme.ForeColor = System.Drawing.Color.DarkBlue;
			this._pgProgramme.Name = "_pgProgramme";
			this._pgProgramme.Enter += new System.EventHandler(this._pgProgramme_Enter);
			// 
			// _fgProgramme
			// 
			this._fgProgramme.AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.Both;
			this._fgProgramme.AutoClipboard = true;
			this._fgProgramme.BackColor = System.Drawing.Color.WhiteSmoke;
			resources.ApplyResources(this._fgProgramme, "_fgProgramme");
			this._fgProgramme.ContextMenuStrip = this._gridMenu;
			this._fgProgramme.ForeColor = System.Drawing.Color.DarkBlue;
			this._fgProgramme.Name = "_fgProgramme";
			this._fgProgramme.Rows.Count = 1;
			this._fgProgramme.Rows.DefaultSize = 18;
			this._fgProgramme.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible;
			this._fgProgramme.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row;
			this._fgProgramme.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.WithFocus;
			this._fgProgramme.ShowCursor = true;
			this._fgProgramme.ShowErrors = true;
			this._fgProgramme.StyleInfo = resources.GetString("_fgProgramme.StyleInfo");
			this._fgProgramme.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue;
			this._fgProgramme.AfterEdit += new C1.Win.C1FlexGrid.RowColEventHandler(this._fgProgramme_AfterEdit);
			// 
			// _gridMenu
			// 
			this._gridMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
				this._menuItem1,
				this._menuItem2,
				this._menuItem3,
				this._menuItem4,
				this._menuItem5});
			this._gridMenu.Name = "_gridMenu";
			resources.ApplyResources(this._gridMenu, "_gridMenu");
			// 
			// _menuItem1
			// 
			this._menuItem1.Name = "_menuItem1";
			resources.ApplyResources(this._menuItem1, "_menuItem1");
			this._menuItem1.Click += new System.EventHandler(this._menuItem1_Click);
			// 
			// _menuItem2
			// 
			this._menuItem2.Name = "_menuItem2";
			resources.ApplyResources(this._menuItem2, "_menuItem2");
			this._menuItem2.Click += new System.EventHandler(this._menuItem2_Click);
			// 
			// _menuItem3
			// 
			this._menuItem3.Name = "_menuItem3";
			resources.ApplyResources(this._menuItem3, "_menuItem3");
			this._menuItem3.Click += new System.EventHandler(this._menuItem3_Click);
			// 
			// _menuItem4
			// 
			this._menuItem4.Name = "_menuItem4";
			resources.ApplyResources(this._menuItem4, "_menuItem4");
			this._menuItem4.Click += new System.EventHandler(this._menuItem4_Click);
			// 
			// _menuItem5
			// 
			this._menuItem5.Name = "_menuItem5";
			resources.ApplyResources(this._menuItem5, "_menuItem5");
			this._menuItem5.Click += new System.EventHandler(this._menuItem5_Click);
			// 
			// _pgDetails
			// 
			this._pgDetails.Controls.Add(this.panel1);
			this._pgDetails.Controls.Add(this._grpDiagnose);
			resources.ApplyResources(this._pgDetails, "_pgDetails");
			this._pgDetails.ForeColor = System.Drawing.Color.DarkBlue;
			this._pgDetails.Name = "_pgDetails";
			this._pgDetails.Enter += new System.EventHandler(this._pgDetails_Enter);
			// 
			// panel1
			// 
			this.panel1.Controls.Add(this._lbMsgDiagnose);
			this.panel1.Controls.Add(this._lbMsgConfig);
			this.panel1.Controls.Add(this._lbMsgInstall);
			resources.ApplyResources(this.panel1, "panel1");
			this.panel1.Name = "panel1";
			// 
			// _lbMsgDiagnose
			// 
			resources.ApplyResources(this._lbMsgDiagnose, "_lbMsgDiagnose");
			this._lbMsgDiagnose.BackColor = System.Drawing.SystemColors.Window;
			this._lbMsgDiagnose.ForeColor = System.Drawing.Color.DarkSlateBlue;
			this._lbMsgDiagnose.Name = "_lbMsgDiagnose";
			this._lbMsgDiagnose.TabStop = false;
			// 
			// _lbMsgConfig
			// 
			resources.ApplyResources(this._lbMsgConfig, "_lbMsgConfig");
			this._lbMsgConfig.BackColor = System.Drawing.SystemColors.Window;
			this._lbMsgConfig.ForeColor = System.Drawing.Color.MidnightBlue;
			this._lbMsgConfig.Name = "_lbMsgConfig";
			this._lbMsgConfig.TabStop = false;
			// 
			// _lbMsgInstall
			// 
			resources.ApplyResources(this._lbMsgInstall, "_lbMsgInstall");
			this._lbMsgInstall.BackColor = System.Drawing.SystemColors.Window;
			this._lbMsgInstall.ForeColor = System.Drawing.Color.MidnightBlue;
			this._lbMsgInstall.Name = "_lbMsgInstall";
			this._lbMsgInstall.TabStop = false;
			// 
			// _grpDiagnose
			// 
			this._grpDiagnose.Controls.Add(this._rbError);
			this._grpDiagnose.Controls.Add(this._rbLizenz);
			this._grpDiagnose.Controls.Add(this._rbUpdate);
			this._grpDiagnose.Controls.Add(this._rbIntern);
			this._grpDiagnose.Controls.Add(this._rbConfig);
			this._grpDiagnose.Controls.Add(this._rbInstall);
			resources.ApplyResources(this._grpDiagnose, "_grpDiagnose");
			this._grpDiagnose.Name = "_grpDiagnose";
			this._grpDiagnose.TabStop = false;
			// 
			// _rbError
			// 
			resources.ApplyResources(this._rbError, "_rbError");
			this._rbError.Name = "_rbError";
			this._rbError.UseVisualStyleBackColor = true;
			this._rbError.CheckedChanged += new System.EventHandler(this._rbError_CheckedChanged);
			// 
			// _rbLizenz
			// 
			resources.ApplyResources(this._rbLizenz, "_rbLizenz");
			this._rbLizenz.Name = "_rbLizenz";
			this._rbLizenz.UseVisualStyleBackColor = true;
			this._rbLizenz.CheckedChanged += new System.EventHandler(this._rbLizenz_CheckedChanged);
			// 
			// _rbUpdate
			// 
			resources.ApplyResources(this._rbUpdate, "_rbUpdate");
			this._rbUpdate.Name = "_rbUpdate";
			this._rbUpdate.UseVisualStyleBackColor = true;
			this._rbUpdate.CheckedChanged += new System.EventHandler(this._rbUpdate_CheckedChanged);
			// 
			// _rbIntern
			// 
			resources.ApplyResources(this._rbIntern, "_rbIntern");
			this._rbIntern.Name = "_rbIntern";
			this._rbIntern.UseVisualStyleBackColor = true;
			this._rbIntern.CheckedChanged += new System.EventHandler(this._rbIntern_CheckedChanged);
			// 
			// _rbConfig
			// 
			resources.ApplyResources(this._rbConfig, "_rbConfig");
			this._rbConfig.Name = "_rbConfig";
			this._rbConfig.UseVisualStyleBackColor = true;
			this._rbConfig.CheckedChanged += new System.EventHandler(this._rbConfig_CheckedChanged);
			// 
			// _rbInstall
			// 
			resources.ApplyResources(this._rbInstall, "_rbInstall");
			this._rbInstall.Checked = true;
			this._rbInstall.Name = "_rbInstall";
			this._rbInstall.TabStop = true;
			this._rbInstall.UseVisualStyleBackColor = true;
			this._rbInstall.CheckedChanged += new System.EventHandler(this._rbInstall_CheckedChanged);
			// 
			// lbRootPath
			// 
			resources.ApplyResources(this.lbRootPath, "lbRootPath");
			this.lbRootPath.ForeColor = System.Drawing.Color.DarkBlue;
			this.lbRootPath.Name = "lbRootPath";
			// 
			// _cmdRootPath
			// 
			this._cmdRootPath.BackColor = System.Drawing.Color.AliceBlue;
			resources.ApplyResources(this._cmdRootPath, "_cmdRootPath");
			this._cmdRootPath.Name = "_cmdRootPath";
			this._cmdRootPath.UseVisualStyleBackColor = true;
			this._cmdRootPath.Click += new System.EventHandler(this._cmdRootPath_Click);
			// 
			// lbExePath
			// 
			resources.ApplyResources(this.lbExePath, "lbExePath");
			this.lbExePath.ForeColor = System.Drawing.Color.DarkBlue;
			this.lbExePath.Name = "lbExePath";
			// 
			// _cmdExePath
			// 
			this._cmdExePath.BackColor = System.Drawing.Color.AliceBlue;
			resources.ApplyResources(this._cmdExePath, "_cmdExePath");
			this._cmdExePath.Name = "_cmdExePath";
			this._cmdExePath.UseVisualStyleBackColor = true;
			this._cmdExePath.Click += new System.EventHandler(this._cmdExePath_Click);
			// 
			// c1StatusBar
			// 
			this.c1StatusBar.LeftPaneItems.Add(this._sbTime);
			this.c1StatusBar.LeftPaneItems.Add(this.ribbonSeparator1);
			this.c1StatusBar.LeftPaneItems.Add(this._Titel);
			this.c1StatusBar.LeftPaneItems.Add(this._sbProgress);
			this.c1StatusBar.LeftPaneItems.Add(this._sbInfo);
			this.c1StatusBar.LeftPaneItems.Add(this._sbPartProgress);
			this.c1StatusBar.LeftPaneItems.Add(this._sbFile);
			this.c1StatusBar.Name = "c1StatusBar";
			this.c1StatusBar.RightPaneItems.Add(this._sbInstall);
			this.c1StatusBar.RightPaneItems.Add(this.ribbonSeparator2);
			this.c1StatusBar.RightPaneItems.Add(this._sbESC);
			resources.ApplyResources(this.c1StatusBar, "c1StatusBar");
			// 
			// _sbTime
			// 
			resources.ApplyResources(this._sbTime, "_sbTime");
			this._sbTime.Name = "_sbTime";
			// 
			// ribbonSeparator1
			// 
			this.ribbonSeparator1.Name = "ribbonSeparator1";
			// 
			// _Titel
			// 
			this._Titel.Name = "_Titel";
			resources.ApplyResources(this._Titel, "_Titel");
			// 
			// _sbProgress
			// 
			this._sbProgress.Name = "_sbProgress";
			this._sbProgress.Visible = false;
			this._sbProgress.Width = 150;
			// 
			// _sbInfo
			// 
			this._sbInfo.Name = "_sbInfo";
			resources.ApplyResources(this._sbInfo, "_sbInfo");
			// 
			// _sbPartProgress
			// 
			this._sbPartProgress.Enabled = false;
			this._sbPartProgress.Name = "_sbPartProgress";
			this._sbPartProgress.Visible = false;
			this._sbPartProgress.Width = 0;
			// 
			// _sbFile
			// 
			this._sbFile.Name = "_sbFile";
			resources.ApplyResources(this._sbFile, "_sbFile");
			// 
			// _sbInstall
			// 
			this._sbInstall.Name = "_sbInstall";
			resources.ApplyResources(this._sbInstall, "_sbInstall");
			this._sbInstall.Click += new System.EventHandler(this._cmdInstallAll_Click);
			// 
			// ribbonSeparator2
			// 
			this.ribbonSeparator2.Name = "ribbonSeparator2";
			// 
			// _sbESC
			// 
			this._sbESC.Name = "_sbESC";
			resources.ApplyResources(this._sbESC, "_sbESC");
			this._sbESC.Click += new System.EventHandler(this._sbESCButton_Click);
			// 
			// _timer
			// 
			this._timer.Interval = 500;
			this._timer.Tick += new System.EventHandler(this._timer_Tick);
			// 
			// backgroundWorker
			// 
			this.backgroundWorker.WorkerReportsProgress = true;
			// 
			// c1Ribbon1
			// 
			this.c1Ribbon1.ApplicationMenuHolder = this.ribbonApplicationMenu1;
			this.c1Ribbon1.ConfigToolBarHolder = this.ribbonConfigToolBar1;
			this.c1Ribbon1.Name = "c1Ribbon1";
			this.c1Ribbon1.QatHolder = this.ribbonQat1;
			// 
			// ribbonApplicationMenu1
			// 
			this.ribbonApplicationMenu1.BottomPaneItems.Add(this.ribbonButton1);
			resources.ApplyResources(this.ribbonApplicationMenu1, "ribbonApplicationMenu1");
			this.ribbonApplicationMenu1.LargeImage = ((System.Drawing.Image)(resources.GetObject("ribbonApplicationMenu1.LargeImage")));
			this.ribbonApplicationMenu1.LeftPaneItems.Add(this.AppMenu_Dokumentation);
			this.ribbonApplicationMenu1.LeftPaneItems.Add(this.AppMenu_Service);
			this.ribbonApplicationMenu1.LeftPaneItems.Add(this.AppMenu_Homepage);
			this.ribbonApplicationMenu1.LeftPaneItems.Add(this.AppMenu_Extras);
			this.ribbonApplicationMenu1.Name = "ribbonApplicationMenu1";
			this.ribbonApplicationMenu1.SmallImage = ((System.Drawing.Image)(resources.GetObject("ribbonApplicationMenu1.SmallImage")));
			// 
			// ribbonButton1
			// 
			this.ribbonButton1.Name = "ribbonButton1";
			this.ribbonButton1.SmallImage = ((System.Drawing.Image)(resources.GetObject("ribbonButton1.SmallImage")));
			resources.ApplyResources(this.ribbonButton1, "ribbonButton1");
			// 
			// AppMenu_Dokumentation
			// 
			this.AppMenu_Dokumentation.LargeImage = ((System.Drawing.Image)(resources.GetObject("AppMenu_Dokumentation.LargeImage")));
			this.AppMenu_Dokumentation.Name = "AppMenu_Dokumentation";
			resources.ApplyResources(this.AppMenu_Dokumentation, "AppMenu_Dokumentation");
			// 
			// AppMenu_Service
			// 
			this.AppMenu_Service.LargeImage = ((System.Drawing.Image)(resources.GetObject("AppMenu_Service.LargeImage")));
			this.AppMenu_Service.Name = "AppMenu_Service";
			resources.ApplyResources(this.AppMenu_Service, "AppMenu_Service");
			this.AppMenu_Service.Click += new System.EventHandler(this.AppMenu_Service_Click);
			// 
			// AppMenu_Homepage
			// 
			this.AppMenu_Homepage.LargeImage = ((System.Drawing.Image)(resources.GetObject("AppMenu_Homepage.LargeImage")));
			this.AppMenu_Homepage.Name = "AppMenu_Homepage";
			resources.ApplyResources(this.AppMenu_Homepage, "AppMenu_Homepage");
			this.AppMenu_Homepage.Click += new System.EventHandler(this.AppMenu_Homepage_Click);
			// 
			// AppMenu_Extras
			// 
			this.AppMenu_Extras.LargeImage = ((System.Drawing.Image)(resources.GetObject("AppMenu_Extras.LargeImage")));
			this.AppMenu_Extras.Name = "AppMenu_Extras";
			resources.ApplyResources(this.AppMenu_Extras, "AppMenu_Extras");
			this.AppMenu_Extras.Click += new System.EventHandler(this.AppMenu_Extras_Click);
			// 
			// ribbonConfigToolBar1
			// 
			this.ribbonConfigToolBar1.Items.Add(this.Deutsch);
			this.ribbonConfigToolBar1.Name = "ribbonConfigToolBar1";
			// 
			// Deutsch
			// 
			this.Deutsch.Name = "Deutsch";
			this.Deutsch.SmallImage = ((System.Drawing.Image)(resources.GetObject("Deutsch.SmallImage")));
			resources.ApplyResources(this.Deutsch, "Deutsch");
			this.Deutsch.Visible = false;
			// 
			// ribbonQat1
			// 
			this.ribbonQat1.HotItemLinks.Add(this.ribbonButton1);
			this.ribbonQat1.ItemLinks.Add(this.Deutsch);
			this.ribbonQat1.Name = "ribbonQat1";
			this.ribbonQat1.Visible = false;
			// 
			// _openDialog
			// 
			this._openDialog.FileName = "_LiFile";
			// 
			// frmInstall
			// 
			resources.ApplyResources(this, "$this");
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.BackgroundColor = System.Drawing.Color.Azure;
			this.Controls.Add(this.c1Ribbon1);
			this.Controls.Add(this.c1StatusBar);
			this.Controls.Add(this._tabCtrl);
			this.Controls.Add(this.pBox);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.MaximizeBox = false;
			this.Name = "frmInstall";
			this.Load += new System.EventHandler(this.frmInstall_Load);
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmInstall_FormClosing);
			((System.ComponentModel.ISupportInitialize)(this.pBox)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this._tabCtrl)).EndInit();
			this._tabCtrl.ResumeLayout(false);
			this._pgAllgemein.ResumeLayout(false);
			this._grpInstall.ResumeLayout(false);
			this._grpBackUp.ResumeLayout(false);
			this._grpBackUp.PerformLayout();
			this._grpZiel.ResumeLayout(false);
			this._grpZiel.PerformLayout();
			this._pgProgramme.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this._fgProgramme)).EndInit();
			this._gridMenu.ResumeLayout(false);
			this._pgDetails.ResumeLayout(false);
			this.panel1.ResumeLayout(false);
			this._grpDiagnose.ResumeLayout(false);
			this._grpDiagnose.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.c1StatusBar)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.c1Ribbon1)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();
		}
		#endregion

		#region Variablen

		/// <summary>
		/// Medium text kept for other install classes; nothing in this form reads it.
		/// </summary>
		internal string MEDIUM {
			get { return _medium; }
			set { _medium = value; }
		}

		/// <summary>
		/// Both licenses belong to _PreInstaller, so these properties can only be read after
		/// frmInstall_Load has created it.
		/// </summary>
		internal JALDERO.Install.License.Licens FLZ { get { return _PreInstaller.FLZ; } }
		internal JALDERO.Install.License.Licens BIN { get { return _PreInstaller.BIN; } }

		/// <summary>
		/// Shortcut to the info block of the medium license; the DEMO and SSV flags read from it
		/// steer the update mode and the grid filter.
		/// </summary>
		internal JALDERO.Install.License.LicenseInfo FLZ_INFO
		{
			get { return FLZ.Info; }
			set { FLZ.Info = value; }
		}

		internal SortedList<int, GrpSection> FLGROUPS
		{
			get { return _flGroups; }
			set { _flGroups = value; }
		}

		internal SortedList<int, PrgSection> FLPROGRAMS
		{
			get { return _flPrograms; }
			set { _flPrograms = value; }
		}

		/// <summary>
		/// Directory set of the installation, also owned by _PreInstaller; setting it replaces the
		/// object that the registry settings were applied to.
		/// </summary>
		public JALDERO.Install.Directories.InstallPath FLDIRS
		{
			get { return _PreInstaller.FLDIR; }
			set { _PreInstaller.FLDIR = value; }
		}

		/// <summary>
		/// Fixed result of 0 for any caller.
		/// </summary>
		public int GetResult()
		{
			return 0;
		}

		#endregion

		#region Load / Layout

		/// <summary>
		/// Startup sequence: read the registry dirs, open the log, find the license, fill
		/// languages, inspect the archive and any old installation, then decide whether
		/// installation is allowed. An error from the pre-installer or from the license search
		/// stops the sequence early.
		/// </summary>
		private void frmInstall_Load(object sender, EventArgs e)
		{
			try
			{
				// A flag file on a fixed path keeps the temporary files on close and turns on the
				// extra diagnostics; any exception while checking is ignored.
				if (File.Exists("D:\\DEVMODE.FLAG"))
				{
					_cleanUp = false;
					_status22 = true;
				}
			}
			catch { }

			// The install paths are rooted at the common application data folder and then overlaid
			// with the directories read from the registry.
			string commonData = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData);
			_reg = new FL_Regedit();
			_reg.ReadDirs();
			_PreInstaller = new PreInstaller();
			_PreInstaller.FLDIR = new InstallPath(commonData);
			FLDIRS.SetRegistry(_reg);
			// Same log file that ShowInstallLog and the other Show*Log methods read back and
			// filter.
			_log = new Logger(Path.Combine(FLDIRS.InstallTmp, "JalbeRa.log"));

			// A pre-installer error is only reported here; the form stays open with nothing else
			// initialised.
			if (_PreInstaller.GetError() != 0)
			{
				LogAddMessages(_PreInstaller.GetError(), true);
				return;
			}

			_versionText = _PreInstaller.flKeys.VersionDate;
			string versionInfo = _versionText + ", ID=" + _PreInstaller.flKeys.ID.ToString();
			_log.Header(versionInfo);
			// Detail lines with a leading "." are shown only in the internal view of the Details
			// tab.
			DoAddDetailLog("." + Application.ProductName + " Version ", Application.ProductVersion);
			DoAddDetailLog("." + JALDERO.Install.Properties.Resources.install, versionInfo);
			DoAddLog("." + JALDERO.Install.Properties.Resources.tmp + " in ", FLDIRS.MediumPath);

			// Lets the pre-installer report through this form's callback members.
			_PreInstaller.CALLBACK = this;
			_lbMsgConfig.Hide();
			_lbMsgInstall.Show();
			_pgAllgemein.Select();
			_pgAllgemein.Show();
			_tabCtrl.SelectedIndex = 0;
			_lbMessages.Visible = true;

			_log.Add(".");
			_reg.LogWrite(_log);
			// A positive result means default directories were filled in, so they are logged and
			// applied to FLDIRS again.
			if (_reg.SetDefaultsRoot() > 0)
			{
				_log.Add(".Defaults:");
				_reg.LogWrite(_log);
				FLDIRS.SetRegistry(_reg);
			}

			_txtExePath.Text = FLDIRS.EXERoot;
			_txtRootPath.Text = FLDIRS.ROOT;
			_StatusZENNELIANet = ZenneliaNet();

			// License search starts on a fixed share when it exists, otherwise in the user's
			// documents folder.
			if (Directory.Exists("P:\\Disk_Bin\\"))
				_PreInstaller.LizenzPath = "P:\\Disk_Bin\\";
			else
				_PreInstaller.LizenzPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal);

			// Without a license the form reports the error and closes; DoEnd runs first with no
			// installer, so it reports result -40 as the final status.
			_FLError = _PreInstaller.SearchFLZ();
			if (_FLError != 0)
			{
				ErrorHandling(_FLError, true);
				DoEnd();
				this.Close();
				return;
			}

			// The combo items are added in the same order as lngs, which LCID(index) relies on to
			// map a selection back to a language.
			lngs = new Languages();
			lngs.Read();
			_cbLanguageScr.Items.Clear();
			for (int i = 0; i < lngs.Count(); i++)
			{
				// Constructing the CultureInfo throws for an LCID the system does not support, so
				// a bad language entry stops loading here.
				new CultureInfo(lngs.Get(i).LCID);
				_cbLanguageScr.Items.Add(lngs.Get(i).LONG);
			}

			// LanguageRead assigns both values through out parameters whatever it returns; only on
			// true are the combo selection and the UI culture switched to the stored language.
			_lcidIn = System.Threading.Thread.CurrentThread.CurrentUICulture.LCID;
			_lcidOut = System.Threading.Thread.CurrentThread.CurrentCulture.LCID;
			if (_reg.LanguageRead(out _lcidIn, out _lcidOut))
			{
				string language = "";
				if ((language = Languages.language(_lcidIn)) != null)
				{
					_cbLanguageScr.SelectedItem = language;
				}
				System.Threading.Thread.CurrentThread.CurrentUICulture = new CultureInfo(_lcidIn);
			}

			ZI = new ZIP_Install(FLDIRS);
			ZI.KEYS = _PreInstaller.flKeys;
			// The archive content decides whether server settings apply; SERVER_LOCAL "0" marks a
			// server database and supplies its name.
			_fccexe = ZI.ZIP_Exist("FCC.exe");
			if (_fccexe)
			{
				if (_reg.SERVER_LOCAL == "0")
				{
					_server = true;
					_serverName = _reg.SERVER_NAME;
				}
				else
					_server = false;
			}

			string projectSystem = JALDERO.Install.Properties.Resources.unknown;
			string exeDir = FLDIRS.EXE;
			_OldRelease = false;
			_FLDBOriginal = "";

			// An old release is recognised by FLDisk.Dll in the program folder; its label, ID and
			// license are read before FLDIRS.EXE is moved to the fixed current-version subfolder
			// of EXERoot.
			if (Directory.Exists(exeDir))
			{
				if (File.Exists(Path.Combine(exeDir, "FLDisk.Dll")))
				{
					_OldRelease = true;
					_FLDBOriginal = GetFLDB_Version(exeDir);
					_OldLabel = GetBackupName();

					FLKeys oldKeys = new FLKeys();
					if (oldKeys.ReadHeader(FLDIRS.EXE))
					{
						_OldID = oldKeys.ID;
					}

					// The old installation's license file becomes BIN; when it exists it is marked
					// as owned and given the old release label.
					BIN.FileName = Path.Combine(exeDir, "FLDisk.BIN");
					if (BIN.Exists)
					{
						BIN.Own = true;
						BIN.Label = GetBackupName();
					}

					FLDIRS.EXE = Path.Combine(FLDIRS.EXERoot, "Zennelia.Aktuell");
					DoAddDetailLog("." + JALDERO.Install.Properties.Resources.isVversion, _OldLabel + ", ID= " + _OldID.ToString());
					DoAddDetailLog("." + JALDERO.Install.Properties.Resources.projectsystem, projectSystem);
				}
				// Sets _updateArt and may set _FLError to -20, which LogAddMessages then reports.
				CheckUpdateArt(_OldRelease);
				LogAddMessages(_FLError, true);
			}

			// The version text shown in the title and written to the registry gets a DEMO prefix
			// for a demo license.
			if (FLZ.Exists && FLZ_INFO.Is_DEMO)
			{
				_versionText = "DEMO " + _versionText;
			}

			LicenseInfoToMessage();

			// Builds the program grid as a side effect; -100 ends the application, and -5 skips
			// the generic message here.
			int allowed = InstallAllowed(false);
			if (allowed < 0)
			{
				_FLError = allowed;
				if (_FLError == -100)
				{
					Application.Exit();
				}
				if (_FLError != -5)
				{
					DoAddMessage(JALDERO.Install.Properties.Resources.installNotAllowed);
					DoAddDetailLog("--------------------------------------------------------------------------------");
					if (FLZ.Exists)
						DoAddDetailLog(FLConst.GetErrStr(_FLError, FLZ.ClNr, FLZ.TimeLimit));
					else
						DoAddDetailLog(FLConst.GetErrStr(_FLError, 0, DateTime.Now));
					DoAddDetailLog("--------------------------------------------------------------------------------");
				}
			}

			// Overrides the flag-file value with the license check, then SetFormLayout recomputes
			// the update mode and the clock starts.
			_status22 = Zennelia22();
			SetFormLayout();
			_timer.Start();
		}

		/// <summary>
		/// Recomputes _updateArt from scratch, replacing what CheckUpdateArt set in Load: an old
		/// release means supplement; a new root, an alpha or beta version text or an SSV license
		/// means replace. For example an old release with version text "7.1 Beta" ends as replace.
		/// </summary>
		private void SetFormLayout()
		{
			_txtExePath.Text = FLDIRS.EXERoot;
			_txtRootPath.Text = FLDIRS.ROOT;
			_updateArt = _OldRelease ? FLConst.update.ergaenzen : FLConst.update.ersetzen;

			// A newly created root may be edited by hand and chosen with the buttons.
			if (FLDIRS.ROOTNew)
			{
				_txtRootPath.ReadOnly = false;
				_cmdRootPath.Visible = true;
				_cmdSetRoot.Visible = true;
				_updateArt = FLConst.update.ersetzen;
			}
			else if (_versionText.ToLower().Contains("alpha"))
			{
				_updateArt = FLConst.update.ersetzen;
			}
			else if (_versionText.ToLower().Contains("beta"))
			{
				_updateArt = FLConst.update.ersetzen;
			}

			if (FLZ.Exists && FLZ.Info.Is_SSV)
			{
				_updateArt = FLConst.update.ersetzen;
			}

			SetSwitchesEnabled();

			if (!_OldRelease)
			{
				_grpBackUp.Enabled = false;
			}

			// The registry's shell language picks the combo entry, which fires
			// SelectedIndexChanged and switches the UI culture.
			_cbLanguageScr.SelectedItem = Languages.language(_reg.SHELL);
		}

		/// <summary>
		/// The backup box follows the old-release state; a demo medium license locks it, and a demo
		/// license in the old installation unchecks it but keeps it editable when an old release
		/// exists.
		/// </summary>
		private void SetSwitchesEnabled()
		{
			_chB_BackUp.Enabled = _OldRelease;
			_chB_BackUp.Checked = _OldRelease;

			if (FLZ.Exists && FLZ.Info.Is_DEMO)
			{
				_chB_BackUp.Checked = _OldRelease;
				_chB_BackUp.Enabled = false;
			}
			if (BIN.Exists && BIN.Info.Is_DEMO)
			{
				_chB_BackUp.Checked = false;
				_chB_BackUp.Enabled = _OldRelease;
			}
		}

		#endregion

		#region Programm-Grid

		/// <summary>
		/// Refills the grid only when the language changed since the last fill, so titles appear in
		/// the new language.
		/// </summary>
		private void _pgProgramme_Enter(object sender, EventArgs e)
		{
			if (_flPrograms != null && lcid != LCID(_cbLanguageScr.SelectedIndex))
			{
				lcid = LCID(_cbLanguageScr.SelectedIndex);
				_fgProgramme.Rows.Count = 1;
				FillGrid2();
			}
		}

		/// <summary>
		/// Reads the licensed programs and fills the grid; returns -4 when the license has no
		/// program list, otherwise FillGrid2's count or -8.
		/// </summary>
		private int generateGrid_Licensed()
		{
			lcid = LCID(_cbLanguageScr.SelectedIndex);
			_fgProgramme.Rows.Count = 1;

			// A read error is shown and logged but not rethrown; the null check below then
			// decides.
			try
			{
				FLZ.ReadProgramms();
			}
			catch (Exception e)
			{
				MessageBox.Show(e.Message, "Unexpected error reading FLZ for generateGrid_Licensed");
				DoAddLog("### FLZ.ReadProgramms : ", e.Message);
			}

			if (FLZ.Programs == null)
			{
				DoAddMessage(JALDERO.Install.Properties.Resources.installNotAllowed);
				DoAddDetailLog("### ", JALDERO.Install.Properties.Resources.flzMissing);
				return -4;
			}

			// Program and group lists come from the key file the first time only.
			if (_flPrograms == null)
			{
				_flPrograms = _PreInstaller.flKeys.PrgList;
				_flGroups = _PreInstaller.flKeys.GrpList;
			}

			if (ZI == null)
			{
				ZI = new ZIP_Install(FLDIRS);
			}

			LogWrite();
			return FillGrid2();
		}

		/// <summary>
		/// Adds one row per program that is both in the key file and in the license, and whose
		/// short name is in the archive. Unless the license is SSV, the licensed version must also
		/// be at least the key-file version. For example, license ulVersion 5 against uiVersion 6
		/// skips the program and counts it as not allowed.
		/// </summary>
		private int FillGrid2()
		{
			int rowsAdded = 0;
			int notAllowed = 0;
			string title = "";

			foreach (KeyValuePair<int, PrgSection> entry in _flPrograms)
			{
				int key = entry.Key;
				if (!FLZ.Programs.ContainsKey(key)) continue;

				PrgSection prg = entry.Value;
				bool allowed = ZI.ZIP_ShortPrgs(prg.Kurz);
				bool select = allowed;

				if (!FLZ_INFO.Is_SSV)
				{
					allowed &= FLZ.Programs[key].ulVersion >= prg.uiVersion;
					select &= FLZ.Programs[key].ulVersion >= prg.uiVersion;
				}

				if (allowed)
				{
					C1.Win.C1FlexGrid.Row row = _fgProgramme.Rows.Add();
					row.StyleDisplay.ForeColor = Color.DarkBlue;
					row[colChk] = true;
					row.AllowEditing = true;
					row[colShort] = prg.Kurz;

					// Titles are taken for the current LCID when present, otherwise the plain
					// name.
					if (prg.Titles.TryGetValue(lcid, out title))
						row[colName] = title;
					else
						row[colName] = prg.Name;

					// The program's group must exist in FLGROUPS, since the SortedList indexer
					// throws for a missing key.
					if (FLGROUPS[prg.GrpId].Titles.TryGetValue(lcid, out title))
						row[colGrp] = title;
					else
						row[colGrp] = FLGROUPS[prg.GrpId].Name;

					row[colUp] = prg.Version;
					// A failure reading the licensed version leaves that cell empty rather than
					// dropping the row.
					try
					{
						row[colLiz] = FLZ.Programs[key].Version;
					}
					catch { }

					if (select) countSelected++;
					rowsAdded++;
				}
				else
				{
					notAllowed++;
				}
			}

			// Sorts by short name so the list order does not depend on the key-file order.
			if (rowsAdded > 1)
			{
				_fgProgramme.Sort(C1.Win.C1FlexGrid.SortFlags.Ascending, colShort);
			}

			// The count of skipped programs is reported only on the internal network; for client
			// 22 it goes to the main list, otherwise to the details.
			if (_StatusZENNELIANet && notAllowed > 0)
			{
				string warning = JALDERO.Install.Properties.Resources.warning + "! "
					+ String.Format(JALDERO.Install.Properties.Resources.prgsnotallowed, notAllowed.ToString(), _flPrograms.Count.ToString());
				if (Zennelia22())
				{
					_lbMsgConfig.Hide();
					_lbMsgInstall.Show();
					DoAddMessageLog("#22: Prüfen Sie die Auswahl und Details");
					DoAddMessageLog("#22: " + warning);
				}
				else
				{
					DoAddDetailLog("Zennelia-Intern: " + warning);
				}
			}

			// Returns -8 when nothing is selected; InstallAllowed treats only a positive count as
			// success. countSelected is only reset by the context-menu handlers, not here.
			if (countSelected == 0) return -8;
			return countSelected;
		}

		/// <summary>
		/// Writes a per-program table to the details and the log showing the key-file version,
		/// licensed version, archive presence and install decision. A reference directory in the
		/// archive forces the decision to yes.
		/// </summary>
		private void LogWrite()
		{
			DoAddDetailLog("");
			string format = "{0,-6} \t{1,-8} \t{3,-5} \t{4,-5} \t{5,-5} \t{6}";

			DoAddDetailLog(JALDERO.Install.Properties.Resources.Details);
			DoAddDetailLog(JALDERO.Install.Properties.Resources.INIVersion);
			DoAddDetailLog(JALDERO.Install.Properties.Resources.FLZVersion);
			DoAddDetailLog(JALDERO.Install.Properties.Resources.ZIPPrgExists);
			DoAddDetailLog(JALDERO.Install.Properties.Resources.DoInstall);
			DoAddDetailLog("--------------------------------------------------------------------------------");
			DoAddDetailLog(String.Format(format, "PrgKey", "Titel   ", "Prg     ", "Medium", " FLZ ", " ZIP ", "Install"));
			DoAddDetailLog("--------------------------------------------------------------------------------");

			// With an SSV license the version comparison is skipped, and the yes text gets SSV and
			// DEMO suffixes.
			bool checkVersion = true;
			string yes = JALDERO.Install.Properties.Resources.JA;
			if (FLZ_INFO.Is_SSV)
			{
				checkVersion = false;
				yes += JALDERO.Install.Properties.Resources._SSV;
			}
			if (FLZ_INFO.Is_DEMO)
			{
				yes += JALDERO.Install.Properties.Resources._DEMO;
			}

			string reference = "";
			string zipText = "";
			foreach (KeyValuePair<int, PrgSection> entry in _flPrograms)
			{
				bool inLicense = FLZ.Programs.ContainsKey(entry.Key);
				bool inZip = ZI.ZIP_ShortPrgs(entry.Value.TitelShort);
				string flzVersion = inLicense ? FLZ.Programs[entry.Key].Version : "--/--";
				string iniVersion = entry.Value.Version;
				bool install = inLicense & inZip;

				if (checkVersion && install)
				{
					install = FLZ.Programs[entry.Key].ulVersion >= entry.Value.uiVersion;
				}

				reference = "";
				if (ZI.ZIP_RefDir(entry.Value.TitelShort))
				{
					install = true;
					reference = ",Referenz";
				}

				// When the archive lists a reference entry for the program, its text fills the ZIP
				// column instead of yes/no.
				if (!ZI._zfRefDir.TryGetValue(entry.Value.TitelShort, out zipText))
				{
					zipText = inZip ? JALDERO.Install.Properties.Resources.JA : JALDERO.Install.Properties.Resources.NEIN;
				}

				string installText = install ? yes + reference : JALDERO.Install.Properties.Resources.NEIN;
				DoAddDetailLog(String.Format(format, entry.Key.ToString(), entry.Value.TitelShort, entry.Value.Prg,
					iniVersion, flzVersion, zipText, installText));
			}
			DoAddDetailLog("========================================");
		}

		/// <summary>
		/// Checks every editable row and rebuilds the count from them.
		/// </summary>
		private void _menuItem1_Click(object sender, EventArgs e)
		{
			countSelected = 0;
			for (int i = 1; i < _fgProgramme.Rows.Count; i++)
			{
				if (_fgProgramme.Rows[i].AllowEditing)
				{
					_fgProgramme.Rows[i][colChk] = true;
					countSelected++;
				}
			}
			_fgProgramme.Update();
		}

		/// <summary>
		/// Unchecks all rows; the count becomes 0.
		/// </summary>
		private void _menuItem2_Click(object sender, EventArgs e)
		{
			countSelected = 0;
			for (int i = 1; i < _fgProgramme.Rows.Count; i++)
			{
				_fgProgramme.Rows[i][colChk] = false;
			}
			_fgProgramme.Update();
		}

		/// <summary>
		/// Checks the editable rows that share the selected row's group; RowSel must be a data row,
		/// and the count is restarted so it covers only that group.
		/// </summary>
		private void _menuItem3_Click(object sender, EventArgs e)
		{
			countSelected = 0;
			int row = _fgProgramme.RowSel;
			if (row > 0 && row < _fgProgramme.Rows.Count)
			{
				string group = _fgProgramme.Rows[row][colGrp].ToString();
				for (int i = 1; i < _fgProgramme.Rows.Count; i++)
				{
					if (_fgProgramme.Rows[i].AllowEditing && group.Equals(_fgProgramme.Rows[i][colGrp].ToString()))
					{
						_fgProgramme.Rows[i][colChk] = true;
						countSelected++;
					}
				}
				_fgProgramme.Update();
			}
		}

		/// <summary>
		/// Unchecks every row of the selected row's group and lowers the count by one per row,
		/// whether or not that row was checked.
		/// </summary>
		private void _menuItem4_Click(object sender, EventArgs e)
		{
			int row = _fgProgramme.RowSel;
			if (row > 0 && row < _fgProgramme.Rows.Count)
			{
				string group = _fgProgramme.Rows[row][colGrp].ToString();
				for (int i = 1; i < _fgProgramme.Rows.Count; i++)
				{
					if (group.Equals(_fgProgramme.Rows[i][colGrp].ToString()))
					{
						_fgProgramme.Rows[i][colChk] = false;
						countSelected--;
					}
				}
				_fgProgramme.Update();
			}
		}

		/// <summary>
		/// Inverts each row's check and recounts; every cell in the column must hold a bool, as
		/// FillGrid2 sets it.
		/// </summary>
		private void _menuItem5_Click(object sender, EventArgs e)
		{
			countSelected = 0;
			for (int i = 1; i < _fgProgramme.Rows.Count; i++)
			{
				_fgProgramme.Rows[i][colChk] = !(bool)_fgProgramme.Rows[i][colChk];
				countSelected += (bool)_fgProgramme.Rows[i][colChk] ? 1 : 0;
			}
			_fgProgramme.Update();
		}

		private void _fgProgramme_AfterEdit(object sender, C1.Win.C1FlexGrid.RowColEventArgs e)
		{
		}

		#endregion

		#region Shortcuts

		/// <summary>
		/// Creates the start-menu and desktop links after installation. The drive type of the
		/// service folder decides whether the main launchers also get a link in the destination
		/// folder: a UNC path counts as network, otherwise the root's DriveInfo is used, and any
		/// error leaves the type Unknown.
		/// </summary>
		public void FL_Shortcut(JALDERO.Install.Directories.InstallPath _Dirs, bool MsgOn)
		{
			Link link = new Link(MsgOn, _lbMsgInstall);
			eWindowsStyle style = eWindowsStyle.Normal;
			string arguments = "";
			string folder = "Zennelia";
			string name = "ZenneliaPrg";
			DriveType driveType = DriveType.Unknown;

			DoAddLog(".Create Links");

			string dir = Path.Combine(_Dirs.EXERoot, "Zennelia.Service");
			Uri uri = new Uri(dir);
			if (uri.IsUnc)
			{
				driveType = DriveType.Network;
			}
			else
			{
				try
				{
					DriveInfo drive = new DriveInfo(new DirectoryInfo(dir).Root.Name);
					driveType = drive.DriveType;
				}
				catch { }
			}

			link.ZENNELIA_FOLDER = dir;
			string file = Path.Combine(dir, "ZenneliaConfig.Exe");
			// The configuration tool gets a program-menu link, plus a desktop link only in
			// diagnostic mode.
			if (exists(file))
			{
				name = "ZenneliaConfig";
				link.Create(eLinkDestination.Prgs, folder, name, style, dir, file, arguments);
				if (_status22)
				{
					link.Create(eLinkDestination.Desktop, null, name, style, dir, file, arguments);
					DoAddMessage("#22: ZenneliaConfig.lnk auf Desktop nur bei #22!");
				}
			}

			dir = FLDIRS.Zennelia;
			file = Path.Combine(dir, "UninstallZennelia.Exe");
			// The uninstaller is copied into the data folder; if the copy fails, the link points
			// to the copy in the service folder instead.
			try
			{
				File.Copy(Path.Combine(_Dirs.Service, "UninstallZennelia.Exe"), file, true);
			}
			catch
			{
				dir = _Dirs.Service;
				file = Path.Combine(dir, "UninstallZennelia.Exe");
			}
			if (exists(file))
			{
				name = "UninstallZennelia";
				link.Create(eLinkDestination.Prgs, folder, name, style, dir, file, " /u ");
			}
			else
			{
				DoAddDetailLog("###Error Uninstall not found" + file);
			}

			dir = _Dirs.EXE;
			file = Path.Combine(dir, "FCC.EXE");
			bool startLinkCreated = false;
			// The launcher link is also created when the old data-access DLL was the FLDB9X
			// variant, even without the executable present.
			if (exists(file) || _FLDBOriginal.ToUpper().Contains("FLDB9X"))
			{
				name = "ZenneliaControlCenter";
				link.Create(eLinkDestination.Prgs, folder, name, style, dir, file, arguments);
				link.Create(eLinkDestination.Desktop, null, name, style, dir, file, arguments);
				startLinkCreated = true;
				if (driveType == DriveType.Removable || driveType == DriveType.Network)
				{
					link.Create(eLinkDestination.DestinationDir, folder, name, style, dir, file, arguments);
				}
			}

			file = Path.Combine(dir, "GalnoRio.EXE");
			if (exists(file))
			{
				name = "GalnoRio";
				link.Create(eLinkDestination.Prgs, folder, name, style, dir, file, arguments);
				link.Create(eLinkDestination.Desktop, null, name, style, dir, file, arguments);
				startLinkCreated = true;
				if (driveType == DriveType.Removable || driveType == DriveType.Network)
				{
					link.Create(eLinkDestination.DestinationDir, folder, name, style, dir, file, arguments);
				}
			}

			// The two fallback programs get links only when neither main launcher was linked.
			if (!startLinkCreated)
			{
				file = Path.Combine(dir, "FLExplorer.EXE");
				if (exists(file))
				{
					name = "FLExplorer";
					link.Create(eLinkDestination.Prgs, folder, name, style, dir, file, arguments);
					link.Create(eLinkDestination.Desktop, null, name, style, dir, file, arguments);
				}
				file = Path.Combine(dir, "AlvaNo.EXE");
				if (exists(file))
				{
					name = "AlvaNo";
					link.Create(eLinkDestination.Prgs, folder, name, style, dir, file, arguments);
					link.Create(eLinkDestination.Desktop, null, name, style, dir, file, arguments);
				}
			}
		}

		/// <summary>
		/// Removes links of the previous installation before FL_Shortcut recreates them; with
		/// backup checked, the link folder is first saved to BACKUP_DIR.
		/// </summary>
		public void FL_ShortcutDelete(bool MsgOn)
		{
			Link link = new Link(MsgOn, _lbMsgInstall);
			if (_chB_BackUp.Checked)
			{
				link.BackupFolder(FLDIRS.BACKUP_DIR);
			}
			link.Delete(eLinkDestination.Prgs, "F+L STATIK");
			link.Delete(eLinkDestination.StartMenu, "F+L STATIK");
			link.Delete(eLinkDestination.Desktop, "F+L STATIK");

			DoAddLog(".Delete Desktop Lnk ");
			if (_status22)
			{
				link.Delete(eLinkDestination.Desktop, "ZenneliaConfig");
			}
			link.Delete(eLinkDestination.Desktop, "GalnoRio");
			link.Delete(eLinkDestination.Desktop, "ZenneliaControlCenter");

			DoAddLog(".Delete Program Lnk ");
			link.Delete(eLinkDestination.Prgs, "GalnoRio");
			link.Delete(eLinkDestination.Prgs, "ZenneliaControlCenter");
			link.Delete(eLinkDestination.Prgs, "UninstallZennelia");
			link.Delete(eLinkDestination.Prgs, "ZenneliaConfig");
			link.Delete(eLinkDestination.Prgs, "Zennelia");
			link.Delete(eLinkDestination.Prgs, "directory");
		}

		/// <summary>
		/// File test that logs an exception and returns false instead of letting it escape.
		/// </summary>
		private bool exists(string filename)
		{
			try
			{
				return File.Exists(filename);
			}
			catch (Exception e)
			{
				DoAddDetailLog("#Error File.Exists(" + filename + ")");
				DoAddDetailLog("#Error ... " + e.Message);
			}
			return false;
		}

		#endregion

		#region private 

		/// <summary>
		/// Maps a combo index to its language ID through lngs, whose order matches the combo items.
		/// </summary>
		int LCID(int index) { return lngs.Get(index).LCID; }

		/// <summary>
		/// Vorinstallationstest
		/// </summary>
		/// <returns>Status als Integer</returns>
		int PreInstallCheck()
		{
			// Without a medium license the check stops at once with -4.
			if (_PreInstaller.FLZ == null || !_PreInstaller.FLZ.Exists) {

				_FLError = -4;
				DoAddMessageLog(JALDERO.Install.Properties.Resources.licMissing);
				DoAddMessageLog(JALDERO.Install.Properties.Resources.installNotPossible);
				ErrorHandling(_FLError, false);
				return _FLError;
			}

			// The text boxes are the source of truth here: they overwrite the registry paths
			// before the defaults are derived and FLDIRS is refreshed.
			_reg.EXEPATH = _txtExePath.Text;
			_reg.ROOTPATH = _txtRootPath.Text;
			_reg.SetDefaultsFromRoot();
			_reg.SetDefaultsFromRoot();
			FLDIRS.SetRegistry(_reg);
			// An error that is still left over from the previous check is cleared so the chain can
			// run again; any other pending error blocks the loop.
			if (_FLError == _checkError) _FLError = 0;
			int i = 0;
			int last = 11;
			// Runs steps 1 to 10 in order and stops at the first nonzero result: running-process
			// test, server-machine test, medium test, creation of the program, root, base and user
			// folders, registry checks, and the database server test for server installs. The loop
			// also visits i = 11, which has no case.
			while (_FLError == 0 && i++ < last) {
				switch (i) {
					case 1: _FLError = _PreInstaller.FLProcessActive() ? FLConst.ERR_FLAKTIV : 0; break;
					case 2: _FLError = FLServer_Test() ? 0 : FLConst.ERR_FLSERVER; break;
					case 3: _FLError = MediumTest(); break;
					case 4: 
						if (!FLDIRS.CheckAndCreate(FLDIRS.EXE)) 
						{ 
							_FLError = FLConst.ERR_EXE; 
							DoAddDetailLog(FLDIRS.EXE, JALDERO.Install.Properties.Resources.createUnpossible); 
							DoAddMessageLog(JALDERO.Install.Properties.Resources.installNotPossible); 
						} 
						break;
					case 5: 
						if (!FLDIRS.CheckAndCreate(FLDIRS.ROOT)) 
						{ 
							_FLError = FLConst.ERR_ROOT; 
							DoAddDetailLog(FLDIRS.ROOT, JALDERO.Install.Properties.Resources.createUnpossible); 
							DoAddMessageLog(JALDERO.Install.Properties.Resources.installNotPossible); 
						} 
						break;
					case 6: 
						if (!FLDIRS.CheckAndCreate(FLDIRS.BASE)) 
						{ 
							_FLError = FLConst.ERR_BASE; 
							DoAddDetailLog(FLDIRS.BASE, JALDERO.Install.Properties.Resources.createUnpossible); 
							DoAddMessageLog(JALDERO.Install.Properties.Resources.installNotPossible); 
						} 
						break;
					case 7: 
						if (!FLDIRS.CheckAndCreate(FLDIRS.USERS)) 
						{ 
							_FLError = FLConst.ERR_USER; 
							DoAddDetailLog(FLDIRS.USERS, JALDERO.Install.Properties.Resources.createUnpossible); 
							DoAddMessageLog(JALDERO.Install.Properties.Resources.installNotPossible); 
						} 
						break;
					case 8: _FLError = _reg.IsZenneliaAktuell(); break;
					case 9: _FLError = _reg.CheckAll(_log); break;
					case 10: if (_server && !Firebird_ServerOK()) _FLError = FLConst.ERR_FIREBIRD; break;
				}
			}
			// i stays 0 only when a pending error skipped the loop, so _checkError keeps its old
			// value in that case.
			if (i > 0) _checkError = _FLError;
			ErrorHandling(_FLError, false);

			if (_FLError != 0) return _FLError;

			// Stretches the message list down to the install group's bottom, since the groups are
			// hidden once installation starts.
			_lbMessages.Height = _grpInstall.Bottom - _lbMessages.Top;

			DoAddMessage("");
			DoAddMessage(JALDERO.Install.Properties.Resources.prg, FLDIRS.EXE);
			DoAddMessage(JALDERO.Install.Properties.Resources.basis, FLDIRS.ROOT);

			return _FLError;
		}

		/// <summary>
		/// Ermittelt Backup-Name
		/// </summary>
		/// <returns>string</returns>
		private string GetBackupName()
		{
			// Label of the existing release: taken from the swap file, then the registry's active
			// version, then the first line of LABEL.ID, and last "Release-" plus the write date of
			// FLDisk.BIN as year-month-day without zero padding; without that file it uses today's
			// short date.
			String name = "";
			string dir = FLDIRS.EXE;
			Swap swap = new Swap(dir);

			if (swap.ReadSwap())
			{
				name = swap.NAME;
			}
			else
			{ // bei Update ohne Backup sonst nur Planung
				name = _reg.ACTIV_VERSION;
			}

			if (String.IsNullOrEmpty(name))
			{
				string file = Path.Combine(dir, "LABEL.ID");
				if (File.Exists(file))
				{
					StreamReader sr = new StreamReader(file);
					name = sr.ReadLine();
					sr.Close();
				} else {
					string lTime = DateTime.Now.ToShortDateString();
					file = Path.Combine(dir, "FLDisk.BIN");
					if (File.Exists(file))
					{
						DateTime time = File.GetLastWriteTime(file);
						lTime = time.Year.ToString() + "-" + time.Month.ToString() + "-" + time.Day.ToString();
					}
					name = "Release-" + lTime;
				}
			}

			return name;
		}



		/// <summary>
		/// Ermittelt Backup-Basis
		/// </summary>
		/// <returns>string</returns>
		private string GetBackupID()
		{
			string BackupID = "";

			string dir = FLDIRS.EXE;

			return BackupID;
		}

		/// <summary>
		/// Prepares and starts the installer. It writes the directories to the registry, copies the
		/// FireBird folder when present, stops for a demo license of the wrong type, collects the
		/// checked short names and hands them with the backup flag, update mode and old label to
		/// the installer. The installer then calls back into Begin, Increment and End.
		/// </summary>
		private void _install()
		{
			_reg.SetDefaultsFromRoot();
			FLDIRS.SetRegistry(_reg);

			_log.Add(".");
			DoAddLog(".Write to ");
			_reg.LogWrite(_log);
			_reg.WriteDirs();

			if (_fccexe)
			{
				JalbeRa tmpInstaller = new JalbeRa(FLDIRS);
				try
				{
					tmpInstaller.CopyRekursive(Path.Combine(FLDIRS.Zennelia, "FireBird"), FLDIRS.EXE.Replace("Zennelia.Aktuell", "Zennelia.FireBird"), false, this);
				}
				catch { }
			}

			_pgAllgemein.Show();
			// IsDemo also fixes _installArt and the backup box, which Demo_BackupVersion reads
			// right after.
			_PreInstaller.DEMO = IsDemo();

			if (_PreInstaller.DEMO && _PreInstaller.TYP != 1)
			{
				DoAddMessageLog(JALDERO.Install.Properties.Resources.demoFailed);
				DoAddMessageLog("...ZENNELIA_Intern : " + JALDERO.Install.Properties.Resources.demoFLZ);
				return;
			}

			Demo_BackupVersion();			

			List<string> p = new List<string>(1);

			for (int i = 1; i < _fgProgramme.Rows.Count; i++) {
				if ((bool)_fgProgramme.Rows[i][colChk]) {
					p.Add((string)_fgProgramme.Rows[i][colShort]);
				}
			}
			// With no checked row nothing happens, and the tabs stay as they are.
			if (p.Count == 0) return;
			// Removes the middle tab pages; with three pages only index 1, the program grid, goes,
			// leaving the general and details pages.
			for (int i = _tabCtrl.TabPages.Count - 2; i > 0; i--) _tabCtrl.TabPages.RemoveAt(i);

			// These components are installed on every run, in addition to the selection.
			p.Add("FCC");
			p.Add("GalnoRio");
			p.Add("FLSVN");
			p.Add("FLDBView");

			_pgAllgemein.Show();
			string label = _OldLabel == "-" ? "" : _OldLabel;

			if (_installer == null)
			{
				_installer = new JalbeRa(FLDIRS);
			}
			_installer.ZIP = ZI;
			_installer.KEYS = _PreInstaller.flKeys;
			_installer._instLog = _log;
			_installer.IsSSV = FLZ_INFO.Is_SSV;
			// The installed license file is expected in the program folder, so BIN is created or
			// repointed there.
			if (BIN == null) _PreInstaller.BIN = new JALDERO.Install.License.Licens(Path.Combine(FLDIRS.EXE,  "FLDisk.BIN"));
			else BIN.FileName = Path.Combine(FLDIRS.EXE,  "FLDisk.BIN");

			_installer.InstallSelection(FLDIRS, p, _chB_BackUp.Checked, _updateArt, label, this);
		}

		/// <summary>
		/// Deletes every file in the data folder except .log files and names containing the
		/// uninstaller text, deletes all its subfolders, and then removes the copy of the running
		/// executable from the service folder. Each failure is logged and the loop goes on.
		/// </summary>
		private void CleanUp()
		{
			DoAddLog("...CLEAN CApDa");
			DirectoryInfo di = new DirectoryInfo(FLDIRS.Zennelia);
			if (di.Exists) {
				foreach (FileInfo f in di.GetFiles()) {
					if (!f.Name.ToLower().Contains("uninstallfrilo") && f.Extension != ".log") {
						try {
							f.Delete();
						} catch (Exception e) {
							DoAddLog("# ERROR Cleaning CApDa:", e.Message);
						}
					}
				}
				foreach (DirectoryInfo d in di.GetDirectories()) {
					try {
						d.Delete(true);
					} catch (Exception e) {
						DoAddLog("# ERROR Cleaning CApDa:", e.Message);
					}
				}
				{
					string execover = Application.ExecutablePath;
					// Swaps the startup folder for the service folder in the executable path, so
					// for example <startup>\setup.exe becomes <EXERoot>\<service
					// folder>\setup.exe.
					execover = execover.Replace(Application.StartupPath, Path.Combine(FLDIRS.EXERoot, "Zennelia.Service"));
					try {
						File.Delete(execover);
					} catch (Exception e) {
						DoAddDetailLog("# ERROR Cleaning CApDa:", e.Message);
					}
				}
			}
		}

		/// <summary>
		/// RegistryColors(): Startet SettingColors.exe, um Farben/Optionen der Programme zu speichern
		/// </summary>
		private int RegistryColors()
		{ return StartPrg(FLDIRS.EXE, "SettingColors.exe", " /i", true); }

		/// <summary>
		/// Startet ein Programm, wahlweise wartend
		/// </summary>
		/// <returns>-44 = Programm nicht gefunden oder nicht gestartet</returns>
		private int StartPrg(string dir, string exe, string arg, bool waiting)
		{
			// -44 is returned when the file is missing or starting throws; a waiting start returns
			// the process result, a non-waiting start 0.
			int RETURN = -44;

			if (File.Exists(Path.Combine(dir, exe)))
			{
				try
				{
					ProcessStart.Application prg = new ProcessStart.Application(dir, exe, arg);
					if (waiting)
					{
						RETURN = prg.StartWaiting();
					}
					else
					{
						prg.Start(); RETURN = 0;
					}
				}
				catch { }
			}
			return RETURN;
		}



		/// <summary>
		/// VersionToRegistry()  :
		/// Schreibt die installierte Version nach activeInstallation.txt und ins Registry
		/// </summary>
		private string VersionToRegistry()
		{
			// Writes the version text to a file in the program folder and to several registry
			// values, then reads the active version back as the return value.
			string versionsfile = Path.Combine(FLDIRS.EXE , "activeInstallation.txt");


			try
			{
				StreamWriter sF = new StreamWriter(versionsfile, false);
				sF.Write(_versionText);
				sF.Close();
			}
			catch (Exception e)
			{
				if (_status22) MessageBox.Show("#22 :" + e.Message, "activeInstallation.txt");
				DoAddLog("# ERROR writing activeInstallation.txt: " + e.Message);
			}
			
			_reg.FL_ALLPLAN = _versionText;
			_reg.INSTALLED_VERSION = _versionText;
			_reg.ACTIV_VERSION = _versionText;			
			string query = _reg.ACTIV_VERSION;
			
			// In diagnostic mode the written installed version is read back and compared to
			// confirm the registry write.
			if (_status22)
			{
				if (_versionText == _reg.INSTALLED_VERSION)
				{
					DoAddDetailLog(". HKLM\\..\\installedVersion = ", _versionText);
				}
				else
				{
					DoAddLog(".#HKLM\\..\\installedVersion", " failed");
				}
				DoAddDetailLog(".HKLM\\..\\activeInstallation =", _versionText);
			}

			// Demo-Version 
			if (FLZ.ClNr == 96) 
			{ 
				// For ClNr 96 the registry gets a demo label and a limit 30 days from now; any
				// other client gets the last release and the demo entries removed.
				_reg.DEMO_LABEL = _PreInstaller.flKeys.Version;
				_reg.DEMO_LIMIT = DateTime.Now.AddDays(30);
				if (_status22) DoAddDetailLog(".Registry.Demo");
			} 
			else 
			{ 
				_reg.LAST_RELEASE = _versionText; 
				_reg.DeleteDemo();
				if (_status22) DoAddDetailLog(".Delete Registry.Demo");
			}

			return query;
		}
		/// <summary>
		/// UninstallToRegistry()  : 
		/// Trägt den Uninstall-Aufruf ins Registry ein
		/// </summary>
		private void UninstallToRegistry()
		{
			// Registers the uninstaller in the data folder with the /u switch.
			string un = Path.Combine(FLDIRS.Zennelia, "UninstallZennelia.Exe") + " /u";
			string ParentDisplayName = "Zennelia";

			_reg.Uninstall(un, ParentDisplayName);
		}

		/// <summary>
		/// Restores the previous release after an abort: the program folder is deleted and the
		/// backup folder moved in its place, then the links are recreated. This happens only when
		/// the program folder is the current-version subfolder, compared case-insensitively.
		/// </summary>
		private void _rollBack()
		{
			string BackupDir = FLDIRS.BACKUP_DIR;
			DirectoryInfo di = new DirectoryInfo(BackupDir);
			// Without a backup folder nothing can be restored; only messages are written.
			if (!di.Exists)
			{
				DoAddMessage(JALDERO.Install.Properties.Resources.ERR_Rollback);
				DoAddMessage(JALDERO.Install.Properties.Resources.SeeDetails);
				DoAddMessageLog("### RollBack-" + BackupDir + " not found");
				return;
			}

			if (BackupDir.Contains("RollBack-"))
				DoAddMessageLog("RollBack-" + _OldLabel);
			else
				DoAddMessageLog("RollBack-" + BackupDir);

			if (FLDIRS.EXE.ToLower().EndsWith("Zennelia.Aktuell".ToLower()))
			{
				// The move only happens after the delete succeeds; any exception logs the backup
				// path and stops before the links are touched.
				try
				{
					Directory.Delete(FLDIRS.EXE, true);
					di.MoveTo(FLDIRS.EXE);
				}
				catch (Exception e)
				{
					DoAddMessage(String.Format(JALDERO.Install.Properties.Resources.ERR_Backup_f1, BackupDir));
					DoAddLog("... # " + String.Format(JALDERO.Install.Properties.Resources.ERR_Backup_f1, BackupDir));
					DoAddLog("... # Error _rollBack:" + e.Message);
					return;
				}
				try
				{
					FL_Shortcut(FLDIRS, _status22);
				}
				catch { }
			}
		}
		#endregion
		#region private 
		/// <summary>
		/// Closing runs CleanUp unless the flag file or the extras dialog turned it off.
		/// </summary>
		private void frmInstall_FormClosing(object sender, FormClosingEventArgs e)
		{
			if (_cleanUp)
			{
				CleanUp();
			}
		}

		
		
		
		/// <summary>
		/// Prüft das Installationsmedium (FLInstall.zip bzw. Install-Verzeichnis) und den freien Speicherplatz
		/// </summary>
		/// <returns>
		/// -1  fehlendes Zennelia-Verzeichnis
		/// -15 fehlende FLInstall.zip
		/// -41 fehlendes Install-Verzeichnis
		/// -45 nicht genügend freier Speicher
		/// </returns>
		/// 
		private int MediumTest()
		{
			// A missing install folder (-41) replaces the missing-archive code when both are
			// absent.
			int info = 0;

			if (Directory.Exists(FLDIRS.Zennelia))
			{
				if (!File.Exists(Path.Combine(FLDIRS.Zennelia, "FLInstall.zip")))
				{
					info = FLConst.ERR_NO_ZIP;
					DoAddMessageLog("Medium Test:", JALDERO.Install.Properties.Resources.zenneliaFailed);
					DoAddMessageLog("FLInstall.zip", JALDERO.Install.Properties.Resources.notFound);
					if (!Directory.Exists(FLDIRS.Install))
					{
						DoAddMessageLog(FLDIRS.Install, JALDERO.Install.Properties.Resources.notFound);
						info = -41;
					}
				}
			}
			else
			{
				DoAddMessageLog("Medium Test:", JALDERO.Install.Properties.Resources.zenneliaFailed);
				DoAddMessageLog(FLDIRS.Zennelia, JALDERO.Install.Properties.Resources.notFound);
				info = FLConst.ERR_NO_DIR;
			}
			// The free-space test runs only after the medium passed and is skipped for UNC roots
			// starting with two slashes or backslashes.
			if (info == 0 && !FLDIRS.EXERoot.StartsWith("//") && !FLDIRS.EXERoot.StartsWith("\\\\"))
			{
				info = CheckAvailableFreeSpace(FLDIRS.EXERoot);
			}
			return info;
		}

		/// <summary>
		/// Bestimmt Installationsvariante
		/// </summary>
		/// <returns>true bei Demo</returns>
		bool IsDemo()
		{

			bool demo = false;
			// Variant 4 with a real old label (3 or more characters) is treated as 5. Variants 8,
			// 9 and 10 are demos that force replace mode, with the backup box shown only for 10.
			// Variants 4 and 6 without an old label hide the backup and replace the folder.
			_installArt = _PreInstaller.InstallArt();

			if (_installArt == 4 && _OldLabel.Length >= 3) _installArt = 5;

			switch (_installArt)
			{
				case 5:
					_chB_BackUp.Visible = true;
					_chB_BackUp.Enabled = true;
					break;
				case 10:
					demo = true;
					_PreInstaller.DEMO = true;
					_chB_BackUp.Checked = true;
					_chB_BackUp.Visible = true;
					_updateArt = JALDERO.Install.Const.FLConst.update.ersetzen;
					break;
				case 9:
				case 8:
					demo = true;
					_PreInstaller.DEMO = true;
					_chB_BackUp.Checked = false;
					_chB_BackUp.Visible = false;
					_chB_BackUp.Enabled = false;
					_updateArt = JALDERO.Install.Const.FLConst.update.ersetzen;
					break;
				case 6:
				case 4:
					if (_OldLabel.Length < 3)
					{
						_chB_BackUp.Checked = false;
						_chB_BackUp.Visible = false;
						_updateArt = JALDERO.Install.Const.FLConst.update.ersetzen;
					}
					else 
						_installArt = 5;
					break;
				default: break;
			}
			return demo;
		}

		// Backup-Version bei Demo-Instatllation anders setzen
		int Demo_BackupVersion()
		{
			// The backup version defaults to the old label; variant 6 uses "DEMO", and variant 10
			// also records the old label as the last release.
			FLDIRS.BACKUP_VERSION = _OldLabel;

			switch (_installArt)
			{
				case 6 :						
					FLDIRS.BACKUP_VERSION = "DEMO";
					break;
				case 10:
					_reg.LAST_RELEASE = _OldLabel;
					break;
				default: break;
			}

			return _installArt;
		}

		/// <summary>
		/// Setzen der Update-Behandlung für das Zennelia-Grundprogramm
		/// </summary>
		/// <param name="ZenneliaUpdate"></param>
		void CheckUpdateArt(bool ZenneliaUpdate)
		{ 
			// Starts from replace. An old installation without a license file means supplement; a
			// demo on either side keeps replace. Otherwise it is supplement, unless a non-SSV
			// license would put a lower ID over a higher one: for example new ID 120 over old ID
			// 130 gives alt_auf_neu and error -20.
			_updateArt = JALDERO.Install.Const.FLConst.update.ersetzen;

			if (ZenneliaUpdate)
			{
				if (FLZ_INFO == null) return;
				if (!BIN.Exists)
				{
					_updateArt = JALDERO.Install.Const.FLConst.update.ergaenzen; return;
				}
				if (BIN.Info.Is_DEMO || FLZ_INFO.Is_DEMO) return;
				_updateArt = JALDERO.Install.Const.FLConst.update.ergaenzen;
				if (_OldRelease && !FLZ_INFO.Is_SSV)
				{ 
					if (_PreInstaller.flKeys.ID < _OldID)
					{ 
						DoAddLog(".NoSSV, daher ältere Version über eine neuere nicht möglich");
						_updateArt = JALDERO.Install.Const.FLConst.update.alt_auf_neu;
						_FLError = -20;
					}
				}
			}			
		}

		/// <summary>
		/// besser: verschieben + löschen 
		/// </summary>
		/// <param name="from">Quellverzeichnis</param>
		/// <param name="to">Zielverzeichnis</param>
		bool MoveDir(string from, string to)
		{
			if (Directory.Exists(to))
			{
				try
				{ Directory.Delete(to, false); }
				catch { }
			}

			try
			{
				Directory.Move(from, to);
				return true;
			}
			catch { }

			try
			{
				DirectoryInfo di = new DirectoryInfo(from);
				foreach (FileInfo fi in di.GetFiles())
				{
					fi.CopyTo(Path.Combine(to, fi.Name), true);
				}
				foreach (DirectoryInfo d in di.GetDirectories())
				{
					d.MoveTo(Path.Combine(to, d.Name));
				}
				di.Delete(true);
				return true;
			}
			catch { }
			return false;
		}

		/// <summary>
		/// Test auf Server-Rechner 
		/// </summary>
		bool FLServer_Test()
		{
			// Machine names starting with one of the listed server prefixes need a Yes in the
			// dialog; any other machine passes.
			string computereName = Environment.MachineName;
			bool ok = true;
			if (computereName.StartsWith("SRV-A.example")) ok = false;
			if (computereName.StartsWith("SRV-B.example")) ok = false;
			if (computereName.StartsWith("SRV-C.example")) ok = false;
			if (computereName.StartsWith("SRV-D.example")) ok = false;
			if (!ok) if (DialogResult.Yes == MessageBox.Show("ZENNELIA-Intern: Sie installieren die den Server  \n\n" + computereName + " !!! \n\n Ist es gewollt?", "ZENNELIA-Intern", MessageBoxButtons.YesNo)) ok = true;

			return ok;
		}

		/// <summary>
		/// Integer division by 1048576 turns bytes into whole MB, so 681,574,400 free bytes give
		/// exactly 650 MB and pass, while 649.9 MB truncates to 649 and fails with ERR_NO_SPACE.
		/// </summary>
		private int CheckAvailableFreeSpace(string ExePath)
		{
			DirectoryInfo dir = new DirectoryInfo(ExePath);
			// Logs the target drive's details before the test.
			DriveVolume(dir);
			string drive = dir.Root.FullName;
			long MB = 1048576;
			long required = 650;

			DriveInfo di = new DriveInfo(drive);

			long availableSpace = di.AvailableFreeSpace / MB;

			if (availableSpace < required)
			{
				string Msg = drive;
				DoAddDetailLog(Msg, JALDERO.Install.Properties.Resources.freespace);
				DoAddDetailLog(String.Format("\n{0,-25} \t {1, 15} MB", JALDERO.Install.Properties.Resources.required, required));
				Msg += String.Format("\n{0,-25} \t {1, 15} MB", JALDERO.Install.Properties.Resources.availableSpace, availableSpace);
				Msg += String.Format("\n{0,-25} \t {1, 15} MB", JALDERO.Install.Properties.Resources.required, required);
				Msg = Msg + "\n\n" + JALDERO.Install.Properties.Resources.freespace;
				MessageBox.Show(Msg);
				return FLConst.ERR_NO_SPACE;
			}

			return 0;
		}

		/// <summary>
		/// Logs one drive, or every drive when no directory is given; without a log it does
		/// nothing.
		/// </summary>
		public void DriveVolume(DirectoryInfo dirInfo)
		{
			if (_log == null) return;
			if (dirInfo != null)
			{
				DriveInfo di = new DriveInfo(dirInfo.Root.Name);
				DriveInfoLog(di);
			}
			else
			{
				DriveInfo[] theDrives = DriveInfo.GetDrives();
				foreach (DriveInfo di in theDrives)
				{
					DriveInfoLog(di);
				}
			}
		}
		public void DriveInfoLog(DriveInfo di)
		{
			string drivetxt = ".";
			string spacetxt = ".";

			drivetxt = String.Format("{0,-25}\t {1}, {2}", "Drive  ", di.Name, di.DriveType);

			// Format and free space can only be read from a ready drive; otherwise the lines stay
			// ".".
			if (di.IsReady)
			{
				long lMB = 1048576;
				drivetxt += String.Format(", {0}", di.DriveFormat);
				spacetxt = String.Format("{0,-25}\t required: {1} MB, available: {2} MB", "Space", 650, di.AvailableFreeSpace / lMB);
			}

			DoAddDetailLog(".");
			DoAddDetailLog("." + drivetxt);
			DoAddDetailLog("." + spacetxt);
		}




		/// <summary>
		/// Firebird_ServerOK()
		/// </summary>
		private bool Firebird_ServerOK()
		{
			// Asks the database server for access while the config list is visible. -1 and -2 get
			// their own messages, other negative results show an empty message box, and an
			// exception is logged and shown; only a non-negative result returns true without a
			// dialog.
			bool SERVER = true;
			string errMsg = "";
			int rget = 0;

			_lbMsgConfig.Show();
			_lbMsgInstall.Hide();

			try
			{

				rget = TorleLix.Zugriff.CheckServer(_lbMsgConfig, _serverName);
				if (rget < 0)
				{
					if (rget == -1) errMsg = string.Format(Properties.Resources.serverFailed_f1, _serverName);
					if (rget == -2) errMsg = string.Format(Properties.Resources.serverNo_f1, _serverName);
					SERVER = false;
				}
				else
				{
					return SERVER;
				}
			}
			catch (Exception e)
			{
				errMsg = e.Message;
				DoAddDetailLog("### Congig/FirebirdServer :" + e.Message);
				SERVER = false;
			}
			MessageBox.Show(errMsg);
			return SERVER;
		}

		/// <summary>
		/// Runs the database configuration with its output in the config list and returns -42 if
		/// any line there contains "Error". The finally block scans the list even when BasisInit
		/// threw, and the UI always returns to the general page afterwards.
		/// </summary>
		private int ConfigExe()
		{

			int rValue = 0;

			_lbMsgConfig.Visible = true;
			_pgDetails.Visible = true;
			_pgDetails.Enabled = true;

			_pgDetails.Select();
			_lbMsgConfig.Show();
			_pgDetails.Show();

			try
			{
				TorleLix.Zugriff.BasisInit(_lbMsgConfig, 1);
			}
			catch (Exception e)
			{
				if (ZenneliaNet())
				{
					MessageBox.Show("ZenneliaMsg:" + e.Message + "\\r\\n" + e.StackTrace, "Exception from TorleLix.Zugriff.BasisInit(_lbMsgConfig)");
				}
				_lbMsgInstall.Text += "### TorleLix zugriff :" + e.Message;
				DoAddLog("### TorleLix zugriff :" + e.Message);
			}
			finally
			{
				foreach (object item in _lbMsgConfig.Items)
				{
					if (Convert.ToString(item).Contains("Error"))
					{
						rValue = -42;
					}
				}
			}
			_pgAllgemein.Select();
			_pgAllgemein.Show();
			_rbInstall.Checked = true;
			return rValue;
		}

		/// <summary>
		/// Reads the internal-network flag through a fresh registry object and caches it in
		/// _StatusZENNELIANet, which FillGrid2 and InstallAllowed use.
		/// </summary>
		private bool ZenneliaNet()
		{

			_StatusZENNELIANet = false;
			JALDERO.Regedit.FL_Regedit reg = new JALDERO.Regedit.FL_Regedit();
			_StatusZENNELIANet = reg.FLNET;

			return _StatusZENNELIANet;

		}

		private bool Zennelia22()
		{
			return FLZ.ClNr == 22;
		}


		/// <summary>
		/// Runs the pre-installer's license check; a non-negative result loads the program lists,
		/// and when TYP is positive the grid decides: success then needs at least one row. For
		/// example, check 0 and TYP 1 with an empty grid returns -8 and disables the target group
		/// and install buttons.
		/// </summary>
		private int InstallAllowed(bool MsgBoxOn)
		{
			int erg = -42;

			_PreInstaller.FLDIR = FLDIRS ;
            erg = _PreInstaller.InstallCheck(_StatusZENNELIANet);
			_FLError = erg;
			bool e = (erg >= 0);

			if (e)
			{
				_flPrograms = _PreInstaller.flKeys.PrgList;
				_flGroups = _PreInstaller.flKeys.GrpList;				
				_cbLanguageScr.Visible = true;
				if (_PreInstaller.TYP > 0)
				{
					e = ((erg = generateGrid_Licensed()) > 0);
				}
			}
			_cbLanguageScr.Visible = e;
			_grpZiel.Enabled = e;
			InstallEnabled(e);

			return erg;
		}

		/// <summary>
		/// löscht die Hauptseite 1 bis auf Log 
		/// </summary>
		private void OnErrorDesable()
		{
			InstallEnabled(false);
			this._pgProgramme.Enabled = false;
			this._sbInstall.Enabled = false;

			this._pgDetails.Enabled = true;
			this._pgDetails.Select();
		}

		private void ErrorHandling(string ReasonMsg)
		{
			OnErrorDesable();
			DoAddLog("#", ReasonMsg);
		}

		/// <summary>
		/// 0 is ignored; any other code writes the messages and opens the install FAQ when it
		/// exists.
		/// </summary>
		private void ErrorHandling(int erg, bool MsgBoxOn)
		{
			if (erg == 0) return;
			DoAddMessageLog(JALDERO.Install.Properties.Resources.installNotPossible);
			LogAddMessages(erg, MsgBoxOn);
			InstallFAQ();
		}

		/// <summary>
		/// Turns a result code into messages, an optional message box and a disabled UI. Code 1
		/// counts as success but also dumps the registry settings to the log. Code 0 enables the
		/// install buttons.
		/// </summary>
		private void LogAddMessages(int erg, bool MsgBoxOn)
		{
			string msg = "";
			bool logFile = false;
			string caption = JALDERO.Install.Properties.Resources.installNotPossible;
			string msg1 = ""; ;
			string msg2 = ""; ;


			if (erg == 1)
			{
				logFile = true;
				erg = 0;
			}

			if (erg == 0)
			{
				_cmdInstallAll.Enabled = true;
				_sbInstall.Enabled = true;
			}
			else
			{
				DoAddMessage(JALDERO.Install.Properties.Resources.installNotAllowed);
				DoAddDetailLog("--------------------------------------------------------------------------------");
				switch (erg)
				{
					// -5 lists the client numbers of the base or old-installation license next to
					// the medium license, so the mismatch is visible in the details.
					case -5:
						msg = JALDERO.Install.Properties.Resources.ERR_KUNR;
						// wahrscheinlich zwei unterschiedliche kunden-lizenzen
						if (this._PreInstaller.BaseFLZ.Exists)
						{
							DoAddDetailLog(_PreInstaller.BaseFLZ.FileName);
							DoAddDetailLog("Basis    " + JALDERO.Install.Properties.Resources.KuNr,
								_PreInstaller.BaseFLZ.ClNr.ToString());
							msg1 = (".Basis    :" + _PreInstaller.BaseFLZ.ClNr.ToString()) + "/"
								+ JALDERO.Install.Properties.Resources.Computer + " "
								+ this._PreInstaller.BaseFLZ.Info.ClientName;
						}
						else
						{
							DoAddDetailLog(_PreInstaller.BIN.FileName);
							DoAddDetailLog(JALDERO.Install.Properties.Resources.Computer + " " + JALDERO.Install.Properties.Resources.KuNr,
								_PreInstaller.BIN.ClNr.ToString());
							msg1 = "." + JALDERO.Install.Properties.Resources.Computer + " :"
								+ _PreInstaller.BIN.ClNr.ToString() + "/ "
								+ _PreInstaller.BIN.Info.ClientName;
						}
						if (this.FLZ.Exists)
						{
							DoAddDetailLog("Medium   " + JALDERO.Install.Properties.Resources.KuNr, FLZ.ClNr.ToString());
							msg2 = (".Medium   :" + FLZ.ClNr.ToString()) + "/  " + FLZ.Info.ClientName;
						}
						DoAddDetailLog("." + msg.ToUpper());
						DoAddDetailLog(msg1);
						DoAddDetailLog(msg2);
						break;
					case -6:
						msg1 = JALDERO.Install.Properties.Resources.licFailed;
						msg = FLConst.GetErrStr(-6);
						DoAddDetailLog(msg);
						if (this._PreInstaller.BaseFLZ.Exists)
						{
							DoAddDetailLog("Basis ", this._PreInstaller.BaseFLZ.FileName);
							DoAddDetailLog(".Basis " + this._PreInstaller.BaseFLZ.ClNr.ToString());
						}
						break;

					case -31:
						msg = FLConst.GetErrStr(-31);
						msg1 = JALDERO.Install.Properties.Resources.installNotPossible;
						// For -31 and -33 the error text is replaced by a path-specific message
						// naming the folder that could not be created.
						msg = String.Format(JALDERO.Install.Properties.Resources.createUnpossible, FLDIRS.EXE);
						logFile = true;
						break;
					case -33:
						msg = FLConst.GetErrStr(-33);
						msg1 = JALDERO.Install.Properties.Resources.installNotPossible;
						msg = String.Format(JALDERO.Install.Properties.Resources.createUnpossible, FLDIRS.BASE);
						logFile = true;
						break;
					case -34:
						msg = FLConst.GetErrStr(-34);
						logFile = true;
						break;
					case -1:
						msg = FLConst.GetErrStr(-1);
						break;
					case -30:
						msg = FLConst.GetErrStr(-30);
						logFile = true;
						break;
					case -36:
						msg = FLConst.GetErrStr(-36);
						logFile = true;
						break;
					case -37:
						msg = FLConst.GetErrStr(-37);
						logFile = true;
						break;
					case -38:
						msg = FLConst.GetErrStr(-38);
						logFile = true;
						break;
					case -39:
						msg = FLConst.GetErrStr(-39);
						logFile = true;
						break;
					case -2:
						msg = FLConst.GetErrStr(-2);
						break;
					case -17:
						msg = FLConst.GetErrStr(-17);
						break;
					case -18:
						msg = FLConst.GetErrStr(-18);
						break;
					case -19:
						msg = FLConst.GetErrStr(-19);
						break;
					case -4:
						msg1 = JALDERO.Install.Properties.Resources.licFailed;
						msg = FLConst.GetErrStr(-4);
						break;
					case -7:
						msg1 = JALDERO.Install.Properties.Resources.licFailed;
						msg = FLConst.GetErrStr(-7);
						break;
					case -8:
						msg1 = JALDERO.Install.Properties.Resources.licFailed;
						msg = FLConst.GetErrStr(-8);
						break;
					case -9:
						msg1 = JALDERO.Install.Properties.Resources.licFailed;
						msg = FLConst.GetErrStr(-9);
						break;
					case -10:
						msg1 = JALDERO.Install.Properties.Resources.licFailed;
						msg = FLConst.GetErrStr(-10);
						break;
					case -11:
						msg1 = JALDERO.Install.Properties.Resources.licFailed;
						msg = FLConst.GetErrStr(-11);
						break;
					case -12:
						msg1 = JALDERO.Install.Properties.Resources.licFailed;
						msg = FLConst.GetErrStr(-12);
						break;
					case -13:
						msg1 = JALDERO.Install.Properties.Resources.licFailed;
						msg = FLConst.GetErrStr(-13);
						break;
					case -14:
						msg1 = JALDERO.Install.Properties.Resources.licFailed;
						msg = FLConst.GetErrStr(-14);
						break;
					case -40:
						msg = FLConst.GetErrStr(-40);
						break;
					case -42:
						msg = FLConst.GetErrStr(-42);
						break;
					case -43:
						msg = FLConst.GetErrStr(-43);
						break;
					case -44:
						msg = FLConst.GetErrStr(-44);
						break;

                    case -25:
                        msg = FLConst.GetErrStr(-25);
                        break;

                    case -45: 
						msg = FLConst.GetErrStr(-45);
						break;
					case -50: 
						msg = FLConst.GetErrStr(-50);
						break;
					case -46: 
						msg = FLConst.GetErrStr(-46);
						break;
					// Unlisted codes are formatted with the medium license's client number and
					// time limit.
					default:
						DoAddDetailLog("FLZ ", FLZ.FileName);
						msg = FLConst.GetErrStr(erg, FLZ.ClNr, FLZ.TimeLimit);
						break;
				}
				string logMsg = "\n" + msg1 + "\n" + msg + "\n";
				DoAddMessageLog(msg);
				this.DoAddDetail(msg);
				DoAddDetail("--------------------------------------------------------------------------------");

				if (MsgBoxOn)
					MessageBox.Show(logMsg, caption);

				// The string overload disables the install controls and logs the reason with "#",
				// so it also appears in the error view.
				ErrorHandling(msg);
			}

			if (logFile)
			{
				DoAddDetail(" ");
				_reg.LogWrite(_log);
			}
		}



		/// <summary>
		/// Builds the window title and the license summary in the main list, then the directory and
		/// license details. Ends with ErrorHandling, so a pending _FLError is shown after the
		/// summary.
		/// </summary>
		private void LicenseInfoToMessage()
		{
			this.Text = string.Format("ZENNELIA {1} : {0}", _versionText, JALDERO.Install.Properties.Resources.install);
			_lbMessages.Items.Clear();
			_lbMessages.ForeColor = Color.DarkBlue;

			DoAddMessage(Application.ProductName, Application.ProductVersion);
			DoAddMessage(JALDERO.Install.Properties.Resources.install, _versionText + ", ID=" + _PreInstaller.flKeys.ID.ToString());

			if (_OldRelease) DoAddMessage(JALDERO.Install.Properties.Resources.isVversion, GetBackupName() + ", ID=" + _OldID.ToString());

			if (FLZ.Exists)
			{
				FileInfo d = new FileInfo(FLZ.FileName);
				LiFile = d.Directory.Name;
				switch (FLDIRS.MEDIUM) 
				{
					// The license location text depends on where it was found: medium, base folder
					// plus its subfolder, dialog or program folder, followed by the file date.
					case FLConst.license.medium: LiFile = "Medium "; break;
					case FLConst.license.basis: LiFile = LiFile = Path.Combine(JALDERO.Install.Properties.Resources.basis, d.Directory.Name); break;
					case FLConst.license.dialog: LiFile = "Dialog"; break;
					case FLConst.license.exepath: LiFile = JALDERO.Install.Properties.Resources.prgs; break;
					}
				LiFile = LiFile + ", " + d.LastWriteTime.ToShortDateString();
				DoAddMessage(FLZ_INFO.ClientInfo());
				DoAddMessage(FLZ_INFO.TimeLimitInfo());


				DoAddMessage(JALDERO.Install.Properties.Resources.licSaved, LiFile);
				if (_server)
				{
					DoAddMessage("");
					DoAddMessage(JALDERO.Install.Properties.Resources.Database, _serverName);
				}
			}


			DoAddDetailLog(".");
			DoAddDetailLog("." + JALDERO.Install.Properties.Resources.prg, FLDIRS.EXE);
			DoAddDetailLog("." + JALDERO.Install.Properties.Resources.basis, FLDIRS.ROOT);
			DoAddDetailLog("." + JALDERO.Install.Properties.Resources.user, FLDIRS.USERS);
			DoAddDetailLog("." + JALDERO.Install.Properties.Resources.man_base, FLDIRS.BASE);
			DoAddDetailLog("." + JALDERO.Install.Properties.Resources.data, FLDIRS.DATA);
			DoAddDetailLog("." + JALDERO.Install.Properties.Resources.tmp, FLDIRS.TEMP);
			DoAddDetailLog(".");
			DoAddDetailLog("." + JALDERO.Install.Properties.Resources.licSaved, LiFile);
			DoAddDetailLog("." + FLZ_INFO.ClientInfo());
			DoAddDetailLog("." + FLZ_INFO.TimeLimitInfo());
			_lbMessages.Visible = true;

			ErrorHandling(_FLError, false);
			_lbMessages.Visible = true;

		}

		/// <summary>
		/// Returns the OriginalFilename of FLDB900.dll, or "" when the file is absent. For the
		/// FLDB900 variant it also keeps a copy with extension .900 so SetFLDBOriginal can restore
		/// it later.
		/// </summary>
		private string GetFLDB_Version(string path)
		{
			string FLDB900Origin = "";
			string FLDB900 = Path.Combine(path, "FLDB900.dll");
			if (File.Exists(FLDB900))
			{
				FileVersionInfo FLDB900_info = FileVersionInfo.GetVersionInfo(FLDB900);
				FLDB900Origin = FLDB900_info.OriginalFilename;
				if (FLDB900Origin.ToUpper().Contains(("FLDB900"))) 
				{
					try
					{
						System.IO.File.Copy(FLDB900, FLDB900.ToLower().Replace(".dll", ".900"), true);
					}
					catch { }
				}
			}
			return FLDB900Origin;
		}



		/// <summary>
		/// Chooses the source file from the recorded origin: the .900 copy for FLDB900, FLDB901.dll
		/// or FLDB9X.dll in the same folder. That file is copied over FLDB900.dll, and on a copy
		/// failure the return is the target path.
		/// </summary>
		private string SetFLDBOriginal(string path, string Origin)
		{
			string FLDB900 = Path.Combine(path, "FLDB900.dll");
			// Cutting the three extension letters and appending "900" turns ...FLDB900.dll into
			// ...FLDB900.900.
			string FLDB900Temp = FLDB900.Substring(0, FLDB900.Length - 3) + "900";
			if (Origin.ToUpper().Contains("FLDB900")) Origin = FLDB900Temp;
			if (Origin.ToUpper().Contains("FLDB901")) Origin = FLDB900.Replace("FLDB900", "FLDB901");
			if (Origin.ToUpper().Contains("FLDB9X")) Origin = FLDB900.Replace("FLDB900", "FLDB9X");
			try
			{
				System.IO.File.Copy(Origin, FLDB900, true);
			}
			catch (Exception e)
			{
				Origin = FLDB900;
				DoAddLog("### SetFLDBOriginal", e.Message);
			}

			DoAddLog("...FLDB_Original = ", Origin);

			return Origin;
		}

		/// <summary>
		/// Refreshes the status bar clock every 500 ms.
		/// </summary>
		private void _timer_Tick(object sender, EventArgs e)
		{
			UpdateTime();
		}

		#region Doxxxxx
		private void UpdateTime()
		{
			_sbTime.Text = DateTime.Now.ToString();
		}

		private void InstallEnabled(bool on)
		{
			_sbInstall.Enabled = on;
			_cmdInstallAll.Enabled = on;
		}

		/// <summary>
		/// After a failed configuration, DoEnd renames the button to the config tool's name; a
		/// click then starts that tool from the service folder and closes the form. Otherwise the
		/// pre-checks must return 0 before the languages are stored, the setting groups hidden and
		/// _install started.
		/// </summary>
		private void _cmdInstallAll_Click(object sender, EventArgs e)
		{
			if ("ZenneliaConfig.Exe".Contains(_sbInstall.Text))
			{
				StartPrg(
					Path.Combine(FLDIRS.EXERoot, "Zennelia.Service"),
					"ZenneliaConfig.Exe", "", false);
				this.Close();
				return;
			}

			if (PreInstallCheck() != 0) return;

			_sbInstall.Enabled = false;
			_reg.LanguageWrite(_lcidIn, _lcidOut);
			_sbESC.Text = JALDERO.Install.Properties.Resources.cancel;
			_grpBackUp.Visible = false;
			_grpZiel.Visible = false;
			_grpInstall.Visible = false;
			_install();

		}

		/// <summary>
		/// While installing, ESC requests an abort if callbacks are running. Otherwise, and after
		/// the run, it closes the form; after an install into a new root it first shows which
		/// programs to start.
		/// </summary>
		private void _sbESCButton_Click(object sender, EventArgs e)
		{
			if (!_sbInstall.Enabled && !_stop)
				if (_callBackRunning)
					IsAborting = true;
				else
				{
					if (FLDIRS.ROOTNew)
					{
						string msg = "";
						if (_fccexe) msg = String.Format(JALDERO.Install.Properties.Resources.GalnoRioMsg2, "GalnoRio", "ZenneliaControlCenter");
						else msg = String.Format(JALDERO.Install.Properties.Resources.GalnoRioMsg1, "GalnoRio");
						MessageBox.Show(msg, JALDERO.Install.Properties.Resources.GalnoRioen,
							MessageBoxButtons.OK,MessageBoxIcon.Exclamation);
					}
					this.Close();
				}
			else
				this.Close();
		}

		private void _pgAllgemein_Click(object sender, EventArgs e)
		{
			_cmdInstallAll.Visible = true;
			_pgAllgemein.Show();
		}

		/// <summary>
		/// A chosen special folder disables installing. When the registry holds a non-default
		/// program path, backup is switched on; choosing a different root asks for confirmation,
		/// where Cancel keeps the old path and OK disables backup.
		/// </summary>
		private void _cmdExePath_Click(object sender, EventArgs e)
		{
			_folderDialog.SelectedPath = _txtExePath.Text;
			if (_folderDialog.ShowDialog() == DialogResult.OK)
			{
				string dir = _folderDialog.SelectedPath;
				string msg = "";
				if (FL_Regedit.IsSpecial(dir))
				{
					msg = JALDERO.Install.Properties.Resources.SpecialPath;
					MessageBox.Show(msg, JALDERO.Install.Properties.Resources.warning, MessageBoxButtons.OK);
					InstallEnabled(false);
				} else
					InstallEnabled(true);

				if (!_reg.EXE_IsDefault) 
				{
					_chB_BackUp.Checked = true;
					_chB_BackUp.Enabled = true;
					if (_reg.EXEROOT.ToLower() != dir.ToLower())
					{
						string msg1 = JALDERO.Install.Properties.Resources.ExePathChanging;
						string msg2 = JALDERO.Install.Properties.Resources.ExePathChanging2;
						msg = String.Format("{0} \n {1}", msg1, msg2);
						if (DialogResult.Cancel == MessageBox.Show(msg, JALDERO.Install.Properties.Resources.warning, MessageBoxButtons.OKCancel))
							dir = _txtExePath.Text;
						else
						{
							_chB_BackUp.Checked = false;
							_chB_BackUp.Enabled = false;
						}
					}
				}

				// Setting the text fires _txtExePath_TextChanged, which checks the folder again
				// and updates FLDIRS.EXERoot.
				_txtExePath.Text = dir;
			}
		}

		private void _txtExePath_TextChanged(object sender, EventArgs e)
		{
			// A missing folder reopens the chooser; an existing one gets the free-space check
			// (result only shown) and becomes EXERoot. A special folder still disables the install
			// buttons.
			if (!Directory.Exists(_txtExePath.Text))
			{
				_cmdExePath_Click(sender, e);
			}
			else
			{
				CheckAvailableFreeSpace(_txtExePath.Text);
				FLDIRS.EXERoot = _txtExePath.Text;
			}
			if (FL_Regedit.IsSpecial(_txtExePath.Text))
			{
				string msg = JALDERO.Install.Properties.Resources.SpecialPath;
				MessageBox.Show(msg, JALDERO.Install.Properties.Resources.warning, MessageBoxButtons.OK);
				InstallEnabled(false);
				return;
			}
			InstallEnabled(true);
		}

		/// <summary>
		/// A special root ends the dialog with no change, and OK also disables installing. A root
		/// contained in the program path as a substring is accepted only with OK and also disables
		/// installing. Changing a non-default registry root asks first, and Cancel keeps the old
		/// value.
		/// </summary>
		private void _cmdRootPath_Click(object sender, EventArgs e)
		{
			_folderDialog.SelectedPath = _txtRootPath.Text;
			_folderDialog.ShowNewFolderButton = true;
			if (_folderDialog.ShowDialog() == DialogResult.OK)
			{
				string dir = _folderDialog.SelectedPath;
				string msg = "";
				if (FL_Regedit.IsSpecialRoot(dir))
				{
					msg = JALDERO.Install.Properties.Resources.SpecialPath;
					if (DialogResult.OK == MessageBox.Show(msg, JALDERO.Install.Properties.Resources.warning, MessageBoxButtons.OKCancel))
					{
						InstallEnabled(false);
						return;
					}
					else
						return;
				} else if (_txtExePath.Text.ToLower().Contains(dir.ToLower())) {
					msg = JALDERO.Install.Properties.Resources.RootChanging;
					if (DialogResult.OK == MessageBox.Show(msg, JALDERO.Install.Properties.Resources.warning, MessageBoxButtons.OKCancel))
                    {
                        _txtRootPath.Text = dir;
                        InstallEnabled(false);
                        return;
                    }
                    else
                        return;
				} else if (!_reg.ROOT_IsDefault) 
				{ 
					if (_reg.ROOTPATH.ToLower() != dir.ToLower())
					{ 
						string msg1 = JALDERO.Install.Properties.Resources.BasePathChanging;
						string msg2 = JALDERO.Install.Properties.Resources.BasePathChanging2;
						msg = String.Format("{0} \n {1}", msg1, msg2);
						if (DialogResult.Cancel == MessageBox.Show(msg, JALDERO.Install.Properties.Resources.warning, MessageBoxButtons.OKCancel))
							dir = _txtRootPath.Text;
					}
				}
				_txtRootPath.Text = dir;
				InstallEnabled(true);
			}
		}

		private void _txtRootPath_Leave(object sender, EventArgs e)
		{

			// A missing folder reopens the chooser instead of updating FLDIRS.ROOT.
			if (!Directory.Exists(_txtRootPath.Text))
			{
				_cmdRootPath_Click(sender, e);
				return;
			}
			FLDIRS.ROOT = _txtRootPath.Text;
		}

		private void _txtRootPath_Validated(object sender, EventArgs e)
		{
			// Finds the drive of the chosen root among the ready drives; a network drive is
			// rejected with a message and the chooser is shown again.
			DirectoryInfo di = new DirectoryInfo(_txtRootPath.Text);
			DriveInfo[] drives = DriveInfo.GetDrives();
			foreach (DriveInfo drive in drives)
			{
				if (drive.IsReady)
				{
					if (di.Root.Name == drive.RootDirectory.Name)
					{
						if (drive.DriveType != DriveType.Network)
							break;

						MessageBox.Show(JALDERO.Install.Properties.Resources.ERR_NetRoot);
						_cmdRootPath_Click(sender, e);

						break;
					}
				}
			}

			if (!Directory.Exists(_txtRootPath.Text))
			{
				_cmdRootPath_Click(sender, e);
			}
		}

		/// <summary>
		/// Stores the chosen language as the shell language and switches the UI culture; the grid
		/// picks it up on the next visit to the program page.
		/// </summary>
		private void _cbLanguageScr_SelectedIndexChanged(object sender, EventArgs e)
		{
			int lcidOut = LCID(_cbLanguageScr.SelectedIndex);
			_reg.SHELL = lcidOut;
			System.Threading.Thread.CurrentThread.CurrentUICulture = new System.Globalization.CultureInfo(lcidOut);
		}

		private void tabCtrlDetails_Selected(object sender, TabControlEventArgs e)
		{
			ShowInternLog();
		}

		/// <summary>
		/// Shows the view for whichever radio button is checked when the details page is entered.
		/// </summary>
		private void _pgDetails_Enter(object sender, EventArgs e)
		{

			if (_rbInstall.Checked) ShowInstallLog();
			if (_rbIntern.Checked) ShowInternLog();
			if (_rbConfig.Checked) ShowConfigLog();
			if (_rbUpdate.Checked) ShowUpdateLog();
			if (_rbError.Checked) ShowErrorLog();
			if (_rbLizenz.Checked) ShowLizenzLog();
		}
		private void _rbInstall_CheckedChanged(object sender, EventArgs e)
		{
			ShowInstallLog();
		}

		private void _rbIntern_CheckedChanged(object sender, EventArgs e)
		{
			ShowInternLog();
		}

		private void _rbConfig_CheckedChanged(object sender, EventArgs e)
		{
			ShowConfigLog();
		}

		private void _rbUpdate_CheckedChanged(object sender, EventArgs e)
		{
			ShowUpdateLog();
		}
		private void _rbLizenz_CheckedChanged(object sender, EventArgs e)
		{
			ShowLizenzLog();
		}

		private void _rbError_CheckedChanged(object sender, EventArgs e)
		{
			ShowErrorLog();
		}

		/// <summary>
		/// Closes the log so the file can be read, then lists only the lines with none of the ".",
		/// "#" or "&gt;" prefixes, which are the user-facing messages.
		/// </summary>
		private void ShowInstallLog()
		{
			_lbMsgInstall.Show();
			_lbMsgConfig.Hide();
			_lbMsgDiagnose.Hide();
			ListBox listBox = _lbMsgInstall;
			string LogFile = Path.Combine(FLDIRS.InstallTmp, "JalbeRa.log");
			_log.close();
			listBox.Items.Clear();
			if (File.Exists(LogFile))
			{
				string header = String.Format("{0} {1}, {2} {3}", _rbInstall.Text, JALDERO.Install.Properties.Resources.Allgemein, JALDERO.Install.Properties.Resources.Snippet, new FileInfo(LogFile).Name);
				listBox.Items.Add(header);
				listBox.Items.Add("========================================");

				try
				{
					string[] lines = System.IO.File.ReadAllLines(LogFile);

					foreach (string line in lines)
					{
						if (!line.StartsWith(">") && !line.StartsWith("#") && !line.StartsWith("."))
						{
							listBox.Items.Add(line);
						}
					}
				}
				catch (Exception e)
				{
					listBox.Items.Add("### btn_Details :" + e.Message);
				}
			}
		}

		private void ShowInternLog()
		{
			_lbMsgInstall.Hide();
			_lbMsgConfig.Hide();
			_lbMsgDiagnose.Show();
			ListBox listBox = _lbMsgDiagnose;
			string LogFile = Path.Combine(FLDIRS.InstallTmp, "JalbeRa.log");
			_log.close();
			listBox.Items.Clear();
			if (File.Exists(LogFile))
			{
				string header = String.Format("{0}, {1} {2}", _rbIntern.Text, JALDERO.Install.Properties.Resources.Snippet, new FileInfo(LogFile).Name);
				listBox.Items.Add(header);
				listBox.Items.Add("========================================");

				try
				{
					string[] lines = System.IO.File.ReadAllLines(LogFile);

					foreach (string line in lines)
					{
						// Internal view: only lines starting with ".".
						if (line.StartsWith("."))
						{
							listBox.Items.Add(line);
						}
					}
				}
				catch (Exception e)
				{
					listBox.Items.Add("button1_Click: " + e.Message);
				}
			}
		}

		/// <summary>
		/// Converts the medium license to a temporary ASCII file, lists its content through the
		/// license object and deletes the file again; a stale file is removed first.
		/// </summary>
		private void ShowLizenzLog()
		{
			_lbMsgInstall.Hide();
			_lbMsgConfig.Hide();
			_lbMsgDiagnose.Show();
			ListBox listBox = _lbMsgDiagnose;

			listBox.Items.Clear();
			string header = String.Format("{0}: {1}", _rbLizenz.Text, FLZ.FileName);
			listBox.Items.Add(header);
			listBox.Items.Add("========================================");

			// Lizenzdatei
			string ln = Path.Combine(FLDIRS.InstallTmp, "FLUpdate.asc");
			try
			{
				if (File.Exists(ln))
				{
					File.Delete(ln);
				}
				if (FLZ.Exists)
				{
					Protection.BinToAscii(FLZ.FileName, ln);
				}
			}
			catch (Exception e)
			{
				DoAddLog(".LogFLZ_exception= " + e.Message);
			}

			if (File.Exists(ln))
			{
				FLZ.LogWrite(ln, listBox);
				File.Delete(ln);
			}
		}

		private void ShowErrorLog()
		{
			_lbMsgInstall.Hide();
			_lbMsgConfig.Hide();
			_lbMsgDiagnose.Show();
			ListBox listBox = _lbMsgDiagnose;
			string LogFile = Path.Combine(FLDIRS.InstallTmp, "JalbeRa.log");
			_log.close();
			listBox.Items.Clear();
			if (File.Exists(LogFile))
			{
				string header = String.Format("{0} , {1} {2}", _rbError.Text, JALDERO.Install.Properties.Resources.Snippet, new FileInfo(LogFile).Name);
				listBox.Items.Add(header);
				listBox.Items.Add("========================================");

				try
				{
					string[] lines = System.IO.File.ReadAllLines(LogFile);

					foreach (string line in lines)
					{
						// Error view: only lines starting with "#", as written by ErrorHandling
						// and the "###" messages.
						if (line.StartsWith("#"))
						{
							listBox.Items.Add(line);
						}
					}
				}
				catch (Exception e)
				{
					listBox.Items.Add("### LogError_exception= " + e.Message);
				}
			}
		}

		private void ShowUpdateLog()
		{
			_lbMsgInstall.Hide();
			_lbMsgConfig.Hide();
			_lbMsgDiagnose.Show();
			ListBox listBox = _lbMsgDiagnose;
			string LogFile = Path.Combine(FLDIRS.InstallTmp, "JalbeRa.log");
			_log.close();
			listBox.Items.Clear();
			if (File.Exists(LogFile))
			{
				string header = String.Format("{0} , {1} {2}", this._rbUpdate.Text, JALDERO.Install.Properties.Resources.Snippet, new FileInfo(LogFile).Name);
				listBox.Items.Add(header);
				listBox.Items.Add("========================================");

				try
				{
					string[] lines = System.IO.File.ReadAllLines(LogFile);

					foreach (string line in lines)
					{
						// Update view: only lines starting with ">".
						if (line.StartsWith(">"))
						{
							listBox.Items.Add(line);
						}
					}
				}
				catch (Exception e)
				{
					listBox.Items.Add("### LogUpdate_exception= " + e.Message);
				}
			}
		}

		private void ShowConfigLog()
		{
			_lbMsgInstall.Hide();
			_lbMsgConfig.Hide();
			_lbMsgDiagnose.Show();
			ListBox listBox = _lbMsgDiagnose;
			listBox.Items.Clear();
			string header = String.Format("{0}", this._rbConfig.Text);
			listBox.Items.Add(header);
			listBox.Items.Add("========================================");
			try
			{
				// The config view copies the lines that BasisInit wrote into the hidden config
				// list.
				for (int i = 0; i < _lbMsgConfig.Items.Count; i++)
				{
					listBox.Items.Add(_lbMsgConfig.Items[i]);
				}
			}
			catch (Exception e)
			{
				listBox.Items.Add("### LogCongig_exception= " + e.Message);
			}
		}
		#endregion
		#endregion

		#region Do-Methoden

		/// <summary>
		/// Marks a callback run as active and sets both progress bars to the same range.
		/// </summary>
		private void DoBegin(int minimum, int maximum)
		{
			_callBackRunning = true;
			_sbInfo.Visible = true;
			_sbFile.Visible = true;
			_sbProgress.Visible = true;
			_sbPartProgress.Visible = true;
			DoSetRange(minimum, maximum);
			DoSetPartRange(minimum, maximum);
		}

		private void DoBegin()
		{
			_callBackRunning = true;
			IsAborting = false;

			// Re-inserts any status bar item that is missing at its fixed position, so the bar has
			// its full layout before the run starts.
			if (!c1StatusBar.LeftPaneItems.Contains(_sbTime)) c1StatusBar.LeftPaneItems.Insert(0, _sbTime);
			if (!c1StatusBar.LeftPaneItems.Contains(_Titel)) c1StatusBar.LeftPaneItems.Insert(1, _Titel);
			if (!c1StatusBar.LeftPaneItems.Contains(_sbProgress)) c1StatusBar.LeftPaneItems.Insert(2, _sbProgress);
			if (!c1StatusBar.LeftPaneItems.Contains(_sbInfo)) c1StatusBar.LeftPaneItems.Insert(3, _sbInfo);
			if (!c1StatusBar.LeftPaneItems.Contains(_sbFile)) c1StatusBar.LeftPaneItems.Insert(4, _sbFile);
			if (!c1StatusBar.LeftPaneItems.Contains(_sbPartProgress)) c1StatusBar.LeftPaneItems.Insert(5, _sbPartProgress);
			if (!c1StatusBar.RightPaneItems.Contains(_sbESC)) c1StatusBar.RightPaneItems.Insert(0, _sbESC);

			DoSetTitle(" ");
			InstallEnabled(false);
			_cmdInstallAll.Visible = false;
			_sbInstall.Visible = false;
			_sbESC.Visible = true;
			_sbFile.Visible = true;
			_sbInfo.Visible = true;
			_sbProgress.Visible = true;
			_sbPartProgress.Visible = false;
			_Titel.Visible = true;
		}

		/// <summary>
		/// Handles the installer's end. An unzip run only hides the progress items. An abort sets
		/// _stop, rolls back and turns ESC into an end button. Otherwise it finishes with
		/// _PreInstaller.InstallEnde and, on 0, runs the post-install steps in order. Any nonzero
		/// result, or -40 without an installer, is reported through LogAddMessages.
		/// </summary>
		private void DoEnd()
		{
			if (_UnzipRunning)
			{
				_sbInfo.Visible = false;
				_sbFile.Visible = false;
				_sbProgress.Visible = false;
				_sbPartProgress.Visible = false;
				_UnzipRunning = false;
				return;
			}

			if (IsAborting)
			{
				DoSetTitle(JALDERO.Install.Properties.Resources.threadBroken);
				DoAddMessageLog(JALDERO.Install.Properties.Resources.cancel + "!");
				_stop = true;
				_sbESC.Enabled = false;
				_cmdInstallAll.Visible = false;
				_sbInstall.Visible = false;
				_sbInfo.Visible = false;
				_sbFile.Visible = false;
				_sbProgress.Visible = false;
				_sbPartProgress.Visible = false;
				_rollBack();
				_sbESC.Text = JALDERO.Install.Properties.Resources.end;
				_sbESC.Enabled = true;
				return;
			}

			_sbInfo.Visible = false;
			_sbFile.Visible = false;
			_sbProgress.Visible = false;
			_sbPartProgress.Visible = false;
			_msgBoxOn = true;
			_callBackRunning = false;

			DoAddMessageLog("");
			DoAddMessage(JALDERO.Install.Properties.Resources.installReady);
			DoAddMessageLog("");
			_stop = false;

			int result = -40;
			if (_installer != null)
			{
				// When the license lived in the program folder, that folder was moved to the
				// backup, so the license path is redirected there.
				if (FLDIRS.MEDIUM == FLConst.license.exepath)
				{
					FLZ.FileName = FLZ.FileName.Replace(FLDIRS.EXE, FLDIRS.BACKUP_DIR);
				}
				result = _PreInstaller.InstallEnde(_installer.FLDIR, _msgBoxOn);
				if (result == 0)
				{
					DoAddLog("...VersionToRegistry");
					VersionToRegistry();
					if (_OldRelease && _FLDBOriginal != "")
					{
						SetFLDBOriginal(FLDIRS.EXE, _FLDBOriginal);
					}

					DoAddLog("...CONFIG");
					// A failed configuration turns the install button into a launcher for the
					// config tool, handled at the top of _cmdInstallAll_Click.
					if (ConfigExe() != 0)
					{
						DoAddMessage("");
						DoAddMessage(JALDERO.Install.Properties.Resources.warning);
						DoAddMessage(JALDERO.Install.Properties.Resources.installDatabase + JALDERO.Install.Properties.Resources.errorMsg);
						DoAddMessage(JALDERO.Install.Properties.Resources.configStart);
						DoAddLog("### ERROR " + JALDERO.Install.Properties.Resources.installDatabase, JALDERO.Install.Properties.Resources.errorMsg);
						string configExe = "ZenneliaConfig.Exe";
						_cmdInstallAll.Text = configExe.Remove(configExe.IndexOf("."));
						_sbInstall.Text = _cmdInstallAll.Text;
						InstallEnabled(true);
						_cmdInstallAll.Visible = true;
						_sbInstall.Visible = _cmdInstallAll.Visible;
					}
					else
					{
						DoAddLog("...OK");
					}

					DoAddLog("...Shortcut delete ");
					FL_ShortcutDelete(false);
					DoAddLog("...Shortcuts create ");
					FL_Shortcut(FLDIRS, false);
					Zennelia.Environment.RefreshDesktop();
					RegistryColors();
					DoAddLog("...UninstallToRegistry ");
					UninstallToRegistry();
					_sbESC.Enabled = true;
					_sbESC.Text = JALDERO.Install.Properties.Resources.end;
				}
			}

			if (result != 0)
			{
				DoSetTitle(JALDERO.Install.Properties.Resources.flzError);
				DoAddMessage("");
				DoAddMessage(JALDERO.Install.Properties.Resources.flzErrorBin, result.ToString());
				DoAddDetailLog(JALDERO.Install.Properties.Resources.flzErrorBin, result.ToString());
				LogAddMessages(result, false);
				_stop = true;
			}
			this.Cursor = Cursors.Default;
		}

		private void DoSetPartRange(int minimum, int maximum)
		{
			_sbPartProgress.Minimum = minimum;
			_sbPartProgress.Maximum = maximum;
			_sbPartProgress.Value = minimum;
		}

		private void DoSetRange(int minimum, int maximum)
		{
			_sbProgress.Minimum = minimum;
			_sbProgress.Maximum = maximum;
			_sbProgress.Value = minimum;
		}

		/// <summary>
		/// A new title also resets both bars to 0, clears the info texts and refreshes the clock.
		/// </summary>
		private void DoSetTitle(string text)
		{
			_Titel.Text = String.Format("{0,-30}", text);
			DoProgress(0, true);
			DoProgressPart(0, true);
			DoSetInfoText(" ");
			DoSetPartInfo(" ");
			UpdateTime();
		}

		private void DoSetInfoText(string text)
		{
			_sbInfo.Text = String.Format("{0,-30}", text);
		}

		/// <summary>
		/// step true sets the bar to val; otherwise val is added and the part bar and its text are
		/// reset for the next part.
		/// </summary>
		private void DoProgress(int val, bool step)
		{
			if (step)
			{
				_sbProgress.Value = val;
				return;
			}
			_sbProgress.Value += val;
			DoProgressPart(0, true);
			DoSetPartInfo(" ");
		}

		private void DoSetPartInfo(string text)
		{
			_sbFile.Text = String.Format("{0,-30}", text);
		}

		private void DoProgressPart(int val, bool step)
		{
			if (step)
			{
				_sbPartProgress.Value = val;
				return;
			}
			_sbPartProgress.Value += val;
		}

		private void DoAddMessage(string text)
		{
			_lbMessages.Items.Add(text);
		}

		private void DoAddMessage(string t1, string t2)
		{
			DoAddMessage(String.Format("{0,-25} \t{1,-25}", t1, t2));
		}

		private void DoAddDetail(string text)
		{
			_lbMsgInstall.Items.Add(text);
		}

		private void DoAddDetail(string t1, string t2)
		{
			DoAddDetail(String.Format("{0,-25} \t{1,-25}", t1, t2));
		}

		private void DoAddLog(string text)
		{
			_log.Add(text);
		}

		private void DoAddLog(string t1, string t2)
		{
			DoAddLog(String.Format("{0,-25} \t{1,-25}", t1, t2));
		}

		/// <summary>
		/// Lines with a diagnostic prefix go to the detail list and the rest to the main list; both
		/// kinds are logged.
		/// </summary>
		private void DoAddMessageLog(string text)
		{
			if (text.StartsWith("#") || text.StartsWith(">") || text.StartsWith("."))
				DoAddDetail(text);
			else
				DoAddMessage(text);
			DoAddLog(text);
		}

		private void DoAddMessageLog(string t1, string t2)
		{
			DoAddMessage(t1, t2);
			DoAddLog(t1, t2);
		}

		private void DoAddDetailLog(string text)
		{
			DoAddDetail(text);
			DoAddLog(text);
		}

		private void DoAddDetailLog(string t1, string t2)
		{
			DoAddDetail(t1, t2);
			DoAddLog(t1, t2);
		}

		/// <summary>
		/// Replaces the last main-list entry, so the list must not be empty.
		/// </summary>
		private void DoChangeLastMessage(string text)
		{
			_lbMessages.Items[_lbMessages.Items.Count - 1] = text;
		}

		/// <summary>
		/// Appends comp to value on the last line and wraps when the result would not fit. The full
		/// line is logged, a new entry of five spaces is started and comp is appended to it; value
		/// returns the new line text to the caller.
		/// </summary>
		public void ChangeLastMessage(ref string value, string comp)
		{
			if (!fitMessageLength(value + comp))
			{
				_log.Add(value);
				value = "     ";
				AddMessage = value;
			}
			value = value + comp;
			ChangeLastMessage(value);
		}

		/// <summary>
		/// Measures the text's pixel width in the list box font using a 1000 by 1000 layout box.
		/// </summary>
		public float MeasureString(string text)
		{
			Font font = _lbMessages.Font;
			Graphics graphics = _lbMessages.CreateGraphics();
			StringFormat format = new StringFormat();
			RectangleF layout = new RectangleF(0f, 0f, 1000f, 1000f);
			CharacterRange[] ranges = new CharacterRange[] { new CharacterRange(0, text.Length) };
			format.SetMeasurableCharacterRanges(ranges);
			Region[] regions = graphics.MeasureCharacterRanges(text, font, layout, format);
			layout = regions[0].GetBounds(graphics);
			return layout.Width;
		}

		/// <summary>
		/// Leaves a 15-pixel margin inside the list box width.
		/// </summary>
		public bool fitMessageLength(string value)
		{
			if (MeasureString(value) > _lbMessages.Size.Width - 15) return false;
			return true;
		}

		#endregion

		#region InstallCallback-Member

		/// <summary>
		/// Set by the ESC button during a callback run; DoEnd reads it to choose the rollback path,
		/// and DoBegin() clears it.
		/// </summary>
		public bool IsAborting
		{
			get { return _isAborted; }
			set { _isAborted = value; }
		}

		public object UserData
		{
			get { return _userData; }
			set { _userData = value; }
		}

		/// <summary>
		/// Invoke runs the Do-method on the UI thread and waits for it, so the installer thread is
		/// held until the controls are updated.
		/// </summary>
		public void Begin()
		{
			this.Invoke(new MethodInvoker(DoBegin));
		}

		public void Begin(int minimum, int maximum)
		{
			RangeInvoker indelegate = new RangeInvoker(this.DoBegin);
			this.Invoke(indelegate, new object[] { minimum, maximum });
		}

		/// <summary>
		/// _stop is stored before DoEnd runs, but DoEnd's normal path resets it and sets it again
		/// only for a nonzero result.
		/// </summary>
		public void End(bool stop)
		{
			_stop = stop;
			this.Invoke(new MethodInvoker(DoEnd));
		}

		public void Increment(int val)
		{
			ProgressInvoker indelegate = new ProgressInvoker(this.DoProgress);
			this.Invoke(indelegate, new object[] { val, false });
		}

		/// <summary>
		/// The setters call the Do-method directly on the UI thread and go through Invoke from any
		/// other thread.
		/// </summary>
		public string Title
		{
			get { return _Titel.Text; }
			set
			{
				if (this.InvokeRequired)
				{
					SetTextInvoker indelegate = new SetTextInvoker(this.DoSetTitle);
					this.Invoke(indelegate, new object[] { value });
				}
				else
				{
					this.DoSetTitle(value);
				}
			}
		}

		public string InfoText
		{
			get { return _sbInfo.Text; }
			set
			{
				if (this.InvokeRequired)
				{
					SetTextInvoker indelegate = new SetTextInvoker(this.DoSetInfoText);
					this.Invoke(indelegate, new object[] { value });
				}
				else
				{
					this.DoSetInfoText(value);
				}
			}
		}

		public void PartIncrement(int val)
		{
			ProgressInvoker indelegate = new ProgressInvoker(this.DoProgressPart);
			this.Invoke(indelegate, new object[] { val, false });
		}

		public string PartInfoText
		{
			get { return _sbFile.Text; }
			set
			{
				if (this.InvokeRequired)
				{
					SetTextInvoker indelegate = new SetTextInvoker(this.DoSetPartInfo);
					this.Invoke(indelegate, new object[] { value });
				}
				else
				{
					this.DoSetPartInfo(value);
				}
			}
		}

		public void PartStepTo(int val)
		{
			ProgressInvoker indelegate = new ProgressInvoker(this.DoProgressPart);
			this.Invoke(indelegate, new object[] { val, true });
		}

		public void SetPartRange(int minimum, int maximum)
		{
			RangeInvoker indelegate = new RangeInvoker(this.DoSetPartRange);
			this.Invoke(indelegate, new object[] { minimum, maximum });
		}

		public void SetRange(int minimum, int maximum)
		{
			RangeInvoker indelegate = new RangeInvoker(this.DoSetRange);
			this.Invoke(indelegate, new object[] { minimum, maximum });
		}

		public void StepTo(int val)
		{
			ProgressInvoker indelegate = new ProgressInvoker(this.DoProgressPart);
			this.Invoke(indelegate, new object[] { val, true });
		}
		#endregion

		#region Messages-Member 
		/// <summary>
		/// The getters of these message properties return the main list box's Text; only the
		/// setters add lines.
		/// </summary>
		public string AddMessage
		{
			get { return _lbMessages.Text; }
			set
			{
				if (this.InvokeRequired)
				{
					SetTextInvoker indelegate = new SetTextInvoker(this.DoAddMessage);
					this.Invoke(indelegate, new object[] { value });
				}
				else
				{
					this.DoAddMessage(value);
				}
			}
		}
		public string AddLogMessage
		{
			get { return _lbMessages.Text; }
			set
			{
				if (this.InvokeRequired)
				{
					SetTextInvoker indelegate = new SetTextInvoker(this.DoAddMessageLog);
					this.Invoke(indelegate, new object[] { value });
				}
				else
				{
					this.DoAddMessageLog(value);
				}
			}
		}

		public string AddLog
		{
			get { return _lbMessages.Text; }
			set
			{
				if (this.InvokeRequired)
				{
					SetTextInvoker indelegate = new SetTextInvoker(this.DoAddLog);
					this.Invoke(indelegate, new object[] { value });
				}
				else
				{
					this.DoAddLog(value);
				}
			}
		}

		public string AddLogDetail
		{
			get { return _lbMessages.Text; }
			set
			{
				if (this.InvokeRequired)
				{
					SetTextInvoker indelegate = new SetTextInvoker(this.DoAddDetailLog);
					this.Invoke(indelegate, new object[] { value });
				}
				else
				{
					this.DoAddDetailLog(value);
				}
			}
		}


		public void ChangeLastMessage(string value)
		{
			if (this.InvokeRequired)
			{
				SetTextInvoker indelegate = new SetTextInvoker(this.DoChangeLastMessage);
				this.Invoke(indelegate, new object[] { value });
			}
			else
			{
				this.DoChangeLastMessage(value);
			}
		}
		#endregion

		/// <summary>
		/// Opens the install FAQ from the service folder with the shell if the file exists.
		/// </summary>
		private void InstallFAQ()
		{
			string fn = Path.Combine(FLDIRS.Service, "InstallFAQ.pdf");
			if (!File.Exists(fn)) return;
			Process.Start(fn);
		}

		private void _pgAllgemein_KeyDown(object sender, KeyEventArgs e)
		{
			if (e.KeyCode == System.Windows.Forms.Keys.F5) StartExtraDialog();
		}

		/// <summary>
		/// Offers language, server, update-mode and cleanup settings; on OK the values are read
		/// back, and the language selection and UI culture follow the chosen input language.
		/// </summary>
		private void StartExtraDialog()
		{
			bool updateArt = false;
			if (_updateArt == FLConst.update.ergaenzen) updateArt = true;

			ExtrasDlg dlg = new ExtrasDlg();
			dlg.FIREBIRD = _fccexe;
			dlg.SetValues(_lcidIn, _lcidOut, _server, _serverName, updateArt, _cleanUp);
			if (dlg.ShowDialog() == DialogResult.OK)
			{
				dlg.GetValues(out _lcidIn, out _lcidOut, out _server, out _serverName, out updateArt, out _cleanUp);

				string language = "";
				if ((language = JALDERO.Install.Languages.language(_lcidIn)) != null)
				{
					_cbLanguageScr.SelectedItem = language;
				}
				CultureInfo lci = new System.Globalization.CultureInfo(_lcidIn);
				System.Threading.Thread.CurrentThread.CurrentUICulture = lci;
			}
		}

		/// <summary>
		/// _callBackRunning is true from DoBegin until DoEnd's normal path, and lets ESC request an
		/// abort instead of closing.
		/// </summary>
		private bool _callBackRunning;
		/// <summary>
		/// When set, DoEnd only hides the progress items and clears it.
		/// </summary>
		private bool _UnzipRunning;
		private object _userData;

		/// <summary>
		/// A user choice sets both language IDs; they reach the registry when installation starts.
		/// </summary>
		private void _cbLanguageScr_SelectionChangeCommitted(object sender, EventArgs e)
		{
			_lcidIn = lngs.Get(_cbLanguageScr.SelectedIndex).LCID;
			_lcidOut = _lcidIn;
			_pgAllgemein.Select();
		}

		private void AppMenu_Service_Click(object sender, EventArgs e)
		{
			Zennelia.Common.ShellExecute.ShowFile("http://www.vendor.example/service.htm", null, false);
		}

		private void AppMenu_Extras_Click(object sender, EventArgs e)
		{
			StartExtraDialog();
		}

		private void AppMenu_Homepage_Click(object sender, EventArgs e)
		{
			Zennelia.Common.ShellExecute.ShowFile("http://www.vendor.example", null, false);
		}

		private void _lbMessages_MouseDown(object sender, MouseEventArgs e)
		{
			if (e.Button == MouseButtons.Right && this._PreInstaller.LizenzDialog(false) >= 0)
			{
				DoAddMessageLog("Eigene Lizenz", (this.FLZ.FileName));
			}
		}
	}
}
