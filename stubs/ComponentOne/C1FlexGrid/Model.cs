// Stand-in for ComponentOne C1.Win.C1FlexGrid (rows, columns, cells, styles, tree nodes): written
// from the suite's callers only. Row 0.. Rows.Fixed-1 and column 0.. Cols.Fixed-1 are the fixed
// header cells; a cell value is kept in its row, keyed by the column object.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace C1.Win.C1FlexGrid
{
    public enum CheckEnum { None, Checked, Unchecked, TSChecked, TSUnchecked, TSGrayed }
    [Flags] public enum SortFlags { None = 0, Ascending = 1, Descending = 2, UseColSort = 4 }
    /// <summary>GeneralCenter (the default) puts numbers right and text left.</summary>
    public enum TextAlignEnum { GeneralCenter, LeftCenter, CenterCenter, RightCenter }
    /// <summary>
    /// This enum has only five node types; the library's NodeTypeEnum also has Parent, FirstSibling
    /// and LastSibling, which callers of this stub cannot ask GetNode or AddNode for.
    /// </summary>
    public enum NodeTypeEnum { Root, FirstChild, LastChild, NextSibling, PreviousSibling }
    [Flags] public enum TreeStyleFlags { Lines = 1, Symbols = 2, ButtonBar = 4, Leaf = 8, Complete = Lines | Symbols }
    public enum HitTestTypeEnum { None, Cell, ColumnHeader, RowHeader, Checkbox, ColumnResize, TreeButton, EmptyArea }
    public enum VisualStyle { System, Office2007Blue, Office2007Silver }

    /// <summary>The look of cells: colours, font and alignment.</summary>
    public class CellStyle
    {
        internal CellStyle() { }
        public Color BackColor { get; set; }
        public Color ForeColor { get; set; }
        public Font Font { get; set; }
        /// <summary>
        /// TextAlign, HasTextAlign, WordWrap and DataType are internal fields here, so code outside
        /// this assembly cannot set them; in the library, TextAlign, WordWrap and DataType are
        /// public properties of CellStyle.
        /// </summary>
        internal TextAlignEnum TextAlign;
        internal bool HasTextAlign, WordWrap;
        internal Type DataType;

        internal void Apply(CellStyle other)
        {
            if (other == null) return;
            if (!other.BackColor.IsEmpty) BackColor = other.BackColor;
            if (!other.ForeColor.IsEmpty) ForeColor = other.ForeColor;
            if (other.Font != null) Font = other.Font;
            if (other.HasTextAlign) { TextAlign = other.TextAlign; HasTextAlign = true; }
            WordWrap |= other.WordWrap;
        }
    }

    public class CellStyleCollection
    {
        private readonly Dictionary<string, CellStyle> _styles = new Dictionary<string, CellStyle>(StringComparer.OrdinalIgnoreCase);

        internal CellStyleCollection() { Clear(); }

        public CellStyle this[string name] { get { CellStyle s; return _styles.TryGetValue(name, out s) ? s : null; } }
        public CellStyle Normal { get { return this["Normal"]; } }
        public CellStyle Alternate { get { return this["Alternate"]; } }
        public CellStyle Fixed { get { return this["Fixed"]; } }
        public CellStyle Highlight { get { return this["Highlight"]; } }
        public CellStyle Focus { get { return this["Focus"]; } }
        public CellStyle Editor { get { return this["Editor"]; } }
        public CellStyle EmptyArea { get { return this["EmptyArea"]; } }
        internal CellStyle Add(string name)
        {
            CellStyle s = this[name];
            if (s == null) _styles[name] = s = new CellStyle();
            return s;
        }

        public void Clear()
        {
            _styles.Clear();
            Add("Normal").BackColor = SystemColors.Window;
            Normal.ForeColor = SystemColors.WindowText;
            Add("Alternate");
            Add("Fixed").BackColor = SystemColors.Control;
            Fixed.ForeColor = SystemColors.ControlText;
            Add("Highlight").BackColor = SystemColors.Highlight;
            Highlight.ForeColor = SystemColors.HighlightText;
            Add("Focus");
            Add("Editor");
            Add("EmptyArea").BackColor = SystemColors.AppWorkspace;
        }

    }

    /// <summary>What rows and columns share.</summary>
    public abstract class RowCol
    {
        internal C1FlexGrid Grid;
        private bool _visible = true;
        private int _size = -1;

        public object UserData { get; set; }
        public CellStyle Style { get; set; }
        public bool AllowEditing { get; set; } = true;
        public bool AllowDragging { get; set; } = true;
        public abstract int Index { get; }

        public bool Visible
        {
            get { return _visible; }
            set { _visible = value; Invalidate(); }
        }

        internal int SizeValue { get { return _size; } set { _size = value; Invalidate(); } }

        internal void Invalidate() { if (Grid != null) Grid.OnLayoutChanged(); }
    }

    public class Row : RowCol
    {
        internal readonly Dictionary<Column, Cell> Cells = new Dictionary<Column, Cell>();
        internal int Level = -1;          // tree level; -1: no node
        internal bool IsCollapsed;
        private bool _selected;

        public override int Index { get { return Grid == null ? -1 : Grid.Rows.IndexOf(this); } }
        /// <summary>Makes the row a node (level 0 unless set) or a plain row.</summary>
        public bool IsNode
        {
            get { return Level >= 0; }
            set { if (value != IsNode) { Level = value ? 0 : -1; if (Grid != null) Grid.OnStructureChanged(); } }
        }
        private Node _node;
        public Node Node { get { return IsNode ? _node ?? (_node = new Node(this)) : null; } }

        public int Height
        {
            get { return SizeValue < 0 && Grid != null ? Grid.Rows.DefaultSize : SizeValue; }
            set { SizeValue = value; }
        }

        public bool Selected
        {
            get { return _selected; }
            set { _selected = value; Invalidate(); }
        }

        /// <summary>
        /// StyleFixed here is the same object as Style, so setting one also changes the other; in
        /// the library, a row's fixed-cell style is kept apart from the style of its scrollable
        /// cells.
        /// </summary>
        public CellStyle StyleFixed { get { return Style; } set { Style = value; } }
        /// <summary>The row's own style, made when first asked for, so that a change shows in this row only.</summary>
        public CellStyle StyleDisplay { get { return Style ?? (Style = new CellStyle()); } }

        /// <summary>The text of the row's first fixed cell.</summary>
        public string Caption
        {
            get { return Grid == null || Grid.Cols.Count == 0 ? null : Convert.ToString(this[0]); }
            set { if (Grid != null && Grid.Cols.Count > 0) this[0] = value; }
        }

        public object this[int col]
        {
            get { return Grid.GetData(Index, col); }
            set { Grid.SetData(Index, col, value); }
        }

        public object this[string colName]
        {
            get { return this[Grid.Cols.IndexOf(colName)]; }
            set { this[Grid.Cols.IndexOf(colName)] = value; }
        }

        internal Cell GetCell(Column col, bool create)
        {
            Cell cell;
            if (!Cells.TryGetValue(col, out cell) && create) Cells[col] = cell = new Cell();
            return cell;
        }

        /// <summary>Hidden because a node above it is collapsed.</summary>
        internal bool HiddenByTree;

        internal bool Shown { get { return Visible && !HiddenByTree; } }
    }

    internal class Cell
    {
        public object Data;
        public CheckEnum Check;
        public Image Image;
        public CellStyle Style;
    }

    public class Column : RowCol
    {
        private string _name;

        public override int Index { get { return Grid == null ? -1 : Grid.Cols.IndexOf(this); } }
        public string Name { get { return _name; } set { _name = value; } }
        public Type DataType { get; set; }
        public TextAlignEnum TextAlign { get; set; }
        public TextAlignEnum TextAlignFixed { get; set; }
        public SortFlags Sort { get; set; }
        public bool AllowSorting { get; set; } = true;

        public int Width
        {
            get { return SizeValue < 0 && Grid != null ? Grid.Cols.DefaultSize : SizeValue; }
            set { SizeValue = value; }
        }

        /// <summary>The text of the column's first fixed cell.</summary>
        public string Caption
        {
            get { return Grid == null || Grid.Rows.Count == 0 ? null : Convert.ToString(Grid.GetData(0, Index)); }
            set { if (Grid != null && Grid.Rows.Count > 0) Grid.SetData(0, Index, value); }
        }

        public int Left { get { return Grid == null ? 0 : Grid.ColLeft(Index); } }
        public int Right { get { return Left + (Visible ? Width : 0); } }
    }

    /// <summary>Rows or columns of a grid; changing Count adds or removes them at the end.</summary>
    public abstract class RowColCollection : IEnumerable
    {
        internal readonly List<RowCol> List = new List<RowCol>();
        internal readonly C1FlexGrid Grid;
        private int _fixed, _defaultSize;

        internal RowColCollection(C1FlexGrid grid, int defaultSize, int fixedCount)
        {
            Grid = grid;
            _defaultSize = defaultSize;
            _fixed = fixedCount;
        }

        internal abstract RowCol Make();

        public int Count
        {
            get { return List.Count; }
            set
            {
                while (List.Count < value) InsertItem(List.Count);
                if (List.Count > value) RemoveRange(value, List.Count - value);
            }
        }

        public int Fixed
        {
            get { return _fixed; }
            set { _fixed = value; if (Count < value) Count = value; Grid.OnLayoutChanged(); }
        }

        public int DefaultSize
        {
            get { return _defaultSize; }
            set { _defaultSize = value; Grid.OnLayoutChanged(); }
        }

        public int MinSize { get; set; }

        internal int IndexOf(RowCol item) { return List.IndexOf(item); }

        internal RowCol InsertItem(int index)
        {
            RowCol item = Make();
            item.Grid = Grid;
            List.Insert(index, item);
            Grid.OnStructureChanged();
            return item;
        }

        public void InsertRange(int index, int count)
        {
            for (int i = 0; i < count; i++) InsertItem(index);
        }

        public void Remove(int index) { RemoveRange(index, 1); }

        public void RemoveRange(int index, int count)
        {
            for (int i = 0; i < count; i++) List[index + i].Grid = null;
            List.RemoveRange(index, count);
            Grid.OnStructureChanged();
        }

        /// <summary>Moves count items from index so that they start at newIndex.</summary>
        public void MoveRange(int index, int count, int newIndex)
        {
            List<RowCol> moved = List.GetRange(index, count);
            List.RemoveRange(index, count);
            List.InsertRange(Math.Min(newIndex, List.Count), moved);
            Grid.OnStructureChanged();
        }

        public IEnumerator GetEnumerator() { return List.GetEnumerator(); }
    }

    public class RowCollection : RowColCollection
    {
        internal RowCollection(C1FlexGrid grid) : base(grid, 18, 1) { }

        /// <summary>A list of some of the grid's rows, as Rows.Selected gives it.</summary>
        internal RowCollection(C1FlexGrid grid, List<Row> rows) : base(grid, grid.Rows.DefaultSize, 0)
        {
            foreach (Row r in rows) List.Add(r);
        }

        internal override RowCol Make() { return new Row(); }

        public Row this[int index] { get { return (Row)List[index]; } }
        public Row Add() { return (Row)InsertItem(List.Count); }
        public Row Insert(int index) { return (Row)InsertItem(index); }
        internal int IndexOf(Row row) { return List.IndexOf(row); }

        public Row Remove(Row row)
        {
            int i = List.IndexOf(row);
            if (i >= 0) Remove(i);
            return row;
        }

        /// <summary>Inserts a row that is a tree node of the given level.</summary>
        public Node InsertNode(int index, int level)
        {
            Row row = Insert(index);
            row.Level = level;
            Grid.OnStructureChanged();
            return row.Node;
        }

        /// <summary>The selected rows (list-box selection, or the rows of the selected range).</summary>
        public RowCollection Selected
        {
            get
            {
                var list = new List<Row>();
                foreach (Row r in List) if (r.Selected) list.Add(r);
                if (list.Count == 0 && Grid.SelectionMode != SelectionModeEnum.ListBox && Grid.Row >= Fixed)
                    for (int i = Math.Min(Grid.Row, Grid.RowSel); i <= Math.Max(Grid.Row, Grid.RowSel) && i < Count; i++)
                        if (i >= Fixed) list.Add((Row)List[i]);
                return new RowCollection(Grid, list);
            }
        }
    }

    public class ColumnCollection : RowColCollection
    {
        internal ColumnCollection(C1FlexGrid grid) : base(grid, 80, 1) { }
        internal override RowCol Make() { return new Column(); }

        public Column this[int index] { get { return (Column)List[index]; } }
        internal int IndexOf(Column col) { return List.IndexOf(col); }

        public Column this[string name]
        {
            get { int i = IndexOf(name); return i < 0 ? null : (Column)List[i]; }
        }

        internal int IndexOf(string name)
        {
            for (int i = 0; i < List.Count; i++)
                if (string.Equals(((Column)List[i]).Name, name, StringComparison.OrdinalIgnoreCase)) return i;
            return -1;
        }
    }

    /// <summary>A row seen as a tree node; its children are the rows below it of a deeper level.</summary>
    public class Node
    {
        private readonly Row _row;

        internal Node(Row row) { _row = row; }

        public Row Row { get { return _row; } }
        public int Level
        {
            get { return _row.Level; }
            set { _row.Level = value; Grid.OnStructureChanged(); }
        }
        private C1FlexGrid Grid { get { return _row.Grid; } }
        /// <summary>The column that shows the tree (the first when none is set).</summary>
        private int TreeCol { get { return Math.Max(0, Grid.Tree.Column); } }
        private int Index { get { return _row.Index; } }

        /// <summary>The node's text: the cell in the tree column.</summary>
        public object Data
        {
            get { return Grid.GetData(Index, TreeCol); }
            set { Grid.SetData(Index, TreeCol, value); }
        }


        public Image Image
        {
            get { return Grid.GetCellImage(Index, TreeCol); }
            set { Grid.SetCellImage(Index, TreeCol, value); }
        }

        public bool Collapsed
        {
            get { return _row.IsCollapsed; }
            set { _row.IsCollapsed = value; Grid.OnStructureChanged(); }
        }

        public bool Expanded { get { return !Collapsed; } set { Collapsed = !value; } }

        /// <summary>The index after the last row below this node.</summary>
        private int EndIndex
        {
            get
            {
                int i = Index + 1;
                while (i < Grid.Rows.Count && (!Grid.Rows[i].IsNode || Grid.Rows[i].Level > Level)) i++;
                return i;
            }
        }

        public int Children
        {
            get
            {
                int n = 0;
                for (int i = Index + 1; i < EndIndex; i++)
                    if (Grid.Rows[i].IsNode && Grid.Rows[i].Level == Level + 1) n++;
                return n;
            }
        }

        private Node Parent
        {
            get
            {
                for (int i = Index - 1; i >= 0; i--)
                    if (Grid.Rows[i].IsNode && Grid.Rows[i].Level < Level) return Grid.Rows[i].Node;
                return null;
            }
        }

        public Node GetNode(NodeTypeEnum type)
        {
            RowCollection rows = Grid.Rows;
            switch (type)
            {
                case NodeTypeEnum.Root:
                    for (int i = Index; i >= 0; i--)
                        if (rows[i].IsNode && rows[i].Level == 0) return rows[i].Node;
                    return this;
                case NodeTypeEnum.FirstChild:
                    return FirstChildNode();
                case NodeTypeEnum.LastChild:
                    {
                        Node last = null;
                        for (int i = Index + 1; i < EndIndex; i++)
                            if (rows[i].IsNode && rows[i].Level == Level + 1) last = rows[i].Node;
                        return last;
                    }
                case NodeTypeEnum.NextSibling:
                    for (int i = EndIndex; i < rows.Count; i++)
                        if (rows[i].IsNode)
                            return rows[i].Level == Level ? rows[i].Node : null;
                    return null;
                case NodeTypeEnum.PreviousSibling:
                    for (int i = Index - 1; i >= 0; i--)
                        if (rows[i].IsNode)
                        {
                            if (rows[i].Level == Level) return rows[i].Node;
                            if (rows[i].Level < Level) return null;
                        }
                    return null;
            }
            return null;
        }

        private Node FirstChildNode()
        {
            for (int i = Index + 1; i < EndIndex; i++)
                if (Grid.Rows[i].IsNode && Grid.Rows[i].Level == Level + 1) return Grid.Rows[i].Node;
            return null;
        }

        /// <summary>Adds a node next to this one (siblings) or below it (children).</summary>
        public Node AddNode(NodeTypeEnum type, object data, object key, Image image)
        {
            int index, level;
            switch (type)
            {
                case NodeTypeEnum.FirstChild: index = Index + 1; level = Level + 1; break;
                case NodeTypeEnum.LastChild: index = EndIndex; level = Level + 1; break;
                case NodeTypeEnum.PreviousSibling: index = Index; level = Level; break;
                default: index = EndIndex; level = Level; break;
            }
            Node node = Grid.Rows.InsertNode(index, level);
            node.Data = data;
            node.Row.UserData = key;
            if (image != null) node.Image = image;
            return node;
        }

        /// <summary>Removes the node's row and the rows below it.</summary>
        public void RemoveNode()
        {
            Grid.Rows.RemoveRange(Index, EndIndex - Index);
        }

        public void EnsureVisible()
        {
            for (Node p = Parent; p != null; p = p.Parent) if (p.Collapsed) p.Collapsed = false;
            Grid.ShowCell(Index, TreeCol);
        }

        /// <summary>The rows of this node and of everything below it.</summary>
        public CellRange GetCellRange()
        {
            return Grid.GetCellRange(Index, Grid.Cols.Fixed, EndIndex - 1, Grid.Cols.Count - 1);
        }
    }

    /// <summary>How the tree is drawn: its column, indent and style.</summary>
    public class GridTree
    {
        private readonly C1FlexGrid _grid;
        private int _column = -1;

        internal GridTree(C1FlexGrid grid) { _grid = grid; Indent = 16; LineColor = Color.Gray; }

        public int Column { get { return _column; } set { _column = value; _grid.Invalidate(); } }
        /// <summary>
        /// Indent is an internal field here, fixed at 16 by the constructor; in the library,
        /// Tree.Indent is a public property that callers can set.
        /// </summary>
        internal int Indent;
        public TreeStyleFlags Style { get; set; } = TreeStyleFlags.Complete;
        public Color LineColor { get; set; }

        /// <summary>Expands the nodes up to the given level and collapses those below.</summary>
        public void Show(int level)
        {
            foreach (Row r in _grid.Rows)
                if (r.IsNode) r.IsCollapsed = r.Level >= level;
            _grid.OnStructureChanged();
        }
    }

    public struct CellRange
    {
        internal C1FlexGrid Grid;
        /// <summary>
        /// The corners are internal fields here, so callers can read a range only through TopRow
        /// and BottomRow; in the library, r1, c1, r2 and c2 are public fields.
        /// </summary>
        internal int r1, c1, r2, c2;

        public int TopRow { get { return Math.Min(r1, r2); } }
        public int BottomRow { get { return Math.Max(r1, r2); } }
    }

    public class HitTestInfo
    {
        /// <summary>
        /// Column is internal here, so callers can read only Row and Type; in the library,
        /// HitTestInfo.Column is public.
        /// </summary>
        internal readonly int Column;

        internal HitTestInfo(int row, int col, HitTestTypeEnum type)
        {
            Row = row;
            Column = col;
            Type = type;
        }
        public int Row { get; private set; }
        public HitTestTypeEnum Type { get; private set; }
    }
}
