/*
 * Two attributes that only carry text: NameAttribute holds a description, and AssemblyZennelia
 * holds a version string that both Version and ToString return unchanged.
 */
namespace AlvaNo.Common
{
	using System;

	public class NameAttribute : System.Attribute 
	{
		protected string _description;

		public NameAttribute (string description)
		{
			_description = description;
		}

		public string Description
		{
			get{ return _description;}
		}
	}

	[Name("Zennelia")]
	[System.AttributeUsageAttribute(System.AttributeTargets.All)]
	public class AssemblyZennelia : System.Attribute 
	{
		private string _version = "";

		public AssemblyZennelia (string version)
		{
			_version = version;
		}

		[Name("Zennelia")]
		public string Version
		{
			get{ return _version;}
		}

		public override string ToString()
		{
			return _version;
		}
	}
}
