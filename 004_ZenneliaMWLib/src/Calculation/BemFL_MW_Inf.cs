/*
 * Declares the managed side of a native masonry design library. Three StdCall imports run a
 * single-wall, column or basement-wall calculation over load combinations, and the structs below
 * mirror the native records that those calls exchange. A caller fills the control, options,
 * wall-system, load-case and load structs and passes them, together with the result structs, by
 * reference to one import. Afterwards it reads the returned int and the result structs. Every
 * struct uses the default sequential layout, so field order, field types and the int padding
 * fields fix the byte offsets the native code sees. The result records nest one sub-record per
 * standard (DIN 1053-1, DIN 1053-100, EC6), and each sub-record starts with int fields.
 */
using System;
using System.Runtime.InteropServices;
using Zennelia.MWLib;
using Zennelia.MWLib.Material;


#pragma warning disable 1591

namespace Zennelia.MWLib.Calculation
{
    /// <summary>
    /// Holds only the three extern declarations and no managed state. The runtime loads the library
    /// on the first call to any of them. A missing DLL or export therefore surfaces at that call,
    /// as DllNotFoundException or EntryPointNotFoundException, not at startup.
    /// </summary>
    public static class BemMW
    {
        /// <summary>
        /// All three imports share this name, so they bind to the same module, resolved through the
        /// normal DLL search order; changing it redirects every call.
        /// </summary>
        private const string MWLib = "FLBemMW900.DLL";

        /// <summary>
        /// The leading '#' in EntryPoint makes the runtime look the function up by export ordinal,
        /// not by name, so the C# method name does not matter but the ordinal must match the export
        /// table. Each ref argument becomes a pointer to the caller's struct, so argument order and
        /// types must match the native signature position for position. StdCall must also match, or
        /// the stack is left unbalanced. This is the only import here that takes both concentrated
        /// loads and horizontal loads.
        /// </summary>
        [DllImport(MWLib, EntryPoint = "#1102", CallingConvention = CallingConvention.StdCall)]
        public static extern int CalcSingleWallByCombinations(
            ref MWCtrl Ctrl,
            ref MWOptions Options,
            ref MWWallSystem System,
            ref MWLoadCase LoadCases,
            ref MWConcentratedLoad CLoads,
            ref MWHorzLoad HLoads,
            ref MWInternalForces IForces,
            ref MWInternalForces ResIForces,
            ref double SPCol,
            ref MWResults results,
            ref MWCLoadResults cloadResults,
            ref MWReaction Reac,
            ref MWResultMessage retval);

        /// <summary>
        /// Column variant: same leading inputs and the same result tail as the single-wall import,
        /// but with no concentrated-load or horizontal-load argument. That gives eleven pointers
        /// instead of thirteen, so positions after LoadCases differ from the other two
        /// declarations.
        /// </summary>
        [DllImport(MWLib, EntryPoint = "#1601", CallingConvention = CallingConvention.StdCall)]
        public static extern int CalcColumnByCombinations(
            ref MWCtrl Ctrl,
            ref MWOptions Options,
            ref MWWallSystem System,
            ref MWLoadCase LoadCases,
            ref MWInternalForces IForces,
            ref MWInternalForces ResIForces,
            ref double SPCol,
            ref MWResults results,
            ref MWCLoadResults cloadResults,
            ref MWReaction Reac,
            ref MWResultMessage retval);

        /// <summary>
        /// Basement-wall variant: it takes concentrated loads but no horizontal loads, and inserts
        /// an MWBasementResults pointer between results and cloadResults. That makes thirteen
        /// arguments, as for the single wall, but in a different order.
        /// </summary>
        [DllImport(MWLib, EntryPoint = "#1202", CallingConvention = CallingConvention.StdCall)]
        public static extern int CalcBasementWallByCombinations(
            ref MWCtrl Ctrl,
            ref MWOptions Options,
            ref MWWallSystem System,
            ref MWLoadCase LoadCases,
            ref MWConcentratedLoad CLoads,
            ref MWInternalForces IForces,
            ref MWInternalForces ResIForces,
            ref double SPCol,
            ref MWResults results,
            ref MWBasementResults BasementResults,
            ref MWCLoadResults cloadResults,
            ref MWReaction Reac,
            ref MWResultMessage retval);

    }

