/*
 * Wraps a native record store that is opened by path and then used through a short handle, with
 * records picked by two short keys and a record number. FLDB keeps that handle, the current keys
 * and one unmanaged buffer, and marshals struct types into and out of that buffer. Read and Write
 * record the struct type and size; ReadNext and WriteNext reuse them, so a keyed call has to come
 * first. PositionReader points the same native entry points straight at a PositionRecord field
 * instead of the buffer. Two helpers convert between DateTime and whole seconds counted from 1970.
 */
using System;
using System.Runtime.InteropServices;
using Zennelia.API.DB;

namespace Zennelia.API
{
	/// <summary>
	/// Base Class for all DataBase objects
	/// </summary>
    public class FLDB : IDisposable
	{
		// FLDBBase funtions
		[DllImport("FLDBBase.dll", EntryPoint = "DB_Open", CharSet = CharSet.Ansi)]
		static extern short DBOpen(string path);
		/// <summary>
		/// Like DBOpen, this returns the handle; Open treats a negative value as failure.
		/// </summary>
		[DllImport("FLDBBase.dll", EntryPoint = "DB_OpenReadOnly", CharSet = CharSet.Ansi)]
        static extern short DBOpenReadOnly(string path);
		[DllImport("FLDBBase.dll", EntryPoint="DB_Close", CharSet = CharSet.Ansi)]
		static extern short DBClose(short sHnd);
		/// <summary>
		/// The keyed calls take the handle, both keys and a record number. The Next variants take
		/// only the handle and buffer, so which record they touch is decided inside the native
		/// library.
		/// </summary>
		[DllImport("FLDBBase.dll", EntryPoint = "DB_Del", CallingConvention=CallingConvention.StdCall)]
        internal static extern short DBDel(short sHnd, short sKey1, short sKey2, short lNum);
		[DllImport("FLDBBase.dll", EntryPoint = "DB_DelNext", CallingConvention=CallingConvention.StdCall)]
        internal static extern short DBDelNext(short sHnd);
		/// <summary>
		/// Takes no handle, so the keys it fills in do not come from any particular FLDB instance.
		/// </summary>
		[DllImport("FLDBBase.dll", EntryPoint = "DB_GetKeys", CallingConvention=CallingConvention.StdCall)]
        internal static extern void DBGetKeys(ref short K1, ref short K2);
		[DllImport("FLDBBase.dll", EntryPoint = "DB_Read", CallingConvention=CallingConvention.StdCall)]
        internal static extern short DBRead(short sHnd, short sKey1, short sKey2, short lNum, short sSize, IntPtr data);
		[DllImport("FLDBBase.dll", EntryPoint = "DB_ReadNext", CallingConvention=CallingConvention.StdCall)]
        internal static extern short DBReadNext(short sHnd, IntPtr data);
		[DllImport("FLDBBase.dll", EntryPoint = "DB_Write", CallingConvention=CallingConvention.StdCall)]
        internal static extern short DBWrite(short sHnd, short sKey1, short sKey2, short lNum, short sSize, IntPtr data);
		[DllImport("FLDBBase.dll", EntryPoint = "DB_WriteNext", CallingConvention=CallingConvention.StdCall)]
        internal static extern short DBWriteNext(short sHnd, IntPtr data);
		[DllImport("FLDBBase.dll", EntryPoint = "DB_WriteAdd", CallingConvention=CallingConvention.StdCall)]
        internal static extern short DBWriteAdd(short sHnd, short sKey1, short sKey2, short lNum, short sSize, IntPtr data);
		/// <summary>
		/// These take a file path and no handle, so they can be called without Open.
		/// </summary>
		[DllImport("FLDBBase.dll", CallingConvention=CallingConvention.StdCall, CharSet = CharSet.Ansi, EntryPoint = "DB_GetPreview")]
		public static extern IntPtr DBGetPreview(string path);
		[DllImport("FLDBBase.dll", CallingConvention=CallingConvention.StdCall, CharSet = CharSet.Ansi, EntryPoint = "FLDB_ReadHeader")]
		public static extern int DBReadHeader(string path, ref short prgKey, out DB.Structs.PROINFO proInfo, out DB.Structs.PositionRecord posInfo, out DB.Structs.EXCHANGE exchange);
		[DllImport("FLDBBase.dll", CallingConvention=CallingConvention.StdCall, CharSet = CharSet.Ansi, EntryPoint = "FLDB_WriteHeader")]
		public static extern int DBWriteHeader(string path, ref short prgKey, ref  DB.Structs.PROINFO proInfo, ref  DB.Structs.PositionRecord posInfo, ref DB.Structs.EXCHANGE exchange);

