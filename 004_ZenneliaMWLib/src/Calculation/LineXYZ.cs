/*
 * Models a line between two PointXYZ values as a value type with copy, clone, joining operators
 * and equality on both ends, plus a list type whose Copy and Clone add a Clone of each line.
 */
#region Using directives


using Zennelia.MWLib;
using Zennelia.MWLib.Interfaces;


#endregion


namespace Zennelia.MWLib.Calculation
{
	#region LineXYZ
	internal struct LineXYZ
	{
		#region Membervariablen
		private PointXYZ m_P1;
		private PointXYZ m_P2;

		#endregion

		#region Konstruktoren
		public LineXYZ(PointXYZ P1)
		{
			// Assigning a fresh default struct sets every field first, so m_P2 holds its default
			// value when only P1 is given.
			this = new LineXYZ();
			m_P1 = P1;
		}

		public LineXYZ(PointXYZ P1, PointXYZ P2)
			: this(P1)
		{
			m_P2 = P2;
		}
		#endregion

		#region Eigenschaften
		public PointXYZ P1
		{
			get { return m_P1; }
			set { m_P1 = value; }
		}

		public PointXYZ P2
		{
			get { return m_P2; }
			set { m_P2 = value; }
		}
		#endregion

		#region Methoden
		public void Clear()
		{
			m_P1.Clear();
			m_P2.Clear();
		}

		public LineXYZ Copy(ref LineXYZ l)
		{
			// Writes both points into the caller's l and returns l by value, so the returned line
			// is a separate copy and later changes to it do not reach l.
			l.P1 = this.P1;
			l.P2 = this.P2;
			return l;
		}

		public LineXYZ Clone()
		{
			return new LineXYZ(this.P1, this.P2);
		}
		#endregion

		#region Operatoren
		public static LineXYZ operator+(LineXYZ L1, LineXYZ L2)
		{
			// Joins two lines from the start of L1 to the end of L2, each point cloned; operator-
			// instead runs from L2's end back to L1's start.
			return new LineXYZ(L1.P1.Clone(), L2.P2.Clone());
		}

		public static LineXYZ operator-(LineXYZ L1, LineXYZ L2)
		{
			return new LineXYZ(L2.P2.Clone(), L1.P1.Clone());
		}

		public static bool operator==(LineXYZ L1, LineXYZ L2)
		{
			return L1.P1 == L2.P1 && L1.P2 == L2.P2;
		}

		public static bool operator!=(LineXYZ L1, LineXYZ L2)
		{
			return L1.P1 != L2.P1 || L1.P2 != L2.P2;
		}

		public override bool Equals(object obj)
		{
			return (obj is LineXYZ && ((LineXYZ)obj) == this);
		}

		public override int GetHashCode()
		{
			return base.GetHashCode();
		}

		public override string ToString()
		{
			// The two points are joined with the text };{ so for ends A and B the result reads
			// A};{B.
			return m_P1.ToString() + "};{" + m_P2.ToString();
		}
		#endregion
	}
	#endregion

	#region LineXYZCollection
	internal class LineXYZCollection: System.Collections.ObjectModel.Collection<LineXYZ>
	{
		#region Methoden
		public LineXYZ Add(LineXYZ item)
		{
			base.Add(item);
			return item;
		}

		public void AddRange(LineXYZCollection col)
		{
			foreach (LineXYZ l in col)
			{
				this.Add(l);
			}
		}

		public LineXYZ Insert(int index, LineXYZ item)
		{
			base.Insert(index, item);
			return item;
		}

		public void InsertRange(int index, LineXYZCollection col)
		{
			foreach (LineXYZ l in col)
			{
				this.Insert(index, l);
				index += 1;
			}
		}
	
		public LineXYZCollection Clone()
		{
			return this.Copy(new LineXYZCollection());
		}

		public LineXYZCollection Copy(LineXYZCollection col)
		{
			col.Clear();
			foreach (LineXYZ p in this)
			{
				col.Add(p.Clone());
			}
			return col;
		}
		#endregion
	}
	#endregion
}
