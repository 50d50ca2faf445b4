// Stand-in for ComponentOne C1.Win.C1FlexGrid (the grid control): written from the suite's callers
// only. An owner-drawn control: fixed rows and columns, tree column with +/- buttons, check boxes,
// images, selection (cell, range, row, list box), sorting by header click, editing through a text
// box, row dragging, hit testing, owner drawing and printing.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;
using System.Globalization;
using System.Text;
using System.Windows.Forms;

namespace C1.Win.C1FlexGrid
{
    /// <summary>
    /// Draws its own cells and sends mouse and key input through HitTest into selection, sorting,
    /// tree toggling, check boxes and a single text box editor. Many settings below are kept only
    /// as values, and these enums hold only some of ComponentOne's members.
    /// </summary>
    public enum SelectionModeEnum { Default, CellRange, Row, ListBox }
    public enum AllowDraggingEnum { None, Rows }
    public enum AllowMergingEnum { None, Free }
    public enum AllowSortingEnum { SingleColumn, None }
    public enum AllowResizingEnum { Columns, None, Rows }
    public enum AllowFreezingEnum { None, Both }
    public enum ShowButtonsEnum { WhenEditing, WithFocus }
    public enum KeyActionEnum { None, MoveDown, MoveAcross }
    public enum FocusRectEnum { Inset }
    public enum DropModeEnum { None, Manual }
    public enum HighLightEnum { Always, Never, WithFocus }
    public enum ShowThemedHeadersEnum { None, Columns, Both, All }
    public enum DrawModeEnum { Normal, OwnerDraw }
    [Flags] public enum EditFlags { None = 0, AutoSearch = 1, CycleOnDoubleClick = 2, MultiCheck = 4 }
    [Flags] public enum ScrollFlags { None = 0, AlwaysVisible = 1 }
    [Flags] public enum PrintGridFlags { FitToPageWidth = 2 }
    [Flags] public enum AutoSizeFlags { None = 0 }

    public delegate void RowColEventHandler(object sender, RowColEventArgs e);
    public delegate void RangeEventHandler(object sender, RangeEventArgs e);
    public delegate void SortColEventHandler(object sender, SortColEventArgs e);
    public delegate void BeforeMouseDownEventHandler(object sender, BeforeMouseDownEventArgs e);
    public delegate void OwnerDrawCellEventHandler(object sender, OwnerDrawCellEventArgs e);

    /// <summary>
    /// BeforeEdit cannot be cancelled in this stub because these arguments have no Cancel, unlike
    /// ComponentOne's RowColEventArgs.
    /// </summary>
    public class RowColEventArgs : EventArgs
    {
        internal RowColEventArgs(int row, int col) { Row = row; Col = col; }
        public int Row { get; private set; }
        public int Col { get; private set; }
    }

    /// <summary>
    /// Empty in this stub, so AfterRowColChange and AfterSelChange handlers get no old or new
    /// range, unlike ComponentOne's RangeEventArgs, which carries OldRange and NewRange.
    /// </summary>
    public class RangeEventArgs : EventArgs
    {
    }

    public class SortColEventArgs : EventArgs
    {
        internal SortColEventArgs(int col, SortFlags order) { Col = col; Order = order; }
        public int Col { get; private set; }
        public SortFlags Order { get; private set; }
    }

    public class BeforeMouseDownEventArgs : EventArgs
    {
        internal BeforeMouseDownEventArgs(MouseButtons button, int x, int y)
        {
            Button = button; X = x; Y = y;
        }
        public MouseButtons Button { get; private set; }
        public int X { get; private set; }
        public int Y { get; private set; }
        public bool Cancel { get; set; }
    }

    public class OwnerDrawCellEventArgs : EventArgs
    {
        private readonly C1FlexGrid _grid;
        /// <summary>
        /// Graphics, Col, Bounds, Text and Image are internal and read-only here. A handler outside
        /// this assembly therefore sees only Row, Style and Handled, and can only restyle the cell
        /// or call DrawCell. In ComponentOne these are public, and Text and Image can be set.
        /// </summary>
        internal readonly Graphics Graphics;
        internal readonly int Col;
        internal readonly Rectangle Bounds;
        internal readonly string Text;
        internal readonly Image Image;

        internal OwnerDrawCellEventArgs(C1FlexGrid grid, Graphics g, int row, int col, Rectangle bounds, CellStyle style, string text, Image image)
        {
            _grid = grid; Graphics = g; Row = row; Col = col; Bounds = bounds; Style = style; Text = text; Image = image;
        }
        public int Row { get; private set; }
        public CellStyle Style { get; set; }
        public bool Handled { get; set; }

        /// <summary>Draws the cell now, with the style, text and image as they stand.</summary>
        public void DrawCell()
        {
            _grid.PaintCell(Graphics, Row, Col, Bounds, Style, Text, Image);
        }
    }

    /// <summary>Page settings for printing the grid.</summary>
    public class GridPrinter
    {
        internal GridPrinter() { PrintDocument = new PrintDocument(); }
        public PrintDocument PrintDocument { get; private set; }
        public Font HeaderFont { get; set; }
        public Font FooterFont { get; set; }
    }

    [ToolboxItem(true)]
    public class C1FlexGrid : Control, ISupportInitialize
    {
        private readonly RowCollection _rows;
        private readonly ColumnCollection _cols;
        private readonly CellStyleCollection _styles = new CellStyleCollection();
        private readonly GridTree _tree;
        private readonly HScrollBar _hScroll = new HScrollBar();
        private readonly VScrollBar _vScroll = new VScrollBar();
        private int _row = -1, _col = -1, _rowSel = -1, _colSel = -1;
        private int _redrawLock;
        private TextBox _editor;
        private int _editRow, _editCol;
        private int _mouseRow = -1, _mouseCol = -1;
        private int _dragRow = -1, _resizeCol = -1;
        private bool _redraw = true;
        private int _sortColumn = -1;
        private SortFlags _sortOrder;
        private GridPrinter _printer;

