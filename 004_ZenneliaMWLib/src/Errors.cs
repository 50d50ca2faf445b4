using System;
using System.Text;


namespace Zennelia.MWLib
{
#pragma warning disable 1591

    /// <summary>
    /// Recognized Action Types.
    /// </summary>
    public enum eMWActionType
    {
        Undefined = 0,
        PermanentLoad,
        ImposedLoad,
        SnowLoad,
        WindLoad,
        TemperatureLoad,
        SoilSettlement,
        MiscVariableLoad,
        AccidentalLoad,
        SeismicLoad,
    }

    /// <summary>
    /// Recognized Axises.
    /// </summary>
    public enum eMWAxis
    {
        AxisX = 1,
        AxisY,
        AxisZ,
    }

    /// <summary>
    /// Type of Building
    /// </summary>
    public enum eMWBType
    {
        /// <summary>
        /// DwellingHouse
        /// </summary>
        DwellingHouse = 0,
        /// <summary>
        /// Garage
        /// </summary>
        Garage,
    }

    public enum eMWCLoadEccentP
    {
        undefined = 0,
        exclude,
        include
    }

    public enum eMWCLoadEccentS
    {
        undefined = 0,
        centrical,
        eccentrical
    }

    /// <summary>
    /// Factor k3 for spring stiffness.
    /// </summary>
    /// <remarks>
    /// applicable if the spring resistance is determined by Method I.
    /// Otherwise the k3 value has no affect at all.
    /// </remarks>
    public enum eMWCalcCtrlK3
    {
        /// <summary>
        /// Factor k3 = +1.0.
        /// </summary>
        k3_1 = 1,
        /// <summary>
        /// Factor k3 = +0.5.
        /// </summary>
        k3_05 = 2,
    }


    /// <summary>
    /// Undrain buoyancy.
    /// </summary>
    public enum eMWCalcCtrlQ0
    {
        Undefined = 0,
        Q0_3 = 1,
        Q0_5 = 2,
    }

    /// <summary>
    /// Undrain soil density.
    /// </summary>
    public enum eMWCalcCtrlZ0
    {
        Undefined = 0,
        Z0_Max = 1,
        Z0_User = 2,
    }

    /// <summary>
    /// Type of Supporting Ceilings.
    /// </summary>
    public enum eMWCeilingSupportingType
    {
        Undefined = 0,
        SimplySupported,
        RestrainedSupported,
        Cantilever
    }

    /// <summary>
    /// Recognized Supporting Systems.
    /// </summary>
    public enum eMWCeilingSys
    {
        Undefined = 0,
        OnlyLeft,				// linksseitig aufgelagert
        OnlyRight,				// rechtsseitig aufgelagert
        LeftRight  	            // beidseitig aufgelagert
    }


    /// <summary>
    /// Recognized ceiling type.
    /// </summary>
    public enum eMWCeilingType
    {
        Undefined = 0,			// Decke nicht definiert
        ReinfConcret,			// Stahlbetondecke
        BeamCeiling				// Balkendecke (Holz/Stahl)
    }


    /// <summary>
    /// Type of combination of verical and horizontal ceiling loads.
    /// </summary>
    public enum eMWCombOfCeilingLoads
    {
        undefined = 0,
        AsBelongingTogether,		// vertikale und horizontale Deckenlasten gemeinsam untersuchen
        AsCombined					// vertikale und horizontale Deckenlasten kombiniert untersuchen
    }


    /// <summary>
    /// Compation Degree for earth pressure.
    /// </summary>
    public enum eMWCompationEP
    {
        Undefined = 0,
        none,
        DIN4085,
        OENORMB4434,
        UserDefined
    }


    /// <summary>
    /// Control reaction input.
    /// </summary>
    public enum eMWCtrlReaction
    {
        Undefined = 0,
        Distributed,			// bei Lagertiefe: Reaktion im linken und rechten Knoten
        NotDistributed			// bei Lagertiefe: Reaktion im linken Knoten
    }