    /// <summary>
    /// The three nested records are stored inline, so their full sizes set the offsets of the two
    /// trailing doubles. Adding a field to any MWResKeller* or MWResKellerMin/Max* struct moves
    /// alphaNmin and alphaNmax.
    /// </summary>
    public struct MWBasementResults
    {
        /// <summary>
        /// Each nested record has an isUsed and a Dummy int, then a min and a max sub-record for
        /// the same standard. Each is 8 + 88 + 64 = 160 bytes.
        /// </summary>
        public MWResKeller_1_SM DIN1053_1;
        public MWResKeller_100_SM DIN1053_100;
        public MWResKeller_EC6_SM EC6;
        /// <summary>
        /// With three 160-byte records ahead of it, alphaNmin sits at offset 480 and alphaNmax at
        /// 488, for 496 bytes in all.
        /// </summary>
        public double alphaNmin;
        public double alphaNmax;
    }


    /// <summary>
    /// One load number, then inline result records for several standards: SM and GM variants for
    /// DIN1053_1 and EC6, and a single record for DIN1053_100, followed by eta.
    /// </summary>
    public struct MWCLoadResults
    {
        public int loadNo;
        /// <summary>
        /// Brings the int header to eight bytes, so the first nested record, which contains doubles
        /// and therefore needs 8-byte alignment, starts at offset 8 without implicit padding.
        /// </summary>
        public int dummy;
        public MWResEinzellast_1_SM DIN1053_1_SM;
        public MWResEinzellast_1_GM DIN1053_1_GM;
        public MWResEinzellast_100 DIN1053_100;
        public MWResEinzellast_EC6_SM EC6_SM;
        public MWResEinzellast_EC6_GM EC6_GM;
        /// <summary>
        /// The nested records are 88, 128, 136, 120 and 128 bytes and start at offsets 8, 96, 224,
        /// 360 and 480, so eta lands at 608 and the struct is 616 bytes.
        /// </summary>
        public double eta;
    }


    /// <summary>
    /// ComVisible(true) exposes this struct to COM type export as well.
    /// </summary>
    [ComVisible(true)]
    public struct MWCeiling
    {
        /// <summary>
        /// The enum is int-based, so Typ takes four bytes. A default-initialized struct holds 0
        /// here, which is Undefined; the same holds for every enum field in these records.
        /// </summary>
        public eMWCeilingType Typ;
        public int IsLeft;
        public int IsRight;
        /// <summary>
        /// Typ, IsLeft, IsRight and Dummy make 16 bytes of 4-byte fields, so al starts 8-byte
        /// aligned at offset 16.
        /// </summary>
        public int Dummy;
        public double al;
        public double dl;
        public double ll;
        public double bl;
        public double El;
        /// <summary>
        /// ar through Er use the same five base letters as al through El, with an r ending instead
        /// of l, and follow them in the same order.
        /// </summary>
        public double ar;
        public double dr;
        public double lr;
        public double br;
        public double Er;
    }


    /// <summary>
    /// Wall concentrated load.
    /// </summary>
    public struct MWConcentratedLoad
    {
        /// <summary>
        /// ID for load combination.
        /// </summary>
        public int lcID;		// lcId... the refence ID
        public int loadID;      // loadId... loadgroup
        /// <summary>
        /// Third of four ints; with Dummy the int block is 16 bytes.
        /// </summary>
        public int LagerID;
        public int Dummy;
        /// <summary>
        /// The five doubles a, F, b, d and u sit at offsets 16, 24, 32, 40 and 48, giving a 56-byte
        /// struct.
        /// </summary>
        public double a;
        public double F;
        public double b;
        public double d;
        public double u;
    }


