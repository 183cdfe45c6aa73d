namespace VelmeNex.ZennoRia.UI.Rendering.Enums
{
	/// <summary>
	/// The direction of a sort. None is the value of a column or sorter that was never given a
	/// direction; the comparers sort it like Descending.
	/// </summary>
	public enum StrataSortDirection
	{
		None,
		Ascending,
		Descending
	}
}
