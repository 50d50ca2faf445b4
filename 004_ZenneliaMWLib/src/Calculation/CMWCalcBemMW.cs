/*
 * Converts a CMWSystem wall model into the structures of the BemMW calculation core. It runs a
 * single-wall or basement-wall design on them and writes the results back into the model.
 * DesignSingleWall drives each step in a fixed order: CreateSystem builds the wall and ceilings
 * (via CreateWall, CreateCeiling and CreateMaterialMasonry), then the load-case,
 * point/horizontal-load, result-slot and internal-force arrays are built. After that the control
 * and option values are filled and the calculation runs. On success UpdateLoadcases and the
 * copy-back steps fill superpositions, results and reactions. Any failure shows a message box and
 * returns false.
 */
using System;
using System.Collections.Generic;

namespace Zennelia.MWLib.Calculation
{
	//=========================
	// Berechnungsklasse CMWCalcBemMW
	//=========================
	internal static class CMWCalcBemMW
	{
		// Einzelwandbemessung
		public static Boolean DesignSingleWall(CMWSystem mw)
		{
			// Returns true only when every preparation step and the calculation succeed; each
			// early return leaves the model's results unchanged.
			int ncload, ncl, nhl;
			double qk;
			CMWWall w;
			CMWCeiling c0, cu;
			MWCtrl Ctrl = new MWCtrl();
			MWOptions opt = new MWOptions();
			MWWallSystem wallSystem = new MWWallSystem();
			MWLoadCase[] lcc;
			MWConcentratedLoad[] CLoads;
			MWHorzLoad[] HLoads;
			MWCLoadResults[] relCLoad;
			MWInternalForces[,] ForcesW, ForcesWs;
			double[,] Faktor;
			// Two result entries are read back: the first supplies the IsUsed flags of
			// superpositions 0 to 7, the second those of 8 to 15.
			MWResults[] results = new MWResults[2];
			MWBasementResults[] bresults = new MWBasementResults[2];
			MWReaction[] Reac;
			MWResultMessage Message = new MWResultMessage();

			// Wand generieren
			w = mw.GetDesignWall();
			// Decke C0 generieren
			c0 = mw.GetDesignCo();
			// Decke Cu generieren
			cu = mw.GetDesignCu();
			if (!CreateSystem(mw, w, c0, cu, ref wallSystem)) return false;

			// Lastfall-Liste generieren
			if (!CreateLoadcases(mw, mw.EwGrpCol, out lcc))
			{
				return false;
			}

			// Reaktionsparameter bereitstellen
			Reac = new MWReaction[lcc.GetLength(0)];

			// Punkt- und Horizontallasten generieren
			if (!CreateHCLoads(mw, out CLoads, out ncl, out HLoads, out nhl))
			{
				return false;
			}

			// Ergebniss-Zeiger Liste generieren
			if (!CreateCLoadResults(mw, ref CLoads, out relCLoad, out ncload))
			{
				return false;
			}

			// Schnittgrößen-Listen generieren
			if (!CreateIForces(mw, out ForcesW, out ForcesWs))
			{
				return false;
			}

			// Leitparameter in Steuerstruktur kopieren
			Ctrl.nlc = mw.LoadCases.Count;
			Ctrl.nsp = mw.SuperPositions.Count;
			// Same source as the first dimension of ForcesW and ForcesWs in CreateIForces, so nz
			// matches those arrays.
			Ctrl.nz = mw.LoadCases.GetMaxIntForcesCount();
			Ctrl.ncload = ncload;
			Ctrl.ncl = ncl;
			Ctrl.nhl = nhl;

			// Optionen in Struktur kopieren
			opt.Norm = mw.Norm;
			opt.NA = mw.NA;
			opt.DesignMethod = mw.DesignMethod;
			opt.OptsBiegung = (int)mw.OptBending;
			opt.Lastausbreit = (int)mw.LoadDistr;
			opt.CLoadExzent = (int)mw.LoadDistrExP;
			opt.OptsSM = mw.CtrlZ0;
			opt.MUmlagerung = (int)mw.Redistribution;
			opt.ctrlK3 = (int)mw.CtrlK3;
			opt.FussnoteA = (int)mw.BType;
			// FussnoteB is always passed as 0 here.
			opt.FussnoteB = 0;
			opt.FussnoteC = (int)mw.CtrlQ0;
			opt.ExecControl = (int)mw.ExeCtrl;
			opt.hGeb = mw.HG;
			opt.qEwd = mw.qEwd;

			// The option qk is the largest ceiling service load of the model.
			qk = mw.GetMaxCeilingServiceLoad();
			opt.qk = qk;

			// IsEdA true maps to 2, false to 1.
			if (mw.IsEdA)
			{
				opt.CheckSlenderWall = 2;
			}
			else
			{
				opt.CheckSlenderWall = 1;
			}
			// The mapping runs the other way here: CtrlSk true gives 1, false gives 2.
			if (mw.CtrlSk)
			{
				opt.NoKnickAbmind = 1;
			}
			else
			{
				opt.NoKnickAbmind = 2;
			}

			// The calculation fills this with one factor per load case (row) and superposition
			// (column); column i is read back for the i-th superposition.
			Faktor = new double[Ctrl.nlc, Ctrl.nsp];

			// Basement walls use the basement calculation, which also fills bresults but takes no
			// horizontal loads; every other wall type uses the single-wall calculation with
			// HLoads. A return value of 0 means success in both.
			switch (mw.TypeOfWallSystem)
			{
				case eMWTypeOfWallSystem.BasementWall:
					// Element 0 of each array is passed by reference, so every array needs at
					// least one element. With no load cases or superpositions, lcc[0] or Faktor[0,
					// 0] throws IndexOutOfRangeException, which the catch below turns into a
					// message and false.
					try
					{
						// Wand bemessen
						if (BemMW.CalcBasementWallByCombinations(
							ref Ctrl, ref opt, ref wallSystem,
							ref lcc[0], ref CLoads[0],
							ref ForcesW[0, 0], ref ForcesWs[0, 0],
							ref Faktor[0, 0],
							ref results[0], ref bresults[0],
							ref relCLoad[0], ref Reac[0],
							ref Message) == 0)
						{
							// Runs only after a successful calculation, so load-case types are
							// only rewritten from a completed design.
							if (!UpdateLoadcases(mw, mw.EwGrpCol, lcc))
							{
								return false;
							}
							// The fixed indices expect the superposition collection to hold at
							// least 16 entries in this order, with the same eight checks repeated
							// for each result entry.
							mw.SuperPositions[0].IsUsed = (results[0].IsUsedSigma0 == 1);
							mw.SuperPositions[1].IsUsed = (results[0].IsUsedSigmaZ == 1);
							mw.SuperPositions[2].IsUsed = (results[0].IsUsedTauP == 1);
							mw.SuperPositions[3].IsUsed = (results[0].IsUsedTauS == 1);
							mw.SuperPositions[4].IsUsed = (results[0].IsUsedEspilon == 1);
							mw.SuperPositions[5].IsUsed = (results[0].IsUsedKlaffenP == 1);
							mw.SuperPositions[6].IsUsed = (results[0].IsUsedKlaffenS == 1);
							mw.SuperPositions[7].IsUsed = (results[0].IsUsedKlaffenBi == 1);
							mw.SuperPositions[8].IsUsed = (results[1].IsUsedSigma0 == 1);
							mw.SuperPositions[9].IsUsed = (results[1].IsUsedSigmaZ == 1);
							mw.SuperPositions[10].IsUsed = (results[1].IsUsedTauP == 1);
							mw.SuperPositions[11].IsUsed = (results[1].IsUsedTauS == 1);
							mw.SuperPositions[12].IsUsed = (results[1].IsUsedEspilon == 1);
							mw.SuperPositions[13].IsUsed = (results[1].IsUsedKlaffenP == 1);
							mw.SuperPositions[14].IsUsed = (results[1].IsUsedKlaffenS == 1);
							mw.SuperPositions[15].IsUsed = (results[1].IsUsedKlaffenBi == 1);
							// i is the position in the superposition collection; it selects the
							// Faktor column and becomes the 0-based number sp.No.
							int i = 0;
							foreach (CMWSuperPosition sp in mw.SuperPositions)
							{
								for (int j = 0; j < mw.LoadCases.Count; j++)
								{
									// Faktor[j, i] is the factor of load case j in superposition
									// i; for example, Faktor[2, 5] goes to the sixth superposition
									// as the factor of the third load case.
									sp.SetFactor(j, Faktor[j, i]);
									sp.SetIntForces(i, ForcesWs);
								}
								sp.No = i;
								i++;
							}
							mw.SetResults(results);
							mw.SetBasementResults(bresults);
							mw.SetCLoadResults(relCLoad);
							int k = 0;
							foreach (CMWLoadCase lc in mw.LoadCases)
							{
								lc.Reac = Reac[k];
								k++;
							}
						}
						else
						{
							// A nonzero return means Message describes the failed check; it is
							// shown and the model keeps its old results.
							DisplayErrorMessage(Message);
							return false;
						}
					}
					catch (Exception ex)
					{
						// Any exception, including an index error from empty arrays, is shown with
						// only its message text.
						System.Windows.Forms.MessageBox.Show(ex.Message);
						return false;
					}

					break;
				// Same sequence as the basement branch, except for the calculation call and the
				// missing bresults argument.
				default:
					try
					{
						// Wand bemessen
						if (BemMW.CalcSingleWallByCombinations(
							ref Ctrl, ref opt, ref wallSystem,
							ref lcc[0], ref CLoads[0], ref HLoads[0],
							ref ForcesW[0, 0], ref ForcesWs[0, 0],
							ref Faktor[0, 0],
							ref results[0],
							ref relCLoad[0], ref Reac[0],
							ref Message) == 0)
						{
							if (!UpdateLoadcases(mw, mw.EwGrpCol, lcc))
							{
								return false;
							}
							mw.SuperPositions[0].IsUsed = (results[0].IsUsedSigma0 == 1);
							mw.SuperPositions[1].IsUsed = (results[0].IsUsedSigmaZ == 1);
							mw.SuperPositions[2].IsUsed = (results[0].IsUsedTauP == 1);
							mw.SuperPositions[3].IsUsed = (results[0].IsUsedTauS == 1);
							mw.SuperPositions[4].IsUsed = (results[0].IsUsedEspilon == 1);
							mw.SuperPositions[5].IsUsed = (results[0].IsUsedKlaffenP == 1);
							mw.SuperPositions[6].IsUsed = (results[0].IsUsedKlaffenS == 1);
							mw.SuperPositions[7].IsUsed = (results[0].IsUsedKlaffenBi == 1);
							mw.SuperPositions[8].IsUsed = (results[1].IsUsedSigma0 == 1);
							mw.SuperPositions[9].IsUsed = (results[1].IsUsedSigmaZ == 1);
							mw.SuperPositions[10].IsUsed = (results[1].IsUsedTauP == 1);
							mw.SuperPositions[11].IsUsed = (results[1].IsUsedTauS == 1);
							mw.SuperPositions[12].IsUsed = (results[1].IsUsedEspilon == 1);
							mw.SuperPositions[13].IsUsed = (results[1].IsUsedKlaffenP == 1);
							mw.SuperPositions[14].IsUsed = (results[1].IsUsedKlaffenS == 1);
							mw.SuperPositions[15].IsUsed = (results[1].IsUsedKlaffenBi == 1);
							int i = 0;
							foreach (CMWSuperPosition sp in mw.SuperPositions)
							{
								for (int j = 0; j < mw.LoadCases.Count; j++)
								{
									sp.SetFactor(j, Faktor[j, i]);
									sp.SetIntForces(i, ForcesWs);
								}
								sp.No = i;
								i++;
							}
							mw.SetResults(results);
							mw.SetBasementResults(bresults);
							mw.SetCLoadResults(relCLoad);
							int k = 0;
							foreach (CMWLoadCase lc in mw.LoadCases)
							{
								lc.Reac = Reac[k];
								k++;
							}
						}
						else
						{
							DisplayErrorMessage(Message);
							return false;
						}
					}
					catch (Exception ex)
					{
						System.Windows.Forms.MessageBox.Show(ex.Message);
						return false;
					}
					break;
			}

			return true;
		}

