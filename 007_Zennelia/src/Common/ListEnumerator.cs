using System;
using System.Collections;
using System.Collections.Generic;

namespace Zennelia.Common
{
    /// <summary>
    /// Klasse zum Enumerieren von FLGroups ans einem FLGruppeCollection.
    /// </summary>
    public class ListEnumerator : IEnumerator
    {

        // ** Felder **
        #region Interne Felder

        // Index der aktuellen Gruppe
        int _current = -1;

        // Aufzählliste.
        SortedList _list;

        #endregion

        // ** Konstruktoren **
        #region Konstruktoren

        /// <summary>
        /// Initialisierung des Aufzählers mit dem Aufzählliste.
        /// </summary>
        /// <param name="list">Aufzählliste.</param>
        public ListEnumerator(SortedList list)
        {
            if( list == null )
                throw (new InvalidOperationException( "List is null" ));

            _list = list;
        }

        #endregion

        #region IEnumerator Interface implementation

        /// <summary>
        /// Setzen des Aufzähler auf den Anfang.
        /// </summary>
        public void Reset()
        {
            _current = -1;
        }

        /// <summary>
        /// Liefert das aktuelle Objekt.
        /// </summary>
        public object Current
        {
            get
            {
                // Aktuelle Nummer prüfen.
                if(_current<0)
                    throw( new InvalidOperationException( "Current is less than 0"));

                // Leere Liste, null liefern.
                if(_list.Count<=_current)
                    return null;

                // Objekt liefern.
                return _list.GetByIndex(_current);;
            }
        }

        /// <summary>
        /// Setzt den Zeiger auf das nächste Objekt.
        /// </summary>
        public bool MoveNext()
        {
            // Aktuelle Nummer prüfen.
            if(_current<-1)
                throw( new InvalidOperationException( "Current is less than 0"));

            // Aktuelle Nummer erhöhen.
            _current++;

            // Prüfen, ob noch Objekte in der Liste übrig sind.
            return (_current<_list.Count);
        }

        #endregion
    }
}
