/*
 * Orders boxed Color values by HSB brightness, lowest first, when passed to a non-generic sort.
 */
using System.Collections;
using System.Drawing;

namespace VelmeNex.ZennoRia.UI.Rendering.Sorting
{
	public class ColorBrightnessSorter : IComparer
	{
		public int Compare(object x, object y)
		{
			Color xColor = (Color)x;
			Color yColor = (Color)y;
			return xColor.GetBrightness().CompareTo(yColor.GetBrightness());
		}
	}
}
