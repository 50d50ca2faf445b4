/*
 * Stores one load as plain fields, with G and Q values for a left and a right side plus position,
 * eccentricity and group numbers, and exposes them through COM-visible properties. Verify first
 * checks that the load's EWGrp exists in the given group collection, a check skipped under
 * DIN_1053_1. It then runs a shape-specific check for a ceiling, a wall, or a horizontal or shear
 * case, reporting through the shared CMWErr. The Extract methods clone the load and zero the parts
 * outside the requested share, returning null when that share is empty. Clone, Copy, Clear, the
 * checks and the extractions all go through protected virtual On methods, so subclasses can
 * replace them.
 */
using Zennelia.MWLib.Interfaces;
using System.Runtime.InteropServices;

namespace Zennelia.MWLib
{
	[ClassInterface(ClassInterfaceType.None)]
	[ProgId("Zennelia.MWLib.CMWLoad")]
	public class CMWLoad : IMWLoad
	{
		// internal
		private int m_ID;								// Identifizierung

		private int m_No;
		private eMWLoadType m_Typ;
		private eMWAxis m_Axis;
		private double m_Gl;
		private double m_Ql;
		private double m_a;
		private double m_Gr;
		private double m_Qr;
		private double m_l;
		private double m_ey;
		private double m_ez;
		/// <summary>
		/// The four factors start at 0.5 from the constructor but are set to 0 by Clear, so a
		/// cleared load does not get the constructor's values back.
		/// </summary>
		private double m_Fac_g_l;
		private double m_Fac_q_l;
		private double m_Fac_g_r;
		private double m_Fac_q_r;
		private double m_u;
		private string m_Pos;
		private int m_EWGrp;
		private int m_ZusGrp;
		private int m_AltGrp;
		private int m_Ref;
		private int m_Tag;


		/// <summary>
		/// Every other constructor chains here, so these defaults (factors 0.5, EWGrp 1) hold
		/// unless a later constructor or setter overrides them.
		/// </summary>
		public CMWLoad()
		{
			m_ID		= 0;
			m_No		= 0;
			m_Typ		= eMWLoadType.ContinuousLoad;
			m_Axis	= eMWAxis.AxisX;
			m_Gl		= 0;
			m_Ql		= 0;
			m_a			= 0;
			m_Gr		= 0;
			m_Qr		= 0;
			m_l			= 0;
			m_ey		= 0;
			m_ez		= 0;
			m_Fac_g_l = 0.5;
			m_Fac_q_l = 0.5;
			m_Fac_g_r = 0.5;
			m_Fac_q_r = 0.5;
			m_u			= 0;
			m_Pos		= "";
			m_EWGrp	= 1;
			m_ZusGrp= 0;
			m_AltGrp= 0;
			m_Ref		= 0;
			m_Tag		= 0;
		}

		public CMWLoad(eMWLoadType Typ) : this()
		{
			m_Typ = Typ;
		}

		public CMWLoad(eMWLoadType Typ, eMWAxis Axis) : this(Typ)
		{
			m_Axis = Axis;
		}

		/// <summary>
		/// Only the six load and position values are set after chaining; ey, ez, u, the factors and
		/// the groups keep their defaults.
		/// </summary>
		public CMWLoad(eMWLoadType Typ, eMWAxis Axis,
			double Gl, double Ql, double a, double Gr, double Qr, double l)
			: this(Typ, Axis)
		{
			m_Gl = Gl;
			m_Ql = Ql;
			m_a = a;
			m_Gr = Gr;
			m_Qr = Qr;
			m_l = l;
		}

		

		
		public int No
		{
			get
			{
				return m_No;
			}
			set
			{
				m_No = value;
			}
		}

		public eMWLoadType Typ
		{
			get
			{
				return m_Typ;
			}
			set
			{
				m_Typ = value;
			}
		}

		public eMWAxis Axis
		{
			get
			{
				return m_Axis;
			}
			set
			{
				m_Axis = value;
			}
		}

		public double Gl
		{
			get
			{
				return m_Gl;
			}
			set
			{
				m_Gl = value;
			}
		}

		public double Ql
		{
			get
			{
				return m_Ql;
			}
			set
			{
				m_Ql = value;
			}
		}

