namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// The side a rounded rectangle path starts on; the sides follow clockwise in this order.
	/// </summary>
	public enum StrataRoundedCornerSideToStartOn
	{
		Left = 0,
		Top = 1,
		Right = 2,
		Bottom = 3
	}
}
