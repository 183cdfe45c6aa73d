using System;

namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// The corners of a rectangle that are rounded.
	/// </summary>
	[Flags]
	public enum StrataRoundedCornerOptions
	{
		None = 0,
		TopLeft = 1,
		TopRight = 2,
		BottomLeft = 4,
		BottomRight = 8
	}
}
