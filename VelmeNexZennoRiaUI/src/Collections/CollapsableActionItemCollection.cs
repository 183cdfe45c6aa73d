/*
 * Holds the action-strip items in order and funnels their changes into one event. Add makes the
 * collection the item's Owner, so the item's setters call back into OnActionItemValueChanged. Add
 * also raises that event itself, so a new item is reported the same way as a change.
 */
using System.Collections;
using System.Collections.Generic;
using VelmeNex.ZennoRia.UI.Rendering.Enums;

namespace VelmeNex.ZennoRia.UI.Collections
{
	/// <summary>
	/// The items of a StrataCollapsableContainer's action strip, left to right.
	/// </summary>
	public class CollapsableActionItemCollection : IEnumerable<CollapsableActionItem>
	{
		#region Private Fields

		private List<CollapsableActionItem> _Items = new List<CollapsableActionItem>();

		#endregion

		#region Events

		public delegate void CollapsableActionItemChangedEventHandler(CollapsableActionItem item);

		/// <summary>
		/// Raised when an item's text, check, enabled or visible state changes.
		/// </summary>
		public event CollapsableActionItemChangedEventHandler ActionItemValueChanged;

		internal void OnActionItemValueChanged(CollapsableActionItem item)
		{
			if (this.ActionItemValueChanged != null)
				this.ActionItemValueChanged(item);
		}

		#endregion

		#region Public Interface

		public CollapsableActionItem this[int index]
		{
			get { return this._Items[index]; }
		}

		public int Count
		{
			get { return this._Items.Count; }
		}

		public CollapsableActionItem Add(CollapsableActionItem item)
		{
			// Set before the item is stored, so that its later setter calls reach this collection.
			// An item added twice is listed twice.
			item.Owner = this;
			this._Items.Add(item);
			this.OnActionItemValueChanged(item);
			return item;
		}

		/// <summary>
		/// Status is a plain property, so this raises no event.
		/// </summary>
		public void ResetActionStatesToNormal()
		{
			foreach (CollapsableActionItem item in this._Items)
				item.Status = StrataElementStatus.Normal;
		}

		public IEnumerator<CollapsableActionItem> GetEnumerator()
		{
			return this._Items.GetEnumerator();
		}

		IEnumerator IEnumerable.GetEnumerator()
		{
			return this._Items.GetEnumerator();
		}

		#endregion
	}
}
