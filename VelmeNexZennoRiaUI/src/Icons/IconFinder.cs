namespace VelmeNex.ZennoRia.UI.Icons
{
	/// <summary>
	/// Marks the namespace in which the controls' toolbox bitmaps are looked up.
	/// </summary>
	public class IconFinder
	{
	}
}
