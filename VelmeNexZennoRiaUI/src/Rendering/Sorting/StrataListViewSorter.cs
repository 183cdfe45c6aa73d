/*
 * Compares list view items on one column, and swaps the operands for descending order. Column 0
 * compares the items themselves through their CompareTo. Any higher column n compares each item's
 * sub-item at index n - 1, so sub-items count from the second column.
 */
using System;
using System.Collections;
using VelmeNex.ZennoRia.UI.Collections;
using VelmeNex.ZennoRia.UI.Rendering.Enums;

namespace VelmeNex.ZennoRia.UI.Rendering.Sorting
{
	public class StrataListViewSorter : IComparer
	{
		#region Private Fields

		private int _ColumnIndex;
		private StrataSortDirection _SortDirection;

		#endregion

		#region Constructors

		/// <summary>
		/// Column stays 0, so whole items are compared.
		/// </summary>
		public StrataListViewSorter()
		{
		}

		public StrataListViewSorter(int columnIndexToSort)
		{
			_ColumnIndex = columnIndexToSort;
		}

		public StrataListViewSorter(int columnIndexToSort, StrataSortDirection sortDirection)
		{
			_ColumnIndex = columnIndexToSort;
			_SortDirection = sortDirection;
		}

		#endregion

		#region IComparer Members

		int IComparer.Compare(object x, object y)
		{
			StrataListViewItem first = (StrataListViewItem)x;
			StrataListViewItem second = (StrataListViewItem)y;
			// Any direction other than Ascending takes the reversed branch.
			if (_SortDirection == StrataSortDirection.Ascending)
			{
				// For example, column 2 compares SubItems[1] of both items.
				if (_ColumnIndex == 0)
					return first.CompareTo(second);
				else
					return first.SubItems[_ColumnIndex - 1].CompareTo(second.SubItems[_ColumnIndex - 1]);
			}
			else
			{
				if (_ColumnIndex == 0)
					return second.CompareTo(first);
				else
					return second.SubItems[_ColumnIndex - 1].CompareTo(first.SubItems[_ColumnIndex - 1]);
			}
		}

		#endregion
	}
}
