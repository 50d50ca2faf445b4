/*
 * Shows a dialog of installation extras. The constructor fills both language lists from
 * `Languages`. The caller sets `FIREBIRD`, then calls `SetValues` to preload the controls, shows
 * the dialog, and reads the choices back through `GetValues`. The two database radio buttons keep
 * each other opposite through their change handlers. Pressing Return in the server box runs
 * `CheckServer`, which writes into the message list, and its result enables or disables the
 * install button.
 */
using System;
using System.Windows.Forms;

namespace JALDERO.Install.PreInstall
{
    public partial class ExtrasDlg : C1.Win.C1Ribbon.C1RibbonForm
    {
        /// <summary>
        /// Holds the language table. Combo box index i always refers to entry i of this table,
        /// because both lists are filled from it in the same order.
        /// </summary>
        private Languages _lg = new Languages();

        public ExtrasDlg()
        {
            this.InitializeComponent();
            //
            // Languages
            //
            this._lg.Read();
            // The lists are cleared so that only the names read from the table stay, in table
            // order.
            this._cbLanguageScr.Items.Clear();
            this._cbLanguageOut.Items.Clear();

            for (int i = 0; i < this._lg.Count(); i++)
            {
                this._cbLanguageScr.Items.Add(this._lg.Get(i).LONG);
                this._cbLanguageOut.Items.Add(this._lg.Get(i).LONG);
            }

        }

        /// <summary>
        /// Read only by `SetValues`, so it must be set before that call to take effect.
        /// </summary>
        private bool _Firebird = true;
        public bool FIREBIRD { set { _Firebird = value; } }

        public string SERVERNAME { get { return _txtServer.Text; } }


        /// <summary>
        /// Selects each language by matching its LCID against the table. When no LCID matches, it
        /// falls back to the first entry, if any.
        /// </summary>
        public void SetValues(int InLcid, int OutLcid, bool server, string name, bool update, bool tmpDel)
        {
            //
            // Sprachen
            //
            for (int i = 0; i < this._lg.Count(); i++)
            {
                Language lg = this._lg.Get(i);
                if (lg.LCID == InLcid) this._cbLanguageScr.SelectedItem = lg.LONG;
                if (lg.LCID == OutLcid) this._cbLanguageOut.SelectedItem = lg.LONG;
            }
            if (this._cbLanguageScr.SelectedIndex < 0 && this._cbLanguageScr.Items.Count > 0) this._cbLanguageScr.SelectedIndex = 0;
            if (this._cbLanguageOut.SelectedIndex < 0 && this._cbLanguageOut.Items.Count > 0) this._cbLanguageOut.SelectedIndex = 0;
            //
            // FireBird
            //
            if (!this._Firebird)
            {
                // Without Firebird, the first radio button is forced on and both buttons are
                // locked, so `GetValues` reports no server and an empty name.
                this._rbFireBird1.Checked = true;
                this._rbFireBird1.Enabled = false;
                this._rbFireBird2.Enabled = false;
                this._txtServer.Text = "";
            }
            else
            {
                // Setting the second button fires its handler, which sets the first one to the
                // opposite value and shows or hides the server box.
                this._rbFireBird2.Checked = server;
                this._txtServer.Text = name;
            }
            //
            // Update
            //
            this._rb_Upgrade.Checked = update;
            // Set explicitly, because only `_rb_Upgrade` has a handler that mirrors the other
            // button.
            this._rb_Substitute.Checked = !update;

            this._chB_CleanUp.Checked = tmpDel;

            // Old check output is cleared. The list is shown again, because leaving it hides it.
            this._lbMsgBox.Items.Clear();
            this._lbMsgBox.Visible = true;
        }

        public void GetValues(out int InLcid, out int OutLcid, out bool server, out string name, out bool update, out bool tmpDel)
        {
            // Turns the selected index back into an LCID through the shared table. This relies on
            // the lists still holding the table's order.
            InLcid = this._lg.Get(this._cbLanguageScr.SelectedIndex).LCID;
            OutLcid = this._lg.Get(this._cbLanguageOut.SelectedIndex).LCID;

            server = this._rbFireBird2.Checked; 

            // A server name is returned only when the second database option is chosen; otherwise
            // the name is empty.
            if (server == true) name = this._txtServer.Text;
            else name = "";

            update = this._rb_Upgrade.Checked;

            tmpDel = this._chB_CleanUp.Checked;
        }

        private void _cbLanguageScr_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Moves a cleared selection back to the first entry, so `GetValues` never looks up a
            // negative index.
            if (this._cbLanguageScr.SelectedIndex < 0) this._cbLanguageScr.SelectedIndex = 0;
        }

        private void _cbLanguageOut_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (this._cbLanguageOut.SelectedIndex < 0) this._cbLanguageOut.SelectedIndex = 0;
        }

        private void _rbFireBird1_CheckedChanged(object sender, EventArgs e)
        {
            // Each radio handler sets the other button to the negation of its own. The other
            // handler then finds the values already consistent, so the two stay opposite.
            this._rbFireBird2.Checked = !this._rbFireBird1.Checked;
            this._txtServer.Enabled = this._rbFireBird2.Checked;
            if (this._rbFireBird1.Checked)
            {
                // Choosing the first option drops earlier server messages and re-enables install,
                // which a failed server check may have disabled.
                _lbMsgBox.Items.Clear();
                _sbInstall.Enabled = true;
            }
        }

        private void _rbFireBird2_CheckedChanged(object sender, EventArgs e)
        {
            this._rbFireBird1.Checked = !this._rbFireBird2.Checked;
            this._txtServer.Enabled = this._rbFireBird2.Checked;
            this._txtServer.Visible = this._rbFireBird2.Checked;
            this._txtServer.Focus();
        }

        private void _lbMsgBox_Leave(object sender, EventArgs e)
        {
            // The message list is hidden once it loses focus.
            this._lbMsgBox.Visible = false;
        }

        private void _rb_Upgrade_CheckedChanged(object sender, EventArgs e)
        {
            this._rb_Substitute.Checked = !this._rb_Upgrade.Checked;
        }

        private void _sbInstall_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        private void _sbESC_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }

        private void _txtServer_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == System.Windows.Forms.Keys.Return)
            {
                Cursor cr = this.Cursor;
                this.Cursor = Cursors.WaitCursor;
                this._lbMsgBox.Items.Clear();
                this._lbMsgBox.Visible = true;
                // Shows a wait cursor while `CheckServer` writes its messages into the list. A
                // return of 1 enables install; any other value disables it.
                int retc = TorleLix.Zugriff.CheckServer(this._lbMsgBox, this._txtServer.Text);
                this.Cursor = cr;
                //
                if (retc == 1) this._sbInstall.Enabled = true;
                else this._sbInstall.Enabled = false;
                //
                this.panel1.Select();
            }
        }

        private void _esc_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
            this.Close(); 
        }

        private void ExtrasDlg_KeyDown(object sender, KeyEventArgs e)
        {
            // Escape cancels and closes the dialog, the same as the status bar's cancel button.
            if (e.KeyCode == System.Windows.Forms.Keys.Escape) { this.DialogResult = DialogResult.Cancel; this.Close(); }
        }

    }
}
