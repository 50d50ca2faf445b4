using System;
using System.Collections.Generic;

namespace Zennelia.MWLib.Helper
{
	internal static class PolygonUnion
	{

		private class LList
		{
			public VNode First;
			VNode current;
			public LList(Vector2[] poly)
			{
				First = new VNode(poly[0], null, null);
				current = First;
				for (int i = 1; i < poly.Length; i++)
				{
					Add(current, poly[i]);
					current = current.Next;
				}
				current = First;
			}

			void Add(VNode prev, Vector2 pos)
			{
				prev.Next = new VNode(pos, null, prev);
			}

			public Vector2[] ToArray()
			{
				List<Vector2> lst = new List<Vector2>();
				current = First;
				int fuse = 1000;
				while (current != null)
				{
					if (current.Prev != null && current.Value == current.Prev.Value)
					{
						current = current.Next;
						if (current != null && current != First) continue;
						else break;
					}
					lst.Add(current.Value);
					if (current.Next == null || current.Next == First) break;
					current = current.Next;
					fuse--;
					if (fuse <= 0) break;
				}
				return lst.ToArray();
			}
		}

		private class VNode
		{
			/// <summary>
			/// Next node
			/// </summary>
			public VNode Next;
			public VNode Prev;
			public Vector2 Value;
			public VNode(Vector2 value, VNode next, VNode prev)
			{
				Value = value;
				Next = next;
				Prev = prev;
			}
			public override string ToString()
			{
				return Value.ToString();
			}
		}

		private class Intersection
		{
			public VNode aIn;
			public VNode bIn;
			public VNode aOut;
			public VNode bOut;
			public VNode aNode;
			public VNode bNode;
			public Vector2 Position;

			public Intersection(Vector2 position, VNode aIn, VNode bIn, VNode aOut, VNode bOut)
			{
				this.aIn = aIn;
				this.bIn = bIn;
				this.aOut = aOut;
				this.bOut = bOut;
				this.Position = position;
			}
		}

		/// <summary>
		/// Calculates the union of the two polygons.
		/// The union will be written to <paramref name="union"/>, and the intersection will be written to <paramref name="intersection"/>
		/// </summary>
		/// <param name="polya">First polygon</param>
		/// <param name="polyb">Second polygon</param>
		/// <param name="union">Union of the two polygons</param>
		/// <param name="intersection">Intersection of the two polygons or, if the polygons do not intersect, the smaller polygon of the two polygons</param>
		internal static bool PolyUnion(Vector2[] polya, Vector2[] polyb, out Vector2[] union, out Vector2[] intersection)
		{
			if (!Intersects(polya, polyb))
			{
				union = polya;
				intersection = polyb;
				return false;
			}
			LList a = new LList(polya);
			LList b = new LList(polyb);
			List<Intersection> intersections = new List<Intersection>();
			VNode ia = a.First;
			VNode ib = b.First;
			Vector2 pos;
			do
			{
				if (EdgeIntersects(ia.Value, ia.Next == null ? a.First.Value : ia.Next.Value, ib.Value, ib.Next == null ? b.First.Value : ib.Next.Value, out pos))
				{
					intersections.Add(new Intersection(pos, ia, ib, ia.Next == null ? a.First : ia.Next, ib.Next == null ? b.First : ib.Next));
				}
				ib = ib.Next;
				if (ib == null)
				{
					ib = b.First;
					ia = ia.Next;
					if (ia == null) break;
				}
			} while (true);

			for (int i = 0; i < intersections.Count; i++)
			{
				Intersection intersection2 = intersections[i];
				// Where the same edge was crossed nearer to its start, this crossing goes in after the node inserted there
				VNode aIn = intersection2.aIn, bIn = intersection2.bIn;
				double da = 0, db = 0;
				for (int j = 0; j < i; j++)
				{
					Intersection before = intersections[j];
					double d = (before.Position - intersection2.aIn.Value).Length();
					if (before.aIn == intersection2.aIn && d > da && d < (intersection2.Position - intersection2.aIn.Value).Length())
					{
						da = d;
						aIn = before.bNode;
					}
					d = (before.Position - intersection2.bIn.Value).Length();
					if (before.bIn == intersection2.bIn && d > db && d < (intersection2.Position - intersection2.bIn.Value).Length())
					{
						db = d;
						bIn = before.aNode;
					}
				}
				VNode aOut = aIn.Next ?? intersection2.aOut, bOut = bIn.Next ?? intersection2.bOut;
				intersection2.aNode = aIn.Next = new VNode(intersection2.Position, bOut, aIn);
				bOut.Prev = aIn.Next;
				intersection2.bNode = bIn.Next = new VNode(intersection2.Position, aOut, bIn);
				aOut.Prev = bIn.Next;
			}
			union = a.ToArray();
			intersection = b.ToArray();
			if (System.Math.Abs(PolygonUnion.Area(union)) < System.Math.Abs(PolygonUnion.Area(intersection)))
			{
				Vector2[] z = union;
				union = intersection;
				intersection = z;
			}
			return true;
		}

