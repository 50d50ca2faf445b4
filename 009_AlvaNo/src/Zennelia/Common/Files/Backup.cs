/*
 * Copies the hidden files directly inside a folder into a zip archive, storing the folder path as
 * the archive comment, and later extracts entries back into a folder.
 */
using System.IO;

using C1.C1Zip;

namespace Zennelia.Common.Files
	{
	/// <summary>
	/// Summary description for Backup.
	/// </summary>
	public class Backup
		{
		public Backup()
			{
			}

		public void Save(string path, string fileName)
			{
			C1ZipFile zipFile = new C1ZipFile();
			zipFile.Create(fileName);
			zipFile.Comment = path;

			DirectoryInfo folder = new DirectoryInfo(path);
			FileInfo[] files = folder.GetFiles();

			foreach (FileInfo file in files)
				{
				if ((file.Attributes & FileAttributes.Hidden) == FileAttributes.Hidden)
					{
					zipFile.Entries.Add(file.FullName, 1);
					}
				}

			zipFile.Close();
			}

		public int Restore(string path, string fileName)
			{
			C1ZipFile zipFile = new C1ZipFile();
			zipFile.Open(fileName);

			// This count includes skipped entries, so Restore returns the archive's entry total,
			// not the number extracted.
			int fileCount = zipFile.Entries.Count;

			for (int i = 0; i < fileCount; i++)
				{
				C1ZipEntry entry = zipFile.Entries[i];
				if (!IsRelativeEntryName(entry.FileName))
					{
					continue;
					}
				zipFile.Entries.Extract(i, Path.Combine(path, entry.FileName));
				}

			return fileCount;
			}

		/// <summary>
		/// Accepts only non-empty relative names with no ".." segment, splitting on either slash.
		/// For example, "a/../b" and rooted paths are refused, while "data\x.txt" passes.
		/// </summary>
		private static bool IsRelativeEntryName(string name)
			{
			if (string.IsNullOrEmpty(name) || Path.IsPathRooted(name))
				{
				return false;
				}

			foreach (string part in name.Split('/', '\\'))
				{
				if (part == "..")
					{
					return false;
					}
				}

			return true;
			}
		}
	}