    /// <summary>
    /// Six ints and nothing else, 24 bytes with no padding. It is the first argument to every
    /// import.
    /// </summary>
    public struct MWCtrl
    {
        public int nlc;			// Anzahl der zu untersuchenden Lastfallkombinationen
        public int nsp;			// Anzahl der Sollpunkte im Wandsystem je Last im Grundriss
        public int nz;			// Anzahl der zu untersuchenden Wände im Wandsystems		
        public int ncload;		// Anzahl der zu untersuchenden Wandlastfallkombinationen
        public int ncl;			// Anzahl der Deckenlasten im Grundriss
        public int nhl;			// Anzahl der Wandhorizontallasten im Grundriss
    }


    public struct MWHorzLoad
    {
        /// <summary>
        /// ID for load combination.
        /// </summary>
        public int lcID;
        /// <summary>
        /// Pads lcID to eight bytes, so Hk, Hd and z sit at offsets 8, 16 and 24 and the struct is
        /// 32 bytes.
        /// </summary>
        public int dummy;
        public double Hk;
        public double Hd;
        public double z;
    }


    /// <summary>
    /// Fourteen doubles, 112 bytes, with no padding and no reference fields, so the type is
    /// blittable; both the IForces and ResIForces arguments use it.
    /// </summary>
    public struct MWInternalForces
    {
        /// <summary>
        /// zi and yi lead. Then come the N, V and M values, each for x, y and z with a d ending,
        /// and then three R-prefixed values.
        /// </summary>
        public double zi;
        public double yi;
        public double NExd;
        public double NEyd;
        public double NEzd;
        public double VExd;
        public double VEyd;
        public double VEzd;
        public double MExd;
        public double MEyd;
        public double MEzd;
        public double RNEzd;
        public double RMEyd;
        public double RVExd;
    }

    /// <summary>
    /// Type of load case for on system parameter.
    /// </summary>
    public struct MWLoadCase
    {
        /// <summary>
        /// Input value.
        /// </summary>
        public int ID;		// identification number 		
        /// <summary>
        /// formal kind for unsafe permanent actions
        /// </summary>
        public eMWLoadCaseType Ctrl;
        /// <summary>
        /// Ew-category for long-term proofs (deflections).
        /// </summary>
        public int EWG;	// Ew-Kategorie
        /// <summary>
        /// kind of principle action for combination (welcher actiontype ist welcher incombination)
        /// </summary>
        public eMWActionType ActionType;
        /// <summary>
        /// define corespondence between query load cases for sized-dependent action  
        /// </summary>
        public int AGrp;			// Zahlengruppe für die Kopplung von Lastfällen innerhalb den Beanspruchungsarten
        /// <summary>
        /// ID, Ctrl, EWG, ActionType and AGrp are five 4-byte fields (both enums are int-sized);
        /// Dummy makes six, so GammaFSup starts at offset 24.
        /// </summary>
        public int Dummy;
        public double GammaFSup;	// partial safety factor
        public double GammaFInf;    // partial safety factor
        public double Psi0;         // combination factor 
        public double Psi1;         // combination factor 
        public double Psi2;         // combination factor 
        public double Fac;          // adjustment factor
        public double Mvo;          // sialsafe for long-term cases
        public double Mvu;
    }


