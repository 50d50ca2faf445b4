/*
 * Keeps a model's superposition entries as an ordered COM-visible list with add, insert, delete,
 * clone and checking, plus a test whether a design type is in use.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;

using Zennelia.MWLib;
using Zennelia.MWLib.Interfaces;

namespace Zennelia.MWLib
{
	[ClassInterface(ClassInterfaceType.None)]
	[ProgId("Zennelia.MWLib.CMWSuperPositionCollection")]
	public sealed class CMWSuperPositionCollection: System.Collections.ObjectModel.Collection<CMWSuperPosition>, IMWSuperPositionCollection
	{
		#region Methoden

		public CMWSuperPosition Add(CMWSuperPosition sp)
		{
			base.Add(sp);
			return sp;
		}

		/// <summary>
		/// Returns the passed col, not this collection; the entries are shared between both, not
		/// cloned.
		/// </summary>
		public CMWSuperPositionCollection AddRange(CMWSuperPositionCollection col)
		{
			foreach (CMWSuperPosition sp in col)
			{
				this.Add(sp);
			}
			return col;
		}
		
		public CMWSuperPosition Insert(int index, CMWSuperPosition l)
		{
			base.Insert(index, l);
			return l;
		}

		public CMWSuperPositionCollection InsertRange(int index, CMWSuperPositionCollection col)
		{
			foreach (CMWSuperPosition sp in col)
			{
				this.Insert(index, sp);
				index += 1;
			}
			return col;
		}

		public void Delete(int index)
		{
			this.RemoveAt(index);
		}

		public CMWSuperPositionCollection Clone()
		{
			return this.Copy(new CMWSuperPositionCollection());
		}

		public CMWSuperPositionCollection Copy(CMWSuperPositionCollection col)
		{
			col.Clear();
			foreach (CMWSuperPosition sp in this)
			{
				col.Add(sp.Clone());
			}
			return col;
		}

		/// <summary>
		/// Passes err to each entry in turn and stops at the first that fails, so later entries are
		/// not checked.
		/// </summary>
		public bool Verify(CMWErr err)
		{
			foreach (CMWSuperPosition sp in this)
				if (!sp.Verify(err))
					return false;
			return true;
		}

		public bool AsciiWrite(System.String FileName)
		{
			return true;
		}

		public bool AsciiRead(System.String FileName)
		{
			return true;
		}

		/// <summary>
		/// True only if some entry has the given Design and also has IsUsed set; an empty
		/// collection gives false.
		/// </summary>
		public bool IsUsed(eMWDesignType Design)
		{
			foreach (CMWSuperPosition sp in this)
				if (sp.Design == Design && sp.IsUsed)
					return true;
			return false;
		}

		public IEnumerator NewEnum()
		{
			return this.GetEnumerator();
		}

		#endregion
	}
}
