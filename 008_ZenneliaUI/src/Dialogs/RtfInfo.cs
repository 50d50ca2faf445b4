/*
 * Shows a module's info or help text either in a read-only RichTextBox or in a WebBrowser.
 * LoadInfo strips the extension from the given path and keeps the base in _fileName, so the ribbon
 * toggle can switch between base.rtf and base.html. The toggle appears only when both files exist.
 * LoadRTF shows a single RTF file with the toggle hidden.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.IO;
using C1.Win.C1Ribbon;
using Zennelia.UI.Components;
using Zennelia.UI.Controls;
using Zennelia.Components;

namespace Zennelia.UI.Dialogs {
    /// <summary>
    /// Klasse, die das RTF-Info-Fenster verwaltet
    /// </summary>
    public class RtfInfo : FLRibbonForm {
        /// <summary>
        /// Caption set by the designer; ProgramName appends to it.
        /// </summary>
        private string _title;
        /// <summary>
        /// Path without extension of the last info file. It stays null until LoadInfo finds a file,
        /// and while it is null ToggleArchiv loads nothing.
        /// </summary>
        private string _fileName;
        private System.ComponentModel.IContainer components;
        private StyleManager _styleManager;
        private StatusProgressBar _statusBar;
        private RichTextBox _rtfBox;
        private RibbonSeparator _rbnSeparator1;
        private RibbonButton _rbnBtnEnd;
        private WebBrowser _webBrowser;
        /// <summary>
        /// Pressed selects the RTF view; released selects the HTML view.
        /// </summary>
        private RibbonToggleButton _rbnTglArchive;

        public RtfInfo() {
            InitializeComponent();
            // _fileName is still null here, so this call loads nothing.
            ToggleArchiv();
            _title = this.Text;
            _fileName = null;
        }

        /// <summary>
        /// einfach ein RTF-Dokument laden
        /// für Hilfe-Dateien
        /// </summary>
        /// <param name="fileName">
        /// Pfad und Dateiname
        /// </param>
        /// <returns>
        /// wenn Datei gefunden wurde
        /// </returns>
        public bool LoadRTF(string fileName) {
            bool result = false;
            _rbnTglArchive.Visible = false;
            _rtfBox.Visible = true;
            _webBrowser.Visible = false;
            
            // The views are switched before the check, so a missing file still leaves the RTF view
            // showing and returns false.
            if (File.Exists(fileName)) {
                _rtfBox.LoadFile(fileName);
                result = true;
            }
            return result;
        }

        /// <summary>
        /// lädt eine Info-Datei
        /// dabei wird implizit die RTF-Datei geladen,
        /// wenn eine HTML-Datei gefunden wird, wird die Schaltfläche zur Umschaltung angezeigt
        /// und die HTML auf default gesetzt
        /// </summary>
        /// <param name="fileName">
        /// Pfad und Dateiname der Info-Datei eines bestimmten Moduls
        /// </param>
        /// <returns>
        /// wenn irgendeine Datei gefunden wurde
        /// </returns>
        public bool LoadInfo(string fileName) {
            bool result = false;
            if (File.Exists(fileName)) {
                // Example: "C:\help\mod.rtf" gives _fileName "C:\help\mod". If "C:\help\mod.html"
                // exists, the HTML file is shown instead, the toggle is released and it becomes
                // visible. For "mod.html", the toggle appears only if "mod.rtf" exists.
                bool fileNameIsHTML = fileName.EndsWith("html", StringComparison.OrdinalIgnoreCase);
                _rbnTglArchive.Pressed = !fileNameIsHTML;
                string directoryName = Path.GetDirectoryName(fileName);
                _fileName = Path.Combine(directoryName, Path.GetFileNameWithoutExtension(fileName));

                bool showHTML = fileNameIsHTML;
                bool controlVisible=!fileNameIsHTML;
                if (!fileNameIsHTML) {
                    showHTML = File.Exists(_fileName + ".html");
                    if (showHTML && fileName.EndsWith("rtf", StringComparison.OrdinalIgnoreCase)) {
                        fileName = _fileName + ".html";
                        _rbnTglArchive.Pressed = false;
                    }
                }
                else {
                    controlVisible = File.Exists(_fileName + ".rtf");
                }
                // Visible only when both variants exist: an RTF input needs its HTML twin, and an
                // HTML input needs its RTF twin.
                _rbnTglArchive.Visible = (controlVisible && showHTML);

                ShowInfo(fileName, showHTML);
                // Returns true whenever the given file exists, whichever view it ends up in.
                result= true;
            }
            return result;
        }

        /// <summary>
        /// Anzeigemethode des RichTextBox bzw WebBrowsers 
        /// </summary>
        /// <param name="showHTML">
        /// wenn eine HTML-Datei geladen wird , WebBrowser verwenden
        /// </param>
        private void ShowInfo(string fileName, bool showHTML) {
            // Exactly one of the two views is visible at any time.
            _rtfBox.Visible = !showHTML;
            _webBrowser.Visible = showHTML;
            
            if (showHTML) {
                _webBrowser.Navigate(fileName);
            }
            else {
                _rtfBox.LoadFile(fileName);
            }
        }

        public string ProgramName {
            set {
                // Built on the saved caption, so repeated calls replace the suffix instead of
                // adding another one.
                this.Text = _title + value;
            }
        }

        /// <summary>
        /// nur für die Schnittstellentreue, ohne Funktion
        /// </summary>
        public bool ShowButtonVisible {
            get {
                return false;
            }
            set {
            }
        }
        /// <summary>
        /// nur für die Schnittstellentreue, ohne Funktion
        /// </summary>
        public bool ShowAllways {
            get {
                return false;
            }
            set {
            }
        }
        /// <summary>
        /// RTF oder HTML Datei bei Button-Click
        /// </summary>
        private void ToggleArchiv() {
            bool showHTML;
            string extention;
            // Example: with _fileName "C:\help\mod", pressing the toggle shows "C:\help\mod.rtf"
            // and releasing it shows "C:\help\mod.html".
            if (_rbnTglArchive.Pressed) {
                showHTML = false;
                extention = ".rtf";
            }
            else {
                showHTML=true;
                extention = ".html";
            }
            // wenn das erste mal auf den Button geklickt wird, vorher die Info laden (beim click ist _filename noch null)
            if (_fileName != null) {
                ShowInfo(_fileName + extention, showHTML);
            }
        }

        /// <summary>
        /// schließt das Fenster
        /// </summary>
        private void _rbnBtnEnd_Click(object sender, EventArgs e) {
            this.Close();
        }

        /// <summary>
        /// RTF und Html-Datei schwenken
        /// </summary>
        private void _rbnTglArchive_PressedChanged(object sender, EventArgs e) {
            ToggleArchiv();
        }

        protected override void Dispose(bool disposing) {
            if (disposing && components != null) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Layout built by the designer. The StyleManager is added to components, so it is disposed
        /// with the form. Its Parent is set before the child controls are added; at runtime this
        /// hooks the form's ControlAdded event, so each later Controls.Add styles the control that
        /// was added. The manager's EndInit runs after all controls are in place and applies a
        /// differing shared ActualStyle to the finished form.
        /// </summary>
        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            Zennelia.UI.Components.StyleEngine styleEngine = new Zennelia.UI.Components.StyleEngine();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(RtfInfo));
            this._styleManager = new StyleManager(this.components);
            this._statusBar = new StatusProgressBar();
            this._rbnTglArchive = new RibbonToggleButton();
            this._rbnSeparator1 = new RibbonSeparator();
            this._rbnBtnEnd = new RibbonButton();
            this._rtfBox = new RichTextBox();
            this._webBrowser = new WebBrowser();
            ((System.ComponentModel.ISupportInitialize)(this._styleManager)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this._statusBar)).BeginInit();
            this.SuspendLayout();
            // 
            // _styleManager
            // 
            styleEngine.Style = Zennelia.Components.ZenneliaStyle.Noblesse;
            this._styleManager.Engine = styleEngine;
            this._styleManager.Parent = this;
            this._styleManager.Style = Zennelia.Components.ZenneliaStyle.Noblesse;
            // 
            // _statusBar
            // 
            this._statusBar.CloseAfterProcess = false;
            this._statusBar.DualProgress = true;
            this._statusBar.EnableESC = false;
            this._statusBar.InfoText = "";
            this._statusBar.Name = "_statusBar";
            this._statusBar.PartInfoText = "";
            this._statusBar.RightPaneItems.Add(this._rbnTglArchive);
            this._statusBar.RightPaneItems.Add(this._rbnSeparator1);
            this._statusBar.RightPaneItems.Add(this._rbnBtnEnd);
            this._statusBar.Title = null;
            this._statusBar.UserData = null;
            // 
            // _rbnTglArchive
            // 
            this._rbnTglArchive.Name = "_rbnTglArchive";
            resources.ApplyResources(this._rbnTglArchive, "_rbnTglArchive");
            this._rbnTglArchive.PressedChanged += new EventHandler(this._rbnTglArchive_PressedChanged);
            // 
            // _rbnSeparator1
            // 
            this._rbnSeparator1.Name = "_rbnSeparator1";
            // 
            // _rbnBtnEnd
            // 
            this._rbnBtnEnd.Name = "_rbnBtnEnd";
            resources.ApplyResources(this._rbnBtnEnd, "_rbnBtnEnd");
            this._rbnBtnEnd.Click += new EventHandler(this._rbnBtnEnd_Click);
            // 
            // _rtfBox
            // 
            this._rtfBox.BackColor = Color.Ivory;
            resources.ApplyResources(this._rtfBox, "_rtfBox");
            this._rtfBox.ForeColor = Color.SteelBlue;
            this._rtfBox.Name = "_rtfBox";
            this._rtfBox.ReadOnly = true;
            this._rtfBox.ShowSelectionMargin = true;
            // 
            // _webBrowser
            // 
            this._webBrowser.AllowWebBrowserDrop = false;
            resources.ApplyResources(this._webBrowser, "_webBrowser");
            this._webBrowser.MinimumSize = new Size(20, 20);
            this._webBrowser.Name = "_webBrowser";
            // 
            // RtfInfo
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = AutoScaleMode.Font;
            this.BackgroundColor = Color.AliceBlue;
            this.Controls.Add(this._rtfBox);
            this.Controls.Add(this._webBrowser);
            this.Controls.Add(this._statusBar);
            this.ForeColor = Color.DarkBlue;
            this.FormBorderStyle = FormBorderStyle.FixedSingle;
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "RtfInfo";
            this.ShowInTaskbar = false;
            ((System.ComponentModel.ISupportInitialize)(this._styleManager)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this._statusBar)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
