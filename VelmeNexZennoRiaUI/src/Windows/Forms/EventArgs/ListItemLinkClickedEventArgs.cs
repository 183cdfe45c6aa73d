using VelmeNex.ZennoRia.UI.Collections;
using VelmeNex.ZennoRia.UI.Rendering.Enums;

namespace VelmeNex.ZennoRia.UI.Windows.Forms.EventArgs
{
	/// <summary>
	/// Data of the event raised when the user clicks a link in a list: the cell and whether it is
	/// a list item or a sub-item, as for a check box.
	/// </summary>
	public class ListItemLinkClickedEventArgs : ListItemCheckedEventArgs
	{
		#region Constructors

		public ListItemLinkClickedEventArgs(StrataListViewItemBase item, StrataCheckedListItemType itemType) : base(item, itemType) { }

		#endregion
	}
}
