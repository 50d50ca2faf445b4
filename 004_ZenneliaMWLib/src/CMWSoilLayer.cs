/*
 * Holds the data of one soil layer as a COM-visible object: input values exposed through
 * IMWSoilLayer, paired coefficient results whose names end in i or k, and internal working values
 * such as the submerged flag, theta, sigmaV and pw. Library code stores coefficients through
 * Setei/Setek, keyed by eMWEPType, and reads them back through Getei/Getek, while calGamma picks
 * Gamma or Gammaw according to the submerged flag. Clone, Copy, Clear and Verify each forward to a
 * protected virtual method, so a subclass can extend them in one place. AsciiWrite emits one
 * MW_SOILLAYER text line and AsciiRead parses the same value order back, so the two must change
 * together.
 */
#region Using

using System.Windows.Forms;
using System.Runtime.InteropServices;
using System.IO;

using JALDERO.Forms;
using Zennelia.MWLib.Helper;
using Zennelia.MWLib.Interfaces;

#endregion

namespace Zennelia.MWLib
{
    #region CMWSoilLayer

    /// <summary>
    /// With ClassInterfaceType.None, COM clients get no generated class interface and reach the
    /// object only through the interfaces it implements, here IMWSoilLayer; the ProgId is the name
    /// COM clients use to create it.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("Zennelia.MWLib.CMWSoilLayer")]
    public class CMWSoilLayer : IMWSoilLayer
    {
        #region Private Attribs

        /// <summary>
        /// These seven values are working state; five are internal and are not written by
        /// AsciiWrite, so they survive only in memory and through Copy.
        /// </summary>
        bool m_isSubmerged;
        double m_delta;
        double m_theta;
        double m_sigmaVi;
        double m_sigmaVk;
        double m_pwi;
        double m_pwk;

        string m_Name;
        double m_Gamma;
        double m_Gammaw;
        double m_phi;
        double m_c;
        double m_xi;
        double m_xk;
        double m_eagi;
        double m_eagk;
        double m_eapi;
        double m_eapk;
        double m_eavi;
        double m_eavk;
        double m_eaci;
        double m_eack;
        double m_e0gi;
        double m_e0gk;
        double m_e0pi;
        double m_e0pk;
        double m_e0vi;
        double m_e0vk;
        double m_kagh;
        double m_kach;
        double m_kaph;
        double m_kavh;
        double m_k0gh;
        double m_k0ch;
        double m_k0ph;
        double m_k0vh;
        double m_kpgh;
        /// <summary>
        /// The fields below are plain doubles; none of the setters validate, so any value,
        /// including NaN or negative numbers, is stored as given.
        /// </summary>
        double m_egi;
        double m_egk;
        double m_epi;
        double m_epk;

        #endregion

        #region Construction

        /// <summary>
        /// Leaves every double at 0.0, the submerged flag false and Name null; Clear differs by
        /// setting Name to an empty string.
        /// </summary>
        public CMWSoilLayer()
        {
        }

        #endregion

        #region Public interface "IMWSoilLayer"

        /// <summary>
        /// Null until assigned on a new instance; AsciiWrite then prints empty quotes, because
        /// string.Format writes a null argument as an empty string.
        /// </summary>
        public string Name
        {
            get { return m_Name; }
            set { m_Name = value; }
        }

        public double Gamma
        {
            get { return m_Gamma; }
            set { m_Gamma = value; }
        }

        /// <summary>
        /// Read by calGamma instead of Gamma whenever the layer is marked submerged.
        /// </summary>
        public double Gammaw
        {
            get
            {
                return m_Gammaw;
            }
            set
            {
                m_Gammaw = value;
            }
        }

        public double phi
        {
            get { return m_phi; }
            set { m_phi = value; }
        }

        public double c
        {
            get { return m_c; }
            set { m_c = value; }
        }

        public double xi
        {
            get { return m_xi; }
            set { m_xi = value; }
        }

