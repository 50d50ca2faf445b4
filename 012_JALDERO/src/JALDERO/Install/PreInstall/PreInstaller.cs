/*
 * Drives the checks before an install and the steps after it, around the license files inherited
 * from LicensFiles. InstallCheck loads the program keys, falling back to German, then checks the
 * time limit of an existing license or opens a license dialog. FLProcessActive detects programs
 * from the executable folder that are still running. InstallEnde writes the folders to the
 * registry, merges or copies the license into FLDisk.BIN, updates the base license, records the
 * label and collects log files. Negative results mark failures, with -43 for a failed copy and -40
 * or -11 from the merge.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.Diagnostics;
using System.Windows.Forms;
using JALDERO.Install.Swaping;
using JALDERO.Install.Const;
using JALDERO.Install.Directories;
using JALDERO.Install.License;
using JALDERO.Install.Keys;
using JALDERO.Regedit;
using Zennelia.Common;
using Zennelia.Keys.Sections;

namespace JALDERO.Install.PreInstall
{
	internal class PreInstaller : LicensFiles
	{
		/// <summary>
		/// LCID of German, used as the default and fallback language.
		/// </summary>
		private const int DEU = 1031;
		private bool _msgBoxOn = false;
		private int _lcid = DEU;
		private FLConst.license _liFrom;
		private DateTime _timeLimit = DateTime.Now;
		private DateTime _timeLastUpdate = DateTime.Now;
		private SortedList<int, PrgSection> _flzList = new SortedList<int, Zennelia.Keys.Sections.PrgSection>(1);
		private string licensePath = "";


		public bool FLProcessActive()
		{
			string EXEPath = FLDIR.EXE;
			bool active = false;
			if (!Directory.Exists(EXEPath)) return false;
			string dlls = "";
			// Builds one lowercase string of all full file paths in the folder; a process counts
			// as active when its module path occurs in it.
			foreach (string file in Directory.GetFiles(EXEPath))
			{
				dlls += file.ToLower();
			}
			if (dlls == "") return false;
			Process[] procs = Process.GetProcesses();
			string text = "";
			foreach (Process p in procs)
			{
				try
				{
					// Processes whose main module can't be read throw here and are skipped.
					if (!string.IsNullOrEmpty(p.MainModule.FileName) && dlls.IndexOf(p.MainModule.FileName.ToLower()) >= 0)
					{
						active = true;
						text += p.MainModule.FileName + " \r\n";
					}
				}
				catch
				{
				}
			}
			if (active)
			{
				string msg = JALDERO.Install.Properties.Resources.processRunning;
				msg += "\r\n\n";
				msg += text;
				MessageBox.Show(msg);
			}
			return active;
		}

		internal PreInstaller()
		{

		}

		public int SearchFLZ()
		{
			return LicenseSearch();
		}

		internal bool MsgBoxOn
		{
			get { return _msgBoxOn; }
			set { _msgBoxOn = value; }
		}

		internal string MediumPath
		{ get { return FLDIR.MediumPath; } set { FLDIR.MediumPath = value; } }

		internal FLConst.license Medium
		{ get { return FLDIR.MEDIUM; } set { FLDIR.MEDIUM = value; } }

		internal LicenseInfo FlzInfo
		{ get { return FLZ.Info; } set { } }

		internal string LizenzPath
		{ get { return licensePath; } set { licensePath = value; } }

		// Metohden

		internal int InstallEnde(InstallPath dirs, bool MBOn)
		{
			int ret = 0;
			MsgBoxOn = MBOn;

			// in die Registry schreiben
			FL_Regedit Regedit = new JALDERO.Regedit.FL_Regedit();
			dirs.GetRegistry(Regedit);
			Regedit.WriteDirs();
			FlzInfo.Read(FLZ.FileName);
			// A license that is SSV or demo is merged into the existing keys; any other is copied
			// straight into FLDisk.BIN.
			if (FlzInfo.Is_SSV || FlzInfo.Is_DEMO)
			{ // ist ein Lizenz-Update
				ret = FL_Merge(dirs);
				if (ret < 0)
				{
					CALLBACK.AddLog = "### " + JALDERO.Install.Properties.Resources.licError;
					return ret;
				}
			}
			else
			{
				CALLBACK.AddLog = "### !!! NoSSV, noMerge ";
				string s = Path.Combine(EXE, "FLDisk.BIN");
				try
				{
					if (FLZ.FileName != s)
						File.Copy(FLZ.FileName, s, true);
				}
				catch (Exception e)
				{
					CALLBACK.AddLog = "### Copy '" + FLZ.FileName + "' to " + s;
					CALLBACK.AddLog = "### " + e.Message;
					return -43;
				}

			}
			//--------------------------------------
			if (!DEMO)
			{
				if (MEDIUM == FLConst.license.basis)
				{
					try
					{
						// If the rename throws, FL_Basis(BIN) is skipped as well.
						File.Move(FLZ.FileName, Path.ChangeExtension(FLZ.FileName, "FLX"));
						FL_Basis(BIN);
					}
					catch { }
				}
				else
				{
					// in FLDisk.FLZ schreiben
					BaseFLZ.FileName = Path.Combine(Regedit.BASEPATH, "FLDisk.FLZ");
					FL_Basis(FLZ);
					// For the exepath medium the source license is removed after it has become the
					// base license.
					if (MEDIUM == FLConst.license.exepath)
					{
						try { File.Delete(FLZ.FileName); }
						catch { }
					}
					FL_Basis(BIN);
				}
			}
			//-------------------------------------------
			FL_Label();
			FL_CopyLog();
			return ret;
		}

		public int FL_Merge(InstallPath dirs)
		{
			int lReturn = -40;
			string backupGedaten = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Zennelia");

			// The backup folder is emptied by deleting and recreating it; if it can't be created,
			// the install temp folder is used instead.
			if (Directory.Exists(backupGedaten))
			{
				try { Directory.Delete(backupGedaten, true); }
				catch { }
			}
			try
			{
				Directory.CreateDirectory(backupGedaten);
			}
			catch
			{
				backupGedaten = dirs.InstallTmp;
			}
			string fluPfad = Path.Combine(backupGedaten, "FLUpdate.FLZ");
			Environment.ExitCode = 0;
			try
			{
				File.Copy(FLZ.FileName, fluPfad, true);
				File.SetAttributes(fluPfad, FileAttributes.Normal);
			}
			catch (Exception e)
			{
				CALLBACK.AddLog = "### Copy '" + FLZ.FileName + "' to " + fluPfad;
				CALLBACK.AddLog = "### " + e.Message;
				return -43;
			}
			lReturn = FL_Merge_Keys(fluPfad);
			if (lReturn < 0)
			{
				CALLBACK.AddLog = "### Merge-Error :  " + lReturn.ToString();
				lReturn = -40;
			}
			else
			{
				// Opening the merged file with FLDisk and closing it at once only checks that it
				// opens before it replaces FLDisk.BIN.
				if (Zennelia.API.FLDisk.Open(fluPfad) == 0)
				{
					Zennelia.API.FLDisk.Close();
					BIN.FileName = Path.Combine(FLDIR.EXE, "FLDisk.BIN");
					if (File.Exists(BIN.FileName))
					{
						// Clears attributes such as read-only so the overwrite below can succeed.
						File.SetAttributes(BIN.FileName, FileAttributes.Normal);
					}
					try
					{
						File.Copy(fluPfad, BIN.FileName, true);
						lReturn = 0;
					}
					catch (Exception e)
					{
						CALLBACK.AddLog = "### Error Copy '" + fluPfad + "' to " + BIN.FileName;
						CALLBACK.AddLog = "### " + e.Message;
						lReturn = -11;
					}
				}
				else
				{
					CALLBACK.AddLog = "### Error Open(" + fluPfad + ")";
					CALLBACK.AddLog = "### return = " + lReturn.ToString();
					Environment.ExitCode = -11;
					lReturn = -11;

				}
			}
			return lReturn;
		}
		public void FL_Basis(JALDERO.Install.License.Licens lic)
		{
			bool ok;
			int cln = lic.ClNr;
			// Licenses with class number 96 never update the base license.
			if (cln == 96) return;

			ok = true;
			if (lic.FileName != BaseFLZ.FileName)
			{
				// The base license is replaced only when the source's time limit is not earlier
				// than that of an existing base; copy errors are logged, not thrown.
				if (BaseFLZ.Exists && lic.Info.TimeLimit < BaseFLZ.Info.TimeLimit)
				{
					ok = false;
				}
				if (ok)
				{
					try
					{
						File.Copy(lic.FileName, BaseFLZ.FileName, true);
						CALLBACK.AddLog = "...Basis-License succesfull updated ";
					}
					catch (Exception e)
					{
						CALLBACK.AddLog = "### Copy '" + lic.FileName + "'\n to " + BaseFLZ.FileName;
						CALLBACK.AddLog = "### " + e.Message;
					}
				}
			}
		}

		//Write Label (Name des Updates) auf Festplatte
		public void FL_Label()
		{
			Swap swap = new Swap(EXE);
			string version = flKeys.VersionDate;
			CALLBACK.AddLog = "...LabelToHistory: " + version;
			swap.Write(version);
		}

		public void FL_CopyLog()
		{
			DirectoryInfo di = new DirectoryInfo(FLDIR.InstallTmp);
			foreach (FileInfo fi in di.GetFiles("*.log"))
				fi.CopyTo(Path.Combine(EXE, fi.Name), true);

			//extra foreach for Base-Dir
			DirectoryInfo diB = new DirectoryInfo(BASE);
			// Logs from BASE are copied after those from the temp folder, so a name found in both
			// ends up as the BASE copy; a missing folder throws out of this method.
			foreach (FileInfo fi in diB.GetFiles("*.log"))
				fi.CopyTo(Path.Combine(EXE, fi.Name), true);
		}
		//---------------------------------------------------------------------------
		internal int InstallCheck(bool tester)
		{
			int ret = -40;
			if (flKeys == null)
			{
				flKeys = new FLKeys();
				ret = flKeys.Read(FLDIR, _lcid);
			}
			if (flKeys.PrgList.Count == 0)
			{
				// With no programs in the keys, a non-German language is retried in German; if
				// that also reads nothing, or German already failed, the check ends with -2.
				if (_lcid == DEU || flKeys.Read(FLDIR, DEU) <= 0)
				{
					Environment.ExitCode = -2;
					return -2;
				}
			}
			// An existing license is only checked for its time limit; without one, the license
			// dialog starts at LizenzPath.
			if (FLZ.Exists)
			{
				ret = CheckTimeLimitIni();
			}
			else
			{
				FLZPath = LizenzPath;
				ret = LizenzDialog(tester);
			}
			return ret;
		}
	}//Class
}//namespace
