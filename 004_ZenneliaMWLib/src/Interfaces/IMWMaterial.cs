using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Security;

namespace Zennelia.MWLib.Interfaces
{
	/// <summary>
	/// Mauerwerksmaterial.
	/// </summary>
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[ComVisible(true)]
	public interface IMWMaterial
	{
		#region Eigenschaften

		/// <summary>
		/// Wert des Primary Key in der Datenbank.
		/// </summary>
		[Description("Wert des Primary Key in der Datenbank.")]
		[DispId(0)]
		int ID
		{
			get;
			set;
		}

		/// <summary>
		/// Materialnorm.
		/// </summary>
		[DispId(1)]
		[Description("Gibt die Materialnorm zurück oder legt dieses fest.")]
		eMWNorm Norm
		{
			get;
			set;
		}

		/// <summary>
		/// Gültigkeitsbereich (Nationaler Anhang) zur EN 1996.
		/// </summary>
		[DispId(2)]
		[Description("Gibt den Gültigkeitsbereich (Nationaler Anhang) zur EN 1996 zurück oder legt diesen fest.")]
		eMWNA NA
		{
			get;
			set;
		}

		/// <summary>
		/// Art des Mauerwerks.
		/// </summary>
		[DispId(3)]
		[Description("Gibt die Art des Mauerwerks zurück oder legt diese fest.")]
		Zennelia.MWLib.Material.eMWMTyp MWTyp
		{
			get;
			set;
		}

		/// <summary>
		/// Datensatz nach DIN 1053-1 definiert.
		/// </summary>
		[DispId(4)]
		[Description("Gibt an, ob das Produkt für die Berechnung nach DIN 1053-1 zugelassen ist.")]
		bool IsNormDIN10531
		{
			get;
			set;
		}

		/// <summary>
		/// Datensatz nach DIN 1053-100 definiert.
		/// </summary>
		[DispId(5)]
		[Description("Gibt an, ob das Produkt für die Berechnung nach DIN 1053-100 zugelassen ist.")]
		bool IsNormDIN1053100
		{
			get;
			set;
		}

		/// <summary>
		/// Datensatz nach EN 1996 definiert.
		/// </summary>
		[DispId(6)]
		[Description("Gibt an, ob das Produkt für die Berechnung nach En 1996 zugelassen ist.")]
		bool IsNormEN1996
		{
			get;
			set;
		}

		/// <summary>
		/// Vereinfachtes Verfahren zulässig.
		/// </summary>
		[DispId(7)]
		[Description("Gibt an, ob das Produkt für die Berechnung nach dem vereinfachten Verfahren zugelassen ist.")]
		bool IsDesignMethodSM
		{
			get;
			set;
		}

		/// <summary>
		/// Genaueres Verfahren zulässig.
		/// </summary>
		[DispId(8)]
		[Description("Gibt an, ob das Produkt für die Berechnung nach dem genaueren Verfahren zugelassen ist.")]
		bool IsDesignMethodGM
		{
			get;
			set;
		}

		/// <summary>
		/// Kategorie nach EN 1996-1-1, Abs. 3.1.1(2).
		/// </summary>
		[DispId(9)]
		[Description("Gibt die Kategorie der Mauersteine nach EN 1996-1-1, Abs. 3.1.1(2) zurück oder legt diese fest.")]
		Zennelia.MWLib.Material.eMWCategory Category
		{
			get;
			set;
		}

		/// <summary>
		/// Gruppe nach EN 1996-1-1, Abs. 3.1.1(3).
		/// </summary>
		[DispId(10)]
		[Description("Gibt die Gruppe der Mauersteine nach EN 1996-1-1, Abs. 3.1.1(3) zurück oder legt diese fest.")]
		int Group
		{
			get;
			set;
		}

		/// <summary>
		/// Bezeichnung des Materials. Für Rezeptmauerwerk sind 
		/// die Eigenschaft benutzerdefiniert. Für alle anderen 
		/// Materialien aus den Datenbank ist sie schreibgeschützt.
		/// </summary>
		[DispId(11)]
		[Description("Überschreibt die Name-Eigenschaft der Basisiklasse und gibt für Rezeptmauerwerk die genormte Beziehcnung zurück oder legt eine benutzerdefinierte Bezeichnung fest.")]
		string Name
		{
			get;
			set;
		}

		/// <summary>
		/// Typname des Mawuersteins.
		/// </summary>
		[DispId(12)]
		[Description("Gibt den Typnamen des Steintyps zurück oder legt diesen fest.")]
		string TypName
		{
			get;
			set;
		}