        public C1FlexGrid()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw
                | ControlStyles.Selectable | ControlStyles.UserPaint, true);
            _rows = new RowCollection(this);
            _cols = new ColumnCollection(this);
            _tree = new GridTree(this);
            _rows.Count = 50;
            _cols.Count = 10;
            _hScroll.Dock = DockStyle.Bottom;
            _vScroll.Dock = DockStyle.Right;
            _hScroll.Scroll += delegate { Invalidate(); };
            _vScroll.Scroll += delegate { Invalidate(); };
            Controls.Add(_hScroll);
            Controls.Add(_vScroll);
            BackColor = SystemColors.Window;
            AllowEditing = true;
            AllowSorting = AllowSortingEnum.SingleColumn;
            AllowResizing = AllowResizingEnum.Columns;
            HighLight = HighLightEnum.Always;
            SelectionMode = SelectionModeEnum.Default;
            KeyActionEnter = KeyActionEnum.MoveDown;
            if (_rows.Count > _rows.Fixed && _cols.Count > _cols.Fixed) Select(_rows.Fixed, _cols.Fixed);
        }

        /// <summary>The control's colours are those of the Normal style.</summary>
        public override Color BackColor
        {
            get { return base.BackColor; }
            set { base.BackColor = value; _styles.Normal.BackColor = value; Invalidate(); }
        }

        public override Color ForeColor
        {
            get { return base.ForeColor; }
            set { base.ForeColor = value; _styles.Normal.ForeColor = value; Invalidate(); }
        }

        #region Contents
        public RowCollection Rows { get { return _rows; } }
        public ColumnCollection Cols { get { return _cols; } }
        public CellStyleCollection Styles { get { return _styles; } }
        public GridTree Tree { get { return _tree; } }

        public object this[int row, int col]
        {
            get { return GetData(row, col); }
            set { SetData(row, col, value); }
        }

        public object this[int row, string colName]
        {
            get { return GetData(row, _cols.IndexOf(colName)); }
            set { SetData(row, _cols.IndexOf(colName), value); }
        }

        private Cell CellAt(int row, int col, bool create)
        {
            if (row < 0 || row >= _rows.Count || col < 0 || col >= _cols.Count)
            {
                if (create) throw new IndexOutOfRangeException("Cell " + row + "," + col + " is outside the grid.");
                return null;
            }
            return _rows[row].GetCell(_cols[col], create);
        }

        internal object GetData(int row, int col)
        {
            Cell cell = CellAt(row, col, false);
            return cell == null ? null : cell.Data;
        }

        internal bool SetData(int row, int col, object value)
        {
            Cell cell = CellAt(row, col, true);
            Type type = _cols[col].DataType;
            if (type != null && value != null && !type.IsInstanceOfType(value))
            {
                try { value = Convert.ChangeType(value, type, CultureInfo.CurrentCulture); }
                catch (Exception) { }
            }
            cell.Data = value;
            Invalidate();
            return true;
        }

        /// <summary>
        /// A plain Convert.ToString in the current culture. No format string is applied, unlike
        /// ComponentOne, which formats the display text by Column.Format.
        /// </summary>
        internal string GetDataDisplay(int row, int col)
        {
            object data = GetData(row, col);
            return data == null ? "" : Convert.ToString(data, CultureInfo.CurrentCulture);
        }

        /// <summary>The cell's check box; in a true/false cell or column it is the value.</summary>
        public CheckEnum GetCellCheck(int row, int col)
        {
            Cell cell = CellAt(row, col, false);
            if (cell != null && cell.Check != CheckEnum.None) return cell.Check;
            if (!IsBoolCell(cell, row, col)) return CheckEnum.None;
            return cell != null && cell.Data is bool && (bool)cell.Data ? CheckEnum.Checked : CheckEnum.Unchecked;
        }

        public void SetCellCheck(int row, int col, CheckEnum check)
        {
            Cell cell = CellAt(row, col, true);
            if (cell.Check == CheckEnum.None && IsBoolCell(cell, row, col) && (check == CheckEnum.Checked || check == CheckEnum.Unchecked))
                cell.Data = check == CheckEnum.Checked;
            else
                cell.Check = check;
            Invalidate();
        }

        /// <summary>A cell holding true/false, or an empty scrolling cell of a true/false column.</summary>
        private bool IsBoolCell(Cell cell, int row, int col)
        {
            if (cell != null && cell.Data is bool) return true;
            return (cell == null || cell.Data == null) && row >= _rows.Fixed && col >= 0 && col < _cols.Count && _cols[col].DataType == typeof(bool);
        }

        internal Image GetCellImage(int row, int col)
        {
            Cell cell = CellAt(row, col, false);
            return cell == null ? null : cell.Image;
        }

        public void SetCellImage(int row, int col, Image image)
        {
            CellAt(row, col, true).Image = image;
            Invalidate();
        }

        internal CellRange GetCellRange(int r1, int c1, int r2, int c2)
        {
            return new CellRange { Grid = this, r1 = r1, c1 = c1, r2 = r2, c2 = c2 };
        }

        /// <summary>Removes all contents and styles; the rows and columns stay.</summary>
        public void Clear()
        {
            foreach (Row r in _rows) r.Cells.Clear();
            Invalidate();
        }

        /// <summary>The column layout as text, as the designer code writes it:
        /// "count,fixed,0,0,0,defaultWidth,Columns:" then per column "index{Key:Value;...}" and a tab.</summary>
        public string ColumnInfo
        {
            get
            {
                var text = new StringBuilder();
                text.Append(_cols.Count).Append(',').Append(_cols.Fixed).Append(",0,0,0,").Append(_cols.DefaultSize).Append(",Columns:");
                for (int i = 0; i < _cols.Count; i++)
                {
                    Column c = _cols[i];
                    text.Append(i).Append('{');
                    if (c.Name != null) text.Append("Name:\"").Append(c.Name).Append("\";");
                    if (!string.IsNullOrEmpty(c.Caption)) text.Append("Caption:\"").Append(c.Caption).Append("\";");
                    if (c.SizeValue >= 0) text.Append("Width:").Append(c.SizeValue).Append(';');
                    if (!c.Visible) text.Append("Visible:False;");
                    text.Append("}\t");
                }
                return text.ToString();
            }
            set
            {
                if (string.IsNullOrEmpty(value)) return;
                int colon = value.IndexOf(":", StringComparison.Ordinal);
                string[] head = (colon < 0 ? value : value.Substring(0, colon)).Split(',');
                int n;
                if (head.Length > 0 && int.TryParse(head[0], out n)) _cols.Count = n;
                if (head.Length > 1 && int.TryParse(head[1], out n)) _cols.Fixed = n;
                if (head.Length > 5 && int.TryParse(head[5], out n) && n > 0) _cols.DefaultSize = n;
                if (colon < 0) return;
                foreach (string entry in value.Substring(colon + 1).Split('\t'))
                {
                    int brace = entry.IndexOf('{');
                    if (brace <= 0 || !int.TryParse(entry.Substring(0, brace), out n) || n >= _cols.Count) continue;
                    Column c = _cols[n];
                    foreach (KeyValuePair<string, string> p in StyleText.Pairs(entry.Substring(brace + 1).TrimEnd('}')))
                    {
                        switch (p.Key)
                        {
                            case "Name": c.Name = p.Value; break;
                            case "Caption": if (_rows.Count > 0) c.Caption = p.Value; break;
                            case "Width": if (int.TryParse(p.Value, out n)) c.Width = n; break;
                            case "Visible": c.Visible = p.Value != "False"; break;
                            case "AllowEditing": c.AllowEditing = p.Value != "False"; break;
                            case "AllowSorting": c.AllowSorting = p.Value != "False"; break;
                            case "DataType": c.DataType = Type.GetType(p.Value); break;
                            case "Style":
                            case "StyleFixed":
                                var style = new CellStyle();
                                StyleText.Apply(style, p.Value);
                                if (style.HasTextAlign)
                                {
                                    if (p.Key == "Style") c.TextAlign = style.TextAlign; else c.TextAlignFixed = style.TextAlign;
                                }
                                if (p.Key == "Style" && style.DataType != null) c.DataType = style.DataType;
                                break;
                        }
                    }
                }
                OnLayoutChanged();
            }
        }

        private string _styleInfo;

        /// <summary>The named styles as text, "Name{Key:Value;...}" each followed by a tab.</summary>
        public string StyleInfo
        {
            // Returns the text last assigned, not one built from the Styles collection. Styles
            // changed in code afterwards are not reflected, unlike ComponentOne.
            get { return _styleInfo; }
            set
            {
                _styleInfo = value;
                if (string.IsNullOrEmpty(value)) return;
                foreach (string entry in value.Split('\t'))
                {
                    int brace = entry.IndexOf('{');
                    if (brace <= 0) continue;
                    StyleText.Apply(_styles.Add(entry.Substring(0, brace).Trim()), entry.Substring(brace + 1).TrimEnd('}'));
                }
                Invalidate();
            }
        }
        #endregion

        #region Settings
        public bool AllowEditing { get; set; }
        public AllowSortingEnum AllowSorting { get; set; }
        public AllowResizingEnum AllowResizing { get; set; }
        public AllowDraggingEnum AllowDragging { get; set; }
        /// <summary>
        /// Stored only, as are AllowFreezing, AutoResize, AutoGenerateColumns, ShowCursor,
        /// ShowErrors, ShowButtons, ShowThemedHeaders, FocusRect, DropMode, VisualStyle and
        /// BorderStyle below. No code here reads them, so cells never merge, nothing can be frozen
        /// and the grid paints the same under every visual style.
        /// </summary>
        public AllowMergingEnum AllowMerging { get; set; }
        public AllowFreezingEnum AllowFreezing { get; set; }
        public bool AutoClipboard { get; set; }
        public bool AutoResize { get; set; }
        public bool AutoGenerateColumns { get; set; }
        public bool ExtendLastCol { get; set; }
        public bool ShowCursor { get; set; }
        public bool ShowErrors { get; set; }
        public bool ShowSort { get; set; } = true;
        public ShowButtonsEnum ShowButtons { get; set; }
        public ShowThemedHeadersEnum ShowThemedHeaders { get; set; }
        public KeyActionEnum KeyActionEnter { get; set; }
        public KeyActionEnum KeyActionTab { get; set; }
        public FocusRectEnum FocusRect { get; set; }
        public DropModeEnum DropMode { get; set; }
        public DrawModeEnum DrawMode { get; set; }
        public HighLightEnum HighLight { get; set; }
        /// <summary>
        /// Only AutoSearch is read, and it matches just the one character typed while editing is
        /// off. CycleOnDoubleClick and MultiCheck are never read in this stub.
        /// </summary>
        public EditFlags EditOptions { get; set; }
        public ScrollFlags ScrollOptions { get; set; }
        public ScrollBars ScrollBars { get; set; } = ScrollBars.Both;
        public VisualStyle VisualStyle { get; set; }
        public Util.BaseControls.BorderStyleEnum BorderStyle { get; set; }

        private SelectionModeEnum _selectionMode;
        public SelectionModeEnum SelectionMode
        {
            get { return _selectionMode; }
            set { _selectionMode = value; Invalidate(); }
        }

        /// <summary>While false the grid does not repaint.</summary>
        public bool Redraw
        {
            get { return _redraw; }
            set { _redraw = value; if (value) OnLayoutChanged(); }
        }

        void ISupportInitialize.BeginInit() { _redrawLock++; }
        void ISupportInitialize.EndInit() { _redrawLock--; OnLayoutChanged(); }
        public void BeginInit() { _redrawLock++; }
        public void EndInit() { _redrawLock--; OnLayoutChanged(); }
        #endregion

        #region Events
        public event RowColEventHandler BeforeEdit;
        public event RowColEventHandler AfterEdit;
        public event RangeEventHandler AfterRowColChange;
        public event RangeEventHandler AfterSelChange;
        public event EventHandler RowColChange;
        public event EventHandler SelChange;
        public event SortColEventHandler AfterSort;
        public event BeforeMouseDownEventHandler BeforeMouseDown;
        public event OwnerDrawCellEventHandler OwnerDrawCell;
        #endregion

        #region Selection
        public int Row
        {
            get { return _row; }
            set
            {
                // in ListBox mode the row moved to from code is selected, as a click selects it
                if (_selectionMode == SelectionModeEnum.ListBox && value >= _rows.Fixed && value < _rows.Count)
                {
                    foreach (Row r in _rows) r.Selected = false;
                    _rows[value].Selected = true;
                }
                Select(value, _col < 0 ? _cols.Fixed : _col);
            }
        }
        public int Col { get { return _col; } set { Select(_row < 0 ? _rows.Fixed : _row, value); } }
        public int RowSel { get { return _rowSel; } set { SetSelection(_row, _col, value, _colSel); } }
        public int ColSel { get { return _colSel; } set { SetSelection(_row, _col, _rowSel, value); } }

        internal void Select(int row, int col) { SetSelection(row, col, row, col); }

        private void SetSelection(int row, int col, int rowSel, int colSel)
        {
            if (_selectionMode == SelectionModeEnum.Row || _selectionMode == SelectionModeEnum.ListBox)
                rowSel = row;
            if (row == _row && col == _col && rowSel == _rowSel && colSel == _colSel) return;
            bool cellChanged = row != _row || col != _col;
            FinishEditing();
            _row = row; _col = col; _rowSel = rowSel; _colSel = colSel;
            Invalidate();
            if (cellChanged)
            {
                if (AfterRowColChange != null) AfterRowColChange(this, new RangeEventArgs());
                if (RowColChange != null) RowColChange(this, EventArgs.Empty);
            }
            if (AfterSelChange != null) AfterSelChange(this, new RangeEventArgs());
            if (SelChange != null) SelChange(this, EventArgs.Empty);
        }

        private bool IsSelected(int row, int col)
        {
            if (row < _rows.Fixed || col < _cols.Fixed) return false;
            if (_selectionMode == SelectionModeEnum.ListBox) return _rows[row].Selected;
            if (_selectionMode == SelectionModeEnum.Row)
                return row >= Math.Min(_row, _rowSel) && row <= Math.Max(_row, _rowSel);
            return row >= Math.Min(_row, _rowSel) && row <= Math.Max(_row, _rowSel)
                && col >= Math.Min(_col, _colSel) && col <= Math.Max(_col, _colSel);
        }
        #endregion

        #region Layout
        internal void OnStructureChanged()
        {
            // rows below a collapsed node are hidden
            int hideBelow = int.MaxValue;
            foreach (Row r in _rows)
            {
                if (r.IsNode && r.Level <= hideBelow) hideBelow = int.MaxValue;
                r.HiddenByTree = hideBelow != int.MaxValue;
                if (r.IsNode && r.IsCollapsed && hideBelow == int.MaxValue) hideBelow = r.Level;
            }
            if (_row >= _rows.Count || _rowSel >= _rows.Count)
            {
                int last = _rows.Count - 1;
                _row = Math.Min(_row, last);
                _rowSel = Math.Min(_rowSel, last);
            }
            if (_col >= _cols.Count || _colSel >= _cols.Count)
            {
                _col = Math.Min(_col, _cols.Count - 1);
                _colSel = Math.Min(_colSel, _cols.Count - 1);
            }
            OnLayoutChanged();
        }

        internal void OnLayoutChanged()
        {
            if (_redrawLock > 0 || !_redraw) return;
            UpdateScrollBars();
            Invalidate();
        }

        private int FixedHeight { get { int h = 0; for (int i = 0; i < _rows.Fixed && i < _rows.Count; i++) if (_rows[i].Shown) h += _rows[i].Height; return h; } }
        private int FixedWidth { get { int w = 0; for (int i = 0; i < _cols.Fixed && i < _cols.Count; i++) if (_cols[i].Visible) w += _cols[i].Width; return w; } }

        private int TotalHeight { get { int h = 0; foreach (Row r in _rows) if (r.Shown) h += r.Height; return h; } }
        private int TotalWidth { get { int w = 0; foreach (Column c in _cols) if (c.Visible) w += c.Width; return w; } }

        private Rectangle DataArea
        {
            get
            {
                Rectangle r = ClientRectangle;
                if (_vScroll.Visible) r.Width -= _vScroll.Width;
                if (_hScroll.Visible) r.Height -= _hScroll.Height;
                return r;
            }
        }

        private void UpdateScrollBars()
        {
            bool always = (ScrollOptions & ScrollFlags.AlwaysVisible) != 0;
            Rectangle area = ClientRectangle;
            _vScroll.Visible = ScrollBars != ScrollBars.None && ScrollBars != ScrollBars.Horizontal && (always || TotalHeight > area.Height);
            _hScroll.Visible = ScrollBars != ScrollBars.None && ScrollBars != ScrollBars.Vertical && !ExtendLastCol && (always || TotalWidth > area.Width - (_vScroll.Visible ? _vScroll.Width : 0));
            area = DataArea;
            SetRange(_vScroll, TotalHeight - FixedHeight, area.Height - FixedHeight);
            SetRange(_hScroll, TotalWidth - FixedWidth, area.Width - FixedWidth);
        }

        private static void SetRange(ScrollBar bar, int total, int page)
        {
            page = Math.Max(1, page);
            bar.Minimum = 0;
            bar.Maximum = Math.Max(0, total);
            bar.LargeChange = page;
            bar.SmallChange = 18;
            bar.Value = Math.Max(0, Math.Min(bar.Value, Math.Max(0, total - page + 1)));
        }

        /// <summary>The scroll offset, as a negative point like a scrollable control's.</summary>
        public Point ScrollPosition
        {
            get { return new Point(-_hScroll.Value, -_vScroll.Value); }
            set
            {
                _hScroll.Value = Math.Max(_hScroll.Minimum, Math.Min(_hScroll.Maximum, -value.X));
                _vScroll.Value = Math.Max(_vScroll.Minimum, Math.Min(_vScroll.Maximum, -value.Y));
                Invalidate();
            }
        }

        /// <summary>The part of the client area where the scrolling cells show.</summary>
        public Rectangle ScrollableRectangle
        {
            get
            {
                Rectangle area = DataArea;
                return new Rectangle(area.X + FixedWidth, area.Y + FixedHeight, Math.Max(0, area.Width - FixedWidth), Math.Max(0, area.Height - FixedHeight));
            }
        }

        internal int ColLeft(int col)
        {
            int x = 0;
            for (int i = 0; i < col && i < _cols.Count; i++) if (_cols[i].Visible) x += _cols[i].Width;
            return col >= _cols.Fixed ? x - _hScroll.Value : x;
        }

        private int RowTop(int row)
        {
            int y = 0;
            for (int i = 0; i < row && i < _rows.Count; i++) if (_rows[i].Shown) y += _rows[i].Height;
            return row >= _rows.Fixed ? y - _vScroll.Value : y;
        }

        private int ColWidth(int col)
        {
            if (!_cols[col].Visible) return 0;
            int w = _cols[col].Width;
            if (ExtendLastCol && col == LastVisibleCol()) w = Math.Max(w, DataArea.Width - ColLeft(col));
            return w;
        }

        private int LastVisibleCol()
        {
            for (int i = _cols.Count - 1; i >= 0; i--) if (_cols[i].Visible) return i;
            return -1;
        }

        public Rectangle GetCellRect(int row, int col) { return GetCellRect(row, col, false); }

        public Rectangle GetCellRect(int row, int col, bool show)
        {
            if (show) ShowCell(row, col);
            return new Rectangle(ColLeft(col), RowTop(row), ColWidth(col), _rows[row].Shown ? _rows[row].Height : 0);
        }

        private int TopRow
        {
            get
            {
                for (int i = _rows.Fixed; i < _rows.Count; i++)
                    if (_rows[i].Shown && RowTop(i) + _rows[i].Height > FixedHeight) return i;
                return -1;
            }
        }

        public int BottomRow
        {
            get
            {
                int last = -1, height = DataArea.Height;
                for (int i = _rows.Fixed; i < _rows.Count; i++)
                    if (_rows[i].Shown)
                    {
                        int top = RowTop(i);
                        if (top >= height) break;
                        if (top + _rows[i].Height > FixedHeight) last = i;
                    }
                return last;
            }
        }

        public int LeftCol
        {
            get
            {
                for (int i = _cols.Fixed; i < _cols.Count; i++)
                    if (_cols[i].Visible && ColLeft(i) + _cols[i].Width > FixedWidth) return i;
                return -1;
            }
        }

        public int RightCol
        {
            get
            {
                int last = -1, width = DataArea.Width;
                for (int i = _cols.Fixed; i < _cols.Count; i++)
                    if (_cols[i].Visible)
                    {
                        int left = ColLeft(i);
                        if (left >= width) break;
                        last = i;
                    }
                return last;
            }
        }

        /// <summary>Scrolls so that the cell shows.</summary>
        internal void ShowCell(int row, int col)
        {
            if (row >= _rows.Fixed && row < _rows.Count)
            {
                int top = RowTop(row) + _vScroll.Value, fixedH = FixedHeight, height = DataArea.Height;
                if (top - _vScroll.Value < fixedH) _vScroll.Value = Math.Max(0, top - fixedH);
                else if (top - _vScroll.Value + _rows[row].Height > height)
                    _vScroll.Value = Math.Min(_vScroll.Maximum, top + _rows[row].Height - height);
            }
            if (col >= _cols.Fixed && col < _cols.Count)
            {
                int left = ColLeft(col) + _hScroll.Value, fixedW = FixedWidth, width = DataArea.Width;
                if (left - _hScroll.Value < fixedW) _hScroll.Value = Math.Max(0, left - fixedW);
                else if (left - _hScroll.Value + _cols[col].Width > width)
                    _hScroll.Value = Math.Min(_hScroll.Maximum, left + _cols[col].Width - width);
            }
            Invalidate();
        }

        public HitTestInfo HitTest(int x, int y) { return HitTest(new Point(x, y)); }

        internal HitTestInfo HitTest(Point pt)
        {
            int row = -1, col = -1;
            for (int i = 0; i < _rows.Count && row < 0; i++)
                if (_rows[i].Shown)
                {
                    int top = RowTop(i);
                    if (i >= _rows.Fixed && top < FixedHeight - _rows[i].Height) continue;
                    if (pt.Y >= top && pt.Y < top + _rows[i].Height) row = i;
                }
            for (int i = 0; i < _cols.Count && col < 0; i++)
                if (_cols[i].Visible)
                {
                    int left = ColLeft(i), w = ColWidth(i);
                    if (pt.X >= left && pt.X < left + w) col = i;
                }
            HitTestTypeEnum type = HitTestTypeEnum.None;
            if (!DataArea.Contains(pt)) type = HitTestTypeEnum.None;
            else if (row < 0 || col < 0) type = HitTestTypeEnum.EmptyArea;
            else if (row < _rows.Fixed)
                type = AllowResizing != AllowResizingEnum.None && AllowResizing != AllowResizingEnum.Rows
                    && Math.Abs(pt.X - (ColLeft(col) + ColWidth(col))) <= 3 ? HitTestTypeEnum.ColumnResize : HitTestTypeEnum.ColumnHeader;
            else if (col < _cols.Fixed) type = HitTestTypeEnum.RowHeader;
            else if (col == _tree.Column && _rows[row].IsNode && TreeButtonRect(row).Contains(pt)) type = HitTestTypeEnum.TreeButton;
            else if (GetCellCheck(row, col) != CheckEnum.None && CheckRect(row, col).Contains(pt)) type = HitTestTypeEnum.Checkbox;
            else type = HitTestTypeEnum.Cell;
            return new HitTestInfo(row, col, type);
        }

        public int MouseRow { get { return _mouseRow; } }
        public int MouseCol { get { return _mouseCol; } }

        /// <summary>Fits the column widths to their contents.</summary>
        public void AutoSizeCols() { for (int c = 0; c < _cols.Count; c++) AutoSizeCol(c); }

        /// <summary>Fits the widths of columns col1..col2 to the cells of rows row1..row2.</summary>
        public void AutoSizeCols(int row1, int col1, int row2, int col2, int extraSpace, AutoSizeFlags flags)
        {
            for (int c = Math.Max(0, col1); c <= col2 && c < _cols.Count; c++) AutoSizeCol(c, row1, row2, extraSpace);
        }

        private void AutoSizeCol(int col) { AutoSizeCol(col, 0, _rows.Count - 1, 0); }

        private void AutoSizeCol(int col, int row1, int row2, int extraSpace)
        {
            using (Graphics g = CreateGraphics())
            {
                int w = 20;
                for (int r = Math.Max(0, row1); r <= row2 && r < _rows.Count; r++)
                {
                    if (!_rows[r].Shown) continue;
                    int extra = 8 + (GetCellImage(r, col) != null ? 18 : 0) + (GetCellCheck(r, col) != CheckEnum.None ? 16 : 0)
                        + (col == _tree.Column && _rows[r].IsNode ? (_rows[r].Level + 1) * _tree.Indent : 0);
                    w = Math.Max(w, (int)g.MeasureString(GetDataDisplay(r, col), StyleFor(r, col).Font ?? Font).Width + extra);
                }
                _cols[col].Width = w + extraSpace;
            }
        }
        #endregion

        #region Sorting
        /// <summary>The column last sorted, or null.</summary>
        public Column SortColumn { get { return _sortColumn >= 0 && _sortColumn < _cols.Count ? _cols[_sortColumn] : null; } }

        /// <summary>Shows the sort sign at a column without sorting.</summary>
        public void ShowSortAt(SortFlags order, int col)
        {
            _sortColumn = col;
            _sortOrder = order;
            if (col >= 0 && col < _cols.Count) _cols[col].Sort = order;
            Invalidate();
        }

        /// <summary>Sorts the scrolling rows by one column; tree nodes are sorted among their siblings.</summary>
        public void Sort(SortFlags order, int col)
        {
            if (col < 0 || col >= _cols.Count) return;
            if ((order & SortFlags.UseColSort) != 0) order = _cols[col].Sort;
            FinishEditing();
            if ((order & (SortFlags.Ascending | SortFlags.Descending)) != 0)
            {
                Row current = _row >= 0 && _row < _rows.Count ? _rows[_row] : null;
                Column column = _cols[col];
                bool desc = (order & SortFlags.Descending) != 0;
                Comparison<List<Row>> compare = (a, b) =>
                {
                    Cell ca = a[0].GetCell(column, false), cb = b[0].GetCell(column, false);
                    int n = CompareValues(ca == null ? null : ca.Data, cb == null ? null : cb.Data);
                    return desc ? -n : n;
                };
                List<Row> sorted = SortBlock(_rows.List.GetRange(_rows.Fixed, _rows.Count - _rows.Fixed).ConvertAll(r => (Row)r), compare);
                _rows.List.RemoveRange(_rows.Fixed, _rows.Count - _rows.Fixed);
                _rows.List.AddRange(sorted);
                _sortColumn = col;
                _sortOrder = order;
                column.Sort = order;
                if (current != null) { _row = _rowSel = current.Index; }
                OnStructureChanged();
            }
            if (AfterSort != null) AfterSort(this, new SortColEventArgs(col, order));
        }

        /// <summary>Sorts a run of rows: each top-level group (a node with what is below it) moves whole.</summary>
        private static List<Row> SortBlock(List<Row> rows, Comparison<List<Row>> compare)
        {
            var groups = new List<List<Row>>();
            int level = int.MaxValue;
            foreach (Row r in rows) if (r.IsNode) level = Math.Min(level, r.Level);
            foreach (Row r in rows)
            {
                if (groups.Count == 0 || !r.IsNode || r.Level <= level)
                {
                    if (groups.Count == 0 || level == int.MaxValue || r.IsNode && r.Level <= level) groups.Add(new List<Row>());
                }
                groups[groups.Count - 1].Add(r);
            }
            var stable = new List<List<Row>>(groups);
            groups.Sort((a, b) => { int n = compare(a, b); return n != 0 ? n : stable.IndexOf(a).CompareTo(stable.IndexOf(b)); });
            var result = new List<Row>();
            foreach (List<Row> g in groups)
            {
                result.Add(g[0]);
                if (g.Count > 1) result.AddRange(SortBlock(g.GetRange(1, g.Count - 1), compare));
            }
            return result;
        }

        private static int CompareValues(object a, object b)
        {
            if (a == null || a is DBNull) return b == null || b is DBNull ? 0 : -1;
            if (b == null || b is DBNull) return 1;
            if (a.GetType() == b.GetType() && a is IComparable) return ((IComparable)a).CompareTo(b);
            double x, y;
            if (double.TryParse(Convert.ToString(a), out x) && double.TryParse(Convert.ToString(b), out y)) return x.CompareTo(y);
            return string.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCultureIgnoreCase);
        }
        #endregion

        #region Editing
        public bool StartEditing() { return StartEditing(_row, _col); }

        /// <summary>
        /// Always edits through one plain TextBox. No drop-down list, date picker or other editor
        /// is chosen from the column's settings, as ComponentOne would do.
        /// </summary>
        public bool StartEditing(int row, int col)
        {
            if (!AllowEditing || row < _rows.Fixed || col < _cols.Fixed || row >= _rows.Count || col >= _cols.Count) return false;
            if (!_rows[row].AllowEditing || !_cols[col].AllowEditing) return false;
            if (GetCellCheck(row, col) != CheckEnum.None)
            {
                ToggleCheck(row, col);
                return false;
            }
            if (BeforeEdit != null) BeforeEdit(this, new RowColEventArgs(row, col));
            ShowCell(row, col);
            if (_editor == null)
            {
                _editor = new TextBox { BorderStyle = System.Windows.Forms.BorderStyle.None, Visible = false };
                _editor.KeyDown += OnEditorKeyDown;
                _editor.LostFocus += delegate { FinishEditing(); };
                Controls.Add(_editor);
            }
            _editRow = row;
            _editCol = col;
            Rectangle rect = GetCellRect(row, col);
            _editor.Bounds = new Rectangle(rect.X + 2, rect.Y + 2, Math.Max(10, rect.Width - 4), Math.Max(10, rect.Height - 4));
            CellStyle style = _styles["Editor"];
            _editor.BackColor = style.BackColor.IsEmpty ? SystemColors.Window : style.BackColor;
            _editor.ForeColor = style.ForeColor.IsEmpty ? SystemColors.WindowText : style.ForeColor;
            _editor.Text = GetDataDisplay(row, col);
            _editor.Visible = true;
            _editor.Focus();
            _editor.SelectAll();
            return true;
        }

        /// <summary>Ends editing, writing the editor's text into the cell.</summary>
        internal void FinishEditing() { FinishEditing(false); }

        internal void FinishEditing(bool cancel)
        {
            if (_editor == null || !_editor.Visible) return;
            _editor.Visible = false;
            if (!cancel && _editRow < _rows.Count && _editCol < _cols.Count)
            {
                SetData(_editRow, _editCol, _editor.Text);
                if (AfterEdit != null) AfterEdit(this, new RowColEventArgs(_editRow, _editCol));
            }
            Focus();
        }

        private void OnEditorKeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Escape) { FinishEditing(true); e.Handled = true; }
            else if (e.KeyCode == Keys.Enter) { FinishEditing(false); e.Handled = true; MoveAfterKey(KeyActionEnter); }
            else if (e.KeyCode == Keys.Tab) { FinishEditing(false); e.Handled = true; MoveAfterKey(KeyActionTab); }
        }

        private void MoveAfterKey(KeyActionEnum action)
        {
            if (action == KeyActionEnum.MoveDown && _row + 1 < _rows.Count) Select(_row + 1, _col);
            else if (action == KeyActionEnum.MoveAcross && _col + 1 < _cols.Count) Select(_row, _col + 1);
            else if (action == KeyActionEnum.MoveAcross && _row + 1 < _rows.Count) Select(_row + 1, _cols.Fixed);
        }

        /// <summary>The check box a cell shows: its own, or one for a true/false value.</summary>
        private void ToggleCheck(int row, int col)
        {
            CheckEnum c = GetCellCheck(row, col);
            CheckEnum next;
            switch (c)
            {
                case CheckEnum.Checked: next = CheckEnum.Unchecked; break;
                case CheckEnum.Unchecked: next = CheckEnum.Checked; break;
                case CheckEnum.TSChecked: next = CheckEnum.TSUnchecked; break;
                default: next = CheckEnum.TSChecked; break;
            }
            SetCellCheck(row, col, next);
            if (AfterEdit != null) AfterEdit(this, new RowColEventArgs(row, col));
        }
        #endregion

        #region Mouse and keys
        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (BeforeMouseDown != null)
            {
                var b = new BeforeMouseDownEventArgs(e.Button, e.X, e.Y);
                BeforeMouseDown(this, b);
                if (b.Cancel) return;
            }
            base.OnMouseDown(e);
            Focus();
            HitTestInfo hit = HitTest(e.X, e.Y);
            if (hit.Row < 0 || hit.Column < 0) return;
            if (e.Button == MouseButtons.Left)
            {
                switch (hit.Type)
                {
                    case HitTestTypeEnum.TreeButton:
                        Node node = _rows[hit.Row].Node;
                        node.Collapsed = !node.Collapsed;
                        return;
                    case HitTestTypeEnum.ColumnResize:
                        _resizeCol = hit.Column;
                        return;
                    case HitTestTypeEnum.ColumnHeader:
                        if (AllowSorting != AllowSortingEnum.None && _cols[hit.Column].AllowSorting)
                            Sort(_sortColumn == hit.Column && (_sortOrder & SortFlags.Ascending) != 0 ? SortFlags.Descending : SortFlags.Ascending, hit.Column);
                        return;
                    case HitTestTypeEnum.Checkbox:
                        Select(hit.Row, hit.Column);
                        if (AllowEditing && _rows[hit.Row].AllowEditing && _cols[hit.Column].AllowEditing) ToggleCheck(hit.Row, hit.Column);
                        return;
                }
            }
            if (hit.Row < _rows.Fixed) return;
            int col = hit.Column < _cols.Fixed ? Math.Max(_cols.Fixed, Math.Min(_col, _cols.Count - 1)) : hit.Column;
            if (_selectionMode == SelectionModeEnum.ListBox)
            {
                if ((ModifierKeys & Keys.Control) != 0) _rows[hit.Row].Selected = !_rows[hit.Row].Selected;
                else if ((ModifierKeys & Keys.Shift) != 0 && _row >= _rows.Fixed)
                    for (int r = Math.Min(_row, hit.Row); r <= Math.Max(_row, hit.Row); r++) _rows[r].Selected = true;
                else if (e.Button == MouseButtons.Left || !_rows[hit.Row].Selected)
                {
                    foreach (Row r in _rows) r.Selected = false;
                    _rows[hit.Row].Selected = true;
                }
                Select(hit.Row, col);
                if (SelChange != null) SelChange(this, EventArgs.Empty);
            }
            else if ((ModifierKeys & Keys.Shift) != 0 && _selectionMode != SelectionModeEnum.Row)
                SetSelection(_row, _col, hit.Row, col);
            else
                Select(hit.Row, col);
            if (e.Button == MouseButtons.Left && AllowDragging == AllowDraggingEnum.Rows
                && _rows[hit.Row].AllowDragging)
                _dragRow = hit.Row;
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            HitTestInfo hit = HitTest(e.X, e.Y);
            _mouseRow = hit.Row;
            _mouseCol = hit.Column;
            if (_resizeCol >= 0 && e.Button == MouseButtons.Left)
                _cols[_resizeCol].Width = Math.Max(4, e.X - ColLeft(_resizeCol));
            Cursor = _resizeCol >= 0 || hit.Type == HitTestTypeEnum.ColumnResize ? Cursors.VSplit : Cursors.Default;
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            _resizeCol = -1;
            if (_dragRow >= 0)
            {
                HitTestInfo hit = HitTest(e.X, e.Y);
                if (hit.Row >= _rows.Fixed && hit.Row != _dragRow)
                {
                    _rows.MoveRange(_dragRow, 1, hit.Row);
                    Select(hit.Row, _col);
                }
            }
            _dragRow = -1;
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            _mouseRow = _mouseCol = -1;
        }

        protected override void OnDoubleClick(EventArgs e)
        {
            base.OnDoubleClick(e);
            HitTestInfo hit = HitTest(PointToClient(MousePosition));
            if (hit.Type == HitTestTypeEnum.Cell && hit.Column == _tree.Column && _rows[hit.Row].IsNode && _rows[hit.Row].Node.Children > 0)
                _rows[hit.Row].Node.Collapsed = !_rows[hit.Row].Node.Collapsed;
            else if (hit.Type == HitTestTypeEnum.Cell && AllowEditing)
                StartEditing(hit.Row, hit.Column);
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            if (!_vScroll.Visible) return;
            int value = _vScroll.Value - e.Delta / 120 * _rows.DefaultSize * 3;
            _vScroll.Value = Math.Max(0, Math.Min(Math.Max(0, _vScroll.Maximum - _vScroll.LargeChange + 1), value));
            Invalidate();
        }

        protected override bool IsInputKey(Keys keyData)
        {
            switch (keyData & Keys.KeyCode)
            {
                case Keys.Up: case Keys.Down: case Keys.Left: case Keys.Right: case Keys.Home: case Keys.End:
                case Keys.PageUp: case Keys.PageDown: case Keys.Enter:
                    return true;
            }
            return base.IsInputKey(keyData);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled) return;
            int row = _row, col = _col;
            int page = Math.Max(1, BottomRow - TopRow);
            switch (e.KeyCode)
            {
                case Keys.Up: row = NextShownRow(row, -1); break;
                case Keys.Down: row = NextShownRow(row, 1); break;
                case Keys.Left:
                    if (col == _tree.Column && row >= 0 && _rows[row].IsNode && !_rows[row].IsCollapsed && _rows[row].Node.Children > 0) { _rows[row].Node.Collapsed = true; return; }
                    col = Math.Max(_cols.Fixed, col - 1); break;
                case Keys.Right:
                    if (col == _tree.Column && row >= 0 && _rows[row].IsNode && _rows[row].IsCollapsed) { _rows[row].Node.Collapsed = false; return; }
                    col = Math.Min(_cols.Count - 1, col + 1); break;
                case Keys.PageUp: for (int i = 0; i < page; i++) row = NextShownRow(row, -1); break;
                case Keys.PageDown: for (int i = 0; i < page; i++) row = NextShownRow(row, 1); break;
                case Keys.Home: row = NextShownRow(_rows.Fixed - 1, 1); break;
                case Keys.End: row = NextShownRow(_rows.Count, -1); break;
                case Keys.F2: StartEditing(); return;
                case Keys.Space:
                    if (row >= _rows.Fixed && col >= 0 && GetCellCheck(row, col) != CheckEnum.None && AllowEditing) ToggleCheck(row, col);
                    return;
                case Keys.Enter: MoveAfterKey(KeyActionEnter); return;
                case Keys.C:
                    if (e.Control && AutoClipboard) Clipboard.SetText(GetDataDisplay(_row, _col));
                    return;
                default: return;
            }
            e.Handled = true;
            if (row < _rows.Fixed || row >= _rows.Count) return;
            if (_selectionMode == SelectionModeEnum.ListBox && !e.Control)
            {
                foreach (Row r in _rows) r.Selected = false;
                _rows[row].Selected = true;
            }
            if (e.Shift && _selectionMode != SelectionModeEnum.Row && _selectionMode != SelectionModeEnum.ListBox)
                SetSelection(_row, _col, row, col);
            else
                Select(row, col);
            ShowCell(row, col);
        }

        private int NextShownRow(int row, int step)
        {
            for (int r = row + step; r >= _rows.Fixed && r < _rows.Count; r += step)
                if (_rows[r].Shown) return r;
            return row;
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (e.Handled || char.IsControl(e.KeyChar)) return;
            if ((EditOptions & EditFlags.AutoSearch) != 0 && !AllowEditing)
            {
                for (int r = _row + 1; r < _rows.Count + _row; r++)
                {
                    int i = r >= _rows.Count ? r - _rows.Count + _rows.Fixed : r;
                    if (i >= _rows.Fixed && _rows[i].Shown && GetDataDisplay(i, _col).StartsWith(e.KeyChar.ToString(), StringComparison.CurrentCultureIgnoreCase))
                    {
                        Select(i, _col);
                        ShowCell(i, _col);
                        break;
                    }
                }
            }
            else if (AllowEditing && StartEditing())
            {
                _editor.Text = e.KeyChar.ToString();
                _editor.SelectionStart = 1;
            }
            e.Handled = true;
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            UpdateScrollBars();
        }

        protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); Invalidate(); }
        protected override void OnLostFocus(EventArgs e) { base.OnLostFocus(e); Invalidate(); }
        #endregion

        #region Painting
        private CellStyle StyleFor(int row, int col)
        {
            var s = new CellStyle();
            s.Apply(_styles.Normal);
            if (row >= _rows.Fixed && col >= _cols.Fixed && _styles.Alternate != null && (row - _rows.Fixed) % 2 == 1) s.Apply(_styles.Alternate);
            if (row < _rows.Fixed || col < _cols.Fixed) s.Apply(_styles.Fixed);
            s.Apply(_cols[col].Style);
            s.Apply(_rows[row].Style);
            Cell cell = CellAt(row, col, false);
            if (cell != null) s.Apply(cell.Style);
            bool highlight = HighLight == HighLightEnum.Always || HighLight == HighLightEnum.WithFocus && Focused;
            if (highlight && IsSelected(row, col)) s.Apply(_row == row && _col == col && _selectionMode != SelectionModeEnum.Row && _selectionMode != SelectionModeEnum.ListBox ? _styles.Focus : null);
            if (highlight && IsSelected(row, col) && !(_row == row && _col == col && IsCellMode)) s.Apply(_styles.Highlight);
            if (!s.HasTextAlign)
                s.TextAlign = row < _rows.Fixed ? _cols[col].TextAlignFixed : _cols[col].TextAlign;
            return s;
        }

        private bool IsCellMode { get { return _selectionMode == SelectionModeEnum.Default || _selectionMode == SelectionModeEnum.CellRange; } }

        protected override void OnPaint(PaintEventArgs e)
        {
            Graphics g = e.Graphics;
            Rectangle area = DataArea;
            CellStyle empty = _styles.EmptyArea;
            using (var b = new SolidBrush(empty.BackColor.IsEmpty ? SystemColors.AppWorkspace : empty.BackColor)) g.FillRectangle(b, ClientRectangle);
            if (!_redraw) return;
            int fixedW = FixedWidth, fixedH = FixedHeight;
            // scrolling cells first, then the fixed rows and columns over them
            PaintRange(g, _rows.Fixed, _rows.Count, _cols.Fixed, _cols.Count, new Rectangle(fixedW, fixedH, area.Width - fixedW, area.Height - fixedH));
            PaintRange(g, 0, _rows.Fixed, _cols.Fixed, _cols.Count, new Rectangle(fixedW, 0, area.Width - fixedW, fixedH));
            PaintRange(g, _rows.Fixed, _rows.Count, 0, _cols.Fixed, new Rectangle(0, fixedH, fixedW, area.Height - fixedH));
            PaintRange(g, 0, _rows.Fixed, 0, _cols.Fixed, new Rectangle(0, 0, fixedW, fixedH));
            if (Focused && _row >= _rows.Fixed && _col >= _cols.Fixed && _row < _rows.Count && _col < _cols.Count && IsCellMode)
            {
                Rectangle r = GetCellRect(_row, _col);
                r.Width--; r.Height--;
                ControlPaint.DrawFocusRectangle(g, r);
            }
            base.OnPaint(e);
        }

        private void PaintRange(Graphics g, int r1, int r2, int c1, int c2, Rectangle clip)
        {
            if (clip.Width <= 0 || clip.Height <= 0) return;
            Region old = g.Clip;
            g.SetClip(clip);
            for (int r = r1; r < r2; r++)
            {
                if (!_rows[r].Shown) continue;
                int top = RowTop(r), h = _rows[r].Height;
                if (top + h < clip.Top) continue;
                if (top > clip.Bottom) break;
                for (int c = c1; c < c2; c++)
                {
                    int w = ColWidth(c);
                    if (w <= 0) continue;
                    int left = ColLeft(c);
                    if (left + w < clip.Left || left > clip.Right) continue;
                    var bounds = new Rectangle(left, top, w, h);
                    CellStyle style = StyleFor(r, c);
                    string text = GetDataDisplay(r, c);
                    Image image = GetCellImage(r, c);
                    if (DrawMode == DrawModeEnum.OwnerDraw && OwnerDrawCell != null)
                    {
                        var e = new OwnerDrawCellEventArgs(this, g, r, c, bounds, style, text, image);
                        OwnerDrawCell(this, e);
                        if (e.Handled) continue;
                        style = e.Style; text = e.Text; image = e.Image;
                    }
                    PaintCell(g, r, c, bounds, style, text, image);
                }
            }
            g.Clip = old;
        }

        internal void PaintCell(Graphics g, int row, int col, Rectangle bounds, CellStyle style, string text, Image image)
        {
            bool isFixed = row < _rows.Fixed || col < _cols.Fixed;
            using (var b = new SolidBrush(style.BackColor.IsEmpty ? SystemColors.Window : style.BackColor)) g.FillRectangle(b, bounds);
            using (var p = new Pen(isFixed ? SystemColors.ControlDark : SystemColors.ControlLight))
            {
                g.DrawLine(p, bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
                g.DrawLine(p, bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);
            }
            Rectangle inner = Rectangle.Inflate(bounds, -2, 0);
            // Only the plus/minus symbols are drawn. No lines join the tree nodes, whatever the
            // tree style, unlike ComponentOne.
            if (col == _tree.Column && row < _rows.Count && _rows[row].IsNode)
            {
                Row r = _rows[row];
                int indent = (r.Level + 1) * _tree.Indent;
                Rectangle btn = TreeButtonRect(row);
                if ((_tree.Style & TreeStyleFlags.Symbols) != 0 && r.Node.Children > 0)
                {
                    g.FillRectangle(Brushes.White, btn);
                    using (var p = new Pen(_tree.LineColor)) g.DrawRectangle(p, btn);
                    int my = btn.Top + btn.Height / 2, mx = btn.Left + btn.Width / 2;
                    g.DrawLine(Pens.Black, btn.Left + 2, my, btn.Right - 2, my);
                    if (r.IsCollapsed) g.DrawLine(Pens.Black, mx, btn.Top + 2, mx, btn.Bottom - 2);
                }
                inner.X += indent;
                inner.Width -= indent;
            }
            CheckEnum check = row < _rows.Count && col < _cols.Count ? GetCellCheck(row, col) : CheckEnum.None;
            if (check != CheckEnum.None)
            {
                if (GetData(row, col) is bool) text = null;
                Rectangle box = CheckRect(row, col);
                ButtonState state = check == CheckEnum.Checked || check == CheckEnum.TSChecked ? ButtonState.Checked : ButtonState.Normal;
                if (check == CheckEnum.TSGrayed) state = ButtonState.Checked | ButtonState.Inactive;
                ControlPaint.DrawCheckBox(g, box, state | ButtonState.Flat);
                inner.X = box.Right + 3;
                inner.Width = Math.Max(0, bounds.Right - inner.X);
            }
            if (image != null)
            {
                int size = Math.Min(16, bounds.Height - 2);
                g.DrawImage(image, new Rectangle(inner.X, bounds.Top + (bounds.Height - size) / 2, size, size));
                inner.X += size + 2;
                inner.Width -= size + 2;
            }
            if (!string.IsNullOrEmpty(text) && inner.Width > 0)
            {
                TextFormatFlags flags = TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix | Align(style.TextAlign, text);
                if (style.WordWrap) flags |= TextFormatFlags.WordBreak;
                TextRenderer.DrawText(g, text, style.Font ?? Font, inner, style.ForeColor.IsEmpty ? ForeColor : style.ForeColor, flags);
            }
            if (row < _rows.Fixed && col == _sortColumn && ShowSort && row == _rows.Fixed - 1)
            {
                int x = bounds.Right - 12, y = bounds.Top + bounds.Height / 2;
                Point[] tri = (_sortOrder & SortFlags.Descending) != 0
                    ? new[] { new Point(x, y - 2), new Point(x + 8, y - 2), new Point(x + 4, y + 3) }
                    : new[] { new Point(x, y + 3), new Point(x + 8, y + 3), new Point(x + 4, y - 2) };
                g.FillPolygon(Brushes.Gray, tri);
            }
        }

        private static TextFormatFlags Align(TextAlignEnum align, string text)
        {
            if (align == TextAlignEnum.GeneralCenter)
            {
                double d;
                align = double.TryParse(text, out d) ? TextAlignEnum.RightCenter : TextAlignEnum.LeftCenter;
            }
            TextFormatFlags f = TextFormatFlags.VerticalCenter;
            if (align == TextAlignEnum.CenterCenter) f |= TextFormatFlags.HorizontalCenter;
            else if (align == TextAlignEnum.RightCenter) f |= TextFormatFlags.Right;
            return f;
        }

        private Rectangle TreeButtonRect(int row)
        {
            Rectangle cell = GetCellRect(row, _tree.Column);
            int x = cell.Left + 2 + _rows[row].Level * _tree.Indent + (_tree.Indent - 9) / 2;
            return new Rectangle(x, cell.Top + (cell.Height - 9) / 2, 9, 9);
        }

        private Rectangle CheckRect(int row, int col)
        {
            Rectangle cell = GetCellRect(row, col);
            int x = cell.Left + 3;
            if (col == _tree.Column && _rows[row].IsNode) x += (_rows[row].Level + 1) * _tree.Indent;
            return new Rectangle(x, cell.Top + (cell.Height - 13) / 2, 13, 13);
        }
        #endregion

        #region Printing
        public GridPrinter PrintParameters { get { return _printer ?? (_printer = new GridPrinter()); } }

        /// <summary>Prints the grid's shown rows page by page. Header and footer are split at tabs into a
        /// left, a centred and a right part; {0} is the page number and {1} the number of pages.</summary>
        public bool PrintGrid(string docName, PrintGridFlags flags, string header, string footer)
        {
            PrintDocument doc = PrintParameters.PrintDocument;
            doc.DocumentName = docName;
            int page = 0;
            List<int> pageStarts = null;
            // Mono's printer pages (not a preview) place text in points while lines use the page unit
            _textScale = !doc.PrintController.IsPreview && Type.GetType("Mono.Runtime") != null ? 72f / 100f : 1f;
            PrintPageEventHandler handler = (s, e) =>
            {
                if (pageStarts == null) pageStarts = Paginate(e, flags, header, footer);
                PrintPage(e, flags, header, footer, pageStarts, page++);
            };
            doc.PrintPage += handler;
            try { doc.Print(); }
            finally { doc.PrintPage -= handler; }
            return true;
        }

        private float _textScale = 1f;

        /// <summary>Draws text at a point (libgdiplus prints nothing drawn into a layout rectangle).</summary>
        private void PrintText(Graphics g, string text, Font font, float x, float y)
        {
            g.DrawString(text, font, Brushes.Black, x * _textScale, y * _textScale);
        }

        private float PrintScale(Rectangle margins, PrintGridFlags flags)
        {
            int total = 0;
            foreach (Column c in _cols) if (c.Visible) total += c.Width;
            return (flags & PrintGridFlags.FitToPageWidth) != 0 && total > margins.Width ? (float)margins.Width / total : 1f;
        }

        private RectangleF PrintBody(PrintPageEventArgs e, string header, string footer)
        {
            Font hf = PrintParameters.HeaderFont ?? Font, ff = PrintParameters.FooterFont ?? Font;
            RectangleF m = e.MarginBounds;
            float top = string.IsNullOrEmpty(header) ? 0 : hf.GetHeight(e.Graphics) + 8;
            float bottom = string.IsNullOrEmpty(footer) ? 0 : ff.GetHeight(e.Graphics) + 8;
            return new RectangleF(m.Left, m.Top + top, m.Width, m.Height - top - bottom);
        }

        /// <summary>The first scrolling row of each page.</summary>
        private List<int> Paginate(PrintPageEventArgs e, PrintGridFlags flags, string header, string footer)
        {
            float scale = PrintScale(e.MarginBounds, flags);
            RectangleF body = PrintBody(e, header, footer);
            float fixedHeight = 0;
            for (int r = 0; r < _rows.Fixed && r < _rows.Count; r++) if (_rows[r].Shown) fixedHeight += _rows[r].Height * scale;
            var starts = new List<int> { _rows.Fixed };
            float y = fixedHeight;
            for (int r = _rows.Fixed; r < _rows.Count; r++)
            {
                if (!_rows[r].Shown) continue;
                float h = _rows[r].Height * scale;
                if (y + h > body.Height && y > fixedHeight) { starts.Add(r); y = fixedHeight; }
                y += h;
            }
            return starts;
        }

        private void PrintPage(PrintPageEventArgs e, PrintGridFlags flags, string header, string footer, List<int> starts, int page)
        {
            Graphics g = e.Graphics;
            float scale = PrintScale(e.MarginBounds, flags);
            RectangleF body = PrintBody(e, header, footer);
            Font hf = PrintParameters.HeaderFont ?? Font, ff = PrintParameters.FooterFont ?? Font;
            PrintParts(g, header, hf, page, starts.Count, new RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, hf.GetHeight(g)));
            PrintParts(g, footer, ff, page, starts.Count, new RectangleF(e.MarginBounds.Left, e.MarginBounds.Bottom - ff.GetHeight(g), e.MarginBounds.Width, ff.GetHeight(g)));
            int end = page + 1 < starts.Count ? starts[page + 1] : _rows.Count;
            float y = body.Top;
            for (int r = 0; r < end; r++)
            {
                if (!_rows[r].Shown || r >= _rows.Fixed && r < starts[page]) continue;
                float h = _rows[r].Height * scale, x = body.Left;
                for (int c = 0; c < _cols.Count; c++)
                {
                    if (!_cols[c].Visible) continue;
                    var cell = new RectangleF(x, y, _cols[c].Width * scale, h);
                    if (r < _rows.Fixed) g.FillRectangle(Brushes.LightGray, cell);
                    g.DrawRectangle(Pens.Gray, cell.X, cell.Y, cell.Width, cell.Height);
                    string text = GetDataDisplay(r, c);
                    if (c == _tree.Column && _rows[r].IsNode) text = new string(' ', _rows[r].Level * 2) + text;
                    CheckEnum check = GetCellCheck(r, c);
                    if (GetData(r, c) is bool) text = "";
                    if (check == CheckEnum.Checked || check == CheckEnum.TSChecked) text = "[x] " + text;
                    else if (check != CheckEnum.None) text = "[ ] " + text;
                    using (var font = new Font(Font.FontFamily, Math.Max(4f, Font.Size * scale), Font.Style))
                    {
                        GraphicsState state = g.Save();
                        g.SetClip(cell);
                        PrintText(g, text, font, cell.X + 2, cell.Y + 1);
                        g.Restore(state);
                    }
                    x += cell.Width;
                }
                y += h;
            }
            e.HasMorePages = page + 1 < starts.Count;
        }

        private void PrintParts(Graphics g, string text, Font font, int page, int pages, RectangleF line)
        {
            if (string.IsNullOrEmpty(text)) return;
            string[] parts = string.Format(text, page + 1, pages).Split('\t');
            for (int i = 0; i < parts.Length && i < 3; i++)
            {
                // left, centred and right part, each drawn at a point (see PrintPage)
                float width = g.MeasureString(parts[i], font).Width;
                float x = i == 0 ? line.Left : i == 1 ? line.Left + (line.Width - width) / 2 : line.Right - width;
                PrintText(g, parts[i], font, x, line.Top);
            }
        }
        #endregion
    }
}