		private static Vector2[] Simplify(Vector2[] poly)
		{
			if (poly.Length == 0) return poly;
			List<Vector2> newpoly = new List<Vector2>(1);
			newpoly.Add(poly[0]);
			for (int i = 1; i < poly.Length; i++)
			{
				double diff = (poly[newpoly.Count- 1] - poly[i]).Length();
				if (diff < 0.000000001) continue;
				if (newpoly.Contains(poly[i])) continue;
				newpoly.Add(poly[i]);
			}
			return newpoly.ToArray();
		}

		private static double Area(Vector2[] poly)
		{
			double area = 0.0;
			if (poly.Length < 3) return 0;
			Vector2[] cpy = new Vector2[poly.Length + 1];
			cpy[poly.Length] = poly[0];
			for (int i = 0; i < poly.Length; i++)
			{
				cpy[i] = poly[i];
			}
			for (int i = 0; i < poly.Length; i++)
				area += 0.5 * ((cpy[i].X * cpy[i + 1].Y) - (cpy[i + 1].X * cpy[i].Y));
			return area;
		}

		private static bool EdgeIntersects(Vector2 x, Vector2 y, Vector2 a, Vector2 b, out Vector2 i)
		{
			i = Vector2.Zero();
			double dxL0 = y.X - x.X;
			double dyL0 = y.Y - x.Y;
			double dxL1 = b.X - a.X;
			double dyL1 = b.Y - a.Y;
			double denom = dxL1 * dyL0 - dyL1 * dxL0;
			if (denom == 0d)
			{ // parallel lines
				return false;
			}
			double sc, tc;
			sc = (dxL0 * (a.Y - x.Y) + dyL0 * (x.X - a.X)) / denom;
			tc = (dxL1 * (x.Y - a.Y) + dyL1 * (a.X - x.X)) / (-denom);
			i = new Vector2(
				x.X + tc * dxL0,
				x.Y + tc * dyL0
				);
			return sc > 0 && sc < 1 && tc > 0 && tc < 1;
		}

		/// <summary>
		/// Check if two polygons intersect one another.
		/// </summary>
		/// <remarks>
		/// This uses the Seperating Axis Theorem which states that if two convex sets of points do not intersect along the normal of any of their edges, they do not intersect.
		/// </remarks>
		public static bool Intersects(Vector2[] aPoints, Vector2[] bPoints)
		{
			Vector2 edgeA;
			Vector2 normal;
			double minA;
			double minB;
			double maxA;
			double maxB;
			double distance;

			for (int i = 0; i < (aPoints.Length + bPoints.Length); i++)
			{
				// We'll check each edge of each poly.  First the edges of A.
				if (i < aPoints.Length)
				{
					// We're checking the first poly. Get two points of it.
					if (i == aPoints.Length - 1)
						edgeA = aPoints[0] - aPoints[i];
					else
						edgeA = aPoints[i + 1] - aPoints[i];
				}
				else
				{
					// We're checking the second poly.  Get two points of it.
					i -= aPoints.Length;
					if (i == bPoints.Length - 1)
						edgeA = bPoints[0] - bPoints[i];
					else
						edgeA = bPoints[i + 1] - bPoints[i];
					i += aPoints.Length;
				}

				// Get the normal by switching the x/y of the line and inverting the new x
				normal = new Vector2(-edgeA.Y, edgeA.X);
				// Now normalize it
				normal.Normalize();

				ProjectPoly(aPoints, normal, out maxA, out minA);
				ProjectPoly(bPoints, normal, out maxB, out minB);

				if (minA < minB)
					distance = minB - maxA;
				else
					distance = minA - maxB;

				if (distance < 0) return true;
			}
			return false;
		}

		private static void ProjectPoly(Vector2[] points, Vector2 axis, out double max, out double min)
		{
			// We can imagine each poly writing a shadow down a wall opposite of a light shining on it, and get the max and min of
			// that shadow.
			double dot = Vector2.Dot(axis, points[0]);
			min = dot;
			max = dot;

			for (int i = 1; i < points.Length; i++)
			{
				dot = Vector2.Dot(axis, points[i]);

				if (dot < min)
					min = dot;
				else if (dot > max)
					max = dot;
			}
		}
	}
}
