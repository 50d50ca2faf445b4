/*
 * Declares value types laid out for marshaling to and from unmanaged memory, so field order, sizes
 * and packing must stay exactly as declared. Every structure uses sequential layout with 2-byte
 * packing, and every string is an inline ByValTStr buffer of SizeConst characters rather than a
 * pointer. Nested types are embedded by value: POINT3D inside WORLD3D, WORLD3D inside POSINFO, and
 * POSINFO, PAGEINFO and POSINFOEX inside PositionRecord. Resizing any one of them therefore shifts
 * every later offset in its containers. EXCHANGE carries project, position and program texts plus
 * paths in one block and can be duplicated with its copy constructor.
 */
namespace Zennelia.API.DB.Structs
{
	using System;
	using System.Runtime.InteropServices;

	// ----------------------- Struktur von Zennelia.dll (Base)

    [StructLayout(LayoutKind.Sequential, Pack = 2)]
    public struct ProjectRecord
    {
        /// <summary>
        /// With one byte per character under the default ANSI marshaling, the fields sit at these
        /// offsets: Size 0, Version 2, Ident 4, Path 8, Name 268, Author 310, Passwort 340, Created
        /// 350, Changed 375, NumberOfPositions 400, CreateTime 402, ChangeTime 406 and Ctrl 410.
        /// That makes 412 bytes in all.
        /// </summary>
        public short Size;
        public ushort Version;      //Versions von Zennelia
        public uint Ident;
        /// <summary>
        /// ByValTStr copies the string into a fixed inline buffer, and a longer value is cut to
        /// SizeConst - 1 characters so the terminating null still fits, here at most 259.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]       //260
        public string Path;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 42)]        //42
        public string Name;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 30)]        //30
        public string Author;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 10)]        //10
        public string Passwort;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 25)]       //25
        public string Created;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 25)]       //25
        public string Changed;
        public short NumberOfPositions;
        public uint CreateTime;
        public uint ChangeTime;
        public ushort Ctrl;
    };


    /// <summary>
    /// The three floats are private and take 12 bytes, and WORLD3D embeds three of these as 36
    /// bytes.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 2)]
    public struct POINT3D
    {
        float X;
        float Y;
        float Z;
    };

    [StructLayout(LayoutKind.Sequential, Pack = 2)]
    public struct WORLD3D
    {
        POINT3D PO;
        POINT3D NormX;
        POINT3D NormZ;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 2)]
    public struct PROINFO
    {
        public ushort Id;
        public ushort Control;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 42)]        //42
        public string Name;
        public uint Ident;
        public ushort Version;

        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 30)]        //30
        public string Author;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 10)]        //10
        public string Password;

        public uint CreateTime;
        public uint ChangeTime;
        public short ClientNumber;
    };

    /// <summary>
    /// Pack = 2 lets the 4-byte Id1 start at offset 62, right after NameShort, instead of being
    /// padded to 64. That gives Id2 66, NumRecord 70, the times 72 and 76 and Coord 80, so POSINFO
    /// spans 116 bytes.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 2)]
    public struct POSINFO
    {
        public ushort Id;
        public ushort Control;
        public short DataVersion;        // Datenfeldversion eines Programms
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 6)]         // 6
        public string ProgramVersion;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 40)]        // 40
        public string Synopsis;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 10)]        // 10
        public string NameShort;
        public Int32 Id1;
        public Int32 Id2;
        public short NumRecord;
        public uint CreateTime;
        public uint ChangeTime;
        public WORLD3D Coord;
    };

    /// <summary>
    /// The fields end at offset 25 after the 17-character Reserve, so the 2-byte packing rounds
    /// PAGEINFO up to 26 bytes.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 2)]
    public struct PAGEINFO
    {
        public ushort Start;
        public ushort Count;
        public uint PrintTime;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 17)]        //17
        public string Reserve;
    };  
  
    /// <summary>
    /// The parts are laid end to end: Base at 0, Page at 116 and Extend at 142, making 440 bytes.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 2)]
    public struct PositionRecord
    {
        public POSINFO Base;
        public PAGEINFO Page;
        public POSINFOEX Extend;
    }

    [StructLayout(LayoutKind.Sequential, Pack = 2)]
    public struct POSINFOEX
    {
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 42)]        //42
        public string Name;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 256)]       //256
        public string Description;
    };

    /// <summary>
    /// Austauschdaten einer Position zwischen Projektverwaltung und Programm.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 2)]
    public struct EXCHANGE
    {
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]       //260
        public string DataPath;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 42)]        //42
        public string ProjectName;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 30)]        //30
        public string Author;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 42)]        //42
        public string PositionName;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 42)]        //42
        public string ProgramName;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 40)]        //40
        public string Synopsis;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 256)]       //256
        public string Description;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]       //260
        public string TmpPath;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]       //260
        public string TmpFile;

        /// <summary>
        /// Kopie einer Austauschstruktur.
        /// </summary>
        public EXCHANGE(ref EXCHANGE exchange)
        {
            // Assigning to this copies every field of the source in one step, including the string
            // references, and passing by ref avoids an extra copy of the large argument.
            this = exchange;
        }
    };
}
