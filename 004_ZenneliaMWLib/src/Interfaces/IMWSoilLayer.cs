using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Security;

namespace Zennelia.MWLib.Interfaces
{
	/// <summary>
	/// Bodenschicht.
	/// </summary>
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[ComVisible(true)]
	public interface IMWSoilLayer
	{
		#region Eigenschaften

		/// <summary>
		/// Bezeichnung der Bodenschicht.
		/// </summary>
		[DispId(1)]
		[Description("Bezeichnung der Bodenschicht.")]
		string Name
		{
			get;
			set;
		}

		/// <summary>
		/// Rechnwert der Wichte des Bodens.
		/// </summary>
		[DispId(2)]
		[Description("Rechnwert der Wichte des Bodens.")]
		double Gamma
		{
			get;
			set;
		}

		/// <summary>
		/// Rechnwert der Wichte des Bodens unter Auftrieb.
		/// </summary>
		[DispId(3)]
		[Description("Rechnwert der Wichte des Bodens unter Auftrieb.")]
		double Gammaw
		{
			get;
			set;
		}

		/// <summary>
		/// Effektiver innerer Reibungswinkel des Bodens.
		/// </summary>
		[DispId(4)]
		[Description("Effektiver innerer Reibungswinkel des Bodens.")]
		double phi
		{
			get;
			set;
		}

		/// <summary>
		/// Effektive Kohäsion des Bodens.
		/// </summary>
		[DispId(5)]
		[Description("Effektive Kohäsion des Bodens.")]
		double c
		{
			get;
			set;
		}

		/// <summary>
		/// Wandreibungswinkel in Abhängig der Oberflächenbeschaffenheit der Wand.
		/// </summary>
		[DispId(6)]
		[Description("Wandreibungswinkel in Abhängig der Oberflächenbeschaffenheit der Wand.")]
		double delta
		{
			get;
			set;
		}

		/// <summary>
		/// Anfangskoordinate der Bodenschicht..
		/// </summary>
		[DispId(7)]
		[Description("Anfangskoordinate der Bodenschicht.")]
		double xi
		{
			get;
			set;
		}

