/*
 * Holds a model's masonry materials as an ordered COM-visible list and reads and writes them in
 * the library's @-annotated text format. AsciiWrite prints a long legend of every column and its
 * code values and a column header. It then writes one line per material through that material's
 * own AsciiWrite. AsciiRead takes the MW_MAT value lines that TextHelper finds, creates one
 * material per line and lets it parse itself, reporting the first failure through err. Clone and
 * Copy add a clone of each material, while the range methods share instances.
 */
using System.IO;
using System.Collections;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using Zennelia.MWLib;
using Zennelia.MWLib.Helper;
using Zennelia.MWLib.Interfaces;

namespace Zennelia.MWLib.Material
{
	#region CMWMaterialCollection
	/// <summary>
	/// With ClassInterfaceType.None no class interface is generated, so COM clients use
	/// IMWMaterialCollection, the default interface set here.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[ProgId("Zennelia.MWLib.CMWMaterialCollection")]
	[ComDefaultInterface(typeof(IMWMaterialCollection))]
	public sealed class CMWMaterialCollection : System.Collections.ObjectModel.Collection<CMWMaterial>,IMWMaterialCollection
	{
		#region Methoden
		/// <summary>
		/// Returns the same instance it added, which lets AsciiRead create, add and then fill a
		/// material in one step.
		/// </summary>
		public CMWMaterial Add(CMWMaterial c)
		{
			base.Add(c);
			return c;
		}

		/// <summary>
		/// Returns the passed col, not this one; the materials end up shared between both lists.
		/// </summary>
		public CMWMaterialCollection AddRange(CMWMaterialCollection col)
		{
			foreach (CMWMaterial m in col)
			{
				this.Add(m);
			}
			return col;
		}

		public CMWMaterial Insert(int index, CMWMaterial c)
		{
			base.Insert(index, c);
			return c;
		}

		/// <summary>
		/// Inserting at index and then advancing index keeps col's order: index 0 and [a, b] puts a
		/// at 0 and b at 1, ahead of the older items.
		/// </summary>
		public CMWMaterialCollection InsertRange(int index, CMWMaterialCollection col)
		{
			foreach (CMWMaterial m in col)
			{
				this.Insert(index, m);
				index += 1;
			}
			return col;
		}

		/// <summary>
		/// Removes by position; Collection&lt;T&gt; throws ArgumentOutOfRangeException for an index
		/// outside 0 to Count-1.
		/// </summary>
		public void Delete(int index)
		{
			this.RemoveAt(index);
		}

		public CMWMaterialCollection Clone()
		{
			return this.Copy(new CMWMaterialCollection());
		}

		/// <summary>
		/// Clears col before filling it with a clone of each material and returns col; Clone hands
		/// in a new empty collection.
		/// </summary>
		public CMWMaterialCollection Copy(CMWMaterialCollection col)
		{
			col.Clear();
			foreach (CMWMaterial m in this)
			{
				col.Add(m.Clone());
			}
			return col;
		}

		public bool Verify(CMWErr err)
		{
			return false;
		}

		/// <summary>
		/// Hands out the list's own enumerator, giving COM clients a plain IEnumerator to walk the
		/// materials.
		/// </summary>
		public IEnumerator NewEnum()
		{
			return this.GetEnumerator();
		}

