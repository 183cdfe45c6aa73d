namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// Vertical placement within an area.
	/// </summary>
	public enum StrataVerticalAlignment
	{
		Top,
		Center,
		Bottom
	}
}
