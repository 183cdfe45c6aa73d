using System.Collections;
using System.Collections.Generic;
using VelmeNex.ZennoRia.UI.Rendering.Enums;
using VelmeNex.ZennoRia.UI.Rendering.Sorting;

namespace VelmeNex.ZennoRia.UI.Collections
{
	/// <summary>
	/// The groups of a StrataListView, followed by the default group that takes the rows given
	/// no group. Once the list is loaded, the groups are kept sorted by text while sorting is
	/// allowed; otherwise they stay in the order they were added.
	/// </summary>
	public class StrataListViewGroupCollection : IEnumerable<StrataListViewGroup>
	{
		#region Private Fields

		private List<StrataListViewGroup> _Groups = new List<StrataListViewGroup>();
		private StrataListViewGroup _DefaultGroup = new StrataListViewGroup("Default");
		private bool _AllowSorting = true;
		private StrataSortDirection _SortDirection = StrataSortDirection.Ascending;
		private bool _IsLoaded = false;

		#endregion

		#region Private Methods

		private void SortGroups()
		{
			if (this._IsLoaded && this._AllowSorting)
				ArrayList.Adapter(this._Groups).Sort(new StrataListViewGroupSorter(this._SortDirection));
		}

		#endregion

		#region Public Interface

		/// <summary>
		/// The group of the rows given no group; always the last group.
		/// </summary>
		public StrataListViewGroup DefaultGroup
		{
			get { return this._DefaultGroup; }
		}

		public string DefaultText
		{
			get { return this._DefaultGroup.Text; }
			set { this._DefaultGroup.Text = value; }
		}

		public bool AllowSorting
		{
			get { return this._AllowSorting; }
			set
			{
				this._AllowSorting = value;
				this.SortGroups();
			}
		}

		public StrataSortDirection SortDirection
		{
			get { return this._SortDirection; }
			set
			{
				this._SortDirection = value;
				this.SortGroups();
			}
		}

		/// <summary>
		/// Set by the list once it is loaded at run time; sorting starts then.
		/// </summary>
		public bool IsLoaded
		{
			get { return this._IsLoaded; }
			set
			{
				this._IsLoaded = value;
				this.SortGroups();
			}
		}

		public StrataListViewGroup this[int index]
		{
			get { return index == this._Groups.Count ? this._DefaultGroup : this._Groups[index]; }
		}

		/// <summary>
		/// The group with that text, or null.
		/// </summary>
		public StrataListViewGroup this[string groupText]
		{
			get
			{
				foreach (StrataListViewGroup group in this)
				{
					if (group.Text == groupText)
						return group;
				}
				return null;
			}
		}

		public int Count
		{
			get { return this._Groups.Count + 1; }
		}

		public StrataListViewGroup Add(StrataListViewGroup group)
		{
			this._Groups.Add(group);
			this.SortGroups();
			return group;
		}

		public StrataListViewGroup Add(string text)
		{
			return this.Add(new StrataListViewGroup(text));
		}

		public int IndexOf(StrataListViewGroup group)
		{
			return group == this._DefaultGroup ? this._Groups.Count : this._Groups.IndexOf(group);
		}

		public void ResetAllButtonStates()
		{
			foreach (StrataListViewGroup group in this)
				group.ButtonState = StrataCollapsableButtonState.Normal;
		}

		public void ResetRenderedFlags()
		{
			foreach (StrataListViewGroup group in this)
				group.IsRendered = false;
		}

		public IEnumerator<StrataListViewGroup> GetEnumerator()
		{
			foreach (StrataListViewGroup group in this._Groups)
				yield return group;
			yield return this._DefaultGroup;
		}

		IEnumerator IEnumerable.GetEnumerator()
		{
			return this.GetEnumerator();
		}

		#endregion
	}
}
