/*
 * Runs an example session against the wall-system library. It rebuilds a SQLite material database
 * from a SQL script in the temp folder, then builds one sample system with CreateSystem. With a
 * "dialog" argument it presets the material of the first wall and opens the material selection,
 * then stops. Otherwise it validates the system, saves it to a position file and reloads that
 * file, computes the earth pressure, designs the wall and prints the exported support reactions.
 * The exit code is 0 only when both the reload and the design succeed.
 */
using System;
using System.IO;
using Mono.Data.Sqlite;
using Zennelia.MWLib;
using Zennelia.MWLib.Material;

namespace Zennelia.MWLib.Example
{
	/// <summary>
	/// Does the host program's part: makes the material database, builds a wall system, checks it,
	/// writes and reads the position file, works out the earth pressure, designs the wall and, with
	/// "dialog DIN_1053_1|DIN_1053_100|ÖNORM_B_1996|NA_BS_EN_1996 [Norm|Approval|Userdefined]", shows
	/// the material dialog.
	/// </summary>
	public static class Program
	{
		[STAThread]
		private static int Main(string[] args)
		{
			string dir = AppDomain.CurrentDomain.BaseDirectory;
			// The database is deleted and rebuilt on every run, so it always matches the shipped
			// script.
			string db = Path.Combine(Path.GetTempPath(), "FLMatMW.db3");
			CreateMaterialDatabase(Path.Combine(dir, "FLMatMW.sql"), db);

			CMWSystem sys = CreateSystem();
			sys.DatabaseName = db;

			if (args.Length >= 2 && args[0] == "dialog")
			{
				eMWNA na;
				// The second argument is tried first as a national annex. If that works, the norm
				// becomes EN_1996 with that annex. Otherwise the argument must be a norm name, and
				// Enum.Parse throws for any other text.
				bool en = Enum.TryParse(args[1], out na);
				sys.Norm = en ? eMWNorm.EN_1996 : (eMWNorm)Enum.Parse(typeof(eMWNorm), args[1]);
				sys.NA = en ? na : eMWNA.Undefined;
				CMWMaterial m = sys.Walls[0].Material;
				// The optional third argument picks the material type and defaults to Norm. The
				// fields below preselect a product so the dialog opens on a filled-in material.
				m.MWTyp = args.Length > 2 ? (eMWMTyp)Enum.Parse(typeof(eMWMTyp), args[2]) : eMWMTyp.Norm;
				m.STyp = eMWSTyp.Mauerziegel; m.Typ = eMWTyp.Hochloch; m.StFk = eMWStFk.StFk12;
				m.MG = eMWMG.MGIIa; m.Rk = eMWRk.Rk120; m.Producer = 1; m.Product = 2;
				m.Group = 2; m.Category = eMWCategory.Category_I; m.MortarType = eMWMortarType.Prescibed;
				m.fb = 1.2; m.fm = 0.5;
				bool changed = sys.SelectWallMaterial(0);
				Console.WriteLine("Material: {0} (geändert: {1})", sys.Walls[0].Material.Name, changed);
				return 0;
			}

			CMWErr err = new CMWErr();
			Console.WriteLine("Eingabe geprüft: {0}", sys.Verify(err));
			// Validates a copy with a 10 cm wall to print the title and message that err receives,
			// without editing sys.
			CMWSystem wrong = sys.Clone();
			wrong.Walls[0].d0 = 10.0;
			wrong.Verify(err);
			Console.WriteLine("Wanddicke 10 cm: {0} – {1}", err.Title, err.Message);

			string file = Path.Combine(Path.GetTempPath(), "Wand1.mwx");
			sys.AsciiWrite(file, "Beispielprojekt", "Pos. 1");
			CMWSystem read = new CMWSystem();
			string project = "", position = "";
			CMWErr readErr = new CMWErr();
			// The read goes into a fresh system, and the counts printed afterwards show what came
			// back from the file.
			bool ok = read.AsciiRead(file, ref project, ref position, ref readErr);
			Console.WriteLine("Positionsdatei {0} gelesen: {1} ({2}, {3}, {4} Wand, {5} Lasten)", file, ok,
				project, position, read.Walls.Count, read.WallLoads.Count + read.HorzLoads.Count);

			sys.EarthPressure.CalcEP();
			Console.WriteLine("Erddruck: max. ea = {0:F4}, max. e0 = {1:F4}",
				sys.EarthPressure.ResultSoilLayers.GetMaxEa(), sys.EarthPressure.ResultSoilLayers.GetMaxE0());

			bool calc = sys.Calculate();
			Console.WriteLine("Bemessung: {0}, {1} Lastfälle, {2} Überlagerungen", calc, sys.LoadCases.Count, sys.SuperPositions.Count);
			foreach (eMWLCCType t in new eMWLCCType[] { eMWLCCType.Sigma0, eMWLCCType.SigmaZ, eMWLCCType.TauP, eMWLCCType.KlaffenP })
				Console.WriteLine("  Ausnutzung {0}: {1:F3}", t, sys.GetEta(eMWDesignType.Ed, t));
			string reactions = Path.Combine(Path.GetTempPath(), "Wand1.fdr");
			sys.ExportFDR(reactions, "Beispielprojekt", "Pos. 1");
			Console.Write(File.ReadAllText(reactions));
			// A failed design or a failed reload gives exit code 1.
			return calc && ok ? 0 : 1;
		}

