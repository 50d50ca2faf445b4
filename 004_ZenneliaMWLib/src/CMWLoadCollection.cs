/*
 * Holds structural loads in an ordered list and exposes them to COM through the IMWLoadCollection
 * interface. Each public method forwards to a protected virtual On* hook, so a subclass can change
 * behaviour without touching the public surface. Beyond plain list editing, the collection checks
 * that loads sharing a nonzero ZusGrp also share one EWGrp, and it builds new collections holding
 * the dead, live or accidental part of each matching load.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Runtime.InteropServices;

namespace Zennelia.MWLib
{
	/// <summary>
	/// ClassInterfaceType.None means COM clients reach this class only through its implemented
	/// interface, not through a generated class interface.
	/// </summary>
	[ProgId("Zennelia.MWLib.CMWLoadCollection"), ClassInterface(ClassInterfaceType.None)]
	public class CMWLoadCollection : Collection<CMWLoad>, Zennelia.MWLib.Interfaces.IMWLoadCollection
	{
		public CMWLoadCollection()
		{
		}
		
		#region User Interface
		
		public CMWLoad Add(CMWLoad l)
		{
			return this.OnAdd(l);
		}
		
		public CMWLoadCollection AddRange(CMWLoadCollection col)
		{
			return this.OnAddRange(col);
		}
		
		public CMWLoad Insert(int index, CMWLoad l)
		{
			return this.OnInsert(index, l);
		}
		
		public CMWLoadCollection InsertRange(int index, CMWLoadCollection col)
		{
			return this.OnInsertRange(index, col);
		}
		
		public void Delete(int index)
		{
			this.OnDelete(index);
		}
		
		public CMWLoadCollection Clone()
		{
			return this.OnClone();
		}
		
		public CMWLoadCollection Copy(CMWLoadCollection col)
		{
			return this.OnCopy(col);
		}
		
		public bool Verify(CMWErr err)
		{
			return this.OnVerify(err);
		}
		
		public CMWLoadCollection ExtractDeathLoads()
		{
			return this.OnExtractDeathLoads();
		}
		
		public CMWLoadCollection ExtractLiveLoads(eMWNorm Norm, CMWEGrpCollection ewg, double Fac)
		{
			return this.OnExtractLiveLoads(Norm, ewg, Fac);
		}
		
		public CMWLoadCollection ExtractAccidentalLoads(eMWNorm Norm, CMWEGrpCollection ewg)
		{
			return this.OnExtractAccidentalLoads(Norm, ewg);
		}
		
		public Collection<int> ExtractZGrps()
		{
			return this.OnExtractZGrps();
		}
		
		/// <summary>
		/// Scans in list order and returns the first match, or null when no load carries ZGrp.
		/// </summary>
		public CMWLoad GetFirstLoadOfZGrp(int ZGrp)
		{
            foreach (CMWLoad l in this)
            {
                if (l.ZusGrp == ZGrp)
                {
                    return l;
                }
            }
			return null;
		}
		
		/// <summary>
		/// IsG, IsQ and IsA return true as soon as any load matches, and false for an empty
		/// collection.
		/// </summary>
		public bool IsG()
		{
			return this.OnIsG();
		}
		
		public bool IsQ(eMWNorm Norm, CMWEGrpCollection col)
		{
			return this.OnIsQ(Norm, col);
		}
		
		public bool IsA(eMWNorm Norm, CMWEGrpCollection col)
		{
			return this.OnIsA(Norm, col);
		}
		
		/// <summary>
		/// Exposes the list enumerator under the NewEnum name that COM clients use to enumerate the
		/// collection.
		/// </summary>
		public System.Collections.IEnumerator NewEnum()
		{
			return this.GetEnumerator();
		}
		
		#endregion
		
		#region Implementation

		protected virtual CMWLoad OnAdd(CMWLoad l)
		{
			base.Add(l);
			return l;
		}

		/// <summary>
		/// Goes through Add, and so through OnAdd, for each element. It returns the argument rather
		/// than this collection.
		/// </summary>
		protected virtual CMWLoadCollection OnAddRange(CMWLoadCollection col)
		{
			foreach (CMWLoad l in col)
			{
				this.Add(l);
			}
			return col;
		}

		protected virtual CMWLoad OnInsert(int index, CMWLoad l)
		{
			base.Insert(index, l);
			return l;
		}

		/// <summary>
		/// Advancing index after each insert keeps the source order. For example, inserting [a,b]
		/// at 1 into [x,y] yields [x,a,b,y].
		/// </summary>
		protected virtual CMWLoadCollection OnInsertRange(int index, CMWLoadCollection col)
		{
			foreach (CMWLoad l in col)
			{
				this.Insert(index, l);
                index++;
			}
			return col;
		}

		/// <summary>
		/// RemoveAt throws ArgumentOutOfRangeException when index is outside 0..Count-1.
		/// </summary>
		protected virtual void OnDelete(int index)
		{
			this.RemoveAt(index);
		}

		protected virtual CMWLoadCollection OnClone()
		{
			return this.Copy(new CMWLoadCollection());
		}

		/// <summary>
		/// Clears the target first, so its previous contents are lost, then fills it with clones of
		/// this collection's loads rather than shared references.
		/// </summary>
		protected virtual CMWLoadCollection OnCopy(CMWLoadCollection col)
		{
			col.Clear();
            foreach (CMWLoad l in this)
            {
                col.Add(l.Clone());
            }
			return col;
		}

		/// <summary>
		/// For each nonzero ZusGrp, every load in that group must have the same EWGrp as the first
		/// load found. err.Item receives the group's position in the extracted list, not a load
		/// index. For example, loads (Z=5,E=2), (Z=5,E=3) fail with Item 0. Loads with ZusGrp 0 are
		/// never checked.
		/// </summary>
		protected virtual bool OnVerify(CMWErr err)
		{
			Collection<int> col = this.ExtractZGrps();
			Collection<int> AGrps = new Collection<int>();
			int i;
			for (i = 0; i < col.Count; i++)
			{
                AGrps.Clear();
                foreach (CMWLoad l in this)
                {
                    if (l.ZusGrp == col[i])
                    {
                        if (!AGrps.Contains(l.EWGrp) && AGrps.Count > 0)
                        {
                            err.ErrType = eMWErrType.Error;
                            err.TargetSite = eMWTargetSite.ShearLoads;
                            err.ErrNumber = eMWErrNumber.InvalidAGrpForZGrp;
                            err.Item = i;
                            return false;
                        }
                        AGrps.Add(l.EWGrp);
                    }
                }
			}
			return true;
		}

		/// <summary>
		/// Each Extract* method leaves this collection unchanged and returns a new one built from
		/// the derived load of every matching element.
		/// </summary>
		protected virtual CMWLoadCollection OnExtractDeathLoads()
		{
			CMWLoadCollection col = new CMWLoadCollection();
            foreach (CMWLoad l in this)
            {
                if (l.IsG())
                {
                    col.Add(l.ExtractDeathLoad());
                }
            }
			return col;
		}

		protected virtual CMWLoadCollection OnExtractLiveLoads(eMWNorm Norm, CMWEGrpCollection ewg, double Fac)
		{
			CMWLoadCollection col = new CMWLoadCollection();
            foreach (CMWLoad l in this)
            {
                if (l.IsQ(Norm, ewg))
                {
                    col.Add(l.ExtractLiveLoad(Norm, ewg, Fac));
                }
            }
			return col;
		}
		
		protected virtual CMWLoadCollection OnExtractAccidentalLoads(eMWNorm Norm, CMWEGrpCollection ewg)
		{
			CMWLoadCollection col = new CMWLoadCollection();
            foreach (CMWLoad l in this)
            {
                if (l.IsA(Norm, ewg))
                {
                    col.Add(l.ExtractExceptionalLoad(Norm, ewg));
                }
            }
			
			return col;
		}
		
		/// <summary>
		/// Returns the distinct nonzero ZusGrp values in order of first appearance. For example,
		/// groups 0,3,1,3 give [3,1].
		/// </summary>
		protected virtual Collection<int> OnExtractZGrps()
		{
			Collection<int> col = new Collection<int>();
            foreach (CMWLoad l in this)
            {
                if (l.ZusGrp != 0)
                {
                    if (!col.Contains(l.ZusGrp))
                    {
                        col.Add(l.ZusGrp);
                    }
                }
            }
			return col;
		}
		
		protected virtual bool OnIsG()
		{
            foreach (CMWLoad l in this)
            {
                if (l.IsG())
                {
                    return true;
                }
            }
			return false;
		}
		
		protected virtual bool OnIsQ(eMWNorm Norm, CMWEGrpCollection col)
		{
            foreach (CMWLoad l in this)
            {
                if (l.IsQ(Norm, col))
                {
                    return true;
                }
            }
            return false;
		}
		
		protected virtual bool OnIsA(eMWNorm Norm, CMWEGrpCollection col)
		{
            foreach (CMWLoad l in this)
            {
                if (l.IsA(Norm, col))
                {
                    return true;
                }
            }
            return false;
		}
		
		#endregion
	}
}
