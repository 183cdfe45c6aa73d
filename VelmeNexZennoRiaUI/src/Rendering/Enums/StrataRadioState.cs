namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// The state of a radio button.
	/// </summary>
	public enum StrataRadioState
	{
		UnChecked,
		Checked
	}
}