		//------------------------------------
		// Wetrte auf MWWall+MWCeiling kopieren
		//------------------------------------
		static private Boolean CreateSystem(
			CMWSystem mw,
			CMWWall w,
			CMWCeiling co,
			CMWCeiling cu,
			ref MWWallSystem System)
		{
			// Decke CO
			if (co != null)
			{
				// Fills the core wall system from the design wall and the optional ceilings; a
				// null part leaves its fields as they were, and the method returns true in every
				// case. The upper ceiling is paired with its supporting wall, whose thickness
				// extends the spans in CreateCeiling.
				CreateCeiling(co, mw.GetSupportingWallCo(), ref System.co);
			}

			// Wand
			if (w != null)
			{
				// BasementFloor maps to BasementWall, MezzanineFloor to StoreyWall, and TopFloor
				// or SingleFloor to TopFloorWall; any other value leaves w0 unfilled.
				switch (mw.System)
				{
					case eMWWallSystem.BasementFloor:
						CreateWall(w, ref System.w0, eMWLocation.BasementWall, mw.Ctrlsf, mw.CtrlK3);
						break;

					case eMWWallSystem.MezzanineFloor:
						CreateWall(w, ref System.w0, eMWLocation.StoreyWall, mw.Ctrlsf, mw.CtrlK3);
						break;

					case eMWWallSystem.TopFloor:
					case eMWWallSystem.SingleFloor:
						CreateWall(w, ref System.w0, eMWLocation.TopFloorWall, mw.Ctrlsf, mw.CtrlK3);
						break;
				}
				// Earth pressure applies only to basement walls and takes the unit weight of the
				// first soil layer, so at least one layer must exist; other wall types get 0 for
				// both values.
				if (mw.TypeOfWallSystem == eMWTypeOfWallSystem.BasementWall)
				{
					System.w0.he = mw.EarthPressure.he;
					System.w0.gammae = mw.EarthPressure.SoilLayers[0].Gamma;
				}
				else
				{
					System.w0.he = 0.0;
					System.w0.gammae = 0.0;
				}
			}
			// Decke CU
			if (cu != null)
			{
				CreateCeiling(cu, mw.GetSupportingWallCu(), ref System.cu);
			}

			return true;
		}

