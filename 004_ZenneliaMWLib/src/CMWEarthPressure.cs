/*
 * Computes horizontal earth pressure diagrams on a wall as a COM-visible object. The input soil
 * layering is cloned, cut at the fill height he and at the water level hw, and each layer gets
 * vertical stresses, active and at-rest coefficients, and ordinates for soil weight, cohesion,
 * surface load and a strip load taken from Loads[0]. For a broken surface, three trimmed copies of
 * the layering are computed separately and merged through polygon union and intersection.
 * Compaction pressure, the mue weighting, an optional redistribution to a constant diagram and a
 * shift of the top to depth 0 follow in that order, leaving the result in ResultSoilLayers.
 */
using System;
using System.Runtime.InteropServices;

namespace Zennelia.MWLib
{
	using Helper;
	using Interfaces;

	/// <summary>
	/// CMWEarthPressure.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[ProgId("Zennelia.MWLib.CMWEarthPressure")]
	[ComDefaultInterface(typeof (IMWEarthPressure))]
	public class CMWEarthPressure : IMWEarthPressure
	{
		#region private-members
		/// <summary>
		/// Turned into the wall friction angle per layer by setdelta as DeltaFac * phi; for
		/// example, 0.5 with phi = 30 gives delta = 15.
		/// </summary>
		private double m_DeltaFac;
		/// <summary>
		/// Weight used in combineEP: 1 keeps only the active ordinates, 0 keeps only the at-rest
		/// ordinates, and values in between blend them linearly.
		/// </summary>
		private double m_mue;
		/// <summary>
		/// Selects the branch in OnCalcEP and OnVerify; with any value other than continuous or
		/// broken, OnCalcEP computes no active or at-rest ordinates before compaction and
		/// combination.
		/// </summary>
		private eMWSlope m_Slope;
		private eMWEPFigure m_EPFigure;
		private eMWCompationEP m_CompEP;
		/// <summary>
		/// Width used by the DIN 4085 compaction routine to reduce the at-rest compaction pressure.
		/// m_b is never read by the calculation; it is only copied, cleared and written to or read
		/// from ASCII.
		/// </summary>
		private double m_CompEP_b;
		/// <summary>
		/// Depth of the water level, positive downward; layers ending below it are marked submerged
		/// and receive water pressure that grows with (x - hw).
		/// </summary>
		private double m_hw;
		/// <summary>
		/// Becomes the lower border of the computed layering and the height that the redistributed
		/// diagram is spread over.
		/// </summary>
		private double m_he;
		private double m_le;
		private double m_alphae;
		/// <summary>
		/// h1, l1 and alpha1 enter the calculation only when Slope is broken.
		/// </summary>
		private double m_h1;
		private double m_l1;
		private double m_alpha1;
		private double m_b;
		private double m_q0;
		private int m_AGrp;
		/// <summary>
		/// Created with one continuous load; the calculation and the ASCII IO use only element 0.
		/// </summary>
		private CMWLoadCollection m_Loads;
		private CMWSoilLayerCollection m_SoilLayers;
		/// <summary>
		/// Stays null until CalcEP runs; each run replaces it with a new collection.
		/// </summary>
		private CMWSoilLayerCollection m_ResultSoilLayers;
		#endregion
		#region constructor/destructor
		/// <summary>
		/// Konstruktor von CMWEarthPressure.
		/// </summary>
		public CMWEarthPressure()
		{
			m_Loads = new CMWLoadCollection();
			// Ensures m_Loads[0] exists for OnCalcEP and AsciiWrite.
			m_Loads.Add(new CMWLoad(eMWLoadType.ContinuousLoad));
			m_SoilLayers = new CMWSoilLayerCollection();
			// OnClear empties m_SoilLayers, so the collection must be created before this call.
			OnClear();
		}

		/// <summary>
		/// Destruktor von CMWEarthPressure.
		/// </summary>
		~CMWEarthPressure()
		{
			// Finalizer, run only when the garbage collector finalizes the object; it empties the
			// load collection and drops the input layering reference.
			m_Loads.Clear();
			m_Loads = null;

			m_SoilLayers = null;
		}
		#endregion
		#region properties

		/// <summary>
		/// Faktor für den Wandreibungswinkel.
		/// </summary>
        public double DeltaFac
        {
			get { return m_DeltaFac; }
			set { m_DeltaFac = value; }
		}

		/// <summary>
		/// Wichtungsfaktor für erhöhten aktiven Erddruck mue=0 => Erddruckedruck; mue=1 => aktiver Erddruck.
		/// </summary>
		public double mue
		{
			get { return m_mue; }
			set { m_mue = value; }
		}

		/// <summary>
		/// Art der Berechnung des Erddrucks (parallele Ansicht: nur aktiv möglich.
		/// </summary>
		public eMWSlope Slope
		{
			get { return m_Slope; }
			set { m_Slope = value; }
		}

		/// <summary>
		/// Art der Erddruckfigur; ungleichdreieckig = umgelagert, normal = dreieckig.
		/// </summary>
		public eMWEPFigure EPFigure
		{
			get { return m_EPFigure; }
			set { m_EPFigure = value; }
		}

		/// <summary>
		/// Verdichtungserdruck Art.
		/// </summary>
		public eMWCompationEP CompEP
		{
			get { return m_CompEP; }
			set { m_CompEP = value; }
		}

		/// <summary>
		/// Verdichtungserdruck Breite der Baugrube.
		/// </summary>
		public double CompEP_b
		{
			get { return m_CompEP_b; }
			set { m_CompEP_b = value; }
		}

		/// <summary>
		/// Höhe des Grundwasserspiegels im Erdkörper (positiv abwärts).
		/// </summary>
		public double hw
		{
			get { return m_hw; }
			set { m_hw = value; }
		}

		/// <summary>
		/// Anschütthöhe an der Wand.
		/// </summary>
		public double he
		{
			get { return m_he; }
			set { m_he = value; }
		}

		/// <summary>
		/// Längsausdehnung der Anschüttung an der Wand.
		/// </summary>
		public double le
		{
			get { return m_le; }
			set { m_le = value; }
		}

		/// <summary>
		/// Neigung der Geländeoberfläche an der Wand.
		/// </summary>
		public double alphae
		{
			get { return m_alphae; }
			set { m_alphae = value; }
		}

		/// <summary>
		/// Anschütthöhe der ersten Berme.
		/// </summary>
		public double h1
		{
			get { return m_h1;}
			set { m_h1 = value; }
		}

