using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using Zennelia.MWLib.Helper;
using Zennelia.MWLib.Interfaces;
using System.Data;

namespace Zennelia.MWLib.Material
{
	internal delegate void GetDataSetEventHandler(object sender, ref DataSet ds);

	/// <summary>
	/// Beschreibt die Lochung der Steine.
	/// </summary>
	public enum eMWTyp
	{
		/// <summary>
		/// Undefiniert
		/// </summary>
		Undefined = 0,

		/// <summary>
		/// Vollblock.
		/// </summary>
		Vollblock = 1,

		/// <summary>
		/// Hohlblock.
		/// </summary>
		Hohlblock = 2,

		/// <summary>
		/// Hochlochsteine (nur DIN 1053-1).
		/// </summary>
		Hochloch = 3
	}

	/// <summary>
	/// Beschreibt den Typ der Quelle des Materials.
	/// </summary>
	public enum eMWMTyp
	{
		/// <summary>
		/// Undefiniert
		/// </summary>
		Undefined = 0,

		/// <summary>
		/// Kennwerte nach der Norm
		/// </summary>
		Norm = 1,

		/// <summary>
		/// Kennwerte nach Zulassung
		/// </summary>
		Approval = 2,

		/// <summary>
		/// Kennwerte benutzerdefiniert
		/// </summary>
		Userdefined = 3
	}

	/// <summary>
	/// Beschreibt die Festigkeitsklasse der Steine.
	/// </summary>
	public enum eMWStFk
	{
		/// <summary>
		/// Undefiniert.
		/// </summary>
		Undefined = 0,

		/// <summary>
		/// Festigkeitsklasse 2.
		/// </summary>
		StFk2 = 2,

		/// <summary>
		/// Festigkeitsklasse 4.
		/// </summary>
		StFk4 = 4,

		/// <summary>
		/// Festigkeitsklasse 6.
		/// </summary>
		StFk6 = 6,

		/// <summary>
		/// Festigkeitsklasse 8.
		/// </summary>
		StFk8 = 8,

		/// <summary>
		/// Festigkeitsklasse 10.
		/// </summary>
		StFk10 = 10,

		/// <summary>
		/// Festigkeitsklasse 12.
		/// </summary>
		StFk12 = 12,

		/// <summary>
		/// Festigkeitsklasse 16.
		/// </summary>
		StFk16 = 16,

		/// <summary>
		/// Festigkeitsklasse 20.
		/// </summary>
		StFk20 = 20,

		/// <summary>
		/// Festigkeitsklasse 28.
		/// </summary>
		StFk28 = 28,

		/// <summary>
		/// Festigkeitsklasse 36.
		/// </summary>
		StFk36 = 36,

		/// <summary>
		/// Festigkeitsklasse 48.
		/// </summary>
		StFk48 = 48,

		/// <summary>
		/// Festigkeitsklasse 60.
		/// </summary>
		StFk60 = 60
	}

	/// <summary>
	/// Beschreibt die Steinart.
	/// </summary>
	public enum eMWSTyp
	{
		/// <summary>
		/// Undefiniert.
		/// </summary>
		Undefined = 0,

		/// <summary>
		/// Mauerziegel.
		/// </summary>
		Mauerziegel = 1,

		/// <summary>
		/// Kalksandsteine.
		/// </summary>
		Kalksandsteine = 2,

		/// <summary>
		/// Normalbetonsteine.
		/// </summary>
		Normalbetonsteine = 3,

		/// <summary>
		/// Leichtbetonsteine.
		/// </summary>
		Leichtbetonsteine = 4,

		/// <summary>
		/// Planstein-Porenbetonsteine.
		/// </summary>
		Porenbetonsteine = 5,
	      
		/// <summary>
		/// Betonwerksteine.
		/// </summary>
		Betonwerksteine = 6,

		/// <summary>
		/// Naturwerksteine.
		/// </summary>
		Naturwerksteine = 7,

		/// <summary>
		/// Hüttensteine.
		/// </summary>
		Huettensteine = 8
	}

	/// <summary>
	/// Beschreibt die Mörtelgruppe der Mörtel.
	/// </summary>
	public enum eMWMG
	{
		/// <summary>
		/// Undefiniert.
		/// </summary>
		Undefined = 0,