		//------------------------------------
		// Lastfälle auf MWLoadcase kopieren
		//------------------------------------
		static private Boolean CreateLoadcases(CMWSystem mw,
											   CMWEGrpCollection EwGrpCol,
											   out MWLoadCase[] lcc)
		{
			// j grows with i, so every ID is the 1-based position, e.g. the third load case gets
			// ID 3; CreateHCLoads numbers lcID the same way.
			int j = 0;
			// Elements are written in place without being created, which works because MWLoadCase
			// is a value type.
			lcc = new MWLoadCase[mw.LoadCases.Count];
			for (int i = 0; i < mw.LoadCases.Count; i++)
			{
				CMWLoadCase lc = mw.LoadCases[i];
				// For DIN_1053_1 all partial and combination factors are set to 1.0 and the groups
				// are not read.
				if (mw.Norm == eMWNorm.DIN_1053_1)
				{
					lcc[i].ID = j + 1;
					lcc[i].Ctrl = lc.Typ;
					lcc[i].EWG = lc.EWGrp;
					lcc[i].ActionType = lc.ActionType;
					lcc[i].GammaFInf = 1.0;
					lcc[i].GammaFSup = 1.0;
					lcc[i].Psi0 = 1.0;
					lcc[i].Psi1 = 1.0;
					lcc[i].Psi2 = 1.0;
					lcc[i].Mvo = lc.Mvo;
					lcc[i].Mvu = lc.Mvu;
				}
				else // Normen mit Teilsicherheitsbeiwerten
				{
					// Teilsicherheitsbeiwerte aus EW-Gruppe entnehmen
					foreach (CMWEGrp ewg in EwGrpCol)
					{
						// The first group with a matching ID supplies the factors. Without a
						// match, lcc[i] keeps its default values, including ID 0.
						if (ewg.ID == lc.EWGrp)
						{
							lcc[i].ID = j + 1;
							lcc[i].Ctrl = lc.Typ;
							lcc[i].EWG = lc.EWGrp;
							lcc[i].ActionType = lc.ActionType;
							// Accidental and seismic load cases take the A factors of the group;
							// all others take the PT factors.
							if (lc.ActionType == eMWActionType.AccidentalLoad | lc.ActionType == eMWActionType.SeismicLoad)
							{
								lcc[i].GammaFInf = ewg.GammaFInfA;
								lcc[i].GammaFSup = ewg.GammaFSupA;
							}
							else
							{
								lcc[i].GammaFInf = ewg.GammaFInfPT;
								lcc[i].GammaFSup = ewg.GammaFSupPT;
							}
							lcc[i].Psi0 = ewg.Psi0;
							lcc[i].Psi1 = ewg.Psi1;
							lcc[i].Psi2 = ewg.Psi2;
							lcc[i].Mvo = lc.Mvo;
							lcc[i].Mvu = lc.Mvu;
							break;
						}
					}
				}
				j++;
			}
			return true;
		}

