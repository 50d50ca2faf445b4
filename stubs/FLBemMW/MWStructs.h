/* Layouts of the structs that Zennelia.MWLib hands to the design kernel FLBemMW900.dll, written
   from their declarations in 004_ZenneliaMWLib/src/Calculation (BemFL_MW_Inf.cs, CalculationResults.cs):
   sequential, natural alignment; enums are 32-bit ints, BStr strings are pointers. */
#include <stdint.h>

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    double zi;
    double yi;
    double vorhN;
    double he;
    double gammae;
    double hs;
    double b;
    double delta;
    double minN0;
    double alpha;
} MWResKellerMin_1_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    double zi;
    double yi;
    double vorhN;
    double betaR;
    double d;
    double maxN0;
    double alpha;
} MWResKellerMax_1_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    MWResKellerMin_1_SM minN;
    MWResKellerMax_1_SM maxN;
} MWResKeller_1_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    double zi;
    double yi;
    double NEdinf;
    double he;
    double gammae;
    double hs;
    double b;
    double delta;
    double Nlimd;
    double alpha;
} MWResKellerMin_100_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    double zi;
    double yi;
    double NEdsup;
    double fk;
    double d;
    double N1Rd;
    double alpha;
} MWResKellerMax_100_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    MWResKellerMin_100_SM minN;
    MWResKellerMax_100_SM maxN;
} MWResKeller_100_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    double zi;
    double yi;
    double NEdinf;
    double he;
    double gammae;
    double hs;
    double b;
    double delta;
    double Nlimd;
    double alpha;
} MWResKellerMin_EC6_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    double zi;
    double yi;
    double NEdsup;
    double fk;
    double d;
    double N1Rd;
    double alpha;
} MWResKellerMax_EC6_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    MWResKellerMin_EC6_SM minN;
    MWResKellerMax_EC6_SM maxN;
} MWResKeller_EC6_SM;

typedef struct {
    MWResKeller_1_SM DIN1053_1;
    MWResKeller_100_SM DIN1053_100;
    MWResKeller_EC6_SM EC6;
    double alphaNmin;
    double alphaNmax;
} MWBasementResults;

typedef struct {
    int32_t isUsed;
    int32_t LoadID;
    double zi;
    double vorhA1;
    double vorhF;
    double vorhSig;
    double delta;
    double sigma0;
    double zulSigma;
    double b;
    double h;
    double alpha;
} MWResEinzellast_1_SM;

typedef struct {
    int32_t isUsed;
    int32_t LoadID;
    double zi;
    double vorhF;
    double vorhA1;
    double zulA1;
    double vorha;
    double vorhl;
    double vorhd;
    double vorhSig;
    double delta;
    double betaR;
    double gammaW;
    double zulSigma;
    double b;
    double h;
    double alpha;
} MWResEinzellast_1_GM;

typedef struct {
    int32_t isUsed;
    int32_t LoadID;
    double zi;
    double Fd;
    double AF;
    double d;
    double d1;
    double a;
    double l;
    double sigma1d;
    double delta;
    double fk;
    double gammaM;
    double eta;
    double zulSigma;
    double b;
    double h;
    double alpha;
} MWResEinzellast_100;

typedef struct {
    int32_t isUsed;
    int32_t LoadID;
    double hc;
    double NEdc;
    double AF;
    double d;
    double d1;
    double a;
    double l;
    double delta;
    double fk;
    double gammaM;
    double NRdc;
    double b;
    double h;
    double alpha;
} MWResEinzellast_EC6_SM;

typedef struct {
    int32_t isUsed;
    int32_t LoadID;
    double hc;
    double NEdc;
    double Ab;
    double d;
    double d1;
    double a1;
    double l;
    double delta;
    double fk;
    double gammaM;
    double NRdc;
    double lefm;
    double b;
    double h;
    double alpha;
} MWResEinzellast_EC6_GM;

typedef struct {
    int32_t loadNo;
    int32_t dummy;
    MWResEinzellast_1_SM DIN1053_1_SM;
    MWResEinzellast_1_GM DIN1053_1_GM;
    MWResEinzellast_100 DIN1053_100;
    MWResEinzellast_EC6_SM EC6_SM;
    MWResEinzellast_EC6_GM EC6_GM;
    double eta;
} MWCLoadResults;

