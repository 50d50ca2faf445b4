namespace Zennelia.Events
{
    using System;

    /// <summary>
    /// Eventdaten einer Nachricht
    /// </summary>
    public class MessageEventArgs : EventArgs
    {
        public MessageEventArgs(string message) { Message = message; }
        public string Message { get; private set; }
    }

    /// <summary>
    /// Eventdaten mit einem Objekt
    /// </summary>
    public class ObjectEventArgs<T> : EventArgs
    {
        public ObjectEventArgs(T value) { Value = value; }
        public T Value { get; private set; }
    }

    /// <summary>
    /// Eventdaten mit altem und neuem Wert
    /// </summary>
    public class OldNewEventArgs<T> : EventArgs
    {
        public OldNewEventArgs(T oldValue, T newValue) { OldValue = oldValue; NewValue = newValue; }
        public T OldValue { get; private set; }
        public T NewValue { get; private set; }
    }

    /// <summary>
    /// Eventdaten eines Fortschritts
    /// </summary>
    public class ProgressEventArgs<T> : EventArgs
    {
        public ProgressEventArgs(T value) { Value = value; }
        public T Value { get; private set; }
    }

    /// <summary>
    /// Eventdaten eines eingehenden UDP-Pakets
    /// </summary>
    public class UDPEventArgs : EventArgs
    {
        public UDPEventArgs(byte[] data) { Data = data; }
        public byte[] Data { get; private set; }
    }

    /// <summary>
    /// Eventdaten einer Prüfung; Cancel verwirft den Wert
    /// </summary>
    public class ValidateEventArgs<T> : EventArgs
    {
        public ValidateEventArgs(T value) { Value = value; }
        public T Value { get; private set; }
        public bool Cancel { get; set; }
    }
}
