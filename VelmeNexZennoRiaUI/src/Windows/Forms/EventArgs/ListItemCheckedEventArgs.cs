using VelmeNex.ZennoRia.UI.Collections;
using VelmeNex.ZennoRia.UI.Rendering.Enums;

namespace VelmeNex.ZennoRia.UI.Windows.Forms.EventArgs
{
	/// <summary>
	/// Data of the event raised when the user changes a check box or radio button in a list.
	/// </summary>
	public class ListItemCheckedEventArgs : System.EventArgs
	{
		#region Private Fields

		private StrataListViewItemBase _Item;
		private StrataCheckedListItemType _ItemType;

		#endregion

		#region Constructors

		public ListItemCheckedEventArgs(StrataListViewItemBase item, StrataCheckedListItemType itemType)
		{
			this._Item = item;
			this._ItemType = itemType;
		}

		#endregion

		#region Public Interface

		public StrataListViewItemBase Item
		{
			get { return this._Item; }
		}

		public StrataCheckedListItemType ItemType
		{
			get { return this._ItemType; }
		}

		#endregion
	}
}
