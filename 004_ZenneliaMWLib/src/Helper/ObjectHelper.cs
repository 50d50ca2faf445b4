/*
 * Pairs an arbitrary object tag with an integer index. Its text form is the tag's own text.
 */
using System;

namespace Zennelia.MWLib.Helper
{
	/// <summary>
	/// Description of ObjectHelper.
	/// </summary>
	internal class ObjectHelper
	{
		private object m_Tag;
		private int m_Index;
		
		public ObjectHelper()
		{
		}
		
		/// <summary>
		/// The shorter constructors chain here, defaulting Index to 0 or Tag to null.
		/// </summary>
		public ObjectHelper(object Tag, int Index) : this()
		{
			m_Tag = Tag;
			m_Index = Index;
		}
		
		public ObjectHelper(object Tag) : this(Tag, 0)
		{
		}
		
		public ObjectHelper(int Index) : this(null, Index)
		{
		}
		
		
		#region Properties
		
		public object Tag
		{
			get { return m_Tag; }
			set { m_Tag = value; }
		}
		
		public int Index
		{
			get { return m_Index; }
			set { m_Index = value; }
		}
		
		#endregion
		
		public override string ToString()
		{
			return m_Tag.ToString();
		}
	}
}
