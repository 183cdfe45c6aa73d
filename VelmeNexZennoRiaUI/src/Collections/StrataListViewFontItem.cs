using System.Drawing;

namespace VelmeNex.ZennoRia.UI.Collections
{
	/// <summary>
	/// A font that cells name by key to be drawn with.
	/// </summary>
	public class StrataListViewFontItem
	{
		#region Constructors

		public StrataListViewFontItem() { }

		public StrataListViewFontItem(string key, Font textFont)
		{
			this.Key = key;
			this.TextFont = textFont;
		}

		#endregion

		#region Public Interface

		public string Key { get; set; }

		public Font TextFont { get; set; }

		#endregion
	}
}