    /// <summary>
    /// Control self weight.
    /// </summary>
    public enum eMWCtrlSf
    {
        Undefined = 0,
        InNotLoricated,         // Eigenlast NICHT einzugeben
        IsLoricated             // Eigenlast einzugeben
    }


    /// <summary>
    /// Identifier of Design.
    /// </summary>
    public enum eMWDesign
    {
        Undefined = 0,

        /// <summary>
        /// proof at design value += E<sub>d</sub>
        /// </summary>
        Ed,
        EdA,

        /// <summary>
        ///  proof at design value += E<sub>d</sub> taking wind into account
        /// </summary>
        EdAE,

        EdRare,
        EdFrequ,
        EdPerm
    }


    public enum eMWDesignMethod
    {
        Undefined = 0,
        Simplified,
        General,
    }


    /// <summary>
    /// Design type.
    /// </summary>
    public enum eMWDesignType
    {
        /// <summary>
        /// Undefined design type.
        /// </summary>
        Undefined = 0,

        /// <summary>
        /// proof at design value += E<sub>d</sub>
        /// </summary>
        Ed,

        /// <summary>
        /// proof at accidental design value
        /// </summary>
        EdA,

        /// <summary>
        /// proof at design value += E<sub>d</sub> taking wind into account
        /// </summary>
        EdAE,

        /// <summary>
        /// proof at design value E<sub>d,rare</sub>
        /// </summary>
        EdRare,

        /// <summary>
        /// proof at design value E<sub>d,frequ</sub>
        /// </summary>
        EdFrequ,

        /// <summary>
        /// proof at design value E<sub>d,perm</sub>
        /// </summary>
        EdPerm
    }


    /// <summary>
    /// Type of earth pressure.
    /// </summary>
    public enum eMWEP
    {
        undefined = 0,
        EA,						// aktive Erddruckkraft
        E0,						// Erddruckkraft im Ruhezustand
        ERes					// resultierende Erddruckkraft nach Mononobe
    }


    /// <summary>
    /// Type of earth pressure figure.
    /// </summary>
    public enum eMWEPFigure
    {
        Undefined = 0,
        Triangular,				// dreieckiger Verlauf
        Redistributed			// umlagerter Erddruckkraft
    }


    /// <summary>
    /// Type of earth pressure.
    /// </summary>
    public enum eMWEPType
    {
        Undefined = 0,
        eag,					// activ earth pressure (gravitational)
        eap,					// activ earth pressure (Kp + a_h)
        eav,					// activ earth pressure (earthquake)
        eac,					// activ earth pressure (due to compaction)
        e0g,					// earth pressure at rest (gravitational)
        e0p,					// earth pressure at rest (Kp + a_h)
        e0v						// earth pressure at rest (earthquake)
    }


    /// <summary>
    /// Type of error messages
    /// </summary>
    public enum eMWErrNumber
    {
        NoMessage = 0,
        GeneralInvalidHorzLoads,		// horizontale Belastung nicht definiert
        ParamInvalidNorm,				// Norm
        ParamInvalidDesign,
        ParamInvalidOptBending,
        ParamInvalidOptBending2,
        ParamInvalidLoadDistr,			// Anordnung der Mauerwerkslasten
        ParamInvalidCtrlsf,				// Eigenlast nicht einzugeben
        ParamMinAlpha,
        ParamMaxAlpha,
        ParamInvalidK3,					// Faktor k3
        ParamInvalidBType,				// Art des Gebäudes
        ParamMinHG,						// minimale Gebäudehöhe
        ParamInvalidQ0,
        ParamInvalidZ0,
        ParamInvalidCtrlReac,

        MatInvalidNorm,					// Mauerwerksnorm
        MatInvalidSTyp,					// Steintyp
        MatInvalidTyp,					// Typ des Mauerwerksmörtels
        MatInvalidStFk,					// nicht definierte charakteristische Steindruckfestigkeit
        MatInvalidMG,					// Null-/Vergleichsmaterial gewählt
        MatInvalidRk,					// nicht definierte charakteristische Zylinderdruckfestigkeit
        MatInvalidValues,				// fehlerhafte bzw. inkonsistente Materialwerte
        MatInvalidUsedNorm,				// nicht gültige Norm
        MatInvalidUsedDesign,			// nicht behandeltes Bemessungskonzept

