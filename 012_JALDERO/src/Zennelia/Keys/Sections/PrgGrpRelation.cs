/*
 * Holds two integers, Prg and Grp, both zero at construction and visible only inside the assembly.
 */
using Zennelia.Keys;

namespace Zennelia.Keys.Sections
{
   public class PrgGrpRelation
	{
		private int _prg;
		private int _grp;

		public PrgGrpRelation()
		{
			_prg = 0;
			_grp = 0;
		}

		internal int Prg
		{
			get { return _prg; }
			set { _prg = value; }
		}

		internal int Grp
		{
			get { return _grp; }
			set { _grp = value; }
		}
	}

}