typedef struct {
    int32_t Typ;
    int32_t IsLeft;
    int32_t IsRight;
    int32_t Dummy;
    double al;
    double dl;
    double ll;
    double bl;
    double El;
    double ar;
    double dr;
    double lr;
    double br;
    double Er;
} MWCeiling;

typedef struct {
    int32_t lcID;
    int32_t loadID;
    int32_t LagerID;
    int32_t Dummy;
    double a;
    double F;
    double b;
    double d;
    double u;
} MWConcentratedLoad;

typedef struct {
    int32_t nlc;
    int32_t nsp;
    int32_t nz;
    int32_t ncload;
    int32_t ncl;
    int32_t nhl;
} MWCtrl;

typedef struct {
    int32_t lcID;
    int32_t dummy;
    double Hk;
    double Hd;
    double z;
} MWHorzLoad;

typedef struct {
    double zi;
    double yi;
    double NExd;
    double NEyd;
    double NEzd;
    double VExd;
    double VEyd;
    double VEzd;
    double MExd;
    double MEyd;
    double MEzd;
    double RNEzd;
    double RMEyd;
    double RVExd;
} MWInternalForces;

typedef struct {
    int32_t ID;
    int32_t Ctrl;
    int32_t EWG;
    int32_t ActionType;
    int32_t AGrp;
    int32_t Dummy;
    double GammaFSup;
    double GammaFInf;
    double Psi0;
    double Psi1;
    double Psi2;
    double Fac;
    double Mvo;
    double Mvu;
} MWLoadCase;

typedef struct {
    int32_t Norm;
    int32_t Gruppe;
    int32_t Kategorie;
    int32_t MTyp;
    void* Name;
    int32_t NA;
    int32_t CtrlSF;
    int32_t Dummy;
    double Gamma;
    double Alpha;
    double Es;
    double El;
    double Ek;
    double Gk;
    double Sigma0;
    double BetaR;
    double Sigma0HS;
    double BetaRHS;
    double BetaRZ;
    double BetaNst;
    double MaxSigmaZ;
    double MaxTauS;
    double fk;
    double fb;
    double fm;
    double fvk0;
    double fbz;
    double fbk;
    double fxk1;
    double fxk2;
    double maxfxk1;
    double maxfxk2;
    double maxfvk;
    double ef;
    double phi;
    double aT;
    double FacZultau;
    double FacZulSigmaZ;
    double Facfvk;
    double Facfxk1;
    double Facfxk2;
} MWMaterial;

typedef struct {
    int32_t Norm;
    int32_t NA;
    int32_t DesignMethod;
    int32_t OptsSM;
    int32_t OptsBiegung;
    int32_t Lastausbreit;
    int32_t MUmlagerung;
    int32_t ctrlK3;
    int32_t CLoadExzent;
    int32_t BemSitEps;
    int32_t CheckSlenderWall;
    int32_t FussnoteA;
    int32_t FussnoteB;
    int32_t FussnoteC;
    int32_t NoKnickAbmind;
    int32_t ExecControl;
    double hGeb;
    double qk;
    double qEwd;
} MWOptions;

typedef struct {
    int32_t LcID;
    int32_t nSteps;
    double R;
    double Mx;
    double Vy;
    double ex;
    double ey;
    double xi[25];
    double xj[25];
    double Nz[25];
    double Vx[25];
    double My[25];
} MWReaction;

typedef struct {
    int32_t isUsed;
    int32_t Bauteil;
    int32_t Zentrierleisten;
    int32_t FußnoteA;
    int32_t FußnoteB;
    int32_t FußnoteC;
    double vorhd;
    double vorhhs;
    double vorhl1;
    double vorhqk;
    double vorhH;
    double mind;
    double maxhs;
    double maxl1;
    double maxqk;
    double maxH;
    double alphad;
    double alphahs;
    double alphal1;
    double alphaqk;
    double alphaH;
} MWResAnwendungsgrenzen_DIN1053;

typedef struct {
    int32_t isUsed;
    int32_t Bauteil;
    int32_t IsWindloaded;
    int32_t Zentrierleisten;
    double t;
    double h;
    double lf;
    double qk;
    double a;
    double phie;
    double vorhH;
    double mint;
    double maxhs;
    double maxlf;
    double maxqk;
    double maxH;
    double mina;
    double maxphie;
    double NEd;
    double qEwd;
    double kG;
    double b;
    double alpha;
    double c1;
    double c2;
    double alphad;
    double alphahs;
    double alphal1;
    double alphaqk;
    double alphaH;
    double alphaa;
    double alphaphie;
} MWResAnwendungsgrenzen_EC6;