		/// <summary>
		/// Wichte des Mauerwerkes bzw. Rechenwert der Wichte für das Eigengewicht.
		/// </summary>
		[DispId(13)]
		[Description("Rechenwert bzw. charakteristischer Wert der Wichte.")]
		double Gamma
		{
			get;
			set;
		}

		/// <summary>
		/// Bemerkung zum Mauerwerk.
		/// </summary>
		[DispId(14)]
		[Description("Gibt einen Text zur Beschreibung wichtiger Zulassungdaten zurück oder legt diesen fest.")]
		string Text
		{
			get;
			set;
		}

		[DispId(20)]
		[Description("Gibt ein Objekt der MaterialMasonryProducer-Klasse zurück.")]
		int Producer
		{
			get;
			set;
		}

		[DispId(21)]
		[Description("Gibt die Bezeichnung des Herstellers zurück oder legt diesen fest.")]
		string ProducerName
		{
			get;
			set;
		}

		[DispId(22)]
		[Description("Gibt ein Objekt der MaterialMasonryProduct-Klasse zurück.")]
		int Product
		{
			get;
			set;
		}

		[DispId(23)]
		[Description("Gibt die Bezeichnung Produktzulassung zurück oder legt diesen fest.")]
		string ProductCode
		{
			get;
			set;
		}

		[DispId(24)]
		[Description("Gibt die Bezeichnung des Products zurück oder legt diesen fest.")]
		string ProductName
		{
			get;
			set;
		}

		[DispId(30)]
		[Description("Gibt die Steinart des Mauerwerks zurück oder legt diese fest.")]
		Zennelia.MWLib.Material.eMWSTyp STyp
		{
			get;
			set;
		}

		[DispId(31)]
		[Description("Gibt ein Objekt der MaterialMasonryTyp-Klasse zurück.")]
		Zennelia.MWLib.Material.eMWTyp Typ
		{
			get;
			set;
		}

		[DispId(32)]
		[Description("Gibt ein Objekt der MaterialMasonryStFk-Klasse zurück.")]
		Zennelia.MWLib.Material.eMWStFk StFk
		{
			get;
			set;
		}

		[DispId(33)]
		[Description("Gibt ein Objekt der MaterialMasonryMG-Klasse zurück.")]
		Zennelia.MWLib.Material.eMWMG MG
		{
			get;
			set;
		}

		[DispId(34)]
		[Description("Gibt ein Objekt der MaterialMasonryRk-Klasse zurück.")]
		Zennelia.MWLib.Material.eMWRk Rk
		{
			get;
			set;
		}

		/// <summary>
		/// Standardisiertes bzw. zugelassenes oder benutzerdefiniertes Material.
		/// </summary>
		[DispId(35)]
		[Description("Gibt an, ob es sich um ein standardisiertes bzw. zugelassenes oder um ein der angegebenen Norm entsprechendes benutzerdefiniertes Material handelt oder legt dies fest.")]
		bool Plan
		{
			get;
			set;
		}

		[DispId(36)]
		[Description("Gibt an, ob Rezeptmörtel oder Mörtel nach Eignungsprüfung verwendet wird oder legt dieses fest.")]
		Zennelia.MWLib.Material.eMWMortarType MortarType
		{
			get;
			set;
		}

		/// <summary>
		/// Grundwert der zulässigen Druckspannung nach DIN 1053-1.
		/// </summary>
		[DispId(40)]
		[Description("Grundwert der zulässigen Druckspannungen nach DIN 1053-1.")]
		double Sigma0
		{
			get;
			set;
		}

		/// <summary>
		/// Rechenwert der Tragfähigkeit Druckfestigkeit nach DIN 1053-1.
		/// </summary>
		[DispId(41)]
		[Description("Rechenwert der Druckfestigkeit nach DIN 1053-1.")]
		double BetaR
		{
			get;
			set;
		}

		/// <summary>
		/// Abgeminderte Haftscherfestigkeit nach [DIN 1053-1, Tab.5].
		/// </summary>
		[DispId(42)]
		[Description("Abgeminderte Haftscherfestigkeit nach [DIN 1053-1, Tab.5].")]
		double Sigma0HS
		{
			get;
			set;
		}

		/// <summary>
		/// Rechenwert der Tragfähigkeit Haftscherfestigkeit nach DIN 1053-1.
		/// </summary>
		[DispId(43)]
		[Description("Rechenwert der abgeminderten Haftscherfestigkeit nach DIN 1053-1.")]
		double BetaRHS
		{
			get;
			set;
		}

		/// <summary>
		/// Rechenwert der Tragfähigkeit Steinzugfestigkeit nach DIN 1053-1.
		/// </summary>
		[DispId(44)]
		[Description("Rechenwert der Steinzugfestigkeit nach DIN 1053-1.")]
		double BetaRZ
		{
			get;
			set;
		}