        WallInvalidType,				// Wandart
        WallInvalidMat,					// Mauerwerktyp
        WallInvalidSupporting,          // Stützweitenverhältniss zu Wandlänge
        WallInvalidMinH0,				// Wandhöhe
        WallInvalidMinD0,				// Wanddicke
        WallInvalidMinL0,				// Wandlänge
        WallInvalidMinD1,				// Längsdruckspannung
        WallInvalidMinD2,				// Längsdruckspannung
        WallInvalidGz,					// Größe der ständigen Zusatzlasten
        WallsCountIsNull,				// keine Wände definiert

        WallLenghtIsDifferent,
        WallLengthIsLessThanThickness,

        CeilingInvalidSys,				// Deckensystem
        CeilingInvalidType,				// Deckenart/-typ
        CeilingInvalidEMod,				// Elastizitätsmodul
        CeilingInvalidMinali,			// vorgesetzter Teil (linke) vom linken Lager zu Decke
        CeilingInvalidMinare,			// vorgesetzter Teil (rechte) vom rechten Lager zu Decke
        CeilingInvalidMaxali,			// vorgesetzter Teil (linke) vom rechten Lager zu Decke
        CeilingInvalidMaxare,			// vorgesetzter Teil (rechte) vom linken Lager zu Decke
        CeilingInvalidOverlapped,		// überdeckter Teil vom linken und rechten Lager
        CeilingInvalidMindli,			// Tiefe der Auflagerfläche (linke) parallel zu Wandfläche
        CeilingInvalidMindre,			// Tiefe der Auflagerfläche (rechte) parallel zu Wandfläche
        CeilingDiffOfThickness,			// Deckenstärke links/rechts nicht gleich
        CeilingInvalidMinbli,			// Breite der Auflagerfläche (linke) senkrecht zu der Wandfläche
        CeilingInvalidMinbre,			// Breite der Auflagerfläche (rechte) senkrecht zu der Wandfläche
        CeilingInvalidMinlliCant,		// eingespannte Länge (linke) - Kragplatte
        CeilingInvalidMinlreCant,		// eingespannte Länge (rechte) - Kragplatte
        CeilingInvalidMinlliOrd,		// Länge der Rückhaltung (linke) - Stahlbetondecke
        CeilingInvalidMinlreOrd,		// Länge der Rückhaltung (rechte) - Stahlbetondecke
        CeilingInvalidSupportli,		// Auflagertyp (linke)
        CeilingInvalidSupportre,		// Auflagertyp (rechte)
        CeilingInvalidgzli,				// Streckenlast von Auflagerbereich (linke)
        CeilingInvalidgzre,				// Streckenlast von Auflagerbereich (rechte)
        CeilingCountIsNull,				// keine Decken definiert

        LoadInvalidEwGrp,				// Ew
        InvalidAGrpForZGrp,				// nicht gültiger Wert der Zahlengruppe für Beanspruchungsarten (zZugrOfAGrp)

        WallLoadInvalidType,			// Art der Wandlast
        WallLoadInvalidVert,			// undefinierte Darstellung der Wandlast
        WallLoadInvalidGl,				// nicht gültige Eigenlast
        WallLoadInvalidMaxA,			// max. Belastung über das ganze Wandlänge
        WallLoadInvalidMaxL,			// max. Längenbereichswert der Wandlast
        WallLoadInvalidMaxAL,			// max. Belastung im Längenbereich
        WallLoadInvalidMaxEd,			// das Max. von Design-Wert aller Lasten
        WallLoadInvalidEdBySingleLoads,	// Design-Wert aller gültigen Wandlasten überschreitet den Wert von Einzellast
        WallLoadInvalidEd,				// keine gültige Wandlast
        WallLoadInvalidSingleLoadValue, // Design-Wert der vorhandenen Einzellast
        WallLoadsInvalidRef,			// Wandlastreferenz

