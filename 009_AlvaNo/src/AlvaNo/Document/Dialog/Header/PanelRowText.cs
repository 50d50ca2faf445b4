/*
 * Builds the page for editing the header rows: a C1FlexGrid whose cells hold the row texts, a font
 * button, and a print preview below them. The grid's first column numbers the rows. Each text
 * column is followed by a check column for the separator on its right, and the last column checks
 * a line under the row. The fixed header row carries one ColumnControl per text column for
 * alignment and width. Edits in the grid, in the column controls and through the font button
 * become RowColChanged events with zero-based rows and columns, and the accessors read the same
 * cells back for whoever builds the header.
 */
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

using C1.Win.C1FlexGrid;
using C1.Win.C1PrintPreview;
using Zennelia.Common;

namespace AlvaNo.Document.Dialog.Header
{
	/// <summary>
	/// Seite "Zeilen" des Seitenkopfassistenten: die Texte der Kopfzeilen in einer Tabelle
	/// (Zeilen x Spalten, je Zelle ein Trennstrich rechts, je Zeile eine Linie unten), über
	/// jeder Spalte deren Ausrichtung und Breite (-1: teilt sich den Rest), darunter die Vorschau.
	/// </summary>
	public class PanelRowText : UserControl
	{
		public delegate void RowColChangedEvent(object sender, RowColChangedEventArgs e);

		public event RowColChangedEvent RowColChanged;

		public class RowColChangedEventArgs : System.EventArgs
		{
			/// <summary>
			/// Row is -1 for changes that concern a whole column.
			/// </summary>
			public EnumRowColChange Changed;
			public int Row;
			public int Column;

			public RowColChangedEventArgs(EnumRowColChange changed, int row, int column)
			{
				Changed = changed;
				Row = row;
				Column = column;
			}
		}

		/// <summary>
		/// Text column n sits at grid column 1 + 2n, and its separator check at 2 + 2n.
		/// </summary>
		private const int ColText = 1;                 // erste Textspalte, je Spalte: Text, Trennstrich
		/// <summary>
		/// One hundredth of an inch, the unit of PaperSize and Margins, is 0.254 mm.
		/// </summary>
		private const float HundredthInchToMM = 0.254f;

		private C1FlexGrid _grid;
		private ColumnControl[] _columns;
		private C1PrintPreview _printPreview;
		private Button _buttonFont;
		private PageSettings _pageSettings;
		private bool _frame;

		public PanelRowText()
		{
			int rows = HeaderWizard.MaxRow, cols = HeaderWizard.MaxCol;

			_grid = new C1FlexGrid();
			_grid.BeginInit();
			_grid.Rows.Count = rows + 1;
			_grid.Rows.Fixed = 1;
			// There is one row-number column, a text column and a separator column for each header
			// column, and one underline column; with 3 header columns that makes 8 grid columns,
			// the last at index 7.
			_grid.Cols.Count = ColText + 2 * cols + 1;
			_grid.Cols.Fixed = 1;
			_grid.Rows[0].Height = 56;
			_grid.Cols[0].Width = 44;
			for (int row = 1; row <= rows; row++)
			{
				_grid[row, 0] = row.ToString();
				for (int column = 0; column < cols; column++)
				{
					_grid.Cols[TextCol(column)].Width = 156;
					_grid.Cols[TextCol(column) + 1].Width = 20;
					_grid.Cols[TextCol(column) + 1].AllowEditing = false;
					// By default every cell has a separator on its right, except in the last
					// column.
					_grid.SetCellCheck(row, TextCol(column) + 1, column < cols - 1 ? CheckEnum.Checked : CheckEnum.Unchecked);
				}
				// Only the first row starts with a line underneath.
				_grid.SetCellCheck(row, _grid.Cols.Count - 1, row == 1 ? CheckEnum.Checked : CheckEnum.Unchecked);
			}
			_grid.Cols[_grid.Cols.Count - 1].Width = 44;
			_grid.Cols[_grid.Cols.Count - 1].AllowEditing = false;
			_grid[0, _grid.Cols.Count - 1] = "Linie";
			_grid.EndInit();
			_grid.SetBounds(0, 0, 620, 56 + rows * 20 + 4);
			_grid.AfterEdit += new RowColEventHandler(_grid_AfterEdit);

			_columns = new ColumnControl[cols];
			for (int column = 0; column < cols; column++)
			{
				ColumnControl control = new ColumnControl(0, column);
				// Column n starts with combo entry n selected, so the combo needs at least as many
				// entries as there are columns.
				control.ComboAlignment.SelectedIndex = column;
				control.WidthChanged += delegate(object sender, ColumnControl.WidthChangedEventArgs e)
				{
					// Changes that concern a whole column carry -1 as the row.
					OnRowColChanged(EnumRowColChange.ColumnWidth, -1, e.Column);
				};
				control.AlignChanged += delegate(object sender, ColumnControl.AlignChangedEventArgs e)
				{
					OnRowColChanged(EnumRowColChange.ColumnAlign, -1, e.Column);
				};
				_grid.Controls.Add(control);
				_columns[column] = control;
			}

			_buttonFont = new Button();
			_buttonFont.Text = "Schrift...";
			_buttonFont.SetBounds(626, 60, 70, 24);
			_buttonFont.Click += delegate
			{
				// (Col - 1) / 2 maps a text column and its separator column to the same header
				// column; grid columns 3 and 4 both give 1.
				if (_grid.Row >= 1 && _grid.Col >= ColText)
					OnRowColChanged(EnumRowColChange.Font, _grid.Row - 1, (_grid.Col - ColText) / 2);
			};

			_printPreview = new C1PrintPreview();
			_printPreview.SetBounds(0, _grid.Bottom + 4, 698, 312 - _grid.Bottom - 4);
			_printPreview.Anchor = AnchorStyles.Left | AnchorStyles.Top | AnchorStyles.Right | AnchorStyles.Bottom;

			this.Size = new Size(698, 312);
			this.Controls.Add(_grid);
			this.Controls.Add(_buttonFont);
			this.Controls.Add(_printPreview);
			PlaceColumns();
		}

