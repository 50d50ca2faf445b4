using System.Diagnostics;
using System.IO;

namespace AlvaNo.Common
{
	/// <summary>
	/// Liest die Versionsangaben einer Datei (Teil von VersionInfo).
	/// </summary>
	public partial class VersionInfo
	{
		/// <summary>
		/// liefert eine Angabe der Versionsressource, z.B. "\\FileVersion"; null wenn es sie nicht gibt
		/// </summary>
		private string GetInfoString(string key)
		{
			if (this._file == null || !System.IO.File.Exists(this._file))
				return null;

			FileVersionInfo info = FileVersionInfo.GetVersionInfo(this._file);
			switch (key.TrimStart('\\'))
			{
				case "ProductVersion":   return info.ProductVersion;
				case "ProductName":      return info.ProductName;
				case "FileDescription":  return info.FileDescription;
				case "OrginalFilename":  return info.OriginalFilename;
				case "FileVersion":      return info.FileVersion;
				case "Comments":         return info.Comments;
			}
			return null;
		}
	}
}