		/// <summary>
		/// Längsausdehnung der Anschüttung der ersten Berme.
		/// </summary>
		public double l1
		{
			get { return m_l1;}
			set { m_l1 = value; }
		}

		/// <summary>
		/// Neigung der Geländeoberfläche der ersten Berme.
		/// </summary>
		public double alpha1
		{
			get { return m_alpha1;}
			set { m_alpha1 = value; }
		}
	
		/// <summary>
		/// Breite des zu verfüllenden Bereiches zur Ermittlung des Verdichtungserddruckes.
		/// </summary>
		public double b
		{
			get { return m_b; }
			set { m_b = value; }
		}

		/// <summary>
		/// Flächenlast.
		/// </summary>
		public double q0
		{
			get { return m_q0; }
			set { m_q0 = value; }
		}

		/// <summary>
		/// Nummer der Einwirkung.
		/// </summary>
		public int AGrp
		{
			get { return m_AGrp; }
			set { m_AGrp = value; }
		}
		
		/// <summary>
		/// Lasten auf der Erdoberfläche.
		/// </summary>
		public CMWLoadCollection Loads
		{
			// Read-only: the collection instance is fixed for the object's lifetime, and loads are
			// changed through its contents.
			get { return m_Loads; }
		}

		/// <summary>
		/// Bodenschichtung der Erddruckermittlung.
		/// </summary>
		public CMWSoilLayerCollection SoilLayers
        {
			get { return m_SoilLayers; }
			// Replacing the input collection here also changes which instance OnClear, OnCopy and
			// OnCalcEP later work on.
			set { m_SoilLayers = value; }
		}

		/// <summary>
		/// Ergebisse der Erddruckermittlung (Bodenschichtung mit eingetragenem Erddruck).
		/// </summary>
		public CMWSoilLayerCollection ResultSoilLayers
		{
			get { return m_ResultSoilLayers; }
			set
			{
				// Any value set here is overwritten by the next CalcEP.
				m_ResultSoilLayers = value;
			}
		}
		#endregion
		#region public-methods
		/// <summary>
		/// Method <c>Clone</c> klont das Erddruckobjekt.
		/// </summary>
		/// <returns>Geklontes Erddruckobjekt.</returns>
		public CMWEarthPressure Clone()
		{
			// Clone copies into a freshly constructed object, which already holds its default load
			// before Loads.Copy fills it.
			return OnClone();
		}

		/// <summary>
		/// Method <c>Copy</c> kopiert das aktuelle Erddruckobjekt auf ein übergebenes.
		/// </summary>
		/// <param name="ep">Empfangendes Erddruckobjekt.</param>
		/// <returns>Kopiertes Erddruckobjekt.</returns>
		public CMWEarthPressure Copy(CMWEarthPressure ep)
		{
			return OnCopy(ep);
		}

		/// <summary>
		/// Method <c>Clear</c> löscht ein Erddruckobjekt.
		/// </summary>
		public void Clear()
		{
			OnClear();
		}

		/// <summary>
		/// Method <c>CalcEP</c> berechnet den Erddruck.
		/// </summary>
		public void CalcEP()
		{
			// Exceptions from the computation are caught, printed to the console and reported in a
			// modal message box, so the caller gets no exception and ResultSoilLayers keeps
			// whatever stage the calculation had reached.
			try // fehlerbehaftet, wenn Geometrie für exakte Berechnung des Verdichtungsdruckes zu ungenau ist.
			{
				OnCalcEP();
			}
			catch (Exception ex)
			{
				System.Console.WriteLine("{0} Exception bei Ermittlung des Erddrucks aufgetreten.", ex);
				System.Windows.Forms.MessageBox.Show("Fehler bei Erddruckberechnung","Fehler",
					System.Windows.Forms.MessageBoxButtons.OK);
			}
		}
		#endregion  
		#region	private/protected-methods
		virtual protected CMWEarthPressure OnClone()
		{
			return OnCopy(new CMWEarthPressure());
		}
		
		virtual protected CMWEarthPressure OnCopy(CMWEarthPressure ep)
		{
			// Every scalar input is copied, including CompEP and CompEP_b, which OnClear leaves
			// untouched.
			ep.DeltaFac = this.m_DeltaFac;
			ep.mue = this.m_mue;
			ep.Slope = this.m_Slope;
			ep.EPFigure = this.m_EPFigure;
			ep.CompEP = this.m_CompEP;
			ep.CompEP_b = this.m_CompEP_b;
			ep.hw = this.m_hw;
			ep.he = this.m_he;
			ep.le = this.m_le;
			ep.alphae = this.m_alphae;
			ep.h1 = this.m_h1;
			ep.l1 = this.m_l1;
			ep.alpha1 = this.m_alpha1;
			ep.b = this.m_b;
			ep.q0 = this.m_q0;
			ep.AGrp = this.m_AGrp;
			// The collections are copied into the receiver's existing collections;
			// ResultSoilLayers is not copied, so the receiver must run CalcEP again to get
			// results.
			this.m_Loads.Copy(ep.Loads);
			this.m_SoilLayers.Copy(ep.SoilLayers);

			return ep;
		}
		
		virtual protected void OnClear()
		{
			// Resets the scalar inputs and empties the input layering; CompEP, CompEP_b, the loads
			// and the last results are kept.
			m_DeltaFac = 0.0;
			m_mue = 0.0;
			m_Slope = eMWSlope.Undefined;
			m_EPFigure = eMWEPFigure.Undefined;
			m_hw = 0.0;
			m_he = 0.0;
			m_le = 0.0;
			m_alphae = 0.0;
			m_h1 = 0.0;
			m_l1 = 0.0;
			m_alpha1 = 0.0;
			m_b = 0.0;
			m_q0 = 0.0;
			m_AGrp = 0;
			m_SoilLayers.Clear();
		}

