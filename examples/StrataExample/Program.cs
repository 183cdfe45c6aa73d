/*
 * Builds one demo window around the Strata controls and wires them together. The constructor makes
 * the image list, sets up the collapsable container with its actions and search controls, fills
 * the list through FillList and then attaches handlers. Container actions collapse or expand the
 * list's groups or switch multi-select; the search text and column box run Search or ClearSearch;
 * list events and header clicks write to the status label. List handlers are attached after
 * FillList, so changes made while filling reach none of them.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using VelmeNex.ZennoRia.UI.Collections;
using VelmeNex.ZennoRia.UI.Rendering.Enums;
using VelmeNex.ZennoRia.UI.Windows.Forms;
using VelmeNex.ZennoRia.UI.Windows.Forms.EventArgs;

namespace StrataExample
{
	/// <summary>
	/// One window with the Strata controls: a collapsable container whose actions collapse and
	/// expand the groups and switch multi-select, with a search box in its body; below it a
	/// list of files in groups, with images, a check-box column and a link column, sorted by a
	/// click on a header.
	/// </summary>
	public class ExampleForm : Form
	{
		#region Private Fields

		private StrataCollapsableContainer _Container = new StrataCollapsableContainer();
		private StrataListView _List = new StrataListView();
		private TextBox _SearchText = new TextBox();
		private System.Windows.Forms.ComboBox _SearchColumn = new System.Windows.Forms.ComboBox();
		private System.Windows.Forms.Label _Status = new System.Windows.Forms.Label();
		private ImageList _Images = new ImageList();

		#endregion

		#region Constructors

		public ExampleForm()
		{
			this.Text = "Strata controls";
			this.ClientSize = new Size(640, 520);

			this._Images.ImageSize = new Size(16, 16);
			this._Images.Images.Add("doc", CreateImage(Color.SteelBlue));
			this._Images.Images.Add("image", CreateImage(Color.SeaGreen));
			this._Images.Images.Add("music", CreateImage(Color.IndianRed));

			this._Container.Dock = DockStyle.Top;
			this._Container.Height = 100;
			this._Container.HeaderText = "Files";
			this._Container.HeaderDetailText = "search, sort and check";
			this._Container.SmallImageList = this._Images;
			this._Container.Actions.Add(new CollapsableActionItem("Collapse groups", CollapsableActionType.Button));
			this._Container.Actions.Add(new CollapsableActionItem("Expand groups", CollapsableActionType.Button));
			this._Container.Actions.Add(new CollapsableActionItem(string.Empty, CollapsableActionType.Separator));
			// Add returns the item, so it starts checked here, matching the SupportMultiSelect =
			// true set in FillList.
			this._Container.Actions.Add(new CollapsableActionItem("Multi-select", CollapsableActionType.Checkbox)).Checked = true;
			this._Container.ActionItemClicked += new StrataCollapsableContainer.ActionItemClickedHandler(this.Container_ActionItemClicked);

			this._SearchColumn.DropDownStyle = ComboBoxStyle.DropDownList;
			// Bounds are relative to the container, since both boxes are added to its Controls
			// below.
			this._SearchColumn.SetBounds(8, 68, 100, 24);
			this._SearchText.SetBounds(116, 68, 200, 24);
			this._SearchText.TextChanged += new EventHandler(this.Search_Changed);
			// Both the text box and the column box call Search_Changed, so picking another column
			// reruns the current search.
			this._SearchColumn.SelectedIndexChanged += new EventHandler(this.Search_Changed);
			this._Container.Controls.Add(this._SearchColumn);
			this._Container.Controls.Add(this._SearchText);

			this._Status.Dock = DockStyle.Bottom;
			this._Status.Height = 22;
			this._Status.Text = "Ready";

			this._List.Dock = DockStyle.Fill;
			this._List.SmallImageList = this._Images;
			this.FillList();
			this._List.SelectedItemChanged += new EventHandler(this.List_SelectedItemChanged);
			this._List.ListItemCheckedChanged += new StrataListView.ListItemCheckedChangedHandler(this.List_ListItemCheckedChanged);
			this._List.ListItemLinkClicked += new StrataListView.ListItemLinkClickedHandler(this.List_ListItemLinkClicked);
			this._List.ColumnClicked += new StrataListView.ColumnClickedEventHandler(this.List_ColumnClicked);

			// The fill-docked list is added first: WinForms docks later-added controls first, so
			// the container takes the top and the label the bottom before the list fills what is
			// left.
			this.Controls.Add(this._List);
			this.Controls.Add(this._Status);
			this.Controls.Add(this._Container);
		}

		#endregion

		#region Private Methods

		/// <summary>
		/// Draws a 12 by 12 square at (2, 2) on a 16 by 16 bitmap, leaving a 2-pixel border
		/// unpainted.
		/// </summary>
		private static Image CreateImage(Color color)
		{
			Bitmap image = new Bitmap(16, 16);
			using (Graphics g = Graphics.FromImage(image))
			using (Brush brush = new SolidBrush(color))
				g.FillRectangle(brush, 2, 2, 12, 12);
			return image;
		}

		private void FillList()
		{
			// Each row is name, group name (null for none), image key and size text.
			string[][] files = new string[][]
			{
				new string[] { "Report.docx", "Documents", "doc", "48 KB" },
				new string[] { "Budget.xlsx", "Documents", "doc", "120 KB" },
				new string[] { "Notes.txt", "Documents", "doc", "2 KB" },
				new string[] { "Agenda.pdf", "Documents", "doc", "310 KB" },
				new string[] { "Letter.odt", "Documents", "doc", "16 KB" },
				new string[] { "Beach.jpg", "Images", "image", "2.1 MB" },
				new string[] { "Logo.png", "Images", "image", "36 KB" },
				new string[] { "Mountain.jpg", "Images", "image", "3.4 MB" },
				new string[] { "Chart.gif", "Images", "image", "88 KB" },
				new string[] { "Icon.bmp", "Images", "image", "4 KB" },
				new string[] { "Theme.mp3", "Music", "music", "5.2 MB" },
				new string[] { "Intro.wav", "Music", "music", "12 MB" },
				new string[] { "Sonata.flac", "Music", "music", "28 MB" },
				new string[] { "Jingle.ogg", "Music", "music", "900 KB" },
				new string[] { "Readme.md", null, "doc", "1 KB" }
			};
			this._List.BeginUpdate();
			this._List.SupportMultiSelect = true;
			this._List.Columns.Add("Name", 170);
			this._List.Columns.Add("Type", 90);
			this._List.Columns.Add("Size", 80);
			// Column indexes are fixed by this order: Done is column 3, which
			// List_ListItemCheckedChanged passes to GetCheckedItems.
			this._List.Columns.Add("Done", 60).Alignment = StringAlignment.Center;
			this._List.Columns.Add("Link", 120).IsSortable = false;
			foreach (StrataListViewColumn column in this._List.Columns)
				this._SearchColumn.Items.Add(column.Text);
			// Combo entries follow the column order, so SelectedIndex is the column index
			// Search_Changed passes to Search.
			this._SearchColumn.SelectedIndex = 0;
			foreach (string[] file in files)
			{
				StrataListViewItem item = new StrataListViewItem(file[0]);
				item.ImageKey = file[2];
				item.LeftMargin = 2;
				if (file[1] != null)
					item.Group = this._List.Groups[file[1]] ?? this._List.Groups.Add(file[1]);
				// Sub-item 0 lands in column 1 (Type), so the sub-items must be added in column
				// order; an ungrouped file shows Other here.
				item.SubItems.Add(file[1] ?? "Other");
				item.SubItems.Add(file[3]);
				StrataListViewSubItem done = item.SubItems.Add(string.Empty);
				done.EmbeddedControlType = StrataEmbeddedControlType.Checkbox;
				done.CheckSupport = StrataCheckBoxSupportType.TwoState;
				StrataListViewSubItem link = item.SubItems.Add("open " + file[0]);
				link.EmbeddedControlType = StrataEmbeddedControlType.Link;
				if (file[0] == "Budget.xlsx")
					item.FooterText = "Shared with the finance team; last changed by the controller.";
				this._List.Items.Add(item);
			}
			this._List.EndUpdate();
		}

		private void Container_ActionItemClicked(object sender, CollapsableActionItemClickedEventArgs e)
		{
			// Items are told apart by their text; the remaining branch copies the check box's
			// Checked state onto SupportMultiSelect.
			if (e.Item.Text == "Collapse groups")
				this._List.CollapseGroups();
			else if (e.Item.Text == "Expand groups")
				this._List.ExpandGroups();
			else
				this._List.SupportMultiSelect = e.Item.Checked;
			// Only check boxes get a state suffix, e.g. Action: Multi-select off after unchecking
			// it; buttons show just their text.
			this._Status.Text = "Action: " + e.Item.Text + (e.Item.ItemType == CollapsableActionType.Checkbox ? (e.Item.Checked ? " on" : " off") : string.Empty);
		}

		private void Search_Changed(object sender, EventArgs e)
		{
			// Empty text clears the search instead of searching for an empty string.
			if (this._SearchText.Text.Length == 0)
				this._List.ClearSearch();
			else
				this._List.Search(this._SearchColumn.SelectedIndex, this._SearchText.Text);
		}

		private void List_SelectedItemChanged(object sender, EventArgs e)
		{
			this._Status.Text = "Selected: " + this._List.SelectedItems.Length;
		}

		private void List_ListItemCheckedChanged(ListItemCheckedEventArgs e)
		{
			// Counts the checked cells of column 3, the Done column.
			this._Status.Text = "Done: " + this._List.GetCheckedItems(3).Length + " checked";
		}

		private void List_ListItemLinkClicked(ListItemLinkClickedEventArgs e)
		{
			this._Status.Text = "Link clicked: " + e.Item.Text;
		}

		private void List_ColumnClicked(object sender, ListColumnClickedEventArgs e)
		{
			// Shows the column's SortDirection enum name, e.g. Sorted by Size Ascending.
			this._Status.Text = "Sorted by " + e.Column.Text + " " + e.Column.SortDirection;
		}

		#endregion
	}

	public static class Program
	{
		/// <summary>
		/// WinForms needs a single-threaded apartment on the UI thread.
		/// </summary>
		[STAThread]
		public static void Main()
		{
			// Visual styles are enabled before the form and its controls are created.
			Application.EnableVisualStyles();
			Application.Run(new ExampleForm());
		}
	}
}
