/*
 * Wraps the Win32 mailslot functions from kernel32 so that a Server can create and read a mailslot
 * and a Client can open one by name and write messages to it. API holds the interop structs,
 * constants and extern declarations that both classes inherit. Each class keeps one raw handle,
 * which holds INVALID_HANDLE while nothing is open. Open must succeed before Read, Write or the
 * info calls can do useful work, and Close or Dispose releases the handle. Every read and write
 * here is synchronous, because a null pointer is passed where an OVERLAPPED structure could go.
 */
using System;

using System.Runtime.InteropServices;

namespace Zennelia.Common.Mailslot
{
    /// <summary>
    /// Base class for Server and Client. The externs are protected, so callers reach the kernel
    /// only through the derived classes' methods.
    /// </summary>
    public class API
    {
        /// <summary>
        /// Matches the OVERLAPPED layout of the native ReadFile and WriteFile calls. Server and
        /// Client always pass IntPtr.Zero instead, so this struct is only used by the ref
        /// overloads.
        /// </summary>
        public struct OVERLAPPED
        {
            public int Internal;
            public int InternalHigh;
            public int offset;
            public int OffsetHigh;
            public int hEvent;
        }

        /// <summary>
        /// Passed by ref to CreateMailslot through the Server.Open overload that takes attributes.
        /// The other overloads pass a null pointer, which gives the default security descriptor and
        /// a handle that is not inherited.
        /// </summary>
        public struct SECURITY_ATTRIBUTES
        {
            public int nLength;
            public int lpSecurityDescriptor;
            public int bInheritHandle;
        }

        /// <summary>
        /// Two 32-bit halves of a Win32 FILETIME value, filled in by GetFileTime.
        /// </summary>
        public struct FILETIME
        {
            public uint lowDateTime;
            public uint highDateTime;
        }

        /// <summary>
        /// Groups the three timestamps so that Server.GetTimesInfo can fill all of them in one
        /// GetFileTime call.
        /// </summary>
        public struct Times
        {
            public FILETIME creationTime;
            public FILETIME accessTime;
            public FILETIME lastWriteTime;
        }

        /// <summary>
        /// Win32 uses -1 both for "no next message" in GetMailslotInfo and for an infinite read
        /// timeout, so these two constants share a value.
        /// </summary>
        public const int MAILSLOT_NO_MESSAGE = -1;
        public const int MAILSLOT_WAIT_FOREVER = -1;
        /// <summary>
        /// Cast to IntPtr and used as the "not open" marker for both classes. It equals
        /// INVALID_HANDLE_VALUE, which CreateMailslot and CreateFile return on failure.
        /// </summary>
        public const int INVALID_HANDLE = -1;

        /// <summary>
        /// Client opens the slot with write access only, because a client can only send into a
        /// mailslot.
        /// </summary>
        public const uint GENERIC_WRITE = 0x40000000;
        public const uint FILE_ATTRIBUTE_NORMAL = 0x00000080;

        /// <summary>
        /// Creation dispositions for CreateFile. Client uses OPEN_EXISTING, so its Open fails
        /// unless a slot with that name already exists.
        /// </summary>
        public const uint CREATE_NEW = 1;
        public const uint CREATE_ALWAYS = 2;
        public const uint OPEN_EXISTING = 3;
        public const uint OPEN_ALWAYS = 4;
        public const uint TRUNCATE_EXISTING = 5;

        /// <summary>
        /// ANSI CreateMailslot with an explicit security structure. It returns the read handle of
        /// the new slot.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "CreateMailslotA")]
        protected static extern IntPtr CreateMailslot(string name, int maxMessageSize,
                                            int readTimeout, ref SECURITY_ATTRIBUTES securityAttributes);

        /// <summary>
        /// Same entry point, but a null pointer can be passed for the security attributes.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "CreateMailslotA")]
        protected static extern IntPtr CreateMailslot(string name, int maxMessageSize,
                                            int readTimeout, IntPtr securityAttributes);

        /// <summary>
        /// Returns nonzero on success. Each ref argument receives one field of the slot's state.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "GetMailslotInfo")]
        protected static extern uint GetMailslotInfo(IntPtr mailSlot, ref int maxMessageSize,
                                           ref int nextSize, ref int messageCount, ref int readTimeout);

