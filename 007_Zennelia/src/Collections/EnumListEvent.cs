namespace Zennelia.Collections
{
    /// <summary>
    /// Ereignisse einer Liste
    /// </summary>
    public enum EnumListEvent
    {
        /// <summary>
        /// Änderung einer Eigenschaft ist erfolgt
        /// </summary>
        Changing,


        /// <summary>
        /// Änderung einer Eigenschaft ist abgeschlossen
        /// </summary>
        Changed,


        /// <summary>
        /// Löschen aller Einträge
        /// </summary>
        Clearing,


        /// <summary>
        /// Löschen aller Einträge wurde abgeschlossen
        /// </summary>
        Cleared,


        /// <summary>
        /// TData wird eingefügt
        /// </summary>
        Inserting,


        /// <summary>
        /// TData wurde eingefügt
        /// </summary>
        Inserted,


        /// <summary>
        /// Löschen eines Datensatz
        /// </summary>
        Removing,


        /// <summary>
        /// Löschen eines Datensatz abgeschlossen
        /// </summary>
        Removed,


        /// <summary>
        /// Listeninhalt wird Aktualisiert
        /// </summary>
        Updating,


        /// <summary>
        /// Liste wurde aktualisiert
        /// </summary>
        Updated
    }
}
