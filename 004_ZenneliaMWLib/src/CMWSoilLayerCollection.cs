/*
 * Keeps soil layers ordered along x, each spanning xi to xk, together with per-layer value pairs
 * at both ends (the ea*, e0* and e* fields, sigmaV and pw). Divide splits a layer at a coordinate
 * and interpolates its boundary values. CleanUp removes near-zero-length layers, and UpdateXi then
 * re-chains each start to the previous end. GetConsolidatedCol merges neighbours whose selected
 * values lie on one straight line. ToArray turns one value series into a point outline, the GetMax
 * methods return the largest magnitudes, and AsciiWrite and AsciiRead use the tagged text format.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using System.Collections;
using System.Collections.ObjectModel;
using System.IO;
using Zennelia.MWLib.Interfaces;
using System.Runtime.InteropServices;
using Zennelia.MWLib.Helper;

namespace Zennelia.MWLib
{
	[ProgId("Zennelia.MWLib.CMWSoilLayerCollection"), ClassInterface(ClassInterfaceType.None)]
	public sealed class CMWSoilLayerCollection :
		Collection<CMWSoilLayer>, IMWSoilLayerCollection
	{
		#region IMWSoilLayerCollection Members

        #region Index

        public CMWSoilLayer Add(CMWSoilLayer sl)
        {
            base.Add(sl);
            return sl;
        }

        /// <summary>
        /// Appends the same layer objects without cloning them, and returns col rather than this
        /// collection.
        /// </summary>
        public CMWSoilLayerCollection AddRange(CMWSoilLayerCollection col)
        {
            foreach (CMWSoilLayer sl in col)
            {
                this.Add(sl);
            }
            return col;
        }

        public CMWSoilLayer Insert(Int32 index, CMWSoilLayer l)
        {
            base.Insert(index, l);
            return l;
        }

        /// <summary>
        /// The index advances after each insert so col's order is kept at the insertion point.
        /// </summary>
        public CMWSoilLayerCollection InsertRange(Int32 index, CMWSoilLayerCollection col)
        {
            foreach (CMWSoilLayer l in col)
            {
                Insert(index, l);
                index = index + 1;
            }

            return col;
        }

        public void Delete(Int32 index)
        {
            base.RemoveAt(index);
        }

        #endregion

		public CMWSoilLayerCollection Clone()
		{
			return Copy(new CMWSoilLayerCollection());
		}

		/// <summary>
		/// The target is cleared first, then filled with each layer's Clone() result in order.
		/// </summary>
		public CMWSoilLayerCollection Copy(CMWSoilLayerCollection col)
		{
			col.Clear();
			foreach (CMWSoilLayer sl in this)
			{
				col.Add(sl.Clone());
			}
			return col;
		}

        /// <summary>
        /// Stops at the first layer that fails and leaves err as that layer's Verify set it. An
        /// empty collection returns true.
        /// </summary>
        public bool Verify(CMWErr err)
        {
            foreach (CMWSoilLayer sl in this)
            {
                if (!sl.Verify(err))
                {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Layer 0 keeps its start; every later layer starts where the previous one ends. Example:
        /// [0, 2] and [2.1, 5] become [0, 2] and [2, 5].
        /// </summary>
        public void UpdateXi()
        {
            for (int i = 1; i < Count; i++)
            {
                this[i].xi = this[i - 1].xk;
            }
        }

        /// <summary>
        /// Largest absolute value over the eight ea* fields of all layers. It starts at 0, so an
        /// empty collection returns 0. Values -3 and 2 give 3.
        /// </summary>
        public double GetMaxEa()
        {
            double MaxEa = 0;
            foreach (CMWSoilLayer sl in this)
            {
                MaxEa = Math.Max(MaxEa, Math.Abs(sl.eaci));
                MaxEa = Math.Max(MaxEa, Math.Abs(sl.eack));
                MaxEa = Math.Max(MaxEa, Math.Abs(sl.eagi));
                MaxEa = Math.Max(MaxEa, Math.Abs(sl.eagk));
                MaxEa = Math.Max(MaxEa, Math.Abs(sl.eapi));
                MaxEa = Math.Max(MaxEa, Math.Abs(sl.eapk));
                MaxEa = Math.Max(MaxEa, Math.Abs(sl.eavi));
                MaxEa = Math.Max(MaxEa, Math.Abs(sl.eavk));
            }
            return MaxEa;
        }

        /// <summary>
        /// Same scan as GetMaxEa over the six e0* fields.
        /// </summary>
        public double GetMaxE0()
        {
            double MaxE0 = 0;
            foreach (CMWSoilLayer sl in this)
            {
                MaxE0 = Math.Max(MaxE0, Math.Abs(sl.e0gi));
                MaxE0 = Math.Max(MaxE0, Math.Abs(sl.e0gk));
                MaxE0 = Math.Max(MaxE0, Math.Abs(sl.e0pi));
                MaxE0 = Math.Max(MaxE0, Math.Abs(sl.e0pk));
                MaxE0 = Math.Max(MaxE0, Math.Abs(sl.e0vi));
                MaxE0 = Math.Max(MaxE0, Math.Abs(sl.e0vk));
            }
            return MaxE0;
        }

        public double GetMaxERes()
        {
            double MaxERes = 0;
            foreach (CMWSoilLayer sl in this)
            {
                MaxERes = Math.Max(MaxERes, Math.Abs(sl.egi));
                MaxERes = Math.Max(MaxERes, Math.Abs(sl.egk));
                MaxERes = Math.Max(MaxERes, Math.Abs(sl.epi));
                MaxERes = Math.Max(MaxERes, Math.Abs(sl.epk));
            }
            return MaxERes;
        }

        public CMWSoilLayerCollection GetConsolidatedCol(eMWEP ep)
        {
            // Works on Clone(), so this collection keeps its own layer count and order while
            // merged layers are deleted from the copy.
            CMWSoilLayerCollection col = Clone();

            foreach (CMWSoilLayer sl in col)
            {
                // Zeroes the value families that ep does not select. For EA, the e0g, e0p, eg and
                // ep fields are zeroed. For E0, the eag, eap, eg and ep fields are zeroed. For
                // ERes and any other value, the ea and e0 g/p fields are zeroed. The eac*, eav*
                // and e0v* fields are left as cloned.
                switch (ep)
                {
                    case eMWEP.EA:
                    sl.e0gi = 0;
                    sl.e0gk = 0;
                    sl.e0pi = 0;
                    sl.e0pk = 0;
                    sl.egi = 0;
                    sl.egk = 0;
                    sl.epi = 0;
                    sl.epk = 0;
                    break;
                    case eMWEP.E0:
                    sl.eagi = 0;
                    sl.eagk = 0;
                    sl.eapi = 0;
                    sl.eapk = 0;
                    sl.egi = 0;
                    sl.egk = 0;
                    sl.epi = 0;
                    sl.epk = 0;
                    break;
                    case eMWEP.ERes:
                    default:
                    sl.eagi = 0;
                    sl.eagk = 0;
                    sl.eapi = 0;
                    sl.eapk = 0;
                    sl.e0gi = 0;
                    sl.e0gk = 0;
                    sl.e0pi = 0;
                    sl.e0pk = 0;
                    break;
                }
            }

            double ck;
            double ci;
            double ck_1;
            double ci_1;

            double wk;
            double wi;
            double wk_1;
            double wi_1;

            // Runs from the last layer down to index 1, so deleting layer i never shifts a layer
            // still to be visited. A layer that has just absorbed its right neighbour can then be
            // merged again with the layer to its left on the next step.
            for (int i = col.Count - 1; i > 0; i--)
            {
                switch (ep)
                {
                    case eMWEP.EA:
                    ck = col[i].eagk;
                    ci = col[i].eagi;
                    ck_1 = col[i-1].eagk;
                    ci_1 = col[i-1].eagi;
                    wk = col[i].eapk;
                    wi = col[i].eapi;
                    wk_1 = col[i-1].eapk;
                    wi_1 = col[i-1].eapi;
                    break;
                    case eMWEP.E0:
                    ck = col[i].e0gk;
                    ci = col[i].e0gi;
                    ck_1 = col[i-1].e0gk;
                    ci_1 = col[i-1].e0gi;
                    wk = col[i].e0pk;
                    wi = col[i].e0pi;
                    wk_1 = col[i-1].e0pk;
                    wi_1 = col[i-1].e0pi;
                    break;
                    case eMWEP.ERes:
                    default:
                    ck = col[i].egk;
                    ci = col[i].egi;
                    ck_1 = col[i-1].egk;
                    ci_1 = col[i-1].egi;
                    wk = col[i].epk;
                    wi = col[i].epi;
                    wk_1 = col[i-1].epk;
                    wi_1 = col[i-1].epi;
                    break;

                }
                // Exact equality is required: both the g series and the p series must continue
                // without a jump across the boundary between layer i-1 and layer i.
                if (ci == ck_1 && wi == wk_1)
                {
                    // Both series must be collinear at the points (xk, value) and (xi, value) of
                    // layer i and (xi, value) of layer i-1. Example: layer [0, 1] with g 0→1 and
                    // layer [1, 2] with g 1→2 give points (2, 2), (1, 1), (0, 0); det = (1-2)(0-2)
                    // - (0-2)(1-2) = 0, so the layers merge.
                    if (areCollinear(col[i].xk, wk, col[i].xi, wi, col[i-1].xi, wk_1))
                    {
                        if (areCollinear(col[i].xk, ck, col[i].xi,ci ,col[i-1].xi, ci_1))
                        {
                            // Layer i-1 is extended to layer i's end and takes over its end values
                            // before layer i is removed. In the example above, the result is [0,
                            // 2] with g 0→2.
                            col[i - 1].xk = col[i].xk;
                            switch (ep)
                            {
                                case eMWEP.EA:
                                    col[i - 1].eagk = ck;
                                    col[i - 1].eapk = wk;
                                    break;
                                case eMWEP.E0:
                                    col[i - 1].e0gk = ck;
                                    col[i - 1].e0pk = wk;
                                    break;
                                case eMWEP.ERes:
                                default:
                                    col[i - 1].egk = ck;
                                    col[i - 1].epk = wk;
                                    break;
                            }
                            col.Delete(i);
                        }
                    }
                    
                }
            }
            return col;
        }

		#endregion

		#region IEnumerable Members

		public IEnumerator NewEnum()
		{
			return this.GetEnumerator();
		}

		#endregion

		#region Private Members

		#region AsciiWrite
		
		/// <summary>
		/// Writes an '@' header, then one line per layer numbered from 1, then a blank line. It
		/// always returns true.
		/// </summary>
		internal bool AsciiWrite(TextWriter tw)
		{
			// Header
			tw.WriteLine("@MW_SOILLAYER - Bodenschichten");
			tw.WriteLine("@-------------------------------------------------------------------------------------------------");
			tw.WriteLine("@Nr       : lfd. Nummer");
			tw.WriteLine("@Gamma    : Rechenwert der Wichte des Bodens");
			tw.WriteLine("@phi      : Innerer Reibungswinkel des Bodens im undrainierten Zustand");
			tw.WriteLine("@phiw     : Innerer Reibungswinkel des Bodens im drainierten Zustand");
			tw.WriteLine("@c        : Kohäsion des Bodens im undrainierten Zustand");
			tw.WriteLine("@cw       : Kohäsion des Bodens im drainierten Zustand");
			tw.WriteLine("@delta    : Wandreibungswinkel");
			tw.WriteLine("@xi       : Anfangskoordinate der Bodenschicht");
			tw.WriteLine("@xk       : Endkoordinate der Bodenschicht");
			tw.WriteLine("@Name     : Bezeichnungd er Bodenschicht");
			tw.WriteLine("@-------------------------------------------------------------------------------------------------");
			tw.WriteLine("@MW_SOILLAYER Nr      Gamma        phi       phiw          c         cw      delta         xi         xk");

			// Body
			Int32 cnt = 0;
			foreach (CMWSoilLayer SoilLayer in this)
			{
				cnt = cnt + 1;
				SoilLayer.AsciiWrite(tw, cnt);
			}

			// Footer
			tw.WriteLine("");

			return true;
		}

		#endregion
		#region ToArray

		/// <summary>
		/// Precondition: at least one layer, because the last and first layers are read directly.
		/// The array holds two base points at y = 0, (last xk, 0) and (first xi, 0), followed by
		/// (xi, yi) and (xk, yk) for each layer. EPType picks the series; Undefined and any
		/// unlisted value give zeros. Two layers [0, 2] with y 0→4 and [2, 5] with y 4→10 give
		/// (5,0), (0,0), (0,0), (2,4), (2,4), (5,10).
		/// </summary>
		internal Vector2[] ToArray(eMWEPType EPType)
		{
			Vector2[] arr = new Vector2[2 * this.Count + 2];
			arr[0].X = this[this.Count - 1].xk;
			arr[0].Y = 0;
			arr[1].X = this[0].xi;
			arr[1].Y = 0;
			int i = 0;
			double yi;
			double yk;
			foreach (CMWSoilLayer l in this)
			{
				switch (EPType)
				{
					case eMWEPType.Undefined:
						yi = 0;
						yk = 0;
						break;
					case eMWEPType.eag:
						yi = l.eagi;
						yk = l.eagk;
						break;
					case eMWEPType.eap:
						yi = l.eapi;
						yk = l.eapk;
						break;
					case eMWEPType.eav:
						yi = l.eavi;
						yk = l.eavk;
						break;
					case eMWEPType.eac:
						yi = l.eaci;
						yk = l.eack;
						break;
					case eMWEPType.e0g:
						yi = l.e0gi;
						yk = l.e0gk;
						break;
					case eMWEPType.e0p:
						yi = l.e0pi;
						yk = l.e0pk;
						break;
					case eMWEPType.e0v:
						yi = l.e0vi;
						yk = l.e0vk;
						break;
					default:
						yi = 0;
						yk = 0;
						break;
				}
				arr[2 * i + 2].X = l.xi;
				arr[2 * i + 2].Y = yi;
				arr[2 * i + 3].X = l.xk;
				arr[2 * i + 3].Y = yk;
				i++;
			}

			// The first point is always kept. A later point is skipped when it lies closer than
			// 1e-9 to arr[list.Count - 1] or is already contained in the list. For the example
			// above, the result is (5,0), (0,0), (2,4), (5,10).
			if (arr.Length > 0)
			{
				List<Vector2> list = new List<Vector2>(1);
				list.Add(arr[0]);
				for (int j = 1; j < arr.Length; j++)
				{
					double length = (arr[list.Count - 1] - arr[j]).Length();
					if (length >= 1e-9 && !list.Contains(arr[j]))
					{
						list.Add(arr[j]);
					}
				}
				arr = list.ToArray();
			}

			return arr;
		}

		#endregion
		#region AsciiRead

		/// <summary>
		/// Each line containing the MW_SOILLAYER tag, with the tag removed, becomes one new layer.
		/// A layer that fails to parse stays in the collection, and err.Number is the count at that
		/// moment. A missing tag is also reported as an error.
		/// </summary>
		internal bool AsciiRead(string[] lines, ref CMWErr err)
		{
			string[] Values;
			if (TextHelper.GetValueLines(lines, "MW_SOILLAYER", out Values))
			{
				for (int i = Values.GetLowerBound(0); i <= Values.GetUpperBound(0); i++)
				{
					CMWSoilLayer sl = this.Add(new CMWSoilLayer());
					try
					{
						sl.AsciiRead(Values[i]);
					}
					catch
					{
						err.ErrType = eMWErrType.Error;
						err.TargetSite = eMWTargetSite.SoilLayer;
						err.Number = this.Count;
						err.ErrNumber = eMWErrNumber.AsciiReadCanotConvertLine;
						return false;
					}
				}
			}
			else
			{
				err.ErrType = eMWErrType.Error;
				err.TargetSite = eMWTargetSite.SoilLayer;
				err.Number = this.Count;
				err.ErrNumber = eMWErrNumber.AsciiReadCanotReadLine;
				return false;
			}
			return true;
		}

		#endregion
		#region Divide

	    /// <summary>
	    /// Splits the layer that strictly contains x into two layers meeting at x. If x lies at or
	    /// outside the outer bounds, or exactly on a layer boundary, nothing changes. Precondition:
	    /// the collection must not be empty.
	    /// </summary>
	    internal void Divide(double x)
	    {
	        if (x <= this[0].xi || x >= this[Count - 1].xk) return;
	        foreach (CMWSoilLayer sl in this)
	        {
	            if (x <= sl.xi || x >= sl.xk) continue;
	            Int32 i = base.Items.IndexOf(sl);
	            CMWSoilLayer slNew = sl.Clone();
	            // The clone goes directly after the original. The original keeps the left part
	            // [xi, x] and the clone takes the right part [x, old xk].
	            base.Insert(i + 1, slNew);
	            sl.xk = x;
	            slNew.xi = sl.xk;

	            // Interpolates between the original start value and the clone's end value, which
	            // is the old end value, across the full original span. Example: layer [0, 4] with
	            // eag 0→8 split at x = 1 becomes [0, 1] with eag 0→2 and [1, 4] with eag 2→8. The
	            // sigmaV, pw, ea* and e0* pairs are split this way; any other fields keep the
	            // cloned values.
	            sl.sigmaVk = Interpolate(sl.xi, slNew.xk, sl.sigmaVi, slNew.sigmaVk, x);
	            slNew.sigmaVi = sl.sigmaVk;
	            sl.pwk = Interpolate(sl.xi, slNew.xk, sl.pwi, slNew.pwk, x);
	            slNew.pwi = sl.pwk;

	            sl.eagk = Interpolate(sl.xi, slNew.xk, sl.eagi, slNew.eagk, x);
	            slNew.eagi = sl.eagk;
	            sl.eapk = Interpolate(sl.xi, slNew.xk, sl.eapi, slNew.eapk, x);
	            slNew.eapi = sl.eapk;
	            sl.eack = Interpolate(sl.xi, slNew.xk, sl.eaci, slNew.eack, x);
	            slNew.eaci = sl.eack;
	            sl.eavk = Interpolate(sl.xi, slNew.xk, sl.eavi, slNew.eavk, x);
	            slNew.eavi = sl.eavk;

	            sl.e0gk = Interpolate(sl.xi, slNew.xk, sl.e0gi, slNew.e0gk, x);
	            slNew.e0gi = sl.e0gk;
	            sl.e0pk = Interpolate(sl.xi, slNew.xk, sl.e0pi, slNew.e0pk, x);
	            slNew.e0pi = sl.e0pk;
	            sl.e0vk = Interpolate(sl.xi, slNew.xk, sl.e0vi, slNew.e0vk, x);
	            slNew.e0vi = sl.e0vk;

	            // The list was changed during foreach, so the loop must end here; another MoveNext
	            // would throw InvalidOperationException. Only one layer can contain x anyway.
	            break;
	        }
	    }

        #endregion
        #region CleanUp
        
        /// <summary>
        /// Removes every layer whose length is at most tol, working backward so that removals don't
        /// shift indices still to be checked. Example: [0, 2], [2, 2.0005], [2.0005, 5] with tol
        /// 0.001 drops the middle layer.
        /// </summary>
        internal void CleanUp(double tol)
		{
			for (int i = this.Count - 1; i >= 0; i--)
			{
				if (Math.Abs(this[i].xk - this[i].xi) <= tol)
				{
					this.Delete(i);
				}
			}
            // Closes the gap a removal leaves behind: in the example above, the last layer's start
            // becomes 2.
            this.UpdateXi();

		}

		#endregion
		
		/// <summary>
		/// Linear interpolation at x. When xi equals xk it returns yi instead of dividing by zero.
		/// Example: (0, 0) to (4, 8) at x = 1 gives 2.
		/// </summary>
		private double Interpolate(double xi, double xk, double yi, double yk, double x)
		{
			double y = yi;
			if (xi != xk)
			{
				y = yi + (x - xi) / (xk - xi) * (yk - yi);
			}
			return y;
		}

		private Boolean areCollinear(double x1, double y1, double x2, double y2, double x3, double y3)
		{
		    const double kTol = 1e-6;
			// Twice the signed area of the triangle formed by the three points. The absolute
			// tolerance of 1e-6 is not scaled by the lengths of the sides.
			double det = (x2 - x1) * (y3 - y1) - (x3 - x1) * (y2 - y1);

		    return (Math.Abs(det) < kTol);
		}
		
		#region Debug

		internal void DebugPrintOut(string title)
		{
			int nr = 0;
			foreach (CMWSoilLayer l in this)
			{
				nr++;
                
			}
		}
		#endregion
		#endregion
	}
}
