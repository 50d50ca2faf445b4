/*
 * Represents a ceiling slab that rests on a wall from the left, the right or both sides, and holds
 * each side's geometry, support type and stiffness data. Instances are built through the
 * constructor chain or filled from a text line by AsciiRead, and written back by AsciiWrite.
 * Verify checks the data against a CMWWall and stops at the first rule that fails. SetFactors then
 * turns spans, section sizes and support types into load distribution factors on a CMWLoad. Clone,
 * Copy and Clear go through protected virtual On* methods, so derived types can extend them.
 */
using System;
using System.Text;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using System.IO;

using JALDERO.Forms;

using Zennelia.MWLib;
using Zennelia.MWLib.Calculation;
using Zennelia.MWLib.Helper;
using Zennelia.MWLib.Interfaces;


namespace Zennelia.MWLib
{
    /// <summary>
    /// Summary: Abbildung einer Decke
    /// </summary>
	
	[ComDefaultInterface(typeof(Zennelia.MWLib.Interfaces.IMWCeiling))]
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("Zennelia.MWLib.CMWCeiling")]

    public class CMWCeiling : IMWCeiling
    {
        #region Variablen

        private int m_Wall;

        // Grundinformationen
        private eMWCeilingSys m_Sys;
        private eMWCeilingType m_Typ;
        /// <summary>
        /// One elastic modulus serves both sides; SetFactors uses it for each side that IsLeft or
        /// IsRight reports as present.
        /// </summary>
        private double m_EMod;

        // linke Decke
        private PointXYZ m_P1_l;
        private PointXYZ m_P2_l;
        /// <summary>
        /// A single material ID for the whole ceiling; it is grouped with the left side but has no
        /// right-side counterpart.
        /// </summary>
        private int m_MatID;
        private int m_CrossID_l;
        private int m_BeamID_l;
        private double m_l0_l;
        private double m_b0_l;
        private double m_d0_l;
        private eMWCeilingSupportingType m_Supporting_l;
        /// <summary>
        /// Support length of the left side; Verify requires it to be above zero and no larger than
        /// the wall thickness when Sys is OnlyLeft.
        /// </summary>
        private double m_a0_l;

        // rechte Decke
        private PointXYZ m_P1_r;
        private PointXYZ m_P2_r;
        private int m_CrossID_r;
        private int m_BeamID_r;
        private double m_l0_r;
        private double m_b0_r;
        private double m_d0_r;
        private eMWCeilingSupportingType m_Supporting_r;
        private double m_a0_r;

        /// <summary>
        /// Created in the default constructor, so a new instance never starts with a null
        /// collection; OnCopy and OnClear leave it untouched.
        /// </summary>
        private CMWSupportingCollection m_SupportingConditions;

        private string m_Name;

        #endregion

        #region      Konstruktoren, Destruktoren

        /// <summary>
        /// Default-Konstruktor für den Typ CMWCeiling
        /// </summary>
        public CMWCeiling()
        {
            // Both sides default to RestrainedSupported rather than Undefined, so SetFactors has
            // valid stiffness coefficients even before the support types are set; the four points
            // are left at their default values.
            m_SupportingConditions = new CMWSupportingCollection();

            // Grundinformationen
            this.m_Sys = eMWCeilingSys.Undefined;
            this.m_Typ = eMWCeilingType.Undefined;
            this.m_EMod = 0D;
            
            // linke Decke
            this.m_MatID = 0;
            this.m_CrossID_l = 0;
            this.m_BeamID_l = 0;
            this.m_l0_l = 0D;
            this.m_b0_l = 0D;
            this.m_d0_l = 0D;
            this.m_a0_l = 0D;
            this.m_Supporting_l = eMWCeilingSupportingType.RestrainedSupported;

            // rechte Decke
            this.m_CrossID_r = 0;
            this.m_BeamID_r = 0;
            this.m_b0_r = 0D;
            this.m_d0_r = 0D;
            this.m_l0_r = 0D;
            this.m_a0_r = 0D;
            this.m_Supporting_r = eMWCeilingSupportingType.RestrainedSupported;
            
            this.m_Name = "";
        }

        /// <summary>
        /// Konstruktor für den Typ CMWCeiling
        /// </summary>
        public CMWCeiling(eMWCeilingSys Sys)
            : this()
        {
            // The overloads chain through this(), so every field first gets its default and then
            // only the given arguments are overwritten.
            this.m_Sys = Sys;
        }

        /// <summary>
        /// Konstruktor für den Typ CMWCeiling
        /// </summary>
        public CMWCeiling(eMWCeilingSys Sys, eMWCeilingType Typ)
            : this(Sys)
        {
            this.m_Typ = Typ;
        }

        /// <summary>
        /// Konstruktor für den Typ CMWCeiling
        /// </summary>
        public CMWCeiling(eMWCeilingSys Sys, eMWCeilingType Typ, double EMod)
            : this(Sys, Typ)
        {
            this.m_EMod = EMod;
        }

        #endregion

        #region Eigenschaften (intern)

        internal int MatID
        {
            get { return m_MatID; }
            set { m_MatID = value; }
        }

        internal PointXYZ P1_l
        {
            get { return this.m_P1_l; }
            set { this.m_P1_l = value; }
        }
        
        internal PointXYZ P2_l
        {
            get { return this.m_P2_l; }
            set { this.m_P2_l = value; }
        }

        internal int CrossID_l
        {
            get { return this.m_CrossID_l; }
            set { this.m_CrossID_l = value; }
        }
        
        internal int BeamID_l
        {
            get { return this.m_BeamID_l; }
            set { this.m_BeamID_l = value; }
        }
        
        internal PointXYZ P1_r
        {
            get { return this.m_P1_r; }
            set { this.m_P1_r = value; }
        }

        internal PointXYZ P2_r
        {
            get { return this.m_P2_r; }
            set { this.m_P2_r = value; }
        }

        internal int CrossID_r
        {
            get { return this.m_CrossID_r; }
            set { this.m_CrossID_r = value; }
        }

        internal int BeamID_r
        {
            get { return this.m_BeamID_r; }
            set { this.m_BeamID_r = value; }
        }

        internal int Wall
        {
            get { return this.m_Wall; }
            set { this.m_Wall = value; }
        }
        
        /// <summary>
        /// Not part of the COM interface; OnCopy does not carry it over, so a clone starts with the
        /// empty collection from its own constructor.
        /// </summary>
        internal CMWSupportingCollection SupportingConditions
        {
            get { return this.m_SupportingConditions; }
            set { this.m_SupportingConditions = value; }
        }

        #endregion

        #region Implementierung von der Schnittstelle IMWCeiling

        public eMWCeilingSys Sys
        {
            get { return m_Sys; }
            set { m_Sys = value; }
        }

        public eMWCeilingType Typ
        {
            get { return this.m_Typ; }
            set { this.m_Typ = value; }
        }

        public double EMod
        {
            get { return this.m_EMod; }
            set { this.m_EMod = value; }
        }

        /// <summary>
        /// Returns the larger of the two side thicknesses whatever Sys is, e.g. d0_l = 200 and d0_r
        /// = 0 give 200; AsciiRead sets both sides to the same thickness.
        /// </summary>
        public double d0
        {
            get 
            {
                return Math.Max(this.d0_l, this.d0_r);
            }
        }

        public string Name
        {
            get { return m_Name; }
            set { m_Name = value; }
        }

        /// <summary>
        /// True for OnlyLeft and LeftRight; Undefined and OnlyRight count as having no left side.
        /// </summary>
        public bool IsLeft
        {
            get
            {
                switch (this.m_Sys)
                {
                    case eMWCeilingSys.OnlyLeft:
                    case eMWCeilingSys.LeftRight:
                        return true;
                    default:
                        return false;
                }
            }
        }

        public double l0_l
        {
            get { return this.m_l0_l; }
            set { this.m_l0_l = value; }
        }

        public double b0_l
        {
            get { return this.m_b0_l; }
            set { this.m_b0_l = value; }
        }

        public double d0_l
        {
            get { return this.m_d0_l; }
            set { this.m_d0_l = value; }
        }

        public double a0_l
        {
            get { return this.m_a0_l; }
            set { this.m_a0_l = value; }
        }

        /// <summary>
        /// Derived from the left thickness and never stored, e.g. d0_l = 200 gives 200 * 25 *
        /// 0.000001 = 0.005; it is negative only when d0_l is negative.
        /// </summary>
        public double g0_l
        {
            get { return this.d0_l * 25 * 0.000001; }
        }

        public eMWCeilingSupportingType Supporting_l
        {
            get { return this.m_Supporting_l; }
            set { this.m_Supporting_l = value; }
        }

        /// <summary>
        /// True for OnlyRight and LeftRight, mirroring IsLeft.
        /// </summary>
        public bool IsRight
        {
            get
            {
                switch (this.m_Sys)
                {
                    case eMWCeilingSys.OnlyRight:
                    case eMWCeilingSys.LeftRight:
                        return true;
                    default:
                        return false;
                }
            }
        }

        public double l0_r
        {
            get { return this.m_l0_r; }
            set { this.m_l0_r = value; }
        }

        public double b0_r
        {
            get { return this.m_b0_r; }
            set { this.m_b0_r = value; }
        }

        public double d0_r
        {
            get { return this.m_d0_r; }
            set { this.m_d0_r = value; }
        }

        public double a0_r
        {
            get { return this.m_a0_r; }
            set { this.m_a0_r = value; }
        }

        /// <summary>
        /// Same derivation as g0_l but from d0_r.
        /// </summary>
        public double g0_r
        {
            get { return this.d0_r * 25 * 0.000001; }
        }

        public eMWCeilingSupportingType Supporting_r
        {
            get { return this.m_Supporting_r; }
            set { this.m_Supporting_r = value; }
        }

        /// <summary>
        /// Klonfunktion für den Typ CMWCeiling
        /// </summary>
        public CMWCeiling Clone()
		{
			// Delegates to OnClone, which copies into a new default instance, so overrides of
			// OnCopy also apply to clones.
			return this.OnClone();
		}

        /// <summary>
        /// Kopierfunktion für den Typ CMWCeiling
        /// </summary>
        /// <param name="c">Zielobjekt</param>
        public CMWCeiling Copy(CMWCeiling c)
		{
			// Copies this ceiling's fields into c and returns that same object, not a new one.
			return this.OnCopy(c);
		}

        /// <summary>
        /// Clear-Funktion für den Typ CMWCeiling
        /// </summary>
        public void Clear()
        {
            // Resets the ceiling fields through OnClear; Wall and SupportingConditions are kept.
            OnClear();
        }

        public bool Verify(CMWErr err, CMWWall w)
        {
            // Returns false on the first failed rule and leaves its code in err; err is always
            // overwritten, with NoErr on success.
            return OnVerify(err, w);
        }

        /// <summary>
        /// Writes side factors into CeilingLoad by solving two unit cases, one with load on the
        /// left span and one with load on the right span, using the stiffness of both sides at the
        /// shared support. Example with both sides RestrainedSupported, equal spans of 4 and equal
        /// stiffness: both cases give a sum of 2, so Fac_g_l = Fac_g_r = 2 / 4 = 0.5. With only the
        /// left side present and restrained, same span, the left factor comes out as 1.5 / 4 =
        /// 0.375.
        /// </summary>
        public void SetFactors(CMWLoad CeilingLoad)
        {
            double k_l1, k_l2, I_l, I_r, EI_l, EI_r, alphams, Q1, Q2, Q3, Q4, Q5, M_l;
            double l_l, l_r, E_l, E_r;

            // Spannweite und E-Modul nur für vorhandene Deckenseiten
            if (this.IsLeft)
            {
                // An absent side gets span 1 and modulus 0; the span keeps the later divisions by
                // l_l or l_r finite, and the zero modulus removes that side's stiffness.
                l_l = this.l0_l;
                E_l = this.EMod;
            }
            else
            {
                l_l = 1.0;
                E_l = 0.0;
            }
            if (this.IsRight)
            {
                l_r = this.l0_r;
                E_r = this.EMod;
            }
            else
            {
                l_r = 1.0;
                E_r = 0.0;
            }

            // Berechnung alpha für Momente am Auflager und Gelenkverdrehung
            switch (this.m_Supporting_l)
            {
                // Stiffness coefficient per support type: 3 for SimplySupported, 4 for
                // RestrainedSupported, 1.5 for Cantilever and 0 for any other value.
                case eMWCeilingSupportingType.SimplySupported:
                    k_l1 = 3.0;
                    break;
                case eMWCeilingSupportingType.RestrainedSupported:
                    k_l1 = 4.0;
                    break;
                case eMWCeilingSupportingType.Cantilever:
                    k_l1 = 1.5;
                    break;
                default:
                    k_l1 = 0.0;
                    break;
            }
            switch (this.m_Supporting_r)
            {
                case eMWCeilingSupportingType.SimplySupported:
                    k_l2 = 3.0;
                    break;
                case eMWCeilingSupportingType.RestrainedSupported:
                    k_l2 = 4.0;
                    break;
                case eMWCeilingSupportingType.Cantilever:
                    k_l2 = 1.5;
                    break;
                default:
                    k_l2 = 0.0;
                    break;
            }
            // Rectangular section moment of inertia b * d^3 / 12, e.g. b0 = 1000 and d0 = 200 give
            // 1000 * 8,000,000 / 12 ≈ 666,666,667.
            I_l = this.b0_l * Math.Pow(this.d0_l, 3) / 12;
            I_r = this.b0_r * Math.Pow(this.d0_r, 3) / 12;

            // A cantilever side adds no rotational stiffness; if both sides end up with zero
            // stiffness, the later division by EI_l + EI_r gives infinity or NaN under double
            // arithmetic rather than an exception.
            if (this.m_Supporting_l == eMWCeilingSupportingType.Cantilever)
            {
                EI_l = 0;
            }
            else
            {
                EI_l = k_l1 * E_l * I_l / l_l;
            }
            if (this.m_Supporting_r == eMWCeilingSupportingType.Cantilever)
            {
                EI_r = 0;
            }
            else
            {
                EI_r = k_l2 * E_r * I_r / l_r;
            }

            // First case, load on the left span; for k = 4 and span 4, Q1 = -16 / 12 = -4/3.
            Q1 = -1 * Math.Pow(l_l, 2) / (4 * (k_l1 - 1));
            Q2 = 0;
            // Splits the moment by the share of stiffness; with equal EI on both sides Q4 becomes
            // half of Q1, e.g. -4/3 gives -2/3, and with only the left side present Q4 becomes 0.
            alphams = (Q2 + Q1) / (EI_l + EI_r);
            Q4 = Q1 - alphams * EI_l;
            Q3 = 0;
            Q5 = 0;
            // Far-end terms only exist for restrained sides; for the loaded left span the span
            // term l_l^2 / 8 is added here.
            if (this.Supporting_l == eMWCeilingSupportingType.RestrainedSupported)
            {
                Q3 = -Q4 / 2 - Math.Pow(l_l, 2) / 8;
            }
            if (this.Supporting_r == eMWCeilingSupportingType.RestrainedSupported)
            {
                Q5 = Q4 / 2;
            }
            // Sum kept for the left factor; in the equal-span example it is 2 + (-1)/4 - (-1)/4 =
            // 2.
            M_l = l_l / 2 + (Q3 - Q4) / l_l - (Q4 + Q5) / l_r; // Zwischenspeicher Summe Momente

            // Second case, load on the right span, with the signs mirrored; Q1 and Q2 swap roles
            // and Q2 is reused below to hold the sum.
            Q1 = 0;
            Q2 = 1 * Math.Pow(l_r, 2) / (4 * (k_l2 - 1));
            alphams = (Q2 + Q1) / (EI_l + EI_r);
            Q4 = Q1 - alphams * EI_l;
            Q3 = 0;
            Q5 = 0;
            if (this.Supporting_l == eMWCeilingSupportingType.RestrainedSupported)
            {
                Q3 = -Q4 / 2;
            }
            if (this.Supporting_r == eMWCeilingSupportingType.RestrainedSupported)
            {
                // The span term l_r^2 / 8 now belongs to the loaded right side instead of the
                // left.
                Q5 = -Q4 / 2 - Math.Pow(l_r, 2) / 8;
            }
            // Q2 is overwritten with the right-case sum; in the equal-span example it is 1/4 - 1/4
            // + 2 = 2.
            Q2 = (Q3 - Q4) / l_l + (-Q4 + Q5) / l_r + l_r / 2; // Zwischenspeicher

            // Each factor is its sum divided by that side's span, and the live-load factor is set
            // equal to the dead-load factor on each side.
            CeilingLoad.Fac_g_l =  M_l / l_l;
            CeilingLoad.Fac_q_l = CeilingLoad.Fac_g_l;
            CeilingLoad.Fac_g_r =  Q2 / l_r;
            CeilingLoad.Fac_q_r = CeilingLoad.Fac_g_r;
        }
        #endregion

        #region Virtuelle (overridable) Prozeduren des Typs CMWCeiling

        /// <summary>
        /// Overridable Klonfunktion für den Typ CMWCeiling
        /// </summary>
        protected virtual CMWCeiling OnClone()
		{
			// A fresh default instance is filled by OnCopy, so its SupportingConditions is a new
			// empty collection.
			return this.OnCopy(new CMWCeiling());
		}

        /// <summary>
        /// Overridable Kopierfunktion für den Typ CMWCeiling
        /// </summary>
        /// <param name="c">Zielobjekt</param>
        protected virtual CMWCeiling OnCopy(CMWCeiling c)
		{
			// Grundinformationen
			c.Sys = this.m_Sys;
			// Writes through the properties of c, so any overridden setters of a derived target
			// run; Wall and SupportingConditions are not copied.
			c.Typ = this.m_Typ;
			c.EMod = this.m_EMod;

			// linke Decke
			c.MatID = this.m_MatID;
			c.P1_l = this.m_P1_l;
			c.P2_l = this.m_P2_l;
			c.CrossID_l = this.m_CrossID_l;
			c.BeamID_l = this.m_BeamID_l;
			c.l0_l = this.m_l0_l;
			c.b0_l = this.m_b0_l;
			c.d0_l = this.m_d0_l;
            c.a0_l = this.m_a0_l;
            c.Supporting_l = this.m_Supporting_l;
			
			// rechte Decke
			c.P1_r = this.m_P1_r;
			c.P2_r = this.m_P2_r;
			c.CrossID_r = this.m_CrossID_r;
			c.BeamID_r = this.m_BeamID_r;
			c.l0_r = this.m_l0_r;
			c.b0_r = this.m_b0_r;
			c.d0_r = this.m_d0_r;
            c.a0_r = this.m_a0_r;
            c.Supporting_r = this.m_Supporting_r;

            // Points are assigned as values of type PointXYZ; whether they are shared depends on
            // whether that type is a struct or a class.
            c.Name = this.m_Name;

			return c;
		}

		/// <summary>
		/// Overridable Clear-Funktion für den Typ CMWCeiling
		/// </summary>
		protected virtual void OnClear()
        {
            // Grundinformationen
            this.m_Sys = eMWCeilingSys.Undefined;
            // Restores the same values as the default constructor, including RestrainedSupported
            // on both sides; the point coordinates are zeroed field by field, and m_Wall is not
            // reset.
            this.m_Typ = eMWCeilingType.Undefined;
            this.m_EMod = 0D;

            // linke Decke
            this.m_MatID = 0;
            this.m_P1_l.X = 0D;
		    this.m_P1_l.Y = 0D;
		    this.m_P1_l.Z = 0D;
		    this.m_P2_l.X = 0D;
		    this.m_P2_l.Y = 0D;
		    this.m_P2_l.Z = 0D;
            this.m_CrossID_l = 0;
            this.m_BeamID_l = 0;
            this.m_l0_l = 0D;
            this.m_b0_l = 0D;
            this.m_d0_l = 0D;
            this.m_a0_l = 0D;
            this.m_Supporting_l = eMWCeilingSupportingType.RestrainedSupported;

            // rechte Decke
            this.m_P1_r.X = 0D;
            this.m_P1_r.Y = 0D;
            this.m_P1_r.Z = 0D;
            this.m_P2_r.X = 0D;
            this.m_P2_r.Y = 0D;
            this.m_P2_r.Z = 0D;
            this.m_CrossID_r = 0;
            this.m_BeamID_r = 0;
            this.m_b0_r = 0D;
            this.m_d0_r = 0D;
            this.m_l0_r = 0D;
            this.m_a0_r = 0D;
            this.m_Supporting_r = eMWCeilingSupportingType.RestrainedSupported;

            this.m_Name = "";
        }

        /// <summary>
        /// Overridable Verify-Funktion für den Typ CMWCeiling
        /// </summary>
        protected virtual bool OnVerify(CMWErr err, CMWWall w)
        {
            // The success state is written first, so a true result always leaves err at NoErr.
            err.ErrType = eMWErrType.NoErr;
            err.TargetSite = eMWTargetSite.NoError;
            err.ErrNumber = eMWErrNumber.NoMessage;

            // 8001 (801) Die Deckenkonstruktion ist nicht gültig
            if (this.Sys == eMWCeilingSys.Undefined)
            {
                // Sys and Typ are checked before anything else, so later checks can rely on a
                // defined system.
                err.ErrType = eMWErrType.Error;
                err.TargetSite = eMWTargetSite.Ceiling;
                err.ErrNumber = eMWErrNumber.CeilingInvalidSys;
                return false;
            }

            // 8002 (802) Der Deckentyp ist nicht gültig
            if (this.Typ == eMWCeilingType.Undefined)
            {
                err.ErrType = eMWErrType.Error;
                err.TargetSite = eMWTargetSite.Ceiling;
                err.ErrNumber = eMWErrNumber.CeilingInvalidType;
                return false;
            }

            // linke Decke
            switch (this.Sys)
            {
                // Support length minimum and maximum are checked only for single-sided systems;
                // LeftRight skips them, which matches AsciiRead setting both lengths to 0 for that
                // case.
                case eMWCeilingSys.OnlyLeft:
                    // 8003 (803) Das minimale Auflagermaß ist in der linken Decke nicht gültig
                    if (this.a0_l <= 0)
                    {
                        err.ErrType = eMWErrType.Error;
                        err.TargetSite = eMWTargetSite.Ceiling;
                        err.ErrNumber = eMWErrNumber.CeilingInvalidMinali;
                        return false;
                    }
                    break;
                case eMWCeilingSys.OnlyRight:
                    // 8008 (808) Das minimale Auflagermaß ist in der rechten Decke nicht gültig
                    if (this.a0_r <= 0)
                    {
                        err.ErrType = eMWErrType.Error;
                        err.TargetSite = eMWTargetSite.Ceiling;
                        err.ErrNumber = eMWErrNumber.CeilingInvalidMinare;
                        return false;
                    }
                    break;
            }
            switch (this.Sys)
            {
                case eMWCeilingSys.OnlyLeft:
                    // 8005 (805) Das maximale Auflagermaß ist in der linken Decke nicht gültig
                    if (w.d0 < this.a0_l)
                    {
                        err.ErrType = eMWErrType.Error;
                        err.TargetSite = eMWTargetSite.Ceiling;
                        err.ErrNumber = eMWErrNumber.CeilingInvalidMaxali;
                        return false;
                    }
                    break;
                case eMWCeilingSys.OnlyRight:
                    // 8009 (809) Das maximale Auflagermaß ist in der rechten Decke nicht gültig
                    if (w.d0 < this.a0_r)
                    {
                        err.ErrType = eMWErrType.Error;
                        err.TargetSite = eMWTargetSite.Ceiling;
                        err.ErrNumber = eMWErrNumber.CeilingInvalidMaxare;
                        return false;
                    }
                    break;
            }

            // 8004 (804) Die Mindestdeckendicke ist in der linken Decke nicht gültig
            if (this.IsLeft && (this.d0_l <= 1.0))
            {
                // A present side needs a thickness above 1.0; exactly 1.0 is rejected.
                err.ErrType = eMWErrType.Error;
                err.TargetSite = eMWTargetSite.Ceiling;
                err.ErrNumber = eMWErrNumber.CeilingInvalidMindli;
                return false;
            }
            
            // 8010 (810) Die Mindestdeckendicke ist in der rechten Decke nicht gültig
            if (this.IsRight && (this.d0_r <= 1.0))
            {
                err.ErrType = eMWErrType.Error;
                err.TargetSite = eMWTargetSite.Ceiling;
                err.ErrNumber = eMWErrNumber.CeilingInvalidMindre;
                return false;
            }

            // 8025 (825) Der Deckensystem "gemeinsame Rissbildung" kann nur mit einheitlicher Deckendicke gewählt werden
            switch (this.Sys)
            {
                case eMWCeilingSys.LeftRight:
                    // For LeftRight both thicknesses must match within 0.000001, since the system
                    // treats the two sides as one slab.
                    if (Math.Abs(this.d0_l - this.d0_r) >= 0.000001)
                    {
                        err.ErrType = eMWErrType.Error;
                        err.TargetSite = eMWTargetSite.Ceiling;
                        err.ErrNumber = eMWErrNumber.CeilingDiffOfThickness;
                        return false;
                    }
                    break;
            }

            // 8006 (806) Das Achsmaß ist in der linken Decke nicht gültig
            if (this.IsLeft && (0 > this.b0_l - w.l0))
            {
                // The side width b0 must be at least the wall length w.l0; equality passes.
                err.ErrType = eMWErrType.Error;
                err.TargetSite = eMWTargetSite.Ceiling;
                err.ErrNumber = eMWErrNumber.CeilingInvalidMinbli;
                return false;
            }

            // 8012 (812) Das Achsmaß ist in der rechten Decke nicht gültig
            if (this.IsRight && (0 > this.b0_r - w.l0))
            {
                err.ErrType = eMWErrType.Error;
                err.TargetSite = eMWTargetSite.Ceiling;
                err.ErrNumber = eMWErrNumber.CeilingInvalidMinbre;
                return false;
            }

            // 8007 (807) Die Mindest-Deckenlänge ist in der linken Decke nicht gültig
            if (this.IsLeft)
            {
                // A cantilever needs a span greater than one wall thickness, other support types
                // need more than two, e.g. with w.d0 = 240 a simply supported span of 480 fails
                // and 481 passes.
                switch (this.Supporting_l)
                {
                    case eMWCeilingSupportingType.Cantilever:
                        if (0 >= this.l0_l - w.d0)
                        {
                            err.ErrType = eMWErrType.Error;
                            err.TargetSite = eMWTargetSite.Ceiling;
                            err.ErrNumber = eMWErrNumber.CeilingInvalidMinlliCant;
                            return false;
                        }
                        break;
                    default:
                        if (0 >= (this.l0_l - (2 * w.d0)))
                        {
                            err.ErrType = eMWErrType.Error;
                            err.TargetSite = eMWTargetSite.Ceiling;
                            err.ErrNumber = eMWErrNumber.CeilingInvalidMinlliOrd;
                            return false;
                        }
                        break;
                }
            }
           
            // 8013 (813) Die Mindest-Deckenlänge ist in der rechten Decke nicht gültig
            if (this.IsRight)
            {
                switch (this.Supporting_r)
                {
                    case eMWCeilingSupportingType.Cantilever:
                        if (0 >= this.l0_r - w.d0)
                        {
                            err.ErrType = eMWErrType.Error;
                            err.TargetSite = eMWTargetSite.Ceiling;
                            err.ErrNumber = eMWErrNumber.CeilingInvalidMinlreCant;
                            return false;
                        }
                        break;
                    default:
                        if (0 >= (this.l0_r - (2 * w.d0)))
                        {
                            err.ErrType = eMWErrType.Error;
                            err.TargetSite = eMWTargetSite.Ceiling;
                            err.ErrNumber = eMWErrNumber.CeilingInvalidMinlreOrd;
                            return false;
                        }
                        break;
                }
            }

            // 8014 (814) Einspannung ist in der linken Decke nicht möglich
            if ((this.m_Sys == eMWCeilingSys.OnlyLeft) &
                (this.Supporting_l == eMWCeilingSupportingType.Cantilever))
            {
                // A cantilever alone on one side is rejected, but only after the span length
                // check, so a short single-sided cantilever reports the length code instead.
                err.ErrType = eMWErrType.Error;
                err.TargetSite = eMWTargetSite.Ceiling;
                err.ErrNumber = eMWErrNumber.CeilingInvalidSupportli;
                return false;
            }

            // 8015 (815) Einspannung ist in der rechten Decke nicht möglich
            if ((this.m_Sys == eMWCeilingSys.OnlyRight) &
                (this.Supporting_r == eMWCeilingSupportingType.Cantilever))
            {
                err.ErrType = eMWErrType.Error;
                err.TargetSite = eMWTargetSite.Ceiling;
                err.ErrNumber = eMWErrNumber.CeilingInvalidSupportre;
                return false;
            }

            // 8026 bzw. 8027 Deckeneigengewicht
            if (this.IsLeft && this.g0_l < 0)
            {
                // Follows from the thickness; reaching this check needs d0 above 1.0, so g0 is
                // positive by then.
                err.ErrType = eMWErrType.Error;
                err.TargetSite = eMWTargetSite.Ceiling;
                err.ErrNumber = eMWErrNumber.CeilingInvalidgzli;
                return false;
            }
            if (this.IsRight && this.g0_r < 0)
            {
                err.ErrType = eMWErrType.Error;
                err.TargetSite = eMWTargetSite.Ceiling;
                err.ErrNumber = eMWErrNumber.CeilingInvalidgzre;
                return false;
            }
            
            // All checks passed; err still holds the NoErr values set at the start.
            return true;
        }

        #endregion

        #region Ascii Interface

        /// <summary>
        /// Writes one fixed-width MW_CEILING_PARAM line with twelve fields; ID fills both the first
        /// and the last field.
        /// </summary>
        internal bool AsciiWrite(TextWriter tw, int ID)
        {
            string id, type, emod, l3, d0, l5, l6, l7, l8, l9, l10, pnr;

            id = ID.ToString().PadLeft(2);
            type = ((int)this.Typ).ToString().PadLeft(3);
            // Number formats use the current culture, so decimal separators follow the machine's
            // settings.
            emod = this.EMod.ToString("F1").PadLeft(10);

            // Fields 6 to 8 carry the left span, width and support type and fields 9 to 11 the
            // right ones; a missing side is written as zeros, which AsciiRead uses to recover Sys.
            switch (this.Sys)
            {
                case eMWCeilingSys.OnlyLeft:
                    l3 = this.a0_l.ToString("F4").PadLeft(10);
                    d0 = this.d0_l.ToString("F4").PadLeft(10);
                    l5 = this.l0_l.ToString("F4").PadLeft(10);
                    l6 = this.b0_l.ToString("F4").PadLeft(10);
                    l7 = ((int)this.Supporting_l).ToString().PadLeft(5);
                    l8 = (0).ToString("F4").PadLeft(10);
                    l9 = (0).ToString("F4").PadLeft(10);
                    l10 = (0).ToString().PadLeft(5);

                    break;
                case eMWCeilingSys.OnlyRight:
                    l3 = this.a0_r.ToString("F4").PadLeft(10);
                    d0 = this.d0_r.ToString("F4").PadLeft(10);
                    l5 = (0).ToString("F4").PadLeft(10);
                    l6 = (0).ToString("F4").PadLeft(10);
                    l7 = (0).ToString().PadLeft(5);
                    l8 = (this.l0_r).ToString("F4").PadLeft(10);
                    l9 = this.b0_r.ToString("F4").PadLeft(10);
                    l10 = ((int)this.Supporting_r).ToString().PadLeft(5);

                    break;
                default:
                    // Covers LeftRight and also Undefined; the support length is written as 0 and
                    // only the left thickness is written, as both sides share it for LeftRight.
                    l3 = (0).ToString("F4").PadLeft(10);
                    d0 = this.d0_l.ToString("F4").PadLeft(10);
                    l5 = this.l0_l.ToString("F4").PadLeft(10);
                    l6 = this.b0_l.ToString("F4").PadLeft(10);
                    l7 = ((int)this.Supporting_l).ToString().PadLeft(5);
                    l8 = (this.l0_r).ToString("F4").PadLeft(10);
                    l9 = this.b0_r.ToString("F4").PadLeft(10);
                    l10 = ((int)this.Supporting_r).ToString().PadLeft(5);

                    break;
            }

            pnr = ID.ToString().PadLeft(5);

            tw.WriteLine(" MW_CEILING_PARAM {0} {1} {2} {3} {4} {5} {6} {7} {8} {9} {10} {11}",
                id, type, emod, l3, d0, l5, l6, l7, l8, l9, l10, pnr);

            return true;
        }

        internal bool AsciiRead(string line)
        {
            // Expects twelve values in the order written by AsciiWrite; each cast below throws if
            // the parsed value does not have the matching boxed type.
            object[] varray = Zennelia.MWLib.Helper.TextHelper.GetValues(line, 12);

            // The ID is parsed but not stored on the ceiling.
            int ID = (int)varray[0];
            this.Typ = (eMWCeilingType)varray[1];
            this.EMod = (double)varray[2];

            double l3 = (double)varray[3];
            double d0 = (double)varray[4];
            double l5 = (double)varray[5];
            double l6 = (double)varray[6];
            eMWCeilingSupportingType l7 = (eMWCeilingSupportingType)varray[7];
            double l8 = (double)varray[8];
            double l9 = (double)varray[9];
            eMWCeilingSupportingType l10 = (eMWCeilingSupportingType)varray[10];

            // Sys is derived from which sides have a positive span and width, e.g. l5 = 4000, l6 =
            // 1000, l8 = 0 gives OnlyLeft; if neither side has both values positive, none of the
            // branches runs and Sys and the support lengths stay unchanged.
            if ((0 < l5) & (0 < l6) & ((0 < l8) & (0 < l9)))
            {
                this.Sys = eMWCeilingSys.LeftRight;
                this.a0_l = 0;
                this.a0_r = 0;
            }
            else if ((0 < l5) & (0 < l6) & !((0 < l8) & (0 < l9)))
            {
                this.Sys = eMWCeilingSys.OnlyLeft;
                this.a0_l = l3;
                this.a0_r = 0;
            }
            else if (!((0 < l5) & (0 < l6)) & ((0 < l8) & (0 < l9)))
            {
                this.Sys = eMWCeilingSys.OnlyRight;
                this.a0_l = 0;
                this.a0_r = l3;
            }
            // Both sides receive the single thickness value, and the side values are set even for
            // a side that is not present.
            this.d0_l = d0;
            this.l0_l = l5;
            this.b0_l = l6;
            this.Supporting_l = l7;
            this.d0_r = d0;
            this.l0_r = l8;
            this.b0_r = l9;
            this.Supporting_r = l10;

            // The name comes from the last field, which AsciiWrite fills with the padded ID; a
            // null value gives an empty name.
            this.Name = varray[11] != null ? varray[11].ToString() : "";

            return true;
        }

        #endregion
    }
}