		/// <summary>
		/// Mörtelgruppe I (Mischungsverhältnis = 1:3).
		/// </summary>
		MGI = 1,

		/// <summary>
		/// Mörtelgruppe II (Mischungsverhältnis = 1:0,25:3).
		/// </summary>
		MGII = 2,

		/// <summary>
		/// Mörtelgruppe IIa (nur DIN 1053-100).
		/// </summary>
		MGIIa = 3,

		/// <summary>
		/// Mörtelgruppe III (Mischungsverhältnis = 1:0,5:4,5).
		/// </summary>
		MGIII = 4,

		/// <summary>
		/// Mörtelgruppe IIIa (Mischungsverhältnis = 1:1:6).
		/// </summary>
		MGIIIa = 5,

		/// <summary>
		/// Leichtmörtel der Mörtelgruppe LM 21.
		/// </summary>
		MGLM21 = 6,
	      
		/// <summary>
		/// Leichtmörtel der Mörtelgruppe LM 36.
		/// </summary>
		MGLM36 = 7,

		/// <summary>
		/// Dünnbettmörtel.
		/// </summary>
		MGDM = 8
	}

	/// <summary>
	/// Beschreibt die Kategorie der Steine.
	/// </summary>
	public enum eMWCategory
	{
		/// <summary>
		/// Undefiniert.
		/// </summary>
		Undefined = 0,

		/// <summary>
		/// Kategorie I (mindestens 90% der Bezugsmenge).
		/// </summary>
		Category_I = 1,

		/// <summary>
		/// Kategorie II (unbeschränkte Lieferung).
		/// </summary>
		Category_II = 2
	}

	/// <summary>
	/// Beschreibt die Rohdicht der Steine.
	/// </summary>
	public enum eMWRk
	{
		/// <summary>
		/// Undefiniert.
		/// </summary>
		Undefined = 0,

		/// <summary>
		/// Rohdichteklasse 0,35.
		/// </summary>
		Rk35 = 35,

		/// <summary>
		/// Rohdichteklasse 0,40.
		/// </summary>
		Rk40 = 40,

		/// <summary>
		/// Rohdichteklasse 0,45.
		/// </summary>
		Rk45 = 45,

		/// <summary>
		/// Rohdichteklasse 0,50.
		/// </summary>
		Rk50 = 50,

		/// <summary>
		/// Rohdichteklasse 0,55.
		/// </summary>
		Rk55 = 55,

		/// <summary>
		/// Rohdichteklasse 0,60.
		/// </summary>
		Rk60 = 60,

		/// <summary>
		/// Rohdichteklasse 0,65.
		/// </summary>
		Rk65 = 65,

		/// <summary>
		/// Rohdichteklasse 0,70.
		/// </summary>
		Rk70 = 70,

		/// <summary>
		/// Rohdichteklasse 0,75.
		/// </summary>
		Rk75 = 75,

		/// <summary>
		/// Rohdichteklasse 0,80.
		/// </summary>
		Rk80 = 80,
	      
		/// <summary>
		/// Rohdichteklasse 0,90.
		/// </summary>
		Rk90 = 90,

		/// <summary>
		/// Rohdichteklasse 1,0.
		/// </summary>
		Rk100 = 100,

		/// <summary>
		/// Rohdichteklasse 1,2.
		/// </summary>
		Rk120 = 120,

		/// <summary>
		/// Rohdichteklasse 1,4.
		/// </summary>
		Rk140 = 140,

		/// <summary>
		/// Rohdichteklasse 1,6.
		/// </summary>
		Rk160 = 160,

		/// <summary>
		/// Rohdichteklasse 1,8.
		/// </summary>
		Rk180 = 180,

		/// <summary>
		/// Rohdichteklasse 2,0.
		/// </summary>
		Rk200 = 200,

		/// <summary>
		/// Rohdichteklasse 2,2.
		/// </summary>
		Rk220 = 220,

		/// <summary>
		/// Rohdichteklasse 2,4.
		/// </summary>
		Rk240 = 240
	}
	
