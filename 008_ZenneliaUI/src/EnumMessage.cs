namespace Zennelia.UI
{
    /// <summary>
    /// Meldungsarten, zu denen <see cref="Messages.GetString(EnumMessage)"/> den Titel liefert
    /// </summary>
    public enum EnumMessage
    {
        Error,
        Info,
        Message,
        Warning
    }
}
