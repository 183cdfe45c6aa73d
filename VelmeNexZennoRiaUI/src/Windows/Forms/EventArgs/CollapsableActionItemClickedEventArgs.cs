using VelmeNex.ZennoRia.UI.Collections;

namespace VelmeNex.ZennoRia.UI.Windows.Forms.EventArgs
{
	/// <summary>
	/// Data of the event raised when an action item of a collapsable container is clicked.
	/// </summary>
	public class CollapsableActionItemClickedEventArgs : System.EventArgs
	{
		#region Private Fields

		private CollapsableActionItem _Item;

		#endregion

		#region Constructors

		public CollapsableActionItemClickedEventArgs(CollapsableActionItem item)
		{
			this._Item = item;
		}

		#endregion

		#region Public Interface

		public CollapsableActionItem Item
		{
			get { return this._Item; }
		}

		#endregion
	}
}