		/// <summary>
		/// Endkoordinate der Bodenschicht.
		/// </summary>
		[DispId(8)]
		[Description("Endkoordinate der Bodenschicht.")]
		double xk
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckordinate infolge Bodeneigengewicht im aktiven Spannungszustand bei der Koordinate xi.
		/// </summary>
		[DispId(9)]
		[Description("Erddruckordinate infolge Bodeneigengewicht im aktiven Spannungszustand bei der Koordinate xi.")]
		double eagi
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckordinate infolge Bodeneigengewicht im aktiven Spannungszustand bei der Koordinate xk.
		/// </summary>
		[DispId(10)]
		[Description("Erddruckordinate infolge Bodeneigengewicht im aktiven Spannungszustand bei der Koordinate xk.")]
		double eagk
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckordinate infolge Auflast an der Geländeoberfläche im aktiven Spannungszustand bei der Koordinate xi.
		/// </summary>
		[DispId(11)]
		[Description("Erddruckordinate infolge Auflast an der Geländeoberfläche im aktiven Spannungszustand bei der Koordinate xi.")]
		double eapi
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckordinate infolge Auflast an der Geländeoberfläche im aktiven Spannungszustand bei der Koordinate xk.
		/// </summary>
		[DispId(12)]
		[Description("Erddruckordinate infolge Auflast an der Geländeoberfläche im aktiven Spannungszustand bei der Koordinate xk.")]
		double eapk
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckordinate infolge Verdichtungsdruck im aktiven Spannungszustand bei der Koordinate xi.
		/// </summary>
		[DispId(13)]
		[Description("Erddruckordinate infolge Verdichtungsdruck im aktiven Spannungszustand bei der Koordinate xi.")]
		double eavi
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckordinate infolge Verdichtungsdruck im aktiven Spannungszustand bei der Koordinate xk.
		/// </summary>
		[DispId(14)]
		[Description("Erddruckordinate infolge Verdichtungsdruck im aktiven Spannungszustand bei der Koordinate xk.")]
		double eavk
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckordinate infolge Kohäsion im aktiven Spannungszustand bei der Koordinate xi.
		/// </summary>
		[DispId(15)]
		[Description("Erddruckordinate infolge Kohäsion im aktiven Spannungszustand bei der Koordinate xi.")]
		double eaci
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckordinate infolge Kohäsion im aktiven Spannungszustand bei der Koordinate xk.
		/// </summary>
		[DispId(16)]
		[Description("Erddruckordinate infolge Kohäsion im aktiven Spannungszustand bei der Koordinate xk.")]
		double eack
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckordinate infolge Bodeneigengewicht im Spannungszustand Erdruhedruck bei der Koordinate xi.
		/// </summary>
		[DispId(17)]
		[Description("Erddruckordinate infolge Bodeneigengewicht im Spannungszustand Erdruhedruck bei der Koordinate xi.")]
		double e0gi
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckordinate infolge Bodeneigengewicht im Spannungszustand Erdruhedrucks bei der Koordinate xk.
		/// </summary>
		[DispId(18)]
		[Description("Erddruckordinate infolge Bodeneigengewicht im Spannungszustand Erdruhedrucks bei der Koordinate xk.")]
		double e0gk
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckordinate infolge Auflast an der Geländeoberfläche im Spannungszustand Erdruhedrucks bei der Koordinate xi.
		/// </summary>
		[DispId(19)]
		[Description("Erddruckordinate infolge Auflast an der Geländeoberfläche im Spannungszustand Erdruhedrucks bei der Koordinate xi.")]
		double e0pi
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckordinate infolge Auflast an der Geländeoberfläche im Spannungszustand Erdruhedrucks bei 
		/// der Koordinate xk.
		/// </summary>
		[DispId(20)]
		[Description("Erddruckordinate infolge Auflast an der Geländeoberfläche im Spannungszustand Erdruhedrucks bei der Koordinate xk.")]
		double e0pk
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckordinate infolge Verdichtungsdruck im Spannungszustand Erdruhedrucks bei der Koordinate xi.
		/// </summary>
		[DispId(21)]
		[Description("Erddruckordinate infolge Verdichtungsdruck im Spannungszustand Erdruhedrucks bei der Koordinate xi.")]
		double e0vi
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckordinate infolge Verdichtungsdruck im Spannungszustand Erdruhedrucks bei der Koordinate xk.
		/// </summary>
		[DispId(22)]
		[Description("Erddruckordinate infolge Verdichtungsdruck im Spannungszustand Erdruhedrucks bei der Koordinate xk.")]
		double e0vk
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckbeiwert für horizontalen Erddruck im aktiven Spannungszustand infolge Eigengwicht des Bodens.
		/// </summary>
		[DispId(23)]
		[Description("Erddruckbeiwert für horizontalen Erddruck im aktiven Spannungszustand infolge Eigengwicht des Bodens.")]
		double kagh
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckbeiwert für horizontalen Erddruck im aktiven Spannungszustand infolge Kohäsion des Bodens.
		/// </summary>
		[DispId(24)]
		[Description("Erddruckbeiwert für horizontalen Erddruck im aktiven Spannungszustand infolge Kohäsion des Bodens.")]
		double kach
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckbeiwert für horizontalen Erddruck im aktiven Spannungszustand infolge unendlich ausgedehnte Verkehrslasten auf der Geländeoberfläche.
		/// </summary>
		[DispId(25)]
		[Description("Erddruckbeiwert für horizontalen Erddruck im aktiven Spannungszustand infolge unendlich ausgedehnte Verkehrslasten auf der Geländeoberfläche.")]
		double kaph
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckbeiwert für horizontalen Erddruck im aktiven Spannungszustand infolge Linen- und Blockverkehrslasten auf der Geländeoberfläche.
		/// </summary>
		[DispId(26)]
		[Description("Erddruckbeiwert für horizontalen Erddruck im aktiven Spannungszustand infolge Linen- und Blockverkehrslasten auf der Geländeoberfläche.")]
		double kavh
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckbeiwert für horizontalen Erddruck im Spannungszustand Erddruhedruck infolge Eigengwicht des Bodens.
		/// </summary>
		[DispId(27)]
		[Description("Erddruckbeiwert für horizontalen Erddruck im Spannungszustand Erddruhedruck infolge Eigengwicht des Bodens.")]
		double k0gh
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckbeiwert für horizontalen Erddruck im Spannungszustand Erddruhedruck infolge Kohäsion des Bodens.
		/// </summary>
		[DispId(28)]
		[Description("Erddruckbeiwert für horizontalen Erddruck im Spannungszustand Erddruhedruck infolge Kohäsion des Bodens.")]
		double k0ch
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckbeiwert für horizontalen Erddruck im Spannungszustand Erddruhedruck infolge unendlich ausgedehnte Verkehrslasten auf der Geländeoberfläche.
		/// </summary>
		[DispId(29)]
		[Description("Erddruckbeiwert für horizontalen Erddruck im Spannungszustand Erddruhedruck infolge unendlich ausgedehnte Verkehrslasten auf der Geländeoberfläche.")]
		double k0ph
		{
			get;
			set;
		}