    /// <summary>
    /// Struct for a masonry material.
    /// </summary>
    public struct MWMaterial
    {
        /// <summary>
        /// masonry code used for this material.
        /// </summary>
        public eMWNorm Norm;
        /// <summary>
        /// masonry group.
        /// </summary>
        /// <remarks>
        /// 1...Charge 31<br/>
        /// 2...Charge 32<br/>
        /// 3...Charge 33<br/>
        /// 4...Charge 34<br/>
        /// 5...Brick Panels<br/></remarks>
        public int Gruppe;
        /// <summary>
        /// masonry type.
        /// </summary>
        public int Kategorie;
        /// <summary>
        /// mortar-type.
        /// </summary>
        public eMWMortarType MTyp;
        /// <summary>
        /// material name.
        /// </summary>
        [MarshalAs(UnmanagedType.LPWStr)]
        public string Name;
        /// <summary>
        /// actual used national annex.
        /// </summary>
        public eMWNA NA;
        /// <summary>
        /// evaluate self-weight (eigenlast einbeziehen).
        /// </summary>
        public eMWCtrlSf CtrlSF;
        /// <summary>
        /// Before Gamma come four int-sized fields, the Name pointer, then NA, CtrlSF and Dummy. In
        /// a 32-bit process the pointer is four bytes and Gamma lands at offset 32. In a 64-bit
        /// process the pointer is eight bytes at offset 16, Dummy ends at 36, and Gamma lands at 40
        /// after implicit padding. Name is marshaled as a pointer to a null-terminated UTF-16
        /// string, which makes the struct non-blittable.
        /// </summary>
        public int Dummy;
        /// <summary>
        /// density of masonry material (wird indirekt angegeben + Eigenlastermittlung).
        /// </summary>
        public double Gamma;
        public double Alpha;
        /// <summary>
        /// short-term modulus of elasticity.
        /// </summary>
        public double Es;
        /// <summary>
        /// long-term modulus of elasticity.
        /// </summary>
        public double El;
        /// <summary>
        /// From here to the end every field is a double, eight bytes each at consecutive offsets.
        /// Inserting or reordering one shifts every later field the native side reads.
        /// </summary>
        public double Ek;
        public double Gk;
        public double Sigma0;
        public double BetaR;
        public double Sigma0HS;
        public double BetaRHS;
        public double BetaRZ;
        public double BetaNst;
        public double MaxSigmaZ;
        public double MaxTauS;
        ///<summary>
        /// compressive strength.
        ///</summary>
        public double fk;
        ///<summary>
        /// tensile strength - main direction (Druckteilfestigkeit d. Haupttragrichtung).
        ///</summary>
        public double fb;
        ///<summary>
        /// compression according to DIN1053-1 quote from 92.
        ///</summary>
        public double fm;
        ///<summary>
        /// initial value shear strength of exposure (Haftscherfestigkeit).
        ///</summary>
        public double fvk0;
        public double fbz;
        public double fbk;
        public double fxk1;
        public double fxk2;
        /// <summary>
        /// maxfxk1 and maxfxk2 follow fxk1 and fxk2, and Facfxk1 and Facfxk2 close the record, so
        /// the two fxk names appear in the same order three times.
        /// </summary>
        public double maxfxk1;
        public double maxfxk2;
        public double maxfvk;
        public double ef;
        public double phi;
        public double aT;
        public double FacZultau;
        public double FacZulSigmaZ;
        public double Facfvk;
        public double Facfxk1;
        public double Facfxk2;
    }


    /// <summary>
    /// Struct for input of calculation options.
    /// </summary>
    public struct MWOptions
    {
        /// <summary>
        /// Norm, NA, DesignMethod and OptsSM are int-based enums. With the twelve int fields after
        /// them the struct holds sixteen 4-byte fields, so the doubles start at offset 64 without
        /// padding.
        /// </summary>
        public eMWNorm Norm;
        public eMWNA NA;
        public eMWDesignMethod DesignMethod;
        public eMWCalcCtrlZ0 OptsSM;
        public int OptsBiegung;
        public int Lastausbreit;
        public int MUmlagerung;
        public int ctrlK3;
        public int CLoadExzent;
        public int BemSitEps;
        public int CheckSlenderWall;
        public int FussnoteA;			// Anwendung DIN 1053
        public int FussnoteB;			// Anwendung DIN 1053
        public int FussnoteC;           // Anwendung DIN 1053
        public int NoKnickAbmind;		// Anwendung EC 6

        public int ExecControl;

        /// <summary>
        /// hGeb, qk and qEwd sit at offsets 64, 72 and 80, for 88 bytes in all.
        /// </summary>
        public double hGeb;
        public double qk;
        public double qEwd;
    }