typedef struct {
    int32_t isUsed;
    int32_t CentComp;
    double zi;
    double vorhM;
    double vorhR;
    double vorhe;
    double zule;
    double alpha;
} MWResKlaffen;

typedef struct {
    int32_t isUsed;
    int32_t CentComp;
    double zi;
    double vorhR;
    double vorhex;
    double vorhexzux;
    double vorhey;
    double vorheyzuy;
    double vorhe;
    double zule;
    double alpha;
} MWResKlaffenBiaxial;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    int32_t IsColumn;
    int32_t nHalt;
    double zi;
    double yi;
    double hk;
    double beta;
    double lambda;
    double k0;
    double gammaM;
    double eta;
    double vorheS;
    double vorheP;
    double vorhe;
    double Phi1;
    double Phim;
    double Phikr;
    double ea;
    double ekr;
    double NEd;
    double NRd;
    double fk;
    double alpha;
} MWResKnicken_100_GM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    int32_t IsColumn;
    int32_t nHalt;
    double zi;
    double yi;
    double hk;
    double beta;
    double lambda;
    double k0;
    double gammaM;
    double eta;
    double vorhe;
    double lc;
    double Phi1;
    double Phi2;
    double NEd;
    double NRd;
    double MEyd;
    double fk;
    double alpha;
} MWResKnicken_100_SM;

typedef struct {
    int32_t isUsed;
    int32_t dummy;
    int32_t IsColumn;
    int32_t nHalt;
    double zi;
    double yi;
    double vorheS;
    double lcS;
    double vorheP;
    double lcP;
    double NR;
    double sigmaR;
    double sigmaDM;
    double hk;
    double beta;
    double lambda;
    double phi;
    double ea;
    double e2;
    double vorhe;
    double gammaW;
    double betaR;
    double betaRM;
    double alphaM;
    double alphaR;
    double alpha;
} MWResKnicken_1_GM;

typedef struct {
    int32_t isUsed;
    int32_t dummy;
    int32_t IsColumn;
    int32_t nHalt;
    double zi;
    double yi;
    double vorhN;
    double vorhMy;
    double vorhe;
    double lc;
    double hk;
    double beta;
    double lambda;
    double k;
    double k1;
    double k2;
    double sigma0;
    double vorhsigmaD;
    double zulsigmaD;
    double alpha;
} MWResKnicken_1_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    int32_t IsColumn;
    int32_t nHalt;
    double zi;
    double yi;
    double hk;
    double beta;
    double lambda;
    double gammaM;
    double vorheS;
    double vorheP;
    double vorhe;
    double Phi1;
    double A;
    double fA;
    double Phim;
    double Phikr;
    double einit;
    double emk;
    double NEd;
    double NRd;
    double fk;
    double alpha;
} MWResKnicken_EC6_GM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    int32_t IsColumn;
    int32_t nHalt;
    double zi;
    double yi;
    double hk;
    double beta;
    double lambda;
    double gammaM;
    double vorhe;
    double lc;
    double Phi1;
    double Phik;
    double NEd;
    double NRd;
    double MEyd;
    double fk;
    double alpha;
} MWResKnicken_EC6_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    int32_t IsColumn;
    int32_t SetBack;
    double zi;
    double yi;
    double k0;
    double gammaM;
    double eta;
    double vorheS;
    double vorheP;
    double Phi1;
    double Phi3;
    double NEd;
    double NRd;
    double fk;
    double alpha;
} MWResNormalkraft_100_GM;

typedef struct {
    int32_t IsUsed;
    int32_t dummy;
    double zi;
    double yi;
    double k0;
    double gammaM;
    double eta;
    double vorhe;
    double lc;
    double Phi1;
    double Phi3;
    double NEd;
    double NRd;
    double MEyd;
    double fk;
    double alpha;
} MWResNormalkraft_100_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    int32_t IsColumn;
    int32_t SetBack;
    double zi;
    double yi;
    double vorheS;
    double lcS;
    double vorheP;
    double lcP;
    double NR;
    double sigmaR;
    double sigmaDM;
    double gammaW;
    double betaR;
    double betaRM;
    double alphaR;
    double alphaM;
    double alpha;
} MWResNormalkraft_1_GM;

