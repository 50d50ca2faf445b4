using System;
using System.Runtime.InteropServices;

namespace AlvaNo.Common
{
	/// <summary>
	/// Gets the information about an file or important product related data.
	/// </summary>
	public partial class VersionInfo
	{
		#region ext. functions

		[DllImport("version.dll")]
		public static extern bool GetFileVersionInfo(
			string sFileName, 
			int handle, 
			int size, 
			byte[] infoBuffer);

		[DllImport("version.dll")]
		public static extern int GetFileVersionInfoSize(
			string sFileName, 
			out int handle);

		[DllImport("version.dll")]
		public static extern int VerQueryValue(
			byte[] pBlock, 
			string pSubBlock, 
			out String pValue, 
			out uint len);

		[DllImport("version.dll")]
		public static extern unsafe int VerQueryValue(
			byte[] pBlock, 
			String pSubBlock, 
			out Int16* pValue, 
			out uint len); 

		#endregion

		private string _file;
		private byte[] _buffer;
		
		/// <summary>
		/// Constructor
		/// </summary>
		public VersionInfo() 
		{
			this._file = null;
			this._buffer = null;
		}

		/// <summary>
		/// File whos version information is wished.
		/// </summary>
		public string File 
		{
			get 
			{
				return this._file;
			}
			set 
			{
				if (this._file != value) 
				{
					this._file = value;
					this.GetBuffer();
				}
			}
		}

		private bool GetBuffer() 
		{
			bool bx = true;
			try 
			{
				int handle = 0;
				int size = GetFileVersionInfoSize(this._file, out handle);
				this._buffer = new byte[size + 2];
				GetFileVersionInfo(this._file, handle, size, this._buffer);
			}
			catch (Exception) 
			{
				this._buffer = null;
				bx = false;
			}
			return bx;
		}

		/// <summary>
		/// Gets the version of the product.
		/// </summary>
		public string ProductVersion 
		{
			get 
			{
				return this.GetInfoString("\\ProductVersion");
			}
		}

		/// <summary>
		/// Gets the name of the product;
		/// </summary>
		public string ProductName 
		{
			get 
			{
				return this.GetInfoString("\\ProductName");
			}
		}

		/// <summary>
		/// Gets a human readable file description.
		/// </summary>
		public string FileDescription 
		{
			get 
			{
				return this.GetInfoString("\\FileDescription");
			}
		}

		/// <summary>
		/// Gets the orginal filename of the file.
		/// </summary>
		public string OrginalFilename 
		{
			get 
			{
				return this.GetInfoString("\\OrginalFilename");
			}
		}

		/// <summary>
		/// Gets the version of the file.
		/// </summary>
		public string FileVersion 
		{
			get 
			{
				return this.GetInfoString("\\FileVersion");
			}
		}

		/// <summary>
		/// Gets comments on this version data.
		/// </summary>
		public string Comments 
		{
			get 
			{
				return this.GetInfoString("\\Comments");
			}
		}
	}
}
