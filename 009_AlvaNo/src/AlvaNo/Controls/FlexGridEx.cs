/*
 * Extends C1FlexGrid with separate context menus for the header row and the body, a drag start,
 * and saving and loading of column widths to an XmlSection. A 500 ms one-shot timer shares
 * _timerRow and _args among BeforeMouseDown, AfterRowColChange, KeyDown and the tick. It delays
 * moving the cursor after a click inside a multi-row selection and defers AfterRowChange during
 * arrow-key navigation, so only the last change raises the event. AdjustColumns stretches one
 * column by the change in scrollable width whenever the grid resizes.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

using Zennelia.Common;
using Zennelia.Controls;
using Zennelia.Components;

using C1.Win.C1Command;
using C1.Win.C1FlexGrid;

namespace AlvaNo.Controls
{
	/// <summary>
	/// BeforeBeginDrag handlers set DataObject, and may clear StartDrag, to decide whether the grid
	/// calls DoDragDrop; the grid reuses one instance and clears DataObject after every move.
	/// </summary>
	public class DragEventArgs : System.EventArgs
	{
		public bool						StartDrag;
		public System.Windows.Forms.DataObject	DataObject;

		public DragEventArgs(bool startDrag)
		{
			StartDrag = startDrag;
			DataObject = null;
		}
	}

	public class FlexGridEx : 
		C1.Win.C1FlexGrid.C1FlexGrid,
		Zennelia.Components.IPersistent
	{
		public delegate void ContextHead(object sender, System.EventArgs e);
		public delegate void ContextRows(object sender, System.EventArgs e);
		public delegate void RowChange(object sender, RangeEventArgs e);
		public delegate void BeginDrag(object sender, DragEventArgs e);
		public delegate void DeleteKeyHandler(object sender, System.EventArgs e);

		#region Ereignisse
		[Description("Wird beim Rechtsklick auf die Kopfzeile ausgelöst.")]
		public event ContextHead BeforeContextHead;
		[Description("Wird beim Rechtsklick auf eine Tabellenzeile ausgelöst.")]
		public event ContextRows BeforeContextRows;
		[Description("Wird beim Wechseln einer Zeile ausgelöst.")]
		public event RowChange AfterRowChange;
		[Description("Wird beim Begin des Dragmodes ausgelöst.")]
		public event BeginDrag BeforeBeginDrag;
		[Description("Wird beim Drücken der DEL-Taste ausgelöst.")]
		public event DeleteKeyHandler DeleteKey;
		#endregion

		#region Felder
		private C1ContextMenu _contextHead;
		private C1ContextMenu _contextRows;
		private System.Windows.Forms.Timer _timer;
		/// <summary>
		/// RangeEventArgs held back while the timer runs and passed to AfterRowChange on the tick;
		/// it is null when the tick follows a click or key with no row change.
		/// </summary>
		private RangeEventArgs _args;
		private System.ComponentModel.IContainer components;
		/// <summary>
		/// Becomes true once every column's positive width has been copied into its UserData.
		/// </summary>
		private bool _savedSize;
		private bool _autoAdjust;
		private bool _drag;
		private int _dragRow;
		private Point _dragPosition;
		private int _adjustRow;
		private int _timerRow;
		/// <summary>
		/// Scrollable width last applied by AdjustColumns; -1 means not yet known.
		/// </summary>
		private int _lastWidth;
		private DragEventArgs _dragEvent;
		#endregion

		#region Konstruktor
		public FlexGridEx()
		{
			_drag = false;
			_dragRow = -1;
			_dragPosition = new Point(0,0);
			_savedSize = false;
			_lastWidth = -1;

			_autoAdjust = false;
			_adjustRow = -1;

			_timerRow = -1;

			InitializeComponent();

			// Initialize our event handlers.
			this.MouseMove	+= new System.Windows.Forms.MouseEventHandler(this.FlexGridEx_MouseMove);

			(this as System.ComponentModel.ISupportInitialize).EndInit();

			// A single args object is reused for every mouse move.
			_dragEvent = new DragEventArgs(false);

			_args = null;
		}
		#endregion

		#region IDisposable Members

		protected override void Dispose( bool disposing )
		{
			// Clean up any resources being used.
			base.Dispose( disposing );
		}

		#endregion

		#region Eigenschaften
		[Category("Grid"), Description("Spalte die angepasst werden soll")]
		public int AdjustRow
		{
			get
			{
				return _adjustRow;
			}
			set
			{
				_adjustRow = value;
			}
		}

		[Category("Grid"),Description("Automatisch die Grösse der Zeile AdustRow anpassen")]
		public bool AutoAdjust
		{
			get
			{
				return _autoAdjust;
			}
			set
			{
				_autoAdjust = value;
			}
		}
		#endregion

		#region Eigenschaften für Windowscontrols
		[Category("Grid"), Description("Kontextmenü für Tabellenkopf")]
		public C1ContextMenu ContextMenuHead
		{
			get
			{
				return _contextHead; 
			}
			set
			{
				_contextHead = value; 
			}
		}

		[Category("Grid"), Description("Kontextmenü für Tabellenkörper")]
		public C1ContextMenu ContextMenuRows
		{
			get
			{
				return _contextRows; 
			}
			set
			{
				_contextRows = value; 
			}
		}
		#endregion

		/// <summary>
		/// Row outlined by OnPaint during a drag; only values above 0 are drawn, and Invalidate
		/// forces the repaint.
		/// </summary>
		public int DragRow
		{
			set
			{
				_dragRow = value;
				Invalidate();
			}
		}
		#region Windows Form Designer generated code
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this._timer = new System.Windows.Forms.Timer(this.components);
			(this as System.ComponentModel.ISupportInitialize).BeginInit();

			// build _timer
			_timer.Interval = 500;
			_timer.Tick += new System.EventHandler(this._timer_Tick);

			this.Rows.DefaultSize = 17;
			this.MouseUp += new System.Windows.Forms.MouseEventHandler(this.FlexGridEx_MouseUp);
			this.DragLeave += new System.EventHandler(this.FlexGridEx_DragLeave);
			this.BeforeMouseDown += new C1.Win.C1FlexGrid.BeforeMouseDownEventHandler(this.FlexGridEx_BeforeMouseDown);
			this.AfterRowColChange += new C1.Win.C1FlexGrid.RangeEventHandler(this.FlexGridEx_AfterRowColChange);
			this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.FlexGridEx_KeyDown);

			(this as System.ComponentModel.ISupportInitialize).EndInit();
		}
		#endregion

		/// <summary>
		/// _adjustRow is used as a column index here. On the first run _lastWidth becomes the right
		/// edge of the last column. Example: last column ends at 400 and the scrollable width is
		/// 450, so shift is 50; a column spanning 100–200 becomes 150 wide and _lastWidth becomes
		/// 450. If shrinking would leave a width of 0 or less, nothing changes and _lastWidth is
		/// kept, so the shrink carries over to the next call.
		/// </summary>
		public void AdjustColumns()
		{
			int w;
			int shift;
			Rectangle r;
			Column column;

			r = this.ScrollableRectangle;
			w = r.Width;

			if ( _lastWidth != w && _autoAdjust && _adjustRow >= 0 && _adjustRow < this.Cols.Count )
			{
				if ( _lastWidth < 0 && this.Cols.Count > 0 )
				{
					_lastWidth = this.Cols[this.Cols.Count - 1].Right;
				}

				if ( _lastWidth > 0 ) 
				{
					shift = w - _lastWidth;
					column = this.Cols[_adjustRow];

					if ( column.Right + shift > column.Left )
					{
						column.Width = column.Right + shift - column.Left;
						_lastWidth = w;
					}
				}
			}
		}
		#region Eventhandler
		/// <summary>
		/// Widths are captured into UserData only when every column has a positive width; otherwise
		/// the flag is reset and the capture is retried on the next resize.
		/// </summary>
		protected override void OnResize(System.EventArgs e)
		{
			if ( _savedSize == false )
			{
				_savedSize = true;
				for ( int i = 0; i < this.Cols.Count; ++i ) 
				{
					Column c = this.Cols[i];
					if ( c.Width > 0 ) 
					{
						c.UserData = c.Width;
					}
					else 
					{
						_savedSize = false;
						break;
					}
				}
			}

			base.OnResize(e);
			AdjustColumns();
		}

		protected override void OnKeyDown(System.Windows.Forms.KeyEventArgs e )
		{
			base.OnKeyDown(e);
		}

		/// <summary>
		/// True only when more than one row is selected, Ctrl is not held, and row is one of the
		/// selected rows.
		/// </summary>
		private bool CheckRowMultiselect(int row)
		{
			int selectedRows = this.Rows.Selected.Count;
			if ( selectedRows > 1 && (Control.ModifierKeys & Keys.Control) != Keys.Control)
			{
				for ( int i = 0; i < selectedRows; ++i ) 
				{
					int rowIndex = this.Rows.Selected[i].Index;
					if (row == rowIndex)
					{
						return true;
					}
				}
			}
			return false;
		}
		#region Ereignishandler
		/// <summary>
		/// The equality tests mean only a lone left or right button counts. A move over a cell
		/// stops the pending timer and raises BeforeBeginDrag only beyond 2 px from the mouse-down
		/// point in either axis. Example: down at (10,10), a move to (12,10) gives delta 2 and no
		/// event, while (13,10) raises it.
		/// </summary>
		private void FlexGridEx_MouseMove(object sender, MouseEventArgs e )
		{
			bool	leftButton = (MouseButtons == MouseButtons.Left);
			bool	rightButton = (MouseButtons == MouseButtons.Right);

			if ( leftButton || rightButton ) 
			{
				System.Windows.Forms.DragDropEffects	effect = DragDropEffects.Copy | DragDropEffects.Move;

				C1.Win.C1FlexGrid.C1FlexGrid g = sender as C1.Win.C1FlexGrid.C1FlexGrid;

				if (g.HitTest(e.X, e.Y).Type == HitTestTypeEnum.Cell)
				{
					_timer.Stop();
					_dragEvent.StartDrag = true;

					int deltaX	= e.X - _dragPosition.X;
					int deltaY	= e.Y - _dragPosition.Y;

					if ( BeforeBeginDrag != null )
					{
						if ( deltaX > 2 || deltaX < -2 || deltaY > 2 || deltaY < -2 )
						{
							BeforeBeginDrag(this,_dragEvent);
						}
					}

					if ( _dragEvent.StartDrag && _dragEvent.DataObject != null )
					{
						g.DoDragDrop(_dragEvent.DataObject,effect);
					}
					_dragEvent.DataObject = null;
				}
			}
		}

		/// <summary>
		/// Records the origin for the drag threshold used in FlexGridEx_MouseMove.
		/// </summary>
		protected override void OnMouseDown(MouseEventArgs e)
		{
			_dragPosition.X = e.X;
			_dragPosition.Y = e.Y;
			base.OnMouseDown(e);
		}
		#endregion
		/// <summary>
		/// A click on a row inside the multi-selection is cancelled so the selection survives for
		/// dragging. With the left button, the timer moves the cursor to that row later unless a
		/// mouse move over a cell stops the timer first.
		/// </summary>
		private void FlexGridEx_BeforeMouseDown(object sender, C1.Win.C1FlexGrid.BeforeMouseDownEventArgs e)
		{
			C1.Win.C1FlexGrid.HitTestInfo info = this.HitTest(e.X,e.Y);
			if (CheckRowMultiselect(info.Row))
			{
				e.Cancel = true;
				if ( e.Button == MouseButtons.Left )
				{
					_timerRow = info.Row;
					_timer.Start();
				}
			}
		}

		/// <summary>
		/// One-shot: rows above 0 become current, since row 0 is handled as the header.
		/// AfterRowChange then fires with the held args, which may be null.
		/// </summary>
		private void _timer_Tick(object sender, System.EventArgs e)
		{
			_timer.Stop();

			if ( _timerRow > 0 )
			{
				Row = _timerRow;
			}
			_timerRow = -1;

			if ( AfterRowChange != null )
			{
				AfterRowChange(this,_args);
			}
			_args = null;
		}

		/// <summary>
		/// A right click on row 0 opens the header menu; any other row first becomes current unless
		/// it is part of the multi-selection. Each Before event is raised ahead of the menu so
		/// handlers can prepare its items.
		/// </summary>
		private void FlexGridEx_MouseUp(object sender, MouseEventArgs e)
		{
			if ( e.Button == MouseButtons.Right )
			{
				C1.Win.C1FlexGrid.HitTestInfo info = this.HitTest(e.X,e.Y);
				if (info.Row == 0)
				{
					if ( BeforeContextHead != null )
					{
						BeforeContextHead(this,EventArgs.Empty);
					}
					if ( _contextHead != null )
					{
						_contextHead.ShowContextMenu(this,this.PointToClient(Control.MousePosition));
					}
				}
				else
				{
					if (CheckRowMultiselect(info.Row) == false)
					{
						this.Row = info.Row;
					}

					if ( BeforeContextRows != null )
					{
						BeforeContextRows(this,EventArgs.Empty);
					}
					if ( _contextRows != null )
					{
						_contextRows.ShowContextMenu(this,this.PointToClient(Control.MousePosition));
					}
				}
			}
		}

		public event Zennelia.Components.LayoutStateDelegate LayoutState;

		/// <summary>
		/// Load restores widths only when the grid has columns and the section holds ColumnHeader,
		/// then reads LastWidth with the current value as the default and resets _savedSize so the
		/// next resize re-captures widths. Save clears the section first. LayoutState is raised for
		/// every action.
		/// </summary>
		public void OnLayoutState(Zennelia.Common.XmlSection section, EnumStateAction action)
		{
			if ( action == EnumStateAction.LoadState )
			{
				if ( this.Cols.Count > 0 && LoadColumnHeader(this,section) )
				{
					_lastWidth = section.ChildInt("LastWidth",_lastWidth);
					_savedSize = false;
				}
			}
			else if ( action == Zennelia.Components.EnumStateAction.SaveState )
			{
				section.RemoveAll();
				if ( this.Cols.Count > 0 )
				{
					SaveColumnHeader(this,section);
					section.AppendChild("LastWidth",_lastWidth);
				}
			}

			if (LayoutState != null)
			{
				LayoutState(this, new Zennelia.Components.LayoutEventArgs(section, action));
			}
		}

		/// <summary>
		/// Example: widths 20, 100 and 50 are written as "20 100 50 ", with a trailing space.
		/// </summary>
		public static void SaveColumnHeader(
			C1.Win.C1FlexGrid.C1FlexGrid grid, 
			Zennelia.Common.XmlSection section)
		{
			System.Text.StringBuilder data = new System.Text.StringBuilder();
			for ( int col = 0; col < grid.Cols.Count; ++col )
			{
				data.Append(grid.Cols[col].Width.ToString());
				data.Append(' ');
			}

			section.AppendChild("ColumnHeader",data);
		}

		/// <summary>
		/// "20 100 50 " splits into four parts, and the empty last part fails TryParse. Only
		/// min(parts, columns) entries are applied, and unparsable ones keep the current width. The
		/// method returns false only when ColumnHeader is missing.
		/// </summary>
		public static bool LoadColumnHeader(
			C1.Win.C1FlexGrid.C1FlexGrid grid, 
			Zennelia.Common.XmlSection section)
		{
			bool ok = true;
			string data = section.ChildString("ColumnHeader");
			if ( data != null )
			{
				string[] values = data.Split(' ');
				int count = values.Length>grid.Cols.Count?grid.Cols.Count:values.Length;
				for ( int col = 0; col < count; ++col )
				{
					int width;
					if ( int.TryParse(values[col], out width) )
					{
						grid.Cols[col].Width = width;
					}
				}
			}
			else
			{
				ok = false;
			}

			return ok;
		}

		/// <summary>
		/// While the timer runs it is restarted and the args stored, so a burst of changes within
		/// 500 ms raises AfterRowChange once, on the tick; otherwise the event fires at once.
		/// </summary>
		private void FlexGridEx_AfterRowColChange(object sender, C1.Win.C1FlexGrid.RangeEventArgs e)
		{
			if (_timer.Enabled) 
			{
				_timer.Stop();
				_timer.Start();
				_args = e;
			}
			else 
			{
				if ( this.AfterRowChange != null ) 
				{
					this.AfterRowChange(this,e);
				}
			}
		}

		/// <summary>
		/// KeyData equality excludes modified keys, so Shift+Down does not match. Delete stops any
		/// pending tick before raising DeleteKey; Up and Down start the timer so the row change
		/// that follows is deferred.
		/// </summary>
		private void FlexGridEx_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			if (e.KeyData == Keys.Delete)
			{
				if ( DeleteKey != null )
				{
					_timer.Stop();
					DeleteKey(this,EventArgs.Empty);
				}
			}
			else if ( e.KeyData == Keys.Up || e.KeyData == Keys.Down )
			{
				_timer.Stop();
				_timer.Start();
			}
		}

		/// <summary>
		/// Clears the drag outline when the drag leaves the grid.
		/// </summary>
		private void FlexGridEx_DragLeave(object sender, System.EventArgs e)
		{
			_dragRow = -1;
			Invalidate();
		}

		/// <summary>
		/// The outline runs from the control's Left to the right edge of the RightCol cell in row
		/// _dragRow.
		/// </summary>
		protected override void OnPaint(System.Windows.Forms.PaintEventArgs e)
		{
			base.OnPaint (e);
			if ( _dragRow > 0 )
			{
				Rectangle rcA = this.GetCellRect(_dragRow,this.RightCol);
				Rectangle rcB = new Rectangle(this.Left,rcA.Y,rcA.Right-this.Left,rcA.Height);

				ControlPaint.DrawFocusRectangle(e.Graphics,rcB);
			}
		}
		#endregion
	}
}