typedef struct {
    int32_t isUsed;
    int32_t IsColumn;
    double zi;
    double yi;
    double vorhN;
    double vorhMy;
    double vorhe;
    double lc;
    double k;
    double k1;
    double k3;
    double sigma0;
    double vorhsigmaD;
    double zulsigmaD;
    double alpha;
} MWResNormalkraft_1_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    int32_t IsColumn;
    int32_t SetBack;
    double zi;
    double yi;
    double gammaM;
    double vorheS;
    double vorheP;
    double hk;
    double einit;
    double A;
    double fA;
    double Phi1;
    double Phiou;
    double NEd;
    double NRd;
    double fk;
    double alpha;
} MWResNormalkraft_EC6_GM;

typedef struct {
    int32_t IsUsed;
    int32_t dummy;
    double zi;
    double yi;
    double gammaM;
    double vorhe;
    double lc;
    double Phi1;
    double Phil;
    double NEd;
    double NRd;
    double MEyd;
    double fk;
    double alpha;
} MWResNormalkraft_EC6_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    double zi;
    double yi;
    double k0;
    double gammaM;
    double vorhe;
    double vorhsigmaDM;
    double VEd;
    double VRd;
    double fvk0;
    double fvk;
    double lc;
    double Ac;
    double alpha;
} MWResPlattenschub_100_GM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    double zi;
    double yi;
    double k0;
    double gammaM;
    double vorhe;
    double vorhsigmaDM;
    double NEd;
    double MEyd;
    double VEd;
    double VRd;
    double fvk0;
    double fvk;
    double lc;
    double Ac;
    double alpha;
} MWResPlattenschub_100_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    double zi;
    double yi;
    double Q;
    double vorhe;
    double vorhsigmaDM;
    double vorhtauP;
    double betaRHS0;
    double zultauP;
    double lc;
    double Ac;
    double gammaW;
    double alpha;
} MWResPlattenschub_1_GM;

typedef struct {
    int32_t isUsed;
    int32_t dummy;
    double zi;
    double yi;
    double Q;
    double vorhe;
    double vorhsigmaDM;
    double lc;
    double Ac;
    double vorhtauP;
    double zultauP;
    double sigmaHS0;
    double alpha;
} MWResPlattenschub_1_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    double zi;
    double yi;
    double gammaM;
    double vorhe;
    double vorhsigmaDM;
    double VEd;
    double VRd;
    double fvk0;
    double fvk;
    double mue;
    double lc;
    double Ac;
    double alpha;
} MWResPlattenschub_EC6_GM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    double zi;
    double vorhR;
    double vorhe;
    double sigmaR;
    double vorhLc;
    double vorhepsR;
    double zulepsR;
    double calcE;
    double alpha;
} MWResRanddehnung;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    double zi;
    double k0;
    double gammaM;
    double vorhe;
    double vorhsigmaDM;
    double NEd;
    double VEd;
    double VRd;
    double nZ;
    double fbz;
    double fvkZ;
    double fvkR;
    double fvk0;
    double fvk;
    double H;
    double l;
    double hzul;
    double c;
    double alphaS;
    double lc;
    double alpha;
} MWResScheibenschub_100_GM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    double zi;
    double k0;
    double gammaM;
    double vorhe;
    double lc;
    double vorhsigmaDM;
    double NEd;
    double MEyd;
    double VEd;
    double VRd;
    double maxfvk;
    double maxfvR;
    double fvk0;
    double fvk;
    double H;
    double l;
    double hzul;
    double c;
    double alphaS;
    double alpha;
} MWResScheibenschub_100_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    double zi;
    double vorhN;
    double Q;
    double vorhe;
    double vorhsigmaDM;
    double vorhtauS;
    double nZ;
    double betaRZ;
    double betaRHS0;
    double zultauR;
    double zultauZ;
    double zultauS;
    double H;
    double l;
    double hzul;
    double c;
    double lc;
    double gammaW;
    double alpha;
} MWResScheibenschub_1_GM;