		/// <summary>
		/// Rechenwert der Tragfähigkeit Steindruckfestigkeit.
		/// </summary>
		[DispId(45)]
		[Description("Nennwert der Steindruckfestigkeit. Entspricht der Steinfestigkeitsklasse.")]
		double BetaNst
		{
			get;
			set;
		}

		/// <summary>
		/// Maximalwert der zulässigen Biegzugspannung.
		/// </summary>
		[DispId(46)]
		[Description(" eMaximalwert der zulässigen Biegzugspannung.")]
		double MaxSigmaZ
		{
			get;
			set;
		}

		/// <summary>
		/// Maximalwert der Schubspannung.
		/// </summary>
		[DispId(47)]
		[Description("Maximalwert der Schubspannung.")]
		double MaxTauS
		{
			get;
			set;
		}

		/// <summary>
		/// Tragfähigkeit Abminderungsfaktor für die zulässige Zugspannung parallel zur Lagerfuge.
		/// </summary>
		[DispId(48)]
		[Description("Abminderungsfaktor für die zulässige Zugspannung parallel zur Lagerfuge.")]
		double FacZulSigmaZ
		{
			get;
			set;
		}

		[DispId(49)]
		[Description("Abminderungsfaktor für den Rechenwert der zulässigen Schubspannungen.")]
		double FacZulTau
		{
			get;
			set;
		}

		/// <summary>
		/// Rechenwert der Druckfestigkeit.
		/// </summary>
		[DispId(50)]
		[Description("Rechenwert der Druckfestigkeit bzw. den charakteristischer Wert der Druckfestigkeit.")]
		double fk
		{
			get;
			set;
		}

		/// <summary>
		/// Normierte Steindruckfestigkeit.
		/// </summary>
		[DispId(51)]
		[Description("Normierte Steindruckfestigkeit.")]
		double fb
		{
			get;
			set;
		}

		/// <summary>
		/// Renenwert der Druckfestigkeit des Mauermörtels
		/// </summary>
		[DispId(52)]
		[Description("Renenwert der Druckfestigkeit des Mauermörtels")]
		double fm
		{
			get;
			set;
		}

		/// <summary>
		/// Steindruckfestigkeit (Steindruckfestigkeitsklasse).
		/// </summary>
		[DispId(53)]
		[Description("Steindruckfestigkeit (Steindruckfestigkeitsklasse).")]
		double fbk
		{
			get;
			set;
		}

		/// <summary>
		/// Rechenwert bzw. charakteristischer Wert der Steinzugfestigkeit.
		/// </summary>
		[DispId(54)]
		[Description("Rechenwert bzw. charakteristischer Wert der Steinzugfestigkeit.")]
		double fbz
		{
			get;
			set;
		}

		/// <summary>
		/// Rechenwert bzw. charakteristischer Wert der abgeminderten Haftscherfestigkeit.
		/// </summary>
		[DispId(55)]
		[Description("Rechenwert der abgeminderten Haftscherfestigkeit bzw. charakteristischer Wert der abgeminderten Haftscherfestigkeit.")]
		double fvk0
		{
			get;
			set;
		}

		/// <summary>
		/// Charakteristischer Wert der Biegefestigkeit senkrecht zu den Lagerfugen.
		/// </summary>
		[DispId(56)]
		[Description("Charakteristischer Wert der Biegefestigkeit senkrecht zu den Lagerfugen.")]
		double fxk1
		{
			get;
			set;
		}

		/// <summary>
		/// Charakteristischer Wert der Biegefestigkeit parallel zu den Lagerfugen.
		/// </summary>
		[DispId(57)]
		[Description("Charakteristischer Wert der Biegefestigkeit parallel zu den Lagerfugen.")]
		double fxk2
		{
			get;
			set;
		}

		/// <summary>
		/// Höchstwert der Schubfestigkeit.
		/// </summary>
		[DispId(58)]
		[Description("Maximalwert der zulässigen Schubspannung sowie den Höchstwert der Schubfestigkeit.")]
		double maxfvk
		{
			get;
			set;
		}

		/// <summary>
		/// Höchstwert der Zugfestigkeit senkrecht zu den Lagerfugen.
		/// </summary>
		[DispId(59)]
		[Description("Höchstwert der Zugfestigkeit senkrecht zur Lagerfuge.")]
		double maxfxk1
		{
			get;
			set;
		}

		/// <summary>
		/// Höchstwert der Zugfestigkeit parallel zu den Lagerfugen.
		/// </summary>
		[DispId(60)]
		[Description("Maximalwert der zulässigen Biegezugspannungen bzw. Höchstwert der Zugfestigkeit parallel zur Lagerfuge.")]
		double maxfxk2
		{
			get;
			set;
		}

