using System;

namespace AlvaNo.Common.Progress
{
	/// <summary>
	/// Kapselt über die Shell die Löschung von Dateien.
	/// </summary>
	public class RecycleBin
	{
		static RecycleBin()
		{
		}

		/// <summary>
		/// Delete a file or folder using the recycle bin.
		/// </summary>
		/// <param name="ownerWindow"></param>
		/// <param name="fileName"></param>
		/// <returns></returns>
		public static bool Delete(IntPtr ownerWindow, string fileName)
		{
			Zennelia.Common.ShellFileOperation fileOp = new Zennelia.Common.ShellFileOperation();
			fileOp.SourceFiles = new string[] { fileName };
			fileOp.OwnerWindow = ownerWindow;
			fileOp.Operation = Zennelia.Common.ShellFileOperation.FileOperations.FO_DELETE;
			fileOp.OperationFlags = Zennelia.Common.ShellFileOperation.ShellFileOperationFlags.FOF_ALLOWUNDO;
			return fileOp.DoOperation();
		}
	}
}