        public double xk
        {
            get { return m_xk; }
            set { m_xk = value; }
        }

        #endregion

        #region Public member MWLib

        /// <summary>
        /// Part of the text record written by AsciiWrite and read by AsciiRead, unlike the other
        /// members in this region.
        /// </summary>
        public double delta
        {
            get { return m_delta; }
            set { m_delta = value; }
        }

        /// <summary>
        /// The names ending in i and k come in pairs; Setei/Getei reach the i members and
        /// Setek/Getek the k members for the same eMWEPType.
        /// </summary>
        public double eagi
        {
            get { return m_eagi; }
            set { m_eagi = value; }
        }

        public double eagk
        {
            get { return m_eagk; }
            set { m_eagk = value; }
        }

        public double eapi
        {
            get { return m_eapi; }
            set { m_eapi = value; }
        }

        public double eapk
        {
            get { return m_eapk; }
            set { m_eapk = value; }
        }

        public double eavi
        {
            get { return m_eavi; }
            set { m_eavi = value; }
        }

        public double eavk
        {
            get { return m_eavk; }
            set { m_eavk = value; }
        }

        public double eaci
        {
            get { return m_eaci; }
            set { m_eaci = value; }
        }

        public double eack
        {
            get { return m_eack; }
            set { m_eack = value; }
        }

        public double e0gi
        {
            get { return m_e0gi; }
            set { m_e0gi = value; }
        }

        public double e0gk
        {
            get { return m_e0gk; }
            set { m_e0gk = value; }
        }

        public double e0pi
        {
            get { return m_e0pi; }
            set { m_e0pi = value; }
        }

        public double e0pk
        {
            get { return m_e0pk; }
            set { m_e0pk = value; }
        }

        public double e0vi
        {
            get { return m_e0vi; }
            set { m_e0vi = value; }
        }

        public double e0vk
        {
            get { return m_e0vk; }
            set { m_e0vk = value; }
        }

        /// <summary>
        /// The nine k...h values and the four e values after them have no eMWEPType mapping in
        /// Setei/Setek, so they are set only through these properties or Copy.
        /// </summary>
        public double kagh
        {
            get { return m_kagh; }
            set { m_kagh = value; }
        }

        public double kach
        {
            get { return m_kach; }
            set { m_kach = value; }
        }

        public double kaph
        {
            get { return m_kaph; }
            set { m_kaph = value; }
        }

        public double kavh
        {
            get { return m_kavh; }
            set { m_kavh = value; }
        }

        public double k0gh
        {
            get { return m_k0gh; }
            set { m_k0gh = value; }
        }

        public double k0ch
        {
            get { return m_k0ch; }
            set { m_k0ch = value; }
        }

        public double k0ph
        {
            get { return m_k0ph; }
            set { m_k0ph = value; }
        }

        public double k0vh
        {
            get { return m_k0vh; }
            set { m_k0vh = value; }
        }

        public double kpgh
        {
            get { return m_kpgh; }
            set { m_kpgh = value; }
        }

        public double egi
        {
            get { return m_egi; }
            set { m_egi = value; }
        }

        public double egk
        {
            get { return m_egk; }
            set { m_egk = value; }
        }

        public double epi
        {
            get { return m_epi; }
            set { m_epi = value; }
        }

        public double epk
        {
            get { return m_epk; }
            set { m_epk = value; }
        }

        #endregion

        #region Internal stuff

        /// <summary>
        /// Read-only and derived: returns Gammaw while isSubmerged is true, otherwise Gamma, so
        /// changing either flag or value changes the result on the next read.
        /// </summary>
        internal double calGamma
        {
            get
            {
                if (m_isSubmerged)
                {
                    return m_Gammaw;
                }
                else
                {
                    return m_Gamma;
                }
            }

        }

        internal double theta
        {
            get
            {
                return m_theta;
            }
            set
            {
                m_theta = value;
            }
        }