typedef struct {
    int32_t isUsed;
    int32_t dummy;
    double zi;
    double vorhN;
    double vorhMy;
    double vorhQ;
    double vorhe;
    double vorhsigmaDM;
    double vorhtauS;
    double maxtaus;
    double sigmaHS0;
    double zultauR;
    double zultauS;
    double H;
    double l;
    double hzul;
    double c;
    double lc;
    double alpha;
} MWResScheibenschub_1_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    double zi;
    double gammaM;
    double vorhe;
    double vorhsigmaDM;
    double NEd;
    double VEd;
    double VRd;
    double fvkR;
    double fvk0;
    double maxfvk;
    double fvlt;
    double fvk;
    double lc;
    double alpha;
} MWResScheibenschub_EC6_GM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    double zi;
    double gammaMC;
    double gammaMS;
    double alphaC;
    double vorhe;
    double lc;
    double cv;
    double NEd;
    double MEyd;
    double VEd;
    double VRd;
    double VRd1;
    double VRd2;
    double fvku;
    double fvk0;
    double fvk;
    double fk;
    double alpha;
} MWResScheibenschub_EC6_SM;

typedef struct {
    int32_t isUsed;
    int32_t IsColumn;
    int32_t nHalt;
    int32_t Dummy;
    double zi;
    double yi;
    double fk;
    double A;
    double Ha;
    double Hk;
    double vorhlambda;
    double zulLambdaq;
    double alpha;
} MWResSchlank_100_GM;

typedef struct {
    int32_t isUsed;
    int32_t IsColumn;
    int32_t nHalt;
    int32_t Dummy;
    double zi;
    double yi;
    double fk;
    double A;
    double Ha;
    double Hk;
    double vorhlambda;
    double zulLambdaq;
    double alpha;
    MWResKnicken_100_GM ResKnicken;
} MWResSchlank_100_SM;

typedef struct {
    int32_t isUsed;
    int32_t IsColumn;
    int32_t nHalt;
    int32_t Dummy;
    double zi;
    double yi;
    double betaR;
    double A;
    double Ha;
    double Hk;
    double vorhlambda;
    double zulLambdaq;
    double alpha;
} MWResSchlank_1_GM;

typedef struct {
    int32_t isUsed;
    int32_t CentCompS;
    int32_t CentCompP;
    int32_t IsColumn;
    int32_t nHalt;
    int32_t Dummy;
    double zi;
    double yi;
    double vorhN;
    double vorhMy;
    double vorhe;
    double lcS;
    double lcP;
    double hk;
    double beta;
    double lambda;
    double k;
    double k1;
    double k2;
    double sigma0;
    double A;
    double Ha;
    double zulLambdaq;
    double kappa;
    double Ma;
    double ea;
    double vorhsigmaD;
    double zulsigmaD;
    double alpha;
} MWResSchlank_1_SM;

