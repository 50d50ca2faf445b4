using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using JALDERO.Forms.TextBox;
using Xunit;
using Zennelia.MWLib;
using Zennelia.MWLib.Calculation;
using Zennelia.MWLib.Example;
using Zennelia.MWLib.Helper;
using Zennelia.MWLib.Material;

namespace Zennelia.MWLib.Tests
{
	public class MWLibTests
	{
		private static readonly string Dir = AppDomain.CurrentDomain.BaseDirectory;

		private static string TempFile(string name)
		{
			string dir = Path.Combine(Path.GetTempPath(), "mwlib-tests-" + Guid.NewGuid().ToString("N"));
			Directory.CreateDirectory(dir);
			return Path.Combine(dir, name);
		}

		// Job 1: the system owns its walls and ceilings and picks the wall to design.
		[Fact]
		public void ModifySystemKeepsTheWallsTheSystemNeeds()
		{
			CMWSystem sys = Program.CreateSystem();
			sys.ModifySystem(eMWWallSystem.MezzanineFloor);

			Assert.Equal(2, sys.Walls.Count);
			Assert.Equal(1, sys.GetDesignWallIndex());
			Assert.Same(sys.Walls[1], sys.GetDesignWall());
			Assert.Equal(24.0, sys.GetDesignWall().d0);
			Assert.Same(sys.Ceilings[1], sys.GetDesignCo());
			Assert.Null(sys.GetDesignCu());
		}

		// Job 2: a wrong value gives the message from the resources.
		[Theory]
		[InlineData("h0", 23.0, "Die lichte Geschosshöhe muss mindestens 24 cm betragen.", "Wand")]
		[InlineData("d0", 11.0, "Die Wanddicke muss mindestens 11,5 cm betragen.", "Wand")]
		[InlineData("l0", 20.0, "Die Wandlänge ist kleiner als die Wanddicke.", "Wände")]
		public void VerifyRejectsAWallBelowItsLimits(string field, double value, string message, string title)
		{
			CMWSystem sys = Program.CreateSystem();
			typeof(CMWWall).GetProperty(field).SetValue(sys.Walls[0], value);
			CMWErr err = new CMWErr();

			Assert.False(sys.Verify(err));
			Assert.Equal(message, err.Message);
			Assert.Equal(title, err.Title);
		}

		// Also where each load group keeps to an action group of its own.
		[Fact]
		public void VerifyAcceptsTheExampleSystem()
		{
			Assert.True(Program.CreateSystem().Verify(new CMWErr()));

			CMWSystem sys = Program.CreateSystem();
			CMWLoad l = sys.WallLoads.Add(new CMWLoad(eMWLoadType.ContinuousLoad, eMWAxis.AxisZ));
			l.Gl = 10.0; l.EWGrp = 1; l.ZusGrp = 2;
			sys.WallLoads[0].ZusGrp = 1;
			Assert.True(sys.Verify(new CMWErr()));
		}

		// Every message, title and question CMWErr asks for stands in the resources.
		[Fact]
		public void EveryErrorTextIsInTheResources()
		{
			CMWErr err = new CMWErr(eMWErrType.Error);
			foreach (eMWErrNumber n in Enum.GetValues(typeof(eMWErrNumber)))
			{
				err.ErrNumber = n;
				Assert.NotNull(err.Message);
				Assert.NotNull(err.Title);
				Assert.NotNull(err.Question);
			}
			err.ErrNumber = eMWErrNumber.CeilingInvalidMinlliCant;
			Assert.Equal("Die Stützweite der Decke links ist zu klein.", err.Message);
		}

		// Job 3: the position file read back gives the same system.
		[Fact]
		public void PositionFileRoundTrip()
		{
			CMWSystem sys = Program.CreateSystem();
			string file = TempFile("a.mwx"), again = TempFile("b.mwx");
			Assert.True(sys.AsciiWrite(file, "Projekt", "Pos. 1"));

			CMWSystem read = new CMWSystem();
			string project = "", position = "";
			CMWErr err = new CMWErr();
			Assert.True(read.AsciiRead(file, ref project, ref position, ref err));
			read.AsciiWrite(again, project, position);

			Assert.Equal(File.ReadAllText(file), File.ReadAllText(again));
			Assert.Equal("Pos. 1", position);
			Assert.Equal("W1", read.Walls[0].Name);
			Assert.Equal(0.5, read.Walls[0].Material.fk);
			Assert.Equal(3, read.EwGrpCol.Count);
			Assert.Equal(1.5, read.EwGrpCol[1].GammaFSupPT);
			Assert.Equal(0.008, read.HorzLoads[0].Ql);
			Assert.Equal("Sand", read.EarthPressure.SoilLayers[0].Name);
		}

