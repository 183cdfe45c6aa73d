namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// The state of a check box.
	/// </summary>
	public enum StrataCheckedState
	{
		Unchecked,
		Checked,
		Partial,
		Failed
	}
}
