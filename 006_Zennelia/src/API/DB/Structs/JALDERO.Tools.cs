namespace Zennelia.API.DB.Structs
{
	using System;
	using System.Runtime.InteropServices;
	using System.Drawing;
	using Zennelia.Common;
	using System.ComponentModel;


	//==============================================================================
	[StructLayout(LayoutKind.Sequential, Pack=2)]
	public struct POSINFO
	{
		// Kennung (Hexadezimalzahl)
		public UInt16 Id;
		// Kontrollwort
		public UInt16 Control;
		// Aenderungsstand des Arbeitsbereiches
		public Int16 DataVersion;
		// Programmkennung
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=6)]
		public string ProgramVersion;
		// Aufgabenstellung
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=40)]
		public string Synopsis;
		// Kurzbezeichnung Pos.
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=10)]
		public string NameShort;
		// Ident-Nr. Projekt
		public Int32 Id1;
		// Ident.Nr. Position
		public Int32 Id2;
		// laufende Nummer Position im Projekt
		public Int16 NumRecord;
		// Zeitpunkt Erstellung
		public UInt32 CreateTime;
		// Zeitpunkt Bearbeitung
		public UInt32 ChangeTime;
		// wird an andere Programmversion nicht uebergeben
		public WORLD3D Coord;
	}

	//==============================================================================
	[StructLayout(LayoutKind.Sequential, Pack=2)]
	public struct PAGEINFO
	{
		// lfd. Nr.der ersten Seite in der Druckliste (Option)
		public UInt16 Start;
		// Anzahl der Seiten (Option)
		public UInt16 Count;
		// Zeitpunkt letzter Ausdruck (Option)
		public UInt32 PrintTime;
		// Reserve
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=17)]
		public string Reserve;
	}

	//==============================================================================
	[StructLayout(LayoutKind.Sequential,Pack=2)]
	public struct WORLD3D
	{
		// Cursorposition
		private POINT3D PO;
		//Normalenvektor X-Achse
		private POINT3D NormX;
		//Normalenvektor Z-Achse
		private POINT3D NormZ;
	}

	[StructLayout(LayoutKind.Sequential, Pack=2)]
	public struct POINT3D
	{
		//Koordinate
		private float X;
		//Koordinate
		private float Y;
		//Koordinate
		private float Z;
	}


	//==============================================================================
	[StructLayout(LayoutKind.Sequential,Pack=2)]
	public struct PositionRecord
	{
		// Basisinformation (Arbeitsdatei)
		public POSINFO Base;
		// Druckinformation (Druckdatei)
		public PAGEINFO Page;
		// Erweiterung der Basisinformation (Alt-Schnittstelle)
		public POSINFOEX Extend;
	}

	//==============================================================================
	[StructLayout(LayoutKind.Sequential,Pack=2)]
	public struct ProjectRecord
	{
			
		// Groesse des Projektsaetzes
		public Int16 Size;
		// Aenderungsstand der Projektdateien
		public UInt16 Version;
		// Ident-Nummer Projekt
		public UInt32 Ident;
		// Dateipfad
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=260)]
		public string Path;
		// Projekt - Name
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=42)]
		public string Name;
			// Autor
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=30)]
		public string Author;
		// Passwort
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=10)]
		public string Passwort;
		// Zeitpunkt Erstellung
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=25)]
		public string Created;
		// Zeitpunkt Bearbeitung
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=25)]
		public string Changed;
		// Anzahl der Berechnungsfälle
		public Int16 NumberOfPositions;
		// Erstellungszeit
		public UInt32 CreateTime;
		// Aenderungszeit
		public UInt32 ChangeTime;
		// Control-Flag
		public UInt16 Ctrl;
	}

	//==============================================================================
	[StructLayout(LayoutKind.Sequential, Pack=2)]
	public struct PROINFO
	{
		// Kennung (Hexadezimalzahl)
		public UInt16 Id;
		// Kontrollwort
		public UInt16 Control;
		// Projektname
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=42)]
		public string Name;
		// Projektnummer
		public UInt32 Ident;
		// Versionsnummer
		public UInt16 Version;
		// Autor
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=30)]
		public string Author;
		// Passwort
		[MarshalAs(UnmanagedType.ByValTStr,SizeConst=10)]
		public string Password;
		// Zeitpunkt Erstellung
		public UInt32 CreateTime;
		// Zeitpunkt Bearbeitung
		public UInt32 ChangeTime;
		// laufende Nummer der Berechnungsfaelle
		public Int16 	ClientNumber;
	}
}

namespace Zennelia.Common
{
	using System;
	using System.Drawing;
	using System.Collections;
	using System.IO;
	using Zennelia.API;
	using Zennelia.Tools;
	using System.Windows.Forms;
	using Zennelia.Common;
	using System.Runtime.InteropServices;
	using System.ComponentModel;
	

	//==================================================================

	public enum EnumFileAccess			
	{
		
		
		// Specific access rights.

		FileReadData = 0x0001,  
		FileWriteData = 0x0002,
		FileAppendData = 0x0004, 
		FileReadEA = 0x0008, 
		FileWriteEA = 0x0010, 	
		FileExecute = 0x0020, 
		FileDeleteChild = 0x0040, 
		FileReadAttributes = 0x0080, 
		FileWriteAttributes = 0x0100, 


		// Standard Access Rights

		Delete                 = 0x10000,  // (DE) 65536
		ReadControl            = 0x20000,  // (RC) 131072   
		WriteDAC               = 0x40000,  // (WD) 262144
		WriteOwner             = 0x80000,  // (WO) 524288
		Synchronize            = 0x100000, // (SY) 1048576

		AccessSystemSecurrity  = 0x1000000, // (AS) 16777216
		MaximumAllowed         = 0x2000000, // (MA) 33554432



		// These are the generic rights.
		StandartRightsRequired	=	(Delete | ReadControl | WriteDAC | WriteOwner), // 983040
  

        
		FileAllAccess			= ( StandartRightsRequired    |
							      Synchronize        |
				  		          0x3FF              ),


		FileGenericRead			= (ReadControl | FileReadData | FileReadAttributes | FileReadEA | Synchronize),
		FileGenericWrite		= (ReadControl | FileWriteData | FileWriteAttributes | FileWriteEA | FileAppendData | Synchronize),
	
		NotValid                = 0x00
	}
	

	/// <summary>
	/// Randseiten
	/// </summary>
	public enum EnumBorderSide
	{
		/// <summary>
		/// Rand an der linken Seite
		/// </summary>
		[Description("Linker Rand")]
		Left = 1,
		/// <summary>
		/// Rand an der oberen Seite
		/// </summary>
		[Description("Oberer Rand")]
		Top = 2,
		/// <summary>
		/// Rand an der unteren Seite
		/// </summary>
		[Description("Unterer Rand")]
		Bottom = 4,
		/// <summary>
		/// Rand an der rechten Seite
		/// </summary>
		[Description("Rechter Rand")]
		Right = 8
	}
}
