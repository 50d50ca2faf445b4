/*
 * Enums for shortcut window styles, with explicit numeric values, and link destinations.
 */
namespace JALDERO.Install.Shortcut
{
	public enum eWindowsStyle
	{
		Normal = 1,
		Minimize = 2,
		Maximize = 3,
		MinimazeNonActive = 7
	}

	public enum eLinkDestination
	{
		Desktop,
		StartMenu,
		Startup,
		Prgs,
		Prgfiles,
		DestinationDir
	}
}