		public double a
		{
			get
			{
				return m_a;
			}
			set
			{
				m_a = value;
			}
		}

		public double Gr
		{
			get
			{
				return m_Gr;
			}
			set
			{
				m_Gr = value;
			}
		}

		public double Qr
		{
			get
			{
				return m_Qr;
			}
			set
			{
				m_Qr = value;
			}
		}

		public double l
		{
			get
			{
				return m_l;
			}
			set
			{
				m_l = value;
			}
		}

		public double ey
		{
			get
			{
				return m_ey;
			}
			set
			{
				m_ey = value;
			}
		}

		public double ez
		{
			get
			{
				return m_ez;
			}
			set
			{
				m_ez = value;
			}
		}

		public double Fac_g_l
		{
			get
			{
				return m_Fac_g_l;
			}
			set
			{
				m_Fac_g_l = value;
			}
		}

		public double Fac_q_l
		{
			get
			{
				return m_Fac_q_l;
			}
			set
			{
				m_Fac_q_l = value;
			}
		}

		public double Fac_g_r
		{
			get
			{
				return m_Fac_g_r;
			}
			set
			{
				m_Fac_g_r = value;
			}
		}

		public double Fac_q_r
		{
			get
			{
				return m_Fac_q_r;
			}
			set
			{
				m_Fac_q_r = value;
			}
		}

		public double u
		{
			get
			{
				return m_u;
			}
			set
			{
				m_u = value;
			}
		}

		public string Pos
		{
			get
			{
				return m_Pos;
			}
			set
			{
				m_Pos = value;
			}
		}

		public int EWGrp
		{
			get
			{
				return m_EWGrp;
			}
			set
			{
				m_EWGrp = value;
			}
		}

		public int ZusGrp
		{
			get
			{
				return m_ZusGrp;
			}
			set
			{
				m_ZusGrp = value;
			}
		}

		public int AltGrp
		{
			get
			{
				return m_AltGrp;
			}
			set
			{
				m_AltGrp = value;
			}
		}
		
		/// <summary>
		/// True when the left side carries any G or Q; negative values count as well, since only
		/// zero is excluded.
		/// </summary>
		public bool IsLeft
		{
			get
			{
				if (Gl != 0 || Ql != 0)
					return true;
				else
					return false;
			}
		}

		/// <summary>
		/// Same rule as IsLeft, applied to the right-side values.
		/// </summary>
		public bool IsRight
		{
			get
			{
				if (Gr != 0 || Qr != 0)
					return true;
				else
					return false;
			}
		}

		public int Ref
		{
			get
			{
				return m_Ref;
			}
			set
			{
				m_Ref = value;
			}
		}

		public int Tag
		{
			get
			{
				return m_Tag;
			}
			set
			{
				m_Tag = value;
			}
		}

		internal int ID
		{
			get
			{
				return m_ID;
			}
			set
			{
				m_ID = value;
			}
		}

		public CMWLoad Clone()
		{
			return OnClone();
		}

		/// <summary>
		/// Writes every field, ID included, onto l and returns that same object, so the caller's
		/// instance is changed rather than a new one built.
		/// </summary>
		public CMWLoad Copy(CMWLoad l)
		{
			return OnCopy(l);
		}

		public void Clear()
		{
			OnClear();
		}

		/// <summary>
		/// The group check runs first. On failure only TargetSite is added here, because OnVerify
		/// with the collection already set the error type and number. On success the ceiling check
		/// clears err before its own tests, so a passing load leaves err at NoErr.
		/// </summary>
		public bool Verify(eMWNorm Norm, CMWErr err, CMWCeiling c, CMWEGrpCollection col)
		{
			if (!OnVerify(Norm, err, col)) 
			{
				err.TargetSite = eMWTargetSite.CeilingLoad;
				return false;
			}
			return OnVerify(Norm, err, c);
		}

