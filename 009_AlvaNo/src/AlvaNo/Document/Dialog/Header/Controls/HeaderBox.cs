/*
 * Draws one picture or frame element of the page header in the editor, at a position converted
 * from millimetres to pixels by the shared Scale. While it exists the control is registered in the
 * BoxItem's _control field, and Dispose clears that field; PropertyChanged moves, resizes or
 * repaints it.
 */
using System.Drawing;
using System.Windows.Forms;

using AlvaNo.Document.Page.HeaderEntity;

namespace AlvaNo.Document.Dialog.Header.Controls
{
	/// <summary>
	/// Darstellung eines Bild-/Rahmenelements der Kopfzeile im Editor
	/// </summary>
	public class HeaderBox : Control, IPropertyChanged
	{
		private BoxItem _boxItem;
		private Scale _scale;

		public HeaderBox(BoxItem boxItem, Scale scale)
		{
			_boxItem = boxItem;
			_scale = scale;
			SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
			BackColor = SystemColors.ControlLight;
			Bounds = _scale.ToDot(_boxItem.Bounds);
			_boxItem._control = this;
		}

		protected override void Dispose(bool disposing)
		{
			base.Dispose(disposing);
			_boxItem._control = null;
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			if (_boxItem.Bitmap != null)
				e.Graphics.DrawImage(_boxItem.Bitmap, new Rectangle(1, 1, Width - 2, Height - 2));
			Util.PaintBorder(e.Graphics, ClientRectangle, _boxItem.Border, Focused);
		}

		public void PropertyChanged(string propertyName)
		{
			if (propertyName == "Location" || propertyName == "Size")
				Bounds = _scale.ToDot(_boxItem.Bounds);
			Invalidate();
		}
	}
}