	/// <summary>
	/// Beschreibt die Mörteltyp.
	/// </summary>
	public enum eMWMortarType
	{
		/// <summary>
		/// Undefiniert.
		/// </summary>
		Undefined = 0,

		/// <summary>
		/// Normmörtel.
		/// </summary>
		Prescibed = 1,

		/// <summary>
		/// Eignungsgeprüfter Mörtel.
		/// </summary>
		Designed = 2
	}

	/// <summary>
	/// Mauerwerk (Stein und Mörtel) mit den Kennwerten nach DIN 1053-1, DIN 1053-100 oder EN 1996;
	/// eine Zeile MW_MAT der Positionsdatei.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None), ProgId("Zennelia.MWLib.CMWMaterial")]
	[ComDefaultInterface(typeof(IMWMaterial))]
	public class CMWMaterial : IMWMaterial
	{
		private double m_Gamma, m_Sigma0, m_BetaR, m_BetaNst, m_fk, m_fvk0, m_Ek, m_Gk;

		public CMWMaterial()
		{
			Clear();
		}
		public int ID { get; set; }
		public eMWNorm Norm { get; set; }
		public eMWNA NA { get; set; }
		public eMWMTyp MWTyp { get; set; }
		public bool IsNormDIN10531 { get; set; }
		public bool IsNormDIN1053100 { get; set; }
		public bool IsNormEN1996 { get; set; }
		public bool IsDesignMethodSM { get; set; }
		public bool IsDesignMethodGM { get; set; }
		public eMWCategory Category { get; set; }
		public int Group { get; set; }
		public string Name { get; set; }
		public string TypName { get; set; }
		public double Gamma { get { return MWTyp == eMWMTyp.Norm ? NormGamma() : m_Gamma; } set { m_Gamma = value; } }
		public string Text { get; set; }
		public int Producer { get; set; }
		public string ProducerName { get; set; }
		public int Product { get; set; }
		public string ProductCode { get; set; }
		public string ProductName { get; set; }
		public eMWSTyp STyp { get; set; }
		public eMWTyp Typ { get; set; }
		public eMWStFk StFk { get; set; }
		public eMWMG MG { get; set; }
		public eMWRk Rk { get; set; }
		public bool Plan { get; set; }
		public eMWMortarType MortarType { get; set; }
		public double Sigma0 { get { return MWTyp == eMWMTyp.Norm ? NormSigma0() : m_Sigma0; } set { m_Sigma0 = value; } }
		public double BetaR { get { return MWTyp == eMWMTyp.Norm ? NormBetaR() : m_BetaR; } set { m_BetaR = value; } }
		public double Sigma0HS { get; set; }
		public double BetaRHS { get; set; }
		public double BetaRZ { get; set; }
		public double BetaNst { get { return MWTyp == eMWMTyp.Norm ? NormBetaNst() : m_BetaNst; } set { m_BetaNst = value; } }
		public double MaxSigmaZ { get; set; }
		public double MaxTauS { get; set; }
		public double FacZulSigmaZ { get; set; }
		public double FacZulTau { get; set; }
		public double fk { get { return MWTyp == eMWMTyp.Norm ? NormFk() : m_fk; } set { m_fk = value; } }
		public double fb { get; set; }
		public double fm { get; set; }
		public double fbk { get; set; }
		public double fbz { get; set; }
		public double fvk0 { get { return MWTyp == eMWMTyp.Norm ? NormFvk0() : m_fvk0; } set { m_fvk0 = value; } }
		public double fxk1 { get; set; }
		public double fxk2 { get; set; }
		public double maxfvk { get; set; }
		public double maxfxk1 { get; set; }
		public double maxfxk2 { get; set; }
		public double Facfxk1 { get; set; }
		public double Facfxk2 { get; set; }
		public double Facfvk { get; set; }
		public double Alpha { get; set; }
		public double Es { get; set; }
		public double El { get; set; }
		public double Ek { get { return MWTyp == eMWMTyp.Norm ? NormEk() : m_Ek; } set { m_Ek = value; } }
		public double Gk { get { return MWTyp == eMWMTyp.Norm ? NormGk() : m_Gk; } set { m_Gk = value; } }
		public double ef { get; set; }
		public double phi { get; set; }
		public double aT { get; set; }
		public eMWCtrlSf Ctrlsf { get; set; }

