using System.Drawing;
using VelmeNex.ZennoRia.UI.Rendering.Enums;

namespace VelmeNex.ZennoRia.UI.Collections
{
	/// <summary>
	/// A column of a StrataListView: its header text, width, alignment and sort state.
	/// </summary>
	public class StrataListViewColumn
	{
		#region Private Fields

		private string _Text = string.Empty;
		private int _Width = 100;
		private StringAlignment _Alignment = StringAlignment.Near;
		private bool _IsActiveSortColumn = false;

		#endregion

		#region Constructors

		public StrataListViewColumn() { }

		public StrataListViewColumn(string text, int width)
		{
			this._Text = text;
			this._Width = width;
		}

		#endregion

		#region Internal Interface

		/// <summary>
		/// The collection the column was added to.
		/// </summary>
		internal StrataListViewColumnCollection Owner { get; set; }

		private void OnValueChanged()
		{
			if (this.Owner != null)
				this.Owner.OnColumnValueChanged();
		}

		#endregion

		#region Public Interface

		public string Text
		{
			get { return this._Text; }
			set
			{
				this._Text = value;
				this.OnValueChanged();
			}
		}

		public int Width
		{
			get { return this._Width; }
			set
			{
				this._Width = value;
				this.OnValueChanged();
			}
		}

		/// <summary>
		/// The alignment of the header text and of the column's cells.
		/// </summary>
		public StringAlignment Alignment
		{
			get { return this._Alignment; }
			set
			{
				this._Alignment = value;
				this.OnValueChanged();
			}
		}

		/// <summary>
		/// When true, a click on the header sorts the list by this column.
		/// </summary>
		public bool IsSortable { get; set; } = true;

		/// <summary>
		/// True for the column the list is sorted by. A column that becomes the sort column
		/// starts Ascending.
		/// </summary>
		public bool IsActiveSortColumn
		{
			get { return this._IsActiveSortColumn; }
			set
			{
				if (value && !this._IsActiveSortColumn)
					this.SortDirection = StrataSortDirection.Ascending;
				this._IsActiveSortColumn = value;
			}
		}

		public StrataSortDirection SortDirection { get; set; }

		public StrataElementStatus State { get; set; }

		/// <summary>
		/// The header cell in client coordinates, horizontal scroll included. Set by the
		/// collection.
		/// </summary>
		public Rectangle Bounds { get; internal set; }

		/// <summary>
		/// The resize grip on the header's right edge. Set by the collection.
		/// </summary>
		public Rectangle SelectionRight { get; internal set; }

		public int Index { get; internal set; }

		#endregion
	}
}