        CeilingLoadInvalidType,			// undefinierte Deckenlast
        CeilingLoadInvalidGl,			// nicht gültige Eigenlast
        CeilingLoadInvalidGr,			// nicht gültige Gefälle-Eigenlast
        CeilingLoadInvalidFloor,		// vorhandende Belastung aus Fußbodenaufbau, Schüttung

        HorzLoadInvalidType,			// undefinierte horizontale Lastart
        HorzLoadInvalidMinA,			// min. der horizontalen Belastung über das ganze Wandlänge (nicht definiert)
        HorzLoadInvalidMaxA,			// max. der horizontalen Belastung im Längenbereich
        HorzLoadInvalidMinL,			// min. der horizontalen Längenbereichswert der Wandlast
        HorzLoadInvalidMaxL,			// max. der horizontalen Längenbereichswert der Wandlast
        HorzLoadInvalidMaxAL,			// max. der horizontalen Belastung im Längenbereich

        ShearLoadInvalidType,			// undefinierte Schublastart
        ShearLoadInvalidMinH,			// min. des Ordinatenswerts der Schublast (nicht definiert)

        AsciiReadCanotReadLine,			// Ascii-File ?ffnen nicht möglich
        AsciiReadCanotConvertLine		// Konvertieren der Datei nicht möglich
    }

    /// <summary>
    /// Type of error message.
    /// </summary>
    public enum eMWErrType
    {
        /// <summary>
        /// No Error.
        /// </summary>
        NoErr = 0,

        /// <summary>
        /// Information.
        /// </summary>
        Information,

        /// <summary>
        /// Question
        /// </summary>
        Question,

        /// <summary>
        /// Error
        /// </summary>
        Error
    }

    public enum eMWExeCtrl
    {
        Undefined = 0,
        ExecutonIsNotControled,         // Ausführung nicht geprüft
        ExecutonIsControled             // Ausführung geprüft
    }


    public enum eMWFoundationType
    {
        Undefined = 0,
        StripFoundation,
        ShellBeddedFoundation,
        GroundPlate
    }


    /// <summary>
    /// interne Kraftgrößen
    /// </summary>
    /// <remarks>Der Zahlenwert muss unverändert bleiben!</remarks>
    public enum eMWIForcesTypes
    {
        Nz = 0,
        My = 1,
        Vx = 2,
        Mx = 3,
        Vy = 4
    }


    /// <summary>
    /// Type of wall load case.
    /// </summary>
    public enum eMWLCCType
    {
        Undefined = 0,			// Kennzeichen der Lastfallkombination nicht übergeben
        Sigma0,					// Wand mit Zentrierleisten
        SigmaZ,					// Wand mit vertikaler Schlitzung
        TauP,					// Wand mit Stoßfuge
        TauS,					// Wand mit horizontaler Schlitzung
        Epsilon,				// Wand mit Fensteröffnung
        KlaffenP,				// Wand mit klaffender Stoßfuge
        KlaffenS,				// Wand mit klaffender horizontalen Schlitzung
        KlaffenBi				// Wand mit klaffender horizontalen und vertikalen Schlitzung
    }


    /// <summary>
    /// Type of load cases.
    /// </summary>
    public enum eMWLoadCaseType
    {
        /// <summary>
        /// Undefined type of load cases.
        /// </summary>
        Undefined = 0,

        /// <summary>
        /// Type of load cases with permament vertical unsafe, normal favorable and safe actions.
        /// </summary>
        GvInf,

        /// <summary>
        /// Type of load cases with permament vertical unsafe, normal unfavorable and safe actions.
        /// </summary>
        GvSup,

        /// <summary>
        /// Type of load cases with permament horizontal unsafe, normal favorable and safe vertical actions.
        /// </summary>
        GhInf,

