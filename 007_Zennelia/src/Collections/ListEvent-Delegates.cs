namespace Zennelia.Collections
{
    /// <summary>
    /// Ereignis einer Liste
    /// </summary>
    /// <typeparam name="TData">der Datentyp der Einträge</typeparam>
    /// <param name="sender">Sender des Event</param>
    /// <param name="e">Eventdaten</param>
    public delegate void ListEvent<TData>(object sender, ListEventArgs<TData> e);
}
