/*
 * Chooses which edges of a rectangle get a line and keeps width and colour in one GDI+ Pen, which
 * Render draws with and RenderItem also reads directly. When all four side flags are set, Render
 * draws a single rectangle; otherwise it draws one line per set side. Load and Save map the side
 * flags, width and colour to child entries of an XmlSection.
 */
using System;
using System.Drawing;
using Zennelia.Common;

namespace Zennelia.Printing
{
	/// <summary>
	/// Rand eines Objekts: die Seiten, die gezeichnet werden, mit Breite (mm) und Farbe.
	/// Frame ist ein Rand an allen vier Seiten.
	/// </summary>
	public class Border : ICloneable
	{
		private const EnumBorderSide AllSides = EnumBorderSide.Left | EnumBorderSide.Top | EnumBorderSide.Right | EnumBorderSide.Bottom;

		private EnumBorderSide _side;
		internal Pen _pen;

		public Border()
			: this(false)
		{
		}

		/// <summary>
		/// The default border is black and 0.2 wide; without frame it has no sides, so Empty is
		/// true.
		/// </summary>
		public Border(bool frame)
			: this(frame ? AllSides : EnumBorderSide.None, 0.2F, Color.Black)
		{
		}

		/// <summary>
		/// Builds a new Pen from the source's width and colour, so the copy's Width and Color
		/// change independently of the original.
		/// </summary>
		public Border(Border border)
			: this(border._side, border.Width, border.Color)
		{
		}

		public Border(EnumBorderSide side, float width, Color color)
		{
			_side = side;
			_pen = new Pen(color, width);
		}

		public EnumBorderSide Side
		{
			get { return _side; }
			set { _side = value; }
		}

		public float Width
		{
			get { return _pen.Width; }
			set { _pen.Width = value; }
		}

		public Color Color
		{
			get { return _pen.Color; }
			set { _pen.Color = value; }
		}

		public bool Empty
		{
			get { return _side == EnumBorderSide.None; }
		}

		/// <summary>
		/// Rand an allen vier Seiten; false nimmt einen solchen Rahmen weg.
		/// </summary>
		public bool Frame
		{
			get { return _side == AllSides; }
			set
			{
				// Setting false clears the sides only when all four are set; a partial choice such
				// as Top|Left is kept.
				if (value)
					_side = AllSides;
				else if (Frame)
					_side = EnumBorderSide.None;
			}
		}

		public void Render(RectangleF rect, Graphics graphics)
		{
			Render(rect.X, rect.Y, rect.Width, rect.Height, graphics);
		}

		public void Render(float x, float y, float width, float height, Graphics graphics)
		{
			if (Frame)
			{
				graphics.DrawRectangle(_pen, x, y, width, height);
				return;
			}
			// Corners run clockwise from top-left, and sides[i] spans corner i to corner i+1, so
			// Left closes the loop from bottom-left back to top-left.
			PointF[] corners = { new PointF(x, y), new PointF(x + width, y), new PointF(x + width, y + height), new PointF(x, y + height) };
			EnumBorderSide[] sides = { EnumBorderSide.Top, EnumBorderSide.Right, EnumBorderSide.Bottom, EnumBorderSide.Left };
			// A side is drawn only if every bit of its flag is set in _side.
			for (int i = 0; i < 4; i++)
				if ((_side & sides[i]) == sides[i])
					graphics.DrawLine(_pen, corners[i], corners[(i + 1) % 4]);
		}

		public void Load(XmlSection root, string name)
		{
			XmlSection s = root.ChildSection(name);
			// A missing section leaves the border unchanged; otherwise the Pen is replaced, and
			// Side falls back to 0 and Width to 0.2 when absent.
			if (s != null)
			{
				_side = (EnumBorderSide)s.ChildInt("Side", 0);
				_pen = new Pen(s.ChildColor("Color"), s.ChildFloat("Width", 0.2F));
			}
		}

		public void Save(XmlSection root, string name)
		{
			XmlSection s = root.AppendChildSection(name);
			s.AppendChild("Side", (int)_side);
			s.AppendChild("Width", Width);
			s.AppendChild("Color", Color);
		}

		public object Clone()
		{
			return new Border(this);
		}

		public override bool Equals(object obj)
		{
			Border border = obj as Border;
			// Colours are compared by ARGB value, so a named colour and the same colour built from
			// numbers count as equal.
			return border != null && border._side == _side && border.Width == Width && border.Color.ToArgb() == Color.ToArgb();
		}

		public override int GetHashCode()
		{
			// Width is not hashed; borders that differ only in width share a hash, and Equals
			// still tells them apart.
			return (int)_side ^ Color.ToArgb();
		}
	}
}
