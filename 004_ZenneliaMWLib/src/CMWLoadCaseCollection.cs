/*
 * Keeps an ordered list of load cases, exposed to COM through IMWLoadCaseCollection and built on
 * Collection<CMWLoadCase>. Its add and insert methods return what they were given, so callers can
 * keep working with that object. Clone and Copy produce a deep copy of the list. Two internal
 * helpers fold over all the cases, giving the largest internal-force count and the sum of
 * reactions for one load-case type.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Zennelia.MWLib.Interfaces;

namespace Zennelia.MWLib
{
	#region CMWLoadCaseColllection
	/// <summary>
	/// Summary description for CMWLoadCaseCollection.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[ProgId("Zennelia.MWLib.CMWLoadCaseCollection")]
	[ComDefaultInterface(typeof(IMWLoadCaseCollection))]
	public sealed class CMWLoadCaseCollection : Collection<CMWLoadCase>, IMWLoadCaseCollection
	{
		/// <summary>
		/// Hides the base Add only to hand back the added case; storing still goes through
		/// Collection's own Add.
		/// </summary>
		public new CMWLoadCase Add(CMWLoadCase c)
		{
			base.Add(c);
			return c;
		}

		public CMWLoadCaseCollection AddRange(CMWLoadCaseCollection col)
		{
			foreach (CMWLoadCase c in col)
			{
				this.Add(c);
			}
			// Returns the argument collection, not this one.
			return col;
		}

		public new CMWLoadCase Insert(int index, CMWLoadCase c)
		{
			base.Insert(index, c);

			return c;
		}

		public CMWLoadCaseCollection InsertRange(int index, CMWLoadCaseCollection col)
		{
			foreach (CMWLoadCase c in col)
			{
				this.Insert(index, c);
				// Advancing the index keeps the incoming order: inserting A, B at 2 puts A at 2
				// and B at 3.
				index++;
			}

			return col;
		}

		public void Delete(int index)
		{
			this.RemoveAt(index);
		}
		#endregion

		#region Operationen
		public CMWLoadCaseCollection Clone()
		{
			return Copy(new CMWLoadCaseCollection());
		}

		/// <summary>
		/// Empties the target first, so its old contents are lost, then adds a clone of each case;
		/// Clone calls this with a new collection.
		/// </summary>
		public CMWLoadCaseCollection Copy(CMWLoadCaseCollection col)
		{
			col.Clear();
			foreach (CMWLoadCase c in this)
			{
				col.Add(c.Clone());
			}
			return col;
		}
		#endregion

		#region Datei
		public bool Verify(CMWErr err)
		{
			return false;
		}

		public bool AsciiWrite(string FileName)
		{
			return true;
		}

		public bool AsciiRead(string FileName)
		{
			return true;
		}
		#endregion

		#region Enumerator
		public new System.Collections.IEnumerator NewEnum()
		{
			return this.GetEnumerator();
		}
		#endregion
		/// <summary>
		/// Yields 0 for an empty collection.
		/// </summary>
		internal int GetMaxIntForcesCount()
		{
			int anz = 0;
			foreach (var item in this)
			{
				anz = Math.Max(anz, item.GetIntForcesCount());
			}

			return anz;
		}

		/// <summary>
		/// Adds Reac.R of each case whose Typ matches; two matching cases with R 3 and 5 give 8,
		/// and no match gives 0.
		/// </summary>
		internal double GetSummaryOfReaction(eMWLoadCaseType lcType)
		{
			double R = 0;

			foreach (var item in this)
			{
				if (item.Typ == lcType)
				{
					R += item.Reac.R;
				}

			}
			return R;
		}
	}
}
