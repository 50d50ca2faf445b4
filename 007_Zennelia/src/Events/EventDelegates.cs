namespace Zennelia.Events
{
    using Zennelia.Collections;

    /// <summary>
    /// Ereignis einer Nachricht 
    /// </summary>
    /// <param name="sender">Sender des Event</param>
    /// <param name="e"> Eventdaten</param>
    public delegate void MessageEvent(object sender, MessageEventArgs e);

    /// <summary>
    /// Ereignis ObjectValue geändert 
    /// </summary>
    /// <typeparam name="T">Datentyp des Value</typeparam>
    /// <param name="sender">Sender des Event</param>
    /// <param name="e">Eventdaten</param>
    public delegate void ObjectEvent<T>(object sender, ObjectEventArgs<T> e);

    /// <summary>
    /// Ereignis Daten werden Verglichen
    /// </summary>
    /// <param name="sender">Sender des Event</param>
    /// <param name="e">Eventdaten</param>
    public delegate void OldNewEventHandler<T>(object sender, OldNewEventArgs<T> e);

    /// <summary>
    /// Ereignis ProgressInfo Änderung
    /// </summary>
    /// <typeparam name="T">Datentyp des Value</typeparam>
    /// <param name="sender">Sender des Event</param>
    /// <param name="e">Eventdaten</param>
    public delegate void ProgressEvent<T>(object sender, ProgressEventArgs<T> e);

    /// <summary>
    /// Ereignis eines eigehenden UDP-Pakets
    /// </summary>
    /// <param name="sender">Sender des Event</param>
    /// <param name="e">A UDPEventArgs that contains the event data.</param>
    public delegate void UDPEvent(object sender, UDPEventArgs e);

    /// <summary>
    /// Ereignis Daten werden geprüft
    /// </summary>
    /// <param name="sender">Sender des Event</param>
    /// <param name="e">Eventdaten</param>
    public delegate void ValidateEvent<T>(object sender, ValidateEventArgs<T> e);
}
