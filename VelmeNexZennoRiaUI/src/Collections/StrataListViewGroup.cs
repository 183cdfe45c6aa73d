using System.Drawing;
using VelmeNex.ZennoRia.UI.Rendering.Enums;

namespace VelmeNex.ZennoRia.UI.Collections
{
	/// <summary>
	/// A group of rows in a StrataListView, shown under a header row that can collapse it.
	/// </summary>
	public class StrataListViewGroup
	{
		#region Constructors

		public StrataListViewGroup() { }

		public StrataListViewGroup(string text)
		{
			this.Text = text;
		}

		#endregion

		#region Public Interface

		public string Text { get; set; } = string.Empty;

		public Color TextColor { get; set; } = Color.FromArgb(21, 66, 139);

		public StringAlignment Alignment { get; set; } = StringAlignment.Near;

		/// <summary>
		/// When true, the group's rows are hidden and only its header row is shown.
		/// </summary>
		public bool IsCollapsed { get; set; }

		public StrataCollapsableButtonState ButtonState { get; set; }

		/// <summary>
		/// Where the collapse button was last drawn.
		/// </summary>
		public Rectangle ButtonBounds { get; set; }

		/// <summary>
		/// True once the header row was drawn in the current paint.
		/// </summary>
		public bool IsRendered { get; set; }

		/// <summary>
		/// The header row in client coordinates at the current scroll position; zero high while
		/// the group is not shown. Set by the layout.
		/// </summary>
		public Rectangle Bounds { get; internal set; }

		#endregion
	}
}
