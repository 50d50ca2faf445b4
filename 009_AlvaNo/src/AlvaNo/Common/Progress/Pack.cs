using System;
using System.Windows.Forms;
using System.IO;
using System.Threading;
using C1.C1Zip;
using AlvaNo.Common.Dialog;

namespace AlvaNo.Common.Progress
{
	/// <summary>
	/// Die Kompressionsroutine.
	/// </summary>
	public class Pack
	{
		#region Membervariablen
		private ProgressDual _progress;
		private string _filePath;
		private string _title;
		private string _comment;
		private int _compressed;
		private int _pathLevel = 1;
		#endregion

		/// <summary>
		/// Konstruktor
		/// </summary>
		public Pack()
		{
			_filePath = "";
			_comment = "";
			_title = "";
			_compressed = 0;
		}

		#region Eigenschaften
		/// <summary>
		/// Diese Eigenschaft ist der Titelname des Fortschrittsdialogs.
		/// </summary>
		public string Title
		{
			get
			{
				return _title;
			}
			set
			{
				_title = value;
			}
		}

		/// <summary>
		/// Dieser Eigenschaft ist der Kommentartext.
		/// </summary>
		public string Comment
		{
			get
			{
				return _comment;
			}
			set
			{
				_comment = value;
			}
		}

		/// <summary>
		/// Diese Eigenschaft steuert, wie tief liegende Verzeichnisse mit ganzem Pfad erhalten bleiben sollen. 
		/// 1 = Nur Datei wird komprimiert. Alles andere geht verloren. 
		/// 2 = Nur letztes Verzeichnis wird mitgenommen
		/// 3 = Eine Verzeichnisebene wird mitgenommen. Alles anderes geht verloren. Etc.
		/// Der Wert 2147483647 läßt den Weg von der Wurzel her mit einbeziehen.
		/// </summary>
		public int PathLevel
		{
			get
			{
				return _pathLevel;
			}
			set
			{
				_pathLevel = value;
			}
		}
		#endregion

		/// <summary>
		/// Diese Methode kompremiert alle als Liste angegebenen Dateien in einem neuen Archiv mit Fortschrittsdialog.
		/// </summary>
		/// <param name="files"></param>
		/// <param name="filePath"></param>
		public void Progress(FileInfo[] files, string filePath)
		{
			_filePath = filePath;
			_progress = new ProgressDual();
			_progress.Title = _title;
			ThreadPool.QueueUserWorkItem(new WaitCallback(DoCreateZIP), files);
			_progress.ShowDialog();
			_progress.Dispose();
			_progress = null;
		}

		/// <summary>
		/// Diese Methode kompremiert alle als Liste angegebenen Dateien in einem neuen Archiv.
		/// </summary>
		/// <param name="list"></param>
		private void DoCreateZIP(object list)
		{
			FileInfo[] s = list as FileInfo[];
			C1ZipFile create = new C1ZipFile();
			try
			{
				int len = 0;
				foreach (FileInfo f in s)
				{
					if ((f.Attributes & FileAttributes.Hidden) != FileAttributes.Hidden)
						len += (int)f.Length;
				}
				create.Create(_filePath);
				create.Comment = _comment;
				create.Progress += new ZipProgressEventHandler(OnZipProgress);
				_compressed = 0;
				_progress.Begin(0, len);
				foreach (FileInfo f in s)
				{
					if ((f.Attributes & FileAttributes.Hidden) != FileAttributes.Hidden)
					{
						_progress.SetPartRange(0, (int)f.Length);
						_progress.TitlePart = string.Format("Datei {0} komprimieren", f.Name);
						create.Entries.Add(f.FullName, _pathLevel);
						_compressed += (int)f.Length;
					}
				}
			}
			catch (ThreadAbortException) { }
			catch (ThreadInterruptedException) { }
			catch (IOException) { }
			catch (UnauthorizedAccessException) { }
			finally
			{
				create.Close();
				if (_progress != null)
					_progress.End();
			}
		}

		/// <summary>
		/// Diese Methode aktualisiert die Fortschrittsanzeige anhand der Position des Kompressionsfortschritts.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void OnZipProgress(object sender, ZipProgressEventArgs e)
		{
			_progress.PartStepTo(e.Position);
			_progress.TotalStepTo(_compressed + e.Position);
		}

	}
}
