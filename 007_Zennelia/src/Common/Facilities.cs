using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Globalization;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using Zennelia.API;

namespace Zennelia.Common
{
	/// <summary>
	/// Thrown when a volume cannot be accessed.
	/// </summary>
	[Serializable()]
	public class VolumeAccessException : ApplicationException
	{
		public VolumeAccessException()
			: base("The volume could not be accessed and may be offline.")
		{
		}

		public VolumeAccessException(string message)
			: base(message)
		{
		}

		public VolumeAccessException(string message, Exception e)
			: base(message, e)
		{
		}

		protected VolumeAccessException(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
		}

	}
}

namespace Zennelia.Common
{
	/// <summary>
	/// Some shared facilities.
	/// </summary>
	public class Facilities
	{
		[DllImport("mpr.dll")]
		private static extern uint WNetGetUniversalName(
		string driveLetter, // [in/out] local name to query for 
		UniInfoLevels InfoLevel, // [in] desired structure
		IntPtr Ptr, // [in] pointer to allocated memory
		ref uint UniSize // [in] size of memory for output
		);

		private enum UniInfoLevels : int
		{
			Universal = 1, // UNIVERSAL_NAME_INFO_LEVEL
			Remote = 2, // REMOTE_NAME_INFO_LEVEL
		} 

		[StructLayout(LayoutKind.Sequential)]
			private class UniversalNameInfo
		{
			public string NetworkPath;
		}


		private static char[] _slash = {'\\', '/'};
		private static string _osVersion;
        private static NumberFormatInfo _pointFormatter;
        private static string _dateTimeFormat = "dd.MM.yyyy HH:mm:ss";
        static Facilities()
		{
            _pointFormatter = new NumberFormatInfo();
            _pointFormatter.NumberDecimalSeparator = ".";
            _pointFormatter.CurrencyDecimalDigits = 2;
            _osVersion = Zennelia.API.FLDisk.OSVersion();
		}
        /// <summary>
        /// Formatter zum formatieren auf punkt als komma-trenner.
        /// </summary>
        public static NumberFormatInfo PointFormatter
        {
            get
            {
                return _pointFormatter;
            }
        }

        public static string DateTimeFormat
        {
            get {
                return _dateTimeFormat;
            }
        }