		/// <summary>
		/// Values for the key fields; PositionReader uses K_POSINFO as its Key1.
		/// </summary>
		public const short K_PROGRAM      =20001;
		public const short K_PROPOS     =30000;
		public const short K_INDEX      =30001;
		public const short K_POSINFO    =30002;
		public const short K_PROINFO    =30003;
		public const short K_TITEL      =30004;
		public const short K_DELSIZE    =30005;
		public const short K_WILD       =32762;

		/// <summary>
		/// A value of -1 means no handle; Open, Close and Dispose test its sign.
		/// </summary>
		internal short _sHnd = -1;
		internal short _sKey1 = -1;
		internal short _sKey2 = -1;
		/// <summary>
		/// Capacity of _buffer in bytes. Only AssureBuffer changes it, and only upward.
		/// </summary>
		internal int _maxSize = 32000;
		/// <summary>
		/// Allocated on a successful Open or in the handle constructor, kept across Close, and
		/// freed only in Dispose.
		/// </summary>
		internal IntPtr _buffer = IntPtr.Zero;
        public const string FLDBNAME = "FLDBBase.dll";

		public FLDB()
		{
		}

        /// <summary>
        /// Wraps a handle opened elsewhere. _isHnd then makes Open refuse and stops Close from
        /// calling DBClose. A negative hnd leaves the object unopened and without a buffer.
        /// </summary>
        public FLDB(short hnd)
        {
            if (hnd > -1)
            {
                _sHnd = hnd;
                _isHnd = true;
                _buffer = Marshal.AllocHGlobal(_maxSize);
			}

        }
       
		/// <summary>
		/// Set only by the handle constructor.
		/// </summary>
		internal bool _isHnd = false;
		public static DateTime origin = new DateTime(1970, 1, 1, 0, 0, 0);
		/// <summary>
		/// _structSize is set through AssureBuffer. _structType is set by Read and Write and reused
		/// by ReadNext and WriteNext.
		/// </summary>
		internal short _structSize;
		internal Type _structType;
		/// <summary>
		/// Kept so that opening the same path again reports success.
		/// </summary>
		internal string _path;

		/// <summary>
		/// Key1 and Key2 are passed to every keyed Read, Write and Del, so a change applies from
		/// the next such call.
		/// </summary>
		public short Key1
		{
			get
			{
				return _sKey1;
			}
			set
			{
				_sKey1 = value;
			}
		}

        public short Key2
        {
            get
            {
                return _sKey2;
            }
            set
            {
                _sKey2 = value;
            }
        }

		/// <summary>
		/// Shared unmanaged buffer; every Read, ReadNext, Write and WriteNext overwrites its
		/// contents.
		/// </summary>
		public IntPtr Buffer
		{
			get
			{
				return _buffer;
			}
		}

		/// <summary>
		/// The setter goes through AssureBuffer, so the buffer grows before the new size is
		/// recorded.
		/// </summary>
		public short StructSize
		{
			get
			{
				return _structSize;
			}
			set
			{
				AssureBuffer(value);
			}
		}

		/// <summary>
		/// open file dependend on current virtual permission.
		/// </summary>
		/// <returns>true if successful</returns>
		public bool Open(string path)
		{
			// Defaults to opening for writing.
			return Open(path, false);
		}

        /// <summary>
        /// Open file ass read only database.
        /// </summary>
        /// <returns>true if successful</returns>
        public bool Open(string path, bool readOnly)
        {
            // A wrapped handle cannot be replaced by opening a file.
            if (_isHnd)
                return false;

            bool ret = false;
            // Only opens when no handle is held. If one is held, the result is true only when the
            // path matches the open one ignoring case; either way the current handle is kept.
            if (_sHnd < 0)
            {
                if (readOnly)
                {
                    _sHnd = DBOpenReadOnly(path);
                }
                else
                {
                    _sHnd = DBOpen(path);
                }
                if (_sHnd >= 0)
                {
                    _path = path;
                    // Allocated once and reused across Close and Open pairs.
                    if (_buffer == IntPtr.Zero)
                    {
                        _buffer = Marshal.AllocHGlobal(_maxSize);
                    }
                    // succesfully opened
                    ret = true;
                }
            }
            else
            {
                if (string.Compare(path, _path, true) == 0)
                    ret = true;
            }
            return ret;
        }

