using VelmeNex.ZennoRia.UI.Collections;

namespace VelmeNex.ZennoRia.UI.Windows.Forms.EventArgs
{
	/// <summary>
	/// Data of the event raised when a list item's Selected property is set.
	/// </summary>
	public class ListItemSelectedEventArgs : System.EventArgs
	{
		#region Private Fields

		private StrataListViewItem _Item;

		#endregion

		#region Constructors

		public ListItemSelectedEventArgs(StrataListViewItem item)
		{
			this._Item = item;
		}

		#endregion

		#region Public Interface

		public StrataListViewItem Item
		{
			get { return this._Item; }
		}

		#endregion
	}
}