        /// <summary>
        /// Assures that the path ends with slash, to allow path + name
        /// </summary>
		public static string AssureBackslash(string path)
		{
			if (path.Length > 0 && !path.EndsWith(@"\") && !path.EndsWith("/"))
				path = path + Path.DirectorySeparatorChar;

			return path;
		}

        public static string RemoveBackslash(string path)
		{
            if (path.Length > 0 && (path.EndsWith(@"\") || path.EndsWith("/")))
                return path.TrimEnd(_slash);
            return path;
		}

        /// <summary>
        /// Assures that string is not empty after call.
        /// </summary>
        /// <param name="read">string to check.</param>
        /// <param name="preset">default value if read is empty.</param>
		public static string AssureNotEmpty(string read, string preset)
		{
			if (read == null || read.Length == 0)
				return preset;
			else
				return read;
		}

		/// <summary>
		/// Gibt die OSVersion im String Format zurück
		/// </summary>
		public static string OSVersion
		{
			get
			{
				return _osVersion;
			}
		}

		/// <summary>
		/// Loads a bitmap and returns a new bitmap of format Format32bppRgb instead.
		/// </summary>
		/// <param name="fileName"></param>
		/// <returns>the bitmap or null if failed.</returns>
		public static Bitmap LoadBitmap(string fileName)
		{
			Bitmap input = new Bitmap(fileName);
			Bitmap output = new Bitmap(input.Width, input.Height, PixelFormat.Format32bppRgb);
			Graphics g = Graphics.FromImage(output);

			g.DrawImage(input, 0, 0);
			g.Dispose();
			input.Dispose();
			return output;
		}

		///<summary>
		/// Resizes an image proportionally to fit into the given size.
		///</summary>
		public static Image ResizeImage(Image imgToResize, Size size)
		{
			int sourceWidth = imgToResize.Width;
			int sourceHeight = imgToResize.Height;
			float nPercent = 0;
			float nPercentW = 0;
			float nPercentH = 0;
			nPercentW = ((float)size.Width / (float)sourceWidth);
			nPercentH = ((float)size.Height / (float)sourceHeight);
			if (nPercentH < nPercentW)
				nPercent = nPercentH;
			else
				nPercent = nPercentW;
			int destWidth = (int)(sourceWidth * nPercent);
			int destHeight = (int)(sourceHeight * nPercent);
			Bitmap b = new Bitmap(destWidth, destHeight);
			Graphics g = Graphics.FromImage((Image)b);
			g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic;
			g.DrawImage(imgToResize, 0, 0, destWidth, destHeight);
			g.Dispose();
			return (Image)b;
		}

		/// <summary>
		/// Creates a unique filename from given path and token.
		/// </summary>
		/// <param name="extension">File extension for the new filename.</param>
		public static string CreateUniqueFileName(string path, string token, string extension)
		{
			int counter = 1;

			path = AssureBackslash(path);
			while (true)
			{
				string name = path + token + "-" + counter.ToString() + extension;
				if (File.Exists(name))
					counter++;
				else
                    return name;
			}
		}

		/// <summary>
		/// Creates a unique filename in Temp path and assures, the file is deleteable after 24 hours.
		/// </summary>
		/// <param name="extension">File extension for the new filename.</param>
		public static string CreateTmpFileName(string token, string extension)
		{
			bool ok = false;
			int counter = 1;
			string tmpFile = null;

			string path = Environment.TmpPath;
			while (!ok)
			{
				tmpFile = Path.Combine(path, token + "-" + counter.ToString() + extension);
				if (File.Exists(tmpFile))
				{
					TimeSpan ts = DateTime.Now.Subtract(File.GetLastAccessTime(tmpFile));

					if (ts.TotalHours >= 24)
					{
						File.Delete(tmpFile);
						ok = true;
					}
					counter ++;
				}
				else
					ok = true;
			}

			return tmpFile;
		}


		/// <summary>
		/// Removes invalid characters from a filename.
		/// </summary>
		public static string RemoveInvalidChars(string fileName)
		{
			char[] invalidChars = Path.GetInvalidFileNameChars();

			int pos = fileName.IndexOfAny(invalidChars);
			if (pos >= 0)
			{
				for(int i = 0; i < invalidChars.Length; i ++)
				{
					if (fileName.IndexOf(invalidChars[i]) >= 0)
					{
						fileName = fileName.Replace(invalidChars[i], '_');
					}
				}
			}
			return fileName;
		}

		public static int ComparePath(string path1, string path2)
		{
			Uri first = new Uri(path1);
			Uri second = new Uri(path2);

			int result = Uri.Compare(first, second, UriComponents.Path, UriFormat.Unescaped, StringComparison.InvariantCulture);
			return result;
		}

		/// <summary>
		/// Returns the UNC Path from a local passed.
		/// </summary>
		public static string GetUncPath(string localPath)
		{
            // The network file systems mounted here (/proc/mounts: cifs, smb, nfs) take the place of
            // mapped drives: the path below a mount point is named after the mount's source.
            string full = Path.GetFullPath(localPath), mount = "", path = "";
            foreach (string line in File.Exists("/proc/mounts") ? File.ReadAllLines("/proc/mounts") : new string[0])
            {
                string[] fields = line.Split(' ');
                string point = fields.Length < 3 ? "" : fields[1].Replace("\\040", " ").TrimEnd('/');
                if ((fields.Length < 3 || !(fields[2].StartsWith("cifs") || fields[2].StartsWith("smb") || fields[2].StartsWith("nfs")))
                    || !(full == point || full.StartsWith(point + "/")) || point.Length < mount.Length)
                    continue;
                mount = point;
                string source = fields[0].Contains(":/") ? "//" + fields[0].Replace(":/", "/") : fields[0];
                path = source.TrimEnd('/') + full.Substring(point.Length);
            }
            if (path.Length == 0)
            {
                // path can't be read (no network drive)
                throw new VolumeAccessException();
            }
            return AssureBackslash(path);
		}


		public static string ChangeEncoding(string value, System.Text.Encoding srcEncoding, System.Text.Encoding destEncoding)
		{
			char[] srcChar = value.ToCharArray();
         
			byte[] bytAgainstStr = srcEncoding.GetBytes(srcChar);
         
			char[] destChar = destEncoding.GetChars(bytAgainstStr);

			string destinationString = new string(destChar);

			return destinationString;
		}

		public static bool  AssurePathExist(string path)
		{
			bool result = true;
			if (!Directory.Exists(path))
			{
				try
				{
					// try to create recursively
					Directory.GetDirectoryRoot(path);
					Directory.CreateDirectory(path);
				}
				catch (Exception)
				{
					result = false;
				}
			}
			return result;
		}
    
        /// <summary>
        /// Meldung mit OK-Schaltfläche.
        /// </summary>
        public static void MessageBoxOK(string message)
        {
            MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        /// <summary>
        /// Meldung, dass eine Funktion noch nicht zur Verfügung steht.
        /// </summary>
        public static void MessageCommingSoon(string function)
        {
            MessageBoxOK(string.Format("Die Funktion \"{0}\" steht in Kürze zur Verfügung.", function));
        }
	}


}
