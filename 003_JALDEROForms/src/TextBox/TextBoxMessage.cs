namespace JALDERO.Forms.TextBox
{
    public delegate void ValidateInputHandler(object sender, ValidateInputEventArgs e);

    public delegate void TextBoxMessageEventHandler(object sender, TextBoxMessageEventArgs e);

    /// <summary>The text a box sends for the status bar (its help text or an input error).</summary>
    public class TextBoxMessageEventArgs : JALDERO.Forms.Messages.UpdateStatusbarEventArgs
    {
        public TextBoxMessageEventArgs(string Message) : base(Message)
        {
        }
    }
}