		/// <summary>
		/// Same order as the ceiling variant: group check first, then the wall check with the
		/// chosen design method.
		/// </summary>
		public bool Verify(eMWNorm Norm, CMWErr err, CMWWall w, CMWEGrpCollection col, eMWDesignMethod DesignMethod)
		{
			if (!OnVerify(Norm, err, col)) 
			{
				err.TargetSite = eMWTargetSite.WallLoad;
				return false;
			}
			return OnVerify(Norm, err, w, DesignMethod);
		}

		/// <summary>
		/// Flag 0 selects the horizontal-load rules and any other value the shear-load rules for
		/// the TargetSite of a failed group check; the same Flag then picks the rules in the second
		/// check.
		/// </summary>
		public bool Verify(eMWNorm Norm, CMWErr err, CMWWall w, CMWEGrpCollection col, int Flag)
		{
			if (!OnVerify(Norm, err, col))
			{
				if (Flag == 0)
					err.TargetSite = eMWTargetSite.HorzLoad;
				else
					err.TargetSite = eMWTargetSite.ShearLoad;

				return false;
			}
			return OnVerify(Norm, err, w, Flag);
		}

		public CMWLoad ExtractDeathLoad()
		{
			return OnExtractDeathLoad();
		}

		public CMWLoad ExtractLiveLoad(eMWNorm Norm, CMWEGrpCollection ewg, double Fac)
		{
			return OnExtractLiveLoad(Norm, ewg, Fac);
		}

		public CMWLoad ExtractExceptionalLoad(eMWNorm Norm, CMWEGrpCollection ewg)
		{
			return OnExtractExceptionalLoad(Norm, ewg);
		}

		/// <summary>
		/// True if either side has a nonzero G, whatever the Q values are.
		/// </summary>
		public bool IsG()
		{
			if (this.Gl != 0 || this.Gr != 0)
				return true;
			else
				return false;
		}

		/// <summary>
		/// Under DIN_1053_1 any nonzero Q counts. Otherwise the load's group is looked up by EWGrp,
		/// and Q from a permanent, accidental or seismic group is not treated as live. Example: Ql
		/// 2 in an accidental group gives false here but true from IsA.
		/// </summary>
		public bool IsQ(eMWNorm Norm, CMWEGrpCollection col)
		{
			if (Norm == eMWNorm.DIN_1053_1)
			{
				return (Ql != 0 || Qr != 0);
			}
			else 
			{
				eMWActionType Typ;

				Typ = col.ItemOfID(EWGrp).Typ;
				switch (Typ) 
				{
					case eMWActionType.PermanentLoad:
					case eMWActionType.AccidentalLoad:
					case eMWActionType.SeismicLoad:
						return false;
				}
				return (Ql != 0 || Qr != 0);
			}
		}
		
		/// <summary>
		/// Counterpart of IsQ: only Q in an accidental or seismic group counts, and under
		/// DIN_1053_1 nothing does.
		/// </summary>
		public bool IsA(eMWNorm Norm, CMWEGrpCollection col)
		{
			if (Norm == eMWNorm.DIN_1053_1)
			{
				return false;
			}
			else 
			{
				eMWActionType Typ;

				Typ = col.ItemOfID(EWGrp).Typ;
				switch (Typ) 
				{
					case eMWActionType.AccidentalLoad:
					case eMWActionType.SeismicLoad:
						return (Ql != 0 || Qr != 0);
					default:
						return false;
				}
			}
		}

		protected virtual CMWLoad OnCopy(CMWLoad l)
		{
			l.ID			= m_ID;
			l.No			= m_No;
			l.Typ			= m_Typ;
			l.Axis		= m_Axis;
			l.Gl			= m_Gl;
			l.Fac_g_l = m_Fac_g_l;
			l.Ql			= m_Ql;
			l.Fac_q_l = m_Fac_q_l;
			l.a				= m_a;
			l.Gr			= m_Gr;
			l.Fac_g_r = m_Fac_g_r;
			l.Qr			= m_Qr;
			l.Fac_q_r = m_Fac_q_r;
			l.l				= m_l;
			l.ey			= m_ey;
			l.ez			= m_ez;
			l.u				= m_u;
			l.Pos			= m_Pos;
			l.EWGrp		= m_EWGrp;
			l.ZusGrp	= m_ZusGrp;
			l.AltGrp	= m_AltGrp;
			l.Ref			= m_Ref;
			l.Tag			= m_Tag;
			return l;
		}
		
