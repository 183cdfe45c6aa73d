namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// How much of an area the glass effect covers, from the top.
	/// </summary>
	public enum StrataGlassEffectRenderStyle
	{
		None,
		Top15Percent,
		Top25Percent,
		Top35Percent,
		Top45Percent,
		Top50Percent,
		TopAbsoluteValue
	}
}
