/*
 * Extends the C1 FlexGrid with delayed row-change notification, drag start detection, right-click
 * menus for the header and body, resize adjustment of one column, and saving and restoring of its
 * layout. Clicking a row that is already part of a multi-row selection cancels the grid's own
 * mouse-down and starts a 500 ms timer. Moving the mouse with a button held over a cell stops that
 * timer and may start a drag; otherwise the tick moves the cursor row and raises AfterRowChange.
 * Row changes that occur while the timer runs are held and reported by the tick.
 */
using System;
using System.Runtime.CompilerServices;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Text;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using C1.Win.C1FlexGrid.Util;
using Zennelia.Components;
using Zennelia.Common;
using Zennelia.UI.Events;

namespace Zennelia.UI.Controls
{
  /// <summary>
  /// An enhanced FlexGrid Control.
  /// </summary>
  public class FlexGridEx : C1FlexGrid, IPersistent, ISupportInitialize
  {
    /// <summary>
    /// The ContextClickDelegate.
    /// </summary>
    public delegate void ContextClick(object sender, EventArgs e);
    /// <summary>
    /// The RowChangedDelegate.
    /// </summary>
    public delegate void RowChange(object sender, RangeEventArgs e);
    /// <summary>
    /// The BeginDragDelegate.
    /// </summary>
    public delegate void BeginDrag(object sender, Zennelia.UI.Events.DragEventArgs e);

    /// <summary>
    /// Index of the column whose width absorbs changes in the scrollable width; -1 disables
    /// adjustment.
    /// </summary>
    protected int _adjustColumn;

    protected int _timerRow;
    /// <summary>
    /// Scrollable width at the last adjustment; -1 makes AdjustColumns take the right edge of the
    /// last column as its baseline.
    /// </summary>
    protected int _lastWidth;
    /// <summary>
    /// Row marked with a focus rectangle during drag and drop; values of 0 or below draw nothing.
    /// </summary>
    protected int _dragRow;
    protected int _sortCol;

    /// <summary>
    /// Set once SaveSize has recorded a positive width for every column; OnResize adjusts columns
    /// only while it is true.
    /// </summary>
    bool _savedSize;
    bool _autoAdjust;
    bool _dragEnabled;
    bool _contextActive;
    bool _dragWithContext;

    protected object _dragObject;

    protected SortFlags _sortOrder;
    protected Point _dragPosition;
    /// <summary>
    /// Created once in the constructor and reused for every drag, so its DataObject stays set
    /// between mouse moves until DragReset clears it.
    /// </summary>
    Zennelia.UI.Events.DragEventArgs _dragEvent;
    Timer _timer;
    /// <summary>
    /// Arguments of the latest row change that arrived while the timer was running, raised later by
    /// the tick.
    /// </summary>
    RangeEventArgs _args;

    protected ContextMenuStrip _contextHead;
    protected ContextMenuStrip _contextBody;

    /// <summary>
    /// Private delegates backing the public events; the add and remove accessors are marked
    /// Synchronized, so they run under a lock on the instance.
    /// </summary>
    ContextClick ContextClickHead;
    ContextClick ContextClickRows;
    RowChange RowChanged;
    BeginDrag BeginDragEvent;
    [Description("Wird beim Rechtsklick auf die Kopfzeile ausgelöst.")]
    public event ContextClick BeforeContextHead
    {
      [MethodImpl(MethodImplOptions.Synchronized)]
      add { ContextClickHead += value;}
      [MethodImpl(MethodImplOptions.Synchronized)]
      remove { ContextClickHead -= value;}
    } 
    [Description("Wird beim Rechtsklick auf eine Tabellenzeile ausgelöst.")]
    public event ContextClick BeforeContextRows
    {
      [MethodImpl(MethodImplOptions.Synchronized)]
      add { ContextClickRows += value; }
      [MethodImpl(MethodImplOptions.Synchronized)]
      remove { ContextClickRows -= value; }
    }
    [Description("Wird beim Wechseln einer Zeile ausgelöst.")]
    public event RowChange AfterRowChange
    {
      [MethodImpl(MethodImplOptions.Synchronized)]
      add { RowChanged += value; }
      [MethodImpl(MethodImplOptions.Synchronized)]
      remove { RowChanged -= value; }
    }
    [Description("Wird beim Begin des Dragmodes ausgelöst.")]
    public event BeginDrag BeforeBeginDrag
    {
      [MethodImpl(MethodImplOptions.Synchronized)]
      add { BeginDragEvent += value; }
      [MethodImpl(MethodImplOptions.Synchronized)]
      remove { BeginDragEvent -= value; }
    }

