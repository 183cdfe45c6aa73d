using System;

namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// The sides of a rounded rectangle that are drawn.
	/// </summary>
	[Flags]
	public enum StrataRoundedCornerSidesToInclude
	{
		Left = 1,
		Top = 2,
		Right = 4,
		Bottom = 8,
		All = Left | Top | Right | Bottom
	}
}