		virtual protected void OnCalcEP()
		{
			// All following steps divide and rewrite this clone, and the input layering is not
			// passed to any of them.
			m_ResultSoilLayers = m_SoilLayers.Clone();
			m_ResultSoilLayers.DebugPrintOut("Übergebene Bodenschichtung");

			// The layering is trimmed to he before the water split, so the water boundary is
			// inserted only within the fill height.
			AdjustLowerBorder(m_ResultSoilLayers, he);
			insertGroundWaterLevel(m_ResultSoilLayers);
			m_ResultSoilLayers.DebugPrintOut("Nach Grundwasser einfügen");

			switch (m_Slope)
			{
				// A single surface with inclination alphae and surcharge q0 is assumed down the
				// whole layering.
				case eMWSlope.continuous:
					calcVerticalStresses(m_ResultSoilLayers);
					m_ResultSoilLayers.DebugPrintOut("Mit Vertikalspannungen");

					calcActiveEP(m_ResultSoilLayers, m_alphae, m_q0, m_Loads[0]);
					calc0EP(m_ResultSoilLayers, m_alphae, m_q0, m_Loads[0]);
					m_ResultSoilLayers.DebugPrintOut("Nach allgemeiner Erddruckberechung");
					break;

				// A covers the full layering with a flat surface and surcharge q0; b starts at
				// depth x with inclination alpha1 and no surcharge; c starts at he - h1, flat and
				// unloaded.
				case eMWSlope.broken: // Vergleich beider Schollen
				{
					CMWSoilLayerCollection slcolA = m_ResultSoilLayers.Clone();
					CMWSoilLayerCollection slcolb = m_ResultSoilLayers.Clone();
					CMWSoilLayerCollection slcolc = m_ResultSoilLayers.Clone();

					slcolc[0].xi = he - h1;
					// Depth where layering b begins; for example, h1 - he = 100, l1 = 200 and le =
					// 100 give x = 50.
					double x = (h1 - he) / l1 * le;
					// Layers lying completely above x are removed, and the first remaining layer
					// is trimmed to start at x.
					do
					{
						if (x > slcolb[0].xk)
						{
							slcolb.Delete(0);
						}
						else
						{
							slcolb[0].xi = x;
							break;
						}
					} while (slcolb.Count > 0);
					// If x lies below every layer, a default layer is added so that the later
					// steps still find element 0.
					if (slcolb.Count == 0) slcolb.Add(new CMWSoilLayer());

					double dhcl = 10.0;
					slcolA.CleanUp(dhcl);
					slcolb.CleanUp(dhcl);
					slcolc.CleanUp(dhcl);

					calcVerticalStresses(slcolA);
					calcVerticalStresses(slcolb);
					calcVerticalStresses(slcolc);

					// Each partial layering gets its own surface inclination and surcharge, while
					// the same strip load Loads[0] is applied to all three.
					calcActiveEP(slcolA, 0.0, m_q0, m_Loads[0]);
					calcActiveEP(slcolb, m_alpha1, 0, m_Loads[0]);
					calcActiveEP(slcolc, 0.0, 0.0, m_Loads[0]);

					calc0EP(slcolA, 0.0, m_q0, m_Loads[0]);
					calc0EP(slcolb, m_alpha1, 0, m_Loads[0]);
					calc0EP(slcolc, 0.0, 0.0, m_Loads[0]);

					// The result starts as a copy of A, so its surcharge ordinates come from A
					// before clipping realigns them.
					m_ResultSoilLayers = slcolA.Clone();
					m_ResultSoilLayers.DebugPrintOut("Mit Verkehrslast");

					// When h1 >= he, the ground part is the union of A and b, then intersected
					// with c; otherwise A and b are intersected first and then united with c. The
					// at-rest ground part follows the same pattern, and the surcharge parts are
					// united with A alone.
					if (h1 >= he)
					{
						ClipSlCol(m_ResultSoilLayers, slcolA, slcolA, eMWEPType.eap, eClippingType.union);
						m_ResultSoilLayers.DebugPrintOut("Mit Verkehrslast 2");
						ClipSlCol(m_ResultSoilLayers, slcolA, slcolb, eMWEPType.eag, eClippingType.union);
						ClipSlCol(m_ResultSoilLayers, m_ResultSoilLayers, slcolc, eMWEPType.eag, eClippingType.intersection);
						ClipSlCol(m_ResultSoilLayers, slcolA, slcolA, eMWEPType.e0p, eClippingType.union);
						ClipSlCol(m_ResultSoilLayers, slcolA, slcolb, eMWEPType.e0g, eClippingType.union);
						ClipSlCol(m_ResultSoilLayers, m_ResultSoilLayers, slcolc, eMWEPType.e0g, eClippingType.intersection);
					}
					else 
					{
						ClipSlCol(m_ResultSoilLayers, slcolA, slcolA, eMWEPType.eap, eClippingType.union);
						ClipSlCol(m_ResultSoilLayers, slcolA, slcolb, eMWEPType.eag, eClippingType.intersection);
						ClipSlCol(m_ResultSoilLayers, m_ResultSoilLayers, slcolc, eMWEPType.eag, eClippingType.union);
						ClipSlCol(m_ResultSoilLayers, slcolA, slcolA, eMWEPType.e0p, eClippingType.union);
						ClipSlCol(m_ResultSoilLayers, slcolA, slcolb, eMWEPType.e0g, eClippingType.intersection);
						ClipSlCol(m_ResultSoilLayers, m_ResultSoilLayers, slcolc, eMWEPType.e0g, eClippingType.union);
					}
				} break;
			}

			// Compaction is added for both active and at-rest ordinates before combineEP, so the
			// mue weighting also applies to it.
			InsertCompactionEP(m_ResultSoilLayers, eMWEP.EA);
			InsertCompactionEP(m_ResultSoilLayers, eMWEP.E0);
			m_ResultSoilLayers.DebugPrintOut("Verdichtungserddruck");

			combineEP(m_ResultSoilLayers);
			m_ResultSoilLayers.DebugPrintOut("Erddruckkombination");

			// Redistribution works on the combined eg and ep ordinates, so it must follow
			// combineEP.
			redistributeEP(m_ResultSoilLayers);
			m_ResultSoilLayers.DebugPrintOut("Nach Erddruckumlagerung");

			// Shifts the diagram so that its top lies at depth 0.
			AdjustSoilLayerCollection(m_ResultSoilLayers, 0.0);
		}

		private void AdjustLowerBorder(CMWSoilLayerCollection slcol, double hlim)
		{
			// For example, layers 0-200 and 200-500 with hlim = 300 become 0-200, 200-300 and
			// 300-500, and the last layer is then deleted.
			slcol.Divide(hlim);
			// The loop deletes from the end, so the indices still to be visited stay valid.
			for (int i=slcol.Count-1; i>=0; i--)
			{
				if (slcol[i].xk > hlim)
				{
					slcol.Delete(i);
				}
			}
			// If the layering ends above hlim, the last layer is stretched down to hlim.
			if (slcol[slcol.Count - 1].xk < hlim)
			{
				slcol[slcol.Count - 1].xk = hlim;
			}
		}

		private void AdjustSoilLayerCollection(CMWSoilLayerCollection slcol, double hOK)
		{
			if (slcol[0].xi != hOK)
			{
				// Every layer is moved by the same amount; for example, a first xi of -50 with hOK
				// = 0 gives dh = 50, and a layer 100-200 moves to 150-250.
				double dh = hOK - slcol[0].xi;
				foreach (CMWSoilLayer sl in slcol)
				{
					sl.xi += dh;
					sl.xk += dh;
				}
			}
		}