		internal bool AsciiWrite(TextWriter tw)
		{
			// The legend is for human readers: every line starts with @, and enum codes are
			// printed as integers through {0:F0} next to their German names.
			tw.WriteLine("@MW_MAT: Materialdefinition Mauerwerk");
			tw.WriteLine("@--------------------------------------------------------------------------------------------------------------------------------------");
			tw.WriteLine("@Basisdaten:");
			tw.WriteLine("@ID               : Primary Key ( nur bei benutzerdefinierten Materialien");
			tw.WriteLine("@Norm             : Bemessungsnorm");
			tw.WriteLine("@                   {0:F0}=DIN 1053-1", (int)eMWNorm.DIN_1053_1);
			tw.WriteLine("@                   {0:F0}=DIN 1053-100", (int)eMWNorm.DIN_1053_100);
			tw.WriteLine("@                   {0:F0}=DIN EN 1996-1", (int)eMWNorm.EN_1996);
			tw.WriteLine("@NA               : Nationaler Anhang");
			tw.WriteLine("@                   {0:F0}=DIN EN 1996", (int)eMWNA.DIN_EN_1996);
			tw.WriteLine("@                   {0:F0}=ÖNORM EN 1996", (int)eMWNA.ÖNORM_B_1996);
			tw.WriteLine("@                   {0:F0}=DINA to BS EN 1996", (int)eMWNA.NA_BS_EN_1996);
			tw.WriteLine("@MWTyp            : Art des Mauerwerks");
			tw.WriteLine("@                   {0:F0}=Rezeptmauerwerk", (int)eMWMTyp.Norm);
			tw.WriteLine("@                   {0:F0}=Mauerwerk nach Zulassung", (int)eMWMTyp.Approval);
			tw.WriteLine("@                   {0:F0}=benutzerdefineirtes Material", (int)eMWMTyp.Userdefined);
			tw.WriteLine("@Plan             : Gibt an, ob es sich um Plansteine handelt");
			// Plan has no enum behind it here, so its two codes are written as the literals 0 and
			// 1.
			tw.WriteLine("@                   {0:F0}=keine Planstein", 0);
			tw.WriteLine("@                   {0:F0}=Planstein", 1);
			tw.WriteLine("@Is1053-1         : Gibt an, ob das Produkt für die Berechnung nach DIN 1053-1 zugelassen ist.");
			tw.WriteLine("@Is1053-100       : Gibt an, ob das Produkt für die Berechnung nach DIN 1053-100 zugelassen ist.");
			tw.WriteLine("@IsEN1996         : Gibt an, ob das Produkt für die Berechnung nach EN 1996 zugelassen ist.");
			tw.WriteLine("@IsDesignSM       : Gibt an, ob das Produkt für die Berechnung nach dem vereinfachten Verfahren zugelassen ist.");
			tw.WriteLine("@IsDesignGM       : Gibt an, ob das Produkt für die Berechnung nach dem genaueren Verfahren zugelassen ist.");
			tw.WriteLine("@Category         : Kategorie der Mauersteine");
			tw.WriteLine("@Group            : Gruppe der Mauersteine.");
			tw.WriteLine("@Name             : Bezeichnung des Mauerwerks");
			tw.WriteLine("@TypName          : Bezeichnung des Steintyps");
			tw.WriteLine("");
			tw.WriteLine("@Zulassungsdaten:");
			tw.WriteLine("@Producer     : Primary Key Hersteller( nur bei Mauerwerk nach Zulassung");
			tw.WriteLine("@Product      : Primary Key Zulassungen( nur bei Mauerwerk nach Zulassung");
			tw.WriteLine("@HName        : Herstellername");
			tw.WriteLine("@PName        : Produktname");
			tw.WriteLine("@ZNummer      : Zulassungsnummer");
			tw.WriteLine("");
			tw.WriteLine("@Parameter:");
			tw.WriteLine("@STyp         : Steinart");
			tw.WriteLine("@               {0:F0}=Mauerziegel", (int)eMWSTyp.Mauerziegel);
			tw.WriteLine("@               {0:F0}=Kalksandsteine", (int)eMWSTyp.Kalksandsteine);
			tw.WriteLine("@               {0:F0}=Porenbetonsteine", (int)eMWSTyp.Porenbetonsteine);
			tw.WriteLine("@               {0:F0}=Leichtbetonsteine", (int)eMWSTyp.Leichtbetonsteine);
			tw.WriteLine("@               {0:F0}=Normalbetonsteine", (int)eMWSTyp.Normalbetonsteine);
			tw.WriteLine("@               {0:F0}=Hüttensteine", (int)eMWSTyp.Huettensteine);
			tw.WriteLine("@Typ          : Steintyp");
			tw.WriteLine("@               {0:F0}=Vollblock", (int)eMWTyp.Vollblock);
			tw.WriteLine("@               {0:F0}=Hohlblock", (int)eMWTyp.Hohlblock);
			tw.WriteLine("@               {0:F0}=Hochloch", (int)eMWTyp.Hochloch);
			tw.WriteLine("@StFk         : Steinfestigkeitsklasse");
			tw.WriteLine("@MG           : Mörtelgruppe");
			tw.WriteLine("@               {0:F0}=MG I", (int)eMWMG.MGI);
			tw.WriteLine("@               {0:F0}=MG II", (int)eMWMG.MGII);
			tw.WriteLine("@               {0:F0}=MG IIa", (int)eMWMG.MGIIa);
			tw.WriteLine("@               {0:F0}=MG III", (int)eMWMG.MGIII);
			tw.WriteLine("@               {0:F0}=MG IIIa", (int)eMWMG.MGIIIa);
			tw.WriteLine("@               {0:F0}=MG LM21", (int)eMWMG.MGLM21);
			tw.WriteLine("@               {0:F0}=MG LM36", (int)eMWMG.MGLM36);
			tw.WriteLine("@               {0:F0}=MG DM", (int)eMWMG.MGDM);
			tw.WriteLine("@Rk           : Rohdichteklasse");
			tw.WriteLine("@MTyp         : Mörtelgruppe");
			tw.WriteLine("@               {0:F0}=Rezeptmörtel", (int)eMWMortarType.Prescibed);
			tw.WriteLine("@               {0:F0}=Mörtel nach Eignungstest", (int)eMWMortarType.Designed);
			tw.WriteLine("");
			tw.WriteLine("@Werte nach DIN 1053-1:");
			tw.WriteLine("@Sigma0       : Grundwert der zulässigen Druckspannung");
			tw.WriteLine("@BetaR        : Rechenwert der Druckfestigkeit");
			tw.WriteLine("@Sigma0HS     : Abgeminderte Haftscherfestigkeit");
			tw.WriteLine("@BetaRHS      : Rechenwert der abgeminderte Haftscherfestigkeit");
			tw.WriteLine("@BetaRZ       : Rechenwert der Zugfestigkeit");
			tw.WriteLine("@BetaNst      : Steindruckfestigkeit");
			tw.WriteLine("@MaxSigmaZ    : maximal zulässige Zugspannung");
			tw.WriteLine("@MaxTauS      : maximal zulässige Schubspannung");
			tw.WriteLine("@FacZulSigmaZ : Abmidenrungsfaktor für die maximal zulässige Zugspannung");
			tw.WriteLine("@FacZulTau    : Abmidenrungsfaktor für die maximal zulässige Schubspannung");
			tw.WriteLine("");
			tw.WriteLine("@Werte nach DIN 1053-100 und EN 1996");
			tw.WriteLine("@fk           : charakteristischer Wert der Druckfestigkeit");
			tw.WriteLine("@fb           : Normierte Steindruckfestigkeit");
			tw.WriteLine("@fm           : Mörteldruckfestigkeit");
			tw.WriteLine("@fbk          : Steindruckfestigkeit");
			tw.WriteLine("@fbz          : charakteristischer Wert der Steinzugfestigkeit");
			tw.WriteLine("@fvk0         : charakteristischer Wert der abgeminderten Haftscherfestigkeit");
			tw.WriteLine("@maxfvk       : Höchstwert der Schubfestigkeit.");
			tw.WriteLine("@maxfxk1      : Höchstwert der Zugfestigkeit senkrecht zur Lagerfuge");
			tw.WriteLine("@maxfxk2      : Höchstwert der Zugfestigkeit parallel zur Lagerfuge");
			tw.WriteLine("@Facfxk1      : Abminderungsfaktor für den charakteristischen Wert der Zugfestigkeit senkrecht zur Lagerfuge.");
			tw.WriteLine("@Facfxk2      : Abminderungsfaktor für den charakteristischen Wert der Zugfestigkeit parallel zur Lagerfuge.");
			tw.WriteLine("@Facfvk       . Abminderungsfaktor für den charakteristischen Wert der Schubfestigkeit.");
			tw.WriteLine("");
			tw.WriteLine("@Lastausbreitung");
			tw.WriteLine("@Alpha        : Lastausbreitungswinkel");
			tw.WriteLine("");
			tw.WriteLine("@Verformungskennwerte");
			tw.WriteLine("@Es           : Langzeit-E-Modul");
			tw.WriteLine("@El           : Kurzzeit-E-Modul");
			tw.WriteLine("@Ek           : E-Modul für die Schnittkraftermittlung");
			tw.WriteLine("@ef           : Feuchtedehung");
			tw.WriteLine("@phi          : Endkriechzahl");
			tw.WriteLine("@aT           : Wärmedehnungskoeffizient");
			tw.WriteLine("@-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------");
			// This line names the columns of the material lines written after it, one per material
			// in list order.
			tw.WriteLine("@MW_MAT    ID  Norm    NA MWTyp  Plan Is1053-1 Is1053-100 IsEN1996 IsDesignSM IsDesignGM   Category      Group Name                       TypName   Producer Product ProducerName               ProductName                ProductCode                 STyp   Typ  StFk    MG    Rk  MTyp     Sigma0      BetaR   Sigma0HS    BetaRHS     BetaRZ    BetaNst  MaxSigmaZ    MaxTauS  FacZulSiZ  FacZulTau         fk         fb         fm        fbk        fbz       fvk0     maxfvk    maxfxk1    maxfxk2    Facfxk1    Facfxk2     Facfvk      Alpha         Es         El         Ek         ef        phi         aT      Gamma       fxk1       fxk2         Gk");
			foreach (CMWMaterial m in this)
			{
				m.AsciiWrite(tw);
			}
			// A blank line closes the block after the last material.
			tw.WriteLine("");
			return true;
		}

