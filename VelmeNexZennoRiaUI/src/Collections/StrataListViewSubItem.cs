namespace VelmeNex.ZennoRia.UI.Collections
{
	/// <summary>
	/// The cell of a row in one of the columns after the first.
	/// </summary>
	public class StrataListViewSubItem : StrataListViewItemBase
	{
		#region Constructors

		public StrataListViewSubItem() { }

		public StrataListViewSubItem(string text) : base(text) { }

		#endregion

		#region Internal Interface

		internal override StrataListViewItem Row
		{
			get { return this.Parent; }
		}

		#endregion

		#region Public Interface

		/// <summary>
		/// The row the sub-item was added to.
		/// </summary>
		public StrataListViewItem Parent { get; internal set; }

		/// <summary>
		/// The column after the first that matches the sub-item's place in its row: sub-item 0 is
		/// drawn in column 1.
		/// </summary>
		public override StrataListViewColumn Column
		{
			get
			{
				if (this.Parent == null || this.Parent.Owner == null || this.Parent.Owner.Columns == null)
					return null;
				int index = this.Parent.SubItems.IndexOf(this) + 1;
				return index < this.Parent.Owner.Columns.Count ? this.Parent.Owner.Columns[index] : null;
			}
		}

		/// <summary>
		/// Compares the texts.
		/// </summary>
		public int CompareTo(StrataListViewSubItem other)
		{
			return string.Compare(this.Text, other.Text);
		}

		#endregion
	}
}
