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

		public Point ToDot(PointF mm)
		{
			return new Point((int)Math.Round(mm.X * Factor), (int)Math.Round(mm.Y * Factor));
		}

		public Size ToDot(SizeF mm)
		{
			return new Size((int)Math.Round(mm.Width * Factor), (int)Math.Round(mm.Height * Factor));
		}

		public Rectangle ToDot(RectangleF mm)
		{
			return new Rectangle(ToDot(mm.Location), ToDot(mm.Size));
		}

		public void ToMM(ref PointF dot)
		{
			dot = new PointF(dot.X / Factor, dot.Y / Factor);
		}

		public void ToMM(ref Point dot)
		{
			PointF mm = new PointF(dot.X / Factor, dot.Y / Factor);
			dot = new Point((int)Math.Round(mm.X), (int)Math.Round(mm.Y));
		}

		public RectangleF ToMM(Rectangle dot)
		{
			return new RectangleF(dot.X / Factor, dot.Y / Factor, dot.Width / Factor, dot.Height / Factor);
		}

		/// <summary>rückt einen Punkt (Bildpunkte) auf das Fangraster</summary>
		public void Snap(ref Point dot)
		{
			float step = _snapMM * Factor;
			dot = new Point((int)(Math.Round(dot.X / step) * step), (int)(Math.Round(dot.Y / step) * step));
		}

		/// <summary>rückt ein verschobenes Rechteck (Bildpunkte) auf das Raster und übernimmt die Lage in mm</summary>
		public void MoveToMM(ref Rectangle dot, ref RectangleF mm)
		{
			Point location = dot.Location;
			Snap(ref location);
			dot.Location = location;
			mm.Location = new PointF(location.X / Factor, location.Y / Factor);
		}
	}
}
