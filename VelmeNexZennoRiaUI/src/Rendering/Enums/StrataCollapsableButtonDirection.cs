namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// The way the arrow of a collapse button points.
	/// </summary>
	public enum StrataCollapsableButtonDirection
	{
		Up,
		Down
	}
}
