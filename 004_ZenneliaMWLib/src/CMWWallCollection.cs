/*
 * Holds an ordered list of walls and offers COM-friendly add, insert, delete and deep-copy calls
 * that return their argument so scripting callers can chain them. Verify checks the whole set
 * before any wall checks itself, and reports the first problem found through the shared CMWErr.
 * AsciiWrite and AsciiRead move the walls to and from a text format with commented headers, and a
 * wall's position in the list gives its 1-based number in that text. Material lists and dead loads
 * are derived from the walls in list order, so index i of each result belongs to wall i.
 */
using System.Collections.Generic;
using System.Collections;
using System.Collections.ObjectModel;
using System.IO;
using Zennelia.MWLib.Helper;
using Zennelia.MWLib.Interfaces;
using System.Runtime.InteropServices;

namespace Zennelia.MWLib {
    [ClassInterface(ClassInterfaceType.None)]
    [ComDefaultInterface(typeof(IMWWallCollection))]
    [ProgId("Zennelia.MWLib.CMWWallCollection")]
    public sealed class CMWWallCollection : Collection<CMWWall>, IMWWallCollection {

        public CMWWall Add(CMWWall w) {
            base.Add(w);
            return w;
        }
        /// <summary>
        /// Adds the same wall objects without calling Clone, so later edits through either
        /// collection affect both; returns col, not this collection.
        /// </summary>
        public CMWWallCollection AddRange(CMWWallCollection col) {
            foreach (CMWWall wand in col)
                Add(wand);
            return col;
        }
        public CMWWall Insert(int index, CMWWall w) {
            base.Insert(index, w);
            return w;
        }
        /// <summary>
        /// Incrementing index after each insert keeps col's order: inserting [A, B] at 2 puts A at
        /// 2 and B at 3.
        /// </summary>
        public CMWWallCollection InsertRange(int index, CMWWallCollection col) {
            foreach (CMWWall wand in col) {
                this.Insert(index, wand);
                index++;
            }
            return col;
        }
        public void Delete(int index) {
            this.RemoveAt(index);
        }
        /// <summary>
        /// A new, independent collection whose walls are clones, so edits to it leave this
        /// collection untouched.
        /// </summary>
        public CMWWallCollection Clone() {
            return Copy(new CMWWallCollection());
        }
        /// <summary>
        /// Clears col first, so any walls it held are dropped and col ends up a deep copy of this
        /// collection, holding only clones.
        /// </summary>
        public CMWWallCollection Copy(CMWWallCollection col) {
            col.Clear();

            foreach (CMWWall wand in this) col.Add(wand.Clone());
            return col;
        }
        /// <summary>
        /// Checks run from the whole collection down to single walls, and the first failure fills
        /// err and returns false, so at most one error is ever reported.
        /// </summary>
        public bool Verify(CMWErr err) {
            if (this.Count == 0) {
                err.ErrType = eMWErrType.Error;
                err.ErrNumber = eMWErrNumber.WallsCountIsNull;
                err.TargetSite = eMWTargetSite.Walls;
                return false;
            }
            // Every wall must match the first wall's length exactly (a plain double comparison);
            // with lengths 300, 300 and 250, err.Item is 2.
            double l0 = this[0].l0;
            for (int i = 1; i < this.Count; i++) {
                if (this[i].l0 != l0) {
                    err.ErrType = eMWErrType.Error;
                    err.ErrNumber = eMWErrNumber.WallLenghtIsDifferent;
                    err.Item = i;
                    err.TargetSite = eMWTargetSite.Walls;
                    return false;
                }
            }
            // A wall is rejected when its length is below its thickness; equal values pass.
            for (int i = 0; i < this.Count; i++) {
                if (this[i].l0 < this[i].d0) {
                    err.ErrType = eMWErrType.Error;
                    err.ErrNumber = eMWErrNumber.WallLengthIsLessThanThickness;
                    err.Item = i;
                    err.TargetSite = eMWTargetSite.Walls;
                    return false;
                }
            }
            // Only reached once the collection-wide rules hold; each wall then adds its own
            // checks.
            foreach (var wall in this)
                if(!wall.Verify(err)) return false;

            return true;
        }
        /// <summary>
        /// Returns the same enumerator that foreach uses on this collection.
        /// </summary>
        public IEnumerator NewEnum() {
            return this.GetEnumerator();
        }

        /// <summary>
        /// Gives one cloned material per wall, in wall order, so changing the result leaves the
        /// walls' materials untouched.
        /// </summary>
        internal Zennelia.MWLib.Material.CMWMaterialCollection ExtractMaterialCollection() {
            var col = new Zennelia.MWLib.Material.CMWMaterialCollection();
            foreach (var wall in this) {
                col.Add(wall.Material.Clone());
            }
            return col;
        }

