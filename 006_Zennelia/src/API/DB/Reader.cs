/*
 * Wraps a native record database. Open obtains a short handle, where a negative value means
 * nothing is open, and reads, writes and deletes pass that handle with two short keys and a record
 * number. Reader moves records through one unmanaged buffer, marshalling any struct type in and
 * out of it. It remembers the last type and size so ReadNext and WriteNext can go on with the same
 * layout. PositionReader calls the same native entry points but marshals its PositionRecord field
 * directly by reference, with no buffer. Dispose closes the handle and frees the buffer.
 */
using System;
using System.Runtime.InteropServices;

namespace Zennelia.API.DB
{
	public class Reader : IDisposable
	{
		#region declares
		public const short K_POSINFO		= 30002;
		public const short K_POS_RECORD		= 30003;
		public const string FLDBUSED		= "fldb900.dll";

		[DllImport(FLDBUSED, EntryPoint="DBOpen", CharSet=CharSet.Ansi)]
		private static extern short DBOpen(string path);
		[DllImport(FLDBUSED, EntryPoint="DBOpenReadOnly", CharSet=CharSet.Ansi)]
		private static extern short DBOpenReadOnly(string path);
		[DllImport(FLDBUSED, EntryPoint="DBClose", CharSet=CharSet.Ansi)]
		private static extern short DBClose(short sHnd);
		[DllImport(FLDBUSED, CallingConvention=CallingConvention.StdCall)]
		internal static extern short DBDel(short sHnd,short sKey1,short sKey2,short lNum);
		[DllImport(FLDBUSED, CallingConvention=CallingConvention.StdCall)]
		internal static extern short DBDelNext(short sHnd);
		[DllImport(FLDBUSED, CallingConvention=CallingConvention.StdCall)]
		internal static extern void DBGetKeys(ref short K1, ref short K2);
		[DllImport(FLDBUSED, CallingConvention=CallingConvention.StdCall)]
		internal static extern short DBRead(short sHnd,short sKey1,short sKey2,short lNum,short sSize, IntPtr data);
		[DllImport(FLDBUSED, CallingConvention=CallingConvention.StdCall)]
		internal static extern short DBReadNext(short sHnd, IntPtr data);
		[DllImport(FLDBUSED, CallingConvention=CallingConvention.StdCall)]
		internal static extern short DBWrite(short sHnd,short sKey1,short sKey2,short lNum,short sSize, IntPtr data);
		[DllImport(FLDBUSED, CallingConvention=CallingConvention.StdCall)]
		internal static extern short DBWriteNext(short sHnd, IntPtr data);
		[DllImport(FLDBUSED, CallingConvention=CallingConvention.StdCall)]
		internal static extern short DBWriteAdd(short sHnd,short sKey1,short sKey2,short lNum,short sSize, IntPtr data);
		#endregion

		#region members
		/// <summary>
		/// -1 marks the closed state: Open only opens when this is negative, and Dispose only
		/// closes when it is not.
		/// </summary>
		internal short _sHnd						= -1;
		internal short _sKey1						= -1;
		internal short _sKey2						= -1;
		internal short _structSize;
		internal int _maxSize						= 32000;
		/// <summary>
		/// Allocated on the first successful Open and kept across Close, so a reopened reader
		/// reuses it; freed only in Dispose.
		/// </summary>
		internal IntPtr _buffer				= IntPtr.Zero;
		/// <summary>
		/// Set by Read and Write and used by ReadNext and WriteNext, which take no type of their
		/// own.
		/// </summary>
		internal Type _structType;
		internal string _path;
		#endregion

		#region methods and properties
		public Reader()
		{
		}
		public short Key1
		{
			get {return _sKey1;}
			set {_sKey1 = value;}
		}
		public short Key2
		{
			get {return _sKey2;}
			set {_sKey2 = value;}
		}
		/// <summary>
		/// Records size as the current struct size and reallocates only above the capacity: a
		/// 100-byte struct keeps the 32000-byte buffer, while a 32100-byte struct reallocates to
		/// 32100 and raises _maxSize, so the buffer never shrinks.
		/// </summary>
		public IntPtr AssureBuffer(short size)
		{
			if (size > _maxSize)
			{
				_buffer = Marshal.ReAllocHGlobal(_buffer, new IntPtr(size));
				_maxSize = size;
			}
			_structSize = size;
			return _buffer;
		}
		public IntPtr Buffer
		{
			get {return _buffer;}
		}
		public short StructSize
		{
			get {return _structSize;}
			set {AssureBuffer(value);}
		}

		public bool Open(string path)
		{
			return Open(path, false);
		}