		[Fact]
		public void AsciiReadRefusesAFileOfAnotherProgram()
		{
			string file = TempFile("x.txt");
			File.WriteAllText(file, " Programm ABC\n Version 2.0\n");
			CMWSystem sys = new CMWSystem();
			string project = "", position = "";
			CMWErr err = new CMWErr();

			Assert.False(sys.AsciiRead(file, ref project, ref position, ref err));
			Assert.Equal(eMWErrNumber.AsciiReadCanotReadLine, err.ErrNumber);
		}

		// Job 4: earth-pressure coefficients for a vertical wall without wall friction and a level
		// surface: active Ka = tan²(45° - phi/2), at rest K0 = 1 - sin phi.
		[Fact]
		public void EarthPressureCoefficientsOfASandLayer()
		{
			CMWEarthPressure ep = Program.CreateSystem().EarthPressure;
			ep.CalcEP();

			CMWSoilLayer top = ep.ResultSoilLayers[0];
			Assert.Equal(Math.Pow(Math.Tan(Math.PI / 6), 2), top.kagh, 6);
			Assert.Equal(0.5, top.k0gh, 6);
			Assert.True(ep.ResultSoilLayers.GetMaxEa() > 0);
			Assert.True(ep.ResultSoilLayers.GetMaxE0() > ep.ResultSoilLayers.GetMaxEa());
		}

		// A line load on the ground behind the wall (the earth pressure's own load) acts through the
		// sliding wedge: without wall friction its horizontal part is tan(theta - phi), here
		// theta - phi = 45° - phi/2 = 30°.
		[Fact]
		public void LineLoadOnTheGroundBehindTheWall()
		{
			CMWEarthPressure ep = Program.CreateSystem().EarthPressure;
			ep.Loads[0].Ql = 0.1;
			ep.Loads[0].ey = 50.0;
			ep.CalcEP();

			foreach (CMWSoilLayer sl in ep.ResultSoilLayers)
				Assert.Equal(Math.Tan(Math.PI / 6), sl.kavh, 6);
			Assert.InRange(ep.ResultSoilLayers.GetMaxEa(), 0.0, 0.01);
		}

		// A shallow wall takes the compaction pressure of DIN 4085 (25 kN/m² active) unless the host
		// turns it off; a copy keeps that setting.
		[Fact]
		public void CompactionPressureAsTheHostSetsIt()
		{
			CMWEarthPressure ep = Program.CreateSystem().EarthPressure;
			ep.he = 150.0;
			ep.CalcEP();
			Assert.Equal(0.0025, ep.ResultSoilLayers.GetMaxEa(), 6);

			ep.CompEP = eMWCompationEP.none;
			CMWEarthPressure copy = ep.Clone();
			copy.CalcEP();
			Assert.True(copy.ResultSoilLayers.GetMaxEa() < 0.0025);

			// The compaction pressure grows down to the depth where Kp times the terrain factor of DIN 4085
			// (angles in radians) times gamma z reaches it; Kp = 3 for phi = 30°.
			double phi = Math.PI / 6, beta = Math.PI / 18;
			foreach (double alphae in new[] { 10.0, -10.0 })
			{
				ep = Program.CreateSystem().EarthPressure;
				ep.he = 150.0;
				ep.alphae = alphae;
				ep.CalcEP();
				double k = 3.0 * (alphae > 0 ? Math.Pow(1 + 0.35 * beta, 0.42 + 8.15 * phi) : Math.Pow(1 - 0.73 * beta, 2.89));
				Assert.Equal(0.0025 / (0.000018 * k), ep.ResultSoilLayers[0].xk, 6);
			}
		}

