/*
 * Drives Strata list and collapsible container controls through their protected paint, mouse and
 * key handlers, the way user input would, without a message loop. The test subclasses expose those
 * handlers. At turns any rectangle into a left click at its centre, so a test clicks whatever
 * Bounds the control reports for a column, group, row or checkbox. CreateList builds the fixture
 * list, whose second column holds the character code of each row's first letter. Names and Row
 * read items back in their current order or by text. The tests cover sorting, group collapsing,
 * selection events and delay, range selection, checkbox and radio cycles, search filtering, and
 * cancellable collapse and open.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using VelmeNex.ZennoRia.UI.Collections;
using VelmeNex.ZennoRia.UI.Rendering.Enums;
using VelmeNex.ZennoRia.UI.Windows.Forms;
using VelmeNex.ZennoRia.UI.Windows.Forms.EventArgs;
using Xunit;

namespace VelmeNexZennoRiaUI.Tests
{
	public class StrataControlTests
	{
		/// <summary>
		/// The list as a user works it: painted, clicked and keyed through its own handlers.
		/// </summary>
		private class TestListView : StrataListView
		{
			/// <summary>
			/// The list is rendered into an off-screen bitmap the size of the control, 400x300 for
			/// CreateList lists. The checkbox and radio tests call this before they read
			/// CheckBoxBounds.
			/// </summary>
			public void PaintOnce()
			{
				using (Bitmap surface = new Bitmap(this.Width, this.Height))
				using (Graphics g = Graphics.FromImage(surface))
					this.OnPaint(new PaintEventArgs(g, this.ClientRectangle));
			}

			/// <summary>
			/// Move, down and up are sent in the order a real click produces, all at one point.
			/// </summary>
			public void ClickAt(Rectangle bounds)
			{
				MouseEventArgs e = At(bounds);
				this.OnMouseMove(e);
				this.OnMouseDown(e);
				this.OnMouseUp(e);
			}

			public void ShiftClickAt(Rectangle bounds)
			{
				// KeyCode ShiftKey with the Shift modifier is what pressing Shift reports. The
				// key-up after the click releases it, so Shift is held only for this one click.
				this.OnKeyDown(new KeyEventArgs(Keys.ShiftKey | Keys.Shift));
				this.ClickAt(bounds);
				this.OnKeyUp(new KeyEventArgs(Keys.ShiftKey));
			}
		}

		private class TestContainer : StrataCollapsableContainer
		{
			public void ClickCollapseButton()
			{
				// The point is the centre of a 19x19 square that starts 40 px left of the right
				// edge and 4 px down. For the 300 px wide container this is (269, 13). The tests
				// expect a click there to toggle the body.
				MouseEventArgs e = At(new Rectangle(this.Width - 40, 4, 19, 19));
				this.OnMouseMove(e);
				this.OnMouseDown(e);
				this.OnMouseUp(e);
			}
		}

		private static MouseEventArgs At(Rectangle bounds)
		{
			// The division is integer division. For example, a rectangle at (0, 20) sized 150x20
			// is clicked at (75, 30) with one click and a wheel delta of 0.
			return new MouseEventArgs(MouseButtons.Left, 1, bounds.Left + bounds.Width / 2, bounds.Top + bounds.Height / 2, 0);
		}

		/// <summary>
		/// A 400x300 list with the columns Name and Size and one row per name; a name is put in
		/// the group named after the colon, if any ("a:One").
		/// </summary>
		private static TestListView CreateList(params string[] rows)
		{
			TestListView list = new TestListView();
			list.Size = new Size(400, 300);
			list.Columns.Add("Name", 150);
			list.Columns.Add("Size", 100);
			foreach (string row in rows)
			{
				string[] parts = row.Split(':');
				StrataListViewItem item = new StrataListViewItem(parts[0]);
				// The second column holds the character code of the first letter: "a" gives "97"
				// and "Budget" gives "66". The search test relies on this.
				item.SubItems.Add(((int)parts[0][0]).ToString());
				if (parts.Length > 1)
					item.Group = list.Groups[parts[1]] ?? list.Groups.Add(parts[1]);
				list.Items.Add(item);
			}
			return list;
		}

		private static string[] Names(StrataListView list)
		{
			List<string> names = new List<string>();
			foreach (StrataListViewItem item in list.Items)
				names.Add(item.Text);
			return names.ToArray();
		}

		private static StrataListViewItem Row(StrataListView list, string text)
		{
			foreach (StrataListViewItem item in list.Items)
			{
				if (item.Text == text)
					return item;
			}
			return null;
		}

		[Fact]
		public void HeaderClicksSortAndANewSortColumnStartsAscending()
		{
			TestListView list = CreateList("b", "c", "a");
			// These texts replace the character codes in the second column. They give the order a,
			// b, c, so sorting that column later also gives a, b, c.
			list.Items[0].SubItems[0].Text = "2";
			list.Items[1].SubItems[0].Text = "3";
			list.Items[2].SubItems[0].Text = "1";

			list.ClickAt(list.Columns[0].Bounds);
			Assert.Equal(new[] { "a", "b", "c" }, Names(list));
			Assert.Equal(StrataSortDirection.Ascending, list.SortedDirection);

			list.ClickAt(list.Columns[0].Bounds);
			Assert.Equal(new[] { "c", "b", "a" }, Names(list));
			Assert.Equal(StrataSortDirection.Descending, list.SortedDirection);

			list.ClickAt(list.Columns[1].Bounds);
			Assert.Equal(new[] { "a", "b", "c" }, Names(list));
			// Sorting another column clears column 0's active flag but keeps its old Descending
			// direction.
			Assert.False(list.Columns[0].IsActiveSortColumn);

			// Column 0 was left Descending; made the sort column again, it starts Ascending.
			list.ClickAt(list.Columns[0].Bounds);
			Assert.Equal(StrataSortDirection.Ascending, list.Columns[0].SortDirection);
			Assert.Equal(new[] { "a", "b", "c" }, Names(list));
			Assert.Equal(0, list.SortedColumn);
		}

		[Fact]
		public void ClicksOnAGroupHeaderCollapseAndExpandItsRows()
		{
			TestListView list = CreateList("a:One", "b:One", "c:Two");
			StrataListViewGroup one = list.Groups["One"];
			StrataListViewGroup two = list.Groups["Two"];
			// The top of group Two is recorded now, so the test can check it returns to the same
			// place after expanding.
			int twoTop = two.Bounds.Top;

			list.ClickAt(one.Bounds);
			Assert.True(one.IsCollapsed);
			Assert.Equal(0, Row(list, "a").Bounds.Height);
			Assert.Equal(0, Row(list, "b").Bounds.Height);
			// Collapsed rows take no height, so the header of group Two moves up to meet the
			// bottom of group One.
			Assert.Equal(one.Bounds.Bottom, two.Bounds.Top);
			Assert.Equal(list.ItemHeight, Row(list, "c").Bounds.Height);

			list.ClickAt(one.Bounds);
			Assert.False(one.IsCollapsed);
			Assert.Equal(list.ItemHeight, Row(list, "a").Bounds.Height);
			Assert.Equal(twoTop, two.Bounds.Top);

			// With collapse support None, neither a header click nor SetGroupCollapseState
			// collapses the group.
			list.GroupCollapseSupport = StrataListGroupCollapseType.None;
			list.ClickAt(one.Bounds);
			list.SetGroupCollapseState("One", true);
			Assert.False(one.IsCollapsed);
		}

		[Fact]
		public void SelectedRaisesSelectedItemChangedAndSelectedRawDoesNot()
		{
			TestListView list = CreateList("a", "b", "c");
			int raised = 0;
			list.SelectedItemChanged += delegate { raised++; };

			list.Items[0].Selected = true;
			// Selection is single by default. Selecting b clears a, and both assignments raise the
			// event.
			list.Items[1].Selected = true;
			Assert.Equal(2, raised);
			Assert.Equal(new[] { list.Items[1] }, list.SelectedItems);

			// SelectedRaw changes the state without an event and without clearing b, so two rows
			// end up selected.
			list.Items[2].SelectedRaw = true;
			Assert.Equal(2, raised);
			Assert.Equal(new[] { list.Items[1], list.Items[2] }, list.SelectedItems);
		}

		/// <summary>
		/// With SelectionDelay, each of many quick selections raises its event once, after the
		/// delay, each from its own timer.
		/// </summary>
		[Fact]
		public void SelectionDelayRaisesEachSelectionsEventLater()
		{
			TestListView list = CreateList("a", "b");
			int raised = 0;
			// The count is incremented atomically because the handler may run on timer threads.
			list.SelectedItemChanged += delegate { System.Threading.Interlocked.Increment(ref raised); };
			list.SelectionDelay = true;
			list.SelectionDelayTimeout = 100;

			for (int i = 0; i < 20; i++)
				list.Items[i % 2].Selected = true;
			// Nothing is raised yet, since every event waits out the 100 ms delay.
			Assert.Equal(0, raised);
			// This polls for up to 60 × 50 ms = 3 s. The extra 200 ms afterwards lets any surplus
			// event arrive, so the check demands exactly 20.
			for (int wait = 0; wait < 60 && raised < 20; wait++)
				System.Threading.Thread.Sleep(50);
			System.Threading.Thread.Sleep(200);
			Assert.Equal(20, raised);
		}

		[Fact]
		public void ShiftClickSelectsTheRowsAsTheyAreDrawnInGroups()
		{
			// The items are inserted as a, x, b, y but drawn by group: One (a, b), then Two (x,
			// y).
			TestListView list = CreateList("a:One", "x:Two", "b:One", "y:Two");
			list.SupportMultiSelect = true;

			list.ClickAt(Row(list, "a").Bounds);
			list.ShiftClickAt(Row(list, "x").Bounds);

			// A range from a to x covers the drawn rows a, b, x, not the insertion order a, x.
			Assert.Equal(new[] { "a", "b", "x" }, System.Array.ConvertAll(list.SelectedItems, item => item.Text));
		}

		[Fact]
		public void CheckBoxClicksCycleTheStateAndGetCheckedItemsReportsThem()
		{
			TestListView list = CreateList("a", "b", "c");
			foreach (StrataListViewItem item in list.Items)
			{
				item.SubItems[0].EmbeddedControlType = StrataEmbeddedControlType.Checkbox;
				// Clicks on a read-only box change nothing. The changes are a checked, b checked,
				// a unchecked, and c none, which gives 3 changes.
				item.SubItems[0].CheckSupport = item.Text == "c" ? StrataCheckBoxSupportType.ReadOnly : StrataCheckBoxSupportType.TwoState;
			}
			List<ListItemCheckedEventArgs> changes = new List<ListItemCheckedEventArgs>();
			list.ListItemCheckedChanged += delegate(ListItemCheckedEventArgs e) { changes.Add(e); };
			list.PaintOnce();

			list.ClickAt(list.Items[0].SubItems[0].CheckBoxBounds);
			list.ClickAt(list.Items[1].SubItems[0].CheckBoxBounds);
			Assert.Equal(new[] { list.Items[0], list.Items[1] }, list.GetCheckedItems(1));
			Assert.Same(list.Items[1].SubItems[0], changes[1].Item);
			Assert.Equal(StrataCheckedListItemType.SubItem, changes[1].ItemType);
			// A checkbox click also selects its row.
			Assert.True(list.Items[1].Selected);

			list.ClickAt(list.Items[0].SubItems[0].CheckBoxBounds);
			list.ClickAt(list.Items[2].SubItems[0].CheckBoxBounds);
			Assert.Equal(new[] { list.Items[1] }, list.GetCheckedItems(1));
			Assert.Equal(3, changes.Count);
			// No checkboxes sit in column 0, so nothing there is checked.
			Assert.Empty(list.GetCheckedItems(0));
		}

		[Fact]
		public void RadioClicksKeepOneCheckedPerColumn()
		{
			TestListView list = CreateList("a", "b");
			foreach (StrataListViewItem item in list.Items)
			{
				item.SubItems[0].EmbeddedControlType = StrataEmbeddedControlType.RadioButton;
				item.SubItems[0].RadioSupport = StrataRadioSupportType.Enabled;
			}
			int changes = 0;
			list.ListItemRadioChanged += delegate { changes++; };
			list.PaintOnce();

			// Radio buttons are hit through the same CheckBoxBounds rectangle.
			list.ClickAt(list.Items[0].SubItems[0].CheckBoxBounds);
			Assert.Same(list.Items[0], list.GetActiveRadioItem(1));

			list.ClickAt(list.Items[1].SubItems[0].CheckBoxBounds);
			Assert.Same(list.Items[1], list.GetActiveRadioItem(1));
			Assert.Equal(StrataRadioState.UnChecked, list.Items[0].SubItems[0].RadioState);

			// A checked radio is not unchecked by a click.
			list.ClickAt(list.Items[1].SubItems[0].CheckBoxBounds);
			Assert.Equal(StrataRadioState.Checked, list.Items[1].SubItems[0].RadioState);
			// Only the clicks on a and then b raised the event. The third click, on the already
			// checked b, raised nothing.
			Assert.Equal(2, changes);
		}

		[Fact]
		public void SearchHidesTheRowsThatDoNotMatchAndClearSearchShowsThemAgain()
		{
			TestListView list = CreateList("Report:One", "Beach:Two", "Budget:One");

			// The match ignores case and finds a substring, so "bEa" keeps only Beach. Group One,
			// left with no visible row, gets zero height.
			list.Search(0, "bEa");
			Assert.Equal(0, Row(list, "Report").Bounds.Height);
			Assert.Equal(0, Row(list, "Budget").Bounds.Height);
			Assert.Equal(list.ItemHeight, Row(list, "Beach").Bounds.Height);
			Assert.Equal(0, list.Groups["One"].Bounds.Height);

			// The new search replaces the old one. Budget was hidden by "bEa" and now shows
			// because its second column is 66, while Report's 82 stays hidden.
			list.Search(1, ((int)'B').ToString());
			Assert.Equal(0, Row(list, "Report").Bounds.Height);
			Assert.Equal(list.ItemHeight, Row(list, "Budget").Bounds.Height);

			list.ClearSearch();
			foreach (StrataListViewItem item in list.Items)
				Assert.Equal(list.ItemHeight, item.Bounds.Height);
			// Clearing the search gives group headers their normal height back as well.
			Assert.Equal(list.GroupHeight, list.Groups["One"].Bounds.Height);
		}

		[Fact]
		public void CollapsingAndOpeningTheContainerCanBeCancelled()
		{
			// The container sits on a shown form because a control's Visible reads false while any
			// parent is hidden. Only then do the child.Visible checks reflect the container
			// itself.
			using (Form form = new Form())
			{
				TestContainer container = new TestContainer();
				TextBox child = new TextBox();
				container.SetBounds(0, 0, 300, 200);
				container.Controls.Add(child);
				form.Controls.Add(container);
				form.Show();
				bool cancel = true;
				// Both handlers read the captured cancel flag on every raise, so setting it before
				// a click decides that click's outcome.
				container.Collapsing += delegate(object sender, CancelEventArgs e) { e.Cancel = cancel; };
				container.Opening += delegate(object sender, CancelEventArgs e) { e.Cancel = cancel; };

				// A cancelled collapse leaves the body shown and the height at 200.
				container.ClickCollapseButton();
				Assert.True(container.IsBodyShown);
				Assert.Equal(200, container.Height);
				Assert.True(child.Visible);

				cancel = false;
				container.ClickCollapseButton();
				Assert.False(container.IsBodyShown);
				// The collapsed height is only checked to be under 60.
				Assert.True(container.Height < 60);
				Assert.False(child.Visible);

				cancel = true;
				// A cancelled open leaves the container collapsed.
				container.ClickCollapseButton();
				Assert.False(container.IsBodyShown);

				cancel = false;
				container.ClickCollapseButton();
				Assert.True(container.IsBodyShown);
				// Opening restores the full 200 px height and shows the child again.
				Assert.Equal(200, container.Height);
				Assert.True(child.Visible);
			}
		}
	}
}
