/*
 * Extends the WinForms TextBox so that every edit from a typed character, the Delete key or a text
 * paste is checked before it happens: the text that would result is built from the current text
 * and selection, then sent to ValidateInput subscribers, who reject it by setting Handled.
 * ValidateInputEventArgs carries that candidate text and the veto flag back to the control.
 * Locking swallows KeyDown and KeyPress entirely. Changed records edits made while the box has
 * focus and is cleared again when validation completes.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace JALDERO.Forms.TextBox
{
    /// <summary>
    /// Carries the text the box would hold after a pending edit; a ValidateInput handler sets
    /// Handled to true to reject that edit, and the raising method reads it back right after the
    /// call.
    /// </summary>
    public class ValidateInputEventArgs
    {
        private string m_Text;
        private bool m_Handled;

        /// <summary>
        /// Starts with empty text and Handled false, so an unhandled event accepts the edit.
        /// </summary>
        public ValidateInputEventArgs()
        {
            m_Text = "";
            m_Handled = false;
        }

        public ValidateInputEventArgs(string Text)
        {
            m_Text = Text;
            m_Handled = false;
        }

        public string Text
        {
            get
            {
                return m_Text;
            }
            set
            {
                m_Text = value;
            }
        }

        public bool Handled
        {
            get
            {
                return m_Handled;
            }
            set
            {
                m_Handled = value;
            }
        }
    }

    public class AdvancedTextBox:System.Windows.Forms.TextBox
    {
        /// <summary>
        /// Each raise checks for null first, so with no subscribers every edit is accepted.
        /// </summary>
        public event ValidateInputHandler ValidateInput;

        /// <summary>
        /// Has no setter; only OnTextChanged sets it and only OnValidated clears it.
        /// </summary>
        private bool m_Changed;
        /// <summary>
        /// When true, key handling returns before calling the base method, so the KeyDown and
        /// KeyPress events are not raised either.
        /// </summary>
        private bool m_Locking = false;
        private System.ComponentModel.IContainer components = null;

        public AdvancedTextBox() : base()
        {
            // This call is required by the Windows.Forms Designer.
            InitializeComponent();
        }

        public bool Changed
        {
            get
            {
                return m_Changed;
            }
        }

        public bool Locking
        {
            get
            {
                return m_Locking;
            }
            set
            {
                m_Locking = value;
            }
        }

        protected override void OnKeyDown(System.Windows.Forms.KeyEventArgs e)
        {
            if (m_Locking)
            {
                e.Handled = true;
                return;
            }

            String strText;
            System.Windows.Forms.Keys key = e.KeyCode;
            switch (key)
            {
                case System.Windows.Forms.Keys.Delete:
                    string strHelp;

                    // The candidate is the text before the selection joined to the text after it,
                    // e.g. "12.5" with SelectionStart 2 and SelectionLength 1 gives "125".
                    strHelp = this.Text.Substring(0, this.SelectionStart);
                    strHelp = strHelp + this.Text.Substring(this.SelectionStart + this.SelectionLength);

                    ValidateInputEventArgs deleEvtArgs = new ValidateInputEventArgs(strHelp);
                    if (ValidateInput != null)
                        ValidateInput(this, deleEvtArgs);
                    // Copying Handled into the key event suppresses the Delete when the handler
                    // rejected the candidate.
                    e.Handled = deleEvtArgs.Handled;
                    break;
            }
            base.OnKeyDown(e);
        }

        protected override void OnKeyPress(System.Windows.Forms.KeyPressEventArgs e)
        {
            if (m_Locking)
            {
                e.Handled = true;
                return;
            }

            // Control characters such as backspace skip validation and go straight to the base
            // handler.
            if (!(char.IsControl(e.KeyChar)))
            {
                // The typed character replaces the selection, e.g. "12.5" with SelectionStart 2,
                // SelectionLength 1 and key '7' gives "1275".
                String strHelp = this.Text.Substring(0, this.SelectionStart);
                strHelp = strHelp + e.KeyChar.ToString();
                strHelp = strHelp + this.Text.Substring(this.SelectionStart + this.SelectionLength);

                ValidateInputEventArgs deleEvtArgs = new ValidateInputEventArgs(strHelp);
                if (ValidateInput != null)
                    ValidateInput(this, deleEvtArgs);
                e.Handled = deleEvtArgs.Handled;
            }
            base.OnKeyPress(e);
        }

        protected override void OnTextChanged(System.EventArgs e)
        {
            // The focus check keeps text assigned in code while the box is unfocused from marking
            // it as changed.
            if (this.Focused)
            {
                m_Changed = true;
            }

            base.OnTextChanged(e);
        }

        protected override void OnValidated(System.EventArgs e)
        {
            // Cleared only when validation finishes while focused, mirroring how OnTextChanged
            // sets it.
            if (this.Focused)
                m_Changed = false;

            base.OnValidated(e);
        }

        protected override void WndProc(ref System.Windows.Forms.Message m)
        {
            //WM_PASTE message
            switch (m.Msg)
            {
                case 0x302://WM_PASTE message
                    // Only plain text on the clipboard is validated; other formats go to the base
                    // handler unchanged.
                    System.Windows.Forms.IDataObject iData = System.Windows.Forms.Clipboard.GetDataObject();
                    //Get the format for the object type
                    if (iData.GetDataPresent(DataFormats.Text))
                    {
                        string strClipBoardValue;
                        strClipBoardValue = iData.GetData(DataFormats.Text).ToString();

                        //das resultierende string
                        String strResult = this.Text.Substring(0, this.SelectionStart);
                        // The pasted text replaces the current selection in the same way a typed
                        // character does.
                        strResult = strResult + strClipBoardValue;
                        strResult = strResult + this.Text.Substring(this.SelectionStart + this.SelectionLength);

                        ValidateInputEventArgs ArgDele = new ValidateInputEventArgs(strResult);
                        if (ValidateInput != null)
                            ValidateInput(this, ArgDele);
                        // Returning without calling base.WndProc discards the paste message, so
                        // the control's text stays as it was.
                        if (ArgDele.Handled)
                            return;

                        base.WndProc(ref m);
                        return;
                    }
                    else
                    {
                        base.WndProc(ref m); return;
                    }
                default:
                    base.WndProc(ref m);
                    return;
            }

        }

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                    components.Dispose();
            }

            base.Dispose(disposing);
        }

        #region Komponenten-Designer generierter Code
        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
        }
        #endregion
    }
}