		virtual protected bool OnVerify(CMWErr err)
		{
			// Returns false at the first failed check, and on failure sets only ErrType.
			switch (Slope)
			{					
				case eMWSlope.Undefined:
					err.ErrType = eMWErrType.Error;
					return false;
				case eMWSlope.continuous:
					foreach (CMWSoilLayer sl in SoilLayers)
					{
						int ipenalty = 0;
						// An alphae above phi would make sin(phi - beta) negative under the square
						// root in setKagh and settheta.
						if (alphae > sl.phi)
						{
							err.ErrType = eMWErrType.Error;
							return false;
						}
						ipenalty++;
					}
					if (hw < 0.0)
					{
						err.ErrType = eMWErrType.Error;
						return false;
					}
					break;
				case eMWSlope.broken:
				{
					// Angle of the slope, in degrees, between the wall fill and the first berm;
					// for example, h1 - he = 100 and l1 = 100 give 45.
					double R_max = atanD((h1 - he) / l1);
					foreach (CMWSoilLayer sl in SoilLayers)
					{
						int ipenalty = 0;
						if (R_max > sl.phi)
						{
							err.ErrType = eMWErrType.Error;
							return false;
						}
						ipenalty++;
					}
					if (hw < h1 - he)
					{
						err.ErrType = eMWErrType.Error;
						return false;
					}
					break;
				}
				// Any other slope value passes without checks.
				default:
					return true;
			}

			return true;
		}


		#endregion
		#region IO
		/// <summary>
		/// Wiedergabe im ASCII-Format.
		/// </summary>
		/// <param name="tw"></param>
		/// <returns></returns>
		internal bool AsciiWrite(System.IO.TextWriter tw)
		{
			// Header lines start with @, and the data line starts with a space and the tag that
			// AsciiRead searches for.
			tw.WriteLine("@MW_WALL_EP - Erddruck");
			tw.WriteLine("@-------------------------------------------------------------------------------------------------------------"); 
			tw.WriteLine("@DeltaFac : Faktor für Wandreibungswinkel");
			tw.WriteLine("@mue      : Wichtungsfaktor für erhöhten aktiven Erddruck");
			tw.WriteLine("@         : mue=1: aktiver Erddruck, mue=0:Erddruchedruck, 0 kleiner mue größer 1: erhöhter aktiver Erddruck.");
			tw.WriteLine("@he       : Anschütthöhe an der Wand");
			tw.WriteLine("@le       : Längsausdehnung der Anschüttung an der Wand");
			tw.WriteLine("@alphae   : Neigung der Geländeoberfläche an der Wand");
			tw.WriteLine("@h1       : Anschütthöhe der ersten Berme");
			tw.WriteLine("@l1       : Längsausdehnung der Anschüttung der ersten Berme");
			tw.WriteLine("@alpha1   : Neigung der Geländeoberfläche der ersten Berme");
			tw.WriteLine("@b        : Breite des zu verfüllenden Raumes zur Ermittlung des Verdichtungsdruckes"); 
			tw.WriteLine("@-------------------------------------------------------------------------------------------------------------"); 
			tw.WriteLine("@MW_WALL_EP   DeltaFac        mue         he         le     alphae         h1         l1     alpha1          b");

			// Each value is written with four decimals, right-aligned in 10 characters, using the
			// current culture; for example, 0.66667 becomes "    0.6667". Slope, EPFigure, CompEP,
			// hw and q0 are not part of this line.
			string sdeltaFac = this.DeltaFac.ToString("F4").PadLeft(10);
			string smue = this.mue.ToString("F4").PadLeft(10);
			string she = this.he.ToString("F4").PadLeft(10);
			string sle = this.le.ToString("F4").PadLeft(10);
			string salphae = this.alphae.ToString("F4").PadLeft(10);
			string sh1 = this.h1.ToString("F4").PadLeft(10);
			string sl1 = this.l1.ToString("F4").PadLeft(10);
			string salpha1 = this.alpha1.ToString("F4").PadLeft(10);
			string sb = this.b.ToString("F4").PadLeft(10);

			tw.WriteLine(" MW_WALL_EP {0} {1} {2} {3} {4} {5} {6} {7} {8}",
				sdeltaFac, smue, she, sle, salphae, sh1, sl1,
				salpha1, sb);
			tw.WriteLine("");

			// Only Loads[0] is written, even if the collection holds more loads.
			if (0 < Loads.Count) 
			{
				tw.WriteLine("@MW_EP_LOADS - Zusatzlasten auf Geländeoberfläche [kN/m²]");
				tw.WriteLine("@-----------------------------------------------------------------------------");
				tw.WriteLine("@Art      : Art der Last.");
				tw.WriteLine("@         : {0:F0} = Linienlast", (int) eMWLoadType.ContinuousLoad);
				tw.WriteLine("@         : {0:F0} = Einzellast", (int) eMWLoadType.SingleLoad);
				tw.WriteLine("@a        : Abstand vom linken Wandrand.");
				tw.WriteLine("@g0       : ständiger Lastanteil.");
				tw.WriteLine("@q0       : veränderlicher Lastanteil)");
				tw.WriteLine("@l        : Lastlänge.");
				tw.WriteLine("@eh       : Horizontaler Abstand der Last zur Wand.");
				tw.WriteLine("@ev       : Vertikaler Abstand der Last zur Wand.");
				tw.WriteLine("@AGrp     : Nummer der Einwirkung");
				tw.WriteLine("@Pos      : Text für Last");
				tw.WriteLine("@-----------------------------------------------------------------------------");
				tw.WriteLine("@MW_EP_LOADS Art         a         g0         q0          l         eh         ev       AGrp Pos");
				CMWLoad load = Loads[0];
				// Load values are written with eight decimals, and Typ and EWGrp are written as
				// integers.
				tw.WriteLine(" MW_EP_LOADS {0} {1} {2} {3} {4} {5} {6} {7} {8}",
					((int) load.Typ).ToString("F0").PadLeft(3),
					load.a.ToString("F8").PadLeft(10),
					load.Gl.ToString("F8").PadLeft(10),
					load.Ql.ToString("F8").PadLeft(10),
					load.l.ToString("F8").PadLeft(10),
					load.ey.ToString("F8").PadLeft(10),
					load.ez.ToString("F8").PadLeft(10),
					(load.EWGrp).ToString("F0").PadLeft(10),
					load.Pos);
				tw.WriteLine("");
			}

			return true;
		}

