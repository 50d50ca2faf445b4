/*
 * Holds ceiling objects in list order, and each ceiling's zero-based position is the key other
 * data is matched on. Verify pairs ceiling i with walls[i], and SetFactors hands each load to the
 * ceiling whose position equals the load's Ref. GetCeilingDeathLoads creates loads whose Ref is
 * set to that same position. Inserting, deleting or reordering ceilings therefore changes which
 * wall and which load each ceiling is paired with. AsciiWrite and AsciiRead move the collection to
 * and from the tagged text format, and TextHelper extracts the tagged data lines when reading.
 */
using System;
using System.Text;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.IO;
using System.Runtime.InteropServices;
using Zennelia.MWLib.Interfaces;
using Zennelia.MWLib.Helper;

namespace Zennelia.MWLib
{
    [ClassInterface(ClassInterfaceType.None), ProgId("Zennelia.MWLib.CMWCeilingCollection"), ComDefaultInterface(typeof(IMWCeilingCollection))]
    public sealed class CMWCeilingCollection : Collection<CMWCeiling>, IMWCeilingCollection
    {
        #region Index

        /// <summary>
        /// True as soon as any ceiling reports IsLeft; an empty collection gives false.
        /// </summary>
        public Boolean IsLeft
        {
            get
            {
                foreach (CMWCeiling ceiling in this)
                {
                    if (ceiling.IsLeft)
                    {
                        return true;
                    }
                }
                return false;
            }
        }

        /// <summary>
        /// Same scan as IsLeft, using each ceiling's IsRight flag.
        /// </summary>
        public Boolean IsRight
        {
            get
            {
                foreach (CMWCeiling ceiling in this)
                {
                    if (ceiling.IsRight)
                    {
                        return true;
                    }
                }
                return false;
            }
        }


