using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;

namespace VelmeNex.ZennoRia.UI.Collections
{
	/// <summary>
	/// The columns of a StrataListView, laid out left to right from StartingLeft.
	/// </summary>
	public class StrataListViewColumnCollection : IEnumerable<StrataListViewColumn>
	{
		#region Private Fields

		/// <summary>
		/// The width of the resize grip, centred on a column's right edge.
		/// </summary>
		private const int GRIP = 6;

		private List<StrataListViewColumn> _Columns = new List<StrataListViewColumn>();
		private int _ColumnHeight = 24;
		private int _StartingLeft = 0;

		#endregion

		#region Events

		/// <summary>
		/// Raised when a column is added or its text, width or alignment changes.
		/// </summary>
		public event EventHandler ColumnValueChanged;

		internal void OnColumnValueChanged()
		{
			this.UpdateColumnBounds();
			if (this.ColumnValueChanged != null)
				this.ColumnValueChanged(this, System.EventArgs.Empty);
		}

		#endregion

		#region Public Interface

		public int ColumnHeight
		{
			get { return this._ColumnHeight; }
			set
			{
				this._ColumnHeight = value;
				this.UpdateColumnBounds();
			}
		}

		/// <summary>
		/// The left edge of the first column: 0, or minus the horizontal scroll.
		/// </summary>
		public int StartingLeft
		{
			get { return this._StartingLeft; }
			set
			{
				this._StartingLeft = value;
				this.UpdateColumnBounds();
			}
		}

		public StrataListViewColumn this[int index]
		{
			get { return this._Columns[index]; }
		}

		public int Count
		{
			get { return this._Columns.Count; }
		}

		/// <summary>
		/// The column the list is sorted by, or null.
		/// </summary>
		public StrataListViewColumn ActiveSortColumn
		{
			get { return this._Columns.Find(delegate(StrataListViewColumn column) { return column.IsActiveSortColumn; }); }
		}

		public StrataListViewColumn Add(StrataListViewColumn column)
		{
			column.Owner = this;
			this._Columns.Add(column);
			this.OnColumnValueChanged();
			return column;
		}

		public StrataListViewColumn Add(string text, int width)
		{
			return this.Add(new StrataListViewColumn(text, width));
		}

		public int IndexOf(StrataListViewColumn column)
		{
			return this._Columns.IndexOf(column);
		}

		/// <summary>
		/// The total width of the columns before the one at columnIndex.
		/// </summary>
		public int GetStartingLeft(int columnIndex)
		{
			int left = 0;
			for (int index = 0; index < columnIndex && index < this._Columns.Count; index++)
				left += this._Columns[index].Width;
			return left;
		}

		public void ResetActiveSortColumn()
		{
			foreach (StrataListViewColumn column in this._Columns)
				column.IsActiveSortColumn = false;
		}

		public void ResetAllColumnStatesToNormal()
		{
			foreach (StrataListViewColumn column in this._Columns)
				column.State = Rendering.Enums.StrataElementStatus.Normal;
		}

		/// <summary>
		/// Sets each column's index, header cell and resize grip from StartingLeft, the widths and
		/// ColumnHeight.
		/// </summary>
		public void UpdateColumnBounds()
		{
			int left = this._StartingLeft;
			for (int index = 0; index < this._Columns.Count; index++)
			{
				StrataListViewColumn column = this._Columns[index];
				column.Index = index;
				column.Bounds = new Rectangle(left, 0, column.Width, this._ColumnHeight);
				column.SelectionRight = new Rectangle(column.Bounds.Right - GRIP / 2, 0, GRIP, this._ColumnHeight);
				left += column.Width;
			}
		}

		public IEnumerator<StrataListViewColumn> GetEnumerator()
		{
			return this._Columns.GetEnumerator();
		}

		IEnumerator IEnumerable.GetEnumerator()
		{
			return this._Columns.GetEnumerator();
		}

		#endregion
	}
}
