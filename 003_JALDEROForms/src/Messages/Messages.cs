/*
 * Event delegates for change, toolbar and status-bar notifications, plus the argument type that
 * carries a status-bar text from a control to the form hosting it.
 */
using System;

namespace JALDERO.Forms.Messages
{
    public delegate void ChangeEventHandler(object sender, EventArgs e);

    public delegate void UpdateToolbarEventHandler(object sender, EventArgs e);

    public delegate void UpdateStatusbarEventHandler(object sender, UpdateStatusbarEventArgs e);

    /// <summary>
    /// The text is fixed at construction and exposed read-only.
    /// </summary>
    public class UpdateStatusbarEventArgs : EventArgs
    {
        private string m_Message;

        public UpdateStatusbarEventArgs(string Message)
        {
            m_Message = Message;
        }

        public string Message
        {
            get { return m_Message; }
        }
    }
}
