namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// The side of a group header row that holds the collapse button.
	/// </summary>
	public enum StrataListGroupCollapseButtonLocation
	{
		Left,
		Right
	}
}
