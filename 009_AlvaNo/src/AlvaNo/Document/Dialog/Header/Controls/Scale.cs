using System;
using System.Drawing;

namespace AlvaNo.Document.Dialog.Header.Controls
{
	/// <summary>
	/// Umrechnung zwischen Millimetern der Kopfzeile und Bildpunkten des Editors
	/// (mit Zoom und einem Fangraster von 1 mm).
	/// </summary>
	public class Scale
	{
		private float _dotsPerMM;
		private float _zoomFactor = 1f;
		private float _snapMM = 1f;

		public Scale(Graphics g)
		{
			_dotsPerMM = g.DpiX / 25.4f;
		}

		public float ZoomFactor
		{
			get { return _zoomFactor; }
			set { _zoomFactor = value; }
		}

		private float Factor
		{
			get { return _dotsPerMM * _zoomFactor; }
		}

		public Point ToDot(Point mm)
		{
			return new Point((int)Math.Round(mm.X * Factor), (int)Math.Round(mm.Y * Factor));
		}

		public Size ToDot(Size mm)
		{
			return new Size((int)Math.Round(mm.Width * Factor), (int)Math.Round(mm.Height * Factor));
		}

		public Rectangle ToDot(Rectangle mm)
		{
			return new Rectangle(ToDot(mm.Location), ToDot(mm.Size));
		}

		public void ToMM(ref Point dot)
		{
			dot = new Point((int)Math.Round(dot.X / Factor), (int)Math.Round(dot.Y / Factor));
		}

		public Rectangle ToMM(Rectangle dot)
		{
			Point location = dot.Location;
			Point corner = new Point(dot.Right, dot.Bottom);
			ToMM(ref location);
			ToMM(ref corner);
			return Rectangle.FromLTRB(location.X, location.Y, corner.X, corner.Y);
		}

		/// <summary>rückt einen Punkt (Bildpunkte) auf das Fangraster</summary>
		public void Snap(ref Point dot)
		{
			float step = _snapMM * Factor;
			dot = new Point((int)(Math.Round(dot.X / step) * step), (int)(Math.Round(dot.Y / step) * step));
		}

		/// <summary>rückt ein verschobenes Rechteck (Bildpunkte) auf das Raster und übernimmt die Lage in mm</summary>
		public void MoveToMM(ref Rectangle dot, ref Rectangle mm)
		{
			Point location = dot.Location;
			Snap(ref location);
			dot.Location = location;
			ToMM(ref location);
			mm.Location = location;
		}
	}
}