		// A clone of a soil layer, or a copy onto another layer, takes every coefficient; a support's clone every value.
		[Fact]
		public void ClonesTakeEveryValue()
		{
			CMWSoilLayer sl = new CMWSoilLayer();
			sl.kagh = 0.33; sl.kpgh = 3.0;
			CMWSoilLayer target = new CMWSoilLayer();
			target.kpgh = 5.0;
			sl.Copy(target);

			Assert.Equal(3.0, sl.Clone().kpgh);
			Assert.Equal(3.0, target.kpgh);
			Assert.Equal(0.33, target.kagh);

			// A support made at a point keeps that point in its clone.
			CMWSupporting sup = new CMWSupporting(new PointXYZ(100.0, 0.0, 275.0), 0.0, -1.0, 0.0, 0.0, 0.0, 0.0);
			CMWSupporting supClone = sup.Clone();
			Assert.Equal(275.0, supClone.Point.Z);
			Assert.Equal(100.0, supClone.Point.X);
			Assert.Equal(-1.0, supClone.v);

			// A list of supports clones its supports: a change in the clone leaves the original as it was.
			CMWSupportingCollection col = new CMWSupportingCollection();
			col.Add(sup);
			CMWSupportingCollection colClone = col.Clone();
			colClone[0].v = 0.0;
			Assert.Equal(-1.0, col[0].v);
			Assert.Equal(275.0, colClone[0].Point.Z);
		}

		// The union of two earth-pressure diagrams over the depth (as CMWSoilLayerCollection.ToArray
		// builds them: base line, then the ordinates) is their envelope, the intersection their minimum.
		[Fact]
		public void PolygonUnionOfTwoPressureDiagrams()
		{
			Vector2[] linear = { new Vector2(10, 0), new Vector2(0, 0), new Vector2(0, 0), new Vector2(10, 10) };
			Vector2[] constant = { new Vector2(10, 0), new Vector2(0, 0), new Vector2(0, 6), new Vector2(10, 6) };
			Vector2[] union, intersection;

			Assert.True(PolygonUnion.PolyUnion(linear, constant, out union, out intersection));
			Assert.Equal(36.0 + 32.0, Math.Abs(Area(union)), 6);
			Assert.Equal(18.0 + 24.0, Math.Abs(Area(intersection)), 6);

			// One edge that crosses the other polygon twice: the right side of the rectangle through the triangle's tip.
			Vector2[] rectangle = { new Vector2(0, 0), new Vector2(10, 0), new Vector2(10, 4), new Vector2(0, 4) };
			Vector2[] triangle = { new Vector2(5, 2), new Vector2(12, 1), new Vector2(12, 3) };

			Assert.True(PolygonUnion.PolyUnion(rectangle, triangle, out union, out intersection));
			Assert.Equal(40.0 + 24.0 / 7.0, Math.Abs(Area(union)), 6);
			Assert.Equal(25.0 / 7.0, Math.Abs(Area(intersection)), 6);
			Assert.Equal(8, union.Length);
		}

		private static double Area(Vector2[] p)
		{
			double area = 0;
			for (int i = 0; i < p.Length; i++)
			{
				Vector2 q = p[(i + 1) % p.Length];
				area += 0.5 * (p[i].X * q.Y - q.X * p[i].Y);
			}
			return area;
		}

		// Job 5: design through the kernel stand-in; the results are stored in the system.
		[Fact]
		public void CalculateStoresTheResults()
		{
			CMWSystem sys = Program.CreateSystem();

			Assert.True(sys.Calculate());
			Assert.Equal(new[] { "Gv", "Qv", "Qh" }, sys.LoadCases.Cast<CMWLoadCase>().Select(lc => lc.TypName));
			Assert.Equal(16, sys.SuperPositions.Count);
			Assert.True(sys.SuperPositions[0].IsUsed);
			Assert.False(sys.SuperPositions[8].IsUsed);
			Assert.Equal(1.35, sys.SuperPositions[0].GetFactor(0));
			Assert.True(sys.GetEta(eMWDesignType.Ed, eMWLCCType.Sigma0) > 0);
			Assert.Equal(3, sys.UsedLoadCasesCount());
		}

		// The reaction of the permanent load case at the wall foot holds the wall's own weight
		// gamma d0 · h0 · l0 beside the wall and ceiling loads.
		[Fact]
		public void OwnWeightOfTheWallReachesGv()
		{
			CMWSystem sys = Program.CreateSystem();
			string fdr = TempFile("w.fdr");
			Assert.True(sys.Calculate());
			sys.ExportFDR(fdr, "P", "Pos");

			string gv = File.ReadAllLines(fdr).Single(l => l.StartsWith(" REACTION   1  Gv"));
			double r = double.Parse(gv.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries)[4], System.Globalization.CultureInfo.InvariantCulture);
			Assert.Equal(40.0 + 25.0 + 0.000012 * 24.0 * 275.0 * 100.0, r, 4);
		}