		/// <summary>
		/// Erddruckbeiwert für horizontalen Erddruck im Spannungszustand Erddruhedruck infolge Linen- und Blockverkehrslasten auf der Geländeoberfläche.
		/// </summary>
		[DispId(30)]
		[Description("Erddruckbeiwert für horizontalen Erddruck im Spannungszustand Erddruhedruck infolge Linen- und Blockverkehrslasten auf der Geländeoberfläche.")]
		double k0vh
		{
			get;
			set;
		}

		/// <summary>
		/// Rechenwert der Erddruckordinate infolge Bodeneigengewicht bei der Koordinate xi.
		/// </summary>
		[DispId(31)]
		[Description("Rechenwert der Erddruckordinate infolge Bodeneigengewicht bei der Koordinate xi.")]
		double egi
		{
			get;
			set;
		}

		/// <summary>
		/// Rechenwert der Erddruckordinate infolge Bodeneigengewicht bei der Koordinate xk.
		/// </summary>
		[DispId(32)]
		[Description("Rechenwert der Erddruckordinate infolge Bodeneigengewicht bei der Koordinate xk.")]
		double egk
		{
			get;
			set;
		}

		/// <summary>
		/// Rechenwert der Erddruckordinate infolge Auflast an der Geländeoberfläche bei der Koordinate xi.
		/// </summary>
		[DispId(33)]
		[Description("Rechenwert der Erddruckordinate infolge Auflast an der Geländeoberfläche bei der Koordinate xi.")]
		double epi
		{
			get;
			set;
		}

		/// <summary>
		/// Rechenwert der Erddruckordinate infolge Auflast an der Geländeoberfläche bei der Koordinate xk.
		/// </summary>
		[DispId(34)]
		[Description("Rechenwert der Erddruckordinate infolge Auflast an der Geländeoberfläche bei der Koordinate xk.")]
		double epk
		{
			get;
			set;
		}
				
		#endregion Eigenschaften

		#region Methoden

		#region ICloneable Members

		/// <summary>
		/// Legt eine Klonkopie der aktuellen Bodenschicht an.
		/// </summary>
		[DispId(50)]
		CMWSoilLayer Clone();

		#endregion

		/// <summary>
		/// Kopiert die Eigenschaften vom übergebene CMWSoilLayer-Objekt in die aktuelle Bodenschicht.
		/// </summary>
		/// <param name="sl">CMWSoilLayer-Objekt (Quelle).</param>
		CMWSoilLayer Copy(CMWSoilLayer sl);

		///<summary>
		/// Initialisiert die Eigenschaften mit ihren Standardwerten.
		///</summary>
		[DispId(51)]
		[Description("Initialisiert die Objekteigenschaften mit denen für den jeweiligen Datentyp passenden Initialisierungswert.")]
		void Clear();

		///<summary>
		/// Überprüft die gültigkeit der Eigenschaften.
		///</summary>
		///<param name="err">Fehlerstruktur.</param>
		///<returns>True wenn Fehler.</returns>
		[DispId(52)]
		bool Verify(CMWErr err);

		#endregion Methoden

	}
}