		public void Clear()
		{
			ID = 0;
			Norm = eMWNorm.Undefined;
			NA = eMWNA.Undefined;
			MWTyp = eMWMTyp.Undefined;
			IsNormDIN10531 = false;
			IsNormDIN1053100 = false;
			IsNormEN1996 = false;
			IsDesignMethodSM = false;
			IsDesignMethodGM = false;
			Category = eMWCategory.Undefined;
			Group = 0;
			Name = "";
			TypName = "";
			Gamma = 0.0;
			Text = "";
			Producer = 0;
			ProducerName = "";
			Product = 0;
			ProductCode = "";
			ProductName = "";
			STyp = eMWSTyp.Undefined;
			Typ = eMWTyp.Undefined;
			StFk = eMWStFk.Undefined;
			MG = eMWMG.Undefined;
			Rk = eMWRk.Undefined;
			Plan = false;
			MortarType = eMWMortarType.Undefined;
			Sigma0 = 0.0;
			BetaR = 0.0;
			Sigma0HS = 0.0;
			BetaRHS = 0.0;
			BetaRZ = 0.0;
			BetaNst = 0.0;
			MaxSigmaZ = 0.0;
			MaxTauS = 0.0;
			FacZulSigmaZ = 0.0;
			FacZulTau = 0.0;
			fk = 0.0;
			fb = 0.0;
			fm = 0.0;
			fbk = 0.0;
			fbz = 0.0;
			fvk0 = 0.0;
			fxk1 = 0.0;
			fxk2 = 0.0;
			maxfvk = 0.0;
			maxfxk1 = 0.0;
			maxfxk2 = 0.0;
			Facfxk1 = 0.0;
			Facfxk2 = 0.0;
			Facfvk = 0.0;
			Alpha = 0.0;
			Es = 0.0;
			El = 0.0;
			Ek = 0.0;
			Gk = 0.0;
			ef = 0.0;
			phi = 0.0;
			aT = 0.0;
			Ctrlsf = eMWCtrlSf.Undefined;
		}

		/// <summary>
		/// Kopiert die Daten der Instanz in m und gibt m zurück.
		/// </summary>
		public CMWMaterial Copy(CMWMaterial m)
		{
			m.ID = ID;
			m.Norm = Norm;
			m.NA = NA;
			m.MWTyp = MWTyp;
			m.IsNormDIN10531 = IsNormDIN10531;
			m.IsNormDIN1053100 = IsNormDIN1053100;
			m.IsNormEN1996 = IsNormEN1996;
			m.IsDesignMethodSM = IsDesignMethodSM;
			m.IsDesignMethodGM = IsDesignMethodGM;
			m.Category = Category;
			m.Group = Group;
			m.Name = Name;
			m.TypName = TypName;
			m.Gamma = Gamma;
			m.Text = Text;
			m.Producer = Producer;
			m.ProducerName = ProducerName;
			m.Product = Product;
			m.ProductCode = ProductCode;
			m.ProductName = ProductName;
			m.STyp = STyp;
			m.Typ = Typ;
			m.StFk = StFk;
			m.MG = MG;
			m.Rk = Rk;
			m.Plan = Plan;
			m.MortarType = MortarType;
			m.Sigma0 = Sigma0;
			m.BetaR = BetaR;
			m.Sigma0HS = Sigma0HS;
			m.BetaRHS = BetaRHS;
			m.BetaRZ = BetaRZ;
			m.BetaNst = BetaNst;
			m.MaxSigmaZ = MaxSigmaZ;
			m.MaxTauS = MaxTauS;
			m.FacZulSigmaZ = FacZulSigmaZ;
			m.FacZulTau = FacZulTau;
			m.fk = fk;
			m.fb = fb;
			m.fm = fm;
			m.fbk = fbk;
			m.fbz = fbz;
			m.fvk0 = fvk0;
			m.fxk1 = fxk1;
			m.fxk2 = fxk2;
			m.maxfvk = maxfvk;
			m.maxfxk1 = maxfxk1;
			m.maxfxk2 = maxfxk2;
			m.Facfxk1 = Facfxk1;
			m.Facfxk2 = Facfxk2;
			m.Facfvk = Facfvk;
			m.Alpha = Alpha;
			m.Es = Es;
			m.El = El;
			m.Ek = Ek;
			m.Gk = Gk;
			m.ef = ef;
			m.phi = phi;
			m.aT = aT;
			m.Ctrlsf = Ctrlsf;
			return m;
		}