		internal bool AsciiRead(string[] lines, ref CMWErr err)
		{
			string[] getLines;

			// Only the first MW_WALL_EP line is read, and its nine values are taken in the order
			// AsciiWrite writes them. These casts are outside a try block, so a failed conversion
			// propagates to the caller.
			if (TextHelper.GetValueLines(lines, "MW_WALL_EP", out getLines))
			{
				object[] values = TextHelper.GetValues(getLines[0], 9);
   
				DeltaFac = (double) values[0];
				mue = (double) values[1];
				he = (double) values[2];
				le = (double) values[3];
				alphae = (double) values[4];
				h1 = (double) values[5];
				l1 = (double) values[6];
				alpha1 = (double) values[7];
				b = (double) values[8];
			}
			else
			{
				err.ErrType = eMWErrType.Error;
				err.TargetSite = eMWTargetSite.EarthPressure;
				err.Number = 1;
				err.ErrNumber = eMWErrNumber.AsciiReadCanotReadLine;
				return false;
			}

			// The load block is optional; each line is written into Loads[0], so with several
			// lines the last one wins.
			if (TextHelper.GetValueLines(lines, "MW_EP_LOADS", out getLines))
			{
				for (int i = getLines.GetLowerBound(0); i <= getLines.GetUpperBound(0);i ++)
				{
					CMWLoad load;
					if (this.Loads.Count == 0) load = this.Loads.Add(new CMWLoad());
					else load = this.Loads[0];
					try
					{
						object[] values = TextHelper.GetValues(getLines[i], 9);

						load.Typ= (eMWLoadType) values[0];
						load.a= (double) values[1];
						load.Gl = (double) values[2];
						load.Ql = (double) values[3];
						load.l = (double) values[4];
						load.ey= (double) values[5];
						load.ez= (double) values[6];
						load.EWGrp= (int) values[7];
						// A missing Pos value becomes an empty string.
						load.Pos = values[8] != null ? values[8].ToString() : "";
					}
					catch
					{
						// Any parse or cast failure in a load line ends reading with error number
						// 2.
						err.ErrType = eMWErrType.Error;
						err.TargetSite = eMWTargetSite.EarthPressure;
						err.Number = 2;
						err.ErrNumber = eMWErrNumber.AsciiReadCanotConvertLine;
						return false;
					}
				}
			}
			return true;
		}
		#endregion
		#region private-methods-helper 
		private static double DegToRad(double Winkel)
		{
			// The trigonometric helpers below take degrees, and atanD returns degrees.
			return System.Math.PI * Winkel / 180;
		}

		private static double sq(double x)
		{
			return x * x;
		}

		private static double cosD(double x)
		{
			return System.Math.Cos(DegToRad(x));
		}

		private static double sinD(double x)
		{
			return System.Math.Sin(DegToRad(x));
		}

		private static double tanD(double x)
		{
			return System.Math.Tan(DegToRad(x));
		}

		private static double atanD(double x)
		{
			return System.Math.Atan(x) * 180 / System.Math.PI;
		}

		private void setKagh(CMWSoilLayer sl, double beta)
		{
			// For phi = 30 and delta = beta = 0, the root is 0.5, and cos30 / 1.5 = 0.577 squared
			// gives kagh = 0.333.
			sl.kagh = sq( cosD(sl.phi) / ( 1 + System.Math.Sqrt(
								                (sinD(sl.phi + sl.delta) * sinD(sl.phi - beta)) / 
								                (cosD(beta) * cosD(sl.delta)) ) ) );
		}

		private void setKaph(CMWSoilLayer sl, double beta)
		{
			// Same formula as kagh, kept in a separate field for the surcharge part.
			sl.kaph = sq( cosD(sl.phi) / ( 1	+ System.Math.Sqrt(
								                (sinD(sl.phi + sl.delta) * sinD(sl.phi - beta)) /
								                (cosD(beta) * cosD(sl.delta)) ) ) );
		}

		private void setKavh(CMWSoilLayer sl, double beta)
		{
			// Uses theta, so settheta must have run for this layer first.
			sl.kavh = sinD(sl.theta - sl.phi) * cosD(sl.delta) / cosD(sl.delta - sl.theta + sl.phi);
		}

		private void setKach(CMWSoilLayer sl, double beta)
		{
			// Cohesion coefficient; for phi = 30 and delta = beta = 0, it gives 2 * 0.866 / 1.5 =
			// 1.155.
			sl.kach = 2 * cosD(beta) * cosD(sl.phi) * cosD(sl.delta)/ (1 + sinD(sl.phi + sl.delta - beta) );
		}

		private void setActiveCoeffs(CMWSoilLayer sl, double beta)
		{
			// delta is needed by settheta and by all coefficients, and theta is needed by kavh, so
			// this order is required.
			setdelta(sl, m_DeltaFac);
			settheta(sl, beta);

			setKagh(sl, beta);
			setKaph(sl, beta);
			setKavh(sl, beta);
			setKach(sl, beta);
		}

		private void setK0gh(CMWSoilLayer sl, double beta)
		{
			// With beta = 0, this reduces to 1 - sin(phi); for example, phi = 30 gives k0 = 0.5.
			double k0 = (sinD(sl.phi) - sq(sinD(sl.phi))) / (sinD(sl.phi) - sq(sinD(beta))) * sq(cosD(beta));
			double ks = 1 ;
			// With beta = 0, omega is sqrt(k0), so k0gh = k0 / (1 + omega * tan(delta)), which is
			// 0.5 when delta = 0.
			double omega = System.Math.Sqrt(1/(1/k0 + sq(tanD(beta))));

			sl.k0gh = k0 * ks * (1 + omega * tanD(beta)) / (1 +omega * tanD(sl.delta));
		}

		private void setK0ph(CMWSoilLayer sl, double beta)
		{
			sl.k0ph = sl.k0gh;
		}

		private void setK0vh(CMWSoilLayer sl, double beta)
		{
			sl.kavh = sinD(sl.theta - sl.phi) * cosD(sl.delta) / cosD(sl.delta - sl.theta + sl.phi);
			sl.kavh *= sl.k0gh / sl.kagh;
		}

		private void set0Coeffs(CMWSoilLayer sl, double beta)
		{
			// Only the ground and surcharge coefficients are set here, so calc0EP relies on theta
			// and kavh left by an earlier calcActiveEP.
			setK0gh(sl, beta);
			setK0ph(sl, beta);
		}