namespace C1.Win.C1FlexGrid
{
    /// <summary>Reads the "Key:Value;" texts of StyleInfo and ColumnInfo (values may be in quotes).</summary>
    internal static class StyleText
    {
        public static IEnumerable<KeyValuePair<string, string>> Pairs(string text)
        {
            int i = 0;
            while (i < text.Length)
            {
                int colon = text.IndexOf(':', i);
                if (colon < 0) yield break;
                string key = text.Substring(i, colon - i).Trim();
                string value;
                if (colon + 1 < text.Length && text[colon + 1] == '"')
                {
                    int close = text.IndexOf('"', colon + 2);
                    if (close < 0) close = text.Length;
                    value = text.Substring(colon + 2, close - colon - 2);
                    i = text.IndexOf(';', Math.Min(close, text.Length - 1));
                    i = i < 0 ? text.Length : i + 1;
                }
                else
                {
                    int semi = text.IndexOf(';', colon + 1);
                    if (semi < 0) semi = text.Length;
                    value = text.Substring(colon + 1, semi - colon - 1);
                    i = semi + 1;
                }
                yield return new KeyValuePair<string, string>(key, value);
            }
        }

        public static void Apply(CellStyle style, string text)
        {
            foreach (KeyValuePair<string, string> p in Pairs(text))
            {
                try
                {
                    switch (p.Key)
                    {
                        case "BackColor": style.BackColor = (Color)new ColorConverter().ConvertFromInvariantString(p.Value); break;
                        case "ForeColor": style.ForeColor = (Color)new ColorConverter().ConvertFromInvariantString(p.Value); break;
                        case "Font": style.Font = (Font)new FontConverter().ConvertFromInvariantString(p.Value); break;
                        case "TextAlign": style.TextAlign = (TextAlignEnum)Enum.Parse(typeof(TextAlignEnum), p.Value); style.HasTextAlign = true; break;
                        case "WordWrap": style.WordWrap = p.Value == "True"; break;
                        case "DataType": style.DataType = Type.GetType(p.Value); break;
                    }
                }
                catch (Exception) { }   // a value this stand-in cannot read keeps the default
            }
        }
    }
}

namespace C1.Win.C1FlexGrid.Util.BaseControls
{
    /// <summary>
    /// Only None exists in this stub. ComponentOne's enum has further border styles.
    /// </summary>
    public enum BorderStyleEnum { None }
}