		public CMWMaterial Clone()
		{
			return Copy(new CMWMaterial());
		}

		#region Rezeptmauerwerk
		// Grundwerte der zulässigen Druckspannung Sigma0 [MN/m²] nach DIN 1053-1, Tabelle 4a, je
		// Steinfestigkeitsklasse für die Mörtelgruppen I, II, IIa, III, IIIa (0 = nicht zulässig).
		private static readonly int[] s_StFk = { 2, 4, 6, 8, 10, 12, 16, 20, 28, 36, 48, 60 };
		private static readonly double[,] s_Sigma0 = {
			{ 0.3, 0.5, 0.5, 0.0, 0.0 }, { 0.4, 0.7, 0.8, 0.9, 0.0 }, { 0.5, 0.9, 1.0, 1.2, 0.0 },
			{ 0.6, 1.0, 1.2, 1.4, 0.0 }, { 0.7, 1.1, 1.4, 1.6, 0.0 }, { 0.8, 1.2, 1.6, 1.8, 1.9 },
			{ 0.9, 1.4, 1.8, 2.1, 2.4 }, { 1.0, 1.6, 1.9, 2.4, 3.0 }, { 0.0, 1.8, 2.3, 3.0, 3.5 },
			{ 0.0, 0.0, 0.0, 3.5, 4.0 }, { 0.0, 0.0, 0.0, 4.0, 4.5 }, { 0.0, 0.0, 0.0, 4.5, 5.0 } };

		/// <summary>
		/// Sigma0 [kN/cm²] aus Steinfestigkeitsklasse und Mörtelgruppe; Dünnbettmörtel wie MG III,
		/// Leichtmörtel LM 21 wie MG I, LM 36 wie MG II.
		/// </summary>
		private double NormSigma0()
		{
			int row = Array.IndexOf(s_StFk, (int)StFk);
			int col;
			switch (MG)
			{
				case eMWMG.MGI: case eMWMG.MGLM21: col = 0; break;
				case eMWMG.MGII: case eMWMG.MGLM36: col = 1; break;
				case eMWMG.MGIIa: col = 2; break;
				case eMWMG.MGIII: case eMWMG.MGDM: col = 3; break;
				case eMWMG.MGIIIa: col = 4; break;
				default: return 0.0;
			}
			return row < 0 ? 0.0 : 0.1 * s_Sigma0[row, col];
		}

		// Rechenwert der Druckfestigkeit BetaR = 2,67 Sigma0 (DIN 1053-1, 9.9.1)
		private double NormBetaR() { return 2.67 * NormSigma0(); }

		private double NormBetaNst() { return 0.1 * (int)StFk; }

		/// <summary>
		/// fk [kN/cm²]: nach EN 1996-1-1, 3.6.1.2 aus fb und fm (K = 0,55 / 0,45 / 0,35 je Gruppe,
		/// Dünnbettmörtel fk = K fb^0,85), sonst aus BetaR.
		/// </summary>
		private double NormFk()
		{
			if (Norm != eMWNorm.EN_1996) return NormBetaR();
			double K = Group <= 1 ? 0.55 : Group == 2 ? 0.45 : 0.35;
			double fbN = 10.0 * fb, fmN = 10.0 * fm;
			return 0.1 * (MG == eMWMG.MGDM ? K * Math.Pow(fbN, 0.85) : K * Math.Pow(fbN, 0.7) * Math.Pow(fmN, 0.3));
		}

		// Anfangsscherfestigkeit fvk0 [kN/cm²] nach EN 1996-1-1, Tabelle 3.4 (vereinfacht)
		private double NormFvk0()
		{
			if (MG == eMWMG.MGDM) return 0.03;
			if (MG == eMWMG.MGLM21 || MG == eMWMG.MGLM36) return 0.015;
			return fm >= 1.0 ? 0.03 : 0.02;
		}