		//--------------------------------------------------
		// Lastfälle von MWLoadcase in den Manger kopieren
		//--------------------------------------------------
		static private Boolean UpdateLoadcases(CMWSystem mw,
		                                       CMWEGrpCollection EwGrpCol,
											   MWLoadCase[] lcc)
		{
			// Only DIN_1053_1 writes anything back. For each load case of type Ah whose group
			// exists, the type is replaced by the Ctrl value the calculation left in the matching
			// lcc entry. Other norms leave the load cases unchanged.
			if (mw.Norm == eMWNorm.DIN_1053_1)
			{
				int i = 0;
				foreach (CMWLoadCase lc in mw.LoadCases)
				{
					foreach (CMWEGrp ewg in EwGrpCol)
					{
						if (ewg.ID == lc.EWGrp && lc.Typ == eMWLoadCaseType.Ah)
						{
							lc.Typ = lcc[i].Ctrl;
							break;
						}
					}
					// i advances once per load case, so lcc[i] pairs with the load case at the
					// same position.
					i++;
				}
			}
			
			return true;
		}


		//------------------------------------------------
		// Punktlasten / Horizontallasten auf Array kopieren
		//------------------------------------------------
		static private Boolean CreateHCLoads(
			CMWSystem mw,
			out MWConcentratedLoad[] CLoads,
			out int ncl,
			out MWHorzLoad[] HLoads,
			out int nhl)
		{
			// Collects horizontal loads (lhVbox) and concentrated loads (clVbox) from all load
			// cases into flat lists, each tagged with its load case.
			System.Collections.ArrayList lhVbox
				= new System.Collections.ArrayList();
			System.Collections.ArrayList clVbox
				= new System.Collections.ArrayList();
			// 1-based position of the load case, matching the IDs from CreateLoadcases.
			int lcID = 1;				
			CMWWall w;
			MWConcentratedLoad cl;
			MWHorzLoad hl;

			foreach (CMWLoadCase lc in mw.LoadCases)
			{
				w = mw.GetDesignWall();
				foreach (CMWLoad l in lc.WallLoads)
				{
					// Punktlast
					if (l.Typ == eMWLoadType.SingleLoad)
					{
						// Only SingleLoad wall loads become concentrated loads; other wall load
						// types are skipped.
						cl = new MWConcentratedLoad();
						cl.lcID = lcID;
						cl.loadID = l.No;
						cl.LagerID = cl.loadID;
						// The load is the sum of both parts, e.g. Gl = 10 and Ql = 5 give F = 15.
						cl.F = l.Gl + l.Ql;
						cl.a = l.a;
						cl.b = l.l;
						// Every concentrated load takes the thickness d0 of the design wall.
						cl.d = w.d0;
						// u is raised to at least 0.005: u = 0 becomes 0.005, while u = 0.02
						// stays.
						cl.u = System.Math.Max(0.005, l.u);
						clVbox.Add(cl);
					}
				}
				// Every shear load becomes a horizontal load, whatever its type, with its position
				// a used as z.
				foreach (CMWLoad l in lc.ShearLoads)
				{
					hl = new MWHorzLoad();
					hl.lcID = lcID;
					hl.Hk = l.Gl + l.Ql;
					hl.z = l.a;
					lhVbox.Add(hl);
				}
				lcID++;
			}

			// CLoads füllen
			if (0 < clVbox.Count)
			{
				CLoads = new MWConcentratedLoad[clVbox.Count];
				clVbox.CopyTo(CLoads);
				ncl = clVbox.Count;
			}
			else
			{
				// An empty list still yields one default element so that element 0 can be passed
				// by reference; ncl = 0 marks it as not a load.
				CLoads = new MWConcentratedLoad[1];
				ncl = 0;
			}

			// HLoads füllen
			if (0 < lhVbox.Count)
			{
				HLoads = new MWHorzLoad[lhVbox.Count];
				lhVbox.CopyTo(HLoads);
				nhl = lhVbox.Count;
			}
			else
			{
				HLoads = new MWHorzLoad[1];
				nhl = 0;
			}
			
			return true;
		}

