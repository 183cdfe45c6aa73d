/*
 * Compares list view groups by their Text using string.Compare, and swaps the operands for
 * descending order. The direction comes from the constructor or the property and is read on every
 * comparison, so a change takes effect on the next sort.
 */
using System.Collections;
using VelmeNex.ZennoRia.UI.Collections;
using VelmeNex.ZennoRia.UI.Rendering.Enums;

namespace VelmeNex.ZennoRia.UI.Rendering.Sorting
{
	public class StrataListViewGroupSorter : IComparer
	{
		#region Private Fields

		private StrataSortDirection _SortDirection;

		#endregion

		#region Constructors

		public StrataListViewGroupSorter() { }

		public StrataListViewGroupSorter(StrataSortDirection sortDirection)
		{
			_SortDirection = sortDirection;
		}

		#endregion

		#region IComparer Members

		int IComparer.Compare(object x, object y)
		{
			StrataListViewGroup first = (StrataListViewGroup)x;
			StrataListViewGroup second = (StrataListViewGroup)y;
			// Any direction other than Ascending falls through to the swapped, descending
			// comparison.
			if (_SortDirection == StrataSortDirection.Ascending)
				return string.Compare(first.Text, second.Text);
			else
				return string.Compare(second.Text, first.Text);
		}

		#endregion

		#region Public Interface

		public StrataSortDirection SortDirection
		{
			get { return _SortDirection; }
			set { _SortDirection = value; }
		}

		#endregion
	}
}
