using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Text;
using VelmeNex.ZennoRia.UI.Rendering.Enums;
using VelmeNex.ZennoRia.UI.Rendering.Sorting;
using VelmeNex.ZennoRia.UI.Windows.Forms.EventArgs;

namespace VelmeNex.ZennoRia.UI.Collections
{
	/// <summary>
	/// The rows of a StrataListView. It sorts them, reports additions, changes and selections to
	/// the list, and lays out every row and group header.
	/// </summary>
	public class StrataListViewItemCollection : IEnumerable<StrataListViewItem>
	{
		#region Private Fields

		private List<StrataListViewItem> _Items = new List<StrataListViewItem>();

		#endregion

		#region Events

		public delegate void ListItemAddedEventHandler(object sender, ListItemAddedEventArgs e);
		public delegate void ListItemChangedEventHandler(object sender, ListItemChangedEventArgs e);
		public delegate void ListItemSelectedEventHandler(object sender, ListItemSelectedEventArgs e);

		public event ListItemAddedEventHandler ListItemAdded;
		public event ListItemChangedEventHandler ListItemChanged;
		public event ListItemSelectedEventHandler ListItemSelected;
		public event EventHandler ListItemsCleared;

		internal void OnListItemChanged(ListItemChangedEventArgs e)
		{
			if (this.ListItemChanged != null)
				this.ListItemChanged(this, e);
		}

		internal void OnListItemSelected(ListItemSelectedEventArgs e)
		{
			if (this.ListItemSelected != null)
				this.ListItemSelected(this, e);
		}

		#endregion

		#region Private Methods

		/// <summary>
		/// Places one row at top and returns the top of the next one. A hidden row, or a row of a
		/// collapsed group, takes no height.
		/// </summary>
		private int UpdateItemBounds(StrataListViewItem item, int top, bool isCollapsed, int itemHeight, int width, int itemHeaderHeight, Graphics measure, Font footerFont, int footerAreaWidth, bool autoSizeFooterText, int itemFooterHeight)
		{
			int height = 0;
			item.FooterHeight = 0;
			if (item.IsVisibile && !isCollapsed)
			{
				height = itemHeight + item.AdditionalItemHeight + (!string.IsNullOrEmpty(item.HeaderText) ? itemHeaderHeight : 0);
				if (!string.IsNullOrEmpty(item.FooterText))
				{
					// Measured as the list draws the footer, so the drawn rows and these bounds
					// stay in step.
					using (StringFormat format = new StringFormat())
					{
						format.Alignment = StringAlignment.Near;
						format.LineAlignment = StringAlignment.Near;
						format.Trimming = StringTrimming.EllipsisWord;
						format.FormatFlags = StringFormatFlags.LineLimit;
						item.FooterHeight = autoSizeFooterText ? (int)Math.Ceiling(measure.MeasureString(item.FooterText, footerFont, footerAreaWidth, format).Height) : itemFooterHeight;
					}
					height += item.FooterHeight;
				}
			}
			item.Bounds = new Rectangle(0, top, width, height);
			return top + height;
		}

		/// <summary>
		/// Puts the rows in the order they are drawn: group by group, each group's rows in their
		/// present order. A new list takes the place of the old one, so a loop over the old one
		/// is not broken.
		/// </summary>
		private void OrderByGroup(StrataListViewGroupCollection groups)
		{
			List<StrataListViewItem> ordered = new List<StrataListViewItem>(this._Items.Count);
			foreach (StrataListViewGroup group in groups)
				ordered.AddRange(this._Items.FindAll(delegate(StrataListViewItem item) { return item.Group == group; }));
			foreach (StrataListViewItem item in this._Items)
			{
				if (groups.IndexOf(item.Group) < 0)
					ordered.Add(item);
			}
			for (int index = 0; index < ordered.Count; index++)
			{
				if (ordered[index] != this._Items[index])
				{
					this._Items = ordered;
					return;
				}
			}
		}

		#endregion

		#region Public Interface

		/// <summary>
		/// The list's columns, which the sub-items are drawn in and sorted by.
		/// </summary>
		public StrataListViewColumnCollection Columns { get; set; }

		public StrataListViewItem this[int index]
		{
			get { return this._Items[index]; }
		}

		public int Count
		{
			get { return this._Items.Count; }
		}

		/// <summary>
		/// True when any row has a group.
		/// </summary>
		public bool IsGrouped
		{
			get { return this._Items.Exists(delegate(StrataListViewItem item) { return item.Group != null; }); }
		}

		public StrataListViewItem Add(StrataListViewItem item)
		{
			item.Owner = this;
			this._Items.Add(item);
			if (this.ListItemAdded != null)
				this.ListItemAdded(this, new ListItemAddedEventArgs());
			return item;
		}

		public StrataListViewItem Add(string text)
		{
			return this.Add(new StrataListViewItem(text));
		}