		//-----------------------------------------
		// Vektoren mit Rückgabedaten generieren
		//-----------------------------------------
		static private Boolean CreateCLoadResults(CMWSystem mw,
												  ref MWConcentratedLoad[] CLoads,
												  out MWCLoadResults[] cloadResults,
												  out int ncload)
		{
			// One result slot per SingleLoad in the model's own wall-load list, which is not split
			// by load case. Each slot carries the load number so SetCLoadResults can match the
			// results back.
			System.Collections.ArrayList cloadResVbox = new System.Collections.ArrayList();
			CMWWall w = mw.GetDesignWall();
			foreach (CMWLoad l in mw.WallLoads)
			{
				// Punktlast
				if (l.Typ == eMWLoadType.SingleLoad)
				{
					MWCLoadResults cResult = new MWCLoadResults();
					cResult.loadNo = l.No;
					cloadResVbox.Add(cResult);
				}
			}
			// CLoads füllen
			if (0 < cloadResVbox.Count)
			{
				cloadResults = new MWCLoadResults[cloadResVbox.Count];
				cloadResVbox.CopyTo(cloadResults);
				ncload = cloadResVbox.Count;
			}
			else
			{
				// Same one-element placeholder as in CreateHCLoads, with ncload = 0.
				cloadResults = new MWCLoadResults[1];
				ncload = 0;
			}
			return true;
		}

