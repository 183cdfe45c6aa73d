using System;
using System.Drawing;
using VelmeNex.ZennoRia.UI.Windows.Forms.EventArgs;

namespace VelmeNex.ZennoRia.UI.Collections
{
	/// <summary>
	/// A row of a StrataListView: the text of column 0, the sub-items of the other columns, and
	/// the row's group, header line, footer text and selection.
	/// </summary>
	public class StrataListViewItem : StrataListViewItemBase, IComparable
	{
		#region Private Fields

		private StrataListViewSubItemCollection _SubItems;
		private bool _Selected = false;
		private StrataListViewGroup _Group = null;
		private bool _IsVisibile = true;
		private int _AdditionalItemHeight = 0;
		private string _HeaderText = string.Empty;
		private string _FooterText = string.Empty;

		#endregion

		#region Constructors

		public StrataListViewItem() : this(string.Empty) { }

		public StrataListViewItem(string text) : base(text)
		{
			this._SubItems = new StrataListViewSubItemCollection(this);
		}

		#endregion

		#region Internal Interface

		/// <summary>
		/// The list the item was added to.
		/// </summary>
		internal StrataListViewItemCollection Owner { get; set; }

		internal override StrataListViewItem Row
		{
			get { return this; }
		}

		/// <summary>
		/// Puts the item in a group without telling the list; the layout uses this for the
		/// default group.
		/// </summary>
		internal void SetGroupRaw(StrataListViewGroup group)
		{
			this._Group = group;
		}

		#endregion

		#region Public Interface

		public override StrataListViewColumn Column
		{
			get
			{
				if (this.Owner == null || this.Owner.Columns == null || this.Owner.Columns.Count == 0)
					return null;
				return this.Owner.Columns[0];
			}
		}

		public StrataListViewSubItemCollection SubItems
		{
			get { return this._SubItems; }
		}

		/// <summary>
		/// The row's place in the list's client area at the current scroll position, header line
		/// and footer included; zero high while hidden or in a collapsed group. Set by the layout.
		/// </summary>
		public Rectangle Bounds { get; internal set; }

		/// <summary>
		/// Setting it tells the list, which applies its selection rules to the other rows and
		/// raises SelectedItemChanged.
		/// </summary>
		public bool Selected
		{
			get { return this._Selected; }
			set
			{
				this._Selected = value;
				if (this.Owner != null)
					this.Owner.OnListItemSelected(new ListItemSelectedEventArgs(this));
			}
		}

		/// <summary>
		/// Sets the selection without telling the list.
		/// </summary>
		public bool SelectedRaw
		{
			set { this._Selected = value; }
		}

		/// <summary>
		/// Clears the selection without telling the list.
		/// </summary>
		public void ResetSelected()
		{
			this._Selected = false;
		}

		public StrataListViewGroup Group
		{
			get { return this._Group; }
			set
			{
				this._Group = value;
				this.OnValueChanged(true);
			}
		}

		/// <summary>
		/// False while a search hides the row.
		/// </summary>
		public bool IsVisibile
		{
			get { return this._IsVisibile; }
			set
			{
				this._IsVisibile = value;
				this.OnValueChanged(true);
			}
		}

		public int AdditionalItemHeight
		{
			get { return this._AdditionalItemHeight; }
			set
			{
				this._AdditionalItemHeight = value;
				this.OnValueChanged(true);
			}
		}

		/// <summary>
		/// A line drawn above the row's cells; empty for none.
		/// </summary>
		public string HeaderText
		{
			get { return this._HeaderText; }
			set
			{
				this._HeaderText = value;
				this.OnValueChanged(true);
			}
		}

		/// <summary>
		/// Text drawn below the row's cells; empty for none.
		/// </summary>
		public string FooterText
		{
			get { return this._FooterText; }
			set
			{
				this._FooterText = value;
				this.OnValueChanged(true);
			}
		}

		/// <summary>
		/// The height of the footer, measured from its text or fixed by the list. Set by the
		/// layout.
		/// </summary>
		public int FooterHeight { get; internal set; }

		public Color FooterTextColor { get; set; } = Color.DimGray;

		public Color HeaderTextColor { get; set; } = Color.Black;

		public int HeaderImageIndex { get; set; } = -1;

		public string HeaderImageKey { get; set; } = string.Empty;

		/// <summary>
		/// The header line's background while the row is not selected; null for none.
		/// </summary>
		public Color? HeaderBackgroundColorOverwrite { get; set; }

		public bool RenderImagesAsDithered { get; set; }

		public bool RenderImagesAsGrayScale { get; set; }

		/// <summary>
		/// Compares the texts of column 0.
		/// </summary>
		public int CompareTo(StrataListViewItem other)
		{
			return string.Compare(this.Text, other.Text);
		}

		int IComparable.CompareTo(object obj)
		{
			return this.CompareTo((StrataListViewItem)obj);
		}

		#endregion
	}
}
