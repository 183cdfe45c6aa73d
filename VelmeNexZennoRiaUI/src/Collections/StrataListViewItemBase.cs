using System.Drawing;
using VelmeNex.ZennoRia.UI.Rendering.Enums;
using VelmeNex.ZennoRia.UI.Windows.Forms.EventArgs;

namespace VelmeNex.ZennoRia.UI.Collections
{
	/// <summary>
	/// One cell of a StrataListView: the item itself (column 0) or one of its sub-items. Setting
	/// the text or a check, radio or progress value tells the owning list, which repaints the row.
	/// </summary>
	public abstract class StrataListViewItemBase
	{
		#region Private Fields

		private string _Text = string.Empty;
		private StrataCheckedState _CheckedState = StrataCheckedState.Unchecked;
		private StrataRadioState _RadioState = StrataRadioState.UnChecked;
		private int _ProgressValue = 0;

		#endregion

		#region Constructors

		protected StrataListViewItemBase() { }

		protected StrataListViewItemBase(string text)
		{
			this._Text = text;
		}

		#endregion

		#region Internal Interface

		/// <summary>
		/// The list item of the row this cell belongs to.
		/// </summary>
		internal abstract StrataListViewItem Row { get; }

		/// <summary>
		/// Tells the list that owns the row that this cell changed.
		/// </summary>
		internal void OnValueChanged(bool isDimensionChanging)
		{
			StrataListViewItem row = this.Row;
			if (row != null && row.Owner != null)
				row.Owner.OnListItemChanged(new ListItemChangedEventArgs(row, isDimensionChanging));
		}

		#endregion

		#region Public Interface

		/// <summary>
		/// The column the cell is drawn in: column 0 for the item, the sub-item's own column for a
		/// sub-item; null while the row is in no list or the list has no such column.
		/// </summary>
		public abstract StrataListViewColumn Column { get; }

		public string Text
		{
			get { return this._Text; }
			set
			{
				this._Text = value;
				this.OnValueChanged(false);
			}
		}

		public Color TextColor { get; set; } = Color.Black;

		/// <summary>
		/// The cell's background; Color.Empty leaves the list's background.
		/// </summary>
		public Color BackgroundColor { get; set; } = Color.Empty;

		public int LeftMargin { get; set; }

		public int ImageIndex { get; set; } = -1;

		public string ImageKey { get; set; } = string.Empty;

		/// <summary>
		/// The key of the list's CustomFonts entry the text is drawn with; empty for the TextFont.
		/// </summary>
		public string TextCustomFontKey { get; set; } = string.Empty;

		public StrataEmbeddedControlType EmbeddedControlType { get; set; }

		public StrataCheckBoxSupportType CheckSupport { get; set; }

		public StrataCheckedState CheckedState
		{
			get { return this._CheckedState; }
			set
			{
				this._CheckedState = value;
				this.OnValueChanged(false);
			}
		}

		/// <summary>
		/// Where the check box or radio button was last drawn; the list's click target.
		/// </summary>
		public Rectangle CheckBoxBounds { get; set; }

		/// <summary>
		/// When true, a click anywhere in the cell changes its check box or radio button.
		/// </summary>
		public bool UseColumnItemBoundsForCheckBoxSelection { get; set; }

		public StrataRadioSupportType RadioSupport { get; set; }

		public StrataRadioState RadioState
		{
			get { return this._RadioState; }
			set
			{
				this._RadioState = value;
				this.OnValueChanged(false);
			}
		}

		public bool RadioFullThemeSupport { get; set; } = true;

		/// <summary>
		/// Where the link text was last drawn; the list's click target.
		/// </summary>
		public Rectangle LinkBounds { get; set; }

		public StrataElementStatus MouseStatus { get; set; }

		public StrataLinkUnderlineStyle LinkUnderlineStyle { get; set; } = StrataLinkUnderlineStyle.HoverOnly;

		public bool ProgressVisible { get; set; } = true;

		public int ProgressValue
		{
			get { return this._ProgressValue; }
			set
			{
				this._ProgressValue = value;
				this.OnValueChanged(false);
			}
		}

		public int ProgressMaximum { get; set; } = 100;

		public bool ProgressShowPercent { get; set; } = true;

		public bool ProgressFullThemeSupport { get; set; } = true;

		public string ProgressPercentPrefixText { get; set; } = string.Empty;

		#endregion
	}
}
