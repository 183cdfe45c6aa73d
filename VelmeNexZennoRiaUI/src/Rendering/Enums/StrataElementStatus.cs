namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// The mouse state of a drawn element.
	/// </summary>
	public enum StrataElementStatus
	{
		Normal,
		Hover,
		Down
	}
}