		private static int TextCol(int column)
		{
			return ColText + 2 * column;
		}

		private void PlaceColumns()
		{
			for (int column = 0; column < _columns.Length; column++)
			{
				// Each ColumnControl takes the size of the header cell above its text column and
				// is placed over that cell.
				_columns[column].Size = new Size(_grid.Cols[TextCol(column)].Width, _grid.Rows[0].Height);
				_columns[column].UpdatePosition(_grid, TextCol(column), 0);
			}
		}

		private void OnRowColChanged(EnumRowColChange changed, int row, int column)
		{
			if (RowColChanged != null)
				RowColChanged(this, new RowColChangedEventArgs(changed, row, column));
		}

		private void _grid_AfterEdit(object sender, RowColEventArgs e)
		{
			// Grid row 1 is row 0 in the events, because row 0 is the fixed header.
			int row = e.Row - 1;
			// With 3 columns, grid column 7 is the underline column; column 4 gives (4-1)%2 = 1,
			// the separator of column 1; column 5 gives the text of column (5-1)/2 = 2.
			if (e.Col == _grid.Cols.Count - 1)
				OnRowColChanged(EnumRowColChange.Underline, row, 0);
			else if ((e.Col - ColText) % 2 == 1)
				OnRowColChanged(EnumRowColChange.Separator, row, (e.Col - ColText) / 2);
			else
				OnRowColChanged(EnumRowColChange.TextEdit, row, (e.Col - ColText) / 2);
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			if (_frame)
				ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, Border3DStyle.Etched);
		}

		/// <summary>zeichnet einen Rahmen um die Seite</summary>
		public bool Frame
		{
			get { return _frame; }
			set { _frame = value; Invalidate(); }
		}

		public PageSettings PageSettings
		{
			get { return _pageSettings; }
			set { _pageSettings = value; }
		}

		/// <summary>
		/// Breite zwischen den Seitenrändern in mm
		/// </summary>
		public int PrintableWidth
		{
			get
			{
				if (_pageSettings == null)
					return 0;
				PaperSize paper = _pageSettings.PaperSize;
				// In landscape the paper is turned, so the page width is the paper's height.
				int width = _pageSettings.Landscape ? paper.Height : paper.Width;
				// For example, 827 hundredths wide with margins of 100 on the left and right gives
				// 627 * 0.254 = 159.258, truncated to 159 mm; without PageSettings the width is 0.
				return (int)((width - _pageSettings.Margins.Left - _pageSettings.Margins.Right) * HundredthInchToMM);
			}
		}

		public C1PrintPreview PrintPreview
		{
			get { return _printPreview; }
		}

		public ColumnControl ColumnCtrl(int column)
		{
			return _columns[column];
		}

		/// <summary>
		/// Breite der Spalte in mm: ihre eingestellte Breite, oder bei -1 ein gleicher Teil
		/// dessen, was neben dem Bild und den fest eingestellten Spalten bleibt
		/// </summary>
		public int ColumnWidth(int column, int widthBitmap)
		{
			// A positive setting is used as it is; 0 or -1 takes an equal share of the rest.
			if (_columns[column].ColumnWidth > 0)
				return _columns[column].ColumnWidth;
			int rest = PrintableWidth - widthBitmap;
			int open = 0;
			foreach (ColumnControl control in _columns)
			{
				if (control.ColumnWidth > 0)
					rest -= control.ColumnWidth;
				else
					open++;
			}
			// This column is itself counted as open, so open is at least 1. For 159 mm printable,
			// a 30 mm bitmap, one fixed 40 mm column and two open ones: (159 - 30 - 40) / 2 = 44.
			// The result is never below 1 mm, even when fixed widths use up the space.
			return Math.Max(rest / open, 1);
		}

		public string RowColText(int row, int column)
		{
			object text = _grid[row + 1, TextCol(column)];
			// Empty cells read as an empty string.
			return text == null ? "" : text.ToString();
		}

		/// <summary>Trennstrich rechts der Zelle</summary>
		public bool ColumnSeperator(int row, int column)
		{
			return _grid.GetCellCheck(row + 1, TextCol(column) + 1) == CheckEnum.Checked;
		}

		/// <summary>Linie unter der Zeile</summary>
		public EnumBorderSide BorderSide(int row)
		{
			return _grid.GetCellCheck(row + 1, _grid.Cols.Count - 1) == CheckEnum.Checked
				? EnumBorderSide.Bottom : EnumBorderSide.None;
		}
	}
}