    EventHandler _contextUpdate;
    public event EventHandler ContextUpdate
    {
      [MethodImpl(MethodImplOptions.Synchronized)]
      add { _contextUpdate += value; }
      [MethodImpl(MethodImplOptions.Synchronized)]
      remove { _contextUpdate -= value; }
    }

    // Designer Felder
    System.ComponentModel.IContainer components;

    /// <summary>
    /// Constructor.
    /// </summary>
    public FlexGridEx()
    {
      _dragRow = -1;
      _dragPosition = new Point(0, 0);
      _savedSize = false;
      _lastWidth = -1;
      _autoAdjust = false;
      _dragEnabled = false;
      _contextActive = true;
      _dragWithContext = false;

      _adjustColumn = -1;
      _timerRow = -1;

      _contextHead = null;
      _contextBody = null;

      // 
      // FlexGridEx
      // 
      InitializeComponent();

      _sortCol = -1;
      _sortOrder = SortFlags.Ascending | SortFlags.UseColSort;

      _dragEvent = new Zennelia.UI.Events.DragEventArgs(false);

      _args = null;
      // OwnerDrawCell is raised only in owner-draw mode, so FlexGridEx_OwnerDrawCell depends on
      // this setting.
      DrawMode = DrawModeEnum.OwnerDraw;
    }

    /// <summary>
    /// The 500 ms timer interval is the delay before _timer_Tick carries out a pending row
    /// selection or row-change notification.
    /// </summary>
    void InitializeComponent()
    {
      this.components = new System.ComponentModel.Container();

      _timer = new System.Windows.Forms.Timer(this.components);

      this.SuspendLayout();

      // 
      // timer
      // 
      this._timer.Interval = 500;
      this._timer.Tick += new System.EventHandler(this._timer_Tick);

      // 
      // FlexGridEx
      // 
      this.AutoGenerateColumns = false;
      this.AutoResize = false;
      this.Rows.DefaultSize = 17;
      this.SelectionMode = SelectionModeEnum.ListBox;
      this.AfterSelChange += new C1.Win.C1FlexGrid.RangeEventHandler(this.FlexGridEx_AfterSelChange);
      this.DragLeave += new System.EventHandler(this.FlexGridEx_DragLeave);
      this.MouseUp += new MouseEventHandler(FlexGridEx_MouseUp);
      this.AfterRowColChange += new C1.Win.C1FlexGrid.RangeEventHandler(this.FlexGridEx_AfterRowColChange);
      this.BeforeMouseDown += new BeforeMouseDownEventHandler(FlexGridEx_BeforeMouseDown);
      this.KeyDown += new KeyEventHandler(FlexGridEx_KeyDown);
      this.OwnerDrawCell += new C1.Win.C1FlexGrid.OwnerDrawCellEventHandler(this.FlexGridEx_OwnerDrawCell);
      this.SelChange += new EventHandler(FlexGridEx_SelChange);
      this.AfterSort += new SortColEventHandler(FlexGridEx_AfterSort);
      this.MouseMove += new MouseEventHandler(FlexGridEx_MouseMove);
      this.KeyPress += new KeyPressEventHandler(FlexGridEx_KeyPress);

      this.ResumeLayout(false);
    }

    #region Sortieren mit Memorierung
    private void FlexGridEx_AfterSort(object sender, SortColEventArgs e)
    {
      // Remembers the column and order of the last sort so that Sort() and the saved layout can
      // repeat it.
      _sortCol = e.Col;
      _sortOrder = e.Order;

    }
    /// <summary>
    /// Führt einen Sortierversuch durch.
    /// </summary>
    public void Sort()
    {
      // Does nothing until a sort has happened or been loaded, since _sortCol starts at -1.
      if (_sortCol >= 0)
        Sort(_sortOrder, _sortCol);
    }
    #endregion
    #region Overrides

    protected override void Dispose(bool disposing)
    {
      base.Dispose(disposing);
    }


    protected override void OnResize(EventArgs e)
    {
      // Adjustment waits until SaveSize has succeeded, which EndInit attempts after
      // initialization.
      if (_savedSize)
        AdjustColumns();

      base.OnResize(e);
    }
        