		//----------------------------------
		// Schnittgrößenvektoren erzeugen
		//----------------------------------
		static private Boolean CreateIForces(CMWSystem mw,
											 out MWInternalForces[,] IForces,
											 out MWInternalForces[,] ResIForces)
		{
			// Anzahl an Lastfaellen
			int nlc = mw.LoadCases.Count;
			// Anzahl an Überlagerungen
			int NoSuperP = mw.SuperPositions.Count;
			// Anzahl an internen Kräften
			int NoPos = mw.LoadCases.GetMaxIntForcesCount();
			// Ausgabevektoren generieren
			IForces = new MWInternalForces[NoPos, nlc];
			// Schnittgrößen jedes Lastfalls durchgehen und in Vektor[j,i] kopieren
			for (int j = 0; j < NoPos; j++)
			{
				// IForces[j, i] holds internal-force position j of load case i, for all positions
				// up to the largest count over all load cases.
				for (int i = 0; i < nlc; i++)
				{
					IForces[j, i] = mw.LoadCases[i].GetIntForces(j);
				}
			}
			// Only allocated here, with one column per superposition; the calculation fills it and
			// DesignSingleWall hands it to each superposition.
			ResIForces = new MWInternalForces[NoPos, NoSuperP];
			return true;
		}

		//--------------------------
		// Wand in Rechenkern-Struktur kopieren
		//--------------------------
		static private void CreateWall(
			CMWWall wall,
			ref MWWall w,
			eMWLocation location,
			eMWCtrlSf ctrlsf,
			eMWCalcCtrlK3 ctrlk3)
		{
			// Copies geometry, control flags and material of the design wall into the core wall
			// structure.
			w.Typ = wall.Typ;
			w.Location = location;
			w.l0 = wall.l0;
			w.d0 = wall.d0;
			w.NachweisWandkopf = (int)ctrlk3;
			// Zentrierleisten is 1 only when the wall-head control converts to 1, otherwise 0.
			if (w.NachweisWandkopf == 1)
			{
				w.Zentrierleisten = 1;
			}
			else
			{
				w.Zentrierleisten = 0;
			}
			w.Stossfugen = (int)ctrlsf;
			// userNHalt is always 0 here.
			w.userNHalt = 0;
			w.dl = wall.d1;
			w.dr = wall.d2;
			// Knicklänge (Mit den Bedingungen der Endtypen)
			w.ds = wall.ds;
			w.h0 = wall.h0;
			// h and h0 both take the wall's h0.
			w.h = wall.h0;
			// The width b is kept only for walls supported on three or four sides; all other
			// support types pass 0.
			switch (wall.Supporting)
			{
				case eMWWallSupportingType.ThreeSideSupported:
				case eMWWallSupportingType.FourSideSupported:
					w.b = wall.b;
					break;
				default:
					w.b = 0.0;
					break;
			}

			CreateMaterialMasonry(wall.Material, ref w.Mat);
		}

