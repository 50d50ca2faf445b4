/*
 * Holds a mutable 3D coordinate as a value type, with exact component-wise equality, a matching
 * XOR hash and an invariant-culture text form.
 */
using System.Globalization;

namespace Zennelia.MWLib.Calculation
{
	/// <summary>A point in space (x, y, z), held by walls, ceilings and supports.</summary>
	internal struct PointXYZ
	{
		public double X;
		public double Y;
		public double Z;

		public PointXYZ(double x, double y, double z)
		{
			X = x;
			Y = y;
			Z = z;
		}

		public void Clear()
		{
			X = 0.0;
			Y = 0.0;
			Z = 0.0;
		}

		public PointXYZ Clone()
		{
			return new PointXYZ(X, Y, Z);
		}

		public static bool operator ==(PointXYZ P1, PointXYZ P2)
		{
			// Uses plain double equality with no tolerance, so a point with a NaN coordinate is
			// not equal to itself.
			return P1.X == P2.X && P1.Y == P2.Y && P1.Z == P2.Z;
		}

		public static bool operator !=(PointXYZ P1, PointXYZ P2)
		{
			return !(P1 == P2);
		}

		public override bool Equals(object obj)
		{
			return obj is PointXYZ && (PointXYZ)obj == this;
		}

		public override int GetHashCode()
		{
			return X.GetHashCode() ^ Y.GetHashCode() ^ Z.GetHashCode();
		}

		public override string ToString()
		{
			// Gives for example "1.5;-2;0", whatever the current culture is.
			return string.Format(CultureInfo.InvariantCulture, "{0};{1};{2}", X, Y, Z);
		}
	}
}