    protected override void OnPaint(PaintEventArgs e)
    {
      base.OnPaint(e);

      // Row 0 is the header row, so it never gets the drag marker.
      if (_dragRow > 0)
      {
        Rectangle rect = GetCellRect(_dragRow, RightCol);
        // Widens the rectangle from the control's Left to the right edge of the cell in the
        // rightmost visible column, framing the whole row.
        Rectangle outer = new Rectangle(this.Left, rect.Y, rect.Right - this.Left, rect.Height);

        ControlPaint.DrawFocusRectangle(e.Graphics, outer);
      }
    }

    protected override void OnMouseDown(MouseEventArgs e)
    {
      // Records the mouse-down position, from which FlexGridEx_MouseMove measures how far the
      // mouse has moved before raising BeforeBeginDrag.
      _dragPosition.X = e.X;
      _dragPosition.Y = e.Y;

      base.OnMouseDown(e);
    }

    protected override void OnMouseMove(MouseEventArgs e)
    {
      base.OnMouseMove(e);
    }
    #endregion
    #region Eigenschaften
    /// <summary>
    /// Gets or sets the index of the column to adjust with (default is -1).
    /// </summary>
    [Category("Contoso")]
    [Description("Spalte die angepasst werden soll")]
    public int AdjustColumn
    {
      get { return _adjustColumn; }
      set { _adjustColumn = value; }
    }

    /// <summary>
    /// Gets or sets the value indicating of FlexGrid should automatically adjust
    /// when moving columns.
    /// </summary>
    [Category("Contoso")]
    [Description("Automatisch die Grösse der Zeile AdustRow anpassen")]
    public bool AutoAdjust
    {
      get { return _autoAdjust; }
      set { _autoAdjust = value; }
    }

    /// <summary>
    /// Gets or sets the value indicating whether drag and drop is allowed
    /// for the FlexGrid.
    /// </summary>
    [Category("Contoso")]
    [Description("Drag/Drop für dieses Control erlauben")]
    public bool DragEnabled
    {
      get { return _dragEnabled; }
      set { _dragEnabled = value; }
    }

    /// <summary>
    /// Contextmenu for the body rows.
    /// </summary>
    [Description("Kontextmenü für Tabellenkörper")]
    [DefaultValue(null)]
    [Category("Contoso")]
    public ContextMenuStrip ContextBody
    {
      get
      {
        return _contextBody;
      }
      set
      {
        _contextBody = value;
        // The body menu also becomes the control's ContextMenuStrip. Each non-null assignment adds
        // an Opening handler that suppresses the menu on the header row or when ContextActiv is
        // false.
        this.ContextMenuStrip = value;
        if (value != null)
          this.ContextMenuStrip.Opening += new System.ComponentModel.CancelEventHandler(ContextMenuStrip_Opening);
      }
    }
    /// <summary>
    /// Contextmenu for the head row.
    /// </summary>
    [Category("Contoso")]
    [DefaultValue(null)]
    [Description("Kontextmenü für Tabellenkopf")]
    public ContextMenuStrip ContextHead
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
    /// <summary>
    /// A value indicating whether the contextmenu is active or not.
    /// </summary>
    [DefaultValue(true)]
    [Category("Contoso")]
    [Description("Aktiviert das Kontextmenü")]
    public bool ContextActiv
    {
      get
      {
        return _contextActive;
      }
      set
      {
        _contextActive = value;
      }
    }