    /// <summary>
    /// Marked unsafe because of its fixed-size buffers. The five 25-element arrays are stored
    /// inline, so the struct has a fixed size of 8 + 5·8 + 5·25·8 = 1048 bytes and needs no array
    /// marshaling.
    /// </summary>
    public unsafe struct MWReaction
    {
        public int LcID;
        public int nSteps;
        public double R;			            // reaction at footing...[kN]
        public double Mx;			            // moment..[kNm]
        public double Vy;			            // shear..[kN/m']
        public double ex;
        public double ey;
        /// <summary>
        /// Each fixed buffer holds exactly 25 doubles, and indexing it is unchecked pointer access,
        /// so indexes must stay within 0 to 24; xi[25] would read xj[0]. Reading the buffers
        /// requires an unsafe context.
        /// </summary>
        public fixed double xi[25];             //location of footing
        public fixed double xj[25];             //location of footing
        public fixed double Nz[25];             //internal N
        public fixed double Vx[25];             //internal Q
        public fixed double My[25];             //internal M
    }


    /// <summary>
    /// Six ints, 24 bytes, precede the doubles, so vorhd starts at offset 24.
    /// </summary>
    public struct MWResAnwendungsgrenzen_DIN1053
    {
        public int isUsed;
        public int Bauteil;
        public int Zentrierleisten;
        public int FußnoteA;
        public int FußnoteB;
        public int FußnoteC;
        /// <summary>
        /// For each of d, hs, l1, qk and H there is a vorh field, a min or max field and an alpha
        /// field, arranged as three blocks of five in the same order.
        /// </summary>
        public double vorhd;
        public double vorhhs;
        public double vorhl1;
        public double vorhqk;
        public double vorhH;
        public double mind;
        public double maxhs;
        public double maxl1;
        public double maxqk;
        public double maxH;
        public double alphad;
        public double alphahs;
        public double alphal1;
        public double alphaqk;
        public double alphaH;
    }


    /// <summary>
    /// Four ints, then doubles. Here the measured values t, h, lf, qk, a, phie and vorhH come first
    /// and their min/max limits follow in the same order. The alpha block at the end uses the
    /// suffixes d, hs, l1, qk, H, then a and phie.
    /// </summary>
    public struct MWResAnwendungsgrenzen_EC6
    {
        public int isUsed;
        public int Bauteil;
        public int IsWindloaded;
        public int Zentrierleisten;
        public double t;
        public double h;
        public double lf;
        public double qk;
        public double a;
        public double phie;
        public double vorhH;
        public double mint;
        public double maxhs;
        public double maxlf;
        public double maxqk;
        public double maxH;
        public double mina;
        public double maxphie;
        public double NEd;
        public double qEwd;
        public double kG;
        public double b;
        public double alpha;
        public double c1;
        public double c2;
        public double alphad;
        public double alphahs;
        public double alphal1;
        public double alphaqk;
        public double alphaH;
        public double alphaa;
        public double alphaphie;
    }


    /// <summary>
    /// isUsed and LoadID form the 8-byte int header, followed by sixteen doubles, 136 bytes in all.
    /// All five concentrated-load records end with b, h and alpha.
    /// </summary>
    public struct MWResEinzellast_100
    {
        public int isUsed;
        public int LoadID;
        public double zi;
        public double Fd;
        public double AF;
        public double d;
        public double d1;
        public double a;
        public double l;
        public double sigma1d;
        public double delta;
        public double fk;
        public double gammaM;
        public double eta;
        public double zulSigma;
        public double b;
        public double h;
        public double alpha;
    }


    /// <summary>
    /// Two ints and fifteen doubles, 128 bytes.
    /// </summary>
    public struct MWResEinzellast_1_GM
    {
        public int isUsed;
        public int LoadID;
        public double zi;
        public double vorhF;
        public double vorhA1;
        public double zulA1;
        public double vorha;
        public double vorhl;
        public double vorhd;
        public double vorhSig;
        public double delta;
        public double betaR;
        public double gammaW;
        public double zulSigma;
        public double b;
        public double h;
        public double alpha;
    }


