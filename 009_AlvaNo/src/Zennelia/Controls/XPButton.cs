/*
 * Extends Button with a shape, a style and an image offset. BtnShape and AdjustImageLocation are
 * kept in fields, and setting AdjustImageLocation repaints the button.
 */
using System.Drawing;
using System.Windows.Forms;

namespace Zennelia.Controls
{
	/// <summary>
	/// Schaltfläche mit wählbarer Form und Darstellung
	/// </summary>
	public class XPButton : Button
	{
		public enum EnumBtnShape
		{
			Standard,
			Rectangle,
			Ellipse
		}

		public enum EnumXPStyle
		{
			Default,
			Standard,
			ThreeD,
			Flat
		}

		private EnumBtnShape _shape = EnumBtnShape.Standard;
		private EnumXPStyle _style = EnumXPStyle.Default;
		private Point _adjustImageLocation = Point.Empty;

		public EnumBtnShape BtnShape
		{
			get { return _shape; }
			set { _shape = value; }
		}

		public EnumXPStyle BtnStyle
		{
			get { return _style; }
			set
			{
				_style = value;
				// Flat maps to FlatStyle.Flat and ThreeD to Standard; Default and Standard both
				// map to System.
				FlatStyle = value == EnumXPStyle.Flat ? FlatStyle.Flat : (value == EnumXPStyle.ThreeD ? FlatStyle.Standard : FlatStyle.System);
			}
		}

		/// <summary>Verschiebung des Bildes gegenüber seiner Ausrichtung</summary>
		public Point AdjustImageLocation
		{
			get { return _adjustImageLocation; }
			set { _adjustImageLocation = value; Invalidate(); }
		}
	}
}
