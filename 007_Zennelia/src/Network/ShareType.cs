namespace Zennelia.Network
{
	using System;

	#region Structures and Enumerations

	/// <summary>
	/// Win32 share types
	/// </summary>
	[Flags]
	public enum ShareType
	{
		/// <summary>
		/// Disk device
		/// </summary>
		Disk = 0x0,
		/// <summary>
		/// Printer queue
		/// </summary>
		Printer = 0x1,
		/// <summary>
		/// Communications device
		/// </summary>
		Device = 0x2,
		/// <summary>
		/// IPC
		/// </summary>
		IPC = 0x3,
		/// <summary>
		/// Special share types
		/// </summary>
		Special = unchecked((int)0x80000000)
	}
	#endregion
}