        /// <summary>
        /// Overload that lets callers pass null pointers for the values they don't need and get
        /// only the message count.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "GetMailslotInfo")]
        protected static extern uint GetMailslotInfo(IntPtr mailSlot, IntPtr maxMessageSize,
                                                IntPtr nextSize, ref int messageCount, IntPtr readTimeout);

        /// <summary>
        /// Changes the read timeout of an existing slot, in milliseconds. MAILSLOT_WAIT_FOREVER
        /// blocks until a message arrives.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "SetMailslotInfo")]
        protected static extern uint SetMailslotInfo(IntPtr mailSlot, int readTimeout);

        [DllImport("kernel32.dll", EntryPoint = "CloseHandle")]
        protected static extern uint CloseHandle(IntPtr handle);

        /// <summary>
        /// Used by Client to open the write end of a slot. Here the security attributes are given
        /// by ref.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "CreateFile")]
        protected static extern IntPtr CreateFile(string fileName,
                                        uint desiredAccess, uint shareMode,
                                        ref SECURITY_ATTRIBUTES securityAttributes,
                                        uint creationDisposition,
                                        uint flagsAndAttributes,
                                        IntPtr templateFile);

        /// <summary>
        /// Null-pointer overload that Client.Open uses.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "CreateFile")]
        protected static extern IntPtr CreateFile(string fileName,
                                        uint desiredAccess, uint shareMode,
                                        IntPtr securityAttributes,
                                        uint creationDisposition,
                                        uint flagsAndAttributes,
                                        IntPtr templateFile);

        /// <summary>
        /// Arrays are marshalled as a pointer to their first element. numberOfBytesWritten receives
        /// the count the kernel reports.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "WriteFile")]
        protected static extern uint WriteFile(IntPtr file,
                                     [MarshalAs(UnmanagedType.LPArray)] byte[] data,
                                     int numberOfBytesToWrite,
                                     ref int numberOfBytesWritten,
                                     ref OVERLAPPED overlapped);

        [DllImport("kernel32.dll", EntryPoint = "WriteFile")]
        protected static extern uint WriteFile(IntPtr file,
                                     [MarshalAs(UnmanagedType.LPArray)] byte[] data,
                                     int numberOfBytesToWrite,
                                     ref int numberOfBytesWritten,
                                     IntPtr overlapped);

        /// <summary>
        /// Reading from a mailslot handle returns one whole message per call. The buffer must be
        /// large enough to hold the next message.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "ReadFile")]
        protected static extern uint ReadFile(IntPtr file,
                                    [MarshalAs(UnmanagedType.LPArray)] byte[] data,
                                    int numberOfBytesToRead,
                                    ref int numberOfBytesRead,
                                    ref OVERLAPPED overlapped);

        [DllImport("kernel32.dll", EntryPoint = "ReadFile")]
        protected static extern uint ReadFile(IntPtr file,
                                    [MarshalAs(UnmanagedType.LPArray)] byte[] data,
                                    int numberOfBytesToRead,
                                    ref int numberOfBytesRead,
                                    IntPtr overlapped);

        /// <summary>
        /// Returns nonzero on success and fills the three FILETIME values for the handle.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "GetFileTime")]
        protected static extern uint GetFileTime(IntPtr file,
                                   ref FILETIME creationTime,
                                   ref FILETIME accessTime,
                                   ref FILETIME lastWriteTime);

    }

    /// <summary>
    /// Owns the read side of a local mailslot. It creates the slot, reads messages, queries its
    /// state and closes it.
    /// </summary>
    public class Server : API, IDisposable
    {

        //#############################################################################################################
        #region "Fields"
        string m_name;
        /// <summary>
        /// Raw slot handle. It holds INVALID_HANDLE whenever no slot is open, and Opened, Open,
        /// Close and Dispose all test it against that value.
        /// </summary>
        IntPtr m_mailslot;
        /// <summary>
        /// The size passed to the last Open call. It is stored here but not read again in this
        /// class.
        /// </summary>
        int m_maxSize;
        #endregion