    /// <summary>
    /// Smallest of the concentrated-load records: ten doubles after the int header, 88 bytes.
    /// </summary>
    public struct MWResEinzellast_1_SM
    {
        public int isUsed;
        public int LoadID;
        public double zi;
        public double vorhA1;
        public double vorhF;
        public double vorhSig;
        public double delta;
        public double sigma0;
        public double zulSigma;
        public double b;
        public double h;
        public double alpha;
    }


    /// <summary>
    /// Two ints and fifteen doubles, 128 bytes, the same size as the DIN1053_1 GM record although
    /// the fields differ.
    /// </summary>
    public struct MWResEinzellast_EC6_GM
    {
        public int isUsed;
        public int LoadID;
        public double hc;
        public double NEdc;
        public double Ab;
        public double d;
        public double d1;
        public double a1;
        public double l;
        public double delta;
        public double fk;
        public double gammaM;
        public double NRdc;
        public double lefm;
        public double b;
        public double h;
        public double alpha;
    }


    /// <summary>
    /// Two ints and fourteen doubles, 120 bytes.
    /// </summary>
    public struct MWResEinzellast_EC6_SM
    {
        public int isUsed;
        public int LoadID;
        public double hc;
        public double NEdc;
        public double AF;
        public double d;
        public double d1;
        public double a;
        public double l;
        public double delta;
        public double fk;
        public double gammaM;
        public double NRdc;
        public double b;
        public double h;
        public double alpha;
    }


    /// <summary>
    /// The three Max records share one shape of two ints and seven doubles, 64 bytes. The 100 and
    /// EC6 versions use identical field names.
    /// </summary>
    public struct MWResKellerMax_100_SM
    {
        public int isUsed;
        public int Dummy;
        public double zi;
        public double yi;
        public double NEdsup;
        public double fk;
        public double d;
        public double N1Rd;
        public double alpha;
    }


    public struct MWResKellerMax_1_SM
    {
        public int isUsed;
        public int Dummy;
        public double zi;
        public double yi;
        public double vorhN;
        public double betaR;
        public double d;
        public double maxN0;
        public double alpha;
    }


    public struct MWResKellerMax_EC6_SM
    {
        public int isUsed;
        public int Dummy;
        public double zi;
        public double yi;
        public double NEdsup;
        public double fk;
        public double d;
        public double N1Rd;
        public double alpha;
    }


    /// <summary>
    /// The three Min records share one shape of two ints and ten doubles, 88 bytes. The 100 and EC6
    /// versions use identical field names.
    /// </summary>
    public struct MWResKellerMin_100_SM
    {
        public int isUsed;
        public int Dummy;
        public double zi;
        public double yi;
        public double NEdinf;
        public double he;
        public double gammae;
        public double hs;
        public double b;
        public double delta;
        public double Nlimd;
        public double alpha;
    }


    public struct MWResKellerMin_1_SM
    {
        public int isUsed;
        public int Dummy;
        public double zi;
        public double yi;
        public double vorhN;
        public double he;
        public double gammae;
        public double hs;
        public double b;
        public double delta;
        public double minN0;
        public double alpha;
    }


    public struct MWResKellerMin_EC6_SM
    {
        public int isUsed;
        public int Dummy;
        public double zi;
        public double yi;
        public double NEdinf;
        public double he;
        public double gammae;
        public double hs;
        public double b;
        public double delta;
        public double Nlimd;
        public double alpha;
    }


    /// <summary>
    /// 8-byte header, then the 88-byte min record at offset 8 and the 64-byte max record at offset
    /// 96.
    /// </summary>
    public struct MWResKeller_100_SM
    {
        public int isUsed;
        public int Dummy;
        public MWResKellerMin_100_SM minN;
        public MWResKellerMax_100_SM maxN;
    }


    public struct MWResKeller_1_SM
    {
        public int isUsed;
        public int Dummy;
        public MWResKellerMin_1_SM minN;
        public MWResKellerMax_1_SM maxN;
    }