        /// <summary>
        /// Type of load cases with permament horizontal unsafe, normal unfavorable and safe vertical actions.
        /// </summary>
        GhSup,

        /// <summary>
        /// Type of load cases with permament horizontal safe(!), normal favorable and safe vertical actions.
        /// </summary>
        GSInf,

        /// <summary>
        /// Type of load cases with permament horizontal safe(!), normal unfavorable and safe vertical actions.
        /// </summary>
        GSSup,

        /// <summary>
        /// Type of load cases with permament vertical unsafe, normal favorable and without vertical safe actions.
        /// </summary>
        QG,

        /// <summary>
        /// Type of load cases with vertical unsafe, prevailing characteristic favorable and permament vertical safe actions.
        /// </summary>
        Qv,

        /// <summary>
        /// Type of load cases with horizontal unsafe, prevailing characteristic favorable and permament vertical safe actions.
        /// </summary>
        Qh,

        /// <summary>
        /// Type of load.
        /// </summary>
        Qs,

        /// <summary>
        /// Type of load cases with horizontal safe accidental (EdA), normal favorable and vertical safe actions.
        /// </summary>
        Ah,

        /// <summary>
        /// Type of load.
        /// </summary>
        As
    }


    /// <summary>
    /// Distribution of the nomogram for vertical loads.
    /// </summary>
    public enum eMWLoadDistr
    {
        undefined = 0,
        symmetrical,
        asymmetrical
    }

    /// <summary>
    /// Load types.
    /// </summary>
    public enum eMWLoadType
    {
        /// <summary>
        /// continuous load.
        /// </summary>
        ContinuousLoad = 1,

        /// <summary>
        /// single load.
        /// </summary>
        SingleLoad,

        /// <summary>
        /// single moment
        /// </summary>
        SingleMoment,

        /// <summary>
        /// trapezoid load.
        /// </summary>
        TrapezoidLoad,

        /// <summary>
        /// torsion moment of inertia load.
        /// </summary>
        TangentialLoad,

        /// <summary>
        /// Undefined load type (initial value).
        /// </summary>
        Undefined = 0
    }


    /// <summary>
    /// Flag if moment redistribution (DIN 1053/EC 6) is considered or not.
    /// </summary>
    public enum eMWMomentReDistr
    {
        undefined = 0,
        noReDistr,
        ReDistr
    }


    /// <summary>
    /// National Application guidelines.
    /// </summary>
    public enum eMWNA
    {
        Undefined = 0,
        DIN_EN_1996,
        ÖNORM_B_1996,
        NA_BS_EN_1996
    }


    /// <summary>
    /// Recognized Norms.
    /// </summary>
    public enum eMWNorm
    {
        Undefined = 0,
        DIN_1053_1,
        DIN_1053_100,
        EN_1996,
    }

    /// <summary>
    /// Kind of calculation method intripsek moment.
    /// </summary>
    public enum eMWOptBending
    {
        undefined = 0,
        none,
        simplified,
        exact
    }

    public enum eMWOutCtrl
    {
        SysGrf = 0,
        Brief,
        Legends,
        SysText,
        SysMaterials,
        SysWalls,
        SysCeilings,
        LoadsText,
        LoadsEwGrp,
        LoadsVert,
        LoadsCeiling,
        LoadsHorizontal,
        LoadsShear,
        ResultsText,
        ResultsLoadCaseCombinations,
        ResultsInternalForces,
        ResultsSigmaD,
        ResultsSigmaZ,
        ResultsTauP,
        ResultsTauS,
        ResultsEpsilon,
        ResultsKlaffen,
        ResultsGrfIForces,
        LoadsEP,
        LoadsEPGrf,
        LastItem
    }

    /// <summary>
    /// Slope of ceilings for supporting.
    /// </summary>
    public enum eMWSlope
    {
        Undefined = 0,          // Steigung nicht definiert
        continuous,				// Steigung der Decke ist kontinuierlich
        broken                  // Steigung der Decke ist unterbrochen
    }


