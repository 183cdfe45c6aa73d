/*
 * Keeps a row's sub-items in insertion order, which is their column order:
 * StrataListViewSubItem.Column takes IndexOf plus one, so the first sub-item added is drawn in
 * column 1. Add ties each sub-item to the row given at construction before appending it.
 */
using System.Collections;
using System.Collections.Generic;

namespace VelmeNex.ZennoRia.UI.Collections
{
	/// <summary>
	/// The sub-items of a row, in column order.
	/// </summary>
	public class StrataListViewSubItemCollection : IEnumerable<StrataListViewSubItem>
	{
		#region Private Fields

		private List<StrataListViewSubItem> _SubItems = new List<StrataListViewSubItem>();
		private StrataListViewItem _Parent;

		#endregion

		#region Constructors

		internal StrataListViewSubItemCollection(StrataListViewItem parent)
		{
			this._Parent = parent;
		}

		#endregion

		#region Public Interface

		public StrataListViewSubItem this[int index]
		{
			get { return this._SubItems[index]; }
		}

		public int Count
		{
			get { return this._SubItems.Count; }
		}

		/// <summary>
		/// Parent is set before the append and OnValueChanged(false) runs after it, so the sub-item
		/// already knows its row and its position when notified.
		/// </summary>
		public StrataListViewSubItem Add(StrataListViewSubItem subItem)
		{
			subItem.Parent = this._Parent;
			this._SubItems.Add(subItem);
			subItem.OnValueChanged(false);
			return subItem;
		}

		public StrataListViewSubItem Add(string text)
		{
			return this.Add(new StrataListViewSubItem(text));
		}

		public int IndexOf(StrataListViewSubItem subItem)
		{
			return this._SubItems.IndexOf(subItem);
		}

		public IEnumerator<StrataListViewSubItem> GetEnumerator()
		{
			return this._SubItems.GetEnumerator();
		}

		IEnumerator IEnumerable.GetEnumerator()
		{
			return this._SubItems.GetEnumerator();
		}

		#endregion
	}
}
