using System;
using System.Windows.Forms;

namespace Zennelia.Common
{
    class Messages
    {
    }
    /// <summary>
    /// Exception mit Zusatzparametern für InnerException Text und Status.
    /// </summary>
    public class FLException : System.Exception
    {
        // ** Typen **
        #region Typen

        /// <summary>
        /// Status für diesen Fehler.
        /// </summary>
        public enum EnumStatus : int
        {
            Message,     // Nur Fehlermeldung
            Missing,     // Missing File
            Ivalid,      // Invalid File
            Exit         // Exit application
        }

		#endregion
		#region Felder

        /// <summary>
        /// Fehlerstatus.
        /// </summary>
        protected EnumStatus    _status;

        /// <summary>
        /// Text der InnerException.
        /// </summary>
        protected string        _innerMessage;

		#endregion

        // ** Konstruktoren **
        #region Konstruktoren

        /// <summary>
        /// Konstruktor mit zusätzliche Status-Information.
        /// </summary>
        /// <param name="message">Fehlermeldung.</param>
        /// <param name="status">Anwendungsstatus.</param>
        public FLException(string message, EnumStatus status)
            : base(message)
        {
            _innerMessage = "";
            _status = status;
        }

        /// <summary>
        /// Konstruktor mit zusätzliche Status-Information.
        /// </summary>
        /// <param name="message">Fehlermeldung.</param>
        /// <param name="innerException">Parameter der System.Exception.</param>
        /// <param name="status">Anwendungsstatus.</param>
        public FLException(string message, System.Exception innerException, EnumStatus status)
            : base(message, innerException)
        {
            _innerMessage = "";
            _status = status;
        }

        /// <summary>
        /// Standard-Konstruktor mit erweitertenFehlermeldung.
        /// </summary>
        /// <param name="message">Fehlermeldung.</param>
        /// <param name="innerMessage">Detaillierte Fehlermeldung.</param>
        /// <param name="status">Anwendungsstatus.</param>
        public FLException(string message, string innerMessage, EnumStatus status)
            : base(message)
        {
            _innerMessage = innerMessage;
            _status = status;
        }

        /// <summary>
        /// Konstruktor mit erweitertenFehlermeldung.
        /// </summary>
        /// <param name="message">Fehlermeldung.</param>
        /// <param name="innerMessage">Detaillierte Fehlermeldung.</param>
        public FLException(string message, string innerMessage)
            : this(message, innerMessage, EnumStatus.Message)
        {
        }

        /// <summary>
        /// Konstruktor mit erweiterten FehlermeldungException.
        /// </summary>
        /// <param name="message">Fehlermeldung.</param>
        /// <param name="innerException">Parameter der System.Exception.</param>
        public FLException(string message, System.Exception innerException)
            : this(message, innerException, EnumStatus.Message)
        {
        }

        /// <summary>
        /// Konstruktor mit Fehlermeldung.
        /// </summary>
        /// <param name="message">Fehlermeldung.</param>
        public FLException(string message) : this(message,"",EnumStatus.Message)
        {
        }


        #endregion

        // ** Eigenschaften **
        #region Eigenschaften

        /// <summary>
        /// Anwendungstatus.
        /// </summary>
        public EnumStatus Status
        {
            get { return _status; }
        }

        /// <summary>
        /// Detailierte Fehlermeldung.
        /// </summary>
        public string InnerMessage
        {
            get { return _innerMessage; }
        }

        #endregion
    }
}