    /// <summary>
    /// Constraining of single wall sides
    /// </summary>
    public enum eMWSupportType
    {
        free = 0,
        simplySupported,
        fixedSupported
    }


    /// <summary>
    /// Location of error message place (see UI).
    /// </summary>
    public enum eMWTargetSite
    {
        NoError = 0,

        /// <summary>
        /// error in data storage "General"
        /// </summary>
        General,

        /// <summary>
        /// error in data storage "Param"
        /// </summary>
        Param,

        /// <summary>
        /// error in data storage "ParamSM"
        /// </summary>
        ParamSM,

        /// <summary>
        /// error in data storage "GM"
        /// </summary>
        ParamGM,

        /// <summary>
        /// error in data storage "Material"
        /// </summary>
        MWMaterial,

        /// <summary>
        /// error in data storage "Wall"
        /// </summary>
        Wall,

        /// <summary>
        /// error in data storage "Walls"
        /// </summary>
        Walls,

        /// <summary>
        /// error in data storage "Ceiling"
        /// </summary>
        Ceiling,

        /// <summary>
        /// error in data storage "Ceilings"
        /// </summary>
        Ceilings,

        /// <summary>
        /// error in data storage "Foundation"
        /// </summary>
        Foundation,

        /// <summary>
        /// error in data storage "WallLoad"
        /// </summary>
        WallLoad,

        /// <summary>
        /// error in data storage "WallLoads"
        /// </summary>
        WallLoads,

        /// <summary>
        /// error in data storage "CeilingLoad"
        /// </summary>
        CeilingLoad,

        /// <summary>
        /// error in data storage "CeilingLoads"
        /// </summary>
        CeilingLoads,

        /// <summary>
        /// error in data storage "HorzLoad"
        /// </summary>
        HorzLoad,

        /// <summary>
        /// error in data storage "HorzLoads"
        /// </summary>
        HorzLoads,

        /// <summary>
        /// error in data storage "ShearLoad"
        /// </summary>
        ShearLoad,

        /// <summary>
        /// error in data storage "ShearLoads"
        /// </summary>
        ShearLoads,

        /// <summary>
        /// error in data storage "EarthPressure"
        /// </summary>
        EarthPressure,

        /// <summary>
        /// error in data storage "SoilLayer"
        /// </summary>
        SoilLayer,

        /// <summary>
        /// error in data storage "OutCtrl"
        /// </summary>
        OutCtrl
    }

    /// <summary>
    /// Type of system
    /// </summary>
    public enum eMWTypeOfWallSystem
    {
        Undefined = 0,
        GeneralWall,
        BasementWall,
    }


    /// <summary>
    /// Wall supporting type.
    /// </summary>
    public enum eMWWallSupportingType
    {
        Undefined = 0,				// Wandauflagerung nicht definiert
        SingleSides,				// Wand mit ein- bzw. zweiseitigem Randauflager
        DoubleSideSupported,        // Wand mit zweiseitiger Randauflagerung (vertikalschubsteif verbunden)
        ThreeSideSupported,			// Wand mit dreiseitigem Randauflager (Wand hochkant aufgestellt)
        FourSideSupported			// Wand mit allseitigem Randauflager (Wand quer aufgestellt)
    }


    /// <summary>
    /// Wall system definition.
    /// </summary>
    public enum eMWWallSystem
    {
        Undefined = 0,
        TopFloor,				// Top bzw. bewohnt ungeschoss
        MezzanineFloor,			// Zwischengeschoss
        BasementFloor,			// Keller aufgeständert (alle Wände)
        SingleFloor,			// einzelner Wandpfeiler
        General
    }


    /// <summary>
    /// Type of wall.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    public enum eMWWallType
    {
        Undefined = 0,
        InternalWall,               // Innenwand
        SingelLeafExteriorWall,     // Außenwand einschichtig
        DoubleLeafExteriorWall      // Außenwand zweischichtig
    }

#pragma warning restore 1591
}
