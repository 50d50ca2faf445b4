/*
 * Holds one support: its point, an ID and six values u, v, w, thetax, thetay and thetaz, with
 * member-wise Clone, Copy and Clear and a range check in Verify. Clone copies into a freshly
 * cleared instance, so the result matches the source field for field. AsciiWrite and AsciiRead
 * forward to virtual hooks that return true without touching the file, leaving subclasses to
 * supply file handling.
 */
namespace Zennelia.MWLib
{
    using Zennelia.MWLib.Calculation;

    internal class CMWSupporting
    {
        private int m_ID;
        private PointXYZ m_Point;
        private double m_u;
        private double m_v;
        private double m_w;
        private double m_thetax;
        private double m_thetay;
        private double m_thetaz;

        /// <summary>
        /// Clear zeroes the ID and the six values but leaves Point at its default.
        /// </summary>
        public CMWSupporting()
        {
            this.Clear();
        }

        /// <summary>
        /// Clear is not called here; the numeric fields start at zero from their language defaults.
        /// </summary>
        public CMWSupporting(PointXYZ p)
        {
            this.Point = p;
        }

        public CMWSupporting(PointXYZ p, double u, double v, double w, double thetax, double thetay, double thetaz) : this(p)
        {
            this.m_u = u;
            this.m_v = v;
            this.m_w = w;
            this.m_thetax = thetax;
            this.m_thetay = thetay;
            this.m_thetaz = thetaz;
        }

        public CMWSupporting Clone()
        {
            return this.Copy(new CMWSupporting());
        }

        /// <summary>
        /// Copies field by field into sc and returns it, so a caller can refill an existing
        /// instance; Point is assigned as is.
        /// </summary>
        public CMWSupporting Copy(CMWSupporting sc)
        {
            sc.ID = this.m_ID;
            sc.Point = this.m_Point;
            sc.u = this.m_u;
            sc.v = this.m_v;
            sc.w = this.m_w;
            sc.thetax = this.m_thetax;
            sc.thetay = this.m_thetay;
            sc.thetaz = this.m_thetaz;
            return sc;
        }

        /// <summary>
        /// Point keeps its value, so a cleared support still refers to the same location.
        /// </summary>
        public void Clear()
        {
            this.m_ID = 0;
            this.m_u = 0.0;
            this.m_v = 0.0;
            this.m_w = 0.0;
            this.m_thetax = 0.0;
            this.m_thetay = 0.0;
            this.m_thetaz = 0.0;
        }

        /// <summary>
        /// Each of the six values must be 0, exactly -1, or positive; the checks run in pairs and
        /// stop at the first failure. For example, u = 2.5 passes, u = -1.0 passes and u = -0.5
        /// fails. NaN also fails, because every comparison with it is false.
        /// </summary>
        public bool Verify(CMWErr err)
        {
            if ((!((this.u == 0.0) || (this.u == -1.0) || (0.0 < this.u))) || (!((this.v == 0.0) || (this.v == -1.0) || (0.0 < this.v))))
            {
                return false;
            }
            if ((!((this.w == 0.0) || (this.w == -1.0) || (0.0 < this.w))) || (!((this.thetax == 0.0) || (this.thetax == -1.0) || (0.0 < this.thetax))))
            {
                return false;
            }
            if ((!((this.thetay == 0.0) || (this.thetay == -1.0) || (0.0 < this.thetay))) || (!((this.thetaz == 0.0) || (this.thetaz == -1.0) || (0.0 < this.thetaz))))
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Returns whatever OnAsciiWrite returns; the base hook does no I/O.
        /// </summary>
        public bool AsciiWrite(string FileName)
        {
            return this.OnAsciiWrite(FileName);
        }

        public bool AsciiRead(string FileName)
        {
            return this.OnAsciiRead(FileName);
        }

        protected virtual CMWSupporting OnClone()
        {
            return this.Copy(new CMWSupporting());
        }

        protected virtual CMWSupporting OnCopy(CMWSupporting sc)
        {
            sc.ID = this.m_ID;
            sc.Point = this.m_Point;
            sc.u = this.m_u;
            sc.v = this.m_v;
            sc.w = this.m_w;
            sc.thetax = this.m_thetax;
            sc.thetay = this.m_thetay;
            sc.thetaz = this.m_thetaz;
            return sc;
        }

        protected virtual void OnClear()
        {
            this.m_ID = 0;
            this.m_u = 0.0;
            this.m_v = 0.0;
            this.m_w = 0.0;
            this.m_thetax = 0.0;
            this.m_thetay = 0.0;
            this.m_thetaz = 0.0;
        }

        protected virtual bool OnVerify(CMWErr err)
        {
            if ((((this.u == 0.0) || (this.u == -1.0)) || (0.0 < this.u)) || (((this.v == 0.0) || (this.v == -1.0)) || (0.0 < this.v)))
            {
                return false;
            }
            if ((((this.w == 0.0) || (this.w == -1.0)) || (0.0 < this.w)) || (((this.thetax == 0.0) || (this.thetax == -1.0)) || (0.0 < this.thetax)))
            {
                return false;
            }
            if ((((this.thetay == 0.0) || (this.thetay == -1.0)) || (0.0 < this.thetay)) || (((this.thetaz == 0.0) || (this.thetaz == -1.0)) || (0.0 < this.thetaz)))
            {
                return false;
            }
            return true;
        }

        protected virtual bool OnAsciiWrite(string FileName)
        {
            return true;
        }

        protected virtual bool OnAsciiRead(string FileName)
        {
            return true;
        }

        public int ID
        {
            set { m_ID = value; }
            get { return m_ID; }
        }

        public PointXYZ Point
        {
            set { m_Point = value; }
            get { return m_Point; }
        }

        public double u
        {
            set { m_u = value; }
            get { return m_u; }
        }

        public double v
        {
            set { m_v = value; }
            get { return m_v; }
        }

        public double w
        {
            set { m_w = value; }
            get { return m_w; }
        }

        public double thetax
        {
            set { m_thetax = value; }
            get { return m_thetax; }
        }

        public double thetay
        {
            set { m_thetay = value; }
            get { return m_thetay; }
        }

        public double thetaz
        {
            set { m_thetaz = value; }
            get { return m_thetaz; }
        }
    }
}