        /// <summary>
        /// Accepts 0 through Count - 1; with three ceilings, 0, 1 and 2 pass while -1 and 3 fail.
        /// </summary>
        public Boolean IsValidIndex(Int32 index)
        {
            if (0 <= index & index < this.Count)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Returns the argument, so a caller can create, add and keep a reference in one
        /// expression, as AsciiRead does.
        /// </summary>
        public CMWCeiling Add(CMWCeiling c)
        {
            base.Add(c);
            return c;
        }

        /// <summary>
        /// Appends the same ceiling objects in col's order without cloning them, and returns col
        /// rather than this collection.
        /// </summary>
        public CMWCeilingCollection AddRange(CMWCeilingCollection col)
        {
            foreach (CMWCeiling c in col)
            {
                this.Add(c);
            }
            return col;
        }

        public CMWCeiling Insert(Int32 index, CMWCeiling c)
        {
            base.Insert(index, c);
            return c;
        }

        /// <summary>
        /// The index advances after each insert to keep col's order: inserting [a, b] at 1 into [x,
        /// y] gives [x, a, b, y].
        /// </summary>
        public CMWCeilingCollection InsertRange(Int32 index, CMWCeilingCollection col)
        {
            foreach (CMWCeiling c in col)
            {
                Insert(index, c);
                index = index + 1;
            }

            return col;
        }

        public void Delete(Int32 index)
        {
            base.RemoveAt(index);
        }

        #endregion

        #region Misc

        public CMWCeilingCollection Clone()
        {
            return this.Copy(new CMWCeilingCollection());
        }

        /// <summary>
        /// The target is cleared first, so any previous contents are discarded; it is then filled
        /// with each ceiling's Clone() result in the same order.
        /// </summary>
        public CMWCeilingCollection Copy(CMWCeilingCollection col)
        {
            col.Clear();
            foreach (CMWCeiling l in this)
            {
                col.Add(l.Clone());
            }
            return col;
        }

        /// <summary>
        /// Precondition: walls must hold at least as many entries as this collection, because
        /// ceiling i is checked against walls[i]. The scan stops at the first ceiling that fails
        /// and leaves err as that ceiling's Verify set it. An empty collection returns true.
        /// </summary>
        public bool Verify(CMWErr err, CMWWallCollection walls)
        {
            Int32 i = 0;
            foreach (CMWCeiling ceiling in this)
            {
                if (!ceiling.Verify(err, walls[i]))
                {
                    return false;
                }
                i++;
            }
            return true;
        }

        /// <summary>
        /// For each load, the ceilings are scanned and the one whose zero-based position equals
        /// load.Ref receives it. A Ref outside 0..Count-1 affects nothing. Several loads with the
        /// same Ref each call SetFactors on that ceiling, in load order.
        /// </summary>
        public void SetFactors(CMWLoadCollection CeilingLoads)
        {
            int i;
            foreach (CMWLoad load in CeilingLoads)
            {
                i = 0;
                foreach (CMWCeiling ceiling in this) {
                    if (i == load.Ref)
                    {
                        ceiling.SetFactors(load);
                    }
                    i++;
                }
            }
        }

        /// <summary>
        /// Single-load form of the same position match used by SetFactors.
        /// </summary>
        public void SetFactorsSingleCeiling(CMWLoad l)
        {
            int i = 0;
            foreach (CMWCeiling ceiling in this) 
            {
                if (i == l.Ref)
                {
                    ceiling.SetFactors(l);
                }
                i++;
            }
        }

        #endregion

        #region IEnumerable Members

        public IEnumerator NewEnum()
        {
            return this.GetEnumerator();
        }

        #endregion

        #region Private Members
        #region Ascii IO

        /// <summary>
        /// Writes an '@'-prefixed header describing the columns, then one data line per ceiling,
        /// then a blank line. It always returns true. The {0:F0} placeholders format the literal
        /// codes 1, 2 and 3 as plain integers.
        /// </summary>
        internal bool AsciiWrite(TextWriter tw)
        {
            // Header

            tw.WriteLine("@MW_CEILING_PARAM - Geschossdeckendefinitionen");
            tw.WriteLine("@-------------------------------------------------------------------------------------------------");
            tw.WriteLine("@Nr       : lfd. Nummer");
            tw.WriteLine("@Typ      : Deckentyp");
            tw.WriteLine("@         : {0:F0} = Stahlbetondecke", 1);
            tw.WriteLine("@         : {0:F0} = Balkendecke (zurzeit nicht unterstützt)", 2);
            tw.WriteLine("@EModul   : EModul, nur bei Stahlbetondecken");
            tw.WriteLine("@a        : Auflagertiefe, nur bei einseitig abliegenden Decken");
            tw.WriteLine("@d0       : Dicke der Geschossdecke");
            tw.WriteLine("@lli      : lichte Spannweite der linken Geschossdecke");
            tw.WriteLine("@bli      : Einflussbreite der linken Geschossdecke");
            tw.WriteLine("@LagL     : Lagerbedingung der linken Geschossdecke");
            tw.WriteLine("@         : {0:F0} = gelenkig", 1);
            tw.WriteLine("@         : {0:F0} = eingespannt", 2);
            tw.WriteLine("@         : {0:F0} = auskragend", 3);
            tw.WriteLine("@lre      : lichte Spannweite der rechten Geschossdecke");
            tw.WriteLine("@bre      : Einflussbreite der rechten Geschossdecke");
            tw.WriteLine("@LagR     : Lagerbedingung der rechten Geschossdecke");
            tw.WriteLine("@         : {0:F0} = gelenkig", 1);
            tw.WriteLine("@         : {0:F0} = eingespannt", 2);
            tw.WriteLine("@         : {0:F0} = auskragend", 3);
            tw.WriteLine("@FloorNum : Nummer des Geschosses");
            tw.WriteLine("@-------------------------------------------------------------------------------------------------");
            tw.WriteLine("@MW_CEILING_PARAM Nr Typ     EModul          a         d0        lli        bli FlagL        lre        bre FlagR Floor");

            // Body
            Int32 cnt = 0;
            foreach (CMWCeiling Ceiling in this)
            {
                // Line numbers start at 1, so the first ceiling is written as number 1.
                cnt = cnt + 1;
                Ceiling.AsciiWrite(tw, cnt);
            }

            // Footer
            tw.WriteLine("");

            return true;
        }

        #endregion

		/// <summary>
		/// Each line containing the MW_CEILING_PARAM tag, with the tag removed, becomes one new
		/// ceiling. Lines produced by GetLines exclude the '@' header rows, which also contain the
		/// tag.
		/// </summary>
		internal Boolean AsciiRead(string[] lines, ref CMWErr err)
		{
			string[] Values;
			if (TextHelper.GetValueLines(lines, "MW_CEILING_PARAM", out Values))
			{
				for (int i = Values.GetLowerBound(0); i <= Values.GetUpperBound(0); i++)
				{
					// The ceiling is added before it is parsed, so a line that fails to parse
					// leaves a partly filled ceiling in the collection. When the collection starts
					// empty, err.Number = Count is then the 1-based number of the failing tagged
					// line.
					CMWCeiling c = this.Add(new CMWCeiling());
					try
					{
						c.AsciiRead(Values[i]);
					}
					catch
					{
						err.ErrType = eMWErrType.Error;
						err.TargetSite = eMWTargetSite.Ceiling;
						err.Number = this.Count;
						err.ErrNumber = eMWErrNumber.AsciiReadCanotConvertLine;
						return false;
					}
				}
			}
			else
			{
				// Finding no tagged line at all is reported as an error against the Ceilings
				// target site.
				err.ErrType = eMWErrType.Error;
				err.TargetSite = eMWTargetSite.Ceilings;
				err.Number = this.Count;
				err.ErrNumber = eMWErrNumber.AsciiReadCanotReadLine;
				return false;
			}
			return true;
		}
        #region Ceiling Loads

        /// <summary>
        /// Produces at most one continuous Z-axis load per ceiling, and only for Sys values
        /// LeftRight, OnlyLeft and OnlyRight. The counter i advances for every ceiling, including
        /// ones that produce no load, so each Ref stays equal to the ceiling's position as
        /// SetFactors expects. Example: ceilings [LeftRight, another Sys, OnlyRight] give two
        /// loads, with Ref 0 and Ref 2.
        /// </summary>
        internal CMWLoadCollection GetCeilingDeathLoads()
        {
            Int32 i = 0;
            CMWLoadCollection Lc = new CMWLoadCollection();
            foreach (CMWCeiling c in this)
            {
                switch (c.Sys)
                {
                    case eMWCeilingSys.LeftRight:
                        // g0_l and g0_r go into the constructor's first and fourth value slots;
                        // the one-sided cases below put 0 in the slot of the missing side.
                        Lc.Add(new CMWLoad(eMWLoadType.ContinuousLoad, eMWAxis.AxisZ, c.g0_l, 0, 0, c.g0_r, 0, 0)).Ref = i;
                        break;
                    case eMWCeilingSys.OnlyLeft:
                        Lc.Add(new CMWLoad(eMWLoadType.ContinuousLoad, eMWAxis.AxisZ, c.g0_l, 0, 0, 0, 0, 0)).Ref = i;
                        break;
                    case eMWCeilingSys.OnlyRight:
                        Lc.Add(new CMWLoad(eMWLoadType.ContinuousLoad, eMWAxis.AxisZ, 0, 0, 0, c.g0_r, 0, 0)).Ref = i;
                        break;
                }
                i++;
            }
            return Lc;
        }

        #endregion
        #endregion
    }
}
