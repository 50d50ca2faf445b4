/*
 * Holds four inner distances of a box, with Height as top plus bottom and Width as left plus
 * right. Load and Save move the values to and from a named child section of a settings section.
 */
using Zennelia.Common;

namespace Zennelia.Printing
{
	public class Padding
	{
		public Padding()
		{
			_left = 0;
			_right = 0;
			_top = 0;
			_bottom = 0;
		}

		/// <summary>
		/// The argument order is left, right, top, bottom.
		/// </summary>
		public Padding(float left, float right, float top, float bottom)
		{
			_left = left;
			_right = right;
			_top = top;
			_bottom = bottom;
		}
		
		/// <summary>
		/// Copies the values, so later changes to either object do not affect the other.
		/// </summary>
		public Padding(Padding padding): this(padding.Left, padding.Right, 
			padding.Top, padding.Bottom)
		{
		}
		
		/// <summary>
		/// holt die Informationen aus der Einstellungsdatei
		/// </summary>
		public void Load(Common.XmlSection root, string name)
		{
			Common.XmlSection s = root.ChildSection(name);
			// If the section is missing, the current values stay. Each value is read with 0 given
			// as the default.
			if ( s != null )
			{
				_left   = s.ChildFloat("Left", 0);
				_right  = s.ChildFloat("Right", 0);
				_top    = s.ChildFloat("Top", 0);
				_bottom = s.ChildFloat("Bottom", 0);
			}
		}

		/// <summary>
		/// schreibt die Informationen in die Einstellungsdatei
		/// </summary>
		public void Save(Common.XmlSection root, string name)
		{
			Common.XmlSection s = root.AppendChildSection(name);
			s.AppendChild("Left", _left);
			s.AppendChild("Right", _right);
			s.AppendChild("Top", _top);
			s.AppendChild("Bottom", _bottom);
		}

		#region properties
		public float Left
		{
			get
			{
				return _left;
			}
			set
			{
				_left = value;
			}
		}

		public float Right
		{
			get
			{
				return _right;
			}
			set
			{
				_right = value;
			}
		}
		
		public float Top
		{
			get
			{
				return _top;
			}
			set
			{
				_top = value;
			}
		}
		
		public float Bottom
		{
			get
			{
				return _bottom;
			}
			set
			{
				_bottom = value;
			}
		}

		public float Height
		{
			get
			{
				return _top + _bottom;
			}
		}

		public float Width
		{
			get
			{
				return _left + _right;
			}
		}
		#endregion
		#region private members

		private float _left;
		private float _top;
		private float _right;
		private float _bottom;

		#endregion
	}
}
