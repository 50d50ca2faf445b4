using System;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using C1.C1Zip;
using AlvaNo.Common.Dialog;

#pragma warning disable 67

namespace AlvaNo.Common.Progress
{
	/// <summary>
	/// Dekompression von Archiven mit Fortschrittsanzeige.
	/// </summary>
	public class Unpack
	{
		#region Membervariablen
		/// <summary>
		/// Interface, um Aktionen auszulösen.
		/// </summary>
		private IProgressCallback _callBack;

		public delegate void StepEvent(object sender, EventArgs e);

		/// <summary>
		/// Event bei einem neuen Dekompressionsschritt.
		/// </summary>
		public event StepEvent OnNextStep;  // dzt. ungenützt
		#endregion
		private string _infoText = "";
		private string _titleText = "";

		public Unpack()
		{
		}

		#region Eigenschaften
		/// <summary>
		/// Diese Eigenschaft ist der Titelname des Fortschrittsdialogs.
		/// </summary>
		public string Title
		{
			get
			{
				return _titleText;
			}
			set
			{
				_titleText = value;
			}
		}

		/// <summary>
		/// Diese Eigenschaft ist der Infotext des Fortschrittsdialogs.
		/// </summary>
		public string Info
		{
			get
			{
				return _infoText;
			}
			set
			{
				_infoText = value;
			}
		}
		#endregion


		/// <summary>
		/// Diese Methode öffnet einen ZIP-Container und dekompremiert alle darin enthalten Dateien.
		/// </summary>
		/// <param name="zipFile"></param>
		/// <param name="restorePath"></param>
		public bool Progress(C1ZipFile zipFile, string restorePath)
		{
			int len = zipFile.Entries.Count;

			ProgressSingle pg = new ProgressSingle();
			pg.Text = _titleText;
			pg.SetInfoText(_infoText);
			pg.SetRange(0, len);
			pg.EnableAbort(false);
			_callBack = pg;
			object[] arg = { zipFile, len, restorePath };
			ThreadPool.QueueUserWorkItem(new WaitCallback(DoRestore), arg);
			DialogResult dr = pg.ShowDialog();
			if (dr != DialogResult.Cancel)
				return true;
			else 
				return false;
		}

		/// <summary>
		/// Diese Methode öffnet einen ZIP-Container und dekompremiert alle darin enthalten Dateien.
		/// Diese Methode wird asynchron zu MainThread abgearbeitet.
		/// </summary>
		/// <param name="argObject"></param>
		private void DoRestore(object argObject)
		{
			object[] arg = argObject as object[];
			if (arg != null && arg.Length >= 3)
			{
				bool done = false;
				C1ZipFile zipFile = arg[0] as C1ZipFile;
				int len = int.Parse(arg[1].ToString());
				string restorePath = arg[2] as string;

				if (zipFile != null)
				{
					try
					{
						_callBack.Begin();

						string baseDir = GetBaseDirectory(restorePath);
						for (int i = 0; i < len; i++)
						{
							C1ZipEntry entry = zipFile.Entries[i];
							string fname = restorePath + entry.FileName;
							string fullName = Path.GetFullPath(fname);
							if (fullName.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase))
								zipFile.Entries.Extract(i, fname);
							_callBack.StepTo(i + 1);
						}

						done = true;
					}
					catch (IOException) { }
					catch (UnauthorizedAccessException) { }
					finally
					{
						zipFile.Close();
						if (_callBack != null)
							_callBack.End(done);
						_callBack = null;
					}
				}
			}
		}

		/// <summary>
		/// Liefert das Verzeichnis (mit abschließendem Trennzeichen), in dem die Dateien des Archivs abgelegt werden.
		/// </summary>
		/// <param name="restorePath"></param>
		private static string GetBaseDirectory(string restorePath)
		{
			string sep = Path.DirectorySeparatorChar.ToString();
			string full = Path.GetFullPath(string.IsNullOrEmpty(restorePath) ? "." + sep : restorePath);
			if (!full.EndsWith(sep))
			{
				string parent = Path.GetDirectoryName(full);
				full = parent ?? full;
				if (!full.EndsWith(sep))
					full += sep;
			}
			return full;
		}
	}
}
