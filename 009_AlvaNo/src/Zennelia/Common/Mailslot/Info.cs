/*
 * Groups four Int32 mailslot status values into one value type.
 */
using System;
using System.Security.Permissions;
using Microsoft.Win32.SafeHandles;
namespace Zennelia.Common.Mailslot {
	public struct Info {
		public Int32 nextSize, messageCount, maxMessageSize, readTimeout;
	}
}