		public void Clear()
		{
			foreach (StrataListViewItem item in this._Items)
				item.Owner = null;
			this._Items.Clear();
			if (this.ListItemsCleared != null)
				this.ListItemsCleared(this, System.EventArgs.Empty);
		}

		public int IndexOf(StrataListViewItem item)
		{
			return this._Items.IndexOf(item);
		}

		/// <summary>
		/// True while the group has a row that a search does not hide.
		/// </summary>
		public bool IsGroupInUse(StrataListViewGroup group)
		{
			return this._Items.Exists(delegate(StrataListViewItem item) { return item.Group == group && item.IsVisibile; });
		}

		/// <summary>
		/// Sorts by the active sort column in its direction; without one, the order stays.
		/// </summary>
		public void Sort()
		{
			StrataListViewColumn column = this.Columns == null ? null : this.Columns.ActiveSortColumn;
			if (column != null)
				this.Sort(column, column.SortDirection);
		}

		public void Sort(StrataListViewColumn column, StrataSortDirection direction)
		{
			ArrayList.Adapter(this._Items).Sort(new StrataListViewSorter(this.Columns.IndexOf(column), direction));
		}

		/// <summary>
		/// Unchecks the radio button in that column of every row but the one given: column 0 is
		/// the row itself, column n its sub-item n - 1.
		/// </summary>
		public void ClearAllRadioStatesExcept(StrataListViewItem item, int columnIndex)
		{
			foreach (StrataListViewItem other in this._Items)
			{
				if (other == item)
					continue;
				if (columnIndex == 0)
					other.RadioState = StrataRadioState.UnChecked;
				else if (columnIndex - 1 < other.SubItems.Count)
					other.SubItems[columnIndex - 1].RadioState = StrataRadioState.UnChecked;
			}
		}

		/// <summary>
		/// Forgets where check boxes, radio buttons and links were drawn; the next paint sets
		/// them again for the cells it draws.
		/// </summary>
		public void ClearAllEmbeddedItemBounds()
		{
			foreach (StrataListViewItem item in this._Items)
			{
				item.CheckBoxBounds = Rectangle.Empty;
				item.LinkBounds = Rectangle.Empty;
				foreach (StrataListViewSubItem subItem in item.SubItems)
				{
					subItem.CheckBoxBounds = Rectangle.Empty;
					subItem.LinkBounds = Rectangle.Empty;
				}
			}
		}

		/// <summary>
		/// Lays out the list from top down in the order the list draws it: each group in use gets
		/// a header row of groupHeight followed by its rows, while the list is grouped and groups
		/// are shown; otherwise all rows follow each other. A row is itemHeight plus its extra
		/// height, plus itemHeaderHeight when it has header text, plus its footer height when it
		/// has footer text; hidden rows and rows of collapsed groups take no height. Rows without
		/// a group go to the default group while the list is grouped. While groups are shown, the
		/// rows are kept in the order they are drawn, so that indexes, Shift ranges and the arrow
		/// keys follow the screen.
		/// </summary>
		public void UpdateAllItemBounds(int top, int itemHeight, int width, int itemHeaderHeight, Font footerFont, int footerAreaWidth, bool autoSizeFooterText, int itemFooterHeight, int groupHeight, StrataListViewGroupCollection groups, bool showGroups)
		{
			bool isGrouped = this.IsGrouped;
			if (isGrouped)
			{
				foreach (StrataListViewItem item in this._Items)
				{
					if (item.Group == null)
						item.SetGroupRaw(groups.DefaultGroup);
				}
				if (showGroups)
					this.OrderByGroup(groups);
			}
			using (Bitmap surface = new Bitmap(1, 1))
			using (Graphics measure = Graphics.FromImage(surface))
			{
				measure.TextRenderingHint = TextRenderingHint.ClearTypeGridFit;
				foreach (StrataListViewGroup group in groups)
				{
					bool isShown = isGrouped && showGroups && this.IsGroupInUse(group);
					group.Bounds = new Rectangle(0, top, width, isShown ? groupHeight : 0);
					if (!isGrouped || !showGroups)
						continue;
					top += group.Bounds.Height;
					foreach (StrataListViewItem item in this._Items)
					{
						if (item.Group == group)
							top = this.UpdateItemBounds(item, top, group.IsCollapsed || !isShown, itemHeight, width, itemHeaderHeight, measure, footerFont, footerAreaWidth, autoSizeFooterText, itemFooterHeight);
					}
				}
				if (!isGrouped || !showGroups)
				{
					foreach (StrataListViewItem item in this._Items)
						top = this.UpdateItemBounds(item, top, false, itemHeight, width, itemHeaderHeight, measure, footerFont, footerAreaWidth, autoSizeFooterText, itemFooterHeight);
				}
			}
		}

		public IEnumerator<StrataListViewItem> GetEnumerator()
		{
			return this._Items.GetEnumerator();
		}

		IEnumerator IEnumerable.GetEnumerator()
		{
			return this._Items.GetEnumerator();
		}

		#endregion
	}
}