        internal bool isSubmerged
        {
            get
            {
                return m_isSubmerged;
            }
            set
            {
                m_isSubmerged = value;
            }
        }

        internal double sigmaVi
        {
            get
            {
                return m_sigmaVi;
            }
            set
            {
                m_sigmaVi = value;
            }
        }

        internal double sigmaVk
        {
            get
            {
                return m_sigmaVk;
            }
            set
            {
                m_sigmaVk = value;
            }
        }

        internal double pwi
        {
            get
            {
                return m_pwi;
            }
            set
            {
                m_pwi = value;
            }
        }

        internal double pwk
        {
            get
            {
                return m_pwk;
            }
            set
            {
                m_pwk = value;
            }
        }

        #endregion

        #region Public methods

        /// <summary>
        /// The new modifier hides any inherited member of the same name; callers holding this type
        /// get the virtual OnClone path.
        /// </summary>
        public new CMWSoilLayer Clone()
        {
            return this.OnClone();
        }

        /// <summary>
        /// Overwrites every field of sl and returns that same instance, not a new one.
        /// </summary>
        public CMWSoilLayer Copy(CMWSoilLayer sl)
        {
            return this.OnCopy(sl);
        }

        public new void Clear()
        {
            this.OnClear();
        }

        /// <summary>
        /// The base OnVerify accepts every layer, so this returns true unless a subclass overrides
        /// OnVerify.
        /// </summary>
        public bool Verify(CMWErr err)
        {
            return this.OnVerify(err);
        }

        #endregion

        #region Virtual methods

        /// <summary>
        /// The result is always a plain CMWSoilLayer; a subclass that must clone to its own type
        /// has to override this method.
        /// </summary>
        protected virtual CMWSoilLayer OnClone()
        {
            return this.OnCopy(new CMWSoilLayer());
        }

        /// <summary>
        /// Copies all 41 fields, including the internal working values, through the setters; every
        /// field is a double, a bool or an immutable string, so the copy shares nothing with the
        /// source afterwards. A null sl throws NullReferenceException on the first assignment.
        /// </summary>
        protected virtual CMWSoilLayer OnCopy(CMWSoilLayer sl)
        {
            sl.isSubmerged = this.m_isSubmerged;
            sl.delta = this.m_delta;
            sl.theta = this.m_theta;
            sl.sigmaVi = this.m_sigmaVi;
            sl.sigmaVk = this.m_sigmaVk;
            sl.pwi = this.m_pwi;
             sl.pwk = this.m_pwk;

            sl.Name = this.m_Name;
            sl.Gamma = this.m_Gamma;
            sl.Gammaw = this.m_Gammaw;
            sl.phi = this.m_phi;
            sl.c = this.m_c;
            sl.xi = this.m_xi;
            sl.xk = this.m_xk;
            sl.eagi = this.m_eagi;
            sl.eagk = this.m_eagk;
            sl.eapi = this.m_eapi;
            sl.eapk = this.m_eapk;
            sl.eavi = this.m_eavi;
            sl.eavk = this.m_eavk;
            sl.eaci = this.m_eaci;
            sl.eack = this.m_eack;
            sl.e0gi = this.m_e0gi;
            sl.e0gk = this.m_e0gk;
            sl.e0pi = this.m_e0pi;
            sl.e0pk = this.m_e0pk;
            sl.e0vi = this.m_e0vi;
            sl.e0vk = this.m_e0vk;
            sl.kagh = this.m_kagh;
            sl.kach = this.m_kach;
            sl.kaph = this.m_kaph;
            sl.kavh = this.m_kavh;
            sl.k0gh = this.m_k0gh;
            sl.k0ch = this.m_k0ch;
            sl.k0ph = this.m_k0ph;
            sl.k0vh = this.m_k0vh;
            sl.kpgh = this.m_kpgh;
            sl.egi = this.m_egi;
            sl.egk = this.m_egk;
            sl.epi = this.m_epi;
            sl.epk = this.m_epk;

            return sl;
        }

