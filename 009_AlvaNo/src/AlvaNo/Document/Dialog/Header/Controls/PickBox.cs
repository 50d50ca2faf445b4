/*
 * Lets the mouse move and resize the controls registered with WireControl. A left-button press
 * inside the bottom-right square of Grip pixels starts resizing; a press anywhere else starts
 * moving. Each mouse move works out the new location or corner from the press point and the bounds
 * at press time, passes it through the OnSnapToPoint handlers and applies it at once. On release,
 * OnPickBoxChanged reports the final bounds, with Moved false after a resize, but only if the
 * mouse actually moved. Enable turns picking off without unwiring the controls.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;

namespace AlvaNo.Document.Dialog.Header.Controls
{
	/// <summary>
	/// Verschieben und Ziehen der Elemente im Kopfzeileneditor mit der Maus: ein Element wird
	/// an seiner Fläche verschoben und an seiner rechten unteren Ecke in der Grösse gezogen.
	/// Jeder Punkt geht über <see cref="OnSnapToPoint"/> auf das Raster; am Ende meldet
	/// <see cref="OnPickBoxChanged"/> die neue Lage.
	/// </summary>
	public class PickBox
	{
		public class PickBoxEventArgs : EventArgs
		{
			public Rectangle Bounds;
			public bool Moved;

			public PickBoxEventArgs(Rectangle bounds, bool moved)
			{
				Bounds = bounds;
				Moved = moved;
			}
		}

		public class SnapEventArgs : EventArgs
		{
			public Point Point;

			public SnapEventArgs(Point point)
			{
				Point = point;
			}
		}

		public delegate void PickBoxChanged(object sender, PickBoxEventArgs e);
		public delegate void SnapToPoint(object sender, SnapEventArgs e);

		public event PickBoxChanged OnPickBoxChanged;
		public event SnapToPoint OnSnapToPoint;

		/// <summary>
		/// Side in pixels of the resize square at the bottom-right corner, and the smallest width
		/// and height a resize allows.
		/// </summary>
		private const int Grip = 6;

		private ArrayList _controls = new ArrayList();
		private bool _enable = true;
		private Control _control;
		private Point _start;
		private Rectangle _startBounds;
		private bool _sizing;
		private bool _changed;

		public bool Enable
		{
			get { return _enable; }
			set { _enable = value; }
		}

		/// <summary>
		/// meldet ein Element für Verschieben und Ziehen an (einmal je Element)
		/// </summary>
		public void WireControl(Control control)
		{
			// Wiring a control twice would attach its handlers twice, so repeats are ignored;
			// disposed controls drop out of the list.
			if (_controls.Contains(control))
				return;
			_controls.Add(control);
			control.MouseDown += new MouseEventHandler(Control_MouseDown);
			control.MouseMove += new MouseEventHandler(Control_MouseMove);
			control.MouseUp += new MouseEventHandler(Control_MouseUp);
			control.Disposed += delegate { _controls.Remove(control); };
		}

		/// <summary>
		/// Handlers may replace e.Point, for example with a grid point; without a handler the point
		/// is used unchanged.
		/// </summary>
		private Point Snap(Control control, Point point)
		{
			if (OnSnapToPoint == null)
				return point;
			SnapEventArgs e = new SnapEventArgs(point);
			OnSnapToPoint(control, e);
			return e.Point;
		}

		private void Control_MouseDown(object sender, MouseEventArgs e)
		{
			if (!_enable || e.Button != MouseButtons.Left)
				return;
			_control = (Control)sender;
			// The press point is taken in the parent's coordinates because the control itself
			// moves under the mouse during the drag.
			_start = _control.Parent != null ? _control.Parent.PointToClient(Control.MousePosition) : e.Location;
			_startBounds = _control.Bounds;
			_sizing = e.X >= _control.Width - Grip && e.Y >= _control.Height - Grip;
			_changed = false;
		}

		private void Control_MouseMove(object sender, MouseEventArgs e)
		{
			Control control = (Control)sender;
			// Controls other than the one being dragged only update their cursor: the resize arrow
			// over the grip area while picking is enabled, otherwise the default cursor.
			if (_control != control)
			{
				control.Cursor = _enable && e.X >= control.Width - Grip && e.Y >= control.Height - Grip
					? Cursors.SizeNWSE : Cursors.Default;
				return;
			}
			Point now = control.Parent != null ? control.Parent.PointToClient(Control.MousePosition) : e.Location;
			int dx = now.X - _start.X;
			int dy = now.Y - _start.Y;
			if (dx == 0 && dy == 0)
				return;
			if (_sizing)
			{
				// Resizing keeps the top-left corner and snaps the new bottom-right corner. For
				// bounds (10,10,50,20) dragged by (5,3), the corner (65,33) is snapped, and each
				// side stays at least Grip long.
				Point corner = Snap(control, new Point(_startBounds.Right + dx, _startBounds.Bottom + dy));
				control.Size = new Size(Math.Max(corner.X - _startBounds.X, Grip), Math.Max(corner.Y - _startBounds.Y, Grip));
			}
			else
				control.Location = Snap(control, new Point(_startBounds.X + dx, _startBounds.Y + dy));
			_changed = true;
		}

		private void Control_MouseUp(object sender, MouseEventArgs e)
		{
			// The drag state is cleared first, so a click without movement ends the drag and
			// reports nothing.
			Control control = _control;
			_control = null;
			if (control == null || !_changed)
				return;
			if (OnPickBoxChanged != null)
				OnPickBoxChanged(control, new PickBoxEventArgs(control.Bounds, !_sizing));
			control.Invalidate();
		}
	}
}
