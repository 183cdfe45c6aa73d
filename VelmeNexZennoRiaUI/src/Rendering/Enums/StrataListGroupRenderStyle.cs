namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// How a group header row is drawn.
	/// </summary>
	public enum StrataListGroupRenderStyle
	{
		LineBelow,
		LineBeside,
		RoundedRectangle
	}
}
