using VelmeNex.ZennoRia.UI.Collections;

namespace VelmeNex.ZennoRia.UI.Windows.Forms.EventArgs
{
	/// <summary>
	/// Data of the event raised when a list item changes; IsDimensionChanging tells whether its
	/// height may have changed.
	/// </summary>
	public class ListItemChangedEventArgs : System.EventArgs
	{
		#region Private Fields

		private StrataListViewItem _Item;
		private bool _IsDimensionChanging;

		#endregion

		#region Constructors

		public ListItemChangedEventArgs(StrataListViewItem item, bool isDimensionChanging)
		{
			this._Item = item;
			this._IsDimensionChanging = isDimensionChanging;
		}

		#endregion

		#region Public Interface

		public StrataListViewItem Item
		{
			get { return this._Item; }
		}

		public bool IsDimensionChanging
		{
			get { return this._IsDimensionChanging; }
		}

		#endregion
	}
}