		/// <summary>
		/// Legt die Materialdatenbank aus den mitgelieferten Tabellen an (Aufgabe des Installationsprogramms).
		/// </summary>
		public static void CreateMaterialDatabase(string sqlFile, string db)
		{
			// The old file is removed so that the script runs against an empty database.
			if (File.Exists(db)) File.Delete(db);
			using (SqliteConnection cn = new SqliteConnection("Data Source=" + db + ";Version=3;"))
			{
				cn.Open();
				// The whole script is sent as the text of a single command.
				using (SqliteCommand cmd = new SqliteCommand(File.ReadAllText(sqlFile), cn))
					cmd.ExecuteNonQuery();
			}
		}

		/// <summary>
		/// Eine Außenwand im Dachgeschoss nach DIN 1053-100 mit Decke, Lasten, Einwirkungen und Erddruck.
		/// </summary>
		public static CMWSystem CreateSystem()
		{
			CMWSystem sys = new CMWSystem();
			sys.System = eMWWallSystem.TopFloor;
			sys.TypeOfWallSystem = eMWTypeOfWallSystem.GeneralWall;
			sys.Norm = eMWNorm.DIN_1053_100;
			sys.DesignMethod = eMWDesignMethod.General;
			sys.SystemText = "Außenwand Dachgeschoss";

			CMWMaterial m = new CMWMaterial();
			m.Norm = sys.Norm;
			m.MWTyp = eMWMTyp.Userdefined;
			m.Name = "HLz 12-0,9-IIa";
			m.fk = 0.5;
			m.fvk0 = 0.022;
			m.Ek = 500.0;
			m.Gamma = 0.000012;
			// The wall is added without a ceiling, and the ceiling follows on its own below.
			sys.AddWall(new CMWWall(eMWWallType.SingelLeafExteriorWall, m, eMWWallSupportingType.SingleSides, 100.0, 24.0, 275.0), null);
			sys.Walls[0].Name = "W1";

			CMWCeiling c = sys.Ceilings.Add(new CMWCeiling(eMWCeilingSys.OnlyLeft, eMWCeilingType.ReinfConcret, 3000.0));
			c.l0_l = 450.0; c.b0_l = 100.0; c.d0_l = 18.0; c.a0_l = 20.0;
			c.Supporting_l = eMWCeilingSupportingType.SimplySupported;

			sys.EwGrpCol.Add(new CMWEGrp(1, eMWActionType.PermanentLoad, "Eigenlast")).GammaFSupPT = 1.35;
			sys.EwGrpCol.Add(new CMWEGrp(2, eMWActionType.ImposedLoad, "Nutzlast")).GammaFSupPT = 1.5;
			sys.EwGrpCol.Add(new CMWEGrp(3, eMWActionType.WindLoad, "Wind")).GammaFSupPT = 1.5;
			sys.EwGrpCol[1].Psi1 = 0.5;

			CMWLoad wl = sys.WallLoads.Add(new CMWLoad(eMWLoadType.ContinuousLoad, eMWAxis.AxisZ));
			wl.Gl = 40.0; wl.Ql = 15.0; wl.EWGrp = 2;
			CMWLoad cl = sys.CeilingLoads.Add(new CMWLoad(eMWLoadType.ContinuousLoad, eMWAxis.AxisZ));
			cl.Gl = 25.0; cl.Ql = 10.0; cl.EWGrp = 2;
			CMWLoad hl = sys.HorzLoads.Add(new CMWLoad(eMWLoadType.ContinuousLoad, eMWAxis.AxisY));
			hl.Ql = 0.008; hl.l = 275.0; hl.EWGrp = 3;
			// Numbers the three loads 1 to 3 in the order wall, ceiling, horizontal. The
			// earth-pressure load added later is in none of these collections, so it gets no
			// number here.
			sys.RenumberLoads();

			sys.EarthPressure.Slope = eMWSlope.continuous;
			sys.EarthPressure.he = 200.0;
			sys.EarthPressure.hw = 1000.0;
			sys.EarthPressure.DeltaFac = 0.0;
			sys.EarthPressure.Loads.Add(new CMWLoad(eMWLoadType.ContinuousLoad, eMWAxis.AxisZ));
			CMWSoilLayer sl = sys.EarthPressure.SoilLayers.Add(new CMWSoilLayer());
			sl.Name = "Sand";
			sl.xi = 0.0; sl.xk = 300.0; sl.Gamma = 0.000018; sl.phi = 30.0; sl.c = 0.0;
			return sys;
		}
	}
}