		// A basement wall: a higher earth raises the bending utilisation.
		[Fact]
		public void EarthHeightActsOnTheBasementWall()
		{
			Func<double, double> etaSigmaZ = he =>
			{
				CMWSystem sys = Program.CreateSystem();
				sys.TypeOfWallSystem = eMWTypeOfWallSystem.BasementWall;
				sys.EarthPressure.he = he;
				Assert.True(sys.Calculate());
				return sys.GetEta(eMWDesignType.Ed, eMWLCCType.SigmaZ);
			};
			Assert.True(etaSigmaZ(250.0) > etaSigmaZ(100.0));
		}

		[Fact]
		public void CalculateRefusesAnInvalidSystem()
		{
			CMWSystem sys = Program.CreateSystem();
			sys.Walls[0].d0 = 5.0;

			Assert.False(sys.Calculate());
			Assert.Equal(0, sys.LoadCases.Count);
		}

		// Standard masonry takes its values from the norm: Sigma0 of DIN 1053-1, Table 4a, and fk of EN 1996-1-1.
		[Fact]
		public void StandardMasonryValuesFromTheNorm()
		{
			CMWMaterial m = new CMWMaterial();
			m.MWTyp = eMWMTyp.Norm;
			m.Norm = eMWNorm.DIN_1053_1;
			m.StFk = eMWStFk.StFk12;
			m.MG = eMWMG.MGIIa;
			m.Rk = eMWRk.Rk120;
			Assert.Equal(0.16, m.Sigma0, 6);
			Assert.Equal(480.0, m.Ek, 6);
			Assert.Equal(14e-6, m.Gamma, 12);

			m.Norm = eMWNorm.EN_1996;
			m.Group = 2;
			m.fb = 1.2;
			m.fm = 0.5;
			Assert.Equal(0.1 * 0.45 * Math.Pow(12, 0.7) * Math.Pow(5, 0.3), m.fk, 6);

			m.MWTyp = eMWMTyp.Userdefined;
			m.fk = 0.3;
			Assert.Equal(0.3, m.fk);
		}

		// Job 6: the material dialogs, from the material database, closed with OK.
		[Theory]
		[InlineData(eMWNorm.DIN_1053_1, eMWNA.Undefined, eMWMTyp.Norm)]
		[InlineData(eMWNorm.DIN_1053_1, eMWNA.Undefined, eMWMTyp.Approval)]
		[InlineData(eMWNorm.DIN_1053_100, eMWNA.Undefined, eMWMTyp.Userdefined)]
		[InlineData(eMWNorm.EN_1996, eMWNA.ÖNORM_B_1996, eMWMTyp.Norm)]
		public void MaterialDialogTakesOverTheSelection(eMWNorm norm, eMWNA na, eMWMTyp typ)
		{
			string db = TempFile("FLMatMW.db3");
			Program.CreateMaterialDatabase(Path.Combine(Dir, "FLMatMW.sql"), db);
			CMWMaterial m = new CMWMaterial();
			m.Norm = norm; m.NA = na; m.MWTyp = typ;
			m.STyp = eMWSTyp.Mauerziegel; m.Typ = eMWTyp.Hochloch; m.StFk = eMWStFk.StFk12;
			m.MG = eMWMG.MGIIa; m.Rk = eMWRk.Rk120; m.Producer = 1; m.Product = 1; m.Group = 2;
			m.fb = 1.2; m.fm = 0.5; m.fk = 0.4;

			// The same selection opens its dialog twice: for a copy closed as it stands first (the approval page
			// takes over the stored product's approval), then on the approval page the user picks the second product.
			CMWMaterialSelection selection = new CMWMaterialSelection(db);
			CMWMaterial first = m.Clone();
			CloseWithOK(() => selection.ShowDialog(ref first), f => { });
			Assert.Equal(typ == eMWMTyp.Approval ? "Z-17.1-001" : "", first.ProductCode);
			bool changed = CloseWithOK(() => selection.ShowDialog(ref m),
				f => { foreach (ComboBox cb in f.Controls.Find("cbProducts", true)) if (cb.Items.Count > 1) cb.SelectedIndex = 1; });

			Assert.Equal(typ == eMWMTyp.Approval, changed);

			switch (typ)
			{
				case eMWMTyp.Norm:
					Assert.Equal(norm == eMWNorm.EN_1996 ? "" : "HLz-12-3-120", m.Name);
					Assert.True(m.fk > 0);
					break;
				case eMWMTyp.Approval:
					Assert.Equal("Hochlochziegel HLz", m.ProductName);
					Assert.Equal("Z-17.1-002", m.ProductCode);
					Assert.StartsWith("Allgemeine bauaufsichtliche Zulassung Z-17.1-002", m.Text);
					Assert.Equal(0.16, m.Sigma0, 6);
					break;
				default:
					Assert.Equal(0.4, m.fk);
					break;
			}
		}