		// Elastizitätsmodul: DIN 1053-1 E = 3000 Sigma0, sonst Ek = 1000 fk; Schubmodul Gk = 0,4 Ek
		private double NormEk() { return Norm == eMWNorm.DIN_1053_1 ? 3000.0 * NormSigma0() : 1000.0 * NormFk(); }

		private double NormGk() { return 0.4 * NormEk(); }

		/// <summary>
		/// Wichte [kN/cm³] aus der Rohdichteklasse nach DIN 1055-1: 10 rho + 2 bis 1,4, darüber 10 rho.
		/// </summary>
		private double NormGamma()
		{
			double rho = 0.01 * (int)Rk;
			return 1e-6 * (rho <= 1.4 ? 10.0 * rho + 2.0 : 10.0 * rho);
		}
		#endregion

		/// <summary>
		/// Schreibt die Zeile MW_MAT in der Spaltenfolge des Kopfes von CMWMaterialCollection.AsciiWrite.
		/// </summary>
		internal bool AsciiWrite(TextWriter tw)
		{
			StringBuilder sb = new StringBuilder(" MW_MAT");
			sb.Append(' ').Append((ID.ToString()).PadLeft(10));
			sb.Append(' ').Append((((int)Norm).ToString()).PadLeft(10));
			sb.Append(' ').Append((((int)NA).ToString()).PadLeft(10));
			sb.Append(' ').Append((((int)MWTyp).ToString()).PadLeft(10));
			sb.Append(' ').Append(((Plan ? 1 : 0).ToString()).PadLeft(10));
			sb.Append(' ').Append(((IsNormDIN10531 ? 1 : 0).ToString()).PadLeft(10));
			sb.Append(' ').Append(((IsNormDIN1053100 ? 1 : 0).ToString()).PadLeft(10));
			sb.Append(' ').Append(((IsNormEN1996 ? 1 : 0).ToString()).PadLeft(10));
			sb.Append(' ').Append(((IsDesignMethodSM ? 1 : 0).ToString()).PadLeft(10));
			sb.Append(' ').Append(((IsDesignMethodGM ? 1 : 0).ToString()).PadLeft(10));
			sb.Append(' ').Append((((int)Category).ToString()).PadLeft(10));
			sb.Append(' ').Append((Group.ToString()).PadLeft(10));
			sb.Append(' ').Append(("'" + Name + "'").PadLeft(26));
			sb.Append(' ').Append(("'" + TypName + "'").PadLeft(26));
			sb.Append(' ').Append((Producer.ToString()).PadLeft(10));
			sb.Append(' ').Append((Product.ToString()).PadLeft(10));
			sb.Append(' ').Append(("'" + ProducerName + "'").PadLeft(26));
			sb.Append(' ').Append(("'" + ProductName + "'").PadLeft(26));
			sb.Append(' ').Append(("'" + ProductCode + "'").PadLeft(26));
			sb.Append(' ').Append((((int)STyp).ToString()).PadLeft(10));
			sb.Append(' ').Append((((int)Typ).ToString()).PadLeft(10));
			sb.Append(' ').Append((((int)StFk).ToString()).PadLeft(10));
			sb.Append(' ').Append((((int)MG).ToString()).PadLeft(10));
			sb.Append(' ').Append((((int)Rk).ToString()).PadLeft(10));
			sb.Append(' ').Append((((int)MortarType).ToString()).PadLeft(10));
			sb.Append(' ').Append((Sigma0.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((BetaR.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((Sigma0HS.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((BetaRHS.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((BetaRZ.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((BetaNst.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((MaxSigmaZ.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((MaxTauS.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((FacZulSigmaZ.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((FacZulTau.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((fk.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((fb.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((fm.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((fbk.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((fbz.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((fvk0.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((maxfvk.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((maxfxk1.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((maxfxk2.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((Facfxk1.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((Facfxk2.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((Facfvk.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((Alpha.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((Es.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((El.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((Ek.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((ef.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((phi.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((aT.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((Gamma.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((fxk1.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((fxk2.ToString("R")).PadLeft(10));
			sb.Append(' ').Append((Gk.ToString("R")).PadLeft(10));
			tw.WriteLine(sb.ToString());
			return true;
		}

		/// <summary>
		/// Liest eine Zeile MW_MAT (ohne das Schlüsselwort), wie AsciiWrite sie schreibt.
		/// </summary>
		internal bool AsciiRead(string line)
		{
			object[] v = TextHelper.GetValues(line, 58);
			int i = 0;
			ID = Convert.ToInt32(v[i++]);
			Norm = (eMWNorm)Convert.ToInt32(v[i++]);
			NA = (eMWNA)Convert.ToInt32(v[i++]);
			MWTyp = (eMWMTyp)Convert.ToInt32(v[i++]);
			Plan = Convert.ToInt32(v[i++]) != 0;
			IsNormDIN10531 = Convert.ToInt32(v[i++]) != 0;
			IsNormDIN1053100 = Convert.ToInt32(v[i++]) != 0;
			IsNormEN1996 = Convert.ToInt32(v[i++]) != 0;
			IsDesignMethodSM = Convert.ToInt32(v[i++]) != 0;
			IsDesignMethodGM = Convert.ToInt32(v[i++]) != 0;
			Category = (eMWCategory)Convert.ToInt32(v[i++]);
			Group = Convert.ToInt32(v[i++]);
			Name = v[i++].ToString();
			TypName = v[i++].ToString();
			Producer = Convert.ToInt32(v[i++]);
			Product = Convert.ToInt32(v[i++]);
			ProducerName = v[i++].ToString();
			ProductName = v[i++].ToString();
			ProductCode = v[i++].ToString();
			STyp = (eMWSTyp)Convert.ToInt32(v[i++]);
			Typ = (eMWTyp)Convert.ToInt32(v[i++]);
			StFk = (eMWStFk)Convert.ToInt32(v[i++]);
			MG = (eMWMG)Convert.ToInt32(v[i++]);
			Rk = (eMWRk)Convert.ToInt32(v[i++]);
			MortarType = (eMWMortarType)Convert.ToInt32(v[i++]);
			Sigma0 = Convert.ToDouble(v[i++]);
			BetaR = Convert.ToDouble(v[i++]);
			Sigma0HS = Convert.ToDouble(v[i++]);
			BetaRHS = Convert.ToDouble(v[i++]);
			BetaRZ = Convert.ToDouble(v[i++]);
			BetaNst = Convert.ToDouble(v[i++]);
			MaxSigmaZ = Convert.ToDouble(v[i++]);
			MaxTauS = Convert.ToDouble(v[i++]);
			FacZulSigmaZ = Convert.ToDouble(v[i++]);
			FacZulTau = Convert.ToDouble(v[i++]);
			fk = Convert.ToDouble(v[i++]);
			fb = Convert.ToDouble(v[i++]);
			fm = Convert.ToDouble(v[i++]);
			fbk = Convert.ToDouble(v[i++]);
			fbz = Convert.ToDouble(v[i++]);
			fvk0 = Convert.ToDouble(v[i++]);
			maxfvk = Convert.ToDouble(v[i++]);
			maxfxk1 = Convert.ToDouble(v[i++]);
			maxfxk2 = Convert.ToDouble(v[i++]);
			Facfxk1 = Convert.ToDouble(v[i++]);
			Facfxk2 = Convert.ToDouble(v[i++]);
			Facfvk = Convert.ToDouble(v[i++]);
			Alpha = Convert.ToDouble(v[i++]);
			Es = Convert.ToDouble(v[i++]);
			El = Convert.ToDouble(v[i++]);
			Ek = Convert.ToDouble(v[i++]);
			ef = Convert.ToDouble(v[i++]);
			phi = Convert.ToDouble(v[i++]);
			aT = Convert.ToDouble(v[i++]);
			Gamma = Convert.ToDouble(v[i++]);
			fxk1 = Convert.ToDouble(v[i++]);
			fxk2 = Convert.ToDouble(v[i++]);
			Gk = Convert.ToDouble(v[i++]);
			return true;
		}
	}
} //end of Namespace
