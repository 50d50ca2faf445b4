using System.Windows.Forms;
using Zennelia.Printing;

namespace Zennelia.Printing
{
	/// <summary>
	/// Enumeration of the units of measure.
	/// </summary>
	public enum MetricUnit : int
	{
		Inch,
		TenthsOfAnInch,
		HundredthsOfAnIch,
		ThousandthsOfAnInch,
		Millimeter,
		TenthsOfAMillimeter,
		HundredthsOfAMillimeter,
		ThousandthsOfAMillimeter,
	}
}