		/// <summary>
		/// Creates a plain CMWLoad as the target, so a subclass must override this to get a clone
		/// of its own type.
		/// </summary>
		protected virtual CMWLoad OnClone()
		{
			return OnCopy(new CMWLoad());
		}
		
		/// <summary>
		/// Unlike the constructor, this sets the four factors and EWGrp to 0, so a cleared load
		/// carries EWGrp 0 into the group check.
		/// </summary>
		protected virtual void OnClear()
		{
			m_ID		= 0;
			m_No		= 0;
			m_Typ		= eMWLoadType.ContinuousLoad;
			m_Axis	= eMWAxis.AxisX;
			m_Gl		= 0;
			m_Ql		= 0;
			m_a			= 0;
			m_Gr		= 0;
			m_Qr		= 0;
			m_l			= 0;
			m_ey		= 0;
			m_ez		= 0;
			m_Fac_g_l = 0;
			m_Fac_q_l = 0;
			m_Fac_g_r = 0;
			m_Fac_q_r = 0;
			m_u			= 0;
			m_Pos		= "";
			m_EWGrp	= 0;
			m_ZusGrp= 0;
			m_AltGrp= 0;
			m_Ref		= 0;
			m_Tag		= 0;
		}
		
		/// <summary>
		/// G-only share: the clone keeps Gl, Gr and all geometry, Q is zeroed and EWGrp is forced
		/// to 99. Example: Gl 4 with Ql 1.5 gives a load with Gl 4 and Ql 0. Returns null when both
		/// G values are zero, even if Q exists.
		/// </summary>
		protected virtual CMWLoad OnExtractDeathLoad()
		{
			if (IsG()) 
			{
				CMWLoad l;

				l = (CMWLoad)this.Clone();
				l.Ql = 0;
				l.Qr = 0;
				l.EWGrp = 99;
				return l;
			}

			return null;
		}
		
		/// <summary>
		/// Q-only share scaled by fac: Ql 2 and Qr 3 with fac 1.5 become 3 and 4.5, and G is
		/// zeroed. EWGrp keeps the original group. Returns null when IsQ is false.
		/// </summary>
		protected virtual CMWLoad OnExtractLiveLoad(eMWNorm Norm, CMWEGrpCollection ewg, double fac)
		{
			if (IsQ(Norm, ewg)) 
			{
				CMWLoad l;

				l = (CMWLoad)this.Clone();
				l.Ql *= fac;
				l.Qr *= fac;
				l.Gl = 0;
				l.Gr = 0;
				return l;
			}

			return null;
		}
		
		/// <summary>
		/// Keeps Q unscaled and zeroes G; returns null unless IsA holds for the load's group.
		/// </summary>
		protected virtual CMWLoad OnExtractExceptionalLoad(eMWNorm Norm, CMWEGrpCollection ewg)
		{
			if (IsA(Norm, ewg)) 
			{
				CMWLoad l;

				l = (CMWLoad)this.Clone();
				l.Gl = 0;
				l.Gr = 0;
				return l;
			}

			return null;
		}

		/// <summary>
		/// Passes under DIN_1053_1 without looking at groups. Otherwise EWGrp must equal the ID of
		/// some group in col, and an empty collection always fails. TargetSite is left for the
		/// public Verify to set.
		/// </summary>
		protected virtual bool OnVerify(eMWNorm Norm, CMWErr err, CMWEGrpCollection col)
		{
			if (Norm == eMWNorm.DIN_1053_1)
			{
				return true;
			}
			else 
			{
				foreach (CMWEGrp ewg in col)
				{
					if (this.EWGrp == ewg.ID)
						return true;
				}
				err.ErrType = eMWErrType.Error;
				err.ErrNumber = eMWErrNumber.LoadInvalidEwGrp;
				return false;
			}
		}