        /// <summary>
        /// Resets the handle even for a wrapped handle; the buffer stays until Dispose.
        /// </summary>
        public void Close()
        {
            if (!_isHnd)
                DBClose(_sHnd);
            _sHnd = -1;
        }

		/// <summary>
		/// Read content of passed struct
		/// </summary>
        public virtual object Read(long lRecNum, Type type)
        {
            // For a 24-byte struct, StructSize becomes 24, the buffer stays at its 32000 capacity,
            // and 24 is passed as sSize.
            _structType = type;
            this.StructSize = (short)Marshal.SizeOf(type);
            // Only the low 16 bits of the record number are passed, so 70000 arrives as 4464. A
            // native result of zero or less yields null.
            if (DBRead(_sHnd, _sKey1, _sKey2, (short)lRecNum, _structSize, _buffer) <= 0)
                return null;
            return Marshal.PtrToStructure(_buffer, _structType);
        }

		/// <summary>
		/// Read next object from database.
		/// </summary>
        public virtual object ReadNext()
        {
            // Marshals with the type from the last Read or Write.
            if (DBReadNext(_sHnd, _buffer) <= 0)
                return null;
            return Marshal.PtrToStructure(_buffer, _structType);
        }

		/// <summary>
		/// Write to database
		/// </summary>
        public virtual short Write(long lRecNum, object data)
        {
            // Sets the type and size exactly as Read does, then copies data into the buffer before
            // the native call.
            _structType = data.GetType();
            StructSize = (short)Marshal.SizeOf(_structType);
            Marshal.StructureToPtr(data, this._buffer, true);
            return DBWrite(_sHnd, _sKey1, _sKey2, (short)lRecNum, _structSize, _buffer);
        }

        /// <summary>
        /// Accepts only the type of the last Read or Write; any other type returns 0 without a
        /// native call.
        /// </summary>
        public virtual short WriteNext(object data)
        {
            if (data.GetType() != this._structType)
                return (short)0;
            Marshal.StructureToPtr(data, this._buffer, true);
            return DBWriteNext(_sHnd, _buffer);
        }

        public virtual short Del(short lNum)
        {
            return DBDel(_sHnd, _sKey1, _sKey2, lNum);
        }

        public virtual short DelNext()
        {
            return DBDelNext(_sHnd);
        }

        public void GetKeys(ref short key1, ref short key2)
        {
            DBGetKeys(ref key1, ref key2);
        }

        /// <summary>
        /// Only grows the buffer. With capacity 32000, a size of 32500 reallocates to 32500; a size
        /// of 100 keeps the existing buffer and only records 100. Returns the possibly moved
        /// pointer.
        /// </summary>
        protected IntPtr AssureBuffer(short size)
        {
            if (size > _maxSize)
            {
                _buffer = Marshal.ReAllocHGlobal(_buffer, new IntPtr(size));
                _maxSize = size;
            }
            this._structSize = size;

            return _buffer;
        }

        /// <summary>
        /// Zeroing _buffer after freeing it means a second Dispose skips FreeHGlobal.
        /// </summary>
        public void Dispose()
        {
            if (_sHnd >= 0)
                Close();
            if (_buffer != IntPtr.Zero)
                Marshal.FreeHGlobal(_buffer);
            _buffer = IntPtr.Zero;
        }

        /// <summary>
        /// Whole seconds become ticks added to origin; 86400 gives 2 January 1970 at midnight.
        /// </summary>
        public static DateTime DateTimeFromUnixTime(UInt32 time)
        {
            return origin + new TimeSpan((long)time * TimeSpan.TicksPerSecond);
        }

        /// <summary>
        /// Integer division drops any fraction of a second.
        /// </summary>
        public static UInt32 UnixTimeFromDateTime(DateTime time)
        {
            UInt64 dDiff = (UInt64) (time.Ticks - origin.Ticks);
            UInt32 unixTime = (UInt32) (dDiff / (UInt64)TimeSpan.TicksPerSecond);
            return unixTime;
        }

	}

