/*
 * Declares fixed-layout records for marshalling. Every struct uses sequential layout and pins each
 * field to I4, R8 or LPWStr, so field order and type form the binary contract. Per-check records
 * such as the Plattenschub, Scheibenschub, Schlank and Randdehnung results nest into one
 * MWResults_* record per norm variant. Four of those, for Top, Mid, Max and Bot, form an
 * MWWallResults_* record, and six wall records plus flags and eta values form MWResults. MWWall,
 * MWSupportConditions, MWWallIntForces and MWWallSystem group wall, support, force and ceiling
 * data. MWResultMessage carries one message. Inserting, removing, reordering or retyping a field
 * shifts every later marshalled offset.
 */
using System.Runtime.InteropServices;
namespace Zennelia.MWLib.Calculation
{
	/// <summary>
	/// Most result records open with isUsed and Dummy, two 4-byte ints filling 8 bytes, so the
	/// first double starts at offset 8 and every later double stays on an 8-byte boundary. Here 15
	/// doubles follow: zi sits at 8, alpha at 8 + 14 × 8 = 120, and the record is 128 bytes long.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResPlattenschub_100_SM
	{
		/// <summary>
		/// An int marshalled as I4 rather than a bool, so it occupies exactly four bytes with no
		/// bool conversion.
		/// </summary>
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		/// <summary>
		/// Makes explicit the four bytes that would otherwise be implicit padding before the first
		/// double.
		/// </summary>
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		[MarshalAs(UnmanagedType.R8)]
		public double zi;
		[MarshalAs(UnmanagedType.R8)]
		public double yi;
		[MarshalAs(UnmanagedType.R8)]
		public double k0;
		[MarshalAs(UnmanagedType.R8)]
		public double gammaM;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhe;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhsigmaDM;
		[MarshalAs(UnmanagedType.R8)]
		public double NEd;
		[MarshalAs(UnmanagedType.R8)]
		public double MEyd;
		[MarshalAs(UnmanagedType.R8)]
		public double VEd;
		[MarshalAs(UnmanagedType.R8)]
		public double VRd;
		[MarshalAs(UnmanagedType.R8)]
		public double fvk0;
		[MarshalAs(UnmanagedType.R8)]
		public double fvk;
		[MarshalAs(UnmanagedType.R8)]
		public double lc;
		[MarshalAs(UnmanagedType.R8)]
		public double Ac;
		[MarshalAs(UnmanagedType.R8)]
		public double alpha;
	}
	/// <summary>
	/// Same 8-byte header, then 12 doubles, giving 8 + 96 = 104 bytes with alpha at offset 96.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResPlattenschub_1_GM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		[MarshalAs(UnmanagedType.R8)]
		public double zi;
		[MarshalAs(UnmanagedType.R8)]
		public double yi;
		[MarshalAs(UnmanagedType.R8)]
		public double Q;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhe;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhsigmaDM;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhtauP;
		[MarshalAs(UnmanagedType.R8)]
		public double betaRHS0;
		[MarshalAs(UnmanagedType.R8)]
		public double zultauP;
		[MarshalAs(UnmanagedType.R8)]
		public double lc;
		[MarshalAs(UnmanagedType.R8)]
		public double Ac;
		[MarshalAs(UnmanagedType.R8)]
		public double gammaW;
		[MarshalAs(UnmanagedType.R8)]
		public double alpha;
	}
	/// <summary>
	/// Spelled dummy here. The doubles are ordered differently from MWResPlattenschub_1_GM: lc and
	/// Ac come before vorhtauP, and gammaW is absent. Code moving values between the two records
	/// must match fields by name, never by position. Size is 8 + 11 × 8 = 96 bytes.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResPlattenschub_1_SM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int dummy;
		[MarshalAs(UnmanagedType.R8)]
		public double zi;
		[MarshalAs(UnmanagedType.R8)]
		public double yi;
		[MarshalAs(UnmanagedType.R8)]
		public double Q;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhe;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhsigmaDM;
		[MarshalAs(UnmanagedType.R8)]
		public double lc;
		[MarshalAs(UnmanagedType.R8)]
		public double Ac;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhtauP;
		[MarshalAs(UnmanagedType.R8)]
		public double zultauP;
		[MarshalAs(UnmanagedType.R8)]
		public double sigmaHS0;
		[MarshalAs(UnmanagedType.R8)]
		public double alpha;
	}
	/// <summary>
	/// Same header with 13 doubles, 112 bytes in total. It adds mue and drops NEd, MEyd and k0
	/// compared with the 100_SM record.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResPlattenschub_EC6_GM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		[MarshalAs(UnmanagedType.R8)]
		public double zi;
		[MarshalAs(UnmanagedType.R8)]
		public double yi;
		[MarshalAs(UnmanagedType.R8)]
		public double gammaM;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhe;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhsigmaDM;
		[MarshalAs(UnmanagedType.R8)]
		public double VEd;
		[MarshalAs(UnmanagedType.R8)]
		public double VRd;
		[MarshalAs(UnmanagedType.R8)]
		public double fvk0;
		[MarshalAs(UnmanagedType.R8)]
		public double fvk;
		[MarshalAs(UnmanagedType.R8)]
		public double mue;
		[MarshalAs(UnmanagedType.R8)]
		public double lc;
		[MarshalAs(UnmanagedType.R8)]
		public double Ac;
		[MarshalAs(UnmanagedType.R8)]
		public double alpha;
	}
	/// <summary>
	/// Has no yi, so vorhR directly follows zi at offset 16. This single type is used by all four
	/// DIN1053 MWResults_* records, so any layout change here reaches all of them. Size is 8 + 9 ×
	/// 8 = 80 bytes.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResRanddehnung
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		[MarshalAs(UnmanagedType.R8)]
		public double zi;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhR;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhe;
		[MarshalAs(UnmanagedType.R8)]
		public double sigmaR;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhLc;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhepsR;
		[MarshalAs(UnmanagedType.R8)]
		public double zulepsR;
		[MarshalAs(UnmanagedType.R8)]
		public double calcE;
		[MarshalAs(UnmanagedType.R8)]
		public double alpha;
	};
	/// <summary>
	/// Header plus 21 doubles, 176 bytes. lc sits near the end here, just before alpha.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResScheibenschub_100_GM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		[MarshalAs(UnmanagedType.R8)]
		public double zi;
		[MarshalAs(UnmanagedType.R8)]
		public double k0;
		[MarshalAs(UnmanagedType.R8)]
		public double gammaM;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhe;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhsigmaDM;
		[MarshalAs(UnmanagedType.R8)]
		public double NEd;
		[MarshalAs(UnmanagedType.R8)]
		public double VEd;
		[MarshalAs(UnmanagedType.R8)]
		public double VRd;
		[MarshalAs(UnmanagedType.R8)]
		public double nZ;
		[MarshalAs(UnmanagedType.R8)]
		public double fbz;
		[MarshalAs(UnmanagedType.R8)]
		public double fvkZ;
		[MarshalAs(UnmanagedType.R8)]
		public double fvkR;
		[MarshalAs(UnmanagedType.R8)]
		public double fvk0;
		[MarshalAs(UnmanagedType.R8)]
		public double fvk;
		[MarshalAs(UnmanagedType.R8)]
		public double H;
		[MarshalAs(UnmanagedType.R8)]
		public double l;
		[MarshalAs(UnmanagedType.R8)]
		public double hzul;
		[MarshalAs(UnmanagedType.R8)]
		public double c;
		[MarshalAs(UnmanagedType.R8)]
		public double alphaS;
		[MarshalAs(UnmanagedType.R8)]
		public double lc;
		[MarshalAs(UnmanagedType.R8)]
		public double alpha;
	}
	/// <summary>
	/// Unlike the GM record, lc comes fifth, right after vorhe, and maxfvk and maxfvR replace nZ,
	/// fbz, fvkZ and fvkR. The record has 20 doubles, 168 bytes.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResScheibenschub_100_SM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		[MarshalAs(UnmanagedType.R8)]
		public double zi;
		[MarshalAs(UnmanagedType.R8)]
		public double k0;
		[MarshalAs(UnmanagedType.R8)]
		public double gammaM;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhe;
		[MarshalAs(UnmanagedType.R8)]
		public double lc;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhsigmaDM;
		[MarshalAs(UnmanagedType.R8)]
		public double NEd;
		[MarshalAs(UnmanagedType.R8)]
		public double MEyd;
		[MarshalAs(UnmanagedType.R8)]
		public double VEd;
		[MarshalAs(UnmanagedType.R8)]
		public double VRd;
		[MarshalAs(UnmanagedType.R8)]
		public double maxfvk;
		[MarshalAs(UnmanagedType.R8)]
		public double maxfvR;
		[MarshalAs(UnmanagedType.R8)]
		public double fvk0;
		[MarshalAs(UnmanagedType.R8)]
		public double fvk;
		[MarshalAs(UnmanagedType.R8)]
		public double H;
		[MarshalAs(UnmanagedType.R8)]
		public double l;
		[MarshalAs(UnmanagedType.R8)]
		public double hzul;
		[MarshalAs(UnmanagedType.R8)]
		public double c;
		[MarshalAs(UnmanagedType.R8)]
		public double alphaS;
		[MarshalAs(UnmanagedType.R8)]
		public double alpha;
	}
	/// <summary>
	/// Header plus 19 doubles, 160 bytes.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResScheibenschub_1_GM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		[MarshalAs(UnmanagedType.R8)]
		public double zi;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhN;
		[MarshalAs(UnmanagedType.R8)]
		public double Q;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhe;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhsigmaDM;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhtauS;
		[MarshalAs(UnmanagedType.R8)]
		public double nZ;
		[MarshalAs(UnmanagedType.R8)]
		public double betaRZ;
		[MarshalAs(UnmanagedType.R8)]
		public double betaRHS0;
		[MarshalAs(UnmanagedType.R8)]
		public double zultauR;
		[MarshalAs(UnmanagedType.R8)]
		public double zultauZ;
		[MarshalAs(UnmanagedType.R8)]
		public double zultauS;
		[MarshalAs(UnmanagedType.R8)]
		public double H;
		[MarshalAs(UnmanagedType.R8)]
		public double l;
		[MarshalAs(UnmanagedType.R8)]
		public double hzul;
		[MarshalAs(UnmanagedType.R8)]
		public double c;
		[MarshalAs(UnmanagedType.R8)]
		public double lc;
		[MarshalAs(UnmanagedType.R8)]
		public double gammaW;
		[MarshalAs(UnmanagedType.R8)]
		public double alpha;
	}
	/// <summary>
	/// Spelled dummy. Header plus 17 doubles, 144 bytes.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResScheibenschub_1_SM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int dummy;
		[MarshalAs(UnmanagedType.R8)]
		public double zi;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhN;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhMy;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhQ;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhe;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhsigmaDM;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhtauS;
		[MarshalAs(UnmanagedType.R8)]
		public double maxtaus;
		[MarshalAs(UnmanagedType.R8)]
		public double sigmaHS0;
		[MarshalAs(UnmanagedType.R8)]
		public double zultauR;
		[MarshalAs(UnmanagedType.R8)]
		public double zultauS;
		[MarshalAs(UnmanagedType.R8)]
		public double H;
		[MarshalAs(UnmanagedType.R8)]
		public double l;
		[MarshalAs(UnmanagedType.R8)]
		public double hzul;
		[MarshalAs(UnmanagedType.R8)]
		public double c;
		[MarshalAs(UnmanagedType.R8)]
		public double lc;
		[MarshalAs(UnmanagedType.R8)]
		public double alpha;
	}
	/// <summary>
	/// Header plus 14 doubles, 120 bytes.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResScheibenschub_EC6_GM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		[MarshalAs(UnmanagedType.R8)]
		public double zi;
		[MarshalAs(UnmanagedType.R8)]
		public double gammaM;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhe;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhsigmaDM;
		[MarshalAs(UnmanagedType.R8)]
		public double NEd;
		[MarshalAs(UnmanagedType.R8)]
		public double VEd;
		[MarshalAs(UnmanagedType.R8)]
		public double VRd;
		[MarshalAs(UnmanagedType.R8)]
		public double fvkR;
		[MarshalAs(UnmanagedType.R8)]
		public double fvk0;
		[MarshalAs(UnmanagedType.R8)]
		public double maxfvk;
		[MarshalAs(UnmanagedType.R8)]
		public double fvlt;
		[MarshalAs(UnmanagedType.R8)]
		public double fvk;
		[MarshalAs(UnmanagedType.R8)]
		public double lc;
		[MarshalAs(UnmanagedType.R8)]
		public double alpha;
	}
	/// <summary>
	/// Two partial safety values, gammaMC and gammaMS, replace the single gammaM of the other EC6
	/// records. Header plus 18 doubles, 152 bytes.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResScheibenschub_EC6_SM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		[MarshalAs(UnmanagedType.R8)]
		public double zi;
		[MarshalAs(UnmanagedType.R8)]
		public double gammaMC;
		[MarshalAs(UnmanagedType.R8)]
		public double gammaMS;
		[MarshalAs(UnmanagedType.R8)]
		public double alphaC;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhe;
		[MarshalAs(UnmanagedType.R8)]
		public double lc;
		[MarshalAs(UnmanagedType.R8)]
		public double cv;
		[MarshalAs(UnmanagedType.R8)]
		public double NEd;
		[MarshalAs(UnmanagedType.R8)]
		public double MEyd;
		[MarshalAs(UnmanagedType.R8)]
		public double VEd;
		[MarshalAs(UnmanagedType.R8)]
		public double VRd;
		[MarshalAs(UnmanagedType.R8)]
		public double VRd1;
		[MarshalAs(UnmanagedType.R8)]
		public double VRd2;
		[MarshalAs(UnmanagedType.R8)]
		public double fvku;
		[MarshalAs(UnmanagedType.R8)]
		public double fvk0;
		[MarshalAs(UnmanagedType.R8)]
		public double fvk;
		[MarshalAs(UnmanagedType.R8)]
		public double fk;
		[MarshalAs(UnmanagedType.R8)]
		public double alpha;
	}
	/// <summary>
	/// Four ints (isUsed, IsColumn, nHalt, Dummy) fill 16 bytes, so zi starts at 16. Nine doubles
	/// follow, ending at 16 + 72 = 88 bytes.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResSchlank_100_GM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int IsColumn;
		[MarshalAs(UnmanagedType.I4)]
		public int nHalt;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		[MarshalAs(UnmanagedType.R8)]
		public double zi;
		[MarshalAs(UnmanagedType.R8)]
		public double yi;
		[MarshalAs(UnmanagedType.R8)]
		public double fk;
		[MarshalAs(UnmanagedType.R8)]
		public double A;
		[MarshalAs(UnmanagedType.R8)]
		public double Ha;
		[MarshalAs(UnmanagedType.R8)]
		public double Hk;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhlambda;
		[MarshalAs(UnmanagedType.R8)]
		public double zulLambdaq;
		[MarshalAs(UnmanagedType.R8)]
		public double alpha;
	}
	/// <summary>
	/// Same first nine doubles and four-int header as MWResSchlank_100_GM, with an extra nested
	/// record at the end.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResSchlank_100_SM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int IsColumn;
		[MarshalAs(UnmanagedType.I4)]
		public int nHalt;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		[MarshalAs(UnmanagedType.R8)]
		public double zi;
		[MarshalAs(UnmanagedType.R8)]
		public double yi;
		[MarshalAs(UnmanagedType.R8)]
		public double fk;
		[MarshalAs(UnmanagedType.R8)]
		public double A;
		[MarshalAs(UnmanagedType.R8)]
		public double Ha;
		[MarshalAs(UnmanagedType.R8)]
		public double Hk;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhlambda;
		[MarshalAs(UnmanagedType.R8)]
		public double zulLambdaq;
		[MarshalAs(UnmanagedType.R8)]
		public double alpha;
		/// <summary>
		/// Starts right after alpha, at byte 88. Its own layout therefore fixes everything past
		/// that point in this record.
		/// </summary>
		public MWResKnicken_100_GM ResKnicken;
	}
	/// <summary>
	/// Same shape as MWResSchlank_100_GM, except betaR takes the slot of fk at offset 32. Both
	/// records are 88 bytes.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResSchlank_1_GM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int IsColumn;
		[MarshalAs(UnmanagedType.I4)]
		public int nHalt;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		[MarshalAs(UnmanagedType.R8)]
		public double zi;
		[MarshalAs(UnmanagedType.R8)]
		public double yi;
		[MarshalAs(UnmanagedType.R8)]
		public double betaR;
		[MarshalAs(UnmanagedType.R8)]
		public double A;
		[MarshalAs(UnmanagedType.R8)]
		public double Ha;
		[MarshalAs(UnmanagedType.R8)]
		public double Hk;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhlambda;
		[MarshalAs(UnmanagedType.R8)]
		public double zulLambdaq;
		[MarshalAs(UnmanagedType.R8)]
		public double alpha;
	}
	/// <summary>
	/// Six ints fill 24 bytes, an even count, so zi starts on an 8-byte boundary at 24.
	/// Twenty-three doubles follow, giving 24 + 184 = 208 bytes.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResSchlank_1_SM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int CentCompS;
		[MarshalAs(UnmanagedType.I4)]
		public int CentCompP;
		[MarshalAs(UnmanagedType.I4)]
		public int IsColumn;
		[MarshalAs(UnmanagedType.I4)]
		public int nHalt;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		[MarshalAs(UnmanagedType.R8)]
		public double zi;
		[MarshalAs(UnmanagedType.R8)]
		public double yi;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhN;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhMy;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhe;
		[MarshalAs(UnmanagedType.R8)]
		public double lcS;
		[MarshalAs(UnmanagedType.R8)]
		public double lcP;
		[MarshalAs(UnmanagedType.R8)]
		public double hk;
		[MarshalAs(UnmanagedType.R8)]
		public double beta;
		[MarshalAs(UnmanagedType.R8)]
		public double lambda;
		[MarshalAs(UnmanagedType.R8)]
		public double k;
		[MarshalAs(UnmanagedType.R8)]
		public double k1;
		[MarshalAs(UnmanagedType.R8)]
		public double k2;
		[MarshalAs(UnmanagedType.R8)]
		public double sigma0;
		[MarshalAs(UnmanagedType.R8)]
		public double A;
		[MarshalAs(UnmanagedType.R8)]
		public double Ha;
		[MarshalAs(UnmanagedType.R8)]
		public double zulLambdaq;
		[MarshalAs(UnmanagedType.R8)]
		public double kappa;
		[MarshalAs(UnmanagedType.R8)]
		public double Ma;
		[MarshalAs(UnmanagedType.R8)]
		public double ea;
		[MarshalAs(UnmanagedType.R8)]
		public double vorhsigmaD;
		[MarshalAs(UnmanagedType.R8)]
		public double zulsigmaD;
		[MarshalAs(UnmanagedType.R8)]
		public double alpha;
	}
	/// <summary>
	/// Four ints take 16 bytes, then four string pointers. The offset of zi depends on pointer
	/// size: 16 + 4 × 8 = 48 in a 64-bit process, 16 + 4 × 4 = 32 in a 32-bit one.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResultMessage
	{
		[MarshalAs(UnmanagedType.I4)]
		public int MessageNumber;
		[MarshalAs(UnmanagedType.I4)]
		public int ConditionNumber;
		[MarshalAs(UnmanagedType.I4)]
		public int SectionNumber;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		/// <summary>
		/// LPWStr makes the marshaller pass a pointer to a null-terminated UTF-16 string, not
		/// inline characters.
		/// </summary>
		[MarshalAs(UnmanagedType.LPWStr)]
		public string Message;
		[MarshalAs(UnmanagedType.LPWStr)]
		public string Condition;
		[MarshalAs(UnmanagedType.LPWStr)]
		public string DesignSection;
		[MarshalAs(UnmanagedType.LPWStr)]
		public string TargetSite;
		[MarshalAs(UnmanagedType.R8)]
		public double zi;
		[MarshalAs(UnmanagedType.R8)]
		public double CurrentValue;
		[MarshalAs(UnmanagedType.R8)]
		public double LimitValue;
	}
	/// <summary>
	/// Holds one wall result per norm variant in a fixed order: DIN1053_1_SM, _1_GM, _100_SM,
	/// _100_GM, EC6_SM, EC6_GM. After them come per-check flags and eta values. Each block is
	/// nested by value, so the offset of IsUsedSigma0 is the sum of all six wall-result sizes.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResults
	{
		public MWWallResults_1_SM DIN1053_1_SM;
		public MWWallResults_1_GM DIN1053_1_GM;
		public MWWallResults_100_SM DIN1053_100_SM;
		public MWWallResults_100_GM DIN1053_100_GM;
		public MWWallResults_EC6_SM EC6_SM;
		public MWWallResults_EC6_GM EC6_GM;
		/// <summary>
		/// Eight ints take 32 bytes, keeping the following eta doubles 8-aligned. Each IsUsed* flag
		/// pairs with the eta* double of the same suffix only by name, so both lists must be
		/// changed together.
		/// </summary>
		[MarshalAs(UnmanagedType.I4)]
		public int IsUsedSigma0;
		[MarshalAs(UnmanagedType.I4)]
		public int IsUsedSigmaZ;
		[MarshalAs(UnmanagedType.I4)]
		public int IsUsedTauP;
		[MarshalAs(UnmanagedType.I4)]
		public int IsUsedTauS;
		[MarshalAs(UnmanagedType.I4)]
		public int IsUsedEspilon;
		[MarshalAs(UnmanagedType.I4)]
		public int IsUsedKlaffenS;
		[MarshalAs(UnmanagedType.I4)]
		public int IsUsedKlaffenP;
		[MarshalAs(UnmanagedType.I4)]
		public int IsUsedKlaffenBi;
		[MarshalAs(UnmanagedType.R8)]
		public double etaSigma0;
		[MarshalAs(UnmanagedType.R8)]
		public double etaSigmaZ;
		[MarshalAs(UnmanagedType.R8)]
		public double etaTauP;
		[MarshalAs(UnmanagedType.R8)]
		public double etaTauS;
		[MarshalAs(UnmanagedType.R8)]
		public double etaEpsilon;
		[MarshalAs(UnmanagedType.R8)]
		public double etaKlaffenS;
		[MarshalAs(UnmanagedType.R8)]
		public double etaKlaffenP;
		[MarshalAs(UnmanagedType.R8)]
		public double etaKlaffenBi;
		/// <summary>
		/// Two trailing ints take 8 bytes, so the record ends on an 8-byte boundary.
		/// </summary>
		[MarshalAs(UnmanagedType.I4)]
		public int SetBackO;
		[MarshalAs(UnmanagedType.I4)]
		public int SetBackU;
	}
	/// <summary>
	/// Nine nested blocks, always in this order. ResKlaffenS and ResKlaffenP share the type
	/// MWResKlaffen and are told apart only by position, S first.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResults_100_GM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		public MWResNormalkraft_100_GM ResNormalkraft;
		public MWResKnicken_100_GM ResKnicken;
		public MWResSchlank_100_GM ResSchlank;
		public MWResScheibenschub_100_GM ResScheibenschub;
		public MWResPlattenschub_100_GM ResPlattenschub;
		public MWResRanddehnung ResRanddehnung;
		public MWResKlaffen ResKlaffenS;
		public MWResKlaffen ResKlaffenP;
		public MWResKlaffenBiaxial ResKlaffenBi;
	}
	/// <summary>
	/// Same nine-block order as the GM record, with the 100_SM variants of each check.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResults_100_SM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		public MWResNormalkraft_100_SM ResNormalkraft;
		public MWResKnicken_100_SM ResKnicken;
		public MWResSchlank_100_SM ResSchlank;
		public MWResScheibenschub_100_SM ResScheibenschub;
		public MWResPlattenschub_100_SM ResPlattenschub;
		public MWResRanddehnung ResRanddehnung;
		public MWResKlaffen ResKlaffenS;
		public MWResKlaffen ResKlaffenP;
		public MWResKlaffenBiaxial ResKlaffenBi;
	}
	/// <summary>
	/// Same nine-block order, using the 1_GM variant records.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResults_1_GM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		public MWResNormalkraft_1_GM ResNormalkraft;
		public MWResKnicken_1_GM ResKnicken;
		public MWResSchlank_1_GM ResSchlank;
		public MWResScheibenschub_1_GM ResScheibenschub;
		public MWResPlattenschub_1_GM ResPlattenschub;
		public MWResRanddehnung ResRanddehnung;
		public MWResKlaffen ResKlaffenS;
		public MWResKlaffen ResKlaffenP;
		public MWResKlaffenBiaxial ResKlaffenBi;
	}
	/// <summary>
	/// Same nine-block order, using the 1_SM variant records.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResults_1_SM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		public MWResNormalkraft_1_SM ResNormalkraft;
		public MWResKnicken_1_SM ResKnicken;
		public MWResSchlank_1_SM ResSchlank;
		public MWResScheibenschub_1_SM ResScheibenschub;
		public MWResPlattenschub_1_SM ResPlattenschub;
		public MWResRanddehnung ResRanddehnung;
		public MWResKlaffen ResKlaffenS;
		public MWResKlaffen ResKlaffenP;
		public MWResKlaffenBiaxial ResKlaffenBi;
	}
	/// <summary>
	/// Only four blocks: the EC6 records carry no Schlank, Randdehnung or Klaffen results, so these
	/// records differ in size and order from the DIN1053 ones.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResults_EC6_GM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		public MWResNormalkraft_EC6_GM ResNormalkraft;
		public MWResKnicken_EC6_GM ResKnicken;
		public MWResScheibenschub_EC6_GM ResScheibenschub;
		public MWResPlattenschub_EC6_GM ResPlattenschub;
	}
	/// <summary>
	/// Three blocks, with no Plattenschub block, unlike MWResults_EC6_GM.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWResults_EC6_SM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		public MWResNormalkraft_EC6_SM ResNormalkraft;
		public MWResKnicken_EC6_SM ResKnicken;
		public MWResScheibenschub_EC6_SM ResScheibenschub;
	}
	/// <summary>
	/// Four enum values marshalled as I4, in the order top, bottom, left, right. The eMWSupportType
	/// values cross the boundary as plain ints.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWSupportConditions
	{
		[MarshalAs(UnmanagedType.I4)]
		public eMWSupportType top;
		[MarshalAs(UnmanagedType.I4)]
		public eMWSupportType bottom;
		[MarshalAs(UnmanagedType.I4)]
		public eMWSupportType left;
		[MarshalAs(UnmanagedType.I4)]
		public eMWSupportType right;
	}
	/// <summary>
	/// Exposed to COM as well as marshalled. Eight I4 fields fill 32 bytes, then eight doubles
	/// follow at offsets 32 (l0) through 88 (b). Mat, Lagerungen, he and gammae come after them.
	/// </summary>
	[ComVisible(true), StructLayout(LayoutKind.Sequential)]
	public struct MWWall
	{
		/// <summary>
		/// The enum is marshalled as I4, so its numeric values are what the other side receives.
		/// </summary>
		[MarshalAs(UnmanagedType.I4)]
		public eMWWallType Typ;

		[MarshalAs(UnmanagedType.I4)]
		public eMWLocation Location;
		[MarshalAs(UnmanagedType.I4)]
		public int Zentrierleisten;
		[MarshalAs(UnmanagedType.I4)]
		public int isColumn;
		[MarshalAs(UnmanagedType.I4)]
		public int IsWindscheibe;
		[MarshalAs(UnmanagedType.I4)]
		public int userNHalt;
		[MarshalAs(UnmanagedType.I4)]
		public int Stossfugen;
		[MarshalAs(UnmanagedType.I4)]
		public int NachweisWandkopf;
		[MarshalAs(UnmanagedType.R8)]
		public double l0;
		[MarshalAs(UnmanagedType.R8)]
		public double dr;
		[MarshalAs(UnmanagedType.R8)]
		public double dl;
		[MarshalAs(UnmanagedType.R8)]
		public double d0;
		[MarshalAs(UnmanagedType.R8)]
		public double ds;
		[MarshalAs(UnmanagedType.R8)]
		public double h0;
		[MarshalAs(UnmanagedType.R8)]
		public double h;
		[MarshalAs(UnmanagedType.R8)]
		public double b;
		/// <summary>
		/// Both are nested by value. The offsets of he and gammae therefore depend on the size of
		/// MWMaterial; Lagerungen adds 16 bytes from its four I4 fields.
		/// </summary>
		public MWMaterial Mat;
		public MWSupportConditions Lagerungen;
		[MarshalAs(UnmanagedType.R8)]
		public double he;
		[MarshalAs(UnmanagedType.R8)]
		public double gammae;
	};
	/// <summary>
	/// Order is Top, Bot, Mid, Max, unlike the MWWallResults_* records, which use Top, Mid, Max,
	/// Bot. Code pairing forces with results must go by field name.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWWallIntForces
	{
		public MWInternalForces Top;
		public MWInternalForces Bot;
		public MWInternalForces Mid;
		public MWInternalForces Max;
	}
	/// <summary>
	/// One MWResults_100_GM per position, in the order Top, Mid, Max, Bot.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWWallResults_100_GM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		public MWResults_100_GM Top;
		public MWResults_100_GM Mid;
		public MWResults_100_GM Max;
		public MWResults_100_GM Bot;
	}
	/// <summary>
	/// The SM wall records insert ResAnwendungsgrenzen before Top; the GM ones have none. The shown
	/// order is MWResAnwendungsgrenzen_DIN1053 for the DIN variants and MWResAnwendungsgrenzen_EC6
	/// for EC6_SM.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWWallResults_100_SM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		public MWResAnwendungsgrenzen_DIN1053 ResAnwendungsgrenzen;
		public MWResults_100_SM Top;
		public MWResults_100_SM Mid;
		public MWResults_100_SM Max;
		public MWResults_100_SM Bot;
	}
	/// <summary>
	/// Same four-position layout as the 100_GM record, with 1_GM results.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWWallResults_1_GM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		public MWResults_1_GM Top;
		public MWResults_1_GM Mid;
		public MWResults_1_GM Max;
		public MWResults_1_GM Bot;
	}
	/// <summary>
	/// Like MWWallResults_100_SM, it places ResAnwendungsgrenzen before the four positions.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWWallResults_1_SM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		public MWResAnwendungsgrenzen_DIN1053 ResAnwendungsgrenzen;
		public MWResults_1_SM Top;
		public MWResults_1_SM Mid;
		public MWResults_1_SM Max;
		public MWResults_1_SM Bot;
	}
	/// <summary>
	/// Four EC6_GM position results with no ResAnwendungsgrenzen block.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWWallResults_EC6_GM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		public MWResults_EC6_GM Top;
		public MWResults_EC6_GM Mid;
		public MWResults_EC6_GM Max;
		public MWResults_EC6_GM Bot;
	}
	/// <summary>
	/// Uses the EC6 variant of ResAnwendungsgrenzen ahead of the four position results.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct MWWallResults_EC6_SM
	{
		[MarshalAs(UnmanagedType.I4)]
		public int isUsed;
		[MarshalAs(UnmanagedType.I4)]
		public int Dummy;
		public MWResAnwendungsgrenzen_EC6 ResAnwendungsgrenzen;
		public MWResults_EC6_SM Top;
		public MWResults_EC6_SM Mid;
		public MWResults_EC6_SM Max;
		public MWResults_EC6_SM Bot;
	}
	/// <summary>
	/// Exposed to COM. It lays out an MWCeiling, then an MWWall, then a second MWCeiling, each
	/// nested by value in that order.
	/// </summary>
	[ComVisible(true), StructLayout(LayoutKind.Sequential)]
	public struct MWWallSystem
	{
		public MWCeiling co;
		public MWWall w0;
		public MWCeiling cu;
	}

	/// <summary>
	/// Values are explicit and reach native code as the I4 in MWWall.Location, so renumbering
	/// changes what the other side receives. Because Undefined is 0, a zero-initialised MWWall
	/// reads as Undefined.
	/// </summary>
	public enum eMWLocation
	{
		Undefined = 0,
		BasementWall = 1,
		StoreyWall = 2,
		TopFloorWall = 3,
	}
}
