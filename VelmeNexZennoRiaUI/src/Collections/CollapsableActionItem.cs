using System.Drawing;
using VelmeNex.ZennoRia.UI.Rendering.Enums;

namespace VelmeNex.ZennoRia.UI.Collections
{
	/// <summary>
	/// A button, check box or separator in the action strip of a StrataCollapsableContainer.
	/// Changing its text, check, enabled or visible state tells the container, which repaints it.
	/// </summary>
	public class CollapsableActionItem
	{
		#region Private Fields

		private string _Text = string.Empty;
		private bool _Checked = false;
		private bool _Enabled = true;
		private bool _Visible = true;

		#endregion

		#region Constructors

		public CollapsableActionItem() { }

		public CollapsableActionItem(string text, CollapsableActionType itemType)
		{
			this._Text = text;
			this.ItemType = itemType;
		}

		#endregion

		#region Internal Interface

		/// <summary>
		/// The collection the item was added to.
		/// </summary>
		internal CollapsableActionItemCollection Owner { get; set; }

		private void OnValueChanged()
		{
			if (this.Owner != null)
				this.Owner.OnActionItemValueChanged(this);
		}

		#endregion

		#region Public Interface

		public string Text
		{
			get { return this._Text; }
			set
			{
				this._Text = value;
				this.OnValueChanged();
			}
		}

		public CollapsableActionType ItemType { get; set; }

		public bool Checked
		{
			get { return this._Checked; }
			set
			{
				this._Checked = value;
				this.OnValueChanged();
			}
		}

		public bool Enabled
		{
			get { return this._Enabled; }
			set
			{
				this._Enabled = value;
				this.OnValueChanged();
			}
		}

		public bool Visible
		{
			get { return this._Visible; }
			set
			{
				this._Visible = value;
				this.OnValueChanged();
			}
		}

		public StringAlignment Alignment { get; set; } = StringAlignment.Center;

		public int ImageIndex { get; set; } = -1;

		public string ImageKey { get; set; } = string.Empty;

		public StrataElementStatus Status { get; set; }

		/// <summary>
		/// Where the item was last drawn. Set by the container.
		/// </summary>
		public Rectangle Bounds { get; set; }

		#endregion
	}
}
