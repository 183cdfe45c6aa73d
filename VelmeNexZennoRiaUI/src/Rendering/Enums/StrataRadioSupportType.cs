namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// Whether a cell shows a radio button, and whether a click changes it.
	/// </summary>
	public enum StrataRadioSupportType
	{
		None,
		ReadOnly,
		Enabled
	}
}
