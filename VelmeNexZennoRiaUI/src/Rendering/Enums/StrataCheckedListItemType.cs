namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// Whether an event concerns a list item (column 0) or one of its sub-items.
	/// </summary>
	public enum StrataCheckedListItemType
	{
		ListItem,
		SubItem
	}
}
