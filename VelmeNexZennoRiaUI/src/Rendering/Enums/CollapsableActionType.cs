namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// The kind of an action item in a collapsable container's action strip.
	/// </summary>
	public enum CollapsableActionType
	{
		Button,
		Separator,
		Checkbox
	}
}