		//-----------------------------------
		// Decke in Rechenkern-Struktur kopieren
		//-----------------------------------
		static private void CreateCeiling(
			CMWCeiling ceil,
			CMWWall wall,
			ref MWCeiling c)
		{
			// links
			c.Typ = ceil.Typ;
			// Fills the left side, then the right. A present side's span is lengthened by half the
			// wall thickness, e.g. l0_l = 4.00 and d0 = 0.24 give ll = 4.12; an absent side gets
			// span 0 and flag 0.
			c.Dummy = 0;
			c.al = ceil.a0_l;
			c.dl = ceil.d0_l;
			if (ceil.IsLeft)
			{
				c.ll = ceil.l0_l + wall.d0 / 2; c.IsLeft = 1;
			}
			else
			{
				c.ll = 0.0; c.IsLeft = 0;
			}
			c.bl = ceil.b0_l;
			// Both sides take the same elastic modulus EMod.
			c.El = ceil.EMod;
			// rechts
			c.ar = ceil.a0_r;
			c.dr = ceil.d0_r;
			if (ceil.IsRight)
			{
				c.lr = ceil.l0_r + wall.d0 / 2; c.IsRight = 1;
			}
			else
			{
				c.lr = 0.0; c.IsRight = 0;
			}
			c.br = ceil.b0_r;
			c.Er = ceil.EMod;
			// Auflagertiefe einwandig (a=d_wand, l<0)
			if (ceil.IsLeft & ceil.IsRight)
			{
				// With ceilings on both sides, the support depths are replaced by the full wall
				// thickness, overriding a0_l and a0_r.
				c.al = wall.d0; c.ar = wall.d0;
			}
			// Verankerung bei Kragplatte
			// links
			if (ceil.Supporting_l == eMWCeilingSupportingType.Cantilever)
			{
				// These checks run last, so a cantilever side always ends with span, flag and
				// support depth 0, even after the override above.
				c.ll = 0.0; c.IsLeft = 0; c.al = 0.0;
			}
			// rechts
			if (ceil.Supporting_r == eMWCeilingSupportingType.Cantilever)
			{
				c.lr = 0.0; c.IsRight = 0; c.ar = 0.0;
			}
		}

