/*
 * Sorts ListView items by their text in natural order: runs of digits compare by numeric value and
 * other characters one at a time, ignoring case in the current culture, so "Position 2" comes
 * before "Position 10".
 */
using System;
using System.Collections;
using System.Windows.Forms;

namespace AlvaNo.Controls
{
	/// <summary>
	/// Sortiert die Einträge einer ListView nach ihrem Text, Zahlen in Namen nach ihrem Wert
	/// ("Position 2" vor "Position 10").
	/// </summary>
	public class ListViewComparer : IComparer
	{
		public int Compare(object x, object y)
		{
			return CompareNatural(((ListViewItem)x).Text, ((ListViewItem)y).Text);
		}

		public static int CompareNatural(string a, string b)
		{
			int i = 0, j = 0;
			while (i < a.Length && j < b.Length)
			{
				if (Char.IsDigit(a[i]) && Char.IsDigit(b[j]))
				{
					int si = i, sj = j;
					while (i < a.Length && Char.IsDigit(a[i])) i++;
					while (j < b.Length && Char.IsDigit(b[j])) j++;
					string na = a.Substring(si, i - si).TrimStart('0');
					string nb = b.Substring(sj, j - sj).TrimStart('0');
					// After leading zeros are stripped, the longer digit string is the larger
					// number, and equal lengths compare ordinally. This needs no parsing and
					// cannot overflow; "007" equals "7".
					int result = na.Length != nb.Length ? na.Length.CompareTo(nb.Length) : String.CompareOrdinal(na, nb);
					if (result != 0)
						return result;
				}
				else
				{
					int result = String.Compare(a[i].ToString(), b[j].ToString(), StringComparison.CurrentCultureIgnoreCase);
					if (result != 0)
						return result;
					i++;
					j++;
				}
			}
			// When one string runs out, the one with less left over sorts first, e.g. "Pos" before
			// "Pos 1".
			return (a.Length - i).CompareTo(b.Length - j);
		}
	}
}