        /// <summary>
        /// Writes the parameter block and then the load block, each with its own commented header,
        /// and always returns true.
        /// </summary>
        internal bool AsciiWrite(TextWriter tw) {
            tw.WriteLine("@MW_WALL_PARAM - Wanddefinitionen");
            tw.WriteLine("@-------------------------------------------------------------------------------------------------------------");
            tw.WriteLine("@Num      : lfd. Nummer");
            tw.WriteLine("@Art      : Wandart");
            tw.WriteLine("@         : {0:F0}= Innenwand", 1);
            tw.WriteLine("@         : {0:F0}= Außenwand einschalig", 2);
            tw.WriteLine("@         : {0:F0}= Tragschale zweischaliger Außenwände", 3);
            tw.WriteLine("@Typ      : Lagerungstyp der Wand");
            tw.WriteLine("@         : {0:F0}= zweiseitig gelagert", 2);
            tw.WriteLine("@         : {0:F0}= dreiseitig gelagert", 3);
            tw.WriteLine("@         : {0:F0}= vierseitig gelagert", 4);
            tw.WriteLine("@Hs       : lichte Geschoßhöhe");
            tw.WriteLine("@d0       : Dicke der Wand (Tragschicht)");
            tw.WriteLine("@l0       : Länge der Wand");
            tw.WriteLine("@b        : Abstand der aussteifenden Wände");
            tw.WriteLine("@         : bei 3-seitig gehaltenen Wänden: Abstand Rand bis Mittellinie aussteifende Wand");
            tw.WriteLine("@         : bei 4-seitig gehaltenen Wänden: Miitenabstände der aussteifenden Wände");
            tw.WriteLine("@Floor    : Nummer des Geschosses");
            tw.WriteLine("@d1       : Dicke der aussteifenden Wand bei 3-seitig gehaltenen Wänden, sonst Null.");
            tw.WriteLine("@d2       : Dicke der aussteifenden Wand bei 4-seitig gehaltenen Wänden, sonst Null.");
            tw.WriteLine("@Name     : Bezeichnung der Wand (nicht erforderlich)");
            tw.WriteLine("@-------------------------------------------------------------------------------------------------------------");
            tw.WriteLine("@MW_WALL_PARAM Num Art Typ         Hs         d0         l0          b Floor         d1         d2 Name");

            // Walls are numbered from 1 in the file, so list index i is written as number i + 1.
            for (int i = 1; i <= Count; i++)
                this[i - 1].AsciiWrite(tw, i);

            //Write out Wall Loads
            tw.WriteLine("");
            tw.WriteLine("@MW_WALL_LOADS - Wandlasten [kN/cm²]");
            tw.WriteLine("@-----------------------------------------------------------------------------");
            tw.WriteLine("@Nr   : lfd. Nummer der Wand");
            tw.WriteLine("@g0   : Eigengewicht der Tragschicht. Wird vom Programm automatisch ermittelt.");
            tw.WriteLine("@gz   : Eigengewichtszuschlag (bspw. Trennwandzuschlag)");
            tw.WriteLine("@gw   : Gesamtgewicht der Wand (gw=g0+gz)");
            tw.WriteLine("@-----------------------------------------------------------------------------");
            tw.WriteLine("@MW_WALL_LOADS Nr         g0         gz         gw");
            // Loads are written with eight decimals, padded to width 10; ToString without a
            // culture uses the current culture's decimal separator.
            for (int z = 1; z <= this.Count; z++)
                tw.WriteLine(" MW_WALL_LOADS {0} {1} {2} {3}",
                    z.ToString().PadLeft(2),
                    this[z - 1].g0.ToString("F8").PadLeft(10),
                    this[z - 1].gz.ToString("F8").PadLeft(10),
                    this[z - 1].gw.ToString("F8").PadLeft(10));

            tw.WriteLine("");

            return true;
        }
        /// <summary>
        /// Appends to whatever walls the collection already holds rather than replacing them.
        /// </summary>
        internal bool AsciiRead(string[] lines, ref CMWErr err) {
            string[] valuelines;
            if (TextHelper.GetValueLines(lines, "MW_WALL_PARAM", out valuelines)) {
                for (int i = valuelines.GetLowerBound(0); i <= valuelines.GetUpperBound(0); i++) {
                    // The wall is added before it is parsed, so a line that fails to convert
                    // leaves a partly filled wall in the collection.
                    var wand = Add(new CMWWall());
                    try {
                        wand.AsciiRead(valuelines[i]);
                    }
                    catch {
                        err.ErrType = eMWErrType.Error;
                        err.TargetSite = eMWTargetSite.Wall;
                        // Count already includes the failing wall, so starting from an empty
                        // collection this is the 1-based number of the bad value line.
                        err.Number = this.Count;
                        err.ErrNumber = eMWErrNumber.AsciiReadCanotConvertLine;
                        return false;
                    }
                }
            }
            else {
                // Reached when GetValueLines reports false for MW_WALL_PARAM; the collection is
                // left unchanged.
                err.ErrType = eMWErrType.Error;
                err.TargetSite = eMWTargetSite.Walls;
                err.Number = this.Count;
                err.ErrNumber = eMWErrNumber.AsciiReadCanotReadLine;
                return false;
            }
            return true;
        }
        /// <summary>
        /// Passes each wall its zero-based position together with ebh, so the loads come back in
        /// wall order.
        /// </summary>
        internal CMWLoadCollection GetWallDeathLoads(double ebh) {
            int index = 0;
            var result = new CMWLoadCollection();
            foreach (var wall in this) {
                result.Add(wall.GetWallDeathLoad(ebh, index));
                index++;
            }
            return result;
        }
    }
}
