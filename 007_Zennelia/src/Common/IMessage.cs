namespace Zennelia.Common
{
    /// <summary>
    /// Schnittstellenbeschreibung für einen Message
    /// </summary>
    internal interface IMessage
    {
        bool IsException { get; }
        string Message { get; }
        string ExceptionText { get; }
    }
}
