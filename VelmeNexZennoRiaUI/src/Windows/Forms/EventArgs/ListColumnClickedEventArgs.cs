using VelmeNex.ZennoRia.UI.Collections;

namespace VelmeNex.ZennoRia.UI.Windows.Forms.EventArgs
{
	/// <summary>
	/// Data of the event raised when a column header is clicked.
	/// </summary>
	public class ListColumnClickedEventArgs : System.EventArgs
	{
		#region Private Fields

		private StrataListViewColumn _Column;

		#endregion

		#region Constructors

		public ListColumnClickedEventArgs(StrataListViewColumn column)
		{
			this._Column = column;
		}

		#endregion

		#region Public Interface

		public StrataListViewColumn Column
		{
			get { return this._Column; }
		}

		#endregion
	}
}