        /// <summary>
        /// Resets every field to zero or false and Name to an empty string, which differs from a
        /// fresh instance, whose Name is null.
        /// </summary>
        protected virtual void OnClear()
        {
            this.m_isSubmerged = false;
            this.m_delta = 0.0;
            this.m_theta = 0.0;
            this.m_sigmaVi = 0.0;
            this.m_sigmaVk = 0.0;
            this.m_pwi = 0.0;
            this.m_pwk = 0.0;

            this.m_Name = "";
            this.m_Gamma = 0.0;
            this.m_Gammaw = 0.0;
            this.m_phi = 0.0;
            this.m_c = 0.0;
            this.m_delta = 0.0;
            this.m_xi = 0.0;
            this.m_xk = 0.0;
            this.m_eagi = 0.0;
            this.m_eagk = 0.0;
            this.m_eapi = 0.0;
            this.m_eapk = 0.0;
            this.m_eavi = 0.0;
            this.m_eavk = 0.0;
            this.m_eaci = 0.0;
            this.m_eack = 0.0;
            this.m_e0gi = 0.0;
            this.m_e0gk = 0.0;
            this.m_e0pi = 0.0;
            this.m_e0pk = 0.0;
            this.m_e0vi = 0.0;
            this.m_e0vk = 0.0;
            this.m_kagh = 0.0;
            this.m_kach = 0.0;
            this.m_kaph = 0.0;
            this.m_kavh = 0.0;
            this.m_k0gh = 0.0;
            this.m_k0ch = 0.0;
            this.m_k0ph = 0.0;
            this.m_k0vh = 0.0;
            this.m_kpgh = 0.0;
            this.m_egi = 0.0;
            this.m_egk = 0.0;
            this.m_epi = 0.0;
            this.m_epk = 0.0;
        }

        /// <summary>
        /// Returns true without looking at err; overrides can add checks and report through err.
        /// </summary>
        protected virtual bool OnVerify(CMWErr err)
        {
            return true;
        }

        #endregion

        #region Internal interface

        /// <summary>
        /// Writes the ID and seven input values; the submerged flag, theta, sigmaV, pw and all
        /// coefficients are not written. Always returns true; an exception from the writer
        /// propagates.
        /// </summary>
        internal bool AsciiWrite(TextWriter tw, int ID)
        {
            // PadLeft pads only, never truncates: ID 7 becomes "  7", while ID 1234 stays "1234"
            // and widens the field.
            string sID = ID.ToString().PadLeft(3);

            string sGamma, sGammaw, sPhi, sCohesion, sDelta, sXik, sXaq;

            // Each value gets four decimals in the current culture and is right-aligned to ten
            // characters, e.g. 18.5 becomes "   18.5000"; longer values widen the field rather
            // than being cut.
            sGamma = Gamma.ToString("F4").PadLeft(10);
            sGammaw = Gammaw.ToString("F4").PadLeft(10);
            sPhi = phi.ToString("F4").PadLeft(10);
            sCohesion = c.ToString("F4").PadLeft(10);
            sDelta = delta.ToString("F4").PadLeft(10);
            sXik = xi.ToString("F4").PadLeft(10);
            sXaq = xk.ToString("F4").PadLeft(10);

            // The order here (ID, Gamma, Gammaw, phi, c, delta, xi, xk, name) is the same order
            // AsciiRead uses for vals[0] to vals[8]; changing one requires changing the other.
            tw.WriteLine(" MW_SOILLAYER {0} {1} {2} {3} {4} {5} {6} {7} '{8}'",
                sID, sGamma, sGammaw, sPhi, sCohesion, sDelta, sXik, sXaq, Name);

            return true;
        }