		/// <summary>
		/// Ceiling loads must be ContinuousLoad and both G values must be zero or more; Q values
		/// are not checked.
		/// </summary>
		protected virtual bool OnVerify(eMWNorm Norm, CMWErr err, CMWCeiling c)
		{
			err.ErrType = eMWErrType.NoErr;
			err.TargetSite = eMWTargetSite.NoError;
			err.ErrNumber = eMWErrNumber.NoMessage;
			switch (Typ) 
			{
				case eMWLoadType.ContinuousLoad:
					if (Gl < 0d)
					{
						err.ErrType = eMWErrType.Error;
						err.TargetSite = eMWTargetSite.CeilingLoad;
						err.ErrNumber = eMWErrNumber.CeilingLoadInvalidGl;
						return false;
					}
					if (Gr < 0d)
					{
						err.ErrType = eMWErrType.Error;
						err.TargetSite = eMWTargetSite.CeilingLoad;
						err.ErrNumber = eMWErrNumber.CeilingLoadInvalidGr;
						return false;
					}
					return true;
				default:
					err.ErrType = eMWErrType.Error;
					err.TargetSite = eMWTargetSite.CeilingLoad;
					err.ErrNumber = eMWErrNumber.CeilingLoadInvalidType;
					return false;
			}
		}

		/// <summary>
		/// Wall loads may be ContinuousLoad or SingleLoad, and Gl must be zero or more; Gr is not
		/// checked.
		/// </summary>
		protected virtual bool OnVerify(eMWNorm Norm, CMWErr err, CMWWall w, eMWDesignMethod DesignMethod)
		{
			err.ErrType = eMWErrType.NoErr;
			err.TargetSite = eMWTargetSite.NoError;
			err.ErrNumber = eMWErrNumber.NoMessage;
			switch (Typ) 
			{
				case eMWLoadType.ContinuousLoad:
				case eMWLoadType.SingleLoad:
					if (Gl < 0d)
					{
						err.ErrType = eMWErrType.Error;
						err.TargetSite = eMWTargetSite.WallLoad;
						err.ErrNumber = eMWErrNumber.WallLoadInvalidGl;
						return false;
					}
					// For a single load, a, l and a + l/2 must each stay within w.l0, and equality
					// counts as inside. Example: l0 3, a 2.5 and l 1 give 2.5 + 0.5 = 3, which
					// passes.
					if (Typ == eMWLoadType.SingleLoad && w.l0 - a < 0d)
					{
						err.ErrType = eMWErrType.Error;
						err.TargetSite = eMWTargetSite.WallLoad;
						err.ErrNumber = eMWErrNumber.WallLoadInvalidMaxA;
						return false;
					}
					if (Typ == eMWLoadType.SingleLoad && w.l0 - l < 0d)
					{
						err.ErrType = eMWErrType.Error;
						err.TargetSite = eMWTargetSite.WallLoad;
						err.ErrNumber = eMWErrNumber.WallLoadInvalidMaxL;
						return false;
					}
					if (Typ == eMWLoadType.SingleLoad && w.l0 - (a + l / 2d) < 0d) 
					{
						err.ErrType = eMWErrType.Error;
						err.TargetSite = eMWTargetSite.WallLoad;
						err.ErrNumber = eMWErrNumber.WallLoadInvalidMaxAL;
						return false;
					}
					// A single load must have ey 0. A continuous load may have ey up to half of
					// w.d0, e.g. 0.12 for d0 0.24; negative ey is not limited here.
					if (Typ == eMWLoadType.SingleLoad)
					{
						if (ey != 0) 
						{
							err.ErrType = eMWErrType.Error;
							err.TargetSite = eMWTargetSite.WallLoad;
							err.ErrNumber = eMWErrNumber.WallLoadInvalidEdBySingleLoads;
							return false;
						}
					}
					else 
					{
						if (0.5 * w.d0 - ey < 0d)
						{
							err.ErrType = eMWErrType.Error;
							err.TargetSite = eMWTargetSite.WallLoad;
							err.ErrNumber = eMWErrNumber.WallLoadInvalidMaxEd;
							return false;
						}
					}
					// Under the simplified method, nonzero ey raises a question, and only a
					// continuous load can reach this point with one. If err.Raise() returns true,
					// ey on this load is set to 0 and the check passes, so Verify can change the
					// load.
					switch (DesignMethod)
					{
						case eMWDesignMethod.Simplified:
							if (ey != 0)
							{
								err.ErrType = eMWErrType.Question;
								err.TargetSite = eMWTargetSite.WallLoad;
								err.ErrNumber = eMWErrNumber.WallLoadInvalidEd;
								if (err.Raise())
								{
									ey = 0d;
								}
								else 
								{
									return false;
								}
							}
							break;
					}
					return true;
				default:
					err.ErrType = eMWErrType.Error;
					err.TargetSite = eMWTargetSite.WallLoad;
					err.ErrNumber = eMWErrNumber.WallLoadInvalidType;
					return false;
			}
		}

