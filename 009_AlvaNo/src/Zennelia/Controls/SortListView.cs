/*
 * Extends ListView so that clicking a column header sorts the items by that column, using the
 * EnumSorter stored for it in ColumnSorters. A repeated click on the same column toggles
 * descending order. Each sort installs a new Comparer as ListViewItemSorter and then calls Sort.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;

namespace Zennelia.Controls
{
	/// <summary>
	/// wie eine Spalte der SortListView sortiert wird
	/// </summary>
	public enum EnumSorter
	{
		NoSort,
		String,
		TextNocase,
		Numeric,
		Date
	}

	/// <summary>
	/// ListView, die nach einem Klick auf den Spaltenkopf mit dem Sortierer der Spalte sortiert
	/// (ein zweiter Klick kehrt die Reihenfolge um).
	/// </summary>
	public class SortListView : ListView
	{
		/// <summary>
		/// Indexed by column, and may be shorter than the number of columns.
		/// </summary>
		private EnumSorter[] _sorters = new EnumSorter[0];
		/// <summary>
		/// -1 means no column has been sorted yet.
		/// </summary>
		private int _sortColumn = -1;
		private bool _descending;
		private Color _shadeColor = SystemColors.ControlLight;

		public SortListView()
		{
			this.ColumnClick += new ColumnClickEventHandler(SortListView_ColumnClick);
		}

		public EnumSorter[] ColumnSorters
		{
			get { return _sorters; }
			set { _sorters = value != null ? value : new EnumSorter[0]; }
		}

		public int SortColumn
		{
			get { return _sortColumn; }
			set { _sortColumn = value; }
		}

		public Color ShadeColor
		{
			get { return _shadeColor; }
			set { _shadeColor = value; }
		}

		/// <summary>Auswahl auch ohne Fokus hervorheben</summary>
		public bool AllwaysHighlight
		{
			get { return !HideSelection; }
			set { HideSelection = !value; }
		}

		private void SortListView_ColumnClick(object sender, ColumnClickEventArgs e)
		{
			// Columns marked NoSort, or beyond the end of ColumnSorters, ignore header clicks.
			if (e.Column >= _sorters.Length || _sorters[e.Column] == EnumSorter.NoSort)
				return;
			// A different column always starts ascending; the same column again flips the
			// direction.
			_descending = e.Column == _sortColumn ? !_descending : false;
			_sortColumn = e.Column;
			this.ListViewItemSorter = new Comparer(e.Column, _sorters[e.Column], _descending);
			this.Sort();
		}

		private class Comparer : IComparer
		{
			private int _column;
			private EnumSorter _sorter;
			private bool _descending;

			public Comparer(int column, EnumSorter sorter, bool descending)
			{
				_column = column;
				_sorter = sorter;
				_descending = descending;
			}

			private static string Text(object item, int column)
			{
				ListViewItem lvi = (ListViewItem)item;
				// Missing subitems compare as empty text.
				return column < lvi.SubItems.Count ? lvi.SubItems[column].Text : "";
			}

			public int Compare(object x, object y)
			{
				string a = Text(x, _column), b = Text(y, _column);
				int result;
				double da, db;
				DateTime ta, tb;
				switch (_sorter)
				{
					case EnumSorter.Numeric:
						// Numeric and Date compare parsed values only when both sides parse in the
						// current culture. Otherwise they fall back to case-sensitive text order.
						// For example, "10" and "9" sort as 9 < 10, but "n/a" against "9" compares
						// as strings.
						result = double.TryParse(a, out da) && double.TryParse(b, out db) ? da.CompareTo(db) : String.Compare(a, b);
						break;
					case EnumSorter.Date:
						result = DateTime.TryParse(a, out ta) && DateTime.TryParse(b, out tb) ? ta.CompareTo(tb) : String.Compare(a, b);
						break;
					case EnumSorter.TextNocase:
						result = String.Compare(a, b, true);
						break;
					// String, and any value not handled above, uses case-sensitive comparison.
					default:
						result = String.Compare(a, b, false);
						break;
				}
				// Descending order negates each result.
				return _descending ? -result : result;
			}
		}
	}
}
