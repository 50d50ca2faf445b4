/*
 * Defines codes for project and position operations, and a fixed-layout record for passing one
 * such event to or from unmanaged code.
 */
using System;
using System.Windows.Forms;
using System.Runtime.InteropServices;

using Zennelia.Common;
using Zennelia.DB;
using Zennelia.Controls;
using Zennelia.Printing;

namespace Zennelia.DB
{
	/// <summary>
	/// The numbering has gaps (8, 10–18, 20, 28, 32–34, 36–39), and no member is defined for those
	/// values.
	/// </summary>
	public enum Action
	{
		Undefined = 0,
		ProjectNew = 1,
		ProjectDelete = 2,
		ProjectRename = 3,
		ProjectCopy = 4,
		ProjectMove = 5,
		ProjectChanged = 6,
		ProjectRemove = 7,
		ProjectAttribut = 9,
		ProjectList = 19,
		PositionNew = 21,
		PositionDelete = 22,
		PositionRename = 23,
		PositionCopy = 24,
		PositionMove = 25,
		PositionSave = 26,
		PositionChanged = 27,
		PositionLock = 29,
		PositionArchiv = 30,
		PositionVisible = 31,
		PositionPreview = 35,
		PositionWriteXML = 40,
	}
	
	/// <summary>
	/// Sequential layout with Pack = 2 fixes the field order and two-byte alignment for marshaling.
	/// </summary>
	[ StructLayout( LayoutKind.Sequential, Pack = 2 ) ]
	public struct EventInfo
	{
		public uint action;
		public uint programKey;
		/// <summary>
		/// Each name is an inline 42-element buffer, so marshaling keeps at most 41 characters plus
		/// a terminator.
		/// </summary>
		[ MarshalAs( UnmanagedType.ByValTStr, SizeConst = 42 ) ]
		public string positionFrom;
		[ MarshalAs( UnmanagedType.ByValTStr, SizeConst = 42 ) ]
		public string positionTo;
		[ MarshalAs( UnmanagedType.ByValTStr, SizeConst = 42 ) ]
		public string projectFrom;
		[ MarshalAs( UnmanagedType.ByValTStr, SizeConst = 42 ) ]
		public string projectTo;
		/// <summary>
		/// Paths get 512-element buffers under the same truncation rule.
		/// </summary>
		[ MarshalAs( UnmanagedType.ByValTStr, SizeConst = 512 ) ]
		public string pathFrom;
		[ MarshalAs( UnmanagedType.ByValTStr, SizeConst = 512 ) ]
		public string pathTo;
	}
}