		//-------------------------------------
		// Material(Mauerwerk) in Rechenkern-Struktur kopieren
		//-------------------------------------
		static private void CreateMaterialMasonry(Material.CMWMaterial mat, ref MWMaterial m)
		{
			// Field-by-field copy with no checks; only the category is converted from its enum to
			// int.
			m.Norm = mat.Norm;
			m.NA = mat.NA;
			m.CtrlSF = mat.Ctrlsf;
			m.Kategorie = (int)mat.Category;
			m.Gruppe = mat.Group;
			m.Name = mat.Name;
			m.Gamma = mat.Gamma;
			m.MTyp = mat.MortarType;
			m.Sigma0 = mat.Sigma0;
			m.BetaR = mat.BetaR;
			m.Sigma0HS = mat.Sigma0HS;
			m.BetaRHS = mat.BetaRHS;
			m.BetaRZ = mat.BetaRZ;
			m.BetaNst = mat.BetaNst;
			m.MaxSigmaZ = mat.MaxSigmaZ;
			m.MaxTauS = mat.MaxTauS;
			m.FacZulSigmaZ = mat.FacZulSigmaZ;
			m.FacZultau = mat.FacZulTau;
			m.fk = mat.fk;
			m.fb = mat.fb;
			m.fm = mat.fm;
			m.fbk = mat.fbk;
			m.fbz = mat.fbz;
			m.fvk0 = mat.fvk0;
			m.fxk1 = mat.fxk1;
			m.fxk2 = mat.fxk2;
			m.maxfvk = mat.maxfvk;
			m.maxfxk1 = mat.maxfxk1;
			m.maxfxk2 = mat.maxfxk2;
			m.Facfvk = mat.Facfvk;
			m.Facfxk1 = mat.Facfxk1;
			m.Facfxk2 = mat.Facfxk2;
			m.Alpha = mat.Alpha;
			m.Es = mat.Es;
			m.El = mat.El;
			m.Ek = mat.Ek;
			m.Gk = mat.Gk;
			m.ef = mat.ef;
			m.phi = mat.phi;
			m.aT = mat.aT;
		}

		//------------------------------
		// Fehlermeldung ausgeben
		//------------------------------
		static private void DisplayErrorMessage(MWResultMessage retval)
		{
			// Builds the text in three optional parts. The message comes first, followed by a
			// blank line. The section line appears only when it has both a name and a nonzero
			// number. The condition, current value and limit value appear only when the condition
			// has both. Values use two decimals, e.g. 1.236 is shown as 1.24.
			string strCapt = "";
			string strMsg = "";

			strCapt = Properties.Resources.MWLib_MSGBOX_TITLE;
			strMsg = "";
			if (retval.Message != "") { strMsg = strMsg + retval.Message + "\n\n"; }
			if ((retval.DesignSection != "") & (retval.SectionNumber != 0))
			{
				strMsg = strMsg +
					Properties.Resources.MWLib_MSGBOX_ERRSEC +
					":\t" + retval.DesignSection + "\n";
			}
			if ((retval.Condition != "") & (retval.ConditionNumber != 0))
			{
				strMsg = strMsg +
					Properties.Resources.MWLib_MSGBOX_ERRCOND +
					":\t" + retval.Condition + "\n";
				strMsg = strMsg +
					Properties.Resources.MWLib_MSGBOX_CURVAL +
					":\t" + retval.CurrentValue.ToString("0.00") + "\n";
				strMsg = strMsg +
					Properties.Resources.MWLib_MSGBOX_LIMVAL +
					":\t" + retval.LimitValue.ToString("0.00") + "\n";
			}
			// Shown with an OK button, an exclamation icon and the title from the resources.
			System.Windows.Forms.MessageBox.Show(
					strMsg,
					strCapt,
					System.Windows.Forms.MessageBoxButtons.OK,
					System.Windows.Forms.MessageBoxIcon.Exclamation);
		}
	}
}
