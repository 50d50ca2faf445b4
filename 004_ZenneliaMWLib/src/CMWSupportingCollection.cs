/*
 * Keeps a list of CMWSupporting items whose add and insert methods return what was added. It
 * offers range variants and a Copy that fills a target list with clones of each item.
 */
using System.Collections.ObjectModel;

namespace Zennelia.MWLib
{
	internal sealed class CMWSupportingCollection
		: Collection<CMWSupporting>
	{
		public CMWSupporting Add(CMWSupporting c)
		{
			base.Add(c);
			return c;
		}

		/// <summary>
		/// Returns the argument, not this list.
		/// </summary>
		public CMWSupportingCollection AddRange(CMWSupportingCollection col)
		{
			foreach (CMWSupporting s in col)
			{
				this.Add(s);
			}
			return col;
		}

		public CMWSupporting Insert(int index, CMWSupporting c)
		{
			base.Insert(index, c);
			return c;
		}

		/// <summary>
		/// The index moves with each insert so the items keep their order: inserting A and B at 2
		/// puts A at 2 and B at 3.
		/// </summary>
		public CMWSupportingCollection InsertRange(int index, CMWSupportingCollection col)
		{
			foreach (CMWSupporting s in col)
			{
				Insert(index, s);
				index++;
			}
			return col;
		}

		public void Delete(int index)
		{
			RemoveAt(index);
		
		}
		public CMWSupportingCollection Clone()
		{
			return Copy(new CMWSupportingCollection());
		}

		/// <summary>
		/// Clears col first, so its old content is lost before the clones are added.
		/// </summary>
		public CMWSupportingCollection Copy(CMWSupportingCollection col)
		{
			col.Clear();
			foreach (CMWSupporting s in this)
			{
				col.Add(s.Clone());
			}
			return col;
		}

		public bool Verify(CMWErr err)
		{
			bool ret = false;
			return ret;
		}

		public bool AsciiWrite(string FileName)
		{
			return true;
		}
		
		
		public bool AsciiRead(string FileName)
		{
			return true;
		}
	}
}
