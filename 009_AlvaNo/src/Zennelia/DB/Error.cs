/*
 * Holds the last database error as static, process-wide state: a numeric code and a reason.
 * Setting Code also resets the reason to DBError, so a caller wanting another reason must set Enum
 * after Code.
 */
namespace Zennelia.DB
{
    using System;
    using System.Windows.Forms;

    public class Error
    {
        protected static Reason _reason;
        protected static int _code;

        public static int Code
        {
            get
            {
                return _code;
            }
            set
            {
                _code = value;
                _reason = Reason.DBError;
            }
        }

        public static Reason Enum
        {
            get
            {
                return _reason;
            }
            set
            {
                _reason = value;
            }
        }

        public enum Reason
        {
            DBError,
            InternalError,
            ProjectConvert,
            ProjectToList
        }
    }
}