typedef struct {
    int32_t MessageNumber;
    int32_t ConditionNumber;
    int32_t SectionNumber;
    int32_t Dummy;
    void* Message;
    void* Condition;
    void* DesignSection;
    void* TargetSite;
    double zi;
    double CurrentValue;
    double LimitValue;
} MWResultMessage;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    MWResNormalkraft_1_SM ResNormalkraft;
    MWResKnicken_1_SM ResKnicken;
    MWResSchlank_1_SM ResSchlank;
    MWResScheibenschub_1_SM ResScheibenschub;
    MWResPlattenschub_1_SM ResPlattenschub;
    MWResRanddehnung ResRanddehnung;
    MWResKlaffen ResKlaffenS;
    MWResKlaffen ResKlaffenP;
    MWResKlaffenBiaxial ResKlaffenBi;
} MWResults_1_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    MWResAnwendungsgrenzen_DIN1053 ResAnwendungsgrenzen;
    MWResults_1_SM Top;
    MWResults_1_SM Mid;
    MWResults_1_SM Max;
    MWResults_1_SM Bot;
} MWWallResults_1_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    MWResNormalkraft_1_GM ResNormalkraft;
    MWResKnicken_1_GM ResKnicken;
    MWResSchlank_1_GM ResSchlank;
    MWResScheibenschub_1_GM ResScheibenschub;
    MWResPlattenschub_1_GM ResPlattenschub;
    MWResRanddehnung ResRanddehnung;
    MWResKlaffen ResKlaffenS;
    MWResKlaffen ResKlaffenP;
    MWResKlaffenBiaxial ResKlaffenBi;
} MWResults_1_GM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    MWResults_1_GM Top;
    MWResults_1_GM Mid;
    MWResults_1_GM Max;
    MWResults_1_GM Bot;
} MWWallResults_1_GM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    MWResNormalkraft_100_SM ResNormalkraft;
    MWResKnicken_100_SM ResKnicken;
    MWResSchlank_100_SM ResSchlank;
    MWResScheibenschub_100_SM ResScheibenschub;
    MWResPlattenschub_100_SM ResPlattenschub;
    MWResRanddehnung ResRanddehnung;
    MWResKlaffen ResKlaffenS;
    MWResKlaffen ResKlaffenP;
    MWResKlaffenBiaxial ResKlaffenBi;
} MWResults_100_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    MWResAnwendungsgrenzen_DIN1053 ResAnwendungsgrenzen;
    MWResults_100_SM Top;
    MWResults_100_SM Mid;
    MWResults_100_SM Max;
    MWResults_100_SM Bot;
} MWWallResults_100_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    MWResNormalkraft_100_GM ResNormalkraft;
    MWResKnicken_100_GM ResKnicken;
    MWResSchlank_100_GM ResSchlank;
    MWResScheibenschub_100_GM ResScheibenschub;
    MWResPlattenschub_100_GM ResPlattenschub;
    MWResRanddehnung ResRanddehnung;
    MWResKlaffen ResKlaffenS;
    MWResKlaffen ResKlaffenP;
    MWResKlaffenBiaxial ResKlaffenBi;
} MWResults_100_GM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    MWResults_100_GM Top;
    MWResults_100_GM Mid;
    MWResults_100_GM Max;
    MWResults_100_GM Bot;
} MWWallResults_100_GM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    MWResNormalkraft_EC6_SM ResNormalkraft;
    MWResKnicken_EC6_SM ResKnicken;
    MWResScheibenschub_EC6_SM ResScheibenschub;
} MWResults_EC6_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    MWResAnwendungsgrenzen_EC6 ResAnwendungsgrenzen;
    MWResults_EC6_SM Top;
    MWResults_EC6_SM Mid;
    MWResults_EC6_SM Max;
    MWResults_EC6_SM Bot;
} MWWallResults_EC6_SM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    MWResNormalkraft_EC6_GM ResNormalkraft;
    MWResKnicken_EC6_GM ResKnicken;
    MWResScheibenschub_EC6_GM ResScheibenschub;
    MWResPlattenschub_EC6_GM ResPlattenschub;
} MWResults_EC6_GM;

typedef struct {
    int32_t isUsed;
    int32_t Dummy;
    MWResults_EC6_GM Top;
    MWResults_EC6_GM Mid;
    MWResults_EC6_GM Max;
    MWResults_EC6_GM Bot;
} MWWallResults_EC6_GM;

typedef struct {
    MWWallResults_1_SM DIN1053_1_SM;
    MWWallResults_1_GM DIN1053_1_GM;
    MWWallResults_100_SM DIN1053_100_SM;
    MWWallResults_100_GM DIN1053_100_GM;
    MWWallResults_EC6_SM EC6_SM;
    MWWallResults_EC6_GM EC6_GM;
    int32_t IsUsedSigma0;
    int32_t IsUsedSigmaZ;
    int32_t IsUsedTauP;
    int32_t IsUsedTauS;
    int32_t IsUsedEspilon;
    int32_t IsUsedKlaffenS;
    int32_t IsUsedKlaffenP;
    int32_t IsUsedKlaffenBi;
    double etaSigma0;
    double etaSigmaZ;
    double etaTauP;
    double etaTauS;
    double etaEpsilon;
    double etaKlaffenS;
    double etaKlaffenP;
    double etaKlaffenBi;
    int32_t SetBackO;
    int32_t SetBackU;
} MWResults;

typedef struct {
    int32_t top;
    int32_t bottom;
    int32_t left;
    int32_t right;
} MWSupportConditions;

typedef struct {
    int32_t Typ;
    int32_t Location;
    int32_t Zentrierleisten;
    int32_t isColumn;
    int32_t IsWindscheibe;
    int32_t userNHalt;
    int32_t Stossfugen;
    int32_t NachweisWandkopf;
    double l0;
    double dr;
    double dl;
    double d0;
    double ds;
    double h0;
    double h;
    double b;
    MWMaterial Mat;
    MWSupportConditions Lagerungen;
    double he;
    double gammae;
} MWWall;

typedef struct {
    MWInternalForces Top;
    MWInternalForces Bot;
    MWInternalForces Mid;
    MWInternalForces Max;
} MWWallIntForces;

typedef struct {
    MWCeiling co;
    MWWall w0;
    MWCeiling cu;
} MWWallSystem;
