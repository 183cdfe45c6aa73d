namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// The collapse button of a group header row, if any.
	/// </summary>
	public enum StrataListGroupCollapseType
	{
		None,
		CollapsableButton,
		PlusMinus
	}
}
