/*
 * Supplies length, in-place normalization, dot product and subtraction for a mutable 2D value,
 * with exact equality and an XOR hash.
 */
using System;

namespace Zennelia.MWLib.Helper
{
	/// <summary>A point or direction in the plane, in double precision, for the polygon union.</summary>
	internal struct Vector2
	{
		public double X;
		public double Y;

		public Vector2(double x, double y)
		{
			X = x;
			Y = y;
		}

		public static Vector2 Zero()
		{
			return new Vector2(0.0, 0.0);
		}

		public double Length()
		{
			return Math.Sqrt(X * X + Y * Y);
		}

		public void Normalize()
		{
			double l = Length();
			// A zero-length vector is left unchanged instead of being divided by zero, so callers
			// cannot assume the result has length 1.
			if (l == 0.0) return;
			X /= l;
			Y /= l;
		}

		public static double Dot(Vector2 a, Vector2 b)
		{
			return a.X * b.X + a.Y * b.Y;
		}

		public static Vector2 operator -(Vector2 a, Vector2 b)
		{
			// Gives the vector from b to a: (3,4) - (1,1) = (2,3).
			return new Vector2(a.X - b.X, a.Y - b.Y);
		}

		public static bool operator ==(Vector2 a, Vector2 b)
		{
			return a.X == b.X && a.Y == b.Y;
		}

		public static bool operator !=(Vector2 a, Vector2 b)
		{
			return !(a == b);
		}

		public override bool Equals(object obj)
		{
			return obj is Vector2 && (Vector2)obj == this;
		}

		public override int GetHashCode()
		{
			return X.GetHashCode() ^ Y.GetHashCode();
		}
	}
}