		private void settheta(CMWSoilLayer sl, double beta)
		{
			// Angle of the slip plane; for phi = 30 and delta = beta = 0, the root is 1 and
			// atan(0.866 / 1.5) = 30, so theta = 60.
			sl.theta = sl.phi + atanD(cosD(sl.phi) 
				/ (sinD(sl.phi) + System.Math.Sqrt(sinD(sl.phi + sl.delta)*cosD(beta) /	(sinD(sl.phi - beta) * cosD(sl.delta)))));
		}

		private void setdelta(CMWSoilLayer sl, double deltafac)
		{
 			// For example, DeltaFac = 2/3 with phi = 30 gives delta = 20.
 			sl.delta = deltafac * sl.phi;
		}
		#endregion
		#region private-methods
		private void insertGroundWaterLevel(CMWSoilLayerCollection slcol)
		{
			// Dividing first puts a layer boundary at hw; for example, with hw = 150 a layer
			// 100-200 becomes a dry layer 100-150 and a submerged layer 150-200.
			slcol.Divide(m_hw);
			foreach (CMWSoilLayer sl in slcol)
			{
				if (sl.xk > m_hw)
				{
					sl.isSubmerged = true;
				}
				else
				{
					sl.isSubmerged = false;
				}
			}
		}

		private void calcVerticalStresses(CMWSoilLayerCollection slcol)
		{
			// The vertical stress accumulates calGamma times the thickness downward, and each
			// layer starts at the bottom stress of the layer above.
			double sigmaValt = 0.0;
			int i = 0;
			foreach (CMWSoilLayer sl in slcol)
			{
				if (i != 0)
				{
					sigmaValt = slcol[i-1].sigmaVk;
				}
				sl.sigmaVi = sigmaValt;
				sl.sigmaVk = sigmaValt + sl.calGamma * (sl.xk - sl.xi);

				if (sl.isSubmerged)
				{
					// Water pressure is linear in the depth below hw; for example, xk = 250 and hw
					// = 150 give 0.001. Layers that are not submerged keep their existing pwi and
					// pwk.
					sl.pwi = (sl.xi - hw)/100000.0;
					sl.pwk = (sl.xk - hw)/100000.0;
				}
				i++;
			}
		}

		private void calcActiveEP(CMWSoilLayerCollection slcol, double beta, double q0, CMWLoad load)
		{
			foreach (CMWSoilLayer sl in slcol)
			{
				setActiveCoeffs(sl, beta);
			}

			foreach (CMWSoilLayer sl in slcol)
			{
				// Ground part plus water, cohesion reduction as a negative constant per layer, and
				// surface load q0 as a constant over each layer.
				sl.eagi = sl.kagh * sl.sigmaVi  + sl.pwi;
				sl.eagk = sl.kagh * sl.sigmaVk  + sl.pwk;
				sl.eaci = - sl.c * sl.kach;
				sl.eack = - sl.c * sl.kach;
				sl.eapi = q0 * sl.kaph;
				sl.eapk = sl.eapi;
			}

			// Horizontale Lastanteile
			if (load.Typ == eMWLoadType.ContinuousLoad || load.Typ == eMWLoadType.SingleLoad)
			{
				// The strip load writes eavi and eavk into the loaded band, and those values are
				// then scaled by kavh.
				InsertStripLoad(slcol, load);
				foreach (CMWSoilLayer sl in slcol)
				{
					// Vertikale Lastkomponente auf die Wand ist umgelagert
					sl.eavi = sl.eavi * sl.kavh;
					sl.eavk = sl.eavk * sl.kavh;
				}
			}

			bool bcl = false;
			foreach (CMWSoilLayer sl in slcol)
			{
				if (sl.c != 0.0)
				{
					bcl = true;
					break;
				}
			}

			// Without cohesion in any layer, the plain active ordinates stand as computed.
			if (!bcl) return;

			CMWSoilLayerCollection slcol1 = slcol.Clone();

			int i = 0;
			do
			{
				// Cohesion is added to the ground part in a copy, so the original ordinates stay
				// available for the minimum pressure comparison.
				slcol1[i].eagi = slcol1[i].eagi + slcol1[i].eaci;
				slcol1[i].eagk = slcol1[i].eagk + slcol1[i].eack;
				// A sign change inside a layer is split at the zero crossing by linear
				// interpolation; for example, eagi = -2, eagk = 6 over 0-100 gives Z = 100 / 8 * 2
				// = 25.
				if (slcol1[i].eagi * slcol1[i].eagk < 0)
				{
					double Z = slcol1[i].xi;
					if (System.Math.Abs(slcol1[i].eagi) + System.Math.Abs(slcol1[i].eagk) != 0)
					{
						Z += (slcol1[i].xk -slcol1[i].xi) 
							/ (System.Math.Abs(slcol1[i].eagi) + System.Math.Abs(slcol1[i].eagk))
							* System.Math.Abs(slcol1[i].eagi);
					}
					slcol1.Divide(Z);
					// The extra increment skips the lower half created by the split.
					i++;
				}
				i++;
			} while (i < slcol1.Count);

			foreach (CMWSoilLayer sl in slcol1)
			{
				// Negative (tensile) ordinates are set to zero.
				if (sl.eagi < 0) sl.eagi = 0;
				if (sl.eagk < 0) sl.eagk = 0;
			}

			CMWSoilLayerCollection slcol2 = slcol.Clone();

			// Bei Schichten mit c!=0 wird anstatt des aktiven Erdruckes die
			// Erdruckkoeff. zu phi=40 ermittelt und der mit der Mindestkreischake
			// ermittelte Erdruck unter bestimmten Bedingungen einfach hinzugfügt

			foreach (CMWSoilLayer sl in slcol2)
			{
				// Cohesive layers are recomputed as cohesionless with phi = 40; this also resets
				// their delta and theta.
				if (sl.c != 0)
				{
					sl.c = 0;
					sl.phi = 40;
					setActiveCoeffs(sl, beta);
					sl.eagi = sl.kagh * sl.sigmaVi  + sl.pwi;
					sl.eagk = sl.kagh * sl.sigmaVk  + sl.pwk;
				}
			}

			// The union of the cohesion diagram and this minimum diagram replaces the ground
			// ordinates of slcol.
			ClipSlCol(slcol, slcol1, slcol2, eMWEPType.eag, eClippingType.union);
			slcol1.DebugPrintOut("Mit Kohäsion");
			slcol2.DebugPrintOut("Mindesterddruck");
			slcol.DebugPrintOut("Überlagerung mit Mindesterddruck");
		}

