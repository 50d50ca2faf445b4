/*
 * Holds one superposition: a number, type, design type, name, ID, a factor array sized at
 * construction, and an array of internal force records taken from a two-dimensional result table.
 * Public Clone, Copy, Clear, Verify and ClearResults each forward to a protected virtual hook, so
 * subclasses can extend them. SetIntForces sets the results, and ClearResults or Clear drop them.
 * IsIntForces and GetIntForcesCount call GetLength on the result array, so results must be set
 * before either is used.
 */
namespace Zennelia.MWLib
{
    using System;
    using Zennelia.MWLib.Calculation;
    using Zennelia.MWLib.Interfaces;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterfaceType.None means COM generates no class interface, so COM clients reach the
    /// object only through IMWSuperPosition under this ProgId.
    /// </summary>
    [ProgId("Zennelia.MWLib.CMWSuperPosition"), ClassInterface(ClassInterfaceType.None)]
    public class CMWSuperPosition : IMWSuperPosition
    {
        private int m_No;
        private eMWLCCType m_Typ;
        private eMWDesignType m_Design;
        private string m_Name;
        private bool m_IsUsed;
        /// <summary>
        /// Indexed 0 to nlc-1 as fixed by the constructor; GetFactor and SetFactor index it
        /// directly, so an out-of-range index throws IndexOutOfRangeException.
        /// </summary>
        private double[] m_Fac;
        private MWInternalForces[] m_IntForces;
        private int m_ID;

        /// <summary>
        /// The other constructors chain to this one, so every instance gets a factor array of
        /// length nlc filled with 0.0. For example, nlc = 4 gives four factors; results start null.
        /// </summary>
        public CMWSuperPosition(int nlc)
        {
            this.m_No = 0;
            this.m_Typ = eMWLCCType.Undefined;
            this.m_Design = eMWDesignType.Undefined;
            this.m_Name = "";
            this.m_Fac = new double[nlc];
            this.m_ID = 0;
        }

        public CMWSuperPosition(int nlc, eMWLCCType Typ) : this(nlc)
        {
            this.m_Typ = Typ;
        }

        public CMWSuperPosition(int nlc, eMWLCCType Typ, eMWDesignType Design) : this(nlc, Typ)
        {
            this.m_Design = Design;
        }

        public CMWSuperPosition(int nlc, eMWLCCType Typ, eMWDesignType Design, string Name) : this(nlc, Typ, Design)
        {
            this.m_Name = Name;
        }

        public CMWSuperPosition Clone()
        {
            return this.OnClone();
        }

        public CMWSuperPosition Copy(CMWSuperPosition sp)
        {
            return this.OnCopy(sp);
        }

        public void Clear()
        {
            this.OnClear();
        }

        public bool Verify(CMWErr err)
        {
            return this.OnVerify(err);
        }

        public double GetFactor(int nlc)
        {
            return this.m_Fac[nlc];
        }

        public MWInternalForces[] GetIntForces()
        {
            return this.m_IntForces;
        }

        public void ClearResults()
        {
            this.OnClearResults();
        }

        /// <summary>
        /// Returns true if any entry has a component of the chosen kind whose absolute value
        /// exceeds 1E-06. For example, NEzd = 5E-07 counts as zero, while NEzd = -2.0 returns true
        /// at once. An empty array yields false, as does any enum value without a case.
        /// </summary>
        public bool IsIntForces(eMWIForcesTypes IForcesType)
        {
            switch (IForcesType)
            {
                case eMWIForcesTypes.Nz:
                    for (int k = 0; k < this.m_IntForces.GetLength(0); k++)
                    {
                        if (Math.Abs(this.m_IntForces[k].NEzd) > 1E-06)
                        {
                            return true;
                        }
                    }
                    return false;

                case eMWIForcesTypes.My:
                    for (int i = 0; i < this.m_IntForces.GetLength(0); i++)
                    {
                        if (Math.Abs(this.m_IntForces[i].MEyd) > 1E-06)
                        {
                            return true;
                        }
                    }
                    return false;

                case eMWIForcesTypes.Vx:
                    for (int n = 0; n < this.m_IntForces.GetLength(0); n++)
                    {
                        if (Math.Abs(this.m_IntForces[n].VExd) > 1E-06)
                        {
                            return true;
                        }
                    }
                    return false;

                case eMWIForcesTypes.Mx:
                    for (int j = 0; j < this.m_IntForces.GetLength(0); j++)
                    {
                        if (Math.Abs(this.m_IntForces[j].MExd) > 1E-06)
                        {
                            return true;
                        }
                    }
                    return false;

                case eMWIForcesTypes.Vy:
                    for (int m = 0; m < this.m_IntForces.GetLength(0); m++)
                    {
                        if (Math.Abs(this.m_IntForces[m].VEyd) > 1E-06)
                        {
                            return true;
                        }
                    }
                    return false;
            }
            return false;
        }

