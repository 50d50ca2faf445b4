/*
 * Holds one wall position: scalar settings, walls, ceilings, load collections, action groups,
 * foundation, earth pressure, and the load cases and superpositions derived from them. Verify
 * checks the input in a fixed order and stops at the first error. AsciiWrite and AsciiRead save
 * and load the position in a tagged text format, and both sides must keep the same field order.
 * Calculate runs Verify, then the earth pressure for basement walls, then the load cases and
 * superpositions, and then the wall design. Results come in through the internal setters and are
 * read through GetResults, GetEta and ExportReactions.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using Zennelia.MWLib.Calculation;
using Zennelia.MWLib.Helper;
using Zennelia.MWLib.Interfaces;
using Zennelia.MWLib.Material;

[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Zennelia.MWLib.Tests")]

namespace Zennelia.MWLib
{
	/// <summary>
	/// Wandsystem einer Position: Wände, Decken, Lasten, Einwirkungen, Fundament, Erddruck, Optionen,
	/// Lastfälle und Überlagerungen; Ein- und Ausgabe der Positionsdatei und Bemessung.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None), ProgId("Zennelia.MWLib.CMWSystem")]
	[ComDefaultInterface(typeof(IMWSystem))]
	public class CMWSystem : IMWSystem
	{
		// Anzahl der Überlagerungen je Bemessungssituation (Sigma0 bis KlaffenBi)
		private const int SuperPositionsPerDesign = 8;

		/// <summary>
		/// The collections are created once and never replaced; Clear and the readers empty and
		/// refill them. References obtained through Walls, Ceilings and the other properties
		/// therefore stay valid.
		/// </summary>
		private readonly CMWWallCollection m_Walls = new CMWWallCollection();
		private readonly CMWCeilingCollection m_Ceilings = new CMWCeilingCollection();
		private readonly CMWLoadCollection m_WallLoads = new CMWLoadCollection();
		private readonly CMWLoadCollection m_CeilingLoads = new CMWLoadCollection();
		private readonly CMWLoadCollection m_HorzLoads = new CMWLoadCollection();
		private readonly CMWLoadCollection m_ShearLoads = new CMWLoadCollection();
		private readonly CMWFoundation m_Foundation = new CMWFoundation();
		private readonly CMWEarthPressure m_EarthPressure = new CMWEarthPressure();
		private readonly CMWLoadCaseCollection m_LoadCases = new CMWLoadCaseCollection();
		private readonly CMWSuperPositionCollection m_SuperPositions = new CMWSuperPositionCollection();
		private readonly CMWEGrpCollection m_EwGrpCol = new CMWEGrpCollection();
		/// <summary>
		/// Holds one output flag per eMWOutCtrl value below LastItem, indexed by the enum value.
		/// </summary>
		private readonly bool[] m_OutCtrl = new bool[(int)eMWOutCtrl.LastItem];
		/// <summary>
		/// Slot 0 holds the results of the Ed design situation and slot 1 those of EdA, as GetEta
		/// reads them.
		/// </summary>
		private MWResults[] m_Results = new MWResults[2];
		private MWBasementResults[] m_BasementResults = new MWBasementResults[2];
		private MWCLoadResults[] m_CLoadResults = new MWCLoadResults[0];

		public CMWSystem()
		{
			// Clear sets every default, including switching all output flags on.
			Clear();
		}

		#region Basisdaten
		public eMWWallSystem System { get; set; }
		public eMWNorm Norm { get; set; }
		public eMWNA NA { get; set; }
		public eMWDesignMethod DesignMethod { get; set; }
		public eMWOptBending OptBending { get; set; }
		public eMWLoadDistr LoadDistr { get; set; }
		public eMWCLoadEccentS LoadDistrExS { get; set; }
		public eMWCLoadEccentP LoadDistrExP { get; set; }
		public eMWCtrlSf Ctrlsf { get; set; }
		public bool CtrlSk { get; set; }
		public eMWCtrlReaction CtrlReac { get; set; }
		public double Alpha { get; set; }
		public bool IsEdA { get; set; }
		public bool CtrlG0 { get; set; }
		public eMWExeCtrl ExeCtrl { get; set; }
		public eMWTypeOfWallSystem TypeOfWallSystem { get; set; }
		public eMWMomentReDistr Redistribution { get; set; }
		public eMWCombOfCeilingLoads CombOfCeilLoads { get; set; }
		public eMWBType BType { get; set; }
		public eMWCalcCtrlQ0 CtrlQ0 { get; set; }
		public eMWCalcCtrlZ0 CtrlZ0 { get; set; }
		public double HG { get; set; }
		public double qEwd { get; set; }
		public eMWCalcCtrlK3 CtrlK3 { get; set; }
		#endregion

		#region Wände, Decken, Lasten
		public CMWWallCollection Walls { get { return m_Walls; } }
		public CMWCeilingCollection Ceilings { get { return m_Ceilings; } }
		public string SystemText { get; set; }
		public CMWLoadCollection WallLoads { get { return m_WallLoads; } }
		public CMWLoadCollection CeilingLoads { get { return m_CeilingLoads; } }
		public CMWFoundation Foundation { get { return m_Foundation; } }
		public CMWLoadCollection HorzLoads { get { return m_HorzLoads; } }
		public CMWLoadCollection ShearLoads { get { return m_ShearLoads; } }
		public CMWEarthPressure EarthPressure { get { return m_EarthPressure; } }
		public string LoadText { get; set; }
		public CMWLoadCaseCollection LoadCases { get { return m_LoadCases; } }
		public CMWSuperPositionCollection SuperPositions { get { return m_SuperPositions; } }
		public CMWEGrpCollection EwGrpCol { get { return m_EwGrpCol; } }

		public bool IsG
		{
			// IsG is true when any of the four load collections reports a permanent load. IsQ and
			// IsA also pass the norm and the action groups, which those checks need.
			get { return m_WallLoads.IsG() || m_CeilingLoads.IsG() || m_HorzLoads.IsG() || m_ShearLoads.IsG(); }
		}

		public bool IsQ
		{
			get
			{
				return m_WallLoads.IsQ(Norm, m_EwGrpCol) || m_CeilingLoads.IsQ(Norm, m_EwGrpCol)
					|| m_HorzLoads.IsQ(Norm, m_EwGrpCol) || m_ShearLoads.IsQ(Norm, m_EwGrpCol);
			}
		}

		public bool IsA
		{
			get
			{
				return m_WallLoads.IsA(Norm, m_EwGrpCol) || m_CeilingLoads.IsA(Norm, m_EwGrpCol)
					|| m_HorzLoads.IsA(Norm, m_EwGrpCol) || m_ShearLoads.IsA(Norm, m_EwGrpCol);
			}
		}

		public string ResultText { get; set; }
		public string DatabaseName { get; set; }
		#endregion

		#region Überladene Methoden
		public CMWSystem Clone()
		{
			return Copy(new CMWSystem());
		}

		/// <summary>
		/// Kopiert die Daten der Instanz in sys und gibt sys zurück.
		/// </summary>
		public CMWSystem Copy(CMWSystem sys)
		{
			sys.System = System; sys.Norm = Norm; sys.NA = NA; sys.DesignMethod = DesignMethod;
			sys.OptBending = OptBending; sys.LoadDistr = LoadDistr; sys.LoadDistrExS = LoadDistrExS;
			sys.LoadDistrExP = LoadDistrExP; sys.Ctrlsf = Ctrlsf; sys.CtrlSk = CtrlSk; sys.CtrlReac = CtrlReac;
			sys.Alpha = Alpha; sys.IsEdA = IsEdA; sys.CtrlG0 = CtrlG0; sys.ExeCtrl = ExeCtrl;
			sys.TypeOfWallSystem = TypeOfWallSystem; sys.Redistribution = Redistribution;
			sys.CombOfCeilLoads = CombOfCeilLoads; sys.BType = BType; sys.CtrlQ0 = CtrlQ0; sys.CtrlZ0 = CtrlZ0;
			sys.HG = HG; sys.qEwd = qEwd; sys.CtrlK3 = CtrlK3;
			sys.SystemText = SystemText; sys.LoadText = LoadText; sys.ResultText = ResultText;
			sys.DatabaseName = DatabaseName;
			m_Walls.Copy(sys.Walls);
			m_Ceilings.Copy(sys.Ceilings);
			m_WallLoads.Copy(sys.WallLoads);
			m_CeilingLoads.Copy(sys.CeilingLoads);
			m_HorzLoads.Copy(sys.HorzLoads);
			m_ShearLoads.Copy(sys.ShearLoads);
			m_Foundation.Copy(sys.Foundation);
			m_EarthPressure.Copy(sys.EarthPressure);
			m_LoadCases.Copy(sys.LoadCases);
			m_SuperPositions.Copy(sys.SuperPositions);
			m_EwGrpCol.Copy(sys.EwGrpCol);
			m_OutCtrl.CopyTo(sys.m_OutCtrl, 0);
			sys.m_Results = (MWResults[])m_Results.Clone();
			sys.m_BasementResults = (MWBasementResults[])m_BasementResults.Clone();
			sys.m_CLoadResults = (MWCLoadResults[])m_CLoadResults.Clone();
			return sys;
		}

		public void Clear()
		{
			System = eMWWallSystem.Undefined;
			Norm = eMWNorm.Undefined;
			NA = eMWNA.Undefined;
			DesignMethod = eMWDesignMethod.Undefined;
			OptBending = default(eMWOptBending);
			LoadDistr = default(eMWLoadDistr);
			LoadDistrExS = default(eMWCLoadEccentS);
			LoadDistrExP = default(eMWCLoadEccentP);
			Ctrlsf = eMWCtrlSf.Undefined;
			CtrlSk = false;
			CtrlReac = default(eMWCtrlReaction);
			Alpha = 0.0;
			IsEdA = false;
			CtrlG0 = false;
			ExeCtrl = default(eMWExeCtrl);
			TypeOfWallSystem = eMWTypeOfWallSystem.Undefined;
			Redistribution = default(eMWMomentReDistr);
			CombOfCeilLoads = default(eMWCombOfCeilingLoads);
			BType = default(eMWBType);
			CtrlQ0 = default(eMWCalcCtrlQ0);
			CtrlZ0 = default(eMWCalcCtrlZ0);
			HG = 0.0;
			qEwd = 0.0;
			CtrlK3 = default(eMWCalcCtrlK3);
			SystemText = "";
			LoadText = "";
			ResultText = "";
			m_Walls.Clear();
			m_Ceilings.Clear();
			m_WallLoads.Clear();
			m_CeilingLoads.Clear();
			m_HorzLoads.Clear();
			m_ShearLoads.Clear();
			m_Foundation.Clear();
			m_EarthPressure.Clear();
			m_LoadCases.Clear();
			m_SuperPositions.Clear();
			m_EwGrpCol.Clear();
			// The result arrays are replaced by two empty design slots and an empty list of
			// concentrated-load results.
			SetOutCtrlAll(true);
			m_Results = new MWResults[2];
			m_BasementResults = new MWBasementResults[2];
			m_CLoadResults = new MWCLoadResults[0];
		}

		/// <summary>
		/// Prüft Wände, Decken, Fundament, Bodenschichten und Lasten; der erste Fehler steht in err.
		/// </summary>
		public bool Verify(CMWErr err)
		{
			// The checks run in order: walls, then ceilings (which need the walls), then the
			// foundation, then soil layers (for basement walls only), then the single loads, and
			// finally each load collection as a whole.
			if (!m_Walls.Verify(err)) return false;
			if (!m_Ceilings.Verify(err, m_Walls)) return false;
			if (!m_Foundation.Verify(err)) return false;
			if (TypeOfWallSystem == eMWTypeOfWallSystem.BasementWall && !m_EarthPressure.SoilLayers.Verify(err)) return false;

			// Wall, horizontal and shear loads are checked against the design wall, which is null
			// when there are no walls.
			CMWWall w = GetDesignWall();
			foreach (CMWLoad l in m_WallLoads)
				if (!l.Verify(Norm, err, w, m_EwGrpCol, DesignMethod)) return Located(err, l);
			foreach (CMWLoad l in m_CeilingLoads)
				if (!l.Verify(Norm, err, m_Ceilings.IsValidIndex(l.Ref) ? m_Ceilings[l.Ref] : GetDesignCo(), m_EwGrpCol)) return Located(err, l);
			foreach (CMWLoad l in m_HorzLoads)
				if (!l.Verify(Norm, err, w, m_EwGrpCol, 0)) return Located(err, l);
			foreach (CMWLoad l in m_ShearLoads)
				if (!l.Verify(Norm, err, w, m_EwGrpCol, 1)) return Located(err, l);
			return m_WallLoads.Verify(err) && m_CeilingLoads.Verify(err) && m_HorzLoads.Verify(err) && m_ShearLoads.Verify(err);
		}

		private static bool Located(CMWErr err, CMWLoad l)
		{
			// Records which load failed, and returns false so callers can exit with a single
			// return statement.
			err.Number = l.No;
			return false;
		}
		#endregion

		#region Positionsdatei
		/// <summary>
		/// Schreibt die Position in eine Textdatei ("@" leitet Kommentare ein).
		/// </summary>
		public bool AsciiWrite(string FileName, string ProjectName, string PositionName)
		{
			// The finally block restores the culture even when writing throws. Failures reach the
			// caller as exceptions, so a normal return is always true.
			TextHelper.ModifyCulture();
			try
			{
				using (StreamWriter tw = new StreamWriter(FileName, false, Encoding.UTF8))
				{
					tw.WriteLine("@Positionsdaten Mauerwerk");
					tw.WriteLine(" Programm MWX");
					tw.WriteLine(" Version 2.0");
					tw.WriteLine(" MW_PROJECT '{0}'", ProjectName);
					tw.WriteLine(" MW_POSITION '{0}'", PositionName);
					tw.WriteLine("");
					tw.WriteLine("@MW_SYSTEM - Systemoptionen");
					tw.WriteLine("@MW_SYSTEM System Norm NA DesignMethod OptBending LoadDistr LoadDistrExS LoadDistrExP Ctrlsf CtrlSk CtrlReac Alpha IsEdA CtrlG0 ExeCtrl TypeOfWallSystem Redistribution CombOfCeilLoads BType CtrlQ0 CtrlZ0 HG qEwd CtrlK3");
					// Writes 24 values in the order that ReadSystem reads them back. Doubles use
					// the "R" format so they read back unchanged.
					tw.WriteLine(" MW_SYSTEM {0} {1} {2} {3} {4} {5} {6} {7} {8} {9} {10} {11} {12} {13} {14} {15} {16} {17} {18} {19} {20} {21} {22} {23}",
						(int)System, (int)Norm, (int)NA, (int)DesignMethod, (int)OptBending, (int)LoadDistr,
						(int)LoadDistrExS, (int)LoadDistrExP, (int)Ctrlsf, CtrlSk ? 1 : 0, (int)CtrlReac,
						Alpha.ToString("R"), IsEdA ? 1 : 0, CtrlG0 ? 1 : 0, (int)ExeCtrl, (int)TypeOfWallSystem,
						(int)Redistribution, (int)CombOfCeilLoads, (int)BType, (int)CtrlQ0, (int)CtrlZ0,
						HG.ToString("R"), qEwd.ToString("R"), (int)CtrlK3);
					tw.WriteLine("");
					WriteText(tw, "MW_SYSTEXT", SystemText);
					WriteText(tw, "MW_LOADTEXT", LoadText);
					WriteText(tw, "MW_RESULTTEXT", ResultText);
					m_Walls.AsciiWrite(tw);
					// Materials are written in wall order, and AsciiRead hands them back by index,
					// so the i-th material goes to the i-th wall.
					m_Walls.ExtractMaterialCollection().AsciiWrite(tw);
					m_Ceilings.AsciiWrite(tw);
					m_EwGrpCol.AsciiWrite(tw);
					tw.WriteLine("");
					tw.WriteLine("@MW_LOAD_xxx No Typ Axis Gl Ql a Gr Qr l ey ez u EWGrp ZusGrp AltGrp Ref Pos");
					WriteLoads(tw, "MW_LOAD_WALL", m_WallLoads);
					WriteLoads(tw, "MW_LOAD_CEIL", m_CeilingLoads);
					WriteLoads(tw, "MW_LOAD_HORZ", m_HorzLoads);
					WriteLoads(tw, "MW_LOAD_SHEAR", m_ShearLoads);
					tw.WriteLine("");
					m_Foundation.AsciiWrite(tw);
					m_EarthPressure.AsciiWrite(tw);
					m_EarthPressure.SoilLayers.AsciiWrite(tw);
				}
				return true;
			}
			finally
			{
				TextHelper.RestoreCulture();
			}
		}

		/// <summary>
		/// Liest eine Position, wie AsciiWrite sie schreibt; bei einem Fehler steht dieser in err.
		/// </summary>
		public bool AsciiRead(string FileName, ref string ProjectName, ref string PositionName, ref CMWErr err)
		{
			string[] lines;
			using (StreamReader tr = new StreamReader(FileName, Encoding.UTF8))
			{
				lines = TextHelper.GetLines(tr);
			}
			// The format and version are checked before Clear, so a rejected file leaves the
			// current system unchanged.
			if (!TextHelper.ValidateFormat(lines) || !TextHelper.ValidateVersion(lines, 2.0))
			{
				err.ErrType = eMWErrType.Error;
				err.TargetSite = eMWTargetSite.General;
				err.ErrNumber = eMWErrNumber.AsciiReadCanotReadLine;
				return false;
			}

			// Every failure past this point returns false and keeps the data read up to then.
			Clear();
			TextHelper.ModifyCulture();
			try
			{
				string line = "";
				if (TextHelper.GetValueLine(lines, "MW_PROJECT", ref line)) ProjectName = (string)TextHelper.GetValue(ref line);
				if (TextHelper.GetValueLine(lines, "MW_POSITION", ref line)) PositionName = (string)TextHelper.GetValue(ref line);
				if (TextHelper.GetValueLine(lines, "MW_SYSTEM", ref line)) ReadSystem(TextHelper.GetValues(line, 24));
				SystemText = ReadText(lines, "MW_SYSTEXT");
				LoadText = ReadText(lines, "MW_LOADTEXT");
				ResultText = ReadText(lines, "MW_RESULTTEXT");

				if (!m_Walls.AsciiRead(lines, ref err)) return false;
				string[] values;
				if (TextHelper.GetValueLines(lines, "MW_WALL_LOADS", out values))
					for (int i = 0; i < values.Length && i < m_Walls.Count; i++)
						m_Walls[i].gz = Convert.ToDouble(TextHelper.GetValues(values[i], 4)[2]);

				CMWMaterialCollection mats = new CMWMaterialCollection();
				if (!mats.AsciiRead(lines, ref err)) return false;
				for (int i = 0; i < mats.Count && i < m_Walls.Count; i++)
					m_Walls[i].Material = mats[i];

				// A section is read only if its tag occurs in the file. The values found here only
				// test for the tag, and the collection then parses all the lines itself.
				if (TextHelper.GetValueLines(lines, "MW_CEILING_PARAM", out values) && !m_Ceilings.AsciiRead(lines, ref err)) return false;
				if (TextHelper.GetValueLines(lines, "MW_EWGRP", out values))
					foreach (string v in values) m_EwGrpCol.Add(ReadEwGrp(TextHelper.GetValues(v, 9)));
				ReadLoads(lines, "MW_LOAD_WALL", m_WallLoads);
				ReadLoads(lines, "MW_LOAD_CEIL", m_CeilingLoads);
				ReadLoads(lines, "MW_LOAD_HORZ", m_HorzLoads);
				ReadLoads(lines, "MW_LOAD_SHEAR", m_ShearLoads);
				if (TextHelper.GetValueLine(lines, "MW_FOUNDATION", ref line)) m_Foundation.AsciiRead(line);
				if (TextHelper.GetValueLines(lines, "MW_WALL_EP", out values) && !m_EarthPressure.AsciiRead(lines, ref err)) return false;
				if (TextHelper.GetValueLines(lines, "MW_SOILLAYER", out values) && !m_EarthPressure.SoilLayers.AsciiRead(lines, ref err)) return false;
				return true;
			}
			catch (Exception)
			{
				err.ErrType = eMWErrType.Error;
				err.TargetSite = eMWTargetSite.General;
				// Any conversion error in this method or in the readers it calls ends up here.
				err.ErrNumber = eMWErrNumber.AsciiReadCanotConvertLine;
				return false;
			}
			finally
			{
				TextHelper.RestoreCulture();
			}
		}

		private void ReadSystem(object[] v)
		{
			// The index advances through the values in exactly the order AsciiWrite uses; adding a
			// field means changing both methods.
			int i = 0;
			System = (eMWWallSystem)Convert.ToInt32(v[i++]);
			Norm = (eMWNorm)Convert.ToInt32(v[i++]);
			NA = (eMWNA)Convert.ToInt32(v[i++]);
			DesignMethod = (eMWDesignMethod)Convert.ToInt32(v[i++]);
			OptBending = (eMWOptBending)Convert.ToInt32(v[i++]);
			LoadDistr = (eMWLoadDistr)Convert.ToInt32(v[i++]);
			LoadDistrExS = (eMWCLoadEccentS)Convert.ToInt32(v[i++]);
			LoadDistrExP = (eMWCLoadEccentP)Convert.ToInt32(v[i++]);
			Ctrlsf = (eMWCtrlSf)Convert.ToInt32(v[i++]);
			CtrlSk = Convert.ToInt32(v[i++]) != 0;
			CtrlReac = (eMWCtrlReaction)Convert.ToInt32(v[i++]);
			Alpha = Convert.ToDouble(v[i++]);
			IsEdA = Convert.ToInt32(v[i++]) != 0;
			CtrlG0 = Convert.ToInt32(v[i++]) != 0;
			ExeCtrl = (eMWExeCtrl)Convert.ToInt32(v[i++]);
			TypeOfWallSystem = (eMWTypeOfWallSystem)Convert.ToInt32(v[i++]);
			Redistribution = (eMWMomentReDistr)Convert.ToInt32(v[i++]);
			CombOfCeilLoads = (eMWCombOfCeilingLoads)Convert.ToInt32(v[i++]);
			BType = (eMWBType)Convert.ToInt32(v[i++]);
			CtrlQ0 = (eMWCalcCtrlQ0)Convert.ToInt32(v[i++]);
			CtrlZ0 = (eMWCalcCtrlZ0)Convert.ToInt32(v[i++]);
			HG = Convert.ToDouble(v[i++]);
			qEwd = Convert.ToDouble(v[i++]);
			CtrlK3 = (eMWCalcCtrlK3)Convert.ToInt32(v[i++]);
		}

		private static CMWEGrp ReadEwGrp(object[] v)
		{
			// Each group line holds nine values: ID, action type, four partial safety factors and
			// three combination factors. The name is left empty.
			CMWEGrp e = new CMWEGrp(Convert.ToInt32(v[0]), (eMWActionType)Convert.ToInt32(v[1]), "");
			e.GammaFInfPT = Convert.ToDouble(v[2]);
			e.GammaFSupPT = Convert.ToDouble(v[3]);
			e.GammaFInfA = Convert.ToDouble(v[4]);
			e.GammaFSupA = Convert.ToDouble(v[5]);
			e.Psi0 = Convert.ToDouble(v[6]);
			e.Psi1 = Convert.ToDouble(v[7]);
			e.Psi2 = Convert.ToDouble(v[8]);
			return e;
		}

		private void WriteText(TextWriter tw, string Ctrl, string Text)
		{
			// Each row goes on its own quoted line, and empty or null text writes nothing.
			// "a\r\nb" gives two lines, and ReadText joins them back with Environment.NewLine.
			foreach (string row in SplitTextIntoRows(Text))
				tw.WriteLine(" {0} '{1}'", Ctrl, row);
		}

		private static string ReadText(string[] lines, string Ctrl)
		{
			string[] rows;
			// A missing tag gives an empty text.
			if (!TextHelper.GetValueLines(lines, Ctrl, out rows)) return "";
			for (int i = 0; i < rows.Length; i++)
				rows[i] = (string)TextHelper.GetValue(ref rows[i]);
			return string.Join(Environment.NewLine, rows);
		}

		private static void WriteLoads(TextWriter tw, string Ctrl, CMWLoadCollection loads)
		{
			foreach (CMWLoad l in loads)
				tw.WriteLine(" {0} {1} {2} {3} {4} {5} {6} {7} {8} {9} {10} {11} {12} {13} {14} {15} {16} '{17}'",
					Ctrl, l.No, (int)l.Typ, (int)l.Axis, l.Gl.ToString("R"), l.Ql.ToString("R"), l.a.ToString("R"),
					l.Gr.ToString("R"), l.Qr.ToString("R"), l.l.ToString("R"), l.ey.ToString("R"), l.ez.ToString("R"),
					l.u.ToString("R"), l.EWGrp, l.ZusGrp, l.AltGrp, l.Ref, l.Pos);
		}

		private static void ReadLoads(string[] lines, string Ctrl, CMWLoadCollection loads)
		{
			string[] values;
			if (!TextHelper.GetValueLines(lines, Ctrl, out values)) return;
			foreach (string line in values)
			{
				object[] v = TextHelper.GetValues(line, 17);
				// Type and axis come first because the constructor needs them. The other fields
				// follow the column order of WriteLoads, with No at index 0 and Pos at index 16.
				CMWLoad l = loads.Add(new CMWLoad((eMWLoadType)Convert.ToInt32(v[1]), (eMWAxis)Convert.ToInt32(v[2])));
				l.No = Convert.ToInt32(v[0]);
				l.Gl = Convert.ToDouble(v[3]);
				l.Ql = Convert.ToDouble(v[4]);
				l.a = Convert.ToDouble(v[5]);
				l.Gr = Convert.ToDouble(v[6]);
				l.Qr = Convert.ToDouble(v[7]);
				l.l = Convert.ToDouble(v[8]);
				l.ey = Convert.ToDouble(v[9]);
				l.ez = Convert.ToDouble(v[10]);
				l.u = Convert.ToDouble(v[11]);
				l.EWGrp = Convert.ToInt32(v[12]);
				l.ZusGrp = Convert.ToInt32(v[13]);
				l.AltGrp = Convert.ToInt32(v[14]);
				l.Ref = Convert.ToInt32(v[15]);
				l.Pos = v[16].ToString();
			}
		}
		#endregion

		#region System
		/// <summary>
		/// Stellt das System um; es hält danach so viele Wände (und Decken darüber), wie es braucht.
		/// </summary>
		public void ModifySystem(eMWWallSystem ToSystem)
		{
			System = ToSystem;
			// Mezzanine and basement floors keep two walls, and all other systems keep one.
			// Growing clones the last wall and the last ceiling, or creates new ones if there are
			// none; shrinking removes from the end. Going from TopFloor with one wall to
			// BasementFloor adds copies of wall 0 and ceiling 0.
			int count = (ToSystem == eMWWallSystem.MezzanineFloor || ToSystem == eMWWallSystem.BasementFloor) ? 2 : 1;
			while (m_Walls.Count < count)
				AddWall(m_Walls.Count > 0 ? m_Walls[m_Walls.Count - 1].Clone() : new CMWWall(),
					m_Ceilings.Count > 0 ? m_Ceilings[m_Ceilings.Count - 1].Clone() : new CMWCeiling());
			while (m_Walls.Count > count) m_Walls.Delete(m_Walls.Count - 1);
			while (m_Ceilings.Count > count) m_Ceilings.Delete(m_Ceilings.Count - 1);
		}

		/// <summary>
		/// Fügt eine Wand mit der Decke darüber an.
		/// </summary>
		public CMWWall AddWall(CMWWall w, CMWCeiling c)
		{
			m_Walls.Add(w);
			// Wall and ceiling indexes only stay aligned if every call passes a ceiling, because
			// GetDesignCo and GetDesignCu look up ceilings by the wall index.
			if (c != null) m_Ceilings.Add(c);
			return w;
		}

		public int GetDesignWallIndex()
		{
			switch (System)
			{
				case eMWWallSystem.MezzanineFloor:
				case eMWWallSystem.BasementFloor:
					// Two-wall systems design wall 1, or wall 0 if only one wall exists. With no
					// walls, Math.Min(1, -1) gives -1, the same as the default branch.
					return Math.Min(1, m_Walls.Count - 1);
				default:
					return m_Walls.Count > 0 ? 0 : -1;
			}
		}

		public CMWWall GetDesignWall()
		{
			int i = GetDesignWallIndex();
			return i >= 0 ? m_Walls[i] : null;
		}

		/// <summary>
		/// Decke über der Bemessungswand.
		/// </summary>
		public CMWCeiling GetDesignCo()
		{
			int i = GetDesignWallIndex();
			return m_Ceilings.IsValidIndex(i) ? m_Ceilings[i] : null;
		}

		/// <summary>
		/// Decke unter der Bemessungswand (die Decke über der Wand darunter).
		/// </summary>
		public CMWCeiling GetDesignCu()
		{
			// For a top floor with one wall and one ceiling, Co is ceiling 0 and Cu is null.
			int i = GetDesignWallIndex() + 1;
			return m_Ceilings.IsValidIndex(i) ? m_Ceilings[i] : null;
		}

		internal CMWWall GetSupportingWallCo()
		{
			return GetDesignWall();
		}

		internal CMWWall GetSupportingWallCu()
		{
			return GetDesignWall();
		}

		/// <summary>
		/// Größte Verkehrslast der Deckenlasten.
		/// </summary>
		internal double GetMaxCeilingServiceLoad()
		{
			double qk = 0.0;
			foreach (CMWLoad l in m_CeilingLoads)
				qk = Math.Max(qk, Math.Max(l.Ql, l.Qr));
			return qk;
		}

		public void RenumberLoads()
		{
			// Numbers run on from 1 across wall, ceiling, horizontal and shear loads in the order
			// of AllLoads, so they are unique over all four lists. These numbers are the ones
			// Verify reports.
			int no = 1;
			foreach (CMWLoadCollection col in AllLoads())
				foreach (CMWLoad l in col)
					l.No = no++;
		}

		private CMWLoadCollection[] AllLoads()
		{
			return new CMWLoadCollection[] { m_WallLoads, m_CeilingLoads, m_HorzLoads, m_ShearLoads };
		}

		public bool IsLoadcaseUsed(eMWLoadCaseType lcType)
		{
			foreach (CMWLoadCase lc in m_LoadCases)
				if (lc.Typ == lcType) return true;
			return false;
		}

		/// <summary>
		/// Die Einwirkungsgruppen, auf die sich eine Last bezieht.
		/// </summary>
		public CMWEGrpCollection ExtractEwGrpCol()
		{
			CMWEGrpCollection col = new CMWEGrpCollection();
			foreach (CMWEGrp e in m_EwGrpCol)
			{
				bool used = false;
				foreach (CMWLoadCollection loads in AllLoads())
					foreach (CMWLoad l in loads)
						used |= l.EWGrp == e.ID;
				// Keeps only the groups that at least one load references, in their existing
				// order, as clones.
				if (used) col.Add(e.Clone());
			}
			return col;
		}

		public bool SelectWallMaterial(int nw)
		{
			CMWMaterial m = m_Walls[nw].Material;
			// Norm and annex are handed to the material before the dialog opens. The dialog gets
			// the material by reference and may replace it, which is why the result is stored back
			// on the wall.
			m.Norm = Norm;
			m.NA = NA;
			bool changed = new CMWMaterialSelection(DatabaseName).ShowDialog(ref m);
			m_Walls[nw].Material = m;
			return changed;
		}
		#endregion

		#region Bemessung
		/// <summary>
		/// Bildet Lastfälle und Überlagerungen und bemisst die Bemessungswand.
		/// </summary>
		public bool Calculate()
		{
			// The error object is thrown away, so callers get only false; they must call Verify
			// themselves to get the message.
			if (!Verify(new CMWErr())) return false;
			if (TypeOfWallSystem == eMWTypeOfWallSystem.BasementWall) m_EarthPressure.CalcEP();
			CreateLoadCases();
			// Superpositions are sized by the number of load cases, so they must be created after
			// the load cases.
			CreateSuperPositions();
			return CMWCalcBemMW.DesignSingleWall(this);
		}

		/// <summary>
		/// Ein Lastfall der ständigen Lasten und je Einwirkungsgruppe einer für die veränderlichen
		/// (vertikal, horizontal, Scheibenschub) bzw. außergewöhnlichen Lasten; mit den Schnittgrößen
		/// an Wandkopf, Wandmitte und Wandfuß.
		/// </summary>
		private void CreateLoadCases()
		{
			m_LoadCases.Clear();
			int nw = GetDesignWallIndex();
			// Load case 1 gathers all permanent parts: the self-weight of walls 0 up to and
			// including the design wall, the permanent parts of the wall loads, ceiling
			// self-weights when CtrlG0 is set, and the permanent parts of the ceiling loads.
			CMWLoadCase g = new CMWLoadCase(1, eMWLoadCaseType.GvSup, eMWActionType.PermanentLoad, "G", GetPermanentEwGrpID(), 0);
			CMWLoadCollection wallDead = m_Walls.GetWallDeathLoads(0.0);
			for (int i = 0; i <= nw; i++) g.WallLoads.Add(wallDead[i]);
			g.WallLoads.AddRange(m_WallLoads.ExtractDeathLoads());
			if (CtrlG0) g.CeilingLoads.AddRange(m_Ceilings.GetCeilingDeathLoads());
			g.CeilingLoads.AddRange(m_CeilingLoads.ExtractDeathLoads());
			m_LoadCases.Add(g);

			List<int> groups = new List<int>();
			// Groups are gathered in order of first use. Vertical loads count only when they have
			// a live part, while horizontal and shear loads always count.
			foreach (CMWLoadCollection loads in AllLoads())
				foreach (CMWLoad l in loads)
					if (!groups.Contains(l.EWGrp) && (l.Ql != 0 || l.Qr != 0 || loads == m_HorzLoads || loads == m_ShearLoads))
						groups.Add(l.EWGrp);
			foreach (int id in groups)
			{
				CMWEGrp e = m_EwGrpCol.ItemOfID(id);
				// A group ID missing from the collection is treated as an imposed load. Accidental
				// and seismic groups give A cases, and all others give Q cases.
				eMWActionType action = e != null ? e.Typ : eMWActionType.ImposedLoad;
				bool accidental = action == eMWActionType.AccidentalLoad || action == eMWActionType.SeismicLoad;
				// Each group yields up to three cases, and empty ones are dropped. In the example
				// system, group 2 (live wall and ceiling loads) gives only Qv and group 3
				// (horizontal load) gives only Qh, so there are three cases: G, Q2 and Q3.
				AddVariableLoadCase(accidental ? eMWLoadCaseType.Ah : eMWLoadCaseType.Qv, action, id, m_WallLoads, m_CeilingLoads, null, null);
				AddVariableLoadCase(accidental ? eMWLoadCaseType.Ah : eMWLoadCaseType.Qh, action, id, null, null, m_HorzLoads, null);
				AddVariableLoadCase(accidental ? eMWLoadCaseType.As : eMWLoadCaseType.Qs, action, id, null, null, null, m_ShearLoads);
			}
			foreach (CMWLoadCase lc in m_LoadCases)
				SetIntForces(lc, GetDesignWall());
		}

		private int GetPermanentEwGrpID()
		{
			foreach (CMWEGrp e in m_EwGrpCol)
				if (e.Typ == eMWActionType.PermanentLoad) return e.ID;
			// If there is no permanent group, the permanent case gets group 0.
			return 0;
		}

		private void AddVariableLoadCase(eMWLoadCaseType typ, eMWActionType action, int ewgrp,
			CMWLoadCollection wall, CMWLoadCollection ceiling, CMWLoadCollection horz, CMWLoadCollection shear)
		{
			// The ID is set before it is known whether the case is kept; since only kept cases
			// raise Count, the IDs still run without gaps.
			CMWLoadCase lc = new CMWLoadCase(m_LoadCases.Count + 1, typ, action, "Q" + ewgrp, ewgrp, 0);
			TakeLiveLoads(wall, ewgrp, lc.WallLoads);
			TakeLiveLoads(ceiling, ewgrp, lc.CeilingLoads);
			TakeLoads(horz, ewgrp, lc.HorzLoads);
			TakeLoads(shear, ewgrp, lc.ShearLoads);
			if (lc.WallLoads.Count + lc.CeilingLoads.Count + lc.HorzLoads.Count + lc.ShearLoads.Count > 0)
				m_LoadCases.Add(lc);
		}

		private static void TakeLiveLoads(CMWLoadCollection from, int ewgrp, CMWLoadCollection to)
		{
			if (from == null) return;
			foreach (CMWLoad l in from)
			{
				// Loads without a live part are skipped. Clones have their permanent parts zeroed,
				// because those already belong to the permanent case.
				if (l.EWGrp != ewgrp || (l.Ql == 0 && l.Qr == 0)) continue;
				CMWLoad q = to.Add(l.Clone());
				q.Gl = 0;
				q.Gr = 0;
			}
		}

		private static void TakeLoads(CMWLoadCollection from, int ewgrp, CMWLoadCollection to)
		{
			if (from == null) return;
			foreach (CMWLoad l in from)
				if (l.EWGrp == ewgrp) to.Add(l.Clone());
		}

		/// <summary>
		/// Schnittgrößen der Wand als Kragarm-freier Einfeldträger der Höhe h0: Normalkraft aus den
		/// vertikalen Wand- und Deckenlasten am Kopf und dem Eigengewicht der Wände (Flächenlast über
		/// ihre Höhe l und die Wandlänge l0), Moment und Querkraft aus den Horizontallasten,
		/// Scheibenquerkraft aus den Schublasten; an Kopf, Mitte und Fuß.
		/// </summary>
		private static void SetIntForces(CMWLoadCase lc, CMWWall w)
		{
			double n = 0.0, q = 0.0, h = 0.0;
			// Tangential wall loads are multiplied by l and the wall's l0, while other wall loads
			// count as they are. Ceiling loads add their left and right parts.
			foreach (CMWLoad l in lc.WallLoads) n += (l.Gl + l.Ql) * (l.Typ == eMWLoadType.TangentialLoad ? l.l * w.l0 : 1.0);
			foreach (CMWLoad l in lc.CeilingLoads) n += l.Gl + l.Ql + l.Gr + l.Qr;
			foreach (CMWLoad l in lc.HorzLoads) q += l.Gl + l.Ql;
			foreach (CMWLoad l in lc.ShearLoads) h += l.Gl + l.Ql;
			for (int i = 0; i < 3; i++)
			{
				MWInternalForces f = new MWInternalForces();
				// Uses points z = 0, h0/2 and h0. The normal force is the same at all three; the
				// moment is 0 at both ends and q·h0²/8 at mid-height; the shear force goes from
				// +q·h0/2 through 0 to -q·h0/2. With h0 = 200 and q = 0.01, this gives 50 at
				// mid-height and 1 at the top.
				f.zi = w.h0 * i / 2.0;
				f.NEzd = n;
				f.MEyd = q * f.zi * (w.h0 - f.zi) / 2.0;
				f.VExd = q * (w.h0 / 2.0 - f.zi);
				f.VEyd = h;
				f.MExd = h * f.zi;
				lc.SetIntForces(i, f, false);
			}
		}

		/// <summary>
		/// Je Bemessungssituation (Ed, EdA) eine Überlagerung für jeden Nachweis (Sigma0 … KlaffenBi).
		/// </summary>
		private void CreateSuperPositions()
		{
			m_SuperPositions.Clear();
			// Creates 2 × 8 = 16 superpositions: Ed first, then EdA, each with check types 1 to 8,
			// named for example "Ed Sigma0".
			foreach (eMWDesignType design in new eMWDesignType[] { eMWDesignType.Ed, eMWDesignType.EdA })
				for (int t = 1; t <= SuperPositionsPerDesign; t++)
					m_SuperPositions.Add(new CMWSuperPosition(m_LoadCases.Count, (eMWLCCType)t, design,
						design + " " + (eMWLCCType)t));
		}

		internal void SetResults(MWResults[] results)
		{
			m_Results = results;
		}

		internal void SetBasementResults(MWBasementResults[] results)
		{
			m_BasementResults = results;
		}

		internal void SetCLoadResults(MWCLoadResults[] results)
		{
			m_CLoadResults = results;
		}

		public MWResults[] GetResults()
		{
			return m_Results;
		}

		public MWBasementResults[] GetBasementResults()
		{
			return m_BasementResults;
		}

		public MWCLoadResults[] GetCLoadResults()
		{
			return m_CLoadResults;
		}

		/// <summary>
		/// Ob eine Überlagerung einen Lastfall mit Einzellasten enthält.
		/// </summary>
		public bool IsSingleLoaded(int nsp)
		{
			for (int j = 0; j < m_LoadCases.Count; j++)
			{
				// Only load cases that take part in superposition nsp are checked, and only their
				// wall loads.
				if (m_SuperPositions[nsp].GetFactor(j) == 0) continue;
				foreach (CMWLoad l in m_LoadCases[j].WallLoads)
					if (l.Typ == eMWLoadType.SingleLoad) return true;
			}
			return false;
		}

		public double GetEta(eMWDesignType design, eMWLCCType nsp)
		{
			// Every design type other than EdA reads slot 0. Check types without a result give 0.
			MWResults r = m_Results[design == eMWDesignType.EdA ? 1 : 0];
			switch (nsp)
			{
				case eMWLCCType.Sigma0: return r.etaSigma0;
				case eMWLCCType.SigmaZ: return r.etaSigmaZ;
				case eMWLCCType.TauP: return r.etaTauP;
				case eMWLCCType.TauS: return r.etaTauS;
				case eMWLCCType.Epsilon: return r.etaEpsilon;
				case eMWLCCType.KlaffenP: return r.etaKlaffenP;
				case eMWLCCType.KlaffenS: return r.etaKlaffenS;
				case eMWLCCType.KlaffenBi: return r.etaKlaffenBi;
				default: return 0.0;
			}
		}

		public double GetEtaCLoads()
		{
			double eta = 0.0;
			// Gives 0 when there are no concentrated-load results.
			foreach (MWCLoadResults r in m_CLoadResults)
				eta = Math.Max(eta, r.eta);
			return eta;
		}

		/// <summary>
		/// Anzahl der Lastfälle, die in einer verwendeten Überlagerung einen Faktor ungleich Null haben.
		/// </summary>
		public int UsedLoadCasesCount()
		{
			int count = 0;
			for (int j = 0; j < m_LoadCases.Count; j++)
			{
				foreach (CMWSuperPosition sp in m_SuperPositions)
				{
					// A load case counts once as soon as any used superposition gives it a nonzero
					// factor.
					if (sp.IsUsed && sp.GetFactor(j) != 0)
					{
						count++;
						break;
					}
				}
			}
			return count;
		}
		#endregion

		#region Ausgabe
		public bool GetOutCtrl(eMWOutCtrl row)
		{
			return m_OutCtrl[(int)row];
		}

		public void SetOutCtrl(eMWOutCtrl row, bool val)
		{
			m_OutCtrl[(int)row] = val;
		}

		public void SetOutCtrlAll(bool val)
		{
			for (int i = 0; i < m_OutCtrl.Length; i++) m_OutCtrl[i] = val;
		}

		public bool ExportFDR(string FileName, string ProjectName, string PositionName)
		{
			return ExportReactions("FLFDR", FileName, ProjectName, PositionName);
		}

		public bool ExportFDS(string FileName, string ProjectName, string PositionName)
		{
			return ExportReactions("FLFDS", FileName, ProjectName, PositionName);
		}

		public bool ExportBEB(string FileName, string ProjectName, string PositionName)
		{
			return ExportReactions("FLBEB", FileName, ProjectName, PositionName);
		}

		/// <summary>
		/// Schreibt die Auflagerreaktionen am Wandfuß je Lastfall als Importdaten des Programms.
		/// </summary>
		private bool ExportReactions(string Program, string FileName, string ProjectName, string PositionName)
		{
			TextHelper.ModifyCulture();
			try
			{
				using (StreamWriter tw = new StreamWriter(FileName, false, Encoding.UTF8))
				{
					tw.WriteLine(" Programm {0}", Program);
					tw.WriteLine(" MW_PROJECT '{0}'", ProjectName);
					tw.WriteLine(" MW_POSITION '{0}'", PositionName);
					tw.WriteLine("@REACTION  Nr Typ EWGrp          R         Mx         Vy");
					// Writes one line per load case, padded to the column widths of the header
					// line and with four decimals.
					foreach (CMWLoadCase lc in m_LoadCases)
						tw.WriteLine(" REACTION {0} {1} {2} {3} {4} {5}", lc.ID.ToString().PadLeft(3), lc.TypName.PadLeft(3),
							lc.EWGrp.ToString().PadLeft(5), lc.Reac.R.ToString("F4").PadLeft(10),
							lc.Reac.Mx.ToString("F4").PadLeft(10), lc.Reac.Vy.ToString("F4").PadLeft(10));
				}
				return true;
			}
			finally
			{
				TextHelper.RestoreCulture();
			}
		}

		public string[] SplitTextIntoRows(string Text)
		{
			if (string.IsNullOrEmpty(Text)) return new string[0];
			// CRLF is reduced to LF before splitting, so "a\r\nb" gives ["a", "b"]; a trailing
			// line break leaves an empty last row.
			return Text.Replace("\r\n", "\n").Split('\n');
		}

		public string AbbreviateText(string Text, int MaxCharCount)
		{
			if (Text == null || Text.Length <= MaxCharCount) return Text;
			// The result is MaxCharCount long, including the "...". "Außenwand Dachgeschoss" with
			// 10 gives "Außenwa...". Below 3, the result is just "...".
			return Text.Substring(0, Math.Max(0, MaxCharCount - 3)) + "...";
		}
		#endregion
	}
}
