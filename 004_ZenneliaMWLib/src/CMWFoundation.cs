/*
 * Stores a foundation's type and three dimensions and moves them to and from one tagged text line.
 * The public Clone, Copy, Clear and Verify each delegate to a protected virtual On... hook, so a
 * subclass changes their behaviour by overriding the hooks. Unless overridden, OnClone builds a
 * plain CMWFoundation and fills it through OnCopy. The base OnVerify accepts every state.
 */
using System;
using System.Text;
using Zennelia.MWLib.Interfaces;
using System.IO;
using System.Runtime.InteropServices;

namespace Zennelia.MWLib
{
    [ProgId("Zennelia.MWLib.CMWFoundation"), ClassInterface(ClassInterfaceType.None)]
    public class CMWFoundation : IMWFoundation
    {
        private eMWFoundationType m_FoundationType;
        private Double m_h0;
        private Double m_b0;
        private Double m_dp;

        #region IMWFoundation Members

        public eMWFoundationType FoundationType
        {
            get { return m_FoundationType; }
            set { m_FoundationType = value; }
        }

        public Double h0
        {
            get { return m_h0; }
            set { m_h0 = value; }
        }

        public Double b0
        {
            get { return m_b0; }
            set { m_b0 = value; }
        }

        public Double dp
        {
            get { return m_dp; }
            set { m_dp = value; }
        }

        public CMWFoundation Clone()
        {
            return this.OnClone();
        }

        public CMWFoundation Copy(CMWFoundation sl)
        {
            return this.OnCopy(sl);
        }

        public void Clear()
        {
            this.OnClear();
        }

        public bool Verify(CMWErr err)
        {
            return this.OnVerify(err);
        }

        #endregion

        #region Overridable

        protected virtual CMWFoundation OnClone()
        {
            return this.OnCopy(new CMWFoundation());
        }

        /// <summary>
        /// Copies the four stored values into f and returns f itself. Any other state of f stays as
        /// it was.
        /// </summary>
        protected virtual CMWFoundation OnCopy(CMWFoundation f)
        {
            f.FoundationType = m_FoundationType;
            f.h0 = m_h0;
            f.b0 = m_b0;
            f.dp = m_dp;
            return f;
        }

        /// <summary>
        /// Resets the foundation to eMWFoundationType.Undefined and sets all three dimensions to 0.
        /// </summary>
        protected virtual void OnClear()
        {
            m_FoundationType = eMWFoundationType.Undefined;
            m_h0 = 0;
            m_b0 = 0;
            m_dp = 0;
        }

        protected virtual Boolean OnVerify(CMWErr err)
        {
            return true;
        }

        #endregion

        #region Private Members
        #region Ascii IO

        /// <summary>
        /// Writes an '@' header, then one data line: the type as an integer right-aligned in width
        /// 3, and h0, b0 and dp with four decimals in width 10. For example, type 1 with h0 = 0.5
        /// starts "  1     0.5000". The decimal separator comes from the current thread culture.
        /// The four-decimal form is what lets AsciiRead unbox the dimensions as Double.
        /// </summary>
        internal bool AsciiWrite(TextWriter tw)
        {
            // Header
            tw.WriteLine("@MW_FOUNDATION - Fundament");
            tw.WriteLine("@-------------------------------------------------------------------------------------------------------------");
            tw.WriteLine("@Typ      : Gründungsart");
            tw.WriteLine("@         : {0:F0}= Streifenfudmant", 1);
            tw.WriteLine("@         : {0:F0}= Randstreifenfudmant", 2);
            tw.WriteLine("@         : {0:F0}= Bodenplatte", 3);
            tw.WriteLine("@h0       : Fundamenthöhe");
            tw.WriteLine("@h0       : Fundamentbreite");
            tw.WriteLine("@dp       : Dicke Bodenplatte");
            tw.WriteLine("@-------------------------------------------------------------------------------------------------------------");
            tw.WriteLine("@MW_FOUNDATION        Typ         H0         b0         dp");
       
            // Body
            
            tw.WriteLine(" MW_FOUNDATION {0} {1} {2} {3}",
                        ((Int32)FoundationType).ToString("D0").PadLeft(3),
                        this.h0.ToString("F4").PadLeft(10),
                        this.b0.ToString("F4").PadLeft(10),
                        this.dp.ToString("F4").PadLeft(10));

            // Footer
            tw.WriteLine("");

            return true;
        }

        /// <summary>
        /// Needs at least four tokens. Values[1..3] are unboxed straight to Double, which succeeds
        /// only when GetValue returned a Double, meaning the token was not a valid Int32. A token
        /// like "0.5000" meets this, but a bare "1" comes back boxed as Int32 and the cast throws.
        /// Missing tokens leave null entries, and unboxing null also throws.
        /// </summary>
        public Boolean AsciiRead(string line)
        {
            Object[] Values = Zennelia.MWLib.Helper.TextHelper.GetValues(line, 4);
            FoundationType = (eMWFoundationType)Values[0];
            this.h0 = (Double)Values[1];
            this.b0 = (Double)Values[2];
            this.dp = (Double)Values[3];
            return true;
        }
        #endregion
        #endregion
    }
}
