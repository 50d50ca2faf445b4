/*
 * Converts lengths between MetricUnit values by scaling through millimetres, with a rounding
 * variant for integer page Margins.
 */
using System;
using System.Drawing.Printing;

namespace Zennelia.Printing
{
	/// <summary>
	/// Umrechnung zwischen den Maßeinheiten (MetricUnit).
	/// </summary>
	public static class UnitConverter
	{
		// Millimeter je Einheit, in der Reihenfolge von MetricUnit
		private static readonly double[] _millimeters = { 25.4, 2.54, 0.254, 0.0254, 1.0, 0.1, 0.01, 0.001 };

		public static float Convert(float value, MetricUnit from, MetricUnit to)
		{
			// Example: from index 2 (0.254 mm) to index 4 (1 mm), 100 × 0.254 / 1 = 25.4.
			return (float)(value * _millimeters[(int)from] / _millimeters[(int)to]);
		}

		public static Margins Convert(Margins margins, MetricUnit from, MetricUnit to)
		{
			return new Margins(Round(margins.Left, from, to), Round(margins.Right, from, to),
				Round(margins.Top, from, to), Round(margins.Bottom, from, to));
		}

		private static int Round(int value, MetricUnit from, MetricUnit to)
		{
			// Math.Round rounds midpoints to even, so 12.5 becomes 12.
			return (int)Math.Round(Convert(value, from, to));
		}
	}
}
