/*
 * Declares the contract for a list of TData that raises paired before/after events around changes,
 * clears, inserts and removals. Updating and Updated bracket a batch opened with BeginUpdate and
 * closed with EndUpdate, and IsUpdate reports that state. Clearing, Cleared, Updating and Updated
 * carry plain EventArgs, while the per-item events pass ListEventArgs<TData>.
 */
namespace Zennelia.Interfaces
{
    using System;
    using System.ComponentModel;
    using Zennelia.Collections;

    interface IEventContainer<TData>
    {
        [Description("Bevor TData geändert wird")]
        event ListEvent<TData> Changing;


        [Description("Nachdem TData geändert wurde")]
        event ListEvent<TData> Changed;


        [Description("Bevor alle Einträge gelöscht werden")]
        event EventHandler Clearing;


         [Description("Nachdem alle Einträge gelöscht wurden")]
        event EventHandler Cleared;


         [Description("Bevor TData eingefügt wird")]
        event ListEvent<TData> Inserting;


        [Description("Wenn TData eingefügt ist")]
        event ListEvent<TData> Inserted;


        [Description("Bevor ein Element gelöscht wird")]
        event ListEvent<TData> Removing;


        [Description("Nachdem ein Element gelöscht wurde")]
        event ListEvent<TData> Removed;


        [Description("Bevor Liste verändert wird (events werden unterdrückt)")]
        event EventHandler Updating;


        [Description("Nachdem die Liste verändert wurde")]
        event EventHandler Updated;


        bool IsInit { get; }


        bool IsUpdate { get; }


        bool Modified { get; set; }


        void BeginUpdate();


        void EndUpdate();


        void Initialize();
    }
}
