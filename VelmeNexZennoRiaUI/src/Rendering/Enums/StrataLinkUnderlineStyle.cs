namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// When link text is underlined.
	/// </summary>
	public enum StrataLinkUnderlineStyle
	{
		AlwaysOn,
		HoverOnly,
		NeverOn
	}
}
