namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// What a cell shows besides plain text.
	/// </summary>
	public enum StrataEmbeddedControlType
	{
		None,
		Link,
		Checkbox,
		RadioButton,
		ProgressBar
	}
}