		/// <summary>
		/// Flag 0 applies the horizontal rules and Flag 1 the shear rules. Any other Flag returns
		/// false with err still cleared to NoErr.
		/// </summary>
		protected virtual bool OnVerify(eMWNorm Norm, CMWErr err, CMWWall w, int Flag)
		{
			err.ErrType = eMWErrType.NoErr;
			err.TargetSite = eMWTargetSite.NoError;
			err.ErrNumber = eMWErrNumber.NoMessage;
			if (Flag == 0) 
			{
				switch (Typ) 
				{
					case eMWLoadType.ContinuousLoad:
					case eMWLoadType.SingleLoad:
					case eMWLoadType.TrapezoidLoad:
						// Single and trapezoid loads need 0 ≤ a < w.h0; a equal to h0 fails here,
						// unlike the inclusive limits below.
						switch (Typ) 
						{
							case eMWLoadType.SingleLoad:
							case eMWLoadType.TrapezoidLoad:
								if (this.a < 0d) 
								{
									err.ErrType = eMWErrType.Error;
									err.TargetSite = eMWTargetSite.HorzLoad;
									err.ErrNumber = eMWErrNumber.HorzLoadInvalidMinA;
									return false;
								}
								if (w.h0 - a <= 0d) 
								{
									err.ErrType = eMWErrType.Error;
									err.TargetSite = eMWTargetSite.HorzLoad;
									err.ErrNumber = eMWErrNumber.HorzLoadInvalidMaxA;
									return false;
								}
								break;
						}
						// Trapezoid loads also need 0 ≤ l ≤ h0 and a + l ≤ h0; e.g. h0 2.5, a 1
						// and l 1.5 pass at exactly 2.5.
						if (Typ == eMWLoadType.TrapezoidLoad)
						{
							if (l < 0d) 
							{
								err.ErrType = eMWErrType.Error;
								err.TargetSite = eMWTargetSite.HorzLoad;
								err.ErrNumber = eMWErrNumber.HorzLoadInvalidMinL;
								return false;
							}
							if (w.h0 - l < 0d)
							{
								err.ErrType = eMWErrType.Error;
								err.TargetSite = eMWTargetSite.HorzLoad;
								err.ErrNumber = eMWErrNumber.HorzLoadInvalidMaxL;
								return false;
							}
						}
						if (Typ == eMWLoadType.TrapezoidLoad && w.h0 - (l + a) < 0d)
						{
							err.ErrType = eMWErrType.Error;
							err.TargetSite = eMWTargetSite.HorzLoad;
							err.ErrNumber = eMWErrNumber.HorzLoadInvalidMaxAL;
							return false;
						}
						return true;
					default:
						err.ErrType = eMWErrType.Error;
						err.TargetSite = eMWTargetSite.HorzLoad;
						err.ErrNumber = eMWErrNumber.HorzLoadInvalidType;
						return false;
				}
			}
			else if (Flag == 1)
			{
				switch (Typ) 
				{
					// A shear load must be a single load whose a is at or above w.h0.
					case eMWLoadType.SingleLoad:
						if (a < w.h0) 
						{
							err.ErrType = eMWErrType.Error;
							err.TargetSite = eMWTargetSite.ShearLoads;
							err.ErrNumber = eMWErrNumber.ShearLoadInvalidMinH;
							return false;
						}
						return true;
					default:
						err.ErrType = eMWErrType.Error;
						err.TargetSite = eMWTargetSite.ShearLoads;
						err.ErrNumber = eMWErrNumber.ShearLoadInvalidType;
						return false;
				}
			}
			return false;
		}
	}
}
