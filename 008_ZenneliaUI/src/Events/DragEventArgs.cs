using System;

namespace Zennelia.UI.Events
{
    /// <summary>
    /// Daten zum Beginn eines Drag-Vorgangs im <see cref="Zennelia.UI.Controls.FlexGridEx"/>:
    /// der Empfänger des Ereignisses setzt das zu ziehende Objekt oder bricht mit StartDrag = false ab.
    /// </summary>
    public class DragEventArgs : EventArgs
    {
        private bool _startDrag;
        private object _dataObject;

        public DragEventArgs(bool startDrag)
        {
            _startDrag = startDrag;
            _dataObject = null;
        }

        /// <summary>
        /// Drag-Vorgang starten
        /// </summary>
        public bool StartDrag
        {
            get { return _startDrag; }
            set { _startDrag = value; }
        }

        /// <summary>
        /// Die Daten, die gezogen werden
        /// </summary>
        public object DataObject
        {
            get { return _dataObject; }
            set { _dataObject = value; }
        }
    }
}