		private static void ClipSlCol(CMWSoilLayerCollection ResSlcol, CMWSoilLayerCollection slcol1, CMWSoilLayerCollection slcol2, eMWEPType Etyp, eClippingType ClippingType)
		{
			// All three collections are divided at each other's boundaries, so both polygons have
			// vertices at the same depths. slcol1 and slcol2 are divided in place, and ResSlcol
			// may be the same collection as either of them.
			foreach (CMWSoilLayer sl in ResSlcol)
			{
				slcol1.Divide(sl.xi);
				slcol1.Divide(sl.xk);
				slcol2.Divide(sl.xi);
				slcol2.Divide(sl.xk);
			}
			foreach (CMWSoilLayer sl in slcol1)
			{
				slcol2.Divide(sl.xi);
				slcol2.Divide(sl.xk);
			}
			foreach (CMWSoilLayer sl in slcol2)
			{
				slcol1.Divide(sl.xi);
				slcol1.Divide(sl.xk);
			}

			// Each collection is turned into a polygon of the chosen ordinate type and passed to
			// PolygonUnion.PolyUnion, which returns both union and intersection outlines.
			Vector2[] pgn1 = slcol1.ToArray(Etyp);
			Vector2[] pgn2 = slcol2.ToArray(Etyp);

			Vector2[] isec;
			Vector2[] unio;
			PolygonUnion.PolyUnion(pgn1, pgn2, out unio, out isec);

			Vector2[] Polygon;
			switch (ClippingType)
			{
				case eClippingType.union:
					Polygon = unio;
					break;
				case eClippingType.intersection:
					Polygon = isec;
					break;
				default:
					Polygon = new Vector2[0];
					break;
			}

			for (int i = 2; i < Polygon.Length; i++)
			{
				// The result is divided at every polygon depth from vertex index 2 onward.
				ResSlcol.Divide(Polygon[i].X);
			}

			int ipos = 1;
			for (int i = 0; i < ResSlcol.Count; i++)
			{
				// Two vertices with equal X mark a jump in the ordinates, so the first of them is
				// skipped before the layer's top and bottom values are assigned from consecutive
				// vertices.
				if (Polygon[ipos].X == Polygon[ipos + 1].X) ipos ++;
				ResSlcol[i].Setei(Etyp, Polygon[ipos].Y);
				ResSlcol[i].Setek(Etyp, Polygon[ipos + 1].Y);
				ipos ++;
			}
		}

		private void calc0EP(CMWSoilLayerCollection slcol, double beta, double q0, CMWLoad load)
		{
			// Vertical stresses are recomputed here, and theta, kavh and kagh must already be set
			// by calcActiveEP on the same collection.
			calcVerticalStresses(slcol);
			foreach (CMWSoilLayer sl in slcol)
			{
				set0Coeffs(sl, beta);
			}

			foreach (CMWSoilLayer sl in slcol)
			{
				sl.e0gi = sl.k0gh * sl.sigmaVi  + sl.pwi;
				sl.e0gk = sl.k0gh * sl.sigmaVk  + sl.pwk;
				sl.e0pi = q0 * sl.k0ph;
				sl.e0pk = sl.e0pi;
			}

			// Horizontale Lastanteile
			if (load.Typ == eMWLoadType.ContinuousLoad || load.Typ == eMWLoadType.SingleLoad)
			{
				// The strip load band is inserted again, and eav and e0v are both scaled by kavh
				// afterward.
				InsertStripLoad(slcol, load);
				foreach (CMWSoilLayer sl in slcol)
				{
					// Vertikale Lastkomponente auf die Wand ist umgelagert
					sl.e0vi = sl.e0vi * sl.kavh;
					sl.e0vk = sl.e0vk * sl.kavh;
					sl.eavi = sl.eavi * sl.kavh;
					sl.eavk = sl.eavk * sl.kavh;
				}
			}
		}

		private void combineEP(CMWSoilLayerCollection slcol)
		{
			foreach (CMWSoilLayer sl in slcol)
			{
				// For example, mue = 0.5 with eagi = 2 and e0gi = 4 gives egi = 3.
				sl.egi = (m_mue * sl.eagi) + ((1 - m_mue) * sl.e0gi);
				sl.egk = (m_mue * sl.eagk) + ((1 - m_mue) * sl.e0gk);
				sl.epi = (m_mue * (sl.eapi + sl.eavi)) + ((1 - m_mue) * (sl.e0pi +  sl.e0vi));
				sl.epk = (m_mue * (sl.eapk + sl.eavk)) + ((1 - m_mue) * (sl.e0pk +  sl.e0vk));
			}
		}

		private void redistributeEP(CMWSoilLayerCollection slcol)
		{

			switch (EPFigure)
			{
				case eMWEPFigure.Redistributed:

					// The trapezoid rule integrates the resultant ground and load diagrams over
					// all layers.
					double EPAbs = 0;
					double EP0Abs = 0;
					double dh;
					foreach (CMWSoilLayer sl in slcol)
					{
						dh = sl.xk - sl.xi;
						EPAbs += 0.5 * (sl.egi + sl.egk) * dh;
						EP0Abs += 0.5 * (sl.epi + sl.epk) * dh;
					}

					double Kostergaard = 0;

					if (hw < he)
                    {
						// A fixed amount of 0.5 * (he - hw) / 1000 is subtracted from the ground
						// resultant only when the water level lies above he.
						Kostergaard = 0.5 * (he - hw) / 1000.0;
					}
					EPAbs -= Kostergaard;

					// The resultants are spread evenly over he; for example, a ground area of 6
					// with he = 300 gives a constant ordinate of 0.02.
					double EPConst = EPAbs / he;
					double EP0Const = EP0Abs / he;

					foreach (CMWSoilLayer sl in slcol)
					{
						sl.egi = EPConst;
						sl.egk = EPConst;
						sl.epi = EP0Const;
						sl.epk = EP0Const;
					}

					foreach (CMWSoilLayer sl in slcol)
					{
						if (sl.isSubmerged)
						{
							// Submerged layers get a linear term in (x - hw) added on top of the
							// constant ground ordinate.
							sl.egi += (sl.xi - hw) * 10/1000000.0;
							sl.egk += (sl.xk - hw) * 10/1000000.0;
						}
					}
					break;
			}
		}