		/// <summary>
		/// Reads materials from the whole text in lines, where TextHelper.GetValueLines picks out
		/// the MW_MAT value lines into m. New materials are appended to whatever the collection
		/// already holds. Reading stops at the first line that cannot be converted.
		/// </summary>
		internal bool AsciiRead(string[] lines, ref CMWErr err)
		{
			string[] m;

			//
			// Einleseteil MW_MAT:
			//

			if(TextHelper.GetValueLines(lines, "MW_MAT", out m))
			{
				// Uses the array's own bounds, so every entry of m is read whatever its lower
				// bound is.
				for(int i = m.GetLowerBound(0); i <= m.GetUpperBound(0); i++)
				{
					// The material is added before it is parsed, so a line that fails leaves its
					// partly filled material in the collection.
					CMWMaterial mInstance = this.Add(new CMWMaterial());
					try
					{
						// Each value line is handed whole to the new material; splitting it into
						// fields is left to CMWMaterial.AsciiRead.
						mInstance.AsciiRead(m[i]);
					}
					catch
					{
						// Any exception from the parse becomes one error record; Number is Count
						// after the failing material was added, e.g. 3 when the third line fails
						// and the collection was empty before the call.
						err.ErrType = eMWErrType.Error;
						err.TargetSite = eMWTargetSite.Wall;
						err.Number = this.Count;
						err.ErrNumber = eMWErrNumber.AsciiReadCanotConvertLine;
						return false;
					}
				}
			}
			else
			{
				// No MW_MAT lines were found: nothing is added, and the error marks the line as
				// unreadable rather than unconvertible, with target site Walls.
				err.ErrType = eMWErrType.Error;
				err.TargetSite = eMWTargetSite.Walls;
				err.ErrNumber = eMWErrNumber.AsciiReadCanotReadLine;
				return false;
			}

			// Reached only when every MW_MAT line was read without an exception.
			return true;
		}
		#endregion
	}
	#endregion
}