        /// <summary>
        /// Builds a fresh instance with the same factor count, so OnCopy can fill every factor
        /// slot.
        /// </summary>
        protected virtual CMWSuperPosition OnClone()
        {
            return this.OnCopy(new CMWSuperPosition(this.m_Fac.Length));
        }

        /// <summary>
        /// Copies the definition into sp and returns it; sp needs at least as many factor slots as
        /// this instance. The force array is assigned by reference, so both instances share it
        /// afterwards, and sp keeps its own IsUsed value.
        /// </summary>
        protected virtual CMWSuperPosition OnCopy(CMWSuperPosition sp)
        {
            sp.No = this.m_No;
            sp.Typ = this.m_Typ;
            sp.Design = this.m_Design;
            sp.Name = this.m_Name;
            sp.ID = this.m_ID;
            for (int i = 0; i < this.m_Fac.Length; i++)
            {
                sp.SetFactor(i, this.m_Fac[i]);
            }
            sp.m_IntForces = this.m_IntForces;
            return sp;
        }

        /// <summary>
        /// Unlike ClearResults, this also drops the factor array, so GetFactor and SetFactor throw
        /// afterwards.
        /// </summary>
        protected virtual void OnClear()
        {
            this.m_No = 0;
            this.m_Typ = eMWLCCType.Undefined;
            this.m_Design = eMWDesignType.Undefined;
            this.m_Name = "";
            this.m_Fac = null;
            this.m_IntForces = null;
            this.m_ID = 0;
        }

        /// <summary>
        /// Keeps the definition and factors but drops the results and marks the superposition
        /// unused.
        /// </summary>
        protected virtual void OnClearResults()
        {
            this.m_IntForces = null;
            this.m_IsUsed = false;
        }

        protected virtual bool OnVerify(CMWErr err)
        {
            return true;
        }

        internal int GetIntForcesCount()
        {
            return this.m_IntForces.GetLength(0);
        }

        internal void SetFactor(int nlc, double fac)
        {
            this.m_Fac[nlc] = fac;
        }

        /// <summary>
        /// Copies column nsp of the table, one entry per row. For example, a 10 x 3 table with nsp
        /// = 1 gives 10 entries, taken from iforces[0,1] through iforces[9,1]. A new array is
        /// allocated on each call, so earlier results are replaced rather than changed.
        /// </summary>
        internal void SetIntForces(int nsp, MWInternalForces[,] iforces)
        {
            this.m_IntForces = new MWInternalForces[iforces.GetLength(0)];
            for (int i = 0; i < iforces.GetLength(0); i++)
            {
                this.m_IntForces[i] = iforces[i, nsp];
            }
        }

        public int No
        {
            set { m_No = value; }
            get { return m_No; }
        }

        public eMWLCCType Typ
        {
            set { m_Typ = value; }
            get { return m_Typ; }
        }

        public eMWDesignType Design
        {
            set { m_Design = value; }
            get { return m_Design; }
        }

        public string Name
        {
            set { m_Name = value; }
            get { return m_Name; }
        }

        /// <summary>
        /// Only code in this assembly can set the flag; ClearResults resets it to false.
        /// </summary>
        public bool IsUsed
        {
            internal set { m_IsUsed = value; }
            get { return m_IsUsed; }
        }
        
        internal int ID
        {
            set { m_ID = value; }
            get { return m_ID; }
        }
    }
}