		/// <summary>
		/// Abminderungsfaktor für den charakteristischen Wert der Zugfestigkeit senkrecht zu den Lagerfugen.
		/// </summary>
		[DispId(61)]
		[Description("Abminderungsfaktor für den charakteristischen Wert der Zugfestigkeit senkrecht zur Lagerfuge.")]
		double Facfxk1
		{
			get;
			set;
		}

		/// <summary>
		/// Abminderungsfaktor für den charakteristischen Wert der Zugfestigkeit parallel zu den Lagerfugen.
		/// </summary>
		[DispId(62)]
		[Description("Abminderungsfaktor für den charakteristischen Wert der Zugfestigkeit parallel zur Lagerfuge.")]
		double Facfxk2
		{
			get;
			set;
		}

		/// <summary>
		/// Abminderungsfaktor für den rechnerischen bzw. charakteristischen Wert der Schubfestigkeit.
		/// </summary>
		[DispId(63)]
		[Description("Abminderungsfaktor für den charakteristischen Wert der Schubfestigkeit.")]
		double Facfvk
		{
			get;
			set;
		}

		/// <summary>
		/// Lastausbreitungswinkel für die Bemessung nach EN 1996.
		/// </summary>
		[DispId(65)]
		[Description("Lastausbreitungswinkel.")]
		double Alpha
		{
			get;
			set;
		}

		/// <summary>
		/// Rechenwert bzw. charakteristischer Wert des Kurzzeit-Elastizitätsmoduls.
		/// </summary>
		[DispId(70)]
		[Description("Rechenwert bzw. charakteristischer Wert des Kurzzeit-Elastizitätsmoduls.")]
		double Es
		{
			get;
			set;
		}

		/// <summary>
		/// Rechenwert bzw. charakteristischer Wert des Langzeit-Elastizitätsmoduls.
		/// </summary>
		[DispId(71)]
		[Description("Rechenwert bzw. charakteristischer Wert des Langzeit-Elastizitätsmodul.")]
		double El
		{
			get;
			set;
		}

		/// <summary>
		/// Rechenwert bzw. charakteristischer Wert des Kurzzeit-Elastizitätsmoduls für die Schnittgrößenermittlung.
		/// </summary>
		[DispId(72)]
		[Description("Rechenwert bzw. charakteristischer Wert des Elastizitätsmoduls für die Schnittkraftermittlung.")]
		double Ek
		{
			get;
			set;
		}

		/// <summary>
		/// Charakteristischer Wert des Schubmoduls.
		/// </summary>
		[DispId(73)]
		[Description("Charakteristischer Wert des Schubmoduls.")]
		double Gk
		{
			get;
			set;
		}

		/// <summary>
		/// Endwert der Feuchtedehnung.
		/// </summary>
		[DispId(80)]
		[Description("Endwert der Feuchtedehnung.")]
		double ef
		{
			get;
			set;
		}

		/// <summary>
		/// Endkriechzahl.
		/// </summary>
		[DispId(81)]
		[Description("Endkriechzahl")]
		double phi
		{
			get;
			set;
		}

		/// <summary>
		/// Wärmedehnungskoeffizienten.
		/// </summary>
		[DispId(82)]
		[Description("Wärmedehnungskoeffizienten.")]
		double aT
		{
			get;
			set;
		}
		#endregion Eigenschaften

		#region Methoden

		/// <summary>
		/// Initialisiert die Objekteigenschaften mit denen für 
		/// den jeweiligen Datentyp passenden Initialisierungswert.
		/// </summary>
		[DispId(90)]
		[Description("Initialisiert die Objekteigenschaften mit denen für den jeweiligen Datentyp passenden Initialisierungswert.")]
		void Clear();
		
		/// <summary>
		/// Kopiert Daten in eine bereits existierende Instanz 
		/// eines Material-Objektes.
		/// </summary>
		[DispId(91)]
		[Description("Kopiert Daten in eine bereits existierende Instanz eines Material-Objektes.")]
		Zennelia.MWLib.Material.CMWMaterial Copy(Zennelia.MWLib.Material.CMWMaterial m);
		
		/// <summary>
		/// Legt eine neue Instanz eines Material-Objektes an und 
		/// kopiert Daten in dieses Instanz.
		/// </summary>
		[DispId(92)]
		[Description("Legt eine neue Instanz eines Material-Objektes an und kopiert Daten in dieses Instanz.")]
		Zennelia.MWLib.Material.CMWMaterial Clone();		
		#endregion Methoden
	}
}
