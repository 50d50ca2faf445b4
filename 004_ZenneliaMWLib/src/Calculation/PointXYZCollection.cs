/*
 * Keeps a list of PointXYZ values in which Add and Insert return the item they stored. Clone and
 * Copy rebuild the list from item.Clone() results.
 */
namespace Zennelia.MWLib.Calculation
{
	/// <summary>
	/// Collection of points.
	/// </summary>
	internal class PointXYZCollection	: 
		System.Collections.ObjectModel.Collection<PointXYZ>
	{
		public new PointXYZ Add(PointXYZ item)
		{
			base.Add(item);
			return item;
		}


		public void AddRange(PointXYZCollection col)
		{
			foreach (PointXYZ item in col)
				Add(item);
		}


		public new PointXYZ Insert(int index, PointXYZ item)
		{
			base.Insert(index, item);
			return item;
		}


		public void InsertRange(int index, PointXYZCollection col)
		{
			foreach (PointXYZ item in col)
			{
				// The index moves forward after each insert, so the inserted points keep their
				// source order. For example, inserting [A,B] at index 2 puts A at 2 and B at 3.
				Insert(index, item);
				index++;
			}
		}


		public PointXYZCollection Clone()
		{
			return Copy(new PointXYZCollection());
		}


		public PointXYZCollection Copy(PointXYZCollection col)
		{
			// The target is emptied first, so afterwards it holds only clones of this collection's
			// points.
			col.Clear();
			foreach (PointXYZ item in this)
			{
				col.Add(item.Clone());
			}
			return col;
		}
	}
}
