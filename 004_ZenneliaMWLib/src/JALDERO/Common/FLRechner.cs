using System.Runtime.InteropServices;

namespace JALDERO.Common
{
	/// <summary>
	/// Kapselung der Rechnerdll FLDATEN.DLL.
	/// </summary>
	static internal class FLRechner
	{
		private const string FLDATEN_LIB = "fldaten906.DLL";

		[DllImport(FLDATEN_LIB, EntryPoint="#300", CallingConvention=CallingConvention.StdCall)]
		internal static extern bool Los();

		[DllImport(FLDATEN_LIB, EntryPoint="#301", CallingConvention=CallingConvention.StdCall)]
		internal static extern bool LosQuerschnitte();
	}

	// Klassen-IDs!
	internal enum eKLASSEN_ID
	{
		eUndefiniert		= 0,
		ePunkt					= 1,
		eLinienBauteil	= 2,
		ePunktLager			= 3,
		eKoordinatenSystem	= 4,	// internal
		eMaterial				= 5,
		eQuerschnitt		= 6,	// internal
		ePunktVerbindung	= 7,
		eEinwirkung			= 8,
		eLastfall				= 9,
		ePunktLast			= 10,
		eLinienLast			= 11,
		eTemperaturLast	= 12,
		ePunktVerformung	= 13,
		eBettung				= 14,
		eLinienLager		= 15,
		eUeberlagerung	= 16
	}

	// Steuerung für die Integration in die Rechnernetzbettung
	internal enum eSTEUERUNG_BAUTEIL
	{
		eAktivBauteil				= 0,
		eFachwerk						= 1,
		eSeil								= 2,
		eAusfallDruck				= 3,
		eAusfallZug 				= 4,
		eAusfallGrenzlast	= 5
	}

	// Steuerungen für die Ergebnisausgabe
	internal enum eSTEUERUNG_AUSGABE
	{
		eErgAnfang 	= 0,
		eErgEnde	 	= 1,
		eErgMax			= 2,
		eErgMaxSystem= 3
	}

	// Ergebnisse an den jeweiligen Stellen
	internal enum eERGEBNISSE
	{
		eEgal = 0,

		// Schnittwerte (in Mehrpunktkopplung Mittelwerte)
		eN = 1,
		eT = 2,
		eMy = 3,
		eMz = 4,
		eQy = 5,
		eQz = 6,
		eW = 7,

		// Lagerreaktionen
		eVx = 8,
		eVy = 9,
		eVz = 10
	}

	// Lastwirkung
	internal enum eLAST_WIRKUNG
	{
		eNothing				= 0,
		eKraft					= 1,
		eMasse					= 2,
		eKraftundMasse	= 3
	}

	// Linientypen
	internal enum eLINIEN_TYP
	{
		eGerade 			 = 0,
		eKreisSegment  = 1,
		ePolygon 		 	 = 8,
		eSpline				 = 9

	}

	// Linienorte (an den Punktlisten-Positionen)
	internal enum eLINIEN_ORT
	{
		eAnfang 	= 1,
		eEnde 		= 2
	}


	// Koordinatensystem
	internal enum eKOORDINATEN_SYSTEM
	{
		eGlobal	= 0,
		eLokal	= 1,
		eUser		= 2
	}

	// Bettungsart
	internal enum eBETTUNGSART
	{
		eElastisch	= 0,
		eSchubfeld = 1
	}

	// (berechnungs- und ausgabe-) steuernde Größen
	internal enum eSTEUERUNG_ALLGEMEIN
	{
		eMitSchubverformung	= 4,	// Stäbe (2D)
		eMasseKonsistent = 5,		// konsistente Massen (sonst: diagonale Massen)
		eZachseNachUnten = 6,		// nach unten orientiert (sonst: nach oben, 2D)
		eVerwoelbung = 7			// dito Mehrteil (3D-Balken)
	}

	//	Berechnungsergebnis
	internal enum eSTEUERUNG_BEMESSUNG
	{
		eDummy  = 1
	}

	// Schnittweite (Anfang / Ende)
	internal enum eSCHNITT
	{
		eLinks	= 1,
		eRechts	= 2
	}
}