    public struct MWResKeller_EC6_SM
    {
        public int isUsed;
        public int Dummy;
        public MWResKellerMin_EC6_SM minN;
        public MWResKellerMax_EC6_SM maxN;
    }


    /// <summary>
    /// Two ints and six doubles, 56 bytes.
    /// </summary>
    public struct MWResKlaffen
    {
        public int isUsed;
        public int CentComp;
        public double zi;
        public double vorhM;
        public double vorhR;
        public double vorhe;
        public double zule;
        public double alpha;
    }


    /// <summary>
    /// Two ints and nine doubles, 80 bytes.
    /// </summary>
    public struct MWResKlaffenBiaxial
    {
        public int isUsed;
        public int CentComp;
        public double zi;
        public double vorhR;
        public double vorhex;	    // Horizontalexzentrizität exzs (x-Richtung)
        public double vorhexzux;	// Horizontalexzentrizität exzs (x-Richtung)
        public double vorhey;	    // Vertikalexzentrizität yv (y-Richtung)
        public double vorheyzuy;	// Vertikalexzentrizität yv (y-Richtung)
        public double vorhe;
        public double zule;
        public double alpha;
    }


    /// <summary>
    /// isUsed, Dummy, IsColumn and nHalt make a 16-byte int header in every Knicken record, so zi
    /// always starts at offset 16.
    /// </summary>
    public struct MWResKnicken_100_GM
    {
        public int isUsed;
        public int Dummy;
        public int IsColumn;
        public int nHalt;
        public double zi;
        public double yi;
        public double hk;
        public double beta;
        public double lambda;
        public double k0;
        public double gammaM;           // [-]
        public double eta;
        public double vorheS;
        public double vorheP;
        public double vorhe;
        public double Phi1;
        public double Phim;
        public double Phikr;
        public double ea;
        public double ekr;
        public double NEd;
        public double NRd;
        public double fk;
        public double alpha;
    }


    public struct MWResKnicken_100_SM
    {
        public int isUsed;
        public int Dummy;
        public int IsColumn;
        public int nHalt;
        public double zi;
        public double yi;
        public double hk;
        public double beta;
        public double lambda;
        public double k0;
        public double gammaM;           //[-]
        public double eta;
        public double vorhe;
        public double lc;
        public double Phi1;
        public double Phi2;
        public double NEd;
        public double NRd;
        public double MEyd;
        public double fk;
        public double alpha;
    }


    /// <summary>
    /// Here the second int is spelled dummy; only type and order count for the layout, so the
    /// spelling does not change the offsets.
    /// </summary>
    public struct MWResKnicken_1_GM
    {
        public int isUsed;
        public int dummy;
        public int IsColumn;
        public int nHalt;
        public double zi;
        public double yi;
        public double vorheS;
        public double lcS;
        public double vorheP;
        public double lcP;
        public double NR;
        public double sigmaR;
        public double sigmaDM;
        public double hk;
        public double beta;
        public double lambda;
        public double phi;
        public double ea;
        public double e2;
        public double vorhe;
        public double gammaW;
        public double betaR;
        public double betaRM;
        public double alphaM;
        public double alphaR;
        public double alpha;
    }


    public struct MWResKnicken_1_SM
    {
        public int isUsed;
        public int dummy;
        public int IsColumn;
        public int nHalt;
        public double zi;
        public double yi;
        public double vorhN;
        public double vorhMy;
        public double vorhe;
        public double lc;
        public double hk;
        public double beta;
        public double lambda;
        public double k;
        public double k1;
        public double k2;
        public double sigma0;
        public double vorhsigmaD;
        public double zulsigmaD;
        public double alpha;
    }


    public struct MWResKnicken_EC6_GM
    {
        public int isUsed;
        public int Dummy;
        public int IsColumn;
        public int nHalt;
        public double zi;
        public double yi;
        public double hk;
        public double beta;
        public double lambda;
        public double gammaM;
        public double vorheS;
        public double vorheP;
        public double vorhe;
        public double Phi1;
        public double A;
        public double fA;
        public double Phim;
        public double Phikr;
        public double einit;
        public double emk;
        public double NEd;
        public double NRd;
        public double fk;
        public double alpha;
    }


