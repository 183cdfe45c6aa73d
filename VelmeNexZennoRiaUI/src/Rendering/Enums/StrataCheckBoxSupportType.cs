namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// Whether a cell shows a check box, and which states a click cycles through.
	/// </summary>
	public enum StrataCheckBoxSupportType
	{
		None,
		ReadOnly,
		TwoState,
		ThreeState
	}
}