		/// <summary>
		/// Returns true when a new handle is obtained, or when one is already open on the same path
		/// compared case-insensitively; an open handle on another path gives false and is left as
		/// it is.
		/// </summary>
		public bool Open(string path, bool readOnly)
		{
			bool result = false;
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
					if (_buffer == IntPtr.Zero)
					{
						_buffer = Marshal.AllocHGlobal(_maxSize);
					}
					result = true;
				}
			}
			else if(string.Compare(path, _path, true) == 0)
			{
				result = true;
			}
			return result;
		}

		public void Close()
		{
			DBClose(_sHnd);
			_sHnd = -1;
		}

		/// <summary>
		/// Sizes the buffer for type, lets the native read fill it and copies it into a new boxed
		/// struct; a native result of zero or less gives null. The record number is narrowed to
		/// short.
		/// </summary>
		public virtual Object Read(long lRecNum, Type type)
		{
			_structType = type;
			StructSize = (short)Marshal.SizeOf(type);
			if (DBRead(_sHnd, _sKey1, _sKey2, (short)lRecNum, _structSize, _buffer) <= 0)
			{
				return null;
			}
			return Marshal.PtrToStructure(_buffer, _structType);
		}

		public virtual object ReadNext()
		{
			if (DBReadNext(_sHnd, _buffer) <= 0)
			{
				return null;
			}
			return Marshal.PtrToStructure(_buffer, _structType);
		}

		/// <summary>
		/// Marshals data into the buffer sized for its runtime type and returns the native result
		/// unchanged. Passing true to StructureToPtr releases what the previous buffer contents
		/// referenced before overwriting them.
		/// </summary>
		public virtual short Write(long lRecNum, object data)
		{
			_structType = data.GetType();
			StructSize = (short)Marshal.SizeOf(_structType);
			Marshal.StructureToPtr(data, _buffer, true);
			return DBWrite(_sHnd, _sKey1, _sKey2, (short)lRecNum, _structSize, _buffer);
		}

		/// <summary>
		/// Writes only when data has exactly the type of the last Read or Write, for which the
		/// buffer was sized; any other type returns 0 without a native call.
		/// </summary>
		public virtual short WriteNext(object data)
		{
			if (data.GetType() == _structType)
			{
				Marshal.StructureToPtr(data, _buffer, true);
				return DBWriteNext(_sHnd, _buffer);
			}
			return 0;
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
		/// Zeroing the pointer after freeing makes a second Dispose skip the free.
		/// </summary>
		public void Dispose()
		{
			if (_sHnd >= 0)
			{
				Close();
			}
			if (_buffer != IntPtr.Zero)
			{
				Marshal.FreeHGlobal(_buffer	);
			}
			_buffer = IntPtr.Zero;
		}

		#endregion
	}

	public class PositionReader : Reader
	{
		#region declares
		[DllImport(FLDBUSED, EntryPoint="DBRead", CallingConvention=CallingConvention.StdCall)]
		internal static extern short DBReadPosL(short sHnd,short sKey1,short sKey2,short lNum,short sSize, ref Structs.PositionRecord record);
		[DllImport(FLDBUSED, EntryPoint="DBReadNext", CallingConvention=CallingConvention.StdCall)]
		internal static extern short DBReadPosNextL(short sHnd, ref Structs.PositionRecord record);
		[DllImport(FLDBUSED, EntryPoint="DBWrite", CallingConvention=CallingConvention.StdCall)]
		internal static extern short DBWritePosL(short sHnd,short sKey1,short sKey2,short lNum,short sSize, ref Structs.PositionRecord record);
		[DllImport(FLDBUSED, EntryPoint="DBWriteNext", CallingConvention=CallingConvention.StdCall)]
		internal static extern short DBWriteNextPosL(short sHnd, ref Structs.PositionRecord record);
		[DllImport(FLDBUSED, EntryPoint="DBWriteAdd", CallingConvention=CallingConvention.StdCall)]
		internal static extern short DBWriteAddPosL(short sHnd,short sKey1,short sKey2,short lNum,short sSize, ref Structs.PositionRecord record);
		#endregion

		#region members
		private short _sSizeOf;
		public Structs.PositionRecord _record;
		#endregion

		#region methods and properties
		/// <summary>
		/// Key1 starts as K_POSINFO and Key2 stays -1 until PrgKey sets it.
		/// </summary>
		public PositionReader()
		{
			_record = new Structs.PositionRecord();
			_sSizeOf = (short)Marshal.SizeOf(_record);
			_sKey2 = -1;
			_sKey1 = K_POSINFO;
		}

		/// <summary>
		/// Returns -1 without a native call when no database is open; otherwise returns the native
		/// result and leaves the record in _record.
		/// </summary>
		public short Read(long lRecNum)
		{
			short result = -1;
			if (_sHnd > -1)
			{
				result = DBReadPosL(_sHnd, _sKey1, _sKey2, (short)lRecNum, _sSizeOf, ref _record);
			}
			return result;
		}

		/// <summary>
		/// Hides the base ReadNext with a version that returns a status; code that holds this
		/// object as a Reader calls the base method, which uses the shared buffer and the last
		/// struct type.
		/// </summary>
		public new short ReadNext()
		{
			return DBReadPosNextL(_sHnd, ref _record);
		}

		public short Write(long lRecNum)
		{
			return DBWritePosL(_sHnd, _sKey1, _sKey2, (short)lRecNum, _sSizeOf, ref _record);
		}

		public short WriteNext()
		{
			return DBWriteNextPosL(_sHnd, ref _record);
		}

		public short PrgKey
		{
			set {_sKey2 = value;}
		}

		public ushort PosID
		{
			get {return _record.Base.Id;}
			set {}
		}

		public ushort PosCtrl
		{
			get {return _record.Base.Control;}
			set {}
		}
		#endregion
	}
}