		// The material data of one selection follow the norm it is opened for: DIN 1053-1, then DIN 1053-100.
		[Fact]
		public void MaterialDataFollowTheNorm()
		{
			string db = TempFile("FLMatMW.db3");
			Program.CreateMaterialDatabase(Path.Combine(Dir, "FLMatMW.sql"), db);
			DBStream ds = new DBStream(db);

			Assert.True(ds.InitializeDataSet(eMWNorm.DIN_1053_1));
			Assert.True(ds.DataSet.Tables["Materialdaten"].Columns.Contains("Sigma0"));
			Assert.True(ds.InitializeDataSet(eMWNorm.DIN_1053_100));
			Assert.True(ds.DataSet.Tables["Materialdaten"].Columns.Contains("fk"));
			Assert.Equal(3, ds.DataSet.Tables["Materialdaten"].Rows.Count);
		}

		[Fact]
		public void MaterialDialogWithoutDatabaseDoesNotOpen()
		{
			CMWMaterial m = new CMWMaterial();
			m.Norm = eMWNorm.DIN_1053_1;

			Assert.False(new CMWMaterialSelection(TempFile("none.db3")).ShowDialog(ref m));
		}

		/// <summary>
		/// Runs a call that shows a dialog; a timer does the user's part and presses OK, or Cancel where
		/// the dialog is still open a tick later.
		/// </summary>
		private static T CloseWithOK<T>(Func<T> call, Action<Form> user)
		{
			Timer t = new Timer { Interval = 300 };
			bool pressed = false;
			t.Tick += delegate
			{
				foreach (Form f in Application.OpenForms.Cast<Form>().ToArray())
				{
					Button ok = f.Controls.Find(pressed ? "cmdCancel" : "cmdOK", true).OfType<Button>().FirstOrDefault();
					if (ok == null) continue;
					if (!pressed) user(f);
					pressed = true;
					ok.PerformClick();
				}
			};
			t.Start();
			try { return call(); }
			finally { t.Stop(); }
		}

		// The numeric input row keeps its value and reports a wrong input.
		[Theory]
		[InlineData("abc", false, "Ungültige Zahl: abc", 2.0)]
		[InlineData("20", false, "Der Wert muss zwischen 0 und 10 liegen.", 2.0)]
		[InlineData("2*3", true, null, 6.0)]
		[InlineData("7,5", false, null, 7.5)]
		public void NumericInputIsCheckedWhenLeft(string text, bool expressions, string message, double value)
		{
			System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("de-DE");
			using (Form f = new Form())
			{
				FLTextBoxDouble box = new FLTextBoxDouble { MaxValue = 10, Value = 2, MathExpressionCalculation = expressions };
				System.Windows.Forms.TextBox other = new System.Windows.Forms.TextBox { Top = 40 };
				string last = null;
				box.TextBoxMessage += (s, e) => last = e.Message;
				f.Controls.Add(box);
				f.Controls.Add(other);
				f.Show();
				Control inner = box.Controls.OfType<AdvancedTextBox>().Single();
				inner.Focus();
				last = null;
				inner.Text = text;
				other.Focus();
				Application.DoEvents();

				Assert.Equal(value, box.Value, 6);
				Assert.Equal(message, last);
				Assert.Equal(message == null, other.Focused);
			}
		}

		// A property with the thermal conductivity converter takes a number or an expression in its
		// unit and rejects other text, so that the grid keeps the old value.
		private class Layer
		{
			[System.ComponentModel.TypeConverter(typeof(JALDERO.Forms.Tools.LambdaConverter))]
			public double Lambda { get; set; }
		}

		[Fact]
		public void LambdaInputTakesNumbersAndExpressionsAndRejectsOtherText()
		{
			System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("de-DE");
			System.ComponentModel.TypeConverter converter = System.ComponentModel.TypeDescriptor.GetProperties(typeof(Layer))["Lambda"].Converter;

			Assert.Equal(50.0, (double)converter.ConvertFromString("0,5 W/(m*K)"), 6);
			Assert.Equal(70.0, (double)converter.ConvertFromString("0,5+0,2"), 6);
			Assert.Equal("0,500 W/(m*K)", converter.ConvertToString(50.0));
			Assert.ThrowsAny<Exception>(() => converter.ConvertFromString("abc"));
		}
	}
}