    public struct MWResKnicken_EC6_SM
    {
        public int isUsed;
        public int Dummy;
        public int IsColumn;
        public int nHalt;
        public double zi;
        public double yi;
        public double hk;
        public double beta;
        public double lambda;
        public double gammaM;
        public double vorhe;
        public double lc;
        public double Phi1;
        public double Phik;
        public double NEd;
        public double NRd;
        public double MEyd;
        public double fk;
        public double alpha;
    }


    public struct MWResNormalkraft_100_GM
    {
        public int isUsed;
        public int Dummy;
        public int IsColumn;
        public int SetBack;
        public double zi;
        public double yi;
        public double k0;
        public double gammaM;       // [-]
        public double eta;
        public double vorheS;
        public double vorheP;
        public double Phi1;
        public double Phi3;
        public double NEd;
        public double NRd;
        public double fk;
        public double alpha;
    }


    public struct MWResNormalkraft_100_SM
    {
        /// <summary>
        /// IsUsed is capitalized here, unlike most records. Marshaling goes by field order and
        /// type, not name, so it still lines up with the other headers.
        /// </summary>
        public int IsUsed;
        public int dummy;
        public double zi;
        public double yi;
        public double k0;
        public double gammaM;           // [-]
        public double eta;
        public double vorhe;
        public double lc;
        public double Phi1;
        public double Phi3;
        public double NEd;
        public double NRd;
        public double MEyd;
        public double fk;
        public double alpha;
    }


    public struct MWResNormalkraft_1_GM
    {
        public int isUsed;
        public int Dummy;
        public int IsColumn;
        public int SetBack;
        public double zi;
        public double yi;
        public double vorheS;
        public double lcS;
        public double vorheP;
        public double lcP;
        public double NR;
        public double sigmaR;
        public double sigmaDM;
        public double gammaW;           // [-]
        public double betaR;
        public double betaRM;
        public double alphaR;
        public double alphaM;
        public double alpha;
    }


    /// <summary>
    /// This record has no padding int: isUsed and IsColumn alone make the 8-byte header.
    /// </summary>
    public struct MWResNormalkraft_1_SM
    {
        public int isUsed;
        public int IsColumn;
        public double zi;
        public double yi;
        public double vorhN;
        public double vorhMy;
        public double vorhe;
        public double lc;
        public double k;
        public double k1;
        public double k3;
        public double sigma0;
        public double vorhsigmaD;
        public double zulsigmaD;
        public double alpha;
    }

    /// <summary>
    /// Four ints, like the Knicken records, with SetBack in the fourth slot instead of nHalt.
    /// </summary>
    public struct MWResNormalkraft_EC6_GM
    {
        public int isUsed;
        public int Dummy;
        public int IsColumn;
        public int SetBack;
        public double zi;
        public double yi;
        public double gammaM;
        public double vorheS;
        public double vorheP;
        public double hk;
        public double einit;
        public double A;
        public double fA;
        public double Phi1;
        public double Phiou;
        public double NEd;
        public double NRd;
        public double fk;
        public double alpha;
    }


    public struct MWResNormalkraft_EC6_SM
    {
        public int IsUsed;
        public int dummy;
        public double zi;
        public double yi;
        public double gammaM;
        public double vorhe;
        public double lc;
        public double Phi1;
        public double Phil;
        public double NEd;
        public double NRd;
        public double MEyd;
        public double fk;
        public double alpha;
    }


    /// <summary>
    /// isUsed and Dummy, then thirteen doubles, 112 bytes.
    /// </summary>
    public struct MWResPlattenschub_100_GM
    {
        public int isUsed;
        public int Dummy;
        public double zi;
        public double yi;
        public double k0;
        public double gammaM;           // [-]
        public double vorhe;
        public double vorhsigmaDM;
        public double VEd;
        public double VRd;
        public double fvk0;
        public double fvk;
        public double lc;
        public double Ac;
        public double alpha;
    }
}
