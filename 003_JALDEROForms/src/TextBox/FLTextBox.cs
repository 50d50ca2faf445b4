/*
 * Lays out a row of labels around a text box and reports the row's help text or input errors to
 * the host through TextBoxMessage. The row counts a change only when the user types, because texts
 * set by the program pass through SetText, which suppresses the flag. When the inner box
 * validates, the row calls ValidateText, which subclasses override; a false result cancels the
 * focus change and marks the row invalid. While the row is invalid, entering it does not send the
 * help text, so a pending error stays on the status bar. The remaining properties pass widths,
 * fonts, colours and texts through to the inner controls.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace JALDERO.Forms.TextBox
{
    /// <summary>
    /// An input row: Caption | Equation ("=") | text box | Dimension | Remark.
    /// Entering the box sends Message (the help text) through TextBoxMessage.
    /// </summary>
    public class FLTextBox : UserControl
    {
        public event TextBoxMessageEventHandler TextBoxMessage;

        protected readonly Label m_Caption = new Label();
        protected readonly Label m_Equation = new Label();
        protected readonly AdvancedTextBox m_Text = new AdvancedTextBox();
        protected readonly Label m_Dimension = new Label();
        protected readonly Label m_Remark = new Label();
        /// <summary>
        /// Help text sent when the box is entered; it starts empty and is set through Message.
        /// </summary>
        private string m_Message = "";
        /// <summary>
        /// Set by any TextChanged that the program did not cause, and cleared by SetText.
        /// </summary>
        private bool m_Changed;
        /// <summary>
        /// True only while SetText writes the box, so TextChanged can tell program writes apart
        /// from typing.
        /// </summary>
        private bool m_Setting;
        /// <summary>
        /// Result of the last validation; while true, Enter sends no help text, and SetText clears
        /// it.
        /// </summary>
        private bool m_Invalid;

        public FLTextBox()
        {
            m_Equation.Text = "=";
            // Docked controls are laid out starting from the end of the Controls collection, so
            // adding them in reverse puts Caption at the far left and Remark at the far right.
            foreach (Control c in new Control[] { m_Remark, m_Dimension, m_Text, m_Equation, m_Caption })
            {
                c.Dock = DockStyle.Left;
                Controls.Add(c);
            }
            foreach (Label l in new Label[] { m_Caption, m_Equation, m_Dimension, m_Remark })
            {
                l.TextAlign = ContentAlignment.MiddleLeft;
                l.AutoEllipsis = true;
            }
            m_Text.TextChanged += delegate { if (!m_Setting) m_Changed = true; };
            m_Text.Enter += delegate { if (!m_Invalid) OnTextBoxMessage(m_Message); };
            // Cancelling keeps the focus in the box until the text is valid, and the same result
            // is stored for the Enter handler.
            m_Text.Validating += delegate(object sender, CancelEventArgs e) { e.Cancel = m_Invalid = !ValidateText(); };
        }

        /// <summary>Takes over the typed text; false (after a message) where it is not valid.</summary>
        protected virtual bool ValidateText()
        {
            // The base row accepts any text; subclasses parse it and call OnInputError before
            // returning false.
            return true;
        }

        protected void OnTextBoxMessage(string Message)
        {
            if (TextBoxMessage != null) TextBoxMessage(this, new TextBoxMessageEventArgs(Message));
        }

        /// <summary>Sends an input error once the focus has settled (Mono enters the row again after a cancel).</summary>
        protected void OnInputError(string Message)
        {
            // Without a window handle there is no message loop to post to, so the message is
            // raised at once.
            if (IsHandleCreated) BeginInvoke((MethodInvoker)delegate { OnTextBoxMessage(Message); });
            else OnTextBoxMessage(Message);
        }

        /// <summary>Shows a text set by the program; it does not count as a change.</summary>
        protected void SetText(string Text)
        {
            // The flag is raised around the write so the TextChanged handler does not mark the row
            // as changed. Changed and the invalid mark are then reset, because program text counts
            // as accepted.
            m_Setting = true;
            m_Text.Text = Text;
            m_Setting = false;
            m_Changed = false;
            m_Invalid = false;
        }

        /// <summary>
        /// Shows Text in the designer and saves it there. Setting Text goes through SetText, so a
        /// value assigned in code or by the designer never counts as a user change.
        /// </summary>
        [Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public override string Text
        {
            get { return m_Text.Text; }
            set { SetText(value); }
        }

        /// <summary>True once the user has typed into the box since the program last set it.</summary>
        public bool Changed { get { return m_Changed; } }

        /// <summary>
        /// Sets the inner box's own Locking flag and also makes the box read-only.
        /// </summary>
        public bool Locking { get { return m_Text.Locking; } set { m_Text.Locking = value; m_Text.ReadOnly = value; } }

        public string Message { get { return m_Message; } set { m_Message = value; } }

        public string Caption { get { return m_Caption.Text; } set { m_Caption.Text = value; } }
        public string Dimension { get { return m_Dimension.Text; } set { m_Dimension.Text = value; } }
        public string Remark { get { return m_Remark.Text; } set { m_Remark.Text = value; } }

        public int CaptionWidth { get { return m_Caption.Width; } set { m_Caption.Width = value; } }
        public int EquationWidth { get { return m_Equation.Width; } set { m_Equation.Width = value; } }
        public int TextWidth { get { return m_Text.Width; } set { m_Text.Width = value; } }
        public int DimensionWidth { get { return m_Dimension.Width; } set { m_Dimension.Width = value; } }
        public int RemarkWidth { get { return m_Remark.Width; } set { m_Remark.Width = value; } }

        public bool CaptionVisible { get { return m_Caption.Visible; } set { m_Caption.Visible = value; } }
        public bool EquationVisible { get { return m_Equation.Visible; } set { m_Equation.Visible = value; } }
        public bool DimensionVisible { get { return m_Dimension.Visible; } set { m_Dimension.Visible = value; } }
        public bool RemarkVisible { get { return m_Remark.Visible; } set { m_Remark.Visible = value; } }

        public Font CaptionFont { get { return m_Caption.Font; } set { m_Caption.Font = value; } }
        public Font EquationFont { get { return m_Equation.Font; } set { m_Equation.Font = value; } }
        public Font TextFont { get { return m_Text.Font; } set { m_Text.Font = value; } }
        public Font DimensionFont { get { return m_Dimension.Font; } set { m_Dimension.Font = value; } }
        public Font RemarkFont { get { return m_Remark.Font; } set { m_Remark.Font = value; } }

        public Color CaptionFontColor { get { return m_Caption.ForeColor; } set { m_Caption.ForeColor = value; } }
        public Color EquationFontColor { get { return m_Equation.ForeColor; } set { m_Equation.ForeColor = value; } }
        public Color TextFontColor { get { return m_Text.ForeColor; } set { m_Text.ForeColor = value; } }
        public Color DimensionFontColor { get { return m_Dimension.ForeColor; } set { m_Dimension.ForeColor = value; } }
        public Color RemarkFontColor { get { return m_Remark.ForeColor; } set { m_Remark.ForeColor = value; } }
        public Color TextBackColor { get { return m_Text.BackColor; } set { m_Text.BackColor = value; } }

        public HorizontalAlignment TextAlignment { get { return m_Text.TextAlign; } set { m_Text.TextAlign = value; } }
    }
}
