/*
 * Static helpers: one makes a file name usable by replacing six reserved characters, the other
 * reads a shell folder's localized name from string resources in Shell32.dll through Win32 calls.
 * The library is loaded and freed again on each call.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;

namespace Zennelia.Common
{
	/// <summary>
	/// Zusammenfassung für Helper.
	/// </summary>
	public class Helper
	{
		public Helper()
		{
		}

		[DllImport("user32.dll", CallingConvention=CallingConvention.StdCall)]
		static extern int LoadString(IntPtr hInstance, uint uID, 
			StringBuilder lpBuffer, int nBufferMax);

		[DllImport("kernel32.dll", CallingConvention=CallingConvention.StdCall, CharSet=CharSet.Auto)]
		static extern IntPtr LoadLibrary(string lpFileName);

		[DllImport("kernel32.dll", CallingConvention=CallingConvention.StdCall)]
		static extern bool FreeLibrary(IntPtr hModule);

		public static string RemoveInvalidChars(string fileName)
		{
			char[] invalid = {'\\', '/', '?', '*', ':', '"'};
			// Skips the loop when no reserved character occurs. A null name throws.
			if (fileName.IndexOfAny(invalid) >=0)
			{
				for(int i = 0; i < invalid.Length; ++i)
				{
					if (fileName.IndexOf(invalid[i]) >= 0)
					{
						// Each occurrence becomes '_': "a/b:c" gives "a_b_c".
						fileName = fileName.Replace(invalid[i], '_');
					}
				}
			}
			return fileName;
		}

		public static string GetLocalizedName(IconFolder folder)
		{
			IntPtr lib=LoadLibrary("Shell32.dll");
			StringBuilder buf=new StringBuilder(255);
			uint uId = 0;

			switch(folder)
			{
				case IconFolder.InternetExplorer :
					uId = 9222;
					break;
				case IconFolder.MyComputer :
					uId = 9216;
					break;
				case IconFolder.MyDocuments :
					uId = 9227;
					break;
				case IconFolder.NetworkNeighbourhood :
					uId = 9217;
					break;
				case IconFolder.RecycleBin :
					uId = 8964;
					break;
			}

			// Folders not handled by the switch keep uId 0, so nothing is loaded and an empty
			// string is returned.
			if (uId > 0)
			{
				LoadString(lib, uId, buf, buf.Capacity+1);
			}

			// Freed on every call, including when no string was loaded.
			FreeLibrary(lib);

			return buf.ToString();
		}
	}
}
