/*
 * Shows an FLProgram's properties as name/value rows in a two-column list without headers.
 * Assigning Program clears the list and fills it again. The status row is derived from IsZennelia
 * and Environment.IsDemo, and the creation and change dates appear only when the program file
 * exists. The one OK button is both the accept and the cancel button, and both paths return
 * DialogResult.OK.
 */
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using C1.Win.C1Ribbon;
using Zennelia.Common;

namespace Zennelia.UI.Dialogs
{
    /// <summary>
    /// Eigenschaften eines Programms aus der Programmliste: Name, Beschreibung, Gruppe, Datei, Version und Status
    /// </summary>
    public class ProgramProperty : FLRibbonForm
    {
        private FLProgram _program;
        private ListView _listProperty;
        private ColumnHeader _columnName;
        private ColumnHeader _columnValue;
        private C1StatusBar _statusBar;
        private RibbonButton _rbnBtnOK;

        public ProgramProperty()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Das Programm, dessen Eigenschaften gezeigt werden
        /// </summary>
        public FLProgram Program
        {
            get { return _program; }
            set
            {
                // A null value is stored but leaves the title and rows of the previous program in
                // place.
                _program = value;
                if (_program != null)
                    AssignProgram(_program);
            }
        }

        private void AssignProgram(FLProgram program)
        {
            // The list is cleared first so that assigning another program replaces the rows
            // instead of appending them.
            _listProperty.Items.Clear();
            Text = "Eigenschaften - " + program.Name;
            AddLine("Name", program.Name);
            AddLine("Beschreibung", program.Description);
            AddLine("Gruppe", program.Group);
            AddLine("Datei", program.FileName);
            AddLine("Argumente", program.Arguments);
            AddLine("Arbeitsverzeichnis", program.WorkingDirectory);
            AddLine("Version", program.Version);
            // A program that is not a Zennelia program shows "Fremdprogramm" whatever the demo
            // state is; otherwise the row shows "Demo" or "gekauft".
            AddLine("Status", !program.IsZennelia ? "Fremdprogramm" : (Environment.IsDemo ? "Demo" : "gekauft"));
            // A relative FileName is resolved against the current directory; a missing file just
            // omits the two date rows.
            FileInfo fileInfo = new FileInfo(program.FileName);
            if (fileInfo.Exists)
            {
                AddLine("Erstellt", fileInfo.CreationTime.ToLongDateString());
                AddLine("Geändert", fileInfo.LastWriteTime.ToLongDateString());
            }
        }

        private void AddLine(string name, string value)
        {
            ListViewItem item = _listProperty.Items.Add(name);
            // A null value becomes an empty cell, so every row still has its second column.
            item.SubItems.Add(value ?? "");
        }

        private void InitializeComponent()
        {
            this._listProperty = new ListView();
            this._columnName = new ColumnHeader();
            this._columnValue = new ColumnHeader();
            this._statusBar = new C1StatusBar();
            this._rbnBtnOK = new RibbonButton();
            ((System.ComponentModel.ISupportInitialize)(this._statusBar)).BeginInit();
            this.SuspendLayout();
            // 
            // _listProperty
            // 
            this._listProperty.Columns.AddRange(new ColumnHeader[] { this._columnName, this._columnValue });
            this._listProperty.Dock = DockStyle.Fill;
            this._listProperty.FullRowSelect = true;
            this._listProperty.HeaderStyle = ColumnHeaderStyle.None;
            this._listProperty.Name = "_listProperty";
            this._listProperty.View = View.Details;
            this._columnName.Width = 140;
            this._columnValue.Width = 330;
            // 
            // _statusBar
            // 
            this._statusBar.Name = "_statusBar";
            this._statusBar.RightPaneItems.Add(this._rbnBtnOK);
            this._rbnBtnOK.Name = "_rbnBtnOK";
            this._rbnBtnOK.Text = "  OK  ";
            // 
            // ProgramProperty
            // 
            this.ClientSize = new Size(480, 260);
            this.Controls.Add(this._listProperty);
            this.Controls.Add(this._statusBar);
            this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
            this.KeyPreview = true;
            this.Name = "ProgramProperty";
            this.RbnAcceptButton = this._rbnBtnOK;
            this.RbnCancelButton = this._rbnBtnOK;
            this.RbnCancelResult = DialogResult.OK;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            ((System.ComponentModel.ISupportInitialize)(this._statusBar)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
