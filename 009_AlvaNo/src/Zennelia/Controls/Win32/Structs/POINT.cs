using System.Runtime.InteropServices;

namespace Zennelia.Controls.Win32.Structs
{
	/// <summary>
	/// Win32 POINT (Teil einer Fensternachricht)
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct POINT
	{
		public int x;
		public int y;
	}
}
