namespace Zennelia.Collections
{
    /// <summary>
    /// Auflistung der Ereignisse
    /// </summary>
    public enum ENodeEvent
    {
        /// <summary>
        /// der Wert dieser Instanz wurde abgefragt (LDRC)
        /// </summary>
        ValueAccessed,


        /// <summary>
        /// Der Wert dieser Instanz wurde verändert
        /// </summary>
        ValueChanged,


        /// <summary>
        /// der Wert dieser Instanz wurde verändert (LDRC-Read)
        /// </summary>
        NodeChanged,


        /// <summary>
        /// Die Reihenfolge der Kinder wurde verändert
        /// </summary>
        ChildOrderChanged,


        /// <summary>
        /// Ein Kind wurde dieser Instanz hinzugefügt
        /// </summary>
        ChildAdded,


        /// <summary>
        /// Ein Kind dieser Instanz wurde gelöscht
        /// </summary>
        ChildRemoved,


        /// <summary>
        /// Alle Kinder dieser Instanz wurden gelöscht
        /// </summary>
        ChildsCleared
    }
}
