/*
 * Builds a fixed-size info dialog listing the program, version, client name, client number with
 * license count, SSV flag and internal name, plus the operating system when asked. Each value goes
 * into its own two-column row of a ListView whose header is hidden. The OK button is both accept
 * and cancel button, so Enter and Escape both close the dialog with OK.
 */
using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;

namespace GalnoRio
{
    /// <summary>
    /// Info-Dialog: Programm, Version, Lizenznehmer und Lizenzen
    /// </summary>
    public class ProgramInfo : Form
    {
        private ListView _listProperty;
        private ColumnHeader _columnName;
        private ColumnHeader _columnValue;
        private Button _btnOK;

        /// <param name="nameIntern">interner Kurzname des Programms</param>
        /// <param name="programName">Bezeichnung des Programms</param>
        /// <param name="showSystem">auch das Betriebssystem anzeigen</param>
        public ProgramInfo(string nameIntern, string programName, bool showSystem)
        {
            // Must run before the AddLine calls, because it creates the list they add to.
            InitializeComponent();

            Text = "Info - " + programName;
            // GetEntryAssembly is null when no managed executable started the process; the version
            // of the assembly holding this class is shown then.
            Version version = Assembly.GetEntryAssembly() != null ? Assembly.GetEntryAssembly().GetName().Version
                                                                   : Assembly.GetExecutingAssembly().GetName().Version;
            AddLine("Programm", programName);
            AddLine("Version", version.ToString());
            AddLine("Kundenname", Zennelia.Environment.ClientName);
            // The number and the license count share one value cell, joined by a comma and two
            // spaces.
            AddLine("Kundennummer", Zennelia.Environment.ClientNumber + ",  " + Zennelia.Environment.CountLicenses + " Lizenz(en)");
            AddLine("SSV-Kunde", Zennelia.Environment.IsSSV ? "Ja" : "Nein");
            AddLine("Interner Name", nameIntern);
            if (showSystem)
                AddLine("System", Zennelia.Environment.CurrentOSName());
        }

        private void AddLine(string name, string value)
        {
            // The name fills the first column and the subitem fills the second.
            ListViewItem item = _listProperty.Items.Add(name);
            item.SubItems.Add(value);
        }

        private void InitializeComponent()
        {
            this._listProperty = new ListView();
            this._columnName = new ColumnHeader();
            this._columnValue = new ColumnHeader();
            this._btnOK = new Button();
            this.SuspendLayout();
            // 
            // _listProperty
            // 
            this._listProperty.Columns.AddRange(new ColumnHeader[] { this._columnName, this._columnValue });
            this._listProperty.FullRowSelect = true;
            this._listProperty.HeaderStyle = ColumnHeaderStyle.None;
            this._listProperty.Location = new Point(12, 12);
            this._listProperty.Name = "_listProperty";
            this._listProperty.Size = new Size(396, 160);
            this._listProperty.View = View.Details;
            this._columnName.Width = 130;
            this._columnValue.Width = 260;
            // 
            // _btnOK
            // 
            this._btnOK.DialogResult = DialogResult.OK;
            this._btnOK.Location = new Point(318, 182);
            this._btnOK.Name = "_btnOK";
            this._btnOK.Size = new Size(90, 26);
            this._btnOK.Text = "OK";
            // 
            // ProgramInfo
            // 
            this.AcceptButton = this._btnOK;
            this.CancelButton = this._btnOK;
            this.ClientSize = new Size(420, 220);
            this.Controls.Add(this._listProperty);
            this.Controls.Add(this._btnOK);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "ProgramInfo";
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.ResumeLayout(false);
        }
    }
}
