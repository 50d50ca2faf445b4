/*
 * Defines ruler orientation, unit and alignment choices, plus internal mouse message codes.
 */
namespace Zennelia.Controls
{
	public enum EnumOrientation
	{
		Horizontal = 0,
		Vertical
	}

	public enum EnumScaleMode : int
	{
		Points,
		Pixels,
		Centimetres,
		Inches
	}

	public enum EnumRulerAlignment
	{
		TopOrLeft = 0,
		Middle,
		BottomOrRight
	}

	/// <summary>
	/// Values equal the Win32 mouse message numbers.
	/// </summary>
	internal enum Msg
	{
		WM_MOUSEMOVE = 0x0200,
		WM_MOUSELEAVE = 0x02A3,
		WM_NCMOUSELEAVE = 0x02A2
	}
}
