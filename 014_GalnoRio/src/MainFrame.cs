/*
 * Main window of a program launcher built on a ribbon form. The constructor reads the current
 * database kind and the configuration file path, and from them sets up the start button and the
 * shortcut toggles. Load fills the language combo from FLDisk, initializes the group and program
 * panels, hides the splash screen and starts the clock timer. Selecting a group fills
 * _panelProgram, and selecting a program starts it. Every view-mode change, whether from ribbon
 * toggles, the context menu or a layout restore, goes through SetViewMode so the toggle group and
 * the panel stay in step. Shortcut toggles create or delete .lnk files through ChangeLink, while
 * _checkState keeps the drop-down's own state sync from triggering them.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using System.Diagnostics;
using System.Threading;
using System.Drawing;
using System.Globalization;

using C1.Win.C1Ribbon;

using Zennelia;
using Zennelia.Common;
using Zennelia.API;
using Zennelia.Components;
using Zennelia.UI;
using Zennelia.UI.Controls;
using Zennelia.UI.Dialogs;

using SpecialFolder = Zennelia.Environment.SpecialFolder;

namespace GalnoRio
{
    ///<summary>
    /// Das Hauptfenster für das Startmenue
    ///</summary>
    public class MainFrame : C1RibbonForm, IPersistent
    {
        /// <summary>
        /// Names of the three log files that _rbnBtnSendMail_Click looks for in ExePath; each one
        /// is attached to the mail only if it exists.
        /// </summary>
        private const string ZenneliaSetupLog = "ZenneliaSetup.log";
        private const string JalbeRaLog = "JalbeRa.log";
        private const string ZenneliaConfigLog = "ZenneliaConfig.log";

        /// <summary>
        /// True only while _rbnSplitStartApp_DropDown sets Pressed on the two shortcut toggles.
        /// Their PressedChanged handlers test this flag so that showing the current state does not
        /// create or delete shortcuts.
        /// </summary>
        private bool _checkState = false;

        /// <summary>
        /// Holds the symbol and detail toggles so that at most one of them is pressed; SetViewMode
        /// reads and sets its PressedButton.
        /// </summary>
        private RibbonToggleGroup _toggleGroup;

        /// <summary>
        /// Full path of the configuration program, taken from Configuration.GetConfigFileName in
        /// the constructor. It is both the file that _rbnBtnZenneliaConfig_Click launches and the
        /// target of the "ZenneliaConfig" shortcut.
        /// </summary>
        private string _zenneliaConfig = null;

        /// <summary>
        /// Aktuelle Zennelia Datenbankart
        /// </summary>
        private Database _flDatabase;

        ///<summary>
        /// Eventhandler zum Sichern/restaurieren von Einstellungen
        ///</summary>
        LayoutStateDelegate _layoutState;

        /// <summary>
        /// Designer container that owns the context menu, layout manager and timer; Dispose
        /// releases it.
        /// </summary>
        private System.ComponentModel.IContainer components;

        private C1.Win.C1Ribbon.C1Ribbon _ribbon;
        private C1.Win.C1Ribbon.C1StatusBar _statusBar;
        private C1.Win.C1Ribbon.RibbonButton ExitButton;
        private C1.Win.C1Ribbon.RibbonApplicationMenu _ribbonApplicationMenu;
        private C1.Win.C1Ribbon.RibbonConfigToolBar _ribbonConfigToolBar;
        private C1.Win.C1Ribbon.RibbonQat _ribbonQat;
        private C1.Win.C1Ribbon.RibbonToggleButton _toggleBtnSymbol;
        private C1.Win.C1Ribbon.RibbonToggleButton _toggleBtnDetail;
        private SplitContainer _splitContainer;
        private Zennelia.UI.Controls.PanelGroups _panelGroups;
        private Zennelia.UI.Controls.PanelProgram _panelProgram;
        private Zennelia.Components.LayoutManager _layoutManager;
        private C1.Win.C1Ribbon.RibbonButton _rbnBtnClose;
        private C1.Win.C1Ribbon.RibbonLabel _rbnLblTime;
        private System.Windows.Forms.Timer _timer;
        private ContextMenuStrip _contextMenu;
        private ToolStripMenuItem _menuItemView;
        private ToolStripMenuItem _menuItemViewDetail;
        private ToolStripMenuItem _menuItemViewSymbol;
        private ToolStripSeparator _separator1;
        private ToolStripMenuItem _menuItemInfo;
        private ToolStripMenuItem _menuItemProgHelp;
        private ToolStripSeparator _separator2;
        private ToolStripMenuItem _menuItemProperty;
        private Label _lblAdmin;
        private RibbonSplitButton _rbnSplitInfo;
        private RibbonSeparator _rbnSeparator2;
        private RibbonButton _rbnBtnZenneliaConfig;
        private RibbonSeparator ribbonSeparator1;
        private RibbonSplitButton _rbnSplitStartApp;
        private RibbonToggleButton _rbnTglMyDesktopIcon;
        private RibbonButton _rbnBtnAbout;
        private RibbonToggleButton _rbnTglConfig;
        private RibbonButton _rbnBtnZenneliaHome;
        private RibbonButton _rbnBtnSSV;
        private RibbonSeparator _rbnSepInfo2;
        private RibbonButton _rbnBtnSendMail;
        private RibbonSeparator _rbnSepInfo1;
        private RibbonButton _rbnBtnInstall;
        private RibbonComboBox _rbnComboLanguages;
        private RibbonLabel _rbnLblLanguage;
        private ToolStripMenuItem _menuItemShortCut;
        private ToolStripSeparator _separator3;

        /// <summary>
        /// Initialisierung
        /// </summary>
        public MainFrame()
        {
            // Für Initialisierung des Designers
            InitializeComponent();

            #region Settings
            // Settings sichern nach Programmende
            FormClosed += new System.Windows.Forms.FormClosedEventHandler(delegate(object o, FormClosedEventArgs ev)
            {
                // Runs on every close, so settings are written whether the window is closed by a
                // button, a language change or a program launch.
                Properties.Settings.Default.Save();
            }
            );
            #endregion

            // The title gets the demo suffix only when the environment reports a demo
            // installation.
            if (Zennelia.Environment.IsDemo)
                Text += "  ( Demo )";

            #region RibbonToggleGroup

            // The group is built here, after InitializeComponent created both toggles. It must be
            // filled before SetViewMode first runs from Load or from a layout restore, because
            // SetViewMode reads its PressedButton.
            _toggleGroup = new RibbonToggleGroup();
            _toggleGroup.Items.Add(_toggleBtnSymbol);
            _toggleGroup.Items.Add(_toggleBtnDetail);

            #endregion

            #region Button 'StartZennelia'

            // The database kind decides the start button's name, icon and visibility. It is kept
            // in _flDatabase because the launch and shortcut handlers ask Configuration for the
            // same starter by it.
            _flDatabase = Configuration.GetCurrentDatabase();
            string name = Configuration.GetStarterName(_flDatabase);
            // The padding spaces on both sides widen the split button's caption around the starter
            // name.
            string text = String.Format("  {0}  ", name);
            // "#" in the designer text is a placeholder; for example "# verknüpfen" with starter
            // name "Explorer" becomes "Explorer verknüpfen".
            _rbnTglMyDesktopIcon.Text = _rbnTglMyDesktopIcon.Text.Replace("#", name);
            _rbnSplitStartApp.Text = text;
            switch (_flDatabase)
            {
                case Database.Express:
                    _rbnSplitStartApp.SmallImage = Properties.Resources.FLExplorer16;
                    break;
                case Database.DocumentManagement:
                    _rbnSplitStartApp.SmallImage = Properties.Resources.FLDocMan16;
                    break;
                case Database.CustomerAndContactManagement:
                    _rbnSplitStartApp.SmallImage = Properties.Resources.FCC16;
                    break;
                // Any other database kind has no starter icon, so the start button is hidden.
                default:
                    _rbnSplitStartApp.Visible = false;
                    break;
            }
            #endregion

            #region Configuration
            
            // The config button is enabled, and its shortcut toggle shown, only if the file exists
            // when the window is built; the click handler checks again before launching.
            _zenneliaConfig = Configuration.GetConfigFileName();
            bool exist = File.Exists(_zenneliaConfig);
            _rbnBtnZenneliaConfig.Enabled = exist;
            _rbnTglConfig.Visible = exist;
            #endregion
        }

        /// <summary>
        /// Creates or deletes the shortcut "&lt;shortcutName&gt;.lnk" in the given special folder,
        /// inside the subfolder folderName if one is given. Creating makes a missing subfolder and
        /// writes the link only when no file of that name exists yet, so an existing shortcut is
        /// never overwritten. Deleting removes the file and then the subfolder if it is left
        /// without files. Exceptions are not rethrown but shown in an error box.
        /// </summary>
        private void ChangeLink(bool create, string shortcutName, string programFile, string args, 
                                string description, string folderName, SpecialFolder spezialFolder)
        {
            // errMsg is replaced once the branch is known, so the error box names the step that
            // failed; a failure while resolving the special folder keeps this general text.
            string errMsg = "Aktion kann nicht ausgeführt werden.";
            try
            {
                string folderPath = Zennelia.Environment.GetSpezialFolderPath( spezialFolder);
                if (!String.IsNullOrEmpty(folderName))
                {
                    //entweder erstellen oder löschen
                    folderPath = Path.Combine(folderPath, folderName);
                    // Only the create branch makes the folder; the delete branch works with
                    // whatever folder is already there.
                    if (create && !Directory.Exists(folderPath))
                        Directory.CreateDirectory(folderPath);
                }
                // With shortcutName "ZenneliaConfig" and an empty folderName this is "<special
                // folder>\ZenneliaConfig.lnk", the same path that CheckExist builds.
                string fileName = Path.Combine(folderPath, shortcutName + ".lnk");
                if (create)
                {
                    errMsg = "Der Link kann nicht angelegt werden";
                    if (!File.Exists(fileName))
                    {
                        ShellShortcut link = new ShellShortcut(fileName);
                        link.Path = programFile;
                        link.Arguments = args;
                        link.Description = description;
                        // The link starts the program in its own folder, not in the folder that
                        // holds the shortcut.
                        link.WorkingDirectory = Path.GetDirectoryName(programFile);
                        link.WindowStyle = ProcessWindowStyle.Normal;
                        link.Save();
                    }
                }
                else
                {
                    errMsg = "Der Link kann nicht gelöscht werden";
                    //löschen
                    if (File.Exists(fileName))
                    {
                        File.Delete(fileName);
                        // Only files are counted. The folder is removed only when a folderName was
                        // given, so the special folder itself is never deleted.
                        string[] lst = Directory.GetFiles(folderPath);
                        // Userstartordner nicht löschen
                        if (lst.Length == 0 && !String.IsNullOrEmpty(folderName))
                        {
                            Directory.Delete(folderPath);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // The step-specific text comes first, followed by the exception's own message on a
                // new line.
                Messages.ShowError(errMsg + "\n" + ex.Message);
            }
        }

        /// <summary>
        /// Builds the same path as ChangeLink and returns whether the shortcut file is present. The
        /// drop-down uses it to show each toggle's real state.
        /// </summary>
        private bool CheckExist(string shortcutName, string folderName, SpecialFolder spezialFolder)
        {
            string folderPath = Zennelia.Environment.GetSpezialFolderPath( spezialFolder);
            if (!String.IsNullOrEmpty(folderName))
            {
                folderPath = Path.Combine(folderPath, folderName);
            }
            string fileName = Path.Combine(folderPath, shortcutName) + ".lnk";
            return File.Exists(fileName);
        }

        /// <summary>
        /// LargeIcon presses the symbol toggle, and Details or any unlisted mode presses the detail
        /// toggle. List and Tile have no toggle of their own, so whichever button is already
        /// pressed stays pressed. For example, SetViewMode(View.Tile) after Details leaves detail
        /// pressed while the panel shows tiles. The panel always receives the requested mode.
        /// </summary>
        private void SetViewMode(View mode)
        {
            RibbonToggleButton rbn = _toggleGroup.PressedButton;
            switch (mode)
            {
                case View.LargeIcon: rbn = _toggleBtnSymbol; break;
                case View.List: break;
                case View.Tile: break;
                default: rbn = _toggleBtnDetail; break;
            }
            _toggleGroup.PressedButton = rbn;

            _panelProgram.ViewMode = mode;
        }
        
        #region Zennelia

        /// <summary>
        /// FrameLoad
        /// </summary>
        private void MainFrame_Load(object sender, EventArgs e)
        {
            // Sprachauswahl
            int currentLanguage = (int)FLDisk.LanguageShellID();
            // FLDisk yields language IDs one at a time, starting with FirstLanguageID, until
            // NextLanguageID returns 0. Each ID is used as a culture identifier to get its native
            // display name. The ID is stored in the item's Tag so that the selection handler can
            // read it back.
            uint id = FLDisk.FirstLanguageID();
            while (id != 0)
            {
                int langID = (int)id;
                CultureInfo cult = CultureInfo.GetCultureInfo(langID);
                string name = cult.NativeName;
                var item = _rbnComboLanguages.Items.Add(name);
                item.Tag = langID;
                // Only the entry that matches the current shell language is shown as the combo's
                // text.
                if (langID == currentLanguage)
                    _rbnComboLanguages.Text = name;
                id = FLDisk.NextLanguageID();
            }

            // PanelGroups
            _panelGroups.Initialize();

            // PanelProgram
             _panelProgram.Initialize();

            // Gruppen 1. Zeile sezen
            _panelGroups.GroupCtrl.Row = 0;

            // Ansichtsmodus
            SetViewMode(_panelProgram.ViewMode);

            // The splash screen is hidden only after the panels are ready, and then the clock
            // starts ticking.
            Splash.DoHide();
            _timer.Start();
        }

        /// <summary>
        /// Programm beenden, Frame-Closed
        /// </summary>
        private void MainFrame_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Stops the timer so Tick no longer writes to the status label once the form has
            // closed.
            _timer.Stop();
        }

        #endregion

        #region Eventhandler

        //Extra
        private void ExitButton_Click(object sender, System.EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// Es wurde eine Programmgruppe aktiviert
        /// </summary>
        private void _panelGroups_SelectionChanged(object sender, Zennelia.Events.ObjectEventArgs<PrgGroup> e)
        {
            PrgGroup grp = e.Value;
            _panelProgram.ShowProgramList(grp, false);
        }

        // Programm selektiert
        private void _panelProgram_ProgramSelected(object sender, EventArgs e)
        {
            // A selection event without a current program starts nothing.
            if (_panelProgram.Program != null)
                _panelProgram.Start(_panelProgram.Program);
        }

        #endregion

        #region Timer

        /// <summary>
        /// Zeitanzeige
        /// </summary>
        private void _timer_Tick(object sender, EventArgs e)
        {
            // The label shows the short date and long time in the current culture's format,
            // separated by " | ".
            DateTime current = DateTime.Now;
            _rbnLblTime.Text = " " + current.ToShortDateString() + " | " + current.ToLongTimeString();
        }

        #endregion

        #region Toolbar

        private void _toggleBtnTile_Click(object sender, EventArgs e)
        {
            SetViewMode(View.Tile);
        }

        private void _toggleBtnSymbol_Click(object sender, EventArgs e)
        {
            SetViewMode(View.LargeIcon);
        }

        private void _toggleBtnList_Click(object sender, EventArgs e)
        {
            SetViewMode(View.List);
        }

        private void _toggleBtnDetail_Click(object sender, EventArgs e)
        {
            SetViewMode(View.Details);
        }

        #endregion

        #region Ribbon Buttons

        private void _rbnBtnClose_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void _rbnBtnAppStart_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Does nothing if the file has vanished since construction. Otherwise the process's
        /// current directory is set to the program's folder first, because ProcessStartInfo without
        /// a WorkingDirectory starts the child in that directory.
        /// </summary>
        private void _rbnBtnZenneliaConfig_Click(object sender, EventArgs e)
        {
            if (File.Exists(_zenneliaConfig))
            {
                string dir = Path.GetDirectoryName(_zenneliaConfig);
                Directory.SetCurrentDirectory(dir);
                ProcessStartInfo si = new ProcessStartInfo();
                si.FileName = _zenneliaConfig;
                Process.Start(si);

                // Thread.Sleep holds the UI thread for two seconds under a wait cursor, then the
                // launcher closes itself.
                var oldCursor = Cursor.Current;
                Cursor.Current = Cursors.WaitCursor;
                Thread.Sleep(2000);
                Cursor.Current = oldCursor;
                Close();
            }
        }

        /// <summary>
        /// Configuration.ExecuteApplication starts the program for the current database. On success
        /// the window shows a wait cursor for two seconds and closes. If starting throws, the error
        /// is shown and the window stays open.
        /// </summary>
        private void _rbnSplitStartApp_Click(object sender, EventArgs e)
        {
            try
            {
                Configuration.ExecuteApplication(_flDatabase);
                var oldCursor = Cursor.Current;
                Cursor.Current = Cursors.WaitCursor;
                Thread.Sleep(2000);
                Cursor.Current = oldCursor;
                Close();
            }
            catch (Exception ex)
            {
                Messages.ShowError(ex.Message);
            }
        }

        #endregion

        /// <summary>
        /// Just before the menu opens, each toggle's Pressed is set to whether its shortcut exists
        /// in the all-users Start Menu. The names used here must match those in the two
        /// PressedChanged handlers, or the toggles would show a state they do not control.
        /// </summary>
        private void _rbnSplitStartApp_DropDown(object sender, EventArgs e)
        {
            _checkState = true;
            string name = "ZenneliaConfig";
            _rbnTglConfig.Pressed = CheckExist(name, "", SpecialFolder.AllUsersStartMenu);
            name = Configuration.GetStarterName(_flDatabase);
            _rbnTglMyDesktopIcon.Pressed = CheckExist(name, "", SpecialFolder.AllUsersStartMenu);
            _checkState = false;
        }

        /// <summary>
        /// A user click that presses the toggle creates the shortcut to the configuration program,
        /// and a click that releases it deletes it. The name doubles as the shortcut description.
        /// </summary>
        private void _rbnTglConfig_PressedChanged(object sender, EventArgs e)
        {
            if (!_checkState)
            {
                string name = "ZenneliaConfig";
                ChangeLink(_rbnTglConfig.Pressed, name, _zenneliaConfig, null,
                            name, "", SpecialFolder.AllUsersStartMenu );
            }
        }

        private void _rbnTglMyDesktopIcon_PressedChanged(object sender, EventArgs e)
        {
            if (!_checkState)
            {
                // The starter name serves as the shortcut name and description, and the starter
                // file is its target; both come from the same database kind the constructor used.
                string name = Configuration.GetStarterName(_flDatabase);
                string fileName = Configuration.GetStarterFileName(_flDatabase);
                ChangeLink(_rbnTglMyDesktopIcon.Pressed, name, fileName, null,
                            name, "", SpecialFolder.AllUsersStartMenu);
            }
        }

        private void _rbnBtnAbout_Click(object sender, EventArgs e)
        {
            // Shown modally, so the launcher waits until the dialog is closed.
            ProgramInfo frm = new ProgramInfo("FLS", @"Startprogramm", false);
            frm.ShowDialog();
        }

        private void _rbnBtnZenneliaHome_Click(object sender, EventArgs e)
        {
            // Opens the web page with the shell's default handler.
            ShellExecute.ShowFile("http://www.zennelia.example", null, false);
        }

        private void _rbnBtnSSV_Click(object sender, EventArgs e)
        {
            ShellExecute.ShowFile("http://www.zennelia.example/SSV_Kunden.htm", null, false);
        }

        private void _rbnSplitInfo_DropDown(object sender, EventArgs e)
        {
            
        }

        /// <summary>
        /// Collects the existing log files from ExePath and, if there is at least one, sends them
        /// as attachments. The subject carries the client name, and the body is pre-filled with
        /// client number and name before an empty message section. For example, if only the setup
        /// and config logs exist, the mail has two attachments. If none exist, only an info message
        /// is shown.
        /// </summary>
        private void _rbnBtnSendMail_Click(object sender, EventArgs e)
        {
            // Capacity three matches the three log names that can be added.
            List<string> lst = new List<string>(3);
            string path = Zennelia.Environment.ExePath;
            string fileSetup = Path.Combine(path, ZenneliaSetupLog);
            string fileInstal = Path.Combine(path, JalbeRaLog);
            string fileConfig = Path.Combine(path, ZenneliaConfigLog);
            if (File.Exists(fileSetup))
                lst.Add(fileSetup);
            if (File.Exists(fileInstal))
                lst.Add(fileInstal);
            if (File.Exists(fileConfig))
                lst.Add(fileConfig);
            if (lst.Count > 0)
            {
                Mail mail = new Mail();
                mail.AddRecip("Zennelia - Info", "info@zennelia.example", false);
                string subject = "Log Dateien - " + Zennelia.Environment.ClientName;
                string msg = "\nKundennummer : " + Zennelia.Environment.ClientNumber +
                             "\nKundenname   : " + Zennelia.Environment.ClientName + 
                             "\n\nMitteilung :\n";
                foreach (string file in lst)
                {
                    mail.Attach(file);
                }
                mail.Send(subject, msg, 9);
                // Reset clears the mail object after sending.
                mail.Reset();
            }
            else
                Messages.ShowInfo("Es wurden keine Log-Dateien gefunden !");
        }

        /// <summary>
        /// The install version is the first line of LABEL.ID in ExePath, or "Unbekannt" if the file
        /// is missing. It is shown together with the client name and number.
        /// </summary>
        private void _rbnBtnInstall_Click(object sender, EventArgs e)
        {
            string fileName = Path.Combine(Zennelia.Environment.ExePath, "LABEL.ID");
            string programVersion;
            if (File.Exists(fileName))
            {
                string[] lines = File.ReadAllLines(fileName);
                programVersion = lines[0];
            }
            else
                programVersion = "Unbekannt";
            var clientName = "Kundenname     : " + Zennelia.Environment.ClientName;
            var clientNumber = "Kundennummer : " + Zennelia.Environment.ClientNumber;
            string msg = "Installationsversion :\n" + programVersion + "\n\n" + clientName + "\n" + clientNumber;
            Messages.ShowInfo(msg);
        }

        #region LayoutState

        /// <summary>
        /// Eventhandler zum Sichern/Restaurieren der Einstellungen
        /// </summary>
        public event LayoutStateDelegate LayoutState
        {
            // Subscribers are kept in _layoutState, which OnLayoutState calls after handling the
            // form's own values.
            add { _layoutState += value; }
            remove { _layoutState -= value; }
        }

        /// <summary>
        /// Die Spezifischen Werte für das Layout sichern/zurückholen
        /// Diese Routine wird durch den <see cref="LayoutManager"/> automatisch aufgerufen und muss nicht extra gerufen werden!
        /// </summary>
        /// <param name="section">Die Sektion im Xml-Baum</param>
        /// <param name="action">Die Aktion, die ausgeführt werden soll (<see cref="EnumStateAction"/>)</param>
        public void OnLayoutState(XmlSection section, EnumStateAction action)
        {
            // On Restore, the view mode is read by enum name with "Details" as the default when
            // the entry is missing, and it is applied through SetViewMode so the toggles match.
            // For example, a stored "LargeIcon" presses the symbol toggle. The splitter distance
            // falls back to its current value.
            if (action == EnumStateAction.Restore)
            {
                View view = (View)Enum.Parse(typeof(View), section.ChildString("ViewMode", Enum.GetName(typeof(View), View.Details)));
                SetViewMode(view);

                this._splitContainer.SplitterDistance = section.ChildInt("SplitterDistance", this._splitContainer.SplitterDistance);
            }
            else if (action == EnumStateAction.Save)
            {
                // Save writes the mode's enum name, the same form that Restore parses back.
                section.AppendChild("ViewMode", this._panelProgram.ViewMode.ToString());
                section.AppendChild("SplitterDistance", this._splitContainer.SplitterDistance);
            }

            // Subscribers get the same section and action for every action value, so they can
            // store or read their own children next to these.
            if (_layoutState != null)
            {
                _layoutState(this, new Zennelia.Components.LayoutEventArgs(section, action));
            }
        }
        #endregion


        /// <summary>
        /// The selected item's Tag holds the language ID stored in Load. After the shell language
        /// is set, Program.Restart is set to true and the window is closed.
        /// </summary>
        private void _rbnComboLanguages_SelectedIndexChanged(object sender, EventArgs e)
        {
            int index = _rbnComboLanguages.SelectedIndex;
            var item = _rbnComboLanguages.Items[index];
            int id = (int)item.Tag;
            FLDisk.SetLanguageShell((uint)id);
            Program.Restart = true;
            this.Close();
        }

        #region File ProgramDataBox

        private void _menuItemViewDetail_Click(object sender, EventArgs e)
        {
            SetViewMode(View.Details);
        }

        private void _menuItemViewSymbol_Click(object sender, EventArgs e)
        {
            SetViewMode(View.LargeIcon);
        }

        private void _menuItemInfo_Click(object sender, EventArgs e)
        {
            if (_panelProgram.Program != null)
                _panelProgram.DoInfo();
        }

        private void _menuItemProgHelp_Click(object sender, EventArgs e)
        {
            if (_panelProgram.Program != null)
                _panelProgram.DoHelp();
        }

        /// <summary>
        /// Creates a Start Menu shortcut for the selected program using its name, file, arguments
        /// and description. If a shortcut with that name already exists, ChangeLink leaves it
        /// unchanged.
        /// </summary>
        private void _menuItemShortCut_Click(object sender, EventArgs e)
        {
            if (_panelProgram.Program != null)
            {
                FLProgram flpro = _panelProgram.Program;
                ChangeLink(true, flpro.Name, flpro.FileName, flpro.Arguments, flpro.Description, "", SpecialFolder.AllUsersStartMenu);
            }
        }

        private void _menuItemProperty_Click(object sender, EventArgs e)
        {
            if (_panelProgram.Program != null)
                _panelProgram.DoProperty();
        }

        /// <summary>
        /// Recomputed each time the menu opens. Help and info need a selected program and the panel
        /// reporting that they exist; properties and shortcut need only a selection. The view
        /// submenu is always enabled.
        /// </summary>
        private void _contextMenu_Opening(object sender, System.ComponentModel.CancelEventArgs e)
        {
            bool isSelected = _panelProgram.Program != null;
            _menuItemProgHelp.Enabled = isSelected && _panelProgram.IsHelpExist; ;
            _menuItemInfo.Enabled = isSelected && _panelProgram.IsInfoExist;
            _menuItemProperty.Enabled = isSelected;
            _menuItemShortCut.Enabled = isSelected;
        }

        #region Not Implemented Panels

        private void _panelGroups_SelectionChanged(object sender) { }

        private void _panelProgram_ContextUpdate(object sender, EventArgs e){ }

#endregion

        #endregion

        #region Code, vom Designer generiert

        /// <summary> 
        /// Verwendete Ressourcen bereinigen.
        /// </summary>
        protected override void Dispose( bool disposing )
        {
            // Disposing the container also releases the timer, layout manager and context menu it
            // owns; on the finalizer path, where disposing is false, only the base class runs.
            if( disposing && components != null )
            {
                components.Dispose();
            }
            base.Dispose( disposing );
        }

        #region Vom Designer generierter Code

        /// <summary> 
        /// Erforderliche Methode für die Designerunterstützung. 
        /// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MainFrame));
            GalnoRio.Properties.Settings settings1 = new GalnoRio.Properties.Settings();
            this._ribbon = new C1.Win.C1Ribbon.C1Ribbon();
            this._ribbonApplicationMenu = new C1.Win.C1Ribbon.RibbonApplicationMenu();
            this.ExitButton = new C1.Win.C1Ribbon.RibbonButton();
            this._rbnBtnZenneliaConfig = new C1.Win.C1Ribbon.RibbonButton();
            this.ribbonSeparator1 = new C1.Win.C1Ribbon.RibbonSeparator();
            this._toggleBtnSymbol = new C1.Win.C1Ribbon.RibbonToggleButton();
            this._toggleBtnDetail = new C1.Win.C1Ribbon.RibbonToggleButton();
            this._ribbonConfigToolBar = new C1.Win.C1Ribbon.RibbonConfigToolBar();
            this._rbnLblLanguage = new C1.Win.C1Ribbon.RibbonLabel();
            this._rbnComboLanguages = new C1.Win.C1Ribbon.RibbonComboBox();
            this._rbnSplitStartApp = new C1.Win.C1Ribbon.RibbonSplitButton();
            this._rbnTglMyDesktopIcon = new C1.Win.C1Ribbon.RibbonToggleButton();
            this._rbnTglConfig = new C1.Win.C1Ribbon.RibbonToggleButton();
            this._rbnSeparator2 = new C1.Win.C1Ribbon.RibbonSeparator();
            this._rbnSplitInfo = new C1.Win.C1Ribbon.RibbonSplitButton();
            this._rbnBtnZenneliaHome = new C1.Win.C1Ribbon.RibbonButton();
            this._rbnBtnSSV = new C1.Win.C1Ribbon.RibbonButton();
            this._rbnBtnInstall = new C1.Win.C1Ribbon.RibbonButton();
            this._rbnSepInfo1 = new C1.Win.C1Ribbon.RibbonSeparator();
            this._rbnBtnSendMail = new C1.Win.C1Ribbon.RibbonButton();
            this._rbnSepInfo2 = new C1.Win.C1Ribbon.RibbonSeparator();
            this._rbnBtnAbout = new C1.Win.C1Ribbon.RibbonButton();
            this._ribbonQat = new C1.Win.C1Ribbon.RibbonQat();
            this._contextMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            this._menuItemView = new System.Windows.Forms.ToolStripMenuItem();
            this._menuItemViewDetail = new System.Windows.Forms.ToolStripMenuItem();
            this._menuItemViewSymbol = new System.Windows.Forms.ToolStripMenuItem();
            this._separator1 = new System.Windows.Forms.ToolStripSeparator();
            this._menuItemInfo = new System.Windows.Forms.ToolStripMenuItem();
            this._menuItemProgHelp = new System.Windows.Forms.ToolStripMenuItem();
            this._separator2 = new System.Windows.Forms.ToolStripSeparator();
            this._menuItemShortCut = new System.Windows.Forms.ToolStripMenuItem();
            this._separator3 = new System.Windows.Forms.ToolStripSeparator();
            this._menuItemProperty = new System.Windows.Forms.ToolStripMenuItem();
            this._statusBar = new C1.Win.C1Ribbon.C1StatusBar();
            this._rbnLblTime = new C1.Win.C1Ribbon.RibbonLabel();
            this._rbnBtnClose = new C1.Win.C1Ribbon.RibbonButton();
            this._splitContainer = new System.Windows.Forms.SplitContainer();
            this._panelGroups = new Zennelia.UI.Controls.PanelGroups();
            this._panelProgram = new Zennelia.UI.Controls.PanelProgram();
            this._layoutManager = new Zennelia.Components.LayoutManager(this.components);
            this._timer = new System.Windows.Forms.Timer(this.components);
            this._lblAdmin = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this._ribbon)).BeginInit();
            this._contextMenu.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this._statusBar)).BeginInit();
            this._splitContainer.Panel1.SuspendLayout();
            this._splitContainer.Panel2.SuspendLayout();
            this._splitContainer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this._layoutManager)).BeginInit();
            this.SuspendLayout();
            // 
            // _ribbon
            // 
            this._ribbon.ApplicationMenuHolder = this._ribbonApplicationMenu;
            this._ribbon.ConfigToolBarHolder = this._ribbonConfigToolBar;
            this._ribbon.Name = "_ribbon";
            this._ribbon.QatHolder = this._ribbonQat;
            // 
            // _ribbonApplicationMenu
            // 
            this._ribbonApplicationMenu.BottomPaneItems.Add(this.ExitButton);
            resources.ApplyResources(this._ribbonApplicationMenu, "_ribbonApplicationMenu");
            this._ribbonApplicationMenu.LargeImage = global::GalnoRio.Properties.Resources.Zennelia_Logo_32;
            this._ribbonApplicationMenu.LeftPaneItems.Add(this._rbnBtnZenneliaConfig);
            this._ribbonApplicationMenu.LeftPaneItems.Add(this.ribbonSeparator1);
            this._ribbonApplicationMenu.LeftPaneItems.Add(this._toggleBtnSymbol);
            this._ribbonApplicationMenu.LeftPaneItems.Add(this._toggleBtnDetail);
            this._ribbonApplicationMenu.Name = "_ribbonApplicationMenu";
            // 
            // ExitButton
            // 
            this.ExitButton.Name = "ExitButton";
            this.ExitButton.SmallImage = ((System.Drawing.Image)(resources.GetObject("ExitButton.SmallImage")));
            resources.ApplyResources(this.ExitButton, "ExitButton");
            this.ExitButton.Click += new System.EventHandler(this.ExitButton_Click);
            // 
            // _rbnBtnZenneliaConfig
            // 
            this._rbnBtnZenneliaConfig.LargeImage = global::GalnoRio.Properties.Resources.Zennelia_Logo_32;
            this._rbnBtnZenneliaConfig.Name = "_rbnBtnZenneliaConfig";
            resources.ApplyResources(this._rbnBtnZenneliaConfig, "_rbnBtnZenneliaConfig");
            this._rbnBtnZenneliaConfig.Click += new System.EventHandler(this._rbnBtnZenneliaConfig_Click);
            // 
            // ribbonSeparator1
            // 
            this.ribbonSeparator1.Name = "ribbonSeparator1";
            // 
            // _toggleBtnSymbol
            // 
            this._toggleBtnSymbol.LargeImage = ((System.Drawing.Image)(resources.GetObject("_toggleBtnSymbol.LargeImage")));
            this._toggleBtnSymbol.Name = "_toggleBtnSymbol";
            this._toggleBtnSymbol.SmallImage = ((System.Drawing.Image)(resources.GetObject("_toggleBtnSymbol.SmallImage")));
            resources.ApplyResources(this._toggleBtnSymbol, "_toggleBtnSymbol");
            this._toggleBtnSymbol.Click += new System.EventHandler(this._toggleBtnSymbol_Click);
            // 
            // _toggleBtnDetail
            // 
            this._toggleBtnDetail.LargeImage = ((System.Drawing.Image)(resources.GetObject("_toggleBtnDetail.LargeImage")));
            this._toggleBtnDetail.Name = "_toggleBtnDetail";
            this._toggleBtnDetail.SmallImage = ((System.Drawing.Image)(resources.GetObject("_toggleBtnDetail.SmallImage")));
            resources.ApplyResources(this._toggleBtnDetail, "_toggleBtnDetail");
            this._toggleBtnDetail.Click += new System.EventHandler(this._toggleBtnDetail_Click);
            // 
            // _ribbonConfigToolBar
            // 
            this._ribbonConfigToolBar.Items.Add(this._rbnLblLanguage);
            this._ribbonConfigToolBar.Items.Add(this._rbnComboLanguages);
            this._ribbonConfigToolBar.Items.Add(this._rbnSplitStartApp);
            this._ribbonConfigToolBar.Items.Add(this._rbnSeparator2);
            this._ribbonConfigToolBar.Items.Add(this._rbnSplitInfo);
            this._ribbonConfigToolBar.Name = "_ribbonConfigToolBar";
            // 
            // _rbnLblLanguage
            // 
            this._rbnLblLanguage.Name = "_rbnLblLanguage";
            resources.ApplyResources(this._rbnLblLanguage, "_rbnLblLanguage");
            // 
            // _rbnComboLanguages
            // 
            this._rbnComboLanguages.Name = "_rbnComboLanguages";
            resources.ApplyResources(this._rbnComboLanguages, "_rbnComboLanguages");
            this._rbnComboLanguages.SelectedIndexChanged += new System.EventHandler(this._rbnComboLanguages_SelectedIndexChanged);
            // 
            // _rbnSplitStartApp
            // 
            this._rbnSplitStartApp.DropDownItems.Add(this._rbnTglMyDesktopIcon);
            this._rbnSplitStartApp.DropDownItems.Add(this._rbnTglConfig);
            this._rbnSplitStartApp.Name = "_rbnSplitStartApp";
            this._rbnSplitStartApp.SmallImage = global::GalnoRio.Properties.Resources.FLExplorer16;
            resources.ApplyResources(this._rbnSplitStartApp, "_rbnSplitStartApp");
            this._rbnSplitStartApp.DropDown += new System.EventHandler(this._rbnSplitStartApp_DropDown);
            this._rbnSplitStartApp.Click += new System.EventHandler(this._rbnSplitStartApp_Click);
            // 
            // _rbnTglMyDesktopIcon
            // 
            this._rbnTglMyDesktopIcon.Name = "_rbnTglMyDesktopIcon";
            resources.ApplyResources(this._rbnTglMyDesktopIcon, "_rbnTglMyDesktopIcon");
            this._rbnTglMyDesktopIcon.PressedChanged += new System.EventHandler(this._rbnTglMyDesktopIcon_PressedChanged);
            // 
            // _rbnTglConfig
            // 
            this._rbnTglConfig.Name = "_rbnTglConfig";
            resources.ApplyResources(this._rbnTglConfig, "_rbnTglConfig");
            this._rbnTglConfig.PressedChanged += new System.EventHandler(this._rbnTglConfig_PressedChanged);
            // 
            // _rbnSeparator2
            // 
            this._rbnSeparator2.Name = "_rbnSeparator2";
            // 
            // _rbnSplitInfo
            // 
            this._rbnSplitInfo.DropDownItems.Add(this._rbnBtnZenneliaHome);
            this._rbnSplitInfo.DropDownItems.Add(this._rbnBtnSSV);
            this._rbnSplitInfo.DropDownItems.Add(this._rbnBtnInstall);
            this._rbnSplitInfo.DropDownItems.Add(this._rbnSepInfo1);
            this._rbnSplitInfo.DropDownItems.Add(this._rbnBtnSendMail);
            this._rbnSplitInfo.DropDownItems.Add(this._rbnSepInfo2);
            this._rbnSplitInfo.DropDownItems.Add(this._rbnBtnAbout);
            this._rbnSplitInfo.Name = "_rbnSplitInfo";
            resources.ApplyResources(this._rbnSplitInfo, "_rbnSplitInfo");
            this._rbnSplitInfo.DropDown += new System.EventHandler(this._rbnSplitInfo_DropDown);
            // 
            // _rbnBtnZenneliaHome
            // 
            this._rbnBtnZenneliaHome.Name = "_rbnBtnZenneliaHome";
            this._rbnBtnZenneliaHome.SmallImage = ((System.Drawing.Image)(resources.GetObject("_rbnBtnZenneliaHome.SmallImage")));
            resources.ApplyResources(this._rbnBtnZenneliaHome, "_rbnBtnZenneliaHome");
            this._rbnBtnZenneliaHome.Click += new System.EventHandler(this._rbnBtnZenneliaHome_Click);
            // 
            // _rbnBtnSSV
            // 
            this._rbnBtnSSV.Name = "_rbnBtnSSV";
            this._rbnBtnSSV.SmallImage = ((System.Drawing.Image)(resources.GetObject("_rbnBtnSSV.SmallImage")));
            resources.ApplyResources(this._rbnBtnSSV, "_rbnBtnSSV");
            this._rbnBtnSSV.Click += new System.EventHandler(this._rbnBtnSSV_Click);
            // 
            // _rbnBtnInstall
            // 
            this._rbnBtnInstall.Name = "_rbnBtnInstall";
            this._rbnBtnInstall.SmallImage = ((System.Drawing.Image)(resources.GetObject("_rbnBtnInstall.SmallImage")));
            resources.ApplyResources(this._rbnBtnInstall, "_rbnBtnInstall");
            this._rbnBtnInstall.Click += new System.EventHandler(this._rbnBtnInstall_Click);
            // 
            // _rbnSepInfo1
            // 
            this._rbnSepInfo1.Name = "_rbnSepInfo1";
            // 
            // _rbnBtnSendMail
            // 
            this._rbnBtnSendMail.Name = "_rbnBtnSendMail";
            this._rbnBtnSendMail.SmallImage = ((System.Drawing.Image)(resources.GetObject("_rbnBtnSendMail.SmallImage")));
            resources.ApplyResources(this._rbnBtnSendMail, "_rbnBtnSendMail");
            this._rbnBtnSendMail.Click += new System.EventHandler(this._rbnBtnSendMail_Click);
            // 
            // _rbnSepInfo2
            // 
            this._rbnSepInfo2.Name = "_rbnSepInfo2";
            // 
            // _rbnBtnAbout
            // 
            this._rbnBtnAbout.Name = "_rbnBtnAbout";
            this._rbnBtnAbout.SmallImage = ((System.Drawing.Image)(resources.GetObject("_rbnBtnAbout.SmallImage")));
            resources.ApplyResources(this._rbnBtnAbout, "_rbnBtnAbout");
            this._rbnBtnAbout.Click += new System.EventHandler(this._rbnBtnAbout_Click);
            // 
            // _ribbonQat
            // 
            this._ribbonQat.ItemLinks.Add(this._toggleBtnSymbol);
            this._ribbonQat.ItemLinks.Add(this._toggleBtnDetail);
            this._ribbonQat.Name = "_ribbonQat";
            // 
            // _contextMenu
            // 
            this._contextMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this._menuItemView,
            this._separator1,
            this._menuItemInfo,
            this._menuItemProgHelp,
            this._separator2,
            this._menuItemShortCut,
            this._separator3,
            this._menuItemProperty});
            this._contextMenu.Name = "_contextMenu";
            resources.ApplyResources(this._contextMenu, "_contextMenu");
            this._contextMenu.Opening += new System.ComponentModel.CancelEventHandler(this._contextMenu_Opening);
            // 
            // _menuItemView
            // 
            this._menuItemView.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this._menuItemViewDetail,
            this._menuItemViewSymbol});
            this._menuItemView.Name = "_menuItemView";
            resources.ApplyResources(this._menuItemView, "_menuItemView");
            // 
            // _menuItemViewDetail
            // 
            this._menuItemViewDetail.Name = "_menuItemViewDetail";
            resources.ApplyResources(this._menuItemViewDetail, "_menuItemViewDetail");
            this._menuItemViewDetail.Click += new System.EventHandler(this._menuItemViewDetail_Click);
            // 
            // _menuItemViewSymbol
            // 
            this._menuItemViewSymbol.Name = "_menuItemViewSymbol";
            resources.ApplyResources(this._menuItemViewSymbol, "_menuItemViewSymbol");
            this._menuItemViewSymbol.Click += new System.EventHandler(this._menuItemViewSymbol_Click);
            // 
            // _separator1
            // 
            this._separator1.Name = "_separator1";
            resources.ApplyResources(this._separator1, "_separator1");
            // 
            // _menuItemInfo
            // 
            this._menuItemInfo.Name = "_menuItemInfo";
            resources.ApplyResources(this._menuItemInfo, "_menuItemInfo");
            this._menuItemInfo.Click += new System.EventHandler(this._menuItemInfo_Click);
            // 
            // _menuItemProgHelp
            // 
            this._menuItemProgHelp.Name = "_menuItemProgHelp";
            resources.ApplyResources(this._menuItemProgHelp, "_menuItemProgHelp");
            this._menuItemProgHelp.Click += new System.EventHandler(this._menuItemProgHelp_Click);
            // 
            // _separator2
            // 
            this._separator2.Name = "_separator2";
            resources.ApplyResources(this._separator2, "_separator2");
            // 
            // _menuItemShortCut
            // 
            this._menuItemShortCut.Name = "_menuItemShortCut";
            resources.ApplyResources(this._menuItemShortCut, "_menuItemShortCut");
            this._menuItemShortCut.Click += new System.EventHandler(this._menuItemShortCut_Click);
            // 
            // _separator3
            // 
            this._separator3.Name = "_separator3";
            resources.ApplyResources(this._separator3, "_separator3");
            // 
            // _menuItemProperty
            // 
            this._menuItemProperty.Name = "_menuItemProperty";
            resources.ApplyResources(this._menuItemProperty, "_menuItemProperty");
            this._menuItemProperty.Click += new System.EventHandler(this._menuItemProperty_Click);
            // 
            // _statusBar
            // 
            this._statusBar.LeftPaneItems.Add(this._rbnLblTime);
            this._statusBar.Name = "_statusBar";
            this._statusBar.RightPaneItems.Add(this._rbnBtnClose);
            resources.ApplyResources(this._statusBar, "_statusBar");
            // 
            // _rbnLblTime
            // 
            this._rbnLblTime.Name = "_rbnLblTime";
            resources.ApplyResources(this._rbnLblTime, "_rbnLblTime");
            // 
            // _rbnBtnClose
            // 
            this._rbnBtnClose.Name = "_rbnBtnClose";
            resources.ApplyResources(this._rbnBtnClose, "_rbnBtnClose");
            this._rbnBtnClose.Click += new System.EventHandler(this._rbnBtnClose_Click);
            // 
            // _splitContainer
            // 
            resources.ApplyResources(this._splitContainer, "_splitContainer");
            this._splitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1;
            this._splitContainer.Name = "_splitContainer";
            // 
            // _splitContainer.Panel1
            // 
            this._splitContainer.Panel1.Controls.Add(this._panelGroups);
            // 
            // _splitContainer.Panel2
            // 
            this._splitContainer.Panel2.Controls.Add(this._panelProgram);
            this._splitContainer.TabStop = false;
            // 
            // _panelGroups
            // 
            resources.ApplyResources(this._panelGroups, "_panelGroups");
            this._panelGroups.Name = "_panelGroups";
            this._layoutManager.SetRestoreSpecific(this._panelGroups, true);
            this._panelGroups.ShowServiceGroups = false;
            this._panelGroups.SelectionChanged += new Zennelia.Events.ObjectEvent<Zennelia.Common.PrgGroup>(this._panelGroups_SelectionChanged);
            // 
            // _panelProgram
            // 
            this._panelProgram.ContextMenuStrip = this._contextMenu;
            resources.ApplyResources(this._panelProgram, "_panelProgram");
            this._panelProgram.Name = "_panelProgram";
            this._layoutManager.SetRestoreSpecific(this._panelProgram, true);
            this._panelProgram.ViewMode = System.Windows.Forms.View.Details;
            this._panelProgram.ContextUpdate += new System.EventHandler(this._panelProgram_ContextUpdate);
            this._panelProgram.ProgramSelected += new System.EventHandler(this._panelProgram_ProgramSelected);
            // 
            // _layoutManager
            // 
            this._layoutManager.Parent = this;
            // 
            // _timer
            // 
            this._timer.Tick += new System.EventHandler(this._timer_Tick);
            // 
            // _lblAdmin
            // 
            resources.ApplyResources(this._lblAdmin, "_lblAdmin");
            this._lblAdmin.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(191)))), ((int)(((byte)(219)))), ((int)(((byte)(255)))));
            this._lblAdmin.ForeColor = System.Drawing.Color.DarkBlue;
            this._lblAdmin.Name = "_lblAdmin";
            // 
            // $this
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this._splitContainer);
            this.Controls.Add(this._statusBar);
            this.Controls.Add(this._ribbon);
            this.Controls.Add(this._lblAdmin);
            settings1.QatBelowRibbon = false;
            settings1.RecentDocuments = null;
            settings1.SettingsKey = "";
            settings1.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2007Blue;
            this.DataBindings.Add(new System.Windows.Forms.Binding("VisualStyle", settings1, "VisualStyle", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.Name = "MainFrame";
            this._layoutManager.SetRestoreLocation(this, true);
            this._layoutManager.SetRestoreSpecific(this, true);
            this.Load += new System.EventHandler(this.MainFrame_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.MainFrame_FormClosed);
            ((System.ComponentModel.ISupportInitialize)(this._ribbon)).EndInit();
            this._contextMenu.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this._statusBar)).EndInit();
            this._splitContainer.Panel1.ResumeLayout(false);
            this._splitContainer.Panel2.ResumeLayout(false);
            this._splitContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this._layoutManager)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion

        #endregion
    }
}