        /// <summary>
        /// Parses a line written by AsciiWrite; the ID is read into a local and not stored on the
        /// layer, so the caller keeps track of which layer the line belongs to.
        /// </summary>
        public bool AsciiRead(string line)
        {
            object[] vals = TextHelper.GetValues(line, 11);

            // These are unboxing casts, so each element must hold exactly a boxed int or double;
            // any other boxed type throws InvalidCastException and a null element throws
            // NullReferenceException, leaving the fields assigned so far already changed.
            int id = (int)vals[0];
            Gamma = (double)vals[1];
            Gammaw = (double)vals[2];
            phi = (double)vals[3];
            c = (double)vals[4];
            delta = (double)vals[5];
            xi = (double)vals[6];
            xk = (double)vals[7];
            // A missing name becomes an empty string, so a layer read back never has a null Name.
            Name = vals[8] != null ? vals[8].ToString() : "";
            return true;
        }

        /// <summary>
        /// Any eMWEPType value other than the seven handled cases reaches the default branch and
        /// changes nothing, without an error.
        /// </summary>
        internal void Setei(eMWEPType ETyp, double value)
        {
            // Erddruckbeiwert setzen (initial)
            switch (ETyp)
            {
                case eMWEPType.eag:
                    eagi = value;
                    break;
                case eMWEPType.eap:
                    eapi = value;
                    break;
                case eMWEPType.eav:
                    eavi = value;
                    break;
                case eMWEPType.eac:
                    eaci = value;
                    break;
                case eMWEPType.e0g:
                    e0gi = value;
                    break;
                case eMWEPType.e0p:
                    e0pi = value;
                    break;
                case eMWEPType.e0v:
                    e0vi = value;
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Mirrors Setei but writes the k members; an unhandled type is again ignored without an
        /// error.
        /// </summary>
        internal void Setek(eMWEPType ETyp, double value)
        {
            // Erddruckbeiwert setzen (endgültig)
            switch (ETyp)
            {
                case eMWEPType.eag:
                    eagk = value;
                    break;
                case eMWEPType.eap:
                    eapk = value;
                    break;
                case eMWEPType.eav:
                    eavk = value;
                    break;
                case eMWEPType.eac:
                    eack = value;
                    break;
                case eMWEPType.e0g:
                    e0gk = value;
                    break;
                case eMWEPType.e0p:
                    e0pk = value;
                    break;
                case eMWEPType.e0v:
                    e0vk = value;
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Returns 0 for any unhandled type, which looks the same as a coefficient that was stored
        /// as 0, so callers cannot tell the two apart from the result.
        /// </summary>
        internal double Getei(eMWEPType ETyp)
        {
            // Erddruckbeiwert abfragen (initial)
            switch (ETyp)
            {
                case eMWEPType.eag:
                    return eagi;

                case eMWEPType.eap:
                    return eapi;

                case eMWEPType.eav:
                    return eavi;

                case eMWEPType.eac:
                    return eaci;

                case eMWEPType.e0g:
                    return e0gi;

                case eMWEPType.e0p:
                    return e0pi;

                case eMWEPType.e0v:
                    return e0vi;

                default:
                    return 0;
            }
        }

        /// <summary>
        /// Mirrors Getei for the k members, with the same 0 result for an unhandled type.
        /// </summary>
        internal double Getek(eMWEPType ETyp)
        {
            // Erddruckbeiwert abfragen (endgültig)
            switch (ETyp)
            {
                case eMWEPType.eag:
                    return eagk;

                case eMWEPType.eap:
                    return eapk;

                case eMWEPType.eav:
                    return eavk;

                case eMWEPType.eac:
                    return eack;

                case eMWEPType.e0g:
                    return e0gk;

                case eMWEPType.e0p:
                    return e0pk;

                case eMWEPType.e0v:
                    return e0vk;

                default:
                    return 0;
            }
        }
        #endregion
    }
    #endregion
}
