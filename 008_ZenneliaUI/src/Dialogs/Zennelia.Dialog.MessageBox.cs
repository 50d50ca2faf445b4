/*
 * Shows a modal message dialog with up to three status-bar buttons, an optional icon and an
 * optional check box whose state persists across dialogs. Each static Show overload builds a new
 * instance and configures it in a fixed order: check box, then buttons, then default button, then
 * icon, then layout. That order matters. PrepareDefaultButton reads the Tag values that
 * PrepareButtons assigns, and CalculateLayout reads the image chosen by PrepareIcon and the
 * check-box visibility set by SetCheckAll. The button click handlers turn each button's Tag into
 * the dialog's result.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using C1.Win.C1Ribbon;
using Zennelia.UI.Properties;

namespace Zennelia.UI.Dialogs
{
    public partial class MessageBox : FLRibbonForm
    {
        /// <summary>
        /// Chosen by PrepareIcon and read by CalculateLayout; it stays null when no icon is
        /// requested, which hides the picture box.
        /// </summary>
        Image _image = null;
        /// <summary>
        /// Decides whether CalculateLayout keeps room for the check box; taken from the designer
        /// state in the constructor and forced on by SetCheckAll.
        /// </summary>
        bool _checkVisible;
        /// <summary>
        /// Static and shared by every dialog, so a choice made in one box becomes the initial check
        /// state of the next box shown with showCheckAll.
        /// </summary>
        public static bool IsAllChecked = false;

        public static DialogResult Show(string text, string caption)
        {
            MessageBox box = new MessageBox();
            box.PrepareButtons(MessageBoxButtons.OK);
            box.CalculateLayout(text);
            box.Text = caption;

            return box.ShowDialog();
        }


        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons)

        {
            return Show(text, caption, buttons, false);
        }

        /// <summary>
        /// Seeds the check box from the shared IsAllChecked before layout, so the form height keeps
        /// the check box row.
        /// </summary>
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, bool showCheckAll)
        {
        
            MessageBox box = new MessageBox();
            if (showCheckAll) { box.SetCheckAll(IsAllChecked); }
            box.PrepareButtons(buttons);
            box.CalculateLayout(text);
            box.Text = caption;
            
            return box.ShowDialog();
        }

        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon)
        {
            return Show(text, caption, buttons, icon, false);
        }

        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, bool showCheckAll)
        {
            MessageBox box = new MessageBox();
            if (showCheckAll) { box.SetCheckAll(IsAllChecked); }
            box.PrepareButtons(buttons);
            box.PrepareIcon(icon);
            box.CalculateLayout(text);
            box.Text = caption;

            return box.ShowDialog();
        }


        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultBtn)
        {
            return Show(text, caption, buttons, icon, defaultBtn, false);
        }

        /// <summary>
        /// The default button is applied after PrepareButtons, because it copies the result from
        /// the Tag that PrepareButtons put on the chosen button.
        /// </summary>
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultBtn, bool showCheckAll)
        {

            MessageBox box = new MessageBox();
            if (showCheckAll) { box.SetCheckAll(IsAllChecked); }
            box.PrepareButtons(buttons);
            box.PrepareDefaultButton(defaultBtn);
            box.PrepareIcon(icon);
            box.CalculateLayout(text);
            box.Text = caption;

            return box.ShowDialog();
        }

        public MessageBox()
        {
            InitializeComponent();
            // Records the designer-loaded visibility before any Show overload can change it
            // through SetCheckAll.
            _checkVisible = _checkAll.Visible;
        }

        public void SetCheckAll(bool check)
        {
            _checkVisible = true;
            _checkAll.Visible = true;
            this._checkAll.Checked = check;
        }

        /// <summary>
        /// Each case assigns the text and Tag (the DialogResult a click returns) of each used
        /// button, hides unused buttons and separators, sets the base-form accept and cancel
        /// buttons with their results, and presets DialogResult.
        /// </summary>
        private void PrepareButtons(MessageBoxButtons buttons)
        {
            switch (buttons)
            {
                // Accept and cancel both point at the Abort button, so both map to Abort.
                case MessageBoxButtons.AbortRetryIgnore:
                    RbnAcceptButton = _rbnBtn1;
                    RbnCancelButton = _rbnBtn1;
                    RbnAcceptResult = RbnCancelResult = DialogResult.Abort;
                    _rbnBtn1.Text = Resources.BTN_Abort;
                    _rbnBtn1.Tag = RbnAcceptResult;
                    _rbnBtn2.Text = Resources.BTN_Retry;
                    _rbnBtn2.Tag = DialogResult.Retry;
                    _rbnBtn3.Text = Resources.BTN_Ignore;
                    _rbnBtn3.Tag = DialogResult.Ignore;
                    DialogResult = DialogResult.Abort;
                    break;

                case MessageBoxButtons.OK:
                    _rbnBtn1.Text = Resources.BTN_RBN_OK;
                    RbnCancelResult = RbnAcceptResult = DialogResult.OK;
                    _rbnBtn1.Tag = RbnAcceptResult;
                    RbnAcceptButton = _rbnBtn1;
                    RbnCancelButton = _rbnBtn1;
                    // Only the first button stays visible; the Tags of buttons two and three stay
                    // unset.
                    _rbnSeparator1.Visible = false;
                    _rbnSeparator2.Visible = false;
                    _rbnBtn2.Visible = false;
                    _rbnBtn3.Visible = false;
                    DialogResult = DialogResult.OK;
                    break;

                case MessageBoxButtons.OKCancel:
                    RbnAcceptButton = _rbnBtn1;
                    RbnCancelButton = _rbnBtn2;
                    _rbnBtn1.Text = Resources.BTN_RBN_OK;
                    RbnAcceptResult = DialogResult.OK;
                    _rbnBtn1.Tag = RbnAcceptResult = DialogResult.OK;
                    _rbnBtn2.Text = Resources.BTN_Cancel;
                    _rbnBtn2.Tag = RbnCancelResult = DialogResult.Cancel;
                    _rbnBtn3.Visible = false;
                    _rbnSeparator2.Visible = false;
                    DialogResult = DialogResult.Cancel;
                    break;

                case MessageBoxButtons.RetryCancel:                   
                    RbnAcceptButton = _rbnBtn1;
                    RbnCancelButton = _rbnBtn2;
                    _rbnBtn1.Text = Resources.BTN_Retry;
                    _rbnBtn1.Tag = RbnAcceptResult = DialogResult.Retry;
                    _rbnBtn2.Text = Resources.BTN_Cancel;
                    _rbnBtn2.Tag = RbnCancelResult = DialogResult.Cancel;
                    _rbnBtn3.Visible = false;
                    _rbnSeparator2.Visible = false;
                    DialogResult = DialogResult.Cancel;
                    break;

                case MessageBoxButtons.YesNo:
                    RbnAcceptButton = _rbnBtn1;
                    RbnCancelButton = _rbnBtn2;
                    _rbnBtn1.Text = Resources.BTN_RBN_Yes;
                    _rbnBtn1.Tag = RbnAcceptResult = DialogResult.Yes;
                    _rbnBtn2.Text = Resources.BTN_RBN_No;
                    _rbnBtn2.Tag = RbnCancelResult = DialogResult.No;
                    _rbnBtn3.Visible = false;
                    _rbnSeparator2.Visible = false;
                    DialogResult = DialogResult.No;
                    break;

                // Accept maps to No and cancel maps to Cancel; Yes is returned only by clicking
                // the first button.
                case MessageBoxButtons.YesNoCancel:
                    RbnAcceptButton = _rbnBtn2;
                    RbnCancelButton = _rbnBtn3;

                    _rbnBtn1.Text = Resources.BTN_RBN_Yes;
                    _rbnBtn1.Tag = DialogResult.Yes;
                    _rbnBtn2.Text = Resources.BTN_RBN_No;
                    _rbnBtn2.Tag = RbnAcceptResult = DialogResult.No;
                    _rbnBtn3.Text = Resources.BTN_Cancel;
                    _rbnBtn3.Tag = RbnCancelResult = DialogResult.Cancel;
                    DialogResult = DialogResult.Cancel;
                    break;
            }
        }

        /// <summary>
        /// Button1 needs no null check because every case of PrepareButtons sets the first button's
        /// Tag. Buttons two and three have no Tag when they are hidden (for example with OK only),
        /// so the preset result is then kept.
        /// </summary>
        private void PrepareDefaultButton(MessageBoxDefaultButton button)
        {
            switch (button)
            {
                case MessageBoxDefaultButton.Button1:
                    DialogResult = (DialogResult)_rbnBtn1.Tag;
                    break;
                case MessageBoxDefaultButton.Button2:
                    if (_rbnBtn2.Tag != null) DialogResult = (DialogResult)_rbnBtn2.Tag;
                    break;
                case MessageBoxDefaultButton.Button3:
                    if (_rbnBtn3.Tag != null) DialogResult = (DialogResult)_rbnBtn3.Tag;
                    break;
            }
        }
        /// <summary>
        /// The enum shares values with its aliases (Warning with Exclamation, Error and Stop with
        /// Hand, Information with Asterisk), so those aliases also pick these images. Any other
        /// value leaves _image as it was.
        /// </summary>
        private void PrepareIcon(MessageBoxIcon icon)
        {
            switch (icon)
            {
                case MessageBoxIcon.Exclamation:
                    _image = _imageList.Images["Warning"];
                    break;
                case MessageBoxIcon.Hand:
                    _image = _imageList.Images["Error"];
                    break;
                case MessageBoxIcon.Asterisk:
                    _image = _imageList.Images["Info"];
                    break;
                case MessageBoxIcon.None:
                    _image = null;
                    break;
                case MessageBoxIcon.Question:
                    _image = _imageList.Images["Question"];
                    break;
            }
        }

        /// <summary>
        /// Without an image, the label shifts left to the picture box position and the extra width
        /// counts as available space.
        /// </summary>
        private void CalculateLayout(string text)
        {
            // Example: picture box at X=10, label at X=60 and 300 wide with no image gives
            // ptOriginal X=10 and an available width of 350.
            Point ptOriginal = _image == null ? _pictureBox.Location : _labelMessage.Location;
            Size szOriginal = _labelMessage.Size;
            szOriginal.Width += _labelMessage.Location.X - ptOriginal.X;

            if (_image == null) _pictureBox.Visible = false; else
            _pictureBox.Image = _image;

            // Calculate the size of the given string
            Size szString = MeasureString(text, 700, _labelMessage.Font);

            // Calculate the new size of the dialog
            Size szForm = this.ClientSize;

            // If the new width is greater than the original width of the label, 
            // enlarge the width of the form
            if (szString.Width > szOriginal.Width)
            {
                // The form only grows. If the measured text is 450 wide against 350 available, the
                // client width increases by 100. Shorter text leaves the form unchanged, while the
                // label still shrinks to the text.
                szForm.Width += (szString.Width - szOriginal.Width);
            }
            // If the new height is greater than the original height of the label,
            // enlarge the height of the form
            if (szString.Height > szOriginal.Height)
            {
                // Height grows the same way, by the difference between the measured height and the
                // label's original height.
                szForm.Height += (szString.Height - szOriginal.Height);
            }

            // Move the label to the new location
            _labelMessage.Location = ptOriginal;

            // Set the label size to the fit the string
            _labelMessage.Size = szString;

            // When the check box stays hidden, its height is taken off so no empty row remains.
            if (!_checkVisible) szForm.Height = szForm.Height - _checkAll.Size.Height;


            // Set the dialog to the new size
            this.ClientSize = szForm;

            // Set the text in the label
            _labelMessage.Text = text;
        }

        /// <summary>
        /// The width limit passed here makes the text wrap, so long text grows the form in height
        /// rather than in width.
        /// </summary>
        private Size MeasureString(string str, int maxWidth, Font font)
        {
            Graphics gr = this.CreateGraphics();
            // Measuring needs a Graphics for this form's display; it is disposed right after to
            // free that handle.
            SizeF szString = gr.MeasureString(str, font, maxWidth);
            gr.Dispose();
            // Rounds up and adds two pixels of width. Example: 123.4 by 15.2 becomes 126 by 16.
            return new Size((int)Math.Ceiling(szString.Width) + 2, (int)Math.Ceiling(szString.Height));
        }

        private void _rbnBtn1_Click(object sender, EventArgs e)
        {
            // The Tag holds the DialogResult given by PrepareButtons, and Close ends the
            // ShowDialog call with it.
            this.DialogResult = (DialogResult)(_rbnBtn1.Tag);
            this.Close();
        }

        private void _rbnBtn2_Click(object sender, EventArgs e)
        {
            this.DialogResult = (DialogResult)(_rbnBtn2.Tag);
            this.Close();
        }

        private void _rbnBtn3_Click(object sender, EventArgs e)
        {
            this.DialogResult = (DialogResult)(_rbnBtn3.Tag);
            this.Close();
        }

        private void _checkAll_CheckedChanged(object sender, EventArgs e)
        {

            // Writes through to the static field at once, so the value is kept even when the
            // dialog is closed without a button.
            IsAllChecked = _checkAll.Checked;
        }
    }
}
