namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// The mouse state of a collapse button.
	/// </summary>
	public enum StrataCollapsableButtonState
	{
		Normal,
		Hover,
		Down
	}
}