	/// <summary>
	/// Reader for a *.pos file.
	/// </summary>
    public class PositionReader : FLDB
	{
		/// <summary>
		/// Same native entry points as FLDB, but the marshaller copies the PositionRecord by
		/// reference, bypassing _buffer.
		/// </summary>
		[DllImport("FLDBBase.dll", EntryPoint = "DB_Read", CallingConvention=System.Runtime.InteropServices.CallingConvention.StdCall)]
		internal static extern short DBReadPosL(short sHnd, short sKey1, short sKey2, short lNum, short sSize, ref DB.Structs.PositionRecord record);
		[DllImport("FLDBBase.dll", EntryPoint = "DB_ReadNext", CallingConvention=System.Runtime.InteropServices.CallingConvention.StdCall)]
		internal static extern short DBReadPosNextL(short sHnd, ref DB.Structs.PositionRecord record);
		[DllImport("FLDBBase.dll", EntryPoint = "DB_Write", CallingConvention=System.Runtime.InteropServices.CallingConvention.StdCall)]
		internal static extern short DBWritePosL(short sHnd, short sKey1, short sKey2, short lNum, short sSize, ref DB.Structs.PositionRecord record);
		[DllImport("FLDBBase.dll", EntryPoint = "DB_WriteNext", CallingConvention=System.Runtime.InteropServices.CallingConvention.StdCall)]
		internal static extern short DBWriteNextPosL(short sHnd, ref DB.Structs.PositionRecord record);
		[DllImport("FLDBBase.dll", EntryPoint = "DB_WriteAdd", CallingConvention=System.Runtime.InteropServices.CallingConvention.StdCall)]
		internal static extern short DBWriteAddPosL(short sHnd, short sKey1, short sKey2, short lNum, short sSize, ref DB.Structs.PositionRecord record);

        /// <summary>
        /// Byte size of PositionRecord, passed as sSize on every keyed call.
        /// </summary>
        private short _sSizeOf;

		/// <summary>
		/// Public; each read overwrites it and each write sends its current contents.
		/// </summary>
		public DB.Structs.PositionRecord _record;

        /// <summary>
        /// Key1 is K_POSINFO and Key2 stays -1 until PrgKey is set.
        /// </summary>
        public PositionReader()
        {
            this._record = new DB.Structs.PositionRecord();
            this._sSizeOf = (short)Marshal.SizeOf(_record);
            // Standard record for Position Info 
            this._sKey2 = -1;
            this._sKey1 = FLDB.K_POSINFO;
        }

		/// <summary>
		/// Reads record info from the database
		/// </summary>
		/// <param name="lRecNum">Record Number.</param>
		/// <returns>0 when ok</returns>
        public short Read(long lRecNum)
        {
            // Without an open handle this returns -1 and makes no native call.
            short ret = -1;
            if (_sHnd > -1)
            {
                int thisSize = Marshal.SizeOf(_record);
                ret = DBReadPosL(this._sHnd, this._sKey1, this._sKey2, (short)lRecNum, this._sSizeOf, ref _record);
            }
            return ret;
        }

		/// <summary>
		/// Read next record from the database
		/// </summary>
		/// <returns>0 when ok.</returns>
        public short ReadNext()
        {
            // Unlike Read, no handle check is made here.
            return DBReadPosNextL(this._sHnd, ref _record);
        }

		/// <summary>
		/// Writes record to the database at given position.
		/// </summary>
		/// <returns>0 when ok</returns>
        public short Write(long lRecNum)
        {
            return DBWritePosL(_sHnd, _sKey1, _sKey2, (short)lRecNum, this._sSizeOf, ref _record);
        }

		/// <summary>
		/// Writes udated record or new record to database.
		/// </summary>
		/// <returns>0 when ok</returns>
		public short WriteNext()
        {
            int thisSize = Marshal.SizeOf(_record);
            return DBWriteNextPosL(_sHnd, ref _record);
        }

		/// <summary>
		/// Write-only; it sets Key2, the second key of every keyed call.
		/// </summary>
		public short PrgKey 
		{
			set
			{
				_sKey2 = value;
			}
		}

		/// <summary>
		/// Both values come from the Base part of the last record read.
		/// </summary>
		public ushort PosID
        {
            get
            {
                return _record.Base.Id;
            }
            set
            {
            }
        }

        public ushort PosCtrl
        {
            get
            {
                return _record.Base.Control;
            }
            set
            {
            }
        }

	}
}