    /// <summary>
    /// The index of the current drag and drop row.
    /// </summary>
    [DefaultValue(null)]
    [Browsable(false)]
    [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
    public int DragRow
    {
      set
      {
        _dragRow = value;
        // Repaints so that OnPaint draws or removes the drag marker for the new row.
        Invalidate();
      }
      get
      {
        return _dragRow;
      }
    }
    [DefaultValue(null)]
    [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
    [Browsable(false)]
    public bool DragWithContext
    {
      set
      {
        _dragWithContext = value;
      }
      get
      {
        return _dragWithContext;
      }
    }

    /// <summary>
    /// The object to drag and drop.
    /// </summary>
    [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
    [Browsable(false)]
    [DefaultValue(null)]
    public object DragObject
    {
      set
      {
        _dragObject = value;
      }
      get
      {
        return _dragObject;
      }
    }
    #endregion
    #region Public Funktionen
    /// <summary>
    /// Adjust the width of columns.
    /// </summary>
    public void AdjustColumns()
    {
      // Applies the change in scrollable width to the AdjustColumn column alone, and only when the
      // width changed, AutoAdjust is on and the index is a valid column. Example: baseline 500,
      // new width 560, column Left 100 and Right 200 gives a width of 160. If the width shrinks so
      // far that the column would have no positive width, nothing changes and _lastWidth keeps the
      // old baseline.
      int scrollWidth = ScrollableRectangle.Width;

      if (_lastWidth != scrollWidth && _autoAdjust && _adjustColumn >= 0 && _adjustColumn < Cols.Count)
      {
        if (_lastWidth < 0 && Cols.Count > 0)
          _lastWidth = Cols[Cols.Count - 1].Right;

        if (_lastWidth > 0)
        {
          int diff = scrollWidth - _lastWidth;
          Column col = Cols[_adjustColumn];

          if (col.Right + diff > col.Left)
          {
            col.Width = (col.Right + diff) - col.Left;
            _lastWidth = scrollWidth;
          }
        }
      }
    }

    bool CheckRowMultiselect(int row)
    {
      // Returns true only when more than one row is selected, Ctrl is not held and the given row
      // is among the selected rows; callers then keep the selection instead of reselecting one
      // row.
      int selcount = Rows.Selected.Count;
      bool control = (ModifierKeys & Keys.Control) == Keys.Control;

      if (selcount > 1 && !control)
      {
        for (int i = 0; i < selcount; i++)
        {
          int datarow = Rows.Selected[i].Index;
          if (row == datarow)
            return true;
        }
      }
      return false;
    }
    /// <summary>
    /// Reset the current drag and drop.
    /// </summary>
    public void DragReset()
    {
      // Unlike setting DragRow, this does not repaint, so a marker that is already drawn stays
      // until the next paint.
      _dragEvent.DataObject = null;
      _dragObject = null;
      _dragRow = -1;
      _dragWithContext = false;
    }

    public void SetZenneliaStyle(ZenneliaStyle style)
    {
      // Uses the same mapping from style to VisualStyle as the grid branch of
      // StyleEngine.PrepareControl.
      switch (style)
      {
        case ZenneliaStyle.FLClassic: VisualStyle = VisualStyle.Office2007Blue; break;
        case ZenneliaStyle.FLBlue: VisualStyle = VisualStyle.Office2007Silver; break;
        case ZenneliaStyle.FLGreen: VisualStyle = VisualStyle.Office2007Silver; break;
        default: VisualStyle = VisualStyle.System; break;
      }
    }

    public static void SaveColumnHeader(C1FlexGrid grid, XmlSection section)
    {
      // Writes each width followed by a space, so three columns of 80, 120 and 60 pixels become
      // "80 120 60 ".
      StringBuilder columns = new StringBuilder();

      for (int i = 0; i < grid.Cols.Count; i++)
      {
        columns.Append(grid.Cols[i].Width.ToString());
        columns.Append(' ');
      }

      section.AppendChild("ColumnHeader", columns);
    }

    public static bool LoadColumnHeader(C1FlexGrid grid, XmlSection section)
    {
      bool ret = true;

      string column_headers = section.ChildString("ColumnHeader");
      if (column_headers != null)
      {
        // Empty entries are dropped, so the trailing space adds no entry. Extra widths are
        // ignored, columns beyond the stored count keep their width, and int.Parse throws on a
        // non-numeric entry.
        string[] widths = column_headers.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
        int widthcount = (widths.Length > grid.Cols.Count) ? grid.Cols.Count : widths.Length;

        for (int i = 0; i < widthcount; i++)
          grid.Cols[i].Width = int.Parse(widths[i]);
      }
      else
      {
        // With no stored entry the widths stay untouched, and OnLayoutState skips the rest of the
        // restore.
        ret = false;
      }
      return ret;
    }
    #endregion    
    #region Private Funktionen

    private void FlexGridEx_MouseMove(object sender, MouseEventArgs e)
    {
      // Only a single button counts; with both buttons pressed, MouseButtons matches neither test.
      bool left = Control.MouseButtons == MouseButtons.Left;
      bool right = Control.MouseButtons == MouseButtons.Right;

      if (left || right)
      {
        Keys control = ModifierKeys;
        DragDropEffects effect = DragDropEffects.Copy | DragDropEffects.Move;
        C1FlexGrid grid = sender as C1FlexGrid;

        if (grid.HitTest(e.X, e.Y).Type == HitTestTypeEnum.Cell)
        {
          // A button held while moving over a cell cancels the delayed selection started in
          // FlexGridEx_BeforeMouseDown, which keeps the multi-row selection for the drag.
          _timer.Stop();
          
          _dragEvent.StartDrag = true;

          int deltaX = e.X - _dragPosition.X;
          int deltaY = e.Y - _dragPosition.Y;

          // Handlers see the event only after the mouse has moved more than 2 pixels on either
          // axis from the mouse-down point; for example, a move from (10,10) to (13,10) qualifies.
          // Handlers can fill DataObject or clear StartDrag.
          if (BeginDragEvent != null)
            if (deltaX > 2 || deltaX < -2 || deltaY > 2 || deltaY < -2)
              BeginDragEvent(this, _dragEvent);

          // A DataObject set during an earlier move still counts here, since _dragEvent is reused.
          if (_dragEvent.StartDrag && _dragEvent.DataObject != null)
            grid.DoDragDrop(_dragEvent.DataObject, effect);
        }
      }
    }

    private void FlexGridEx_BeforeMouseDown(object sender, BeforeMouseDownEventArgs e)
    {
      HitTestInfo hti = HitTest(e.X, e.Y);

      // On a row of a multi-row selection, the grid's own mouse handling is cancelled so the
      // selection survives, and a left click schedules the single-row selection through the timer
      // instead.
      if (CheckRowMultiselect(hti.Row))
      {
        e.Cancel = true;

        if (e.Button == MouseButtons.Left)
        {
          _timerRow = hti.Row;
          _timer.Start();
        }
      }
    }

    private void FlexGridEx_MouseUp(object sender, MouseEventArgs e)
    {
      if (e.Button == MouseButtons.Right)
      {
        HitTestInfo hti = HitTest(e.X, e.Y);

        // Row 0 is the header: the body menu is closed, and a BeforeContextHead handler, if one
        // exists, takes precedence over showing ContextHead.
        if (hti.Row == 0)
        {
          if (_contextBody != null)
            _contextBody.Close();

          if (ContextClickHead != null)
            ContextClickHead(this, EventArgs.Empty);
          else if (_contextHead != null)
            _contextHead.Show(this, e.X, e.Y);
        }
        else
        {
          // The cursor moves to the clicked row unless that row belongs to a multi-row selection.
          if (!CheckRowMultiselect(hti.Row))
          {
            if (hti.Row != Row)
              Row = hti.Row;
          }

          if (ContextClickRows != null)
            ContextClickRows(this, EventArgs.Empty);
          else if (_contextBody != null)
            _contextBody.Show(this, e.X, e.Y);
        }
      }
    }

    // Ereignisbehandlung für AfterRowColChange
    void FlexGridEx_AfterRowColChange(object sender, RangeEventArgs e)
    {
      // While the timer runs, the notification is deferred: restarting the timer pushes the tick
      // 500 ms further, and only the latest arguments are kept.
      if (_timer.Enabled)
      {
        _timer.Stop();
        _timer.Start();
        _args = e;
      }
      else
      {
        // ausgelöstes Ereignis auslösen
        if (RowChanged != null)
          RowChanged(this, e);
      }
    }

    private void FlexGridEx_KeyDown(object sender, KeyEventArgs e)
    {
      // F2 opens the editor on the current cell only when its column allows editing.
      if (e.KeyData == Keys.F2) // Check editability of current cell
      {
        int rr = Row;
        if (Cols[Col].AllowEditing)
          StartEditing(Row, Col);
      }
      else if (e.KeyData == Keys.Up || e.KeyData == Keys.Down)
      {
        // Arrow keys start or restart the timer, so row changes arriving while it runs are
        // reported once by the tick; the tick moves the row only if a click has set _timerRow.
        _timer.Stop();
        _timer.Start();
      }
    }

    private void FlexGridEx_DragLeave(object sender, EventArgs e)
    {
      _dragRow = -1;
      Invalidate();
    }

    private void ContextMenuStrip_Opening(object sender, System.ComponentModel.CancelEventArgs e)
    {
      // Kontextmenü nicht bei Kopfzeile oder wenn deaktiviert
      if (MouseRow == 0 || !_contextActive)
        e.Cancel = true;
    }

    private void _timer_Tick(object sender, EventArgs e)
    {
      _timer.Stop();

      if (_timerRow > 0)
        Row = _timerRow;

      _timerRow = -1;

      // ausgelöstes Ereignis auslösen
      if (RowChanged != null && _args != null)
        RowChanged(this, _args);

      _args = null;
    }
    #endregion

    #region Implementation IPersistent

    LayoutStateDelegate _layoutState;
    public event LayoutStateDelegate LayoutState
    {
      [MethodImpl(MethodImplOptions.Synchronized)]
      add { _layoutState += value; }
      [MethodImpl(MethodImplOptions.Synchronized)]
      remove { _layoutState -= value; }
    }

    public void OnLayoutState(XmlSection section, EnumStateAction action)
    {
      if (action == EnumStateAction.Load)
      {
        if (this.Cols.Count > 0)
          if (LoadColumnHeader(this, section))
          {
            // These values are restored only after the column widths have loaded, so a section
            // without widths leaves the width, sort and scroll state alone.
            _lastWidth = section.ChildInt("LastWidth", _lastWidth);
            int SortColumn = section.ChildInt("Column", -1);

            if (SortColumn >= 0)
            {
              // A missing Flags entry falls back to the name of Descending; Enum.Parse throws on
              // text that names no SortFlags value.
              string eSortFlags = section.ChildString("Flags", C1.Win.C1FlexGrid.SortFlags.Descending.ToString());
              SortFlags SortFlags = (SortFlags)Enum.Parse(typeof(SortFlags), eSortFlags);

              _sortCol = SortColumn;
              _sortOrder = SortFlags;
              Sort(_sortOrder, _sortCol);
            }

            int sbHorzPos = section.ChildInt("TopX", 0);
            int sbVertPos = section.ChildInt("TopY", 0);
            this.ScrollPosition = new Point(sbHorzPos, sbVertPos);
          }
      }
      else if (action == EnumStateAction.Save)
      {
        // The section is cleared first, so the grid writes its entries fresh and LayoutState
        // handlers add theirs afterwards.
        section.RemoveAll();

        if (this.Cols.Count > 0)
        {
          SaveColumnHeader(this, section);

          section.AppendChild("LastWidth", _lastWidth);

          Column selsortcolumn = this.SortColumn;
          // Sort entries are written only when a column is sorted; on load, a missing Column entry
          // gives -1 and sorting is skipped.
          if (selsortcolumn != null)
          {
            section.AppendChild("Column", selsortcolumn.Index);
            section.AppendChild("Flags", selsortcolumn.Sort);
          }
          section.AppendChild("TopX", this.ScrollPosition.X);
          section.AppendChild("TopY", this.ScrollPosition.Y);
        }
      }
      // Raised after the grid's own load or save, for any action value, so subscribers can read or
      // write further entries in the same section.
      if (_layoutState != null)
        _layoutState(this, new Zennelia.Components.LayoutEventArgs(section, action));
    }
    #endregion

    /// <summary>
    /// Saves the current column header size.
    /// </summary>
    /// <param name="resetSize">
    /// Resets the last width value.
    /// </param>
    public void SaveSize(bool resetSize)
    {
      // Resetting makes the next AdjustColumns call take the last column's right edge as its
      // baseline again.
      if (resetSize)
        _lastWidth = -1;

      _savedSize = true;
      for (int i = 0; i < this.Cols.Count; i++)
      {
        C1.Win.C1FlexGrid.Column col = this.Cols[i];

        // Each width is kept in UserData. A column without a positive width stops the loop and
        // leaves _savedSize false, while earlier columns keep the widths already stored.
        if (col.Width > 0)
          col.UserData = col.Width;
        else
        {
          _savedSize = false;
          return;
        }
      }
    }

    #region ISupportInitialize Member

    void ISupportInitialize.BeginInit()
    {
      BeginInit();
    }

    void ISupportInitialize.EndInit()
    {
      EndInit();

      // Captures the designed column widths once after initialization, which enables adjustment on
      // resize.
      if (!_savedSize)
        SaveSize(false);
    }

    #endregion

    private void FlexGridEx_AfterSelChange(object sender, RangeEventArgs e)
    {
    }

    private void FlexGridEx_SelChange(object sender, EventArgs e)
    {
    }

    private void FlexGridEx_OwnerDrawCell(object sender, OwnerDrawCellEventArgs e)
    {
      bool selected = false;

      // In Row mode the cursor row counts as selected; otherwise the row's own Selected flag
      // decides.
      if (SelectionMode == SelectionModeEnum.Row)
      {
        selected = Row == e.Row;
      }
      else
      {
        if (Rows[e.Row].Selected)
          selected = true;
      }

      // Zelle direkt zeichnen wenn selektiert
      if (selected)
      {
        // Selected cells are drawn by the default cell renderer and marked handled; other cells
        // fall through to the grid's normal drawing.
        e.DrawCell();
        e.Handled = true;
      }
    }

    private void FlexGridEx_KeyPress(object sender, KeyPressEventArgs e)
    {
    }
    
  }
}