		private void InsertStripLoad(CMWSoilLayerCollection slcol, CMWLoad load)
		{
			if (load == null) return;

			// Gesamtlast/Volllast
			double Qt = 0; 

			// Untere Teillast
			double xt = 0; 

			// Obere Teillast
			double xs = 0; 

			// Obere Grenzlage
			double e = 0; 
			// Untere Grenzlage
			double e2 = 0;

			// e is the distance of the load from the wall, and e2 adds load.u to it.
			e = load.ey;
			e2 = load.ey + load.u;
                    
			double hn, r;

			hn = 0;
			r = e;
			foreach (CMWSoilLayer sl in slcol)
			{
				// Walks down the layers, subtracting each layer's thickness divided by tan(phi)
				// from e. For example, a single layer 0-400 with phi = 45 and e = 100 gives r =
				// -300 and xt = 400 * 100 / 400 = 100. If e is never used up, xt stays 0.
				hn = (sl.xk - sl.xi) / tanD(sl.phi);
				r = r - hn;
				if (r <= 0)
				{
					xt = sl.xi + (sl.xk - sl.xi) * (hn + r) / (hn);
					slcol.Divide(xt);
					break;
				}
			}

			hn = 0;
			r = e2;
			foreach (CMWSoilLayer sl in slcol)
			{
				// Same walk with theta and e2 to find the lower depth xs of the band.
				hn = (sl.xk - sl.xi) / tanD(sl.theta);
				r = r - hn;
				if (r <= 0)
				{
					xs = sl.xi + (sl.xk - sl.xi) * (hn + r) / (hn);
					slcol.Divide(xs);
					break;
				}
			}

			switch (load.Typ)
			{
				case eMWLoadType.ContinuousLoad:

					Qt = load.Ql;
					break;

				case eMWLoadType.SingleLoad:

					// A single load is reduced by l / (l + 2e); for example, l = 100 and e = 50
					// halve Ql.
					Qt = load.Ql * (load.l / (load.l + 2 * e));
					break;
			}

			foreach (CMWSoilLayer sl in slcol)
			{

				// Layers overlapping the band between xt and xs get a constant ordinate of Qt
				// divided by the band height.
				if (sl.xk > xt && sl.xi < xs)
				{
					sl.eavi = Qt / (xs - xt);
					sl.eavk = Qt / (xs - xt);
					sl.e0vi = sl.eavi;
					sl.e0vk = sl.eavk;
				}
			}
		}

		private void InsertCompactionEP(CMWSoilLayerCollection slcol, eMWEP eTyp)
		{
			// Undefined falls through to the DIN 4085 procedure.
			switch (CompEP)
			{
				case eMWCompationEP.Undefined:
				case eMWCompationEP.DIN4085:
					InsertCompactionEP_DIN4085(slcol, eTyp);
					break;
				case eMWCompationEP.OENORMB4434:
					InsertCompactionEP_OENORMB4434(slcol, eTyp);
					break;
			}
		}

		/**
		 * @description Berücksichtigung des Verdichtungserddrucks nach DIN4085
		 * @param eTyp: eMWEP.EA = AktiverErddruck; eMWEP.E0 = Erdruhedruck
		*/
		private void InsertCompactionEP_DIN4085(CMWSoilLayerCollection slcol, eMWEP eTyp)
		{
			double q, q0;
			// EA receives the ground ordinate type and E0 the surcharge type for the chosen
			// pressure kind.
			eMWEPType EA = eMWEPType.Undefined, E0 = eMWEPType.Undefined;
			switch (eTyp)
			{
				case eMWEP.EA:
					q0 = 25;
					EA = eMWEPType.eag;
					E0 = eMWEPType.eap;
					break;
				case eMWEP.E0:
					q0 = 40;
					EA = eMWEPType.e0g;
					E0 = eMWEPType.e0p;
					break;
				default:
					return;
			}

			// For example, CompEP_b = 200 lowers q0 from 40 to 30; from a width of 250 upward, the
			// reduction stays at 15.
			if (eTyp == eMWEP.E0 && CompEP_b > 100)
			{
				q0 -= System.Math.Min(15, 0.1 * (CompEP_b - 100));
			}
			// The compaction pressure is scaled by 0.0001 before it is compared with the stress
			// ordinates.
			q0 *= 0.0001;

			double x = 0, k, xDummy = 0;
			double sigVi;
			double sigVk;
			double K0i;
			double K1i;
			double K01;

			for (int i = 0; i < slcol.Count; i++)
			{
				// For example, phi = 30 gives K01 = 1.5 / 0.5 = 3, and alphae = 0 gives K1i = 1.
				K01 = (1 + sinD(slcol[i].phi)) / (1 - sinD(slcol[i].phi));

				if (alphae >= 0)
				{
					K1i = System.Math.Pow(1 + 0.35 * DegToRad(alphae), 0.42 + 8.15 * DegToRad(slcol[i].phi));
				}
				else
				{
					K1i = System.Math.Pow(1 + 0.73 * DegToRad(alphae), 2.89);
				}
				K0i = K01 * K1i;

				sigVi = slcol[i].sigmaVi * K0i;
				sigVk = slcol[i].sigmaVk * K0i;

				// x is the depth where K0i times the vertical stress first reaches q0,
				// interpolated within the first layer that reaches it; if no layer reaches it, x
				// stays 0.
				if (sigVk >= q0)
				{
					x = slcol[i].xi + (q0 - sigVi)/(sigVk - sigVi) * (slcol[i].xk - slcol[i].xi);
					break;
				}
			}

			slcol.Divide(x);
			// For the active case, a boundary at 200 limits the constant part below x to layers
			// starting above 200.
			if (eTyp == eMWEP.EA) slcol.Divide(200);

			foreach (CMWSoilLayer sl in slcol)
			{
				if (sl.xi < x)
				{
					// Above x, the pressure rises linearly from 0 to q0 at x, minus the surcharge
					// ordinate, and the larger of this and the existing ground ordinate is kept.
					sl.Setei(EA, 
						System.Math.Max(q0 / x * sl.xi - sl.Getei(E0), sl.Getei(EA)));
					sl.Setek(EA, 
						System.Math.Max(q0 / x * sl.xk - sl.Getek(E0), sl.Getek(EA)));
				}
				else if (eTyp == eMWEP.E0 || (eTyp == eMWEP.EA && sl.xi < 200.0))
				{
					// Below x, the constant q0 minus the surcharge ordinate is kept wherever it
					// exceeds the existing ground ordinate.
					sl.Setei(EA,
						System.Math.Max(q0 - sl.Getei(E0), sl.Getei(EA)));
					sl.Setek(EA,
						System.Math.Max(q0 - sl.Getek(E0), sl.Getek(EA)));
				}
			}
		}

		private void InsertCompactionEP_OENORMB4434(CMWSoilLayerCollection slcol, eMWEP eTyp)
		{
		}
		#endregion
	}
}
