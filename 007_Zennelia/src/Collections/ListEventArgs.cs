namespace Zennelia.Collections
{
    using System;

    /// <summary>
    /// Eventdaten einer Liste: welches Ereignis, für welchen Eintrag
    /// </summary>
    /// <typeparam name="TData">der Datentyp der Einträge</typeparam>
    public class ListEventArgs<TData> : EventArgs
    {
        public ListEventArgs(EnumListEvent listEvent, TData data)
        {
            ListEvent = listEvent;
            Data = data;
        }

        public EnumListEvent ListEvent { get; private set; }
        public TData Data { get; private set; }
    }
}