        //#############################################################################################################
        #region "Constructor"
        public Server()
        {
            // Start in the "not open" state so that the first Open actually creates a slot.
            m_mailslot = (IntPtr)INVALID_HANDLE;
            m_maxSize = 0;
        }
        #endregion


        //#############################################################################################################
        #region "Properties "
        public bool Opened
        {
            get
            {
                // True from a successful Open until a successful Close. If CloseHandle fails, the
                // handle is kept and this property stays true.
                return (m_mailslot != (IntPtr)INVALID_HANDLE);
            }
        }
        #endregion


        //#############################################################################################################
        #region "Methods"
        /// <summary>
        /// Öffnet der Mailslot zum Client.
        /// </summary>
        /// <param name="name">Name vom Client.</param>
        /// <param name="maxMessageSize">Die maximale größe der Nachricht</param>
        /// <param name="readTimeout">Zeitlimit in Millisekunden</param>
        public bool Open(string name, int maxMessageSize, int readTimeout, SECURITY_ATTRIBUTES attributes)
        {
            m_name = name;
            m_maxSize = maxMessageSize;
            // An already-open server keeps its existing handle. Only the stored name and size are
            // overwritten, and readTimeout and attributes are ignored.
            if (m_mailslot == (IntPtr)INVALID_HANDLE)
            {
                // The "\\.\mailslot\" prefix puts the slot on the local machine. For example, the
                // name "Log" becomes \\.\mailslot\Log.
                string slotName = @"\\.\mailslot\" + name;
                m_mailslot = CreateMailslot(slotName, maxMessageSize, readTimeout, ref attributes);
            }
            // CreateMailslot returns INVALID_HANDLE_VALUE on failure, for example when a slot with
            // that name already exists. The handle then stays "not open".
            if (m_mailslot == (IntPtr)INVALID_HANDLE)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Same as the overload above, but passes a null security pointer, so the slot gets default
        /// security.
        /// </summary>
        public bool Open(string name, int maxMessageSize, int readTimeout)
        {
            m_name = name;
            m_maxSize = maxMessageSize;
            if (m_mailslot == (IntPtr)INVALID_HANDLE)
            {
                string slotName = @"\\.\mailslot\" + name;
                m_mailslot = CreateMailslot(slotName, maxMessageSize, readTimeout, (IntPtr)0);
            }
            if (m_mailslot == (IntPtr)INVALID_HANDLE)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Schließen des Servers und löscht den Mailslot.
        /// </summary>
        public bool Close()
        {
            bool returnCode = true;
            // Closing a server that is not open does nothing and reports success.
            if (m_mailslot != (IntPtr)INVALID_HANDLE)
            {
                // CloseHandle returns nonzero on success. Only then is the handle reset, so a
                // failed close can be retried.
                if (CloseHandle(m_mailslot) != 0)
                {
                    m_mailslot = (IntPtr)INVALID_HANDLE;
                }
                else
                {
                    returnCode = false;
                }
            }
            return returnCode;
        }

        /// <summary>
        /// Fills the caller's Info in place from GetMailslotInfo. It returns false if the call
        /// fails, for example when the slot is not open and the handle is still INVALID_HANDLE.
        /// </summary>
        public bool GetSlotInfo(ref Info info)
        {
            uint result = GetMailslotInfo(m_mailslot, ref info.maxMessageSize, ref info.nextSize, ref info.messageCount, ref info.readTimeout);
            if (result == 0)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Fills all three timestamps in one call and returns false when GetFileTime reports
        /// failure.
        /// </summary>
        public bool GetTimesInfo(ref Times times)
        {
            uint result = GetFileTime(m_mailslot, ref times.creationTime, ref times.accessTime, ref times.lastWriteTime);
            if (result == 0)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Reads a message from the mailslot.
        /// </summary>
        /// <param name="buffer">Buffer for the message.</param>
        /// <param name="maxCount">Max size of buffer.</param>
        public int Read(byte[] buffer, int maxCount)
        {
            int numberOfBytesRead = 0;
            // Blocks according to the slot's read timeout. maxCount should not exceed
            // buffer.Length, because the kernel writes up to that many bytes into the array.
            uint result = ReadFile(m_mailslot, buffer, maxCount, ref numberOfBytesRead, IntPtr.Zero);
            if (result == 0)
            {
                // A failed read, including a timeout with no message, returns 0. So does an empty
                // message, and callers cannot tell these cases apart from the return value.
                return 0;
            }
            return numberOfBytesRead;
        }

        public bool SetReadTimeout(int readTimeOut)
        {
            // SetMailslotInfo returns nonzero on success, and that is mapped to true.
            uint result = SetMailslotInfo(m_mailslot, readTimeOut);
            if (result != 0)
            {
                return true;
            }
            return false;
        }

        #region IDisposable Members

        public void Dispose()
        {
            // Dispose ignores Close's result, so a failed CloseHandle during disposal is not
            // reported.
            if (m_mailslot != (IntPtr)INVALID_HANDLE)
            {
                this.Close();
            }
        }

        #endregion

        #endregion

    }

    /// <summary>
    /// Opens the write end of a mailslot by name and sends byte messages into it.
    /// </summary>
    public class Client : API, IDisposable
    {

        //#############################################################################################################
        #region "Fields"
        string m_name;
        IntPtr m_mailslot;
        #endregion


        //#############################################################################################################
        #region "Konstruktoren "
        /// <summary>
        /// Default Konstruktor.
        /// </summary>
        public Client()
        {
            m_name = "";
            m_mailslot = (IntPtr)INVALID_HANDLE;
        }
        #endregion


        //#############################################################################################################
        #region "Methods"
        /// <summary>
        ///  Öffnet den Mailslot mit dem angegebenen Namen.
        /// </summary>
        /// <param name="name">Name des Server (Client).</param>
        public bool Open(string name)
        {
            // The "\\*\mailslot\" form addresses every mailslot with this name in the primary
            // domain, not just the local one. For example, "Log" becomes \\*\mailslot\Log.
            string slotName = @"\\*\mailslot\" + name;
            m_name = name;
            // Share mode 0 and OPEN_EXISTING are used. The handle is write-only, so this object
            // can send messages but cannot read them.
            m_mailslot = CreateFile(slotName, GENERIC_WRITE,
                                            0, IntPtr.Zero,
                                            OPEN_EXISTING, FILE_ATTRIBUTE_NORMAL,
                                            IntPtr.Zero);

            // Any earlier handle is overwritten without being closed, so Close should be called
            // before reopening.
            return (m_mailslot != (IntPtr)INVALID_HANDLE);
        }

        /// <summary>
        /// Schließt der Mailslot zum Client.
        /// </summary>
        public bool Close()
        {
            bool returnCode = true;
            if (m_mailslot != (IntPtr)INVALID_HANDLE)
            {
                // As in Server.Close, the handle is reset only after CloseHandle succeeds. A
                // client that was never opened returns true.
                if (CloseHandle(m_mailslot) != 0)
                {
                    m_mailslot = (IntPtr)INVALID_HANDLE;
                }
                else
                {
                    returnCode = false;
                }
            }
            return returnCode;
        }

        /// <summary>
        /// Schreibt der Mailslot zum Client,
        /// </summary>
        /// <param name="data">Array für zu übertragene Daten.</param>
        /// <param name="countBytes">Anzahl der zu übertragenden Daten</param>
        public int Write(byte[] data, int countBytes)
        {
            // Synchronous write with no OVERLAPPED structure. The value returned is the byte count
            // the kernel reports, not countBytes.
            int numberOfBytesWritten = 0;
            uint result = WriteFile(m_mailslot, data,
                                    countBytes, ref numberOfBytesWritten, IntPtr.Zero);
            // A failed write returns 0, the same as a zero-length write.
            if (result == 0)
            {
                return 0;
            }
            return numberOfBytesWritten;
        }

        public bool Opened
        {
            get
            {
                return (m_mailslot != (IntPtr)INVALID_HANDLE);
            }
        }
        #endregion


        //#############################################################################################################
        #region IDisposable Members

        public void Dispose()
        {
            // Close already checks the handle, so disposing a client that was never opened or is
            // already closed is harmless.
            this.Close();
        }
        #endregion

    }


}
