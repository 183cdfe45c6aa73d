namespace VelmeNex.ZennoRia.UI.Windows.Forms.EventArgs
{
	/// <summary>
	/// Data of the event raised when an item is added to a list.
	/// </summary>
	public class ListItemAddedEventArgs : System.EventArgs
	{
	}
}
