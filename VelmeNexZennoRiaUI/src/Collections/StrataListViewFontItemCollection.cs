/*
 * Looks up cell fonts by key with a linear search. The string indexer returns the first item whose
 * Key matches, or null, and HasKey tests that result.
 */
using System.Collections;
using System.Collections.Generic;
using System.Drawing;

namespace VelmeNex.ZennoRia.UI.Collections
{
	/// <summary>
	/// The fonts of a StrataListView's cells, by key.
	/// </summary>
	public class StrataListViewFontItemCollection : IEnumerable<StrataListViewFontItem>
	{
		#region Private Fields

		private List<StrataListViewFontItem> _Fonts = new List<StrataListViewFontItem>();

		#endregion

		#region Public Interface

		/// <summary>
		/// The font item with that key, or null.
		/// </summary>
		public StrataListViewFontItem this[string key]
		{
			get { return this._Fonts.Find(delegate(StrataListViewFontItem item) { return item.Key == key; }); }
		}

		/// <summary>
		/// There is no duplicate check. A second item with an existing key is kept, but the indexer
		/// never returns it.
		/// </summary>
		public StrataListViewFontItem Add(StrataListViewFontItem item)
		{
			this._Fonts.Add(item);
			return item;
		}

		public StrataListViewFontItem Add(string key, Font textFont)
		{
			return this.Add(new StrataListViewFontItem(key, textFont));
		}

		public bool HasKey(string key)
		{
			return this[key] != null;
		}

		public void Clear()
		{
			// Only the references are dropped; the Font objects are not disposed here.
			this._Fonts.Clear();
		}

		public IEnumerator<StrataListViewFontItem> GetEnumerator()
		{
			return this._Fonts.GetEnumerator();
		}

		IEnumerator IEnumerable.GetEnumerator()
		{
			return this._Fonts.GetEnumerator();
		}

		#endregion
	}
}
