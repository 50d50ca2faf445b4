/*
 * Lets the user pick any combination of the four sides of a border with four check boxes, and
 * reports them as one EnumBorderSide flag value. Toggling a box raises BorderChanged. Assigning
 * BorderSide writes all four boxes under a flag that keeps those writes from raising the event.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Zennelia.Common;

namespace Zennelia.Controls
{
	/// <summary>
	/// Wahl der Ränder (links, oben, rechts, unten) eines Rahmens
	/// </summary>
	public class BorderControl : UserControl
	{
		public delegate void ChangedBorder(object sender, EventArgs e);
		public event ChangedBorder BorderChanged;

		private CheckBox _checkLeft;
		private CheckBox _checkTop;
		private CheckBox _checkRight;
		private CheckBox _checkBottom;
		/// <summary>
		/// True only while the BorderSide setter writes the boxes, so that changes made by code do
		/// not raise BorderChanged.
		/// </summary>
		private bool _setting;

		public BorderControl()
		{
			_checkLeft = NewCheck("Links", 0, 0);
			_checkTop = NewCheck("Oben", 80, 0);
			_checkRight = NewCheck("Rechts", 0, 24);
			_checkBottom = NewCheck("Unten", 80, 24);
			this.Size = new Size(160, 48);
		}

		/// <summary>
		/// Creates one 78×22 box at (x, y), adds it to this control and links its CheckedChanged to
		/// BorderChanged. The four positions used by the constructor form a two-by-two grid inside
		/// the 160×48 control.
		/// </summary>
		private CheckBox NewCheck(string text, int x, int y)
		{
			CheckBox check = new CheckBox();
			check.Text = text;
			check.SetBounds(x, y, 78, 22);
			check.CheckedChanged += delegate
			{
				if (!_setting && BorderChanged != null) BorderChanged(this, EventArgs.Empty);
			};
			this.Controls.Add(check);
			return check;
		}

		public EnumBorderSide BorderSide
		{
			get
			{
				// Example: with Left and Bottom checked this returns Left | Bottom, and with no
				// box checked it returns None.
				EnumBorderSide side = EnumBorderSide.None;
				if (_checkLeft.Checked) side |= EnumBorderSide.Left;
				if (_checkTop.Checked) side |= EnumBorderSide.Top;
				if (_checkRight.Checked) side |= EnumBorderSide.Right;
				if (_checkBottom.Checked) side |= EnumBorderSide.Bottom;
				return side;
			}
			set
			{
				_setting = true;
				_checkLeft.Checked = (value & EnumBorderSide.Left) != 0;
				_checkTop.Checked = (value & EnumBorderSide.Top) != 0;
				_checkRight.Checked = (value & EnumBorderSide.Right) != 0;
				_checkBottom.Checked = (value & EnumBorderSide.Bottom) != 0;
				_setting = false;
			}
		}
	}
}
