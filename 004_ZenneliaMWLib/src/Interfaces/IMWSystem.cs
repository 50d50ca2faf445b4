using System;
using System.ComponentModel;
using System.Data.OleDb;
using System.Resources;
using System.Runtime.InteropServices;

using Zennelia.MWLib.Calculation;
using Zennelia.MWLib.Material;

namespace Zennelia.MWLib.Interfaces
{
	/// <summary>
	/// Methoden, Eigenschaften und Ereignisse des Objektkatalog der Klasse FLMWLib.CMWSystem
	/// </summary>
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch), ComVisible(true)]
	public interface IMWSystem 
	{
		#region Basisdaten
		/// <summary>
		/// Gibt einen Wert zurück, der das statische System der Mauerwerkswand beschreibt oder legt diesen fest.
		/// </summary>
		[DispId(0)]
		[Description("Gibt einen Wert zurück, der das statische System der Mauerwerkswand beschreibt oder legt diesen fest.")]
		eMWWallSystem System { get; set; }

        /// <summary>
        /// Gibt einen Wert zurück, der die dem Tragsicherheitsnachweis zugrundeliegende Bemessungsnorm angibt oder legt diesen Wert fest.
        /// </summary>
        [DispId(1)]
        [Description("Gibt einen Wert zurück, der die dem Tragsicherheitsnachweis zugrundeliegende Bemessungsnorm angibt oder legt diesen Wert fest.")]
        eMWNorm Norm { get; set; }

        /// <summary>
        /// Gibt den Gültigkeitsbereich (Nationaler Anhang) zur EN 1996 zurück oder legt diesen fest.
        /// </summary>
        [DispId(2)]
        [Description("Gibt den Gültigkeitsbereich (Nationaler Anhang) zur EN 1996 zurück oder legt diesen fest.")]
        eMWNA NA { get; set; }

        /// <summary>
        /// Gibt einen Wert zurück, der angibt, ob der Tragsicherheitsnachweis nach dem vereinfacht oder nach dem  genaueren Verfahren geführt wird oder legt diesen fest. 
        /// </summary>
        [DispId(3)]
        [Description("Gibt einen Wert zurück, der angibt, ob der Tragsicherheitsnachweis nach dem vereinfacht oder nach dem  genaueren Verfahren geführt wird oder legt diesen fest.")]
        eMWDesignMethod DesignMethod { get; set; }

        /// <summary>
        /// Gibt einen Wert zurück, der die Kopplung von Scheibe/Platte beschreibt oder legt diesen fest.
        /// </summary>
        [DispId(4)]
        [Description("Gibt einen Wert zurück, der die Kopplung von Scheibe/Platte beschreibt oder legt diesen fest.")]
        eMWOptBending OptBending { get; set; }

        /// <summary>
        /// Gibt einen Wert zurück, der Lastausbreitung von Einzellasten beschreibt oder legt diesen fest.
        /// </summary>
        [DispId(5)]
        [Description("Gibt einen Wert zurück, der Lastausbreitung von Einzellasten beschreibt oder legt diesen fest.")]
        eMWLoadDistr LoadDistr { get; set; }

        /// <summary>
        /// Gibt einen Wert zurück, der die Behandlungd er Exzentrizität von Einzellasten in Scheibenrichtung beschreibt oder legt diesen fest.
        /// </summary>
        [DispId(6)]
        [Description("Gibt einen Wert zurück, der die Behandlungd er Exzentrizität von Einzellasten in Scheibenrichtung beschreibt oder legt diesen fest.")]
        eMWCLoadEccentS LoadDistrExS { get; set; }

        /// <summary>
        /// Gibt einen Wert zurück, der die Berücksichtigung von Einzellasten in Plattenrichtung beschreibt oder legt diesen fest.
        /// </summary>
        [DispId(7)]
        [Description("Gibt einen Wert zurück, der die Berücksichtigung von Einzellasten in Plattenrichtung beschreibt oder legt diesen fest.")]
        eMWCLoadEccentP LoadDistrExP { get; set; }

		/// <summary>
		/// Gibt an, ob die Stoßfufen im Mauerwerk vermörtel sind oder nicht oder legt dies fest.
		/// </summary>
		[DispId(8)]
		[Description("Gibt an, ob die Stoßfufen im Mauerwerk vermörtel sind oder nicht oder legt dies fest.")]
		eMWCtrlSf Ctrlsf { get; set; }

		/// <summary>
		/// Gibt an, ob die Abminderung der Knicklänge unter Berücksichting der in der Norm geforderten randbedingungen zulässig oder legt dies fest.
		/// </summary>
		[DispId(9)]
		[Description("Gibt an, ob die Abminderung der Knicklänge unter Berücksichting der in der Norm geforderten randbedingungen zulässig oder legt dies fest.")]
		bool CtrlSk { get; set; }

		/// <summary>
		/// Gibt an, wie die Auflagerkräfte zur Lastweiterleitung berechnet werden.
		/// </summary>
		[DispId(10)]
		[Description("Gibt an, wie die Auflagerkräfte zur Lastweiterleitung berechnet werden.")]
		eMWCtrlReaction CtrlReac { get; set; }
		
		/// <summary>
		/// Verteilungswinkel für Einzellasten.
		/// </summary>
		[DispId(11)]
		[Description("Verteilungswinkel für Einzellasten.")]
		double Alpha { get; set; }
			
		/// <summary>
		/// Gibt einen Wert zurück, der angibt, ob der Nachweis für schlanke Wände geführt werden soll.
		/// </summary>
		[DispId(12)]
		[Description("Gibt einen Wert zurück, der angibt, ob der Nachweis für schlanke Wände geführt werden soll.")]
		bool IsEdA { get; set; }

		/// <summary>
		/// Gibt an, ob das Eigengewicht der Geschossdecken automatisch in Rechnung gestellt werden soll.
		/// </summary>
		[DispId(13)]
		[Description("Gibt an, ob das Eigengewicht der Geschossdecken automatisch in Rechnung gestellt werden soll.")]
		bool CtrlG0 { get; set; }

		/// <summary>
		///  Gibt an, ob die Bauausführung überwacht wird oder legt dieses fest. (Kriterium zur Ermittlung des TSBW für Widerstände).
		/// </summary>
		[DispId(14)]
		[Description("Gibt an, ob die Bauausführung überwacht wird oder legt dieses fest. (Kriterium zur Ermittlung des TSBW für Widerstände).")]
		eMWExeCtrl ExeCtrl { get; set; }

		/// <summary>
		/// Gibt die Art des Wandsystems zurück oder legt diese fest.
		/// </summary>
		[DispId(15)]
		[Description("Gibt die Art des Wandsystems zurück oder legt diese fest.")]
		eMWTypeOfWallSystem TypeOfWallSystem { get; set; }

		/// <summary>
		/// Gibt an, ob für horizontale Lasten eine Momentenumlagerung erfolgen soll oder legt dies fest.
		/// </summary>
		[DispId(20)]
		[Description("Gibt an, ob für horizontale Lasten eine Momentenumlagerung erfolgen soll oder legt dies fest.")]
		eMWMomentReDistr Redistribution { get; set; }

		/// <summary>
		/// Gib an, ob die Deckenlasten feldweise oder als als gleichzeitig auf einer Decke wirkend angesetzt werden.
		/// </summary>
		[DispId(21)]
		[Description("Gib an, ob die Deckenlasten feldweise oder als als gleichzeitig auf einer Decke wirkend angesetzt werden.")]
		eMWCombOfCeilingLoads CombOfCeilLoads { get; set; }

		[DispId(30)]
		eMWBType BType { get; set; }

		/// <summary>
		/// Gibt an, ob zur Beurteilung der Abgrenzungskriterien für das vereinfachte Berechnungsverfahren die Verkehrlasten als bis 3,0 kN/m², bis 5,0 kN/m² anzunehmen sind oder ob diese sich aus dem veränderlichen Anteil der größten benutzerdefinierten Geschossdeckenlast ergibt.
		/// </summary>
		[DispId(31)]
		[Description("Gibt an, ob zur Beurteilung der Abgrenzungskriterien für das vereinfachte Berechnungsverfahren die Verkehrlasten als bis 3,0 kN/m², bis 5,0 kN/m² anzunehmen sind oder ob diese sich aus dem veränderlichen Anteil der größten benutzerdefinierten Geschossdeckenlast ergibt.")]
		eMWCalcCtrlQ0 CtrlQ0 { get; set; }

        /// <summary>
        /// Gibt an, ob der Tragsicherheitsnachweis bei Druckbeanspruchung nach dem vereinfachten Verfahren mit maximalen Normalkraft erfolgt oder ob dieser getrennt für Wandfuß, Wandmitte und Wandkopf geführt wird.
        /// </summary>
        [DispId(32)]
        [Description("Gibt an, ob der Tragsicherheitsnachweis bei Druckbeanspruchung nach dem vereinfachten Verfahren mit maximalen Normalkraft erfolgt oder ob dieser getrennt für Wandfuß, Wandmitte und Wandkopf geführt wird.")]
        eMWCalcCtrlZ0 CtrlZ0 { get; set; }

		/// <summary>
		/// Gibt den Wert der Gebädehöhe zurück, die für die Einschätzung der Anwendbarkeit des vereinfachten Verfahrens maßgegend ist oder legt diese fest.
		/// </summary>
		[DispId(33)]
		[Description("Gibt den Wert der Gebädehöhe zurück, die für die Einschätzung der Anwendbarkeit des vereinfachten Verfahrens maßgegend ist oder legt diese fest.")]
		double HG { get; set; }

		/// <summary>
		/// Bemessungswert der Windlast zur Beurteilung der Zulässigkeit des Vereinfachten Verfahrens nach EN 1996-3.
		/// </summary>
		[DispId(34)]
		[Description("Bemessungswert der Windlast zur Beurteilung der Zulässigkeit des Vereinfachten Verfahrens nach EN 1996-3.")]
		double qEwd { get; set; }

		/// <summary>
		/// Gibt einen Wert zurück, der bestimmt, wie der k3 für die oberste Wand berechnet wird.
		/// </summary>
		[DispId(35)]
		[Description("Gibt einen Wert zurück, der bestimmt, wie der k3 für die oberste Wand berechnet wird.")]
		eMWCalcCtrlK3 CtrlK3 { get; set; }

		#endregion
			
		#region Wände, Deckenplatten und Fundamente
		/// <summary>
		/// Gibt die Auflistungen aller Mauerwerkswände zurück.
		/// </summary>
		[DispId(40)]
		CMWWallCollection Walls { get; }

		/// <summary>
		/// Gibt die Auflistungen aller Deckenplatten zurück.
		/// </summary>
		[DispId(41)]
		CMWCeilingCollection Ceilings { get; }
		
		/// <summary>
		/// Gibt einen Text zurück, der als Anmerkung den Systemdefinitionen zugeordnet wird.
		/// </summary>
		[DispId(42)]
		[Description("Gibt einen Text zurück, der als Anmerkung den Systemdefinitionen zugeordnet wird.")]
		string SystemText { get; set; }
        #endregion

		#region Lasten und Lastfälle
		/// <summary>
		/// Gibt die Auflistungen aller Wandlasten (Lasttyp < 2000) und Lastdefinitionen bzw. -Summen mit Lasttyp < 2000 zurück.
		/// </summary>
		[DispId(43)]
		CMWLoadCollection WallLoads { get; }

		/// <summary>
		/// Gibt die Auflistungen aller Geschossdeckenlasten (Lasttyp > 1000) und Lastdefinitionen bzw. -Summen mit Lasttyp > 1000 zurück.
		/// </summary>
		[DispId(44)]
		CMWLoadCollection CeilingLoads { get; }
				
		[DispId(45)]
		[Description("")]
		CMWFoundation Foundation { get; }

		/// <summary>
		/// Gibt die Auflistungen aller Horizontallasten (Lasttyp < 2000) und Lastdefinitionen bzw. -Summen mit Lasttyp < 2000 zurück.
		/// </summary>
		[DispId(46)]
		CMWLoadCollection HorzLoads { get; }

		/// <summary>
		/// Gibt die Auflistungen aller Schubverbandslasten (Lasttyp >2000) und Lastdefinitionen bzw. -Summen mit Lasttyp > 2000 zurück.
		/// </summary>
		[DispId(47)]
		CMWLoadCollection ShearLoads { get; }

		/// <summary>
		/// Gibt das Objekt für Erddruckberechnung zurück.
		/// </summary>
		[DispId(48)]
		CMWEarthPressure EarthPressure { get; }

		/// <summary>
		/// Gibt einen Text zurück, der als Anmerkung zu den Lastdefinitionen zugeordnet wird.
		/// </summary>
		[DispId(49)]
		[Description("Gibt einen Text zurück, der als Anmerkung zu den Lastdefinitionen zugeordnet wird.")]
		string LoadText { get; set; }
				
		/// <summary>
		/// Gibt die Auflistung aller Lastfälle zurück.
		/// </summary>
		[DispId(50)]
		CMWLoadCaseCollection LoadCases { get; }
				
		/// <summary>
		/// Gibt die Auflistung aller Lastfallkombinationen zurück.
		/// </summary>
		[DispId(51)]
		CMWSuperPositionCollection SuperPositions { get; }
				
		/// <summary>
		/// Gibt eine Auflistung von CMWEGrp-Objekten zurück, die Einwirkungen darstellen.
		/// </summary>
		[DispId(52)]
		[Description("Gibt eine Auflistung von CMWEGrp-Objekten zurück, die Einwirkungen darstellen.")]
		CMWEGrpCollection EwGrpCol { get; }

		/// <summary>
		/// Gibt an, ob die Lastdefinitionen ständige Einwirkungen enthalten.
		/// </summary>
		[DispId(60)]
		[Description("Gibt an, ob die Lastdefinitionen ständige Einwirkungen enthalten.")]
		bool IsG { get; }

		/// <summary>
		/// Gibt an, ob die Lastdefinitionen gewöhnlich veränderliche Einwirkungen enthalten.
		/// </summary>
		[DispId(61)]
		[Description("Gibt an, ob die Lastdefinitionen gewöhnlich veränderliche Einwirkungen enthalten.")]
		bool IsQ { get; }

		/// <summary>
		/// Gibt an, ob die Lastdefinitionen außergewöhnlich veränderliche Einwirkungen enthalten.
		/// </summary>
		[DispId(62)]
		[Description("Gibt an, ob die Lastdefinitionen außergewöhnlich veränderliche Einwirkungen enthalten.")]
		bool IsA { get; }

		/// <summary>
		/// Gibt einen Text zurück, der als Anmerkung zu den Berechnungsergebnisse zugeordnet wird.
		/// </summary>
		[DispId(63)]
		[Description("Gibt einen Text zurück, der als Anmerkung zu den Berechnungsergebnisse zugeordnet wird.")]
		string ResultText { get; set; }
		
		#endregion

		/// <summary>
		/// Gibt die Datenbankdatei für das Mauerwerksmaterial mit vollständiger Pfadangabe zuürck oder legt diese fest.
		/// </summary>
		[DispId(64)]
		[Description("Gibt die Datenbankdatei für das Mauerwerksmaterial mit vollständiger Pfadangabe zuürck oder legt diese fest.")]
		string DatabaseName { get; set; }
		
		#region Überladene Methoden
		/// <summary>
		/// Erstellt eine neue Instanz der Klasse, deren Objektdaten mit denen der aufgerufenen Methode übereinstimmen.
		/// </summary>
		[DispId(70)]
		CMWSystem Clone();

		/// <summary>
		/// Kopiert den Datenbestanddes übergebenen Systems in das System der aufgerufenen Methode.
		/// </summary>
		[DispId(71)]
		CMWSystem Copy(CMWSystem sys);

		/// <summary>
		/// Initialisiert die Objekteigenschaften mit den für den jeweiligen Datentyp passenden Initialisierungswert.
		/// </summary>
		[DispId(72)]
		void Clear();

		/// <summary>
		/// Verifiziert die Datenbasis der Klasse
		/// </summary>
		[DispId(73)]
		bool Verify(CMWErr err);
		#endregion
		
		#region Methoden
        /// <summary>
        /// Schreibt Positionsdaten in eine Textdatei.
        /// </summary>
        [DispId(74)]
        [Description("Schreibt Positionsdaten in eine Textdatei.")]
        bool AsciiWrite(string FileName, string ProjectName, string PositionName);
		
        /// <summary>
        /// Liest Positionsdaten aus einer Textdatei.
        /// </summary>
        [DispId(75)]
        [Description("Liest Positionsdaten aus einer Textdatei.")]
        bool AsciiRead(string FileName, ref string ProjectName, ref string PositionName, ref CMWErr err);

        /// <summary>
        /// Konvertiert ein Wandsystem in ein anderes Wandsystem.
        /// </summary>
        [DispId(76)]
        [Description("Konvertiert ein Wandsystem in ein anderes Wandsystem.")]
        void ModifySystem(eMWWallSystem ToSystem);

		/// <summary>
		/// Fügt eine CMWWall-Instanz der Auflistung Walls hinzu.
		/// </summary>
		[DispId(77)]
		CMWWall AddWall(CMWWall w, CMWCeiling c);
		
		/// <summary>
		/// Berechnet die Wandbelastung, übernimmt den Wandschnitt und löst die Bemessung aus. 
        /// Prüft auf Redistribution und wenn horizontale Drücke auf die Wand wirken und führt gegebenenfalls (falls Redistribution = True) die Größen der Belastung mit der 
		/// Momentenumlagerung bis auf Konvergenz nach.
		/// </summary>
		[DispId(78)]
		bool Calculate();

		/// <summary>
		/// Gibt an, ob alle Last- dzw. Lastkombinationsfälle des Lastfallsatzes null sind.
		/// </summary>
		[DispId(79)]
		bool IsLoadcaseUsed(eMWLoadCaseType lcType);

		/// <summary>
		/// Erstellt eine Auflistung, in der CMWEwGrp-Objekte enthalten, die die verwendeten Einwirkungen repräsentieren.
		/// </summary>
		[DispId(80)]
		[Description("Erstellt eine Auflistung, in der CMWEwGrp-Objekte enthalten, die die verwendeten Einwirkungen repräsentieren.")]
		CMWEGrpCollection ExtractEwGrpCol();
		
		/// <summary>
		/// Gibt in Abhängigkeit des gewählten Systems das CMWWall-Object zurück, für das die Bemessung durchzuführen ist.
		/// </summary>
		[DispId(81)]
		[Description("Gibt in Abhängigkeit des gewählten Systems das CMWWall-Object zurück, für das die Bemessung durchzuführen ist.")]
		CMWWall GetDesignWall();

		[DispId(82)]
		CMWCeiling GetDesignCo();

		[DispId(83)]
		CMWCeiling GetDesignCu();

		/// <summary>
		/// Gibt in Abhängigkeit des gewählten Systems den Index des CMWWall-Objectes zurück, für das die Bemessung durchzuführen ist.
		/// </summary>
		[DispId(84)]
		[Description("Gibt in Abhängigkeit des gewählten Systems den Index des CMWWall-Objectes zurück, für das die Bemessung durchzuführen ist.")]
		int GetDesignWallIndex();

		/// <summary>
		/// Nummeriert alle Lasten neu.
		/// </summary>
		[DispId(85)]
		[Description("Nummeriert alle Lasten neu.")]
		void RenumberLoads();

		/// <summary>
		///  Gibt die Bemessungsergebnisse zurück.
		/// </summary>
		[DispId(86)]
		[Description("Gibt die Bemessungsergebnisse zurück.")]
		MWResults[] GetResults();

		/// <summary>
		/// Gibt die Bemessungsergebnisse für eine Kellerwandbemessung zurück.
		/// </summary>
		[DispId(100)]
		[Description("Gibt die Bemessungsergebnisse für eine Kellerwandbemessung zurück.")]
		MWBasementResults[] GetBasementResults();
		
		/// <summary>
		/// Gibt die Bemessungsergebnisse für Teilflächenpressung zurück.
		/// </summary>
		[DispId(87)]
		[Description("Gibt die Bemessungsergebnisse für Teilflächenpressung zurück.")]
		MWCLoadResults[] GetCLoadResults();

		/// <summary>
		/// Gibt einen Wert zurück, der angibt, ob die Ausgabe der angeforderten Werte erfolgt.
		/// </summary>
		[DispId(88)]
		[Description("Gibt einen Wert zurück, der angibt, ob die Ausgabe der angeforderten Werte erfolgt.")]
		bool GetOutCtrl(eMWOutCtrl row);
		
		/// <summary>
		/// Legt einen einen Wert fest, der angibt, ob die Ausgabe der angeforderten Werte erfolgt.
		/// Insbesondere zur Optimierung bei Integritätsanalyse
		/// </summary>
		[DispId(89)]
		[Description("Legt einen einen Wert fest, der angibt, ob die Ausgabe der angeforderten Werte erfolgt.")]
		void SetOutCtrl(eMWOutCtrl row, bool val);

		/// <summary>
		/// Legt einen Wert fest, der angibt, ob die alle Ausgaben erfolgen.
		/// Insbesondere zur Optimierung bei Integritätsanalyse
		/// </summary>
		[DispId(90)]
		[Description("Legt einen Wert fest, der angibt, ob die alle Ausgaben erfolgen.")]
		void SetOutCtrlAll(bool val);

		/// <summary>
		/// Gibt an, ob eine Überlagerung Einzellasten enthält.
		/// </summary>
		[DispId(91)]
		[Description("Gibt an, ob eine Überlagerung Einzellasten enthält.")]
		bool IsSingleLoaded(int nsp);

		/// <summary>
		/// Gibt den Auslastungsgrad für den der angegebenen Überlagerung zugrundeliegenden Nachweis zurück.
		/// </summary>
		[DispId(92)]
		[Description("Gibt den Auslastungsgrad für den der angegebenen Überlagerung zugrundeliegenden Nachweis zurück.")]
		double GetEta(eMWDesignType design, eMWLCCType nsp);

		/// <summary>
		/// Zeigt einen Dialog zur interaktiven Materialauswahl an.
		/// </summary>
		[DispId(93)]
		[Description("Zeigt einen Dialog zur interaktiven Materialauswahl an.")]
		bool SelectWallMaterial(int nw);

		/// <summary>
		/// Gibt den max. Auslastungsgrad aller Nachweis unter Einzellasten zurück.
		/// </summary>
		[DispId(94)]
		[Description("Gibt den max. Auslastungsgrad aller Nachweis unter Einzellasten zurück.")]
		double GetEtaCLoads();

		/// <summary>
		/// Schreibt die Importdaten für das Programm FLFDR in eine Textdatei.
		/// </summary>
		[DispId(95)]
		[Description("Schreibt die Importdaten für das Programm FLFDR in eine Textdatei.")]
		bool ExportFDR(string FileName, string ProjectName, string PositionName);

		/// <summary>
		/// Schreibt die Importdaten für das Programm FLFDS in eine Textdatei.
		/// </summary>
		[DispId(96)]
		[Description("Schreibt die Importdaten für das Programm FLFDS in eine Textdatei.")]
		bool ExportFDS(string FileName, string ProjectName, string PositionName);

        /// <summary>
        /// Schreibt die Importdaten für das Programm FLBEB in eine Textdatei.
        /// </summary>
        [DispId(97)]
        [Description("Schreibt die Importdaten für das Programm FLBEB in eine Textdatei.")]
        bool ExportBEB(string FileName, string ProjectName, string PositionName);

        /// <summary>
        /// Gibt ein String-Array zurück, das die Textzeilen eines formatierten Textes beinhaltet.
        /// </summary>
        [DispId(98)]
        [Description("Gibt ein String-Array zurück, das die Textzeilen eines formatierten Textes beinhaltet.")]
        string[] SplitTextIntoRows(string Text);
        
        /// <summary>
        /// Kürzt einen Text auf ein maximale Länge.
        /// </summary>
        [DispId(99)]
        [Description("Kürzt einen Text auf ein maximale Länge.")]
        string AbbreviateText(string Text, int MaxCharCount);

        /// <summary>
        /// Gibt die Anzahl von Lastfällen zurück, die in den Lastfallkombinationen mit einem Faktor ungleich Null enthalten sind.
        /// </summary>
        [DispId(101)]
        [Description("Gibt die Anzahl von Lastfällen zurück, die in den Lastfallkombinationen mit einem Faktor ungleich Null enthalten sind.")]
        int UsedLoadCasesCount();
		#endregion
	}
}
