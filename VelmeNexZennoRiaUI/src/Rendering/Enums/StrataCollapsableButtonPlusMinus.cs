namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// The sign drawn on a plus/minus button.
	/// </summary>
	public enum StrataCollapsableButtonPlusMinus
	{
		Plus,
		Minus
	}
}
