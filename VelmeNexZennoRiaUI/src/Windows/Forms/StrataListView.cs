/*
 * Paints and drives a scrollable, multi-column list for Windows Forms: rows with sub-items,
 * optional group header bands, per-row header and footer bands, and check boxes, radio buttons,
 * progress bars and links inside cells. Changes in the item and column collections arrive as
 * events. These lead to a recalculation of item bounds (UpdateItemBounds), of scroll-bar ranges
 * (SetScrollValues) and to repaints. OnStrataPaint draws the background, then the column header,
 * then the rows, and the row pass also stores the check box and link rectangles that the mouse
 * handlers test later. Hit testing therefore depends on the last paint. Mouse input runs through
 * chains of Manage* methods in which each stage reports whether it took the event, and later
 * stages run only when it did not. BeginUpdate and EndUpdate suspend item handling and painting,
 * and SelectedItemChanged can be deferred through a one-shot thread-pool timer that returns to the
 * UI thread.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using VelmeNex.ZennoRia.UI.Collections;
using VelmeNex.ZennoRia.UI.Rendering;
using VelmeNex.ZennoRia.UI.Rendering.Enums;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using VelmeNex.ZennoRia.UI.Windows.Forms.EventArgs;

namespace VelmeNex.ZennoRia.UI.Windows.Forms
	{
		/// <summary>
		/// Registers the control for the designer toolbox, with its bitmap resolved as a resource
		/// next to the IconFinder type.
		/// </summary>
		[ToolboxItem(true)]
		[ToolboxBitmap(typeof(VelmeNex.ZennoRia.UI.Icons.IconFinder), "StrataListView.bmp")]
		public class StrataListView : StrataUserControlBase
			{
				/// <summary>
				/// Group in the property grid under ZennoRia-prefixed categories.
				/// </summary>
				const int BUFFER = 2;
				/// <summary>
				/// These category names are const strings so they can be used as attribute
				/// arguments on the events and properties below.
				/// </summary>
				const string LV_APPEAR = "ZennoRia: Appearance";
				const string LV_BEHAVIOR = "ZennoRia: Behavior";
				const string LV_EMBEDDED = "ZennoRia: Embedded Options";
				const string LV_EVENTS = "ZennoRia: Events";
				const string LV_FONTS = "ZennoRia: Fonts";
				const string LV_THEME = "ZennoRia: Theme";
				bool _AllowCheckedRadioGroupToBeUncheckedByMouse = false;
				bool _AllowColumnResize = true;
				bool _AutoSizeFooterText = true;
				bool _GridLineHorizontal = false;
				int _FooterXOffset = 0;
				bool _ForceFocusOnMouseEnter = false;
				StrataSortDirection _GroupAutoSortDirection = StrataSortDirection.Ascending;
				bool _GroupCollapseButtonHideBackOnNormalStates = false;
				StrataListGroupRenderStyle _GroupRenderStyle;
				/// <summary>
				/// Re-entry guard for UpdateItemBounds. While true, a nested call to
				/// UpdateItemBounds returns at once instead of laying the items out a second time.
				/// </summary>
				bool _IsInUpdateBounds = false;
				/// <summary>
				/// Modifier flags written only by OnKeyDown and OnKeyUp. The selection handler
				/// reads them for range (Shift) and additive (Ctrl) selection, and mouse-up reads
				/// Ctrl to toggle a row.
				/// </summary>
				bool _IsCtrlDown = false;
				bool _IsShiftDown = false;
				/// <summary>
				/// Set by BeginUpdate and cleared by EndUpdate. While set, item-added and
				/// item-changed events and OnStrataPaint return early, so a bulk load causes no
				/// per-item relayout or repaint.
				/// </summary>
				bool _IsInUpdate = false;
				/// <summary>
				/// True from a mouse-down on a column's resize edge until the next mouse-up. While
				/// set, mouse moves resize that column and skip every hover stage, and the mouse-up
				/// only ends the drag.
				/// </summary>
				bool _IsMouseDownColumnResizing = false;
				/// <summary>
				/// Set by a double-click on a row so that the mouse-up which follows it is
				/// swallowed, and the second click neither toggles the selection nor clears it.
				/// </summary>
				bool _IsMouseUpHandled = false;
				/// <summary>
				/// Drag anchor captured on mouse-down: the column being resized, the pointer X at
				/// the press and the column width at the press. The new width is always computed
				/// from these three values, not added up step by step.
				/// </summary>
				StrataListViewColumn _MouseMoveColumn;
				int _MouseMoveColumnStart;
				int _MouseMoveColumnWidth;
				/// <summary>
				/// Makes the first-show relayout in OnVisibleChanged run only once for the lifetime
				/// of the control.
				/// </summary>
				bool _OnVisibleChangeHandled = false;
				bool _SelectionDelay = false;
				/// <summary>
				/// Holds the most recent selection-delay timer. Each delayed selection replaces it,
				/// and the timer callback clears it only if the callback's own timer is still the
				/// one stored.
				/// </summary>
				System.Threading.Timer _SelectionDelayThread;
				bool _ShowDistinctGroupingsOnSelection = false;
				ImageList _SmallImageList = null;
				/// <summary>
				/// Index of the column where footer text starts. RenderTextFooter reads
				/// Columns[this index] directly, so it must be a valid column index whenever any
				/// item has footer text.
				/// </summary>
				int _StartFooterAtColumnIndex = 0;
				bool _SupportMultiSelect = false;
				/// <summary>
				/// Set when EndUpdate runs before the window handle exists. OnHandleCreated then
				/// does the relayout and scroll-bar sizing that EndUpdate skipped.
				/// </summary>
				bool _UpdateOnHandleCreation = false;
				/// <summary>
				/// Theme colors used by every render method. A null theme from ApplicationTheme is
				/// replaced by a CoolBreezeTheme here, in the constructor and in the theme-changed
				/// handler, so rendering never reads a null palette.
				/// </summary>
				ApplicationThemeProperties _ap = ApplicationTheme.ThemeProperties;
				Color _BackgroundColorBegin = Color.White;
				Color _BackgroundColorEnd = Color.WhiteSmoke;
				Color _BorderColor = Color.Black;
				LinearGradientMode _BackgroundGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
				StrataListViewColumnCollection _Columns = new StrataListViewColumnCollection();
				bool _ColumnsClickable = true;
				int _ColumnHeight = 24;
				Font _ColumnFont = new Font("Segoe UI", 9.0f, FontStyle.Regular, GraphicsUnit.Point);
				StrataListViewFontItemCollection _CustomFonts = new StrataListViewFontItemCollection();
				/// <summary>
				/// Colors and gradient actually used for painting. SetThemeProperties rebuilds them
				/// at the start of each paint from the user-set values, and may override them with
				/// theme values.
				/// </summary>
				Color _DrawBackgroundColorBegin;
				Color _DrawBackgroundColorEnd;
				LinearGradientMode _DrawBackgroundGradientDirection;
				Color _DrawBorderColor;
				/// <summary>
				/// Alpha (0 to 255) of the horizontal grid lines. It is applied to the theme's link
				/// border color.
				/// </summary>
				int _GridLineOpacity = 128;
				StrataListViewGroupCollection _Groups = new StrataListViewGroupCollection();
				Font _FooterFont = new Font("Segoe UI", 8.0f, FontStyle.Regular, GraphicsUnit.Point);
				bool _GroupAutoSort = true;
				Size _GroupCollapseButtonArrowSize = new Size(7, 4);
				Size _GroupCollapseButtonSize = new Size(13, 13);
				StrataListGroupCollapseButtonLocation _GroupCollapseButtonLocation = StrataListGroupCollapseButtonLocation.Left;
				StrataListGroupCollapseType _GroupCollapseSupport = StrataListGroupCollapseType.CollapsableButton;
				string _GroupDefaultText = "Default";
				Font _GroupFont = new Font("Segoe UI", 9.0f, FontStyle.Bold, GraphicsUnit.Point);
				int _GroupHeight = 20;
				Font _HeaderFont = new Font("Segoe UI", 10.0f, FontStyle.Bold, GraphicsUnit.Point);
				/// <summary>
				/// Child scroll bars, positioned by PositionScrollBar. SetScrollValues shows or
				/// hides each one, and RenderArea shrinks by the size of each bar that is visible.
				/// </summary>
				HScrollBar _HScroll = new HScrollBar();
				int _ItemFooterHeight = 36;
				int _ItemFooterTextOpacity = 200;
				int _ItemHeaderHeight = 24;
				bool _ItemHeaderIsStationary = true;
				int _ItemHeight = 20;
				StrataListViewItemCollection _Items = new StrataListViewItemCollection();
				Color _LinkColor = Color.Blue;
				string _NoListItemsMessage = "No list items available.";
				Color _NoListItemsMessageColor = Color.Black;
				int _ProgressBarMaxHeight = 14;
				/// <summary>
				/// Alpha of the selected-row fill. A value of 0 switches a selected row to its own
				/// back color, and the highlight text color is used only when the value is above
				/// 50.
				/// </summary>
				int _RowSelectionOpacity = 255;
				int _SelectionDelayTimeout = 500;
				bool _ShowBorder = true;
				bool _ShowGroups = true;
				bool _ShowHeader = true;
				bool _ShowNoListItemsMessage = true;
				Font _TextFont = new Font("Segoe UI", 9.0f, FontStyle.Regular, GraphicsUnit.Point);
				ApplicationThemeSupport _ThemeSupport = ApplicationThemeSupport.Full;
				VScrollBar _VScroll = new VScrollBar();

				[Category(LV_EVENTS)]
				public event ColumnClickedEventHandler ColumnClicked;
				[Category(LV_EVENTS)]
				[Description("Raised when the checked state of an item changes via user interaction.")]
				public event ListItemCheckedChangedHandler ListItemCheckedChanged;
				[Category(LV_EVENTS)]
				[Description("Raised when the checked state of a radio button is changed.")]
				public event ListItemCheckedChangedHandler ListItemRadioChanged;
				[Category(LV_EVENTS)]
				[Description("Raised when an embedded link item is clicked.")]
				public event ListItemLinkClickedHandler ListItemLinkClicked;
				[Category(LV_EVENTS)]
				public event EventHandler SelectedItemChanged;
				public delegate void ColumnClickedEventHandler(object sender, ListColumnClickedEventArgs e);
				/// <summary>
				/// Unlike ColumnClicked, the check, radio and link handlers receive only the event
				/// arguments, with no sender parameter.
				/// </summary>
				public delegate void ListItemCheckedChangedHandler(ListItemCheckedEventArgs e);
				public delegate void ListItemLinkClickedHandler(ListItemLinkClickedEventArgs e);
				/// <summary>
				/// Both scroll bars start visible, so PositionScrollBar sizes the horizontal bar to
				/// leave room for the vertical one. The later SetScrollValues call hides whichever
				/// bar the content does not need and repositions the bars if a visibility changed.
				/// </summary>
				public StrataListView() : base()
					{
						this._VScroll.Visible = true;
						this._HScroll.Visible = true;
						this.PositionScrollBar();
						this._Columns.ColumnHeight = this._ColumnHeight;
						// The items collection gets the same column collection instance that the
						// control renders, so both work on one set of columns.
						this._Items.Columns = this._Columns;
						if (this._ap == null)
							{
								this._ap = new CoolBreezeTheme();
							}
						Controls.Add(this._VScroll);
						Controls.Add(this._HScroll);
						this.SetScrollValues();
						this.AddHandlers();
						// Selectable lets the control take focus, which the arrow-key handling and
						// OnMouseWheel (it returns unless Focused) both need. ResizeRedraw
						// repaints the whole control on every resize.
						this.SetStyle(ControlStyles.Selectable, true);
						this.SetStyle(ControlStyles.StandardClick, true);
						this.SetStyle(ControlStyles.StandardDoubleClick, true);
						this.SetStyle(ControlStyles.ResizeRedraw, true);
					}
				/// <summary>
				/// A change that alters an item's size or position needs a full relayout, new
				/// scroll ranges and a full repaint. Any other change repaints only the item's own
				/// rectangle. During BeginUpdate the event is ignored, and EndUpdate does one full
				/// relayout.
				/// </summary>
				private void _Items_ListItemChanged(object sender, ListItemChangedEventArgs e)
					{
						if (this._IsInUpdate)
							return;
						if (e.IsDimensionChanging)
							{
								this.UpdateItemBounds();
								this.SetScrollValues();
								this.Invalidate();
							}
						else
							{
								this.Invalidate(StrataRenderingBasics.CreateInvalidationRegion(e.Item.Bounds));
							}
					}
				/// <summary>
				/// Scrolling shifts every column left by the scroll value. For example, a value of
				/// 40 sets StartingLeft to -40, so column 0 is drawn starting at x = -40 and cells
				/// follow their column bounds.
				/// </summary>
				private void _HScroll_Scroll(object sender, ScrollEventArgs e)
					{
						if (!this._HScroll.Visible)
							{
								return;
							}
						this._Columns.StartingLeft = -this._HScroll.Value;
						this.Invalidate();
					}
				/// <summary>
				/// Clicking the scroll bar would move focus to it. Taking focus back keeps arrow
				/// keys and the mouse wheel working, since OnMouseWheel does nothing unless the
				/// list itself is focused.
				/// </summary>
				private void _VScroll_GotFocus(object sender, System.EventArgs e)
					{
						if (!this.Focused)
							this.Focus();
					}
				/// <summary>
				/// After a clear only the scroll ranges are recomputed. SetScrollValues repaints
				/// only if a scroll bar's visibility changed.
				/// </summary>
				private void _Items_ListItemsCleared(object sender, System.EventArgs e)
					{
						this.SetScrollValues();
					}
				/// <summary>
				/// Any column value change only recomputes column bounds. A repaint happens only if
				/// the code making the change also invalidates.
				/// </summary>
				private void _Columns_ColumnValueChanged(object sender, System.EventArgs e)
					{
						this._Columns.UpdateColumnBounds();
					}
				/// <summary>
				/// Re-reads the current theme on a global theme change. Nothing is invalidated
				/// here, so the new colors appear on the next paint.
				/// </summary>
				private void ApplicationTheme_ApplicationThemeChanged(object sender, System.EventArgs e)
					{
						this._ap = ApplicationTheme.ThemeProperties;
						if (this._ap == null)
						{
							this._ap = new CoolBreezeTheme();
						}
					}
				/// <summary>
				/// Skipped during BeginUpdate, so adding many items costs one relayout in EndUpdate
				/// instead of one per item.
				/// </summary>
				private void _Items_ListItemAdded(object sender, ListItemAddedEventArgs e)
					{
						if (this._IsInUpdate)
						{
							return;
						}
						this.SetScrollValues();
						this.Invalidate();
					}
				/// <summary>
				/// Applies the selection rules after an item becomes selected. With multi-select
				/// and Shift held, everything from the first selected item (in collection order) to
				/// the clicked item is selected. For example, anchor index 2 and click index 5
				/// clear all rows and set rows 2 through 5. With Ctrl and multi-select, other rows
				/// keep their selection. In every other case all other rows are cleared.
				/// </summary>
				private void _Items_ListItemSelected(object sender, ListItemSelectedEventArgs e)
					{
						if (this._SupportMultiSelect && this._IsShiftDown)
							{
								if ((this.SelectedItems.Length != 0) && (this.SelectedItems[0] != e.Item))
									{
										int _FirstIndex = this._Items.IndexOf(this.SelectedItems[0]);
										int _SecondIndex = this._Items.IndexOf(e.Item);
										foreach (StrataListViewItem item in this._Items)
											{
												item.ResetSelected();
											}
										// The loop runs from the smaller index to the larger, so a
										// range chosen upward (click above the anchor) selects the
										// same rows as one chosen downward.
										for (int _Index = (_SecondIndex > _FirstIndex ? _FirstIndex : _SecondIndex); _Index <= (_SecondIndex > _FirstIndex ? _SecondIndex : _FirstIndex); _Index++)
											{
												this._Items[_Index].SelectedRaw = true;
											}
									}
							}
						else if (!this._SupportMultiSelect || !this._IsCtrlDown)
							{
								foreach (StrataListViewItem item in this._Items)
									{
										if (item != e.Item)
											item.ResetSelected();
									}
							}
						// Raised for every selection, including range and Ctrl selections. When
						// SelectionDelay is on, OnSelectedItemChanged defers it.
						this.OnSelectedItemChanged();
					}
				/// <summary>
				/// Item positions are derived from the scroll value during painting
				/// (RenderTextItems calls UpdateItemBounds), so a repaint is enough to scroll.
				/// </summary>
				private void _VScroll_Scroll(object sender, ScrollEventArgs e)
					{
						if (!this._VScroll.Visible)
							return;
						this.Invalidate();
					}
				/// <summary>
				/// Builds a new array on each read: every row whose own control type is Link,
				/// followed by that row's link sub-items, in collection order. The mouse-move and
				/// mouse-up handlers read it on every event.
				/// </summary>
				internal StrataListViewItemBase[] LinkItems
					{
						get
							{
								List<StrataListViewItemBase> _Links = new List<StrataListViewItemBase>();
								foreach (StrataListViewItem item in this._Items)
									{
										if (item.EmbeddedControlType == StrataEmbeddedControlType.Link)
											_Links.Add(item);
										foreach (StrataListViewItemBase subItem in item.SubItems)
											{
												if (subItem.EmbeddedControlType == StrataEmbeddedControlType.Link)
													_Links.Add(subItem);
											}
									}
								return _Links.ToArray();
							}
					}
				/// <summary>
				/// Sum of the current bound heights of every item, plus every group's bound height
				/// when the list is grouped and groups are shown. It reads the stored bounds, so
				/// callers run UpdateItemBounds first, as SetScrollValues_Vertical does.
				/// </summary>
				[Browsable(false)]
				internal int TotalHeightOfAllListItems
					{
						get
							{
								int _Total = 0;
								foreach (StrataListViewItem item in this._Items)
									{
										_Total += item.Bounds.Height;
									}
								if (this._Items.IsGrouped && this._ShowGroups)
									{
										foreach (StrataListViewGroup item in this._Groups)
											{
												_Total += item.Bounds.Height;
											}
									}
								return _Total;
							}
					}
				/// <summary>
				/// Sum of the current column bound widths. The horizontal scroll offset
				/// (StartingLeft) is not included, so the result is the same at any scroll
				/// position.
				/// </summary>
				[Browsable(false)]
				internal int TotalWidthOfAllColumns
					{
						get
							{
								int _Total = 0;
								foreach (StrataListViewColumn column in this._Columns)
									{
										_Total += column.Bounds.Width;
									}
								return _Total;
							}
					}
				/// <summary>
				/// Wires the collection and scroll-bar events. The global theme-changed event is
				/// subscribed separately in OnCreateControl, while RemoveHandlers removes all of
				/// them, the theme subscription included.
				/// </summary>
				private void AddHandlers()
					{
						this._Columns.ColumnValueChanged += new EventHandler(this._Columns_ColumnValueChanged);
						this._Items.ListItemAdded += new StrataListViewItemCollection.ListItemAddedEventHandler(this._Items_ListItemAdded);
						this._Items.ListItemChanged += new StrataListViewItemCollection.ListItemChangedEventHandler(this._Items_ListItemChanged);
						this._Items.ListItemSelected += new StrataListViewItemCollection.ListItemSelectedEventHandler(this._Items_ListItemSelected);
						this._Items.ListItemsCleared += new EventHandler(this._Items_ListItemsCleared);
						this._VScroll.Scroll += new ScrollEventHandler(this._VScroll_Scroll);
						this._VScroll.GotFocus += new EventHandler(this._VScroll_GotFocus);
						this._HScroll.Scroll += new ScrollEventHandler(this._HScroll_Scroll);
					}
				/// <summary>
				/// Creates a one-shot timer that hands itself to its callback. The due time is
				/// SelectionDelayTimeout (100 to 3000 ms, 500 by default) and the period is
				/// Infinite, so the callback runs once. The control is repainted at once so the new
				/// selection shows before the event is raised.
				/// </summary>
				private void CreateSelectionDelayThread()
					{
						// An earlier timer that is still pending is not stopped here. It still
						// fires, raises the event and disposes itself through
						// OnSelectedItemChangedThreaded.
						this._SelectionDelayThread = new System.Threading.Timer(this.OnSelectedItemChangedThreaded);
						this._SelectionDelayThread.Change(this._SelectionDelayTimeout, System.Threading.Timeout.Infinite);
						this.Invalidate();
					}
				/// <summary>
				/// Auto-fits a column when its resize edge is double-clicked. Width = widest
				/// (ceil(text width) + LeftMargin, plus image width + 2 when an image is set) + 20.
				/// For example, text 83.4 → 84, margin 4 → 88, 16 px icon → 106, column width 126.
				/// An empty list gives 20. Column k &gt; 0 reads SubItems[k - 1] of every item, and
				/// the text is measured with TextFont, not with custom fonts.
				/// </summary>
				private bool ManageMouseDoubleClick_ColumnsResize(MouseEventArgs e)
					{
						bool _FoundColumn = false;
						int _ColumnIndex;
						Graphics _Graphics;
						int _NewWidth;
						int _BiggestWidthFromItems = 0;
						if (!this._ColumnsClickable || !this._AllowColumnResize)
							{
								return false;
							}
						foreach (StrataListViewColumn column in this._Columns)
							{
								if (column.SelectionRight.Contains(e.Location))
									{
										_FoundColumn = true;
										_Graphics = this.CreateGraphics();
										_ColumnIndex = this._Columns.IndexOf(column);
										foreach (StrataListViewItem item in this._Items)
											{
												if (_ColumnIndex == 0)
													{
														SizeF _ItemSize = _Graphics.MeasureString(item.Text, this._TextFont);
														_NewWidth = (int)Math.Ceiling(_ItemSize.Width) + item.LeftMargin;
														if (this.SmallImageList != null)
															if ((item.ImageIndex >= 0) || (!String.IsNullOrEmpty(item.ImageKey)))
																_NewWidth += this.SmallImageList.ImageSize.Width + 2;
													}
												else
													{
														SizeF _ItemSize = _Graphics.MeasureString(item.SubItems[_ColumnIndex - 1].Text, this._TextFont);
														_NewWidth = (int)Math.Ceiling(_ItemSize.Width) + item.LeftMargin;
														if (this.SmallImageList != null)
															if ((item.SubItems[_ColumnIndex - 1].ImageIndex >= 0) || (!String.IsNullOrEmpty(item.SubItems[_ColumnIndex - 1].ImageKey)))
																_NewWidth += this.SmallImageList.ImageSize.Width + 2;
													}
												if (_NewWidth > _BiggestWidthFromItems)
													{
														_BiggestWidthFromItems = _NewWidth;
													}
											}
										// UpdateColumnBounds runs right after the width change
										// because hit testing and painting read column Bounds, not
										// Width.
										column.Width = _BiggestWidthFromItems + 20;
										this._Columns.UpdateColumnBounds();
										_Graphics.Dispose();
										this.Invalidate();
										break;
									}
							}
						return _FoundColumn;
					}
				/// <summary>
				/// A press on a hovered group header takes priority. Only when none was pressed is
				/// a resize drag considered, and the drag flag is overwritten on every press,
				/// becoming false when the press is not on a resize edge.
				/// </summary>
				private void ManageMouseDown(MouseEventArgs e)
					{
						if (!this.ManageMouseDown_Groups(e))
							this._IsMouseDownColumnResizing = this.ManageMouseDown_ColumnsResize(e);
					}
				/// <summary>
				/// Finds the column whose right-edge rectangle (SelectionRight) contains the press
				/// and records the drag anchor. The first matching column wins. The cursor shows a
				/// horizontal-resize shape only when a drag starts.
				/// </summary>
				private bool ManageMouseDown_ColumnsResize(MouseEventArgs e)
					{
						bool _FoundColumn = false;
						if (!this._ColumnsClickable || !this._AllowColumnResize)
							{
								return false;
							}
						foreach (StrataListViewColumn column in this._Columns)
							{
								if (column.SelectionRight.Contains(e.Location))
									{
										_FoundColumn = true;
										this._MouseMoveColumn = column;
										this._MouseMoveColumnStart = e.X;
										this._MouseMoveColumnWidth = column.Width;
										break;
									}
							}
						if (_FoundColumn)
							{
								this.Cursor = Cursors.SizeWE;
							}
						else
							{
								this.Cursor = Cursors.Arrow;
							}
						return _FoundColumn;
					}
				/// <summary>
				/// Moves a group button from Hover to Down. Hover is set by ManageMouseMove_Groups
				/// whenever the pointer is anywhere in the group's bounds, so a press anywhere on a
				/// hovered header band counts, and a press that no mouse move preceded does not.
				/// </summary>
				private bool ManageMouseDown_Groups(MouseEventArgs e)
					{
						bool _FoundGroup = false;
						bool _InvalidationRequired = false;
						if (this._GroupCollapseSupport == StrataListGroupCollapseType.None)
							{
								return false;
							}
						foreach (StrataListViewGroup group in this._Groups)
							{
								if (group.Bounds.Contains(e.Location))
									if (group.ButtonState == StrataCollapsableButtonState.Hover)
										{
											group.ButtonState = StrataCollapsableButtonState.Down;
											_FoundGroup = true;
											_InvalidationRequired = true;
											break;
										}
							}
						if (_InvalidationRequired)
							this.Invalidate();
						return _FoundGroup;
					}
				/// <summary>
				/// Moves the selection by one row. Down selects the row after the last selected
				/// row, and Up selects the row before the first selected row, both in collection
				/// order. Setting Selected raises ListItemSelected, whose rules then clear or
				/// extend the other selections using the current modifier flags. With nothing
				/// selected, either key selects the first row. At the first or last row the key is
				/// ignored.
				/// </summary>
				private void ManageKeystroke(KeyEventArgs e)
					{
						//
						// We are only allowing Up and Down arrows to move around.
						//
						if ((e.KeyCode != Keys.Up) && (e.KeyCode != Keys.Down))
							{
								return;
							}
						if (this.SelectedItems.Length != 0)
							{
								if (e.KeyCode == Keys.Down)
									{
										int _Index = this._Items.IndexOf(this.SelectedItems[this.SelectedItems.Length - 1]);
										if (_Index == this._Items.Count - 1)
											{
												return;
											}
										this._Items[_Index + 1].Selected = true;
										this.Invalidate();
										this.EnsureVisible(this._Items[_Index + 1]);
									}
								else if (e.KeyCode == Keys.Up)
									{
										int _Index = this._Items.IndexOf(this.SelectedItems[0]);
										if (_Index == 0)
											{
												return;
											}
										this._Items[_Index - 1].Selected = true;
										this.Invalidate();
										this.EnsureVisible(this._Items[_Index - 1]);
									}
							}
						else if (this._Items.Count > 0)
							{
								this._Items[0].Selected = true;
								this.Invalidate();
								this.EnsureVisible(this._Items[0]);
							}
					}
				/// <summary>
				/// Mouse-move chain, in priority order: an active resize drag takes the event
				/// alone. Otherwise group hover (only when grouped and shown), then the resize-edge
				/// cursor, then column hover, then link hover, each running only if the earlier
				/// stages did not handle the move.
				/// </summary>
				private void ManageMouseMove(MouseEventArgs e)
					{
						bool _HandledEvent = false;
						if (this._IsMouseDownColumnResizing)
							{
								this.ManageMouseMove_ColumnsResizing(e);
								return;
							}
						if (this._Items.IsGrouped && this._ShowGroups)
							{
								_HandledEvent = this.ManageMouseMove_Groups(e);
							}
						if (!_HandledEvent)
							_HandledEvent = this.ManageMouseMove_ColumnsResize(e);
						if (!_HandledEvent)
							_HandledEvent = this.ManageMouseMove_Columns(e);
						if (!_HandledEvent)
							_HandledEvent = this.ManageMouseMove_Links(e);
					}
				/// <summary>
				/// Switches a column from Normal to Hover when the pointer enters it and repaints
				/// only the header strip. Moving inside a column that is already in Hover is not
				/// reported as handled, so the link stage still runs. Columns the pointer has left
				/// go back to Normal.
				/// </summary>
				private bool ManageMouseMove_Columns(MouseEventArgs e)
					{
						bool _HandledEvent = false;
						bool _InvalidationRequired = false;
						if (!this._ColumnsClickable)
							return false;
						foreach (StrataListViewColumn column in this._Columns)
							{
								if (column.Bounds.Contains(e.Location))
									if (column.State == StrataElementStatus.Normal)
										{
											this._Columns.ResetAllColumnStatesToNormal();
											column.State = StrataElementStatus.Hover;
											this.Invalidate(StrataRenderingBasics.CreateInvalidationRegion(this.ColumnArea));
											_HandledEvent = true;
											break;
										}
							}
						if (!_HandledEvent)
							{
								foreach (StrataListViewColumn column in this._Columns)
									{
										if ((!column.Bounds.Contains(e.Location)) && (column.State == StrataElementStatus.Hover))
											{
												_InvalidationRequired = true;
												column.State = StrataElementStatus.Normal;
											}
									}
								if (_InvalidationRequired)
									this.Invalidate(StrataRenderingBasics.CreateInvalidationRegion(this.ColumnArea));
							}
						return _HandledEvent;
					}
				/// <summary>
				/// Shows the horizontal-resize cursor over any column's right-edge rectangle and
				/// the arrow elsewhere. Returning true stops the chain, so a column under a resize
				/// edge does not get hover.
				/// </summary>
				private bool ManageMouseMove_ColumnsResize(MouseEventArgs e)
					{
						bool _ChangeCursor = false;
						if (!this._ColumnsClickable || !this._AllowColumnResize)
							{
								return false;
							}
						foreach (StrataListViewColumn column in this._Columns)
							{
								if (column.SelectionRight.Contains(e.Location))
									{
										_ChangeCursor = true;
										break;
									}
							}
						if (_ChangeCursor)
							{
								this.Cursor = Cursors.SizeWE;
							}
						else
							{
								this.Cursor = Cursors.Arrow;
							}
						return _ChangeCursor;
					}
				/// <summary>
				/// New width = start width + (pointer X - start X), with a minimum of 10. For
				/// example, a press at x 200 on a 100 px column and a move to x 150 gives 50, and a
				/// move to x 40 gives -60, which becomes 10. SetScrollValues then recomputes column
				/// bounds and the horizontal range.
				/// </summary>
				private void ManageMouseMove_ColumnsResizing(MouseEventArgs e)
					{
						int _NewWidth = this._MouseMoveColumnWidth + (e.X - this._MouseMoveColumnStart);
						if (_NewWidth < 10)
							_NewWidth = 10;
						this._MouseMoveColumn.Width = _NewWidth;
						this.SetScrollValues();
						this.Invalidate();
					}
				/// <summary>
				/// A group under the pointer moves from Normal to Hover and shows a hand cursor,
				/// and that stops the loop. Groups the pointer has left go back to Normal. A group
				/// under the pointer that is already in Hover or Down also counts as handled, which
				/// keeps the later stages from replacing the hand cursor.
				/// </summary>
				private bool ManageMouseMove_Groups(MouseEventArgs e)
					{
						bool _HandledEvent = false;
						bool _InvalidationRequired = false;
						if (this._GroupCollapseSupport == StrataListGroupCollapseType.None || !this._ShowGroups)
							{
								return false;
							}
						foreach (StrataListViewGroup group in this._Groups)
							{
								if (group.Bounds.Contains(e.Location))
									if (group.ButtonState == StrataCollapsableButtonState.Normal)
										{
											group.ButtonState = StrataCollapsableButtonState.Hover;
											this.Cursor = Cursors.Hand;
											_HandledEvent = true;
											_InvalidationRequired=true;
											break;
										}
								if ((!group.Bounds.Contains(e.Location)) && (group.ButtonState != StrataCollapsableButtonState.Normal))
									{
										group.ButtonState = StrataCollapsableButtonState.Normal;
										_InvalidationRequired = true;
									}
								else if ((group.Bounds.Contains(e.Location)) && (group.ButtonState != StrataCollapsableButtonState.Normal))
									{
										_HandledEvent = true;
									}
							}
						if (_InvalidationRequired)
							this.Invalidate();
						return _HandledEvent;
					}
				/// <summary>
				/// Reads LinkItems once and uses the same array for hit testing and resetting. The
				/// first link under the pointer that is in Normal becomes the only link in Hover.
				/// Links the pointer has left go back to Normal. The cursor is a hand over any link
				/// and an arrow otherwise, which overrides the cursor set by earlier stages.
				/// </summary>
				private bool ManageMouseMove_Links(MouseEventArgs e)
					{
						bool _HandledEvent = false;
						bool _InvalidationRequired = false;
						bool _ChangeCursor = false;
						StrataListViewItemBase[] _Links = this.LinkItems;
						foreach (StrataListViewItemBase item in _Links)
							{
								if (item.LinkBounds.Contains(e.Location))
									{
										_ChangeCursor = true;
										if (item.MouseStatus == StrataElementStatus.Normal)
											{
												this.ResetAllLinkItemsToNormalStates(_Links);
												item.MouseStatus = StrataElementStatus.Hover;
												this.Invalidate();
												_HandledEvent = true;
												break;
											}
									}
							}
						if (!_HandledEvent)
							{
								foreach (StrataListViewItemBase item in _Links)
									{
										if ((!item.LinkBounds.Contains(e.Location)) && (item.MouseStatus == StrataElementStatus.Hover))
											{
												_InvalidationRequired = true;
												item.MouseStatus = StrataElementStatus.Normal;
											}
									}
								if (_InvalidationRequired)
									this.Invalidate();
							}
						if (_ChangeCursor)
							{
								this.Cursor = Cursors.Hand;
							}
						else
							{
								this.Cursor = Cursors.Arrow;
							}
						return _HandledEvent;
					}
				/// <summary>
				/// The end of a resize drag and the mouse-up after a double-click are consumed
				/// without any other effect. Otherwise the column, group and item stages run in
				/// order, and a release that none of them handles clears the whole selection.
				/// </summary>
				private void ManageMouseUp(MouseEventArgs e)
					{
						bool _HandledEvent = false;
						if (this._IsMouseDownColumnResizing)
							{
								this._IsMouseDownColumnResizing = false;
								return;
							}
						if (this._IsMouseUpHandled)
							{
								this._IsMouseUpHandled = false;
								return;
							}
						_HandledEvent = this.ManageMouseUp_Columns(e);
						if (!_HandledEvent)
							_HandledEvent = this.ManageMouseUp_Groups(e);
						if (!_HandledEvent)
							_HandledEvent = this.ManageMouseUp_Items(e);
						if (!_HandledEvent)
							this.SelectNone();
					}
				/// <summary>
				/// Checks only items and sub-items whose check support is neither None nor
				/// ReadOnly, testing the CheckBoxBounds stored at the last paint. A hit advances
				/// the state with GetNextCheckedState, selects the owning row, repaints and raises
				/// ListItemCheckedChanged. The first hit ends the search.
				/// </summary>
				private bool ManageMouseUp_CheckBoxes(MouseEventArgs e)
					{
						bool _HandledEvent = false;
						foreach (StrataListViewItem item in this._Items)
							{
								if ((item.CheckSupport != StrataCheckBoxSupportType.None) && (item.CheckSupport != StrataCheckBoxSupportType.ReadOnly))
									{
										if (item.CheckBoxBounds.Contains(e.Location))
											{
												_HandledEvent = true;
												item.CheckedState = StrataRenderingBasics.GetNextCheckedState(item.CheckSupport, item.CheckedState);
												if (!item.Selected)
													{
														item.Selected = true;
													}
												this.Invalidate();
												this.OnListItemCheckedChanged(item, StrataCheckedListItemType.ListItem);
												break;
											}
									}
								if (!_HandledEvent)
									{
										foreach (StrataListViewSubItem subit in item.SubItems)
											{
												if ((subit.CheckSupport != StrataCheckBoxSupportType.None) && (subit.CheckSupport != StrataCheckBoxSupportType.ReadOnly))
													{
														if (subit.CheckBoxBounds.Contains(e.Location))
															{
																_HandledEvent = true;
																subit.CheckedState = StrataRenderingBasics.GetNextCheckedState(subit.CheckSupport, subit.CheckedState);
																if (!item.Selected)
																	{
																		item.Selected = true;
																	}
																this.Invalidate();
																this.OnListItemCheckedChanged(subit, StrataCheckedListItemType.SubItem);
																break;
															}
													}
											}
										if (_HandledEvent)
											break;
									}
							}
						return _HandledEvent;
					}
				/// <summary>
				/// A click on a header column marks it as the handled event. On a sortable column
				/// the first click makes it the active sort column and reports Ascending, and each
				/// further click flips the direction. ColumnClicked is raised before the items are
				/// re-sorted, so handlers see the new SortedColumn and SortedDirection but the old
				/// item order. A column that cannot be sorted still raises ColumnClicked.
				/// </summary>
				private bool ManageMouseUp_Columns(MouseEventArgs e)
					{
						if (!this._ShowHeader)
							return false;
						if (!this._ColumnsClickable)
							return false;
						bool _HandledEvent = false;
						foreach (StrataListViewColumn column in this._Columns)
							{
								if (column.Bounds.Contains(e.Location))
									{
										if (column.IsSortable)
											{
												this.SortedColumn = this.Columns.IndexOf(column);
												if (!column.IsActiveSortColumn)
													{
														this._Columns.ResetActiveSortColumn();
														column.IsActiveSortColumn = true;
														this.SortedDirection = StrataSortDirection.Ascending;
													}
												else
													{
														if (column.SortDirection == StrataSortDirection.Ascending)
															{
																column.SortDirection = StrataSortDirection.Descending;
																this.SortedDirection = StrataSortDirection.Descending;
															}
														else
															{
																column.SortDirection = StrataSortDirection.Ascending;
																this.SortedDirection = StrataSortDirection.Ascending;
															}
													}
											}
										_HandledEvent = true;
										this.OnColumnClicked(new ListColumnClickedEventArgs(column));
										if (column.IsSortable)
											{
												// After the sort, bounds are rebuilt. EnsureVisible
												// brings the first selected row into view and
												// repaints, or the control repaints directly when
												// nothing is selected.
												this._Items.Sort();
												this.UpdateItemBounds();
												if (this.SelectedItems.Length != 0)
													this.EnsureVisible(this.SelectedItems[0]);
												else
													this.Invalidate();
											}
										break;
									}
							}
						return _HandledEvent;
					}
				/// <summary>
				/// Toggles a group's collapsed state only when its button is in Down, meaning the
				/// press was also on this group. The relayout and scroll update follow so the rows
				/// below move up or down at once.
				/// </summary>
				private bool ManageMouseUp_Groups(MouseEventArgs e)
					{
						bool _HandledEvent = false;
						bool _InvalidationRequired = false;
						if (this._GroupCollapseSupport == StrataListGroupCollapseType.None)
							{
								return false;
							}
						foreach (StrataListViewGroup group in this._Groups)
							{
								if (group.Bounds.Contains(e.Location))
									if (group.ButtonState == StrataCollapsableButtonState.Down)
										{
											group.ButtonState = StrataCollapsableButtonState.Normal;
											_HandledEvent = true;
											_InvalidationRequired = true;
											group.IsCollapsed = !group.IsCollapsed;
											this.UpdateItemBounds();
											this.SetScrollValues();
											break;
										}
							}
						if (_InvalidationRequired)
							this.Invalidate();
						return _HandledEvent;
					}
				/// <summary>
				/// A click on a link first selects its row (the owning row for a sub-item link),
				/// then repaints and raises ListItemLinkClicked with the matching item type. The
				/// item type is decided by comparing the exact runtime type with
				/// StrataListViewItem.
				/// </summary>
				private bool ManageMouseUp_Links(MouseEventArgs e)
					{
						bool _HandledEvent = false;
						foreach (StrataListViewItemBase item in this.LinkItems)
							{
								if (item.LinkBounds.Contains(e.Location))
									{
										_HandledEvent = true;
										if (item.GetType() == typeof(StrataListViewItem))
											{
												if (!((StrataListViewItem)item).Selected)
													{
														((StrataListViewItem)item).Selected = true;
													}
											}
										else
											{
												if (!((StrataListViewSubItem)item).Parent.Selected)
													{
														((StrataListViewSubItem)item).Parent.Selected = true;
													}
											}
										this.Invalidate();
										if (item.GetType() == typeof(StrataListViewItem))
											{
												this.OnListItemLinkClicked(item, StrataCheckedListItemType.ListItem);
											}
										else
											{
												this.OnListItemLinkClicked(item, StrataCheckedListItemType.SubItem);
											}
										break;
									}
							}
						return _HandledEvent;
					}
				/// <summary>
				/// Order of the item stage: check boxes, then radio buttons, then links, then a
				/// plain click on a row. A plain click selects the row, or toggles it when Ctrl is
				/// held.
				/// </summary>
				private bool ManageMouseUp_Items(MouseEventArgs e)
					{
						bool _HandledEvent = false;
						// Check Boxes
						_HandledEvent = this.ManageMouseUp_CheckBoxes(e);

						// Radio Buttons
						if (!_HandledEvent)
							_HandledEvent = this.ManageMouseUp_RadioButtons(e);

						// Links
						if (!_HandledEvent)
							_HandledEvent = this.ManageMouseUp_Links(e);

						// Standard other item types
						if (!_HandledEvent)
							{
								foreach (StrataListViewItem item in this._Items)
									{
										if (item.Bounds.Contains(e.Location))
											{
												_HandledEvent = true;
												// With Ctrl held the row toggles, and deselection is
												// possible even without multi-select. In the
												// single-select case ListItemSelected still clears
												// the other rows when a row becomes selected.
												item.Selected = this._IsCtrlDown ? !item.Selected : true;
												this.Invalidate();
												break;
											}
									}
							}
						return _HandledEvent;
					}
				/// <summary>
				/// Hit-tests the radio rectangles, which share CheckBoxBounds with check boxes.
				/// Clicking an already checked radio when unchecking is not allowed returns false,
				/// and the click then falls through to the link and plain-row stages. Otherwise the
				/// state flips, every other radio in the same column (0 for the row itself, the
				/// column index for a sub-item) is cleared, the row is selected and
				/// ListItemRadioChanged is raised.
				/// </summary>
				private bool ManageMouseUp_RadioButtons(MouseEventArgs e)
					{
						bool _HandledEvent = false;
						foreach (StrataListViewItem item in this._Items)
							{
								if ((item.RadioSupport != StrataRadioSupportType.None) && (item.RadioSupport != StrataRadioSupportType.ReadOnly))
									{
										if (item.CheckBoxBounds.Contains(e.Location))
											{
												if (item.RadioState == StrataRadioState.Checked && !this._AllowCheckedRadioGroupToBeUncheckedByMouse)
													{
														return false;
													}
												_HandledEvent = true;
												item.RadioState = item.RadioState == StrataRadioState.Checked ? StrataRadioState.UnChecked : StrataRadioState.Checked;
												this._Items.ClearAllRadioStatesExcept(item, 0);
												if (!item.Selected)
													{
														item.Selected = true;
													}
												this.Invalidate();
												this.OnListItemRadioChanged(item, StrataCheckedListItemType.ListItem);
												break;
											}
									}
								if (!_HandledEvent)
									{
										foreach (StrataListViewSubItem subit in item.SubItems)
											{
												if ((subit.RadioSupport != StrataRadioSupportType.None) && (subit.RadioSupport != StrataRadioSupportType.ReadOnly))
													{
														if (subit.CheckBoxBounds.Contains(e.Location))
															{
																if (subit.RadioState == StrataRadioState.Checked && !this._AllowCheckedRadioGroupToBeUncheckedByMouse)
																	{
																		return false;
																	}
																_HandledEvent = true;
																subit.RadioState = subit.RadioState == StrataRadioState.Checked ? StrataRadioState.UnChecked : StrataRadioState.Checked;
																this._Items.ClearAllRadioStatesExcept(item, this._Columns.IndexOf(subit.Column));
																if (!item.Selected)
																	{
																		item.Selected = true;
																	}
																this.Invalidate();
																this.OnListItemRadioChanged(subit, StrataCheckedListItemType.SubItem);
																break;
															}
													}
											}
										if (_HandledEvent)
											break;
									}
							}
						return _HandledEvent;
					}
				/// <summary>
				/// Docks the vertical bar on the right and the horizontal bar at the bottom, inset
				/// by 1 px when a border is drawn. For example, a 300 x 200 control with a border
				/// and 17 px bars puts the vertical bar at x 282, y 1, height 198, and the
				/// horizontal bar at x 1, y 182, width 300 - 2 - 17 = 281 while the vertical bar is
				/// visible.
				/// </summary>
				private void PositionScrollBar()
					{
						this._VScroll.Left = this._ShowBorder ? this.Width - (this._VScroll.Width + 1) : this.Width - this._VScroll.Width;
						this._VScroll.Top = this._ShowBorder ? 1 : 0;
						this._VScroll.Height = this._ShowBorder ? this.Height - 2 : this.Height;
						this._HScroll.Left = this._ShowBorder ? 1 : 0;
						this._HScroll.Top = this._ShowBorder ? this.Height - (this._HScroll.Height + 1) : this.Height - (this._HScroll.Height);
						this._HScroll.Width = this._ShowBorder ? this._VScroll.Visible ? this.Width - 2 - this._VScroll.Width : this.Width - 2 : this._VScroll.Visible ? this.Width - this._VScroll.Width : this.Width;
					}
				/// <summary>
				/// Unsubscribes from the collections, the scroll bars and the static theme event. A
				/// static event keeps a reference to each subscriber, so without this the control
				/// stays reachable after disposal.
				/// </summary>
				private void RemoveHandlers()
					{
						this._Columns.ColumnValueChanged -= new EventHandler(this._Columns_ColumnValueChanged);
						this._Items.ListItemAdded -= new StrataListViewItemCollection.ListItemAddedEventHandler(this._Items_ListItemAdded);
						this._Items.ListItemChanged -= new StrataListViewItemCollection.ListItemChangedEventHandler(this._Items_ListItemChanged);
						this._Items.ListItemSelected -= new StrataListViewItemCollection.ListItemSelectedEventHandler(this._Items_ListItemSelected);
						this._Items.ListItemsCleared -= new EventHandler(this._Items_ListItemsCleared);
						this._VScroll.Scroll -= new ScrollEventHandler(this._VScroll_Scroll);
						this._VScroll.GotFocus -= new EventHandler(this._VScroll_GotFocus);
						this._HScroll.Scroll -= new ScrollEventHandler(this._HScroll_Scroll);
						ApplicationTheme.ApplicationThemeChanged -= new EventHandler(this.ApplicationTheme_ApplicationThemeChanged);
					}
				/// <summary>
				/// Fills the whole client area with the Draw* gradient. The border is drawn at
				/// Width-1 and Height-1 because a 1 px pen outline of a w x h rectangle covers w +
				/// 1 pixels. Save and Restore put back the smoothing mode changed here.
				/// </summary>
				private void RenderBackground(Graphics dc)
					{
						LinearGradientBrush _bgb = new LinearGradientBrush(this.ClientRectangle, this._DrawBackgroundColorBegin, this._DrawBackgroundColorEnd, this._DrawBackgroundGradientDirection);
						GraphicsState _SavedState = dc.Save();
						Pen _Border = new Pen(this._DrawBorderColor, 1.0f);
						dc.FillRectangle(_bgb, this.ClientRectangle);
						if (this._ShowBorder)
							{
								dc.SmoothingMode = SmoothingMode.None;
								dc.DrawRectangle(_Border, new Rectangle(0, 0, this.Width-1, this.Height-1));
							}
						_bgb.Dispose();
						dc.Restore(_SavedState);
					}
				/// <summary>
				/// Draws one header cell in its normal state. The brush runs from
				/// MenuStripGradientEnd to the same color, which gives a flat fill. A white line on
				/// the top and left and a half-transparent line on the right draw the cell edges, a
				/// glass overlay image goes on top, and the text is inset 2 px on each side, kept
				/// on one line and cut with an ellipsis.
				/// </summary>
				private void RenderColumnHeader(Graphics dc, StrataListViewColumn column)
					{
						LinearGradientBrush _bgb = new LinearGradientBrush(column.Bounds, this._ap.MenuStripGradientEnd, this._ap.MenuStripGradientEnd, this._ap.ThemedLinkMenuItemBackNormalDirection);
						GraphicsState _SavedState = dc.Save();
						Pen _Border = new Pen(Color.FromArgb(128, this._ap.ThemedLinkMenuItemBorderColor), 1.0f);
						Rectangle _BorderRectangle = new Rectangle(column.Bounds.Left, column.Bounds.Top, column.Bounds.Width - 1, column.Bounds.Height - 1);
						Rectangle _TxtRectangle = new Rectangle(column.Bounds.Left+2, column.Bounds.Top + 2, column.Bounds.Width - 1 - 4, column.Bounds.Height - 1 - 4);
						SolidBrush _TxtBrush = new SolidBrush(this._ap.ThemedLinkMenuItemTextNormalColor);
						StringFormat _TxtFormat = new StringFormat(StringFormatFlags.NoWrap);
						_TxtFormat.Alignment = column.Alignment;
						_TxtFormat.LineAlignment = StringAlignment.Center;
						_TxtFormat.Trimming = StringTrimming.EllipsisCharacter;
						dc.FillRectangle(_bgb, column.Bounds);
						dc.SmoothingMode = SmoothingMode.None;
						dc.DrawLine(Pens.White, _BorderRectangle.Left, _BorderRectangle.Top, _BorderRectangle.Right-1, _BorderRectangle.Top);
						dc.DrawLine(Pens.White, _BorderRectangle.Left, _BorderRectangle.Top, _BorderRectangle.Left, _BorderRectangle.Bottom-1);
						dc.DrawLine(_Border, _BorderRectangle.Right, _BorderRectangle.Top, _BorderRectangle.Right, _BorderRectangle.Bottom);
						using (Image _GlassOverlay = ApplicationTheme.RenderGlassOverlay(_BorderRectangle))
							{
								dc.DrawImage(_GlassOverlay, _BorderRectangle.Left, _BorderRectangle.Top, _BorderRectangle.Width, _BorderRectangle.Height);
							}
						dc.DrawString(column.Text, this._ColumnFont, _TxtBrush, _TxtRectangle, _TxtFormat);
						dc.Restore(_SavedState);
						_TxtFormat.Dispose();
						_Border.Dispose();
						_TxtBrush.Dispose();
						_bgb.Dispose();
					}
				/// <summary>
				/// Same drawing as RenderColumnHeader except for the fill, which is a true gradient
				/// from MenuStripGradientBegin to MenuStripGradientEnd to mark the hovered column.
				/// </summary>
				private void RenderColumnHeader_Hover(Graphics dc, StrataListViewColumn column)
					{
						LinearGradientBrush _bgb = new LinearGradientBrush(column.Bounds, this._ap.MenuStripGradientBegin, this._ap.MenuStripGradientEnd, this._ap.ThemedLinkMenuItemBackNormalDirection);
						GraphicsState _SavedState = dc.Save();
						Pen _Border = new Pen(Color.FromArgb(128, this._ap.ThemedLinkMenuItemBorderColor), 1.0f);
						Rectangle _BorderRectangle = new Rectangle(column.Bounds.Left, column.Bounds.Top, column.Bounds.Width - 1, column.Bounds.Height - 1);
						Rectangle _TxtRectangle = new Rectangle(column.Bounds.Left + 2, column.Bounds.Top + 2, column.Bounds.Width - 1 - 4, column.Bounds.Height - 1 - 4);
						SolidBrush _TxtBrush = new SolidBrush(this._ap.ThemedLinkMenuItemTextNormalColor);
						StringFormat _TxtFormat = new StringFormat(StringFormatFlags.NoWrap);
						_TxtFormat.Alignment = column.Alignment;
						_TxtFormat.LineAlignment = StringAlignment.Center;
						_TxtFormat.Trimming = StringTrimming.EllipsisCharacter;
						dc.FillRectangle(_bgb, column.Bounds);
						dc.SmoothingMode = SmoothingMode.None;
						dc.DrawLine(Pens.White, _BorderRectangle.Left, _BorderRectangle.Top, _BorderRectangle.Right - 1, _BorderRectangle.Top);
						dc.DrawLine(Pens.White, _BorderRectangle.Left, _BorderRectangle.Top, _BorderRectangle.Left, _BorderRectangle.Bottom - 1);
						dc.DrawLine(_Border, _BorderRectangle.Right, _BorderRectangle.Top, _BorderRectangle.Right, _BorderRectangle.Bottom);
						using (Image _GlassOverlay = ApplicationTheme.RenderGlassOverlay(_BorderRectangle))
							{
								dc.DrawImage(_GlassOverlay, _BorderRectangle.Left, _BorderRectangle.Top, _BorderRectangle.Width, _BorderRectangle.Height);
							}
						dc.DrawString(column.Text, this._ColumnFont, _TxtBrush, _TxtRectangle, _TxtFormat);
						dc.Restore(_SavedState);
						_TxtFormat.Dispose();
						_Border.Dispose();
						_TxtBrush.Dispose();
						_bgb.Dispose();
					}
				/// <summary>
				/// Draws a line across the visible width at the given y, using the theme border
				/// color at GridLineOpacity alpha, starting at x 1 when a border is shown.
				/// </summary>
				private void RenderGridLineHorizontal(Graphics dc, int topPosition)
					{
						Pen _Border = new Pen(Color.FromArgb(this._GridLineOpacity, this._ap.ThemedLinkMenuItemBorderColor), 1.0f);
						dc.DrawLine(_Border, this._ShowBorder ? 1 : 0, topPosition, this.RenderArea.Width, topPosition);
						_Border.Dispose();
					}
				/// <summary>
				/// Places the collapse button, sets the text area and draws a group header in the
				/// selected style. With the button on the left: x = left + 8, y = top +
				/// floor((height - button height) / 2), so a 20 px band and a 13 px button give top
				/// + 3, and the text starts 4 px right of the button. With the button on the right:
				/// x = right - 2 x button width (400 px wide → 374), and the text runs from x 4 to
				/// 8 px before the button. ButtonBounds is stored on the group for later use.
				/// </summary>
				private void RenderGroupItem(Graphics dc, Rectangle renderBounds, StrataListViewGroup group)
					{
						Rectangle _RenderBounds;
						if (this._GroupCollapseSupport != StrataListGroupCollapseType.None)
							{
								if (this._GroupCollapseButtonLocation == StrataListGroupCollapseButtonLocation.Left)
									{
										group.ButtonBounds = new Rectangle(renderBounds.Left + 8, renderBounds.Top + (int)Math.Floor((double)(renderBounds.Height - this._GroupCollapseButtonSize.Height) / 2), this._GroupCollapseButtonSize.Width, this._GroupCollapseButtonSize.Height);
										_RenderBounds = new Rectangle(group.ButtonBounds.Right + 4, renderBounds.Top, renderBounds.Width - renderBounds.Left - 4, renderBounds.Height);
									}
								else
									{
										group.ButtonBounds = new Rectangle(renderBounds.Right - (this._GroupCollapseButtonSize.Width * 2), renderBounds.Top + (int)Math.Floor((double)(renderBounds.Height - this._GroupCollapseButtonSize.Height) / 2), this._GroupCollapseButtonSize.Width, this._GroupCollapseButtonSize.Height);
										_RenderBounds = new Rectangle(4, renderBounds.Top, renderBounds.Width - (renderBounds.Width - group.ButtonBounds.Left) - 8, renderBounds.Height);
									}
							}
						else
							{
								group.ButtonBounds = new Rectangle(0, 0, 0, 0);
								_RenderBounds = new Rectangle(4, renderBounds.Top, renderBounds.Width - 8, renderBounds.Height);
							}
						switch (this._GroupRenderStyle)
							{
								case StrataListGroupRenderStyle.LineBelow:
									this.RenderGroupItem_LineBelow(dc, renderBounds, group, _RenderBounds);
									break;
								case StrataListGroupRenderStyle.LineBeside:
									this.RenderGroupItem_LineBeside(dc, renderBounds, group, _RenderBounds);
									break;
								case StrataListGroupRenderStyle.RoundedRectangle:
									this.RenderGroupItem_RoundedRectangle(dc, renderBounds, group, _RenderBounds);
									break;
							}
						switch (this._GroupCollapseSupport)
							{
								case StrataListGroupCollapseType.CollapsableButton:
									// The arrow points down while the group is collapsed and up
									// while it is expanded. In plus/minus mode a plus marks the
									// collapsed state.
									StrataRenderingBasics.DrawCollapsableButton(dc, group.ButtonBounds, group.ButtonState, group.IsCollapsed ? StrataCollapsableButtonDirection.Down : StrataCollapsableButtonDirection.Up, this._GroupCollapseButtonArrowSize, this._GroupCollapseButtonHideBackOnNormalStates);
									break;
								case StrataListGroupCollapseType.PlusMinus:
									StrataRenderingBasics.DrawPlusMinusButton(dc, group.ButtonBounds, group.ButtonState, group.IsCollapsed ? StrataCollapsableButtonPlusMinus.Plus : StrataCollapsableButtonPlusMinus.Minus);
									break;
							}
						// Marks the group as drawn in this pass. RenderTextItems clears these
						// flags with ResetRenderedFlags before each pass.
						group.IsRendered = true;
					}
				/// <summary>
				/// Draws a 1 px line along the bottom of the band, with a horizontal gradient from
				/// a theme header color to a background color, each picked by brightness, then the
				/// group text over the text area. For a horizontal gradient only the x extent of
				/// the brush rectangle matters, so its y of 0 and height of 2 do not affect the
				/// result.
				/// </summary>
				private void RenderGroupItem_LineBelow(Graphics dc, Rectangle renderBounds, StrataListViewGroup group, Rectangle textBounds)
					{
						StringFormat _Format = new StringFormat(StringFormatFlags.NoWrap);
						GraphicsState _SavedState = dc.Save();
						LinearGradientBrush _Lgb = new LinearGradientBrush(
							new Rectangle(renderBounds.Left, 0, renderBounds.Width + 2, 2),
							StrataRenderingBasics.GetColorByBrightness(false, this._ap.HeaderAlternateGradientBegin, this._ap.HeaderAlternateGradientEnd),
							StrataRenderingBasics.GetColorByBrightness(true, this._DrawBackgroundColorEnd, this._DrawBackgroundColorBegin),
							LinearGradientMode.Horizontal);
						Pen _Border = new Pen(_Lgb, 1.0f);
						Brush _Txt = new SolidBrush(group.TextColor);
						_Format.Alignment = group.Alignment;
						_Format.LineAlignment = StringAlignment.Center;
						dc.SmoothingMode = SmoothingMode.None;
						dc.DrawLine(_Border, renderBounds.Left, renderBounds.Bottom-1, renderBounds.Right, renderBounds.Bottom-1);
						dc.SmoothingMode = SmoothingMode.HighQuality;
						dc.DrawString(group.Text, this._GroupFont, _Txt, textBounds, _Format);
						_Border.Dispose();
						_Lgb.Dispose();
						_Format.Dispose();
						_Txt.Dispose();
						dc.Restore(_SavedState);
					}
				/// <summary>
				/// Draws the group text, then a line at the vertical middle of the text area (top +
				/// ceil(height / 2), so 20 px → top + 10) on the free side of the text. The
				/// measured text width with the same format decides where the line starts or stops:
				/// after the text for Near alignment, on both sides with 4 px gaps for Center, and
				/// before the text for Far.
				/// </summary>
				private void RenderGroupItem_LineBeside(Graphics dc, Rectangle renderBounds, StrataListViewGroup group, Rectangle textBounds)
					{
						StringFormat _Format = new StringFormat(StringFormatFlags.NoWrap);
						GraphicsState _SavedState = dc.Save();
						Brush _LineColor = new SolidBrush(StrataRenderingBasics.GetColorByBrightness(false, this._ap.HeaderAlternateGradientBegin, this._ap.HeaderAlternateGradientEnd));
						Pen _Border = new Pen(_LineColor, 1.0f);
						Brush _Txt = new SolidBrush(group.TextColor);
						int _TxtY;
						int _TxtCenter;
						_Format.Alignment = group.Alignment;
						_Format.LineAlignment = StringAlignment.Center;
						dc.SmoothingMode = SmoothingMode.HighQuality;
						dc.DrawString(group.Text, this._GroupFont, _Txt, textBounds, _Format);
						dc.SmoothingMode = SmoothingMode.None;
						SizeF _TxtSize = dc.MeasureString(group.Text, this._GroupFont, new SizeF(textBounds.Width, textBounds.Height), _Format);
						_TxtY = textBounds.Top + (int)Math.Ceiling(textBounds.Height / 2.0);
						_TxtCenter = textBounds.Left + (textBounds.Width / 2);
						if (this._GroupCollapseSupport == StrataListGroupCollapseType.None)
							{
								switch (group.Alignment)
									{
										case StringAlignment.Near:
											dc.DrawLine(_Border, textBounds.Left + _TxtSize.Width + 2, (float)_TxtY, (float)(renderBounds.Right - 4), (float)_TxtY);
											break;
										case StringAlignment.Center:
											dc.DrawLine(_Border, textBounds.Left + 2, (float)_TxtY, (float)(_TxtCenter - (_TxtSize.Width / 2) - 4), (float)_TxtY);
											dc.DrawLine(_Border, (float)(_TxtCenter + (_TxtSize.Width / 2) + 4), (float)_TxtY, (float)(textBounds.Right - 4), (float)_TxtY);
											break;
										case StringAlignment.Far:
											dc.DrawLine(_Border, (float)(textBounds.Left + 2), (float)_TxtY, ((float)textBounds.Right - _TxtSize.Width - 4), (float)_TxtY);
											break;
									}
							}
						else
							{
								switch (group.Alignment)
									{
										case StringAlignment.Near:
											if (this._GroupCollapseButtonLocation == StrataListGroupCollapseButtonLocation.Left)
												{
													dc.DrawLine(_Border, textBounds.Left + _TxtSize.Width + 2, _TxtY, (float)(group.ButtonBounds.Left - 4), _TxtY);
												}
											else
												{
													dc.DrawLine(_Border, textBounds.Left + _TxtSize.Width + 2, _TxtY, (float)(renderBounds.Right - 4), _TxtY);
												}
											break;
										case StringAlignment.Center:
											if (this._GroupCollapseButtonLocation == StrataListGroupCollapseButtonLocation.Left)
												{
													dc.DrawLine(_Border, textBounds.Left + 2, _TxtY, (float)(_TxtCenter - (_TxtSize.Width / 2) - 4), _TxtY);
													dc.DrawLine(_Border, (float)(_TxtCenter + (_TxtSize.Width / 2) + 4), _TxtY, group.ButtonBounds.Left - 4, _TxtY);
												}
											else
												{
													dc.DrawLine(_Border, group.ButtonBounds.Right + 2, _TxtY, (float)(_TxtCenter - (_TxtSize.Width / 2) - 4), _TxtY);
													dc.DrawLine(_Border, (float)(_TxtCenter + (_TxtSize.Width / 2) + 4), _TxtY, (float)(textBounds.Right - 4), _TxtY);
												}
											break;
										case StringAlignment.Far:
											if (this._GroupCollapseButtonLocation == StrataListGroupCollapseButtonLocation.Left)
												{
													dc.DrawLine(_Border, (float)(textBounds.Left + 2), _TxtY, ((float)textBounds.Right - _TxtSize.Width - 4), _TxtY);
												}
											else
												{
													dc.DrawLine(_Border, (float)(group.ButtonBounds.Right + 2), _TxtY, ((float)textBounds.Right - _TxtSize.Width - 4), _TxtY);
												}
											break;
									}
							}
						_Border.Dispose();
						_LineColor.Dispose();
						_Format.Dispose();
						_Txt.Dispose();
						dc.Restore(_SavedState);
					}
				/// <summary>
				/// Draws the header as a rounded rectangle inset 2 px on the left, 1 px on the top
				/// and right, and 1 px on the bottom, with a radius of 5 and a vertical gradient
				/// from the brighter to the darker status-strip color. A white wash is added while
				/// the button is in Hover or Down, and a half-white line and arc along the top and
				/// top-right corner draw a highlight.
				/// </summary>
				private void RenderGroupItem_RoundedRectangle(Graphics dc, Rectangle renderBounds, StrataListViewGroup group, Rectangle textBounds)
					{
						StringFormat _Format = new StringFormat(StringFormatFlags.NoWrap);
						Rectangle _RoundedRectangle = new Rectangle(renderBounds.Left + 2, renderBounds.Top + 1, renderBounds.Width - 3, renderBounds.Height - 2);
						GraphicsPath _Path = StrataRenderingBasics.CreateRoundedRectangle(_RoundedRectangle, 5);
						Pen _Border = new Pen(this._ap.BorderColor, 1.0f);
						Pen _BorderGlare = new Pen(Color.FromArgb(128, Color.White));
						Brush _Txt = new SolidBrush(group.TextColor);
						Brush _GradientWhite = new LinearGradientBrush(renderBounds, Color.FromArgb(100, Color.White), Color.FromArgb(10, Color.White), LinearGradientMode.Vertical);
						Brush _Bg = new LinearGradientBrush(renderBounds,
							StrataRenderingBasics.GetColorByBrightness(true, this._ap.StatusStripGradientBegin, this._ap.StatusStripGradientEnd),
							StrataRenderingBasics.GetColorByBrightness(false, this._ap.StatusStripGradientBegin, this._ap.StatusStripGradientEnd),
							LinearGradientMode.Vertical);
						_Format.Alignment = group.Alignment;
						_Format.LineAlignment = StringAlignment.Center;
						dc.FillPath(_Bg, _Path);
						if (group.ButtonState != StrataCollapsableButtonState.Normal)
							dc.FillPath(_GradientWhite, _Path);
						dc.DrawString(group.Text, this._GroupFont, _Txt, textBounds, _Format);
						dc.DrawPath(_Border, _Path);
						dc.DrawLine(_BorderGlare, _RoundedRectangle.Left+5, _RoundedRectangle.Top+1, _RoundedRectangle.Right-5, _RoundedRectangle.Top+1);
						dc.DrawArc(_BorderGlare, new RectangleF(_RoundedRectangle.Right - 6, _RoundedRectangle.Top + 1, 5, 5), 270, 90);
						_GradientWhite.Dispose();
						_Format.Dispose();
						_Txt.Dispose();
						_BorderGlare.Dispose();
						_Border.Dispose();
						_Path.Dispose();
						_Bg.Dispose();
					}
				/// <summary>
				/// Draws the column header strip, clipped to the header height and, with a border,
				/// to 2 px less than the width. The strip is filled first so the space past the
				/// last column is covered. Then each column is drawn in its hover or normal look,
				/// then the bottom line, then the sort arrow on the active sort column.
				/// </summary>
				private void RenderHeader(Graphics dc)
					{
						if (!this._ShowHeader)
							{
								return;
							}
						LinearGradientBrush _bgb = new LinearGradientBrush(this.ColumnArea, this._ap.MenuStripGradientEnd, this._ap.MenuStripGradientEnd, this._ap.MenuStripGradientDirection);
						GraphicsState _SavedState = dc.Save();
						Pen _Border = new Pen(Color.FromArgb(128, this._ap.ThemedLinkMenuItemBorderColor), 1.0f);
						if (this._ShowBorder)
							{
								dc.BeginContainer(new Rectangle(1, 1, this.Width, this.Height), base.ClientRectangle, GraphicsUnit.Pixel);
							}
						dc.SetClip(new Rectangle(0, 0, this.Width - (this._ShowBorder ? 2 : 0), this._ColumnHeight));
						dc.FillRectangle(_bgb, this.ColumnArea);
						foreach (StrataListViewColumn column in this._Columns)
							{
								if (column.State == StrataElementStatus.Hover)
									this.RenderColumnHeader_Hover(dc, column);
								else
									this.RenderColumnHeader(dc, column);
							}
						dc.DrawLine(_Border, this.ColumnArea.Left, this.ColumnArea.Bottom-1, this.ColumnArea.Right, this.ColumnArea.Bottom-1);
						this.RenderSortGlyph(dc);
						dc.Restore(_SavedState);
						_Border.Dispose();
						_bgb.Dispose();
					}
				/// <summary>
				/// Draws a 7 x 4 triangle centered at the top of the active sort column. For a
				/// column at x 100 that is 80 px wide: left = 100 + (73 / 2 = 36) = 136 and center
				/// = 136 + 3 = 139. Ascending points up and is 1 px larger on each side, and
				/// descending points down. With no active sort column nothing is drawn.
				/// </summary>
				private void RenderSortGlyph(Graphics dc)
					{
						if (this._Columns.ActiveSortColumn == null)
							{
								return;
							}
						StrataListViewColumn _Column = this._Columns.ActiveSortColumn;
						GraphicsPath _Path = new GraphicsPath();
						Rectangle _SortArrowLocation = new Rectangle((int)Math.Ceiling((double)(_Column.Bounds.Left + ((_Column.Bounds.Width - 7) / 2))), _Column.Bounds.Top + 2, 7, 4);
						float _CenterArrow = (float)_SortArrowLocation.Left + (float)(_SortArrowLocation.Width / 2);
						SolidBrush _Bg = new SolidBrush(Color.FromArgb(128, this._ap.ThemedLinkMenuItemBorderColor));
						Pen _Border = new Pen(Color.FromArgb(128, this._ap.ThemedLinkMenuItemBorderColor), 1.0f);
						if (_Column.SortDirection == StrataSortDirection.Ascending)
							{
								_Path.AddLine(_SortArrowLocation.Left - 1, _SortArrowLocation.Bottom, _SortArrowLocation.Right + 1, _SortArrowLocation.Bottom);
								_Path.AddLine(_SortArrowLocation.Right + 1, _SortArrowLocation.Bottom, _CenterArrow, _SortArrowLocation.Top - 1);
								_Path.AddLine(_CenterArrow, _SortArrowLocation.Top - 1, _SortArrowLocation.Left - 1, _SortArrowLocation.Bottom);
							}
						else
							{
								_Path.AddLine(_SortArrowLocation.Left, _SortArrowLocation.Top, _SortArrowLocation.Right, _SortArrowLocation.Top);
								_Path.AddLine(_SortArrowLocation.Right, _SortArrowLocation.Top, _CenterArrow, _SortArrowLocation.Bottom);
								_Path.AddLine(_CenterArrow, _SortArrowLocation.Bottom, _SortArrowLocation.Left, _SortArrowLocation.Top);
							}
						_Path.CloseAllFigures();
						dc.FillPath(_Bg, _Path);
						_Border.Dispose();
						_Bg.Dispose();
						_Path.Dispose();
					}
				/// <summary>
				/// Draws one cell of a row (the item itself for column 0, or a sub-item). The
				/// owning row's Selected flag decides the highlight, so every cell of a selected
				/// row is filled. Layout priority: check box or radio, then image, then progress
				/// bar (inset 2 px), then plain text after LeftMargin. A visible progress bar
				/// replaces the text, and a link draws its own text.
				/// </summary>
				private void RenderTextColumn(Graphics dc, Rectangle itemArea, StrataListViewItemBase item)
					{
						StringFormat _Format = new StringFormat(StringFormatFlags.NoWrap);
						// Selection fill alpha: RowSelectionOpacity, reduced by 50 and floored at
						// 0 when ShowDistinctGroupingsOnSelection is on. For example, 255 gives
						// 205 and 30 gives 0.
						Brush _BgColor = new SolidBrush(Color.FromArgb(this._ShowDistinctGroupingsOnSelection ? this._RowSelectionOpacity - 50 > 0 ? this._RowSelectionOpacity - 50 : 0 : this._RowSelectionOpacity, this._ap.ToolstripDropDownOverGradientEnd));
						Brush _Txt;
						StrataListViewItem _ItemToRender;
						Rectangle _ItemRenderBounds;
						Rectangle _TxtDisplayArea = new Rectangle(0, 0, 0, 0);
						Rectangle _ImageArea = new Rectangle(0, 0, 0, 0);
						Image _ImgToRender = null;
						bool _RenderText = true;
						Brush _ItemColor = item.BackgroundColor == Color.Empty ? null : new SolidBrush(item.BackgroundColor);
						_Format.Alignment =	item.Column.Alignment;
						_Format.LineAlignment = StringAlignment.Center;
						_Format.Trimming = StringTrimming.EllipsisCharacter;
						if (item.GetType() == typeof(StrataListViewItem))
							{
								_ItemToRender = (StrataListViewItem)item;
							}
						else
							{
								_ItemToRender = ((StrataListViewSubItem)item).Parent;
							}
						// With a selection opacity of 0, a selected cell is filled with the item's
						// own back color when it has one. Without one, the computed brush is used,
						// which has alpha 0 and so shows no fill.
						if (_ItemToRender.Selected && this._RowSelectionOpacity == 0)
							{
								_BgColor.Dispose();
								_BgColor = item.BackgroundColor == Color.Empty ? null : new SolidBrush(item.BackgroundColor);
								_Txt = new SolidBrush(item.TextColor);
								if (_BgColor == null)
									{
										_Txt = _ItemToRender.Selected && this._RowSelectionOpacity > 50 ? new SolidBrush(this._ap.ToolstripDropDownTextOver) : new SolidBrush(item.TextColor);
										_BgColor = new SolidBrush(Color.FromArgb(this._ShowDistinctGroupingsOnSelection ? this._RowSelectionOpacity - 50 > 0 ? this._RowSelectionOpacity - 50 : 0 : this._RowSelectionOpacity, this._ap.ToolstripDropDownOverGradientEnd));
									}
							}
						else
							{
								_Txt = _ItemToRender.Selected && this._RowSelectionOpacity > 50 ? new SolidBrush(this._ap.ToolstripDropDownTextOver) : new SolidBrush(item.TextColor);
							}
						_ItemRenderBounds = new Rectangle(item.Column.Bounds.Left, itemArea.Top, item.Column.Bounds.Width, itemArea.Height);
						if (_ItemToRender.Selected)
							{
								dc.FillRectangle(_BgColor, _ItemRenderBounds);
							}
						else if (_ItemColor != null)
							{
								dc.FillRectangle(_ItemColor, _ItemRenderBounds);
							}
						// An image is looked up only for cells without check support and only when
						// an image list is set. The key is tried first, then the index, and an
						// index past the end of the list gives no image.
						if (item.CheckSupport == StrataCheckBoxSupportType.None && this._SmallImageList != null)
							{
								if ((item.ImageIndex >= 0) || (!String.IsNullOrEmpty(item.ImageKey)))
									{
										if (!String.IsNullOrEmpty(item.ImageKey) && this._SmallImageList.Images.ContainsKey(item.ImageKey))
											_ImgToRender = this._SmallImageList.Images[item.ImageKey];
										if (_ImgToRender == null && item.ImageIndex >= 0 && this._SmallImageList.Images.Count - 1 >= item.ImageIndex)
											_ImgToRender = this._SmallImageList.Images[item.ImageIndex];
									}
							}
						if ((item.EmbeddedControlType == StrataEmbeddedControlType.Checkbox && item.CheckSupport != StrataCheckBoxSupportType.None) ||
								(item.EmbeddedControlType == StrataEmbeddedControlType.RadioButton && item.RadioSupport != StrataRadioSupportType.None))
							{
								this.RenderTextColumn_BuildInternalBoundsWithCheckBox(
										dc,
										item,
										itemArea,
										out _ImageArea,
										out _TxtDisplayArea,
										_Format,
										item.EmbeddedControlType == StrataEmbeddedControlType.RadioButton ? StrataRenderingBasics.RadioButtonSize : StrataRenderingBasics.CheckBoxSize
									);
							}
						else if (_ImgToRender != null)
							{
								this.RenderTextColumn_BuildInternalBoundsWithImage(dc, item, itemArea, out _ImageArea, out _TxtDisplayArea, _Format);
							}
						else if (item.EmbeddedControlType == StrataEmbeddedControlType.ProgressBar && item.ProgressVisible)
							{
								_TxtDisplayArea = new Rectangle(itemArea.Left + item.LeftMargin + 2, itemArea.Top + 2, itemArea.Width - (item.LeftMargin + 4), itemArea.Height - 4);
							}
						else
							{
								_TxtDisplayArea = new Rectangle(itemArea.Left + item.LeftMargin, itemArea.Top, itemArea.Width - item.LeftMargin, itemArea.Height);
							}
						if (item.EmbeddedControlType == StrataEmbeddedControlType.ProgressBar && item.ProgressVisible)
							{
								_RenderText = false;
							}
						else
							{
								_RenderText = true;
							}
						if (_RenderText && _ImgToRender != null)
							{
								int _ImgY = _ImageArea.Top + (int)Math.Ceiling((double)((_ImageArea.Height - _ImgToRender.Height) / 2));
								Image _DisplayImage = StrataRenderingBasics.DitherOrGrayScaleImage(_ImgToRender, _ItemToRender.RenderImagesAsDithered, _ItemToRender.RenderImagesAsGrayScale);
								dc.DrawImage(_DisplayImage, new Rectangle(_ImageArea.Left, _ImgY, this._SmallImageList.ImageSize.Width, this._SmallImageList.ImageSize.Height), new Rectangle(0, 0, _ImgToRender.Width, _ImgToRender.Height), GraphicsUnit.Pixel);
								_DisplayImage.Dispose();
							}
						if (item.EmbeddedControlType == StrataEmbeddedControlType.Checkbox && item.CheckSupport != StrataCheckBoxSupportType.None)
							{
								this.RenderTextColumn_Checkbox(dc, item, _ImageArea, _ItemToRender, itemArea);
							}
						else if (item.EmbeddedControlType == StrataEmbeddedControlType.RadioButton && item.RadioSupport != StrataRadioSupportType.None)
							{
								this.RenderTextColumn_RadioButton(dc, item, _ImageArea, _ItemToRender, itemArea);
							}
						else if (item.EmbeddedControlType == StrataEmbeddedControlType.ProgressBar && item.ProgressVisible)
							{
								StrataRenderingBasics.DrawProgressBar(dc, _TxtDisplayArea, item.ProgressValue, item.ProgressMaximum, 5, item.ProgressShowPercent, item.ProgressFullThemeSupport, item.ProgressPercentPrefixText, this._ProgressBarMaxHeight);
							}
						else if (item.EmbeddedControlType == StrataEmbeddedControlType.Link)
							{
								this.RenderTextColumn_Link(dc, item, _ItemToRender, _TxtDisplayArea, _Format, itemArea);
								_RenderText = false;
							}
						
						// Uses the custom font named by TextCustomFontKey when the key exists in
						// CustomFonts. An empty, null or unknown key falls back to TextFont.
						if (_RenderText)
							dc.DrawString(item.Text, item.TextCustomFontKey == null || item.TextCustomFontKey == string.Empty ? this._TextFont : this._CustomFonts.HasKey(item.TextCustomFontKey) ? this._CustomFonts[item.TextCustomFontKey].TextFont : this._TextFont, _Txt, _TxtDisplayArea, _Format);

						if (_ItemColor != null) _ItemColor.Dispose();
						if (_ImgToRender != null) _ImgToRender.Dispose();
						_Txt.Dispose();
						_BgColor.Dispose();
						_Format.Dispose();
					}
				/// <summary>
				/// Splits the cell (after LeftMargin) into a check or radio area and a text area by
				/// column alignment. Near and the default put the box first, with width = box + 2.
				/// Far puts it at the right edge. Center puts the box before the centered text: box
				/// x = (int)(center - (text width + 2)) - box width / 2. For a cell at x 10, 100 px
				/// wide, with 40.5 px text and a 13 px box, the center is 60, the box x is 17 - 6 =
				/// 11 and the text starts at 26.
				/// </summary>
				private void RenderTextColumn_BuildInternalBoundsWithCheckBox(Graphics dc, StrataListViewItemBase item, Rectangle itemArea, out Rectangle checkBounds, out Rectangle textArea, StringFormat format, Size checkOrRadioSize)
					{
						itemArea.X += item.LeftMargin;
						itemArea.Width -= item.LeftMargin;
						SizeF _TxtSize;
						// The width is halved in integer arithmetic before Math.Ceiling, so the
						// ceiling has no effect. A 101 px cell gives an offset of 50.
						int _CenterPos = itemArea.Left + (int)Math.Ceiling((double)(itemArea.Width / 2));

						_TxtSize = dc.MeasureString(item.Text, this._TextFont, new SizeF(itemArea.Width, itemArea.Height), format);
						switch (item.Column.Alignment)
							{
								case StringAlignment.Near:
									checkBounds = new Rectangle(itemArea.Left, itemArea.Top, checkOrRadioSize.Width + 2, itemArea.Height);
									textArea = new Rectangle(checkBounds.Right, itemArea.Top, itemArea.Width - checkBounds.Width, itemArea.Height);
									break;
								case StringAlignment.Center:
									checkBounds = new Rectangle((int)(_CenterPos - (_TxtSize.Width > 0 ? _TxtSize.Width + 2 : 0)) - (int)Math.Ceiling((double)(checkOrRadioSize.Width / 2)), itemArea.Top, checkOrRadioSize.Width, itemArea.Height);
									textArea = new Rectangle(checkBounds.Right + 2, itemArea.Top, itemArea.Width - checkBounds.Right, itemArea.Height);
									break;
								case StringAlignment.Far:
									checkBounds = new Rectangle(itemArea.Right - (checkOrRadioSize.Width + 2), itemArea.Top, checkOrRadioSize.Width + 2, itemArea.Height);
									textArea = new Rectangle(itemArea.Left, itemArea.Top, itemArea.Width - checkBounds.Width - 2, itemArea.Height);
									break;
								default:
									checkBounds = new Rectangle(itemArea.Left, itemArea.Top, checkOrRadioSize.Width + 2, itemArea.Height);
									textArea = new Rectangle(checkBounds.Right, itemArea.Top, itemArea.Width - checkBounds.Width, itemArea.Height);
									break;
							}
					}
				/// <summary>
				/// Same split as the check box version, but sized by the image list's image width.
				/// RenderTextColumn calls it only when an image was found, so the image list is set
				/// whenever this runs.
				/// </summary>
				private void RenderTextColumn_BuildInternalBoundsWithImage(Graphics dc, StrataListViewItemBase item, Rectangle itemArea, out Rectangle imageBounds, out Rectangle textArea, StringFormat format)
					{
						itemArea.X += item.LeftMargin;
						itemArea.Width -= item.LeftMargin;
						SizeF _TxtSize;
						int _CenterPos = itemArea.Left + (int)Math.Ceiling((double)(itemArea.Width / 2));

						_TxtSize = dc.MeasureString(item.Text, this._TextFont, new SizeF(itemArea.Width, itemArea.Height), format);
						switch (item.Column.Alignment)
							{
								case StringAlignment.Near:
									imageBounds = new Rectangle(itemArea.Left, itemArea.Top, this._SmallImageList.ImageSize.Width + 2, itemArea.Height);
									textArea = new Rectangle(imageBounds.Right, itemArea.Top, itemArea.Width - imageBounds.Width, itemArea.Height);
									break;
								case StringAlignment.Center:
									imageBounds = new Rectangle((int)(_CenterPos - (_TxtSize.Width > 0 ? _TxtSize.Width + 2 : 0)) - (int)Math.Ceiling((double)(this._SmallImageList.ImageSize.Width / 2)), itemArea.Top, this._SmallImageList.ImageSize.Width, itemArea.Height);
									textArea = new Rectangle(imageBounds.Right + 2, itemArea.Top, itemArea.Width - imageBounds.Right, itemArea.Height);
									break;
								case StringAlignment.Far:
									imageBounds = new Rectangle(itemArea.Right - (this._SmallImageList.ImageSize.Width + 2), itemArea.Top, this._SmallImageList.ImageSize.Width + 2, itemArea.Height);
									textArea = new Rectangle(itemArea.Left, itemArea.Top, itemArea.Width - imageBounds.Width - 2, itemArea.Height);
									break;
								default:
									imageBounds = new Rectangle(itemArea.Left, itemArea.Top, this._SmallImageList.ImageSize.Width + 2, itemArea.Height);
									textArea = new Rectangle(imageBounds.Right, itemArea.Top, itemArea.Width - imageBounds.Width, itemArea.Height);
									break;
							}
					}
				/// <summary>
				/// Centers the check box vertically in its area and stores its rectangle in
				/// CheckBoxBounds, which mouse-up tests. With
				/// UseColumnItemBoundsForCheckBoxSelection set, the stored hit area becomes the
				/// whole cell after LeftMargin, so a click anywhere in the cell toggles the box.
				/// </summary>
				private void RenderTextColumn_Checkbox(Graphics dc, StrataListViewItemBase item, Rectangle checkArea, StrataListViewItem listItem, Rectangle itemArea)
					{
						itemArea.X += item.LeftMargin;
						itemArea.Width -= item.LeftMargin;
						int _ImageY = checkArea.Top + (int)Math.Ceiling((double)((checkArea.Height - StrataRenderingBasics.CheckBoxSize.Height) / 2));
						item.CheckBoxBounds = new Rectangle(checkArea.Left, _ImageY, StrataRenderingBasics.CheckBoxSize.Width, StrataRenderingBasics.CheckBoxSize.Height);
						StrataRenderingBasics.DrawCheckBox(dc, new Point(item.CheckBoxBounds.Left, item.CheckBoxBounds.Top), item.CheckSupport, item.CheckedState, listItem.RenderImagesAsGrayScale);
						if (item.UseColumnItemBoundsForCheckBoxSelection)
							item.CheckBoxBounds = itemArea;
					}
				/// <summary>
				/// Picks the underline from LinkUnderlineStyle (HoverOnly underlines only when the
				/// link's mouse state is not Normal) and uses the highlight text color on a
				/// selected row when the selection opacity is above 50. LinkBounds is set to the
				/// whole text area, not to the measured text, so hover and click respond across the
				/// full area.
				/// </summary>
				private void RenderTextColumn_Link(Graphics dc, StrataListViewItemBase item, StrataListViewItem listItem, Rectangle textArea, StringFormat format, Rectangle itemArea)
					{
						itemArea.X += item.LeftMargin;
						itemArea.Width -= item.LeftMargin;
						Brush _Txt = listItem.Selected && this._RowSelectionOpacity > 50 ? new SolidBrush(this._ap.ToolstripDropDownTextOver) : new SolidBrush(this._LinkColor);
						Font _UnderlineF;
						switch (item.LinkUnderlineStyle)
							{
								case StrataLinkUnderlineStyle.AlwaysOn:
									_UnderlineF = new Font(this._TextFont, FontStyle.Underline);
									break;
								case StrataLinkUnderlineStyle.HoverOnly:
									if (item.MouseStatus == StrataElementStatus.Normal)
										_UnderlineF = new Font(this._TextFont, this._TextFont.Style);
									else
										_UnderlineF = new Font(this._TextFont, FontStyle.Underline);
									break;
								case StrataLinkUnderlineStyle.NeverOn:
									_UnderlineF = new Font(this._TextFont, FontStyle.Regular);
									break;
								default:
									_UnderlineF = new Font(this._TextFont, this._TextFont.Style);
									break;
							}
						dc.DrawString(item.Text, _UnderlineF, _Txt, textArea, format);
						item.LinkBounds = textArea;
						_UnderlineF.Dispose();
						_Txt.Dispose();
					}
				private void RenderTextColumn_RadioButton(Graphics dc, StrataListViewItemBase item, Rectangle checkArea, StrataListViewItem listItem, Rectangle itemArea)
					{
						itemArea.X += item.LeftMargin;
						itemArea.Width -= item.LeftMargin;
						int _ImageY = checkArea.Top + (int)Math.Ceiling((double)((checkArea.Height - StrataRenderingBasics.RadioButtonSize.Height) / 2));
						item.CheckBoxBounds = new Rectangle(checkArea.Left, _ImageY, StrataRenderingBasics.RadioButtonSize.Width, StrataRenderingBasics.RadioButtonSize.Height);
						StrataRenderingBasics.DrawRadioGroup(dc, new Point(item.CheckBoxBounds.Left, item.CheckBoxBounds.Top), item.RadioSupport, item.RadioState, listItem.RenderImagesAsGrayScale, item.RadioFullThemeSupport);
						if (item.UseColumnItemBoundsForCheckBoxSelection)
							item.CheckBoxBounds = itemArea;
					}
				/// <summary>
				/// Draws a row's footer text and returns its height so the caller can move down.
				/// With AutoSizeFooterText the height is the ceiling of the measured text height at
				/// the footer width (total column width minus the footer start minus FooterXOffset
				/// minus 1). Otherwise the height is ItemFooterHeight. The text starts 2 px plus
				/// the offset right of the start column, and a selected row fills the footer across
				/// all columns from column 0.
				/// </summary>
				private int RenderTextFooter(Graphics dc, int itemTop, StrataListViewItem item)
					{
						Rectangle _RenderSpacingBounds;
						Rectangle _RenderBounds;
						StringFormat _SFormat;
						Brush _BgColor = new SolidBrush(Color.FromArgb(this._ShowDistinctGroupingsOnSelection ? this._RowSelectionOpacity - 50 > 0 ? this._RowSelectionOpacity - 50 : 0 : this._RowSelectionOpacity, this._ap.ToolstripDropDownOverGradientEnd));
						Brush _TxtBrush;
						int _TxtPadding = 1;
						SizeF _Size;
						int _ItemFooterHeightDynamic = 0;
						int _StartBounds = this._Columns.GetStartingLeft(this._StartFooterAtColumnIndex);
						_TxtBrush = item.Selected && this._RowSelectionOpacity > 50 ? new SolidBrush(Color.FromArgb(this._ItemFooterTextOpacity, this._ap.ToolstripDropDownTextOver)) : new SolidBrush(Color.FromArgb(this._ItemFooterTextOpacity, item.FooterTextColor));
						_SFormat = new StringFormat();
						_SFormat.Alignment = StringAlignment.Near;
						_SFormat.LineAlignment = StringAlignment.Near;
						_SFormat.Trimming = StringTrimming.EllipsisWord;
						_SFormat.FormatFlags = StringFormatFlags.LineLimit;
						_TxtPadding = this._Columns[this._StartFooterAtColumnIndex].Bounds.Left;
						_Size = dc.MeasureString(item.FooterText, this._FooterFont, this.TotalWidthOfAllColumns - _StartBounds - this._FooterXOffset - 1, _SFormat);
						_ItemFooterHeightDynamic = this._AutoSizeFooterText ? (int)Math.Ceiling(_Size.Height) : this._ItemFooterHeight;
						_RenderBounds = new Rectangle(_TxtPadding + 2 + this._FooterXOffset, itemTop, this.TotalWidthOfAllColumns - _StartBounds - this._FooterXOffset - 1 - 2, _ItemFooterHeightDynamic);
						_RenderSpacingBounds = new Rectangle(this._Columns[0].Bounds.Left, itemTop, this.TotalWidthOfAllColumns, _ItemFooterHeightDynamic);
						if (item.Selected)
							{
								dc.FillRectangle(_BgColor, _RenderSpacingBounds);
							}
						dc.DrawString(item.FooterText, this._FooterFont, _TxtBrush, _RenderBounds, _SFormat);
						_BgColor.Dispose();
						_TxtBrush.Dispose();
						_SFormat.Dispose();
						return _ItemFooterHeightDynamic;
					}
				/// <summary>
				/// Draws a row's header band above its cells. A stationary header is fixed at the
				/// left edge whatever the horizontal scroll, while a moving one follows column 0. A
				/// header image (by key, then by index) is drawn 2 px from the left, centered
				/// vertically, and the text starts 4 px after the image's width. A non-selected row
				/// uses HeaderBackgroundColorOverwrite as its fill when that value is set.
				/// </summary>
				private void RenderTextHeader(Graphics dc, int itemTop, StrataListViewItem item)
					{
						Rectangle _RenderBounds;
						StringFormat _SFormat;
						Brush _BgColor = new SolidBrush(Color.FromArgb(this._RowSelectionOpacity, this._ap.ToolstripDropDownOverGradientEnd));
						Brush _TxtBrush;
						int _TotalWidth = this.TotalWidthOfAllColumns + (this._Columns[0].Bounds.Left) - (this._ShowBorder ? 1 : 0);
						Image _ImgToRender = null;
						_TxtBrush = item.Selected && this._RowSelectionOpacity > 50 ? new SolidBrush(this._ap.ToolstripDropDownTextOver) : new SolidBrush(item.HeaderTextColor);
						if (this._ItemHeaderIsStationary)
							{
								_RenderBounds = new Rectangle(this._ShowBorder ? 1 : 0, itemTop, _TotalWidth, this._ItemHeaderHeight);
							}
						else
							{
								_RenderBounds = new Rectangle(this._Columns[0].Bounds.Left, itemTop, this.TotalWidthOfAllColumns, this._ItemHeaderHeight);
							}
						_SFormat = new StringFormat(StringFormatFlags.NoWrap);
						_SFormat.Alignment = StringAlignment.Near;
						_SFormat.LineAlignment = StringAlignment.Center;
						_SFormat.Trimming = StringTrimming.EllipsisWord;
						if (this._SmallImageList != null)
							{
								if ((item.HeaderImageIndex >= 0) || (!String.IsNullOrEmpty(item.HeaderImageKey)))
									{
										if (!String.IsNullOrEmpty(item.HeaderImageKey) && this._SmallImageList.Images.ContainsKey(item.HeaderImageKey))
											_ImgToRender = this._SmallImageList.Images[item.HeaderImageKey];
										if (_ImgToRender == null && item.HeaderImageIndex >= 0 && this._SmallImageList.Images.Count - 1 >= item.HeaderImageIndex)
											_ImgToRender = this._SmallImageList.Images[item.HeaderImageIndex];
									}
							}
						if (item.Selected)
							{
								dc.FillRectangle(_BgColor, _RenderBounds);
							}
						else if (!item.Selected)
							{
								if (item.HeaderBackgroundColorOverwrite.HasValue)
									{
										SolidBrush _Bg = new SolidBrush(item.HeaderBackgroundColorOverwrite.Value);
										dc.FillRectangle(_Bg, _RenderBounds);
										_Bg.Dispose();
									}
							}
						Rectangle _TxtDisplayArea;
						if (_ImgToRender != null)
							{
								_TxtDisplayArea = new Rectangle(_RenderBounds.Left + _ImgToRender.Width + 4, _RenderBounds.Top, _RenderBounds.Width - (_ImgToRender.Width + 4), _RenderBounds.Height);
							}
						else
							{
								_TxtDisplayArea = _RenderBounds;
							}
						if (_ImgToRender != null)
							{
								dc.DrawImage(StrataRenderingBasics.DitherOrGrayScaleImage(_ImgToRender, item.RenderImagesAsDithered, item.RenderImagesAsGrayScale), 2 + _RenderBounds.Left, _RenderBounds.Top + (_RenderBounds.Height - _ImgToRender.Height) / 2, _ImgToRender.Width, _ImgToRender.Height);
							}
						dc.DrawString(item.HeaderText, this._HeaderFont, _TxtBrush, _TxtDisplayArea, _SFormat);
						_BgColor.Dispose();
						_TxtBrush.Dispose();
						_SFormat.Dispose();
					}
				/// <summary>
				/// Paints every row in order, moving a running y value (_Top) from the top of the
				/// render area minus the scroll value. Bounds are rebuilt and the stored check box
				/// and link rectangles cleared first, so only rows drawn in this pass can be
				/// hit-tested. With grouping, the outer loop visits groups in collection order,
				/// skips groups no row uses, draws each header and then only that group's rows.
				/// Without grouping, one pass draws all rows.
				/// </summary>
				private void RenderTextItems(Graphics dc)
					{
						Rectangle _ColumnItemArea;
						int _Top = this.RenderArea.Top - this._VScroll.Value;
						GraphicsState _gState = dc.Save();
						bool _IsFirst = true;
						// The visibility test uses the render area extended by two row heights
						// below, so a row cut off at the bottom edge is still drawn and then
						// clipped.
						Rectangle _RenderBounds = new Rectangle(this.RenderArea.Left, this.RenderArea.Top, this.RenderArea.Width, this.RenderArea.Height + (this._ItemHeight * 2));
						StrataListViewGroup _ListItemGroup = this._Groups.DefaultGroup;
						int _GridLinePosition = 0;
						dc.SetClip(this.RenderArea);
						this.UpdateItemBounds();
						this._Items.ClearAllEmbeddedItemBounds();
						if (this._ShowNoListItemsMessage && this._Items.Count == 0)
							{
								Brush _Txt = new SolidBrush(this._NoListItemsMessageColor);
								StringFormat _Format = new StringFormat();
								_Format.Alignment = StringAlignment.Near;
								_Format.LineAlignment = StringAlignment.Near;
								_Format.Trimming = StringTrimming.EllipsisWord;
								dc.DrawString(this._NoListItemsMessage, this._TextFont, _Txt, this.RenderArea, _Format);
								_Format.Dispose();
								_Txt.Dispose();
							}
						this._Groups.ResetRenderedFlags();
						foreach (StrataListViewGroup group in this._Groups)
							{
								Rectangle _ItemAreaGroup;
								if (this._Items.IsGrouped && this._ShowGroups)
									{
										if (!this._Items.IsGroupInUse(group))
											continue;
										_ItemAreaGroup = new Rectangle(group.Bounds.Left, _Top, group.Bounds.Width - 2, this._GroupHeight);
										this.RenderGroupItem(dc, _ItemAreaGroup, group);
										_IsFirst = true;
										_Top += this._GroupHeight;
									}
								foreach (StrataListViewItem item in this._Items)
									{
										if (!this._ShowGroups || !this._Items.IsGrouped || item.Group == group)
											{
												if (!this._ShowGroups || !this._Items.IsGrouped || !item.Group.IsCollapsed)
													{
														if (item.IsVisibile)
															{
																// A row is skipped when neither its top-left nor its
																// bottom-left point (1 px inside) lies in the
																// extended area. The y value still advances by its
																// full height: row height + extra height + header
																// height if it has header text + FooterHeight if it
																// has footer text. For example, 20 + 0 + 24 + 36 =
																// 80.
																if (!_RenderBounds.Contains(new Point(item.Bounds.Left + 1, item.Bounds.Top + 1)) && !_RenderBounds.Contains(new Point(item.Bounds.Left + 1, item.Bounds.Bottom -1)))
																	{
																		_Top += this._ItemHeight + item.AdditionalItemHeight + (!String.IsNullOrEmpty(item.HeaderText) ? this._ItemHeaderHeight : 0) + (!String.IsNullOrEmpty(item.FooterText) ? item.FooterHeight : 0);
																		continue;
																	}
																// The grid line y is taken before the row header, so
																// the line separates whole rows. It is drawn after
																// the cells so that no fill covers it, and it is
																// never drawn above the first row after a group
																// header.
																if (this._GridLineHorizontal && !_IsFirst)
																	{
																		_GridLinePosition = _Top;
																	}
																if (!String.IsNullOrEmpty(item.HeaderText))
																	{
																		this.RenderTextHeader(dc, _Top, item);
																		_Top += this._ItemHeaderHeight;
																	}
																foreach (StrataListViewColumn column in this._Columns)
																	{
																		_ColumnItemArea = new Rectangle(column.Bounds.Left + 2, _Top, column.Bounds.Width - 4, this._ItemHeight + item.AdditionalItemHeight);
																		if (column.Index == 0)
																			{
																				this.RenderTextColumn(dc, _ColumnItemArea, item);
																			}
																		else
																			{
																				// Cells for columns past 0 are found by matching
																				// each sub-item's Column. A column with no matching
																				// sub-item stays empty.
																				foreach (StrataListViewSubItem subItem in item.SubItems)
																					{
																						if (subItem.Column == column)
																							{
																								this.RenderTextColumn(dc, _ColumnItemArea, subItem);
																							}
																					}
																			}
																	}

																// Handle Gridline rendering at the end of the item rendering
																if (this._GridLineHorizontal && !_IsFirst)
																	{
																		this.RenderGridLineHorizontal(dc, _GridLinePosition);
																	}
																_IsFirst = false;
																_Top += (this._ItemHeight + item.AdditionalItemHeight);
																if (!String.IsNullOrEmpty(item.FooterText))
																	{
																		_Top += this.RenderTextFooter(dc, _Top, item);
																	}
															}
													}
											}
									}
								// Without grouping, or with groups hidden, the first pass of the
								// outer loop has already drawn every row, so the loop stops there.
								if (!this._Items.IsGrouped)
									break;
								if (!this._ShowGroups)
									break;
							}
						dc.Restore(_gState);
					}
				private void ResetAllLinkItemsToNormalStates(StrataListViewItemBase[] links)
					{
						foreach (StrataListViewItemBase item in links)
							{
								item.MouseStatus = StrataElementStatus.Normal;
							}
					}
				/// <summary>
				/// Clears every row through ResetSelected, then raises SelectedItemChanged once,
				/// subject to the selection delay.
				/// </summary>
				private void SelectNone()
					{
						foreach (StrataListViewItem item in this._Items)
							{
								item.ResetSelected();
							}
						this.Invalidate();
						this.OnSelectedItemChanged();
					}
				/// <summary>
				/// Copies the user-set colors and gradient into the Draw* fields.
				/// SetThemeProperties calls it first on every paint and then may override these
				/// fields.
				/// </summary>
				private void SetDrawingProperties()
					{
						this._DrawBackgroundColorBegin = this._BackgroundColorBegin;
						this._DrawBackgroundColorEnd = this._BackgroundColorEnd;
						this._DrawBorderColor = this._BorderColor;
						this._DrawBackgroundGradientDirection = this._BackgroundGradientDirection;
					}
				/// <summary>
				/// Marshals to the UI thread when needed, because it changes child controls. The
				/// vertical bar is sized first since the horizontal range depends on whether the
				/// vertical bar is visible. The horizontal call comes first in the expression, so
				/// it always runs. The bars are repositioned and the control repainted only when a
				/// bar's visibility changed.
				/// </summary>
				private void SetScrollValues()
					{
						if (this.InvokeRequired)
							{
								this.Invoke(new NoParmsDelegate(SetScrollValues));
								return;
							}
						bool _RepositionScroll = this.SetScrollValues_Vertical();
						_RepositionScroll = this.SetScrollValues_Horizontal() || _RepositionScroll;
						if (_RepositionScroll)
							{
								this.PositionScrollBar();
								this.Invalidate();
							}
					}
				/// <summary>
				/// The range is total column width minus header width minus the vertical bar width
				/// when that bar is visible, plus three row heights. For example, 700 - 400 - 17 =
				/// 283 gives Maximum 343. With LargeChange 20 the user can reach 343 - 20 + 1 = 324
				/// px. When the columns fit, the bar is hidden and the columns move back to x 0.
				/// The return value is true only when the visibility changed.
				/// </summary>
				private bool SetScrollValues_Horizontal()
					{
						bool _HorizontalScrollInUse = false;
						this._Columns.UpdateColumnBounds();
						int _TotalWidthOfAllColumns = this.TotalWidthOfAllColumns;
						int _ComputedMaximum = this.TotalWidthOfAllColumns - this.ColumnArea.Width;
						if (this._VScroll.Visible)
							{
								_ComputedMaximum -= this._VScroll.Width;
							}
						this._HScroll.SmallChange = this._ItemHeight;
						this._HScroll.LargeChange = this._ItemHeight;
						if (_TotalWidthOfAllColumns <= this.ColumnArea.Width - (this._VScroll.Visible ? this._VScroll.Width : 0))
							{
								if (this._HScroll.Visible)
									{
										this._Columns.StartingLeft = 0;
										this._HScroll.Visible = false;
										_HorizontalScrollInUse = true;
									}
							}
						else
							{
								// A value past the new end is pulled back first, and only when the
								// new end lies within the bar's current range.
								if (this._HScroll.Value > _ComputedMaximum && _ComputedMaximum >= this._HScroll.Minimum && _ComputedMaximum <= this._HScroll.Maximum)
									this._HScroll.Value = _ComputedMaximum;
								this._HScroll.Maximum = _ComputedMaximum + (this._ItemHeight * 3);
								if (!this._HScroll.Visible)
									{
										this._Columns.StartingLeft = -this._HScroll.Value;
										this._HScroll.Visible = true;
										_HorizontalScrollInUse = true;
									}
							}
						return _HorizontalScrollInUse;
					}
				/// <summary>
				/// Rebuilds bounds, then sizes the vertical bar. LargeChange is the number of whole
				/// rows that fit, in pixels: a 157 px area with 20 px rows gives 140. When the
				/// content fits, the bar is hidden and the scroll goes back to 0. Otherwise Maximum
				/// = total height + header height + area height / 4 - row height. For example, 600
				/// + 24 + 39 - 20 = 643, so the user can reach 643 - 140 + 1 = 504.
				/// </summary>
				private bool SetScrollValues_Vertical()
					{
						bool _VertScrollChanged = false;
						this.UpdateItemBounds();
						int _TotalHeightOfAllItems = this.TotalHeightOfAllListItems;
						int _RenderAreaHeight = this.RenderArea.Height;
						int _ComputedMaximum = _TotalHeightOfAllItems;
						int _ItemsPerView = this._ItemHeight * (int)Math.Floor((double)(this.RenderArea.Height / this._ItemHeight));
						this._VScroll.SmallChange = this._ItemHeight;
						this._VScroll.LargeChange = _ItemsPerView > 0 ? _ItemsPerView : this._ItemHeight;
						if (_TotalHeightOfAllItems - _RenderAreaHeight <= 0)
							{
								if (this._VScroll.Visible)
									{
										this._VScroll.Visible = false;
										_VertScrollChanged = true;
										if (this._VScroll.Minimum >= 0)
											{
												this._VScroll.Value = 0;
											}
									}
							}
						else
							{
								_ComputedMaximum += this._ShowHeader ? this._ColumnHeight : 0;
								_ComputedMaximum += (int)Math.Ceiling((double)(this.RenderArea.Height / 4));
								if (this._VScroll.Value > _ComputedMaximum)
									{
										this._VScroll.Value = Math.Max(0, _ComputedMaximum);
									}
								this._VScroll.Maximum = _ComputedMaximum - this._ItemHeight;
								if (!this._VScroll.Visible)
									{
										this._VScroll.Visible = true;
										_VertScrollChanged = true;
									}
							}
						return _VertScrollChanged;
					}
				/// <summary>
				/// With theme support on and any theme other than the ApplicationThemeName value
				/// tested here, the background becomes white to white smoke and the border takes
				/// the theme color, so BackgroundColorBegin, BackgroundColorEnd and BorderColor
				/// have no visible effect. With Full support the gradient direction is also forced
				/// to forward diagonal.
				/// </summary>
				private void SetThemeProperties()
					{
						this.SetDrawingProperties();
						if (this._ThemeSupport == ApplicationThemeSupport.None ||
								ApplicationTheme.Theme == ApplicationThemeName.Office2007Black)
							{
								return;
							}
						this._DrawBackgroundColorBegin = Color.White;
						this._DrawBackgroundColorEnd = Color.WhiteSmoke;
						this._DrawBorderColor = this._ap.BorderColor;
						if (this._ThemeSupport == ApplicationThemeSupport.Full)
							{
								this._DrawBackgroundGradientDirection = LinearGradientMode.ForwardDiagonal;
							}
					}
				/// <summary>
				/// Lays out all items from the top of the render area minus the vertical scroll
				/// value, so item bounds are in client coordinates at the current scroll position
				/// and can be compared with mouse locations directly. Any nested call made while
				/// the layout runs returns at once because of the guard flag.
				/// </summary>
				private void UpdateItemBounds()
					{
						if (this._IsInUpdateBounds)
							return;
						this._IsInUpdateBounds = true;
						this._Items.UpdateAllItemBounds(
							this.RenderArea.Top - this._VScroll.Value,
							this._ItemHeight,
							this.RenderArea.Width,
							this._ItemHeaderHeight,
							this._FooterFont,
							this.FooterAreaWidth,
							this._AutoSizeFooterText,
							this._ItemFooterHeight,
							this._GroupHeight,
							this._Groups,
							this._ShowGroups);
						this._IsInUpdateBounds = false;
					}
				/// <summary>
				/// Font fields are disposed here, including fonts assigned through the font
				/// properties, so a font passed to this control must not also be shared with
				/// another control. Errors during handler removal are ignored so that disposal
				/// always reaches base.Dispose.
				/// </summary>
				protected override void Dispose(bool disposing)
					{
						if (disposing)
							{
								try
									{
										this.RemoveHandlers();
									}
								catch (Exception)
									{}
								this._ColumnFont.Dispose();
								this._TextFont.Dispose();
								this._FooterFont.Dispose();
								this._GroupFont.Dispose();
								this._HeaderFont.Dispose();
								this._CustomFonts.Clear();
								this._CustomFonts = null;
							}
						base.Dispose(disposing);
					}
				protected virtual void OnColumnClicked(ListColumnClickedEventArgs e)
					{
						if (this.ColumnClicked != null)
							{
								this.ColumnClicked(this, e);
							}
					}
				/// <summary>
				/// Subscribes to theme changes only if a theme exists when the control is created.
				/// Without one the control keeps its fallback theme and never subscribes.
				/// </summary>
				protected override void OnCreateControl()
					{
						base.OnCreateControl();
						if (ApplicationTheme.ThemeProperties != null)
							{
								ApplicationTheme.ApplicationThemeChanged += new EventHandler(this.ApplicationTheme_ApplicationThemeChanged);
								this._ap = ApplicationTheme.ThemeProperties;
							}
					}
				/// <summary>
				/// Runs the relayout that EndUpdate deferred because it was called before the
				/// handle existed.
				/// </summary>
				protected override void OnHandleCreated(System.EventArgs e)
					{
						base.OnHandleCreated(e);
						if (this._UpdateOnHandleCreation)
							{
								this.UpdateItemBounds();
								this.SetScrollValues();
								this.Invalidate();
							}
					}
				/// <summary>
				/// Sets the group collection's loaded flag only at run time. In the designer it
				/// stays false.
				/// </summary>
				protected override void OnLoad(System.EventArgs e)
					{
						base.OnLoad(e);
						if (!DesignMode)
							this._Groups.IsLoaded = true;
					}
				/// <summary>
				/// Tracks the modifier keys for the selection rules, and moves the selection with the
				/// arrow keys. The flags are updated only by key events, so they reflect the keyboard
				/// only while this control has focus.
				/// </summary>
				protected override void OnKeyDown(KeyEventArgs e)
					{
						base.OnKeyDown(e);
						this._IsCtrlDown = e.Control;
						this._IsShiftDown = e.Shift;
						this.ManageKeystroke(e);
					}
				/// <summary>
				/// Releasing any key clears both modifier flags, even if Ctrl or Shift is still
				/// held down.
				/// </summary>
				protected override void OnKeyUp(KeyEventArgs e)
					{
						base.OnKeyUp(e);
						this._IsCtrlDown = false;
						this._IsShiftDown = false;
					}
				/// <summary>
				/// The check, radio and link raisers send only the event arguments, with no sender,
				/// which matches their delegate types.
				/// </summary>
				protected virtual void OnListItemCheckedChanged(StrataListViewItemBase item, StrataCheckedListItemType itemType)
					{
						if (this.ListItemCheckedChanged != null)
							{
								this.ListItemCheckedChanged(new ListItemCheckedEventArgs(item, itemType));
							}
					}
				protected virtual void OnListItemLinkClicked(StrataListViewItemBase item, StrataCheckedListItemType itemType)
					{
						if (this.ListItemLinkClicked != null)
							{
								this.ListItemLinkClicked(new ListItemLinkClickedEventArgs(item, itemType));
							}
					}
				protected virtual void OnListItemRadioChanged(StrataListViewItemBase item, StrataCheckedListItemType itemType)
					{
						if (this.ListItemRadioChanged != null)
							{
								this.ListItemRadioChanged(new ListItemCheckedEventArgs(item, itemType));
							}
					}
				/// <summary>
				/// Windows Forms raises MouseDoubleClick before the second MouseUp. A double-click
				/// on a row sets _IsMouseUpHandled, so ManageMouseUp skips that release instead of
				/// toggling the row or clearing the selection. A double-click on a column edge
				/// auto-fits the column.
				/// </summary>
				protected override void OnMouseDoubleClick(MouseEventArgs e)
					{
						base.OnMouseDoubleClick(e);
						this.ManageMouseDoubleClick_ColumnsResize(e);
						foreach (StrataListViewItem item in this._Items)
							{
								if (item.Bounds.Contains(e.Location))
									{
										this._IsMouseUpHandled = true;
										return;
									}
							}
					}
				protected override void OnMouseDown(MouseEventArgs e)
					{
						base.OnMouseDown(e);
						this.ManageMouseDown(e);
					}
				protected override void OnMouseEnter(System.EventArgs e)
					{
						base.OnMouseEnter(e);
						if (this._ForceFocusOnMouseEnter)
							this.Focus();
					}
				/// <summary>
				/// Leaving the control clears column hover and resets all group button states and
				/// the cursor, so no element stays highlighted. Only the header strip is
				/// invalidated here.
				/// </summary>
				protected override void OnMouseLeave(System.EventArgs e)
					{
						bool _InvalidationRequired = false;
						base.OnMouseLeave(e);
						foreach (StrataListViewColumn column in this._Columns)
							{
								if (column.State == StrataElementStatus.Hover)
									{
										column.State = StrataElementStatus.Normal;
										_InvalidationRequired = true;
									}
							}
						this._Groups.ResetAllButtonStates();
						this.Cursor = Cursors.Arrow;
						if (_InvalidationRequired)
							this.Invalidate(StrataRenderingBasics.CreateInvalidationRegion(this.ColumnArea));
					}
				protected override void OnMouseMove(MouseEventArgs e)
					{
						base.OnMouseMove(e);
						this.ManageMouseMove(e);
					}
				/// <summary>
				/// The list handles the release before the base raises MouseUp, so MouseUp
				/// subscribers already see the new selection and check states.
				/// </summary>
				protected override void OnMouseUp(MouseEventArgs e)
					{
						this.ManageMouseUp(e);
						base.OnMouseUp(e);
					}
				/// <summary>
				/// Works only while the vertical bar is visible and the list has focus. It scrolls
				/// by the raw wheel delta in pixels (one 120 notch moves 120 px) and clamps the
				/// value between 0 and Maximum - LargeChange. For example, 643 - 140 = 503.
				/// </summary>
				protected override void OnMouseWheel(MouseEventArgs e)
					{
						if (!this._VScroll.Visible || !this.Focused)
							{
								return;
							}
						int _NewValue = this._VScroll.Value - e.Delta * 1;
						if (_NewValue < 0)
							{
								_NewValue = 0;
							}
						if (_NewValue > this._VScroll.Maximum - this._VScroll.LargeChange)
							{
								_NewValue = this._VScroll.Maximum - this._VScroll.LargeChange;
							}
						this._VScroll.Value = _NewValue;
						this.Invalidate();
					}
				/// <summary>
				/// Left empty because OnStrataPaint fills the whole client area itself. Skipping
				/// the default erase avoids drawing the background twice.
				/// </summary>
				protected override void OnPaintBackground(PaintEventArgs e)
					{
					}
				/// <summary>
				/// After a resize the row layout and scroll ranges change with the new area, and
				/// the bars are repositioned even when their visibility stayed the same.
				/// </summary>
				protected override void OnResize(System.EventArgs e)
					{
						base.OnResize(e);
						this.UpdateItemBounds();
						this.SetScrollValues();
						this.PositionScrollBar();
					}
				/// <summary>
				/// With SelectionDelay on, the event is deferred to a timer. The row is repainted
				/// at once, and subscribers are notified after SelectionDelayTimeout milliseconds.
				/// </summary>
				protected virtual void OnSelectedItemChanged()
					{
						if (this._SelectionDelay)
							{
								this.CreateSelectionDelayThread();
								return;
							}
						if (this.SelectedItemChanged != null)
							{
								this.SelectedItemChanged(this, System.EventArgs.Empty);
							}
					}
				/// <summary>
				/// Runs on a thread-pool thread when the selection delay timer fires. The timer is
				/// first set to never fire again, so a single delay raises SelectedItemChanged only
				/// once. The call then moves to the UI thread when needed, and the timer is
				/// disposed, and cleared from the field unless a newer one stands there.
				/// </summary>
				private void OnSelectedItemChangedThreaded(object state)
					{
						// Locks on the timer instance that fired this callback, which is its
						// state, so each timer is disposed exactly once even when a later
						// selection has already put a new timer in the field.
						System.Threading.Timer _Timer = (System.Threading.Timer)state;
						lock (_Timer)
							{
								_Timer.Change(System.Threading.Timeout.Infinite, System.Threading.Timeout.Infinite);
								if (this.InvokeRequired)
									{
										// Invoke waits until the UI thread has run the handlers,
										// so the timer is disposed only after they return.
										this.Invoke(new ThreadedSelectionCallback(this.OnSelectedItemChangedThreadedInvoked), new object[] { state });
									}
								else
									{
										if (this.SelectedItemChanged != null)
											{
												this.SelectedItemChanged(this, System.EventArgs.Empty);
											}
									}
								_Timer.Dispose();
								System.Threading.Interlocked.CompareExchange(ref this._SelectionDelayThread, null, _Timer);
							}
					}
				private void OnSelectedItemChangedThreadedInvoked(object state)
					{
						/* Invoked if required to on the main thread */
						if (this.SelectedItemChanged != null)
							{
								this.SelectedItemChanged(this, System.EventArgs.Empty);
							}
					}
				/// <summary>
				/// The first time the control becomes visible, bounds and scroll ranges are
				/// computed with its real size. Later visibility changes do nothing here.
				/// </summary>
				protected override void OnVisibleChanged(System.EventArgs e)
					{
						base.OnVisibleChanged(e);
						if (this.Visible && !this._OnVisibleChangeHandled)
							{
								this.UpdateItemBounds();
								this.SetScrollValues();
								this.Invalidate();
								this._OnVisibleChangeHandled = true;
							}
					}
				/// <summary>
				/// Painting is skipped during BeginUpdate and at zero width or height, where
				/// LinearGradientBrush would reject the empty rectangle. The order is fixed: theme
				/// colors, then background, then header, then rows, so the rows draw over the
				/// background inside their own clip.
				/// </summary>
				protected override void OnStrataPaint(PaintEventArgs e)
					{
						if (this._IsInUpdate)
							return;
						if (this.Height <= 0 || this.Width <= 0)
							{
								return;
							}
						this.SetThemeProperties();
						e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit;
						this.RenderBackground(e.Graphics);
						this.RenderHeader(e.Graphics);
						this.RenderTextItems(e.Graphics);
						GC.Collect();
					}
				/// <summary>
				/// Sets a plain flag with no nesting count, so a single EndUpdate ends any number
				/// of BeginUpdate calls.
				/// </summary>
				public void BeginUpdate()
					{
						this._IsInUpdate = true;
					}
				/// <summary>
				/// A group not in the collection is ignored.
				/// </summary>
				public void CollapseGroup(StrataListViewGroup group)
					{
						int _GroupIndex = this._Groups.IndexOf(group);
						if (_GroupIndex < 0)
							{
								return;
							}
						this.CollapseGroup(_GroupIndex);
					}
				/// <summary>
				/// Does nothing when collapsing is disabled or the index is past the last group.
				/// The relayout and scroll update happen right away.
				/// </summary>
				public void CollapseGroup(int index)
					{
						if (this._GroupCollapseSupport == StrataListGroupCollapseType.None)
							{
								return;
							}
						if (this._Groups.Count - 1 >= index)
							{
								this._Groups[index].IsCollapsed = true;
								this.UpdateItemBounds();
								this.SetScrollValues();
								this.Invalidate();
							}
					}
				public void CollapseGroups()
					{
						this.CollapseGroups(false);
					}
				/// <summary>
				/// Collapses every group, then optionally sets the scroll to Maximum minus the
				/// render area height. An out-of-range value thrown by the scroll bar is ignored
				/// and leaves the scroll where it was.
				/// </summary>
				public void CollapseGroups(bool scrollToBottomAfterCollapse)
					{
						if (this._GroupCollapseSupport == StrataListGroupCollapseType.None)
							{
								return;
							}
						foreach (StrataListViewGroup group in this._Groups)
							{
								group.IsCollapsed = true;
							}
						this.UpdateItemBounds();
						this.SetScrollValues();
						if (scrollToBottomAfterCollapse)
							{
								try
									{
										if (this._VScroll.Visible)
											this._VScroll.Value = this._VScroll.Maximum - this.RenderArea.Height;
									}
								catch
									{}
							}
						this.Invalidate();
					}
				/// <summary>
				/// Sorts the items and ends update mode. Without a handle, the relayout is deferred
				/// to OnHandleCreated. Otherwise both scroll bars go back to their minimum before
				/// the layout is rebuilt, so EndUpdate always shows the top-left of the list.
				/// </summary>
				public void EndUpdate()
					{
						this.Items.Sort();
						this._IsInUpdate = false;
						if (!IsHandleCreated)
							{
								this._UpdateOnHandleCreation = true;
								return;
							}
						this.UpdateItemBounds();
						this._VScroll.Value = this._VScroll.Minimum;
						this._HScroll.Value = this._HScroll.Minimum;
						this.SetScrollValues();
						this.Invalidate();
					}
				/// <summary>
				/// Scrolls only when the row, shrunk by 1 px on each side, is not fully inside the
				/// render area. The row's top is then placed two row heights below the top of the
				/// area. For example, scroll 0, row top 400, area top 25, row height 20: 400 - 25 -
				/// 40 = 335. The result is then clamped to Maximum - area height, to Minimum and to
				/// Maximum.
				/// </summary>
				public void EnsureVisible(StrataListViewItem item)
					{
						this.UpdateItemBounds();
						Rectangle _ItemBounds = new Rectangle(item.Bounds.Left + 1, item.Bounds.Top + 1, item.Bounds.Width - 2, item.Bounds.Height - 2);
						int _ComputedScrollValue = 0;
						if (!this.RenderArea.Contains(_ItemBounds))
							{
								_ComputedScrollValue = this._VScroll.Value + item.Bounds.Top - this.RenderArea.Top - (this._ItemHeight * 2);
								if (_ComputedScrollValue > this._VScroll.Maximum - RenderArea.Height)
									_ComputedScrollValue = this._VScroll.Maximum - RenderArea.Height;
								if (_ComputedScrollValue < _VScroll.Minimum)
									_ComputedScrollValue = _VScroll.Minimum;
								if (_ComputedScrollValue > _VScroll.Maximum)
									_ComputedScrollValue = _VScroll.Maximum;
								this._VScroll.Value = _ComputedScrollValue;
							}
						this.Invalidate();
					}
				public void ExpandGroups()
					{
						if (this._GroupCollapseSupport == StrataListGroupCollapseType.None)
							{
								return;
							}
						foreach (StrataListViewGroup group in this._Groups)
							{
								group.IsCollapsed = false;
							}
						this.UpdateItemBounds();
						this.SetScrollValues();
						this.Invalidate();
					}
				public void ExpandGroup(StrataListViewGroup group)
					{
						int _GroupIndex = this._Groups.IndexOf(group);
						if (_GroupIndex < 0)
							{
								return;
							}
						this.ExpandGroup(_GroupIndex);
					}
				public void ExpandGroup(int index)
					{
						if (this._GroupCollapseSupport == StrataListGroupCollapseType.None)
							{
								return;
							}
						if (this._Groups.Count - 1 >= index)
							{
								this._Groups[index].IsCollapsed = false;
								this.UpdateItemBounds();
								this.SetScrollValues();
								this.Invalidate();
							}
					}
				/// <summary>
				/// Returns rows whose checked state in the given column is anything other than
				/// Unchecked. Column 0 reads the row itself and column k reads SubItems[k - 1], so
				/// every row needs at least k sub-items.
				/// </summary>
				public StrataListViewItem[] GetCheckedItems(int columnIndex)
					{
						List<StrataListViewItem> _CheckedItems = new List<StrataListViewItem>();
						foreach (StrataListViewItem item in this._Items)
							{
								if (columnIndex == 0)
									{
										if (item.CheckedState != StrataCheckedState.Unchecked)
											{
												_CheckedItems.Add(item);
											}
									}
								else
									{
										if (item.SubItems[columnIndex - 1].CheckedState != StrataCheckedState.Unchecked)
											{
												_CheckedItems.Add(item);
											}
									}
							}
						return _CheckedItems.ToArray();
					}
				/// <summary>
				/// Scans rows in order and stops at the first row with no radio support in that
				/// column. It returns the first checked row found before that point, or null.
				/// </summary>
				public StrataListViewItem GetActiveRadioItem(int columnIndex)
					{
						List<StrataListViewItem> _CheckedItems = new List<StrataListViewItem>();
						foreach (StrataListViewItem item in this._Items)
							{
								if (columnIndex == 0)
									{
										if (item.RadioSupport == StrataRadioSupportType.None)
											break;
									}
								else
									{
										if (item.SubItems[columnIndex - 1].RadioSupport == StrataRadioSupportType.None)
											break;
									}
								if (columnIndex == 0)
									{
										if (item.RadioState == StrataRadioState.Checked)
											{
												_CheckedItems.Add(item);
											}
									}
								else
									{
										if (item.SubItems[columnIndex - 1].RadioState == StrataRadioState.Checked)
											{
												_CheckedItems.Add(item);
											}
									}
							}
						return _CheckedItems.Count > 0 ? _CheckedItems[0] : null;
					}
				/// <summary>
				/// Sets the scroll to Maximum minus the render area height. A value the scroll bar
				/// rejects is ignored.
				/// </summary>
				public void ScrollToBottom()
					{
						try
							{
								if (this._VScroll.Visible)
									{
										this._VScroll.Value = this._VScroll.Maximum - this.RenderArea.Height;
										this.Invalidate();
									}
							}
						catch
							{}
					}
				public void ScrollToTop()
					{
						try
							{
								this._VScroll.Value = 0;
								this.Invalidate();
							}
						catch
							{}
					}
				/// <summary>
				/// Looks the group up by its text through the collection's string indexer, then
				/// relayouts at once.
				/// </summary>
				public void SetGroupCollapseState(string groupText, bool collapsed)
					{
						if (this._GroupCollapseSupport == StrataListGroupCollapseType.None)
							{
								return;
							}
						this._Groups[groupText].IsCollapsed = collapsed;
						this.UpdateItemBounds();
						this.SetScrollValues();
						this.Invalidate();
					}
				/// <summary>
				/// Repositions the bars first so the new width is used by RenderArea when the
				/// scroll ranges and bounds are recomputed.
				/// </summary>
				public void SetScrollBarWidth(int verticalScrollWidth)
					{
						this._VScroll.Width = verticalScrollWidth;
						this.PositionScrollBar();
						this.SetScrollValues();
						this.UpdateItemBounds();
					}
				/// <summary>
				/// Both are null until a sort happens through a header click or Sort.
				/// </summary>
				public int? SortedColumn { get; private set; }
				public StrataSortDirection? SortedDirection { get; private set; }
				/// <summary>
				/// Makes every row visible again and relayouts. Scroll ranges are left as they
				/// were.
				/// </summary>
				public void ClearSearch()
					{
						foreach (StrataListViewItem item in this._Items)
							{
								item.IsVisibile = true;
							}
						this.UpdateItemBounds();
						this.Invalidate();
					}
				/// <summary>
				/// Case-insensitive substring match using ToLower on both sides. Column 0 matches
				/// the row text and column k matches SubItems[k - 1] when that sub-item exists. A
				/// row without it is hidden, and an empty search text shows every row, because
				/// every string contains the empty string.
				/// </summary>
				public void Search(int columnIndexToSearch, string searchText)
					{
						foreach (StrataListViewItem item in this._Items)
							{
								if (columnIndexToSearch == 0 && item.Text.ToLower().Contains(searchText.ToLower()))
									{
										item.IsVisibile = true;
									}
								else if (columnIndexToSearch > 0 && item.SubItems.Count - 1 >= columnIndexToSearch - 1 && item.SubItems[columnIndexToSearch - 1].Text.ToLower().Contains(searchText.ToLower()))
									{
										item.IsVisibile = true;
									}
								else
									{
										item.IsVisibile = false;
									}
							}
						this.UpdateItemBounds();
						this.Invalidate();
					}
				/// <summary>
				/// Sorts by the given column and direction and records both. Unlike a header click,
				/// this does not change the columns' active sort state, so the sort arrow may stay
				/// on another column.
				/// </summary>
				public void Sort(int columnIndex, StrataSortDirection direction)
					{
						this.SortedColumn = columnIndex;
						this.SortedDirection = direction;
						this._Items.Sort(this._Columns[columnIndex], direction);
						this.UpdateItemBounds();
						this.Invalidate();
					}
				/// <summary>
				/// Lowers the selection fill alpha by 50 (floored at 0) in cells and footers, while
				/// row headers keep the full alpha, so the header and body of a selected row
				/// differ.
				/// </summary>
				[Category(LV_APPEAR)]
				[Description("When True, the header and body of an item will show distinct back color differences.  This is just a visual element to have a more distinct break between the groups.")]
				[DefaultValue(false)]
				public bool ShowDistinctGroupingsOnSelection
					{
						get
							{
								return this._ShowDistinctGroupingsOnSelection;
							}
						set
							{
								if (this._ShowDistinctGroupingsOnSelection == value)
									return;
								this._ShowDistinctGroupingsOnSelection = value;
								this.Invalidate();
							}
					}
				[Category(LV_EMBEDDED)]
				[Description("Determines if a radio group can be unchecked via the mouse while already checked.  When false, the only way a radio item becomes unchecked is when another radio button becomes checked.")]
				[DefaultValue(false)]
				public bool AllowCheckedRadioGroupToBeUncheckedByMouse
					{
						get
							{
								return this._AllowCheckedRadioGroupToBeUncheckedByMouse;
							}
						set
							{
								this._AllowCheckedRadioGroupToBeUncheckedByMouse = value;
							}
					}
				/// <summary>
				/// Read on press, move and double-click, so turning it off stops new resize drags
				/// and auto-fits but not a drag already in progress.
				/// </summary>
				[Category(LV_APPEAR)]
				[Description("Determines if the columns can be resized.")]
				[DefaultValue(true)]
				public bool AllowColumnResize
					{
						get
							{
								return this._AllowColumnResize;
							}
						set
							{
								if (this._AllowColumnResize == value)
									return;
								this._AllowColumnResize = value;
							}
					}
				[Category(LV_APPEAR)]
				[Description("Determines if the height of the footers will be auto-sized.")]
				[DefaultValue(true)]
				public bool AutoSizeFooterText
					{
						get
							{
								return this._AutoSizeFooterText;
							}
						set
							{
								if (this._AutoSizeFooterText == value)
									return;
								this._AutoSizeFooterText = value;
							}
					}
				[Category(LV_APPEAR)]
				[Description("The beginning background color of the control.")]
				public Color BackgroundColorBegin
					{
						get
							{
								return this._BackgroundColorBegin;
							}
						set
							{
								if (this._BackgroundColorBegin == value)
									return;
								this._BackgroundColorBegin = value;
								this.Invalidate();
							}
					}
				[Category(LV_APPEAR)]
				[Description("The ending background color of the control.")]
				public Color BackgroundColorEnd
					{
						get
							{
								return this._BackgroundColorEnd;
							}
						set
							{
								if (this._BackgroundColorEnd == value)
									return;
								this._BackgroundColorEnd = value;
								this.Invalidate();
							}
					}
				[Category(LV_APPEAR)]
				[Description("The gradient direction of the background.")]
				[DefaultValue(LinearGradientMode.ForwardDiagonal)]
				public LinearGradientMode BackgroundGradientDirection
					{
						get
							{
								return this._BackgroundGradientDirection;
							}
						set
							{
								if (this._BackgroundGradientDirection == value)
									return;
								this._BackgroundGradientDirection = value;
								this.Invalidate();
							}
					}
				[Category(LV_APPEAR)]
				[Description("The color of the border when rendered.")]
				public Color BorderColor
					{
						get
							{
								return this._BorderColor;
							}
						set
							{
								if (this._BorderColor == value)
									return;
								this._BorderColor = value;
								this.Invalidate();
							}
					}
				/// <summary>
				/// Spans the full control width from (0, 0) whether or not a border is shown, which
				/// is why RenderHeader clips it to the area inside the border.
				/// </summary>
				[Browsable(false)]
				public Rectangle ColumnArea
					{
						get
							{
								return new Rectangle(0, 0, this.Width, this._ColumnHeight);
							}
					}
				[Category(LV_BEHAVIOR)]
				[Description("The columns that will appear within the list.")]
				[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
				public StrataListViewColumnCollection Columns
					{
						get
							{
								return this._Columns;
							}
					}
				[Category(LV_BEHAVIOR)]
				[Description("Determines if the columns will be clickable.")]
				[DefaultValue(true)]
				public bool ColumnsClickable
					{
						get
							{
								return this._ColumnsClickable;
							}
						set
							{
								if (this._ColumnsClickable == value)
									return;
								this._ColumnsClickable = value;
							}
					}
				[Category(LV_FONTS)]
				[Description("The font that will be used with the columns.")]
				public Font ColumnFont
					{
						get
							{
								return this._ColumnFont;
							}
						set
							{
								if (this._ColumnFont == value)
									return;
								this._ColumnFont = value;
								this.Invalidate();
							}
					}
				/// <summary>
				/// Passed to the column collection so the column bounds use the new height. The
				/// scroll ranges are not recomputed here.
				/// </summary>
				[Category(LV_APPEAR)]
				[Description("The height of the columns.")]
				[DefaultValue(24)]
				public int ColumnHeight
					{
						get
							{
								return this._ColumnHeight;
							}
						set
							{
								if (this._ColumnHeight == value)
									return;
								this._ColumnHeight = value;
								this._Columns.ColumnHeight = this._ColumnHeight;
								this.Invalidate();
							}
					}
				[Category(LV_APPEAR)]
				[Description("This property allows a collection of fonts to be created for use when populating the list.  Each cell can have a unique font.  To do so, it can be assigned a key from within this collection which in turn will be used when rendering that cell.")]
				[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
				public StrataListViewFontItemCollection CustomFonts
					{
						get
							{
								return this._CustomFonts;
							}
					}
				[Category(LV_APPEAR)]
				[Description("Determines if horizontal grid lines will be rendered.")]
				[DefaultValue(false)]
				public bool GridLineHorizontal
					{
						get
							{
								return this._GridLineHorizontal;
							}
						set
							{
								if (this._GridLineHorizontal == value)
									return;
								this._GridLineHorizontal = value;
								this.Invalidate();
							}
					}
				/// <summary>
				/// Values outside 0 to 255 are ignored without an error, as are those of the other
				/// opacity setters.
				/// </summary>
				[Category(LV_APPEAR)]
				[Description("Determines the opacity of the grid lines.")]
				[DefaultValue(128)]
				public int GridLineOpacity
					{
						get
							{
								return this._GridLineOpacity;
							}
						set
							{
								if (this._GridLineOpacity == value)
									return;
								if (value < 0 || value > 255)
									return;
								this._GridLineOpacity = value;
								this.Invalidate();
							}
					}
				/// <summary>
				/// Width available to footers: total column width minus the start of the footer
				/// column minus 1. It falls back to 10 when there are no columns or the start index
				/// is outside them.
				/// </summary>
				[Browsable(false)]
				internal int FooterAreaWidth
					{
						get
							{
								int _ItemFooterWidth = 10;
								if (this._Columns.Count > 0 && this._StartFooterAtColumnIndex >= 0 && this._StartFooterAtColumnIndex <= this._Columns.Count - 1)
									{
										int _StartBounds = this._Columns.GetStartingLeft(this._StartFooterAtColumnIndex);
										_ItemFooterWidth = this.TotalWidthOfAllColumns - _StartBounds - 1;
									}
								return _ItemFooterWidth;
							}
					}
				[Category(LV_FONTS)]
				[Description("The footer font that will be used when a footer is applied to a list item.")]
				public Font FooterFont
					{
						get
							{
								return this._FooterFont;
							}
						set
							{
								if (this._FooterFont == value)
									return;
								this._FooterFont = value;
							}
					}
				[Category(LV_APPEAR)]
				[Description("The X offset in pixels that will be applied to the footer when rendering.  This will be added in addition to the StartFooterAtColumnIndex property.")]
				[DefaultValue(0)]
				public int FooterXOffset
					{
						get
							{
								return this._FooterXOffset;
							}
						set
							{
								if (this._FooterXOffset == value)
									return;
								this._FooterXOffset = value;
								this.Invalidate();
							}
					}
				[Category(LV_BEHAVIOR)]
				[Description("Forces the list to gain focus when the mouse enters into the area of the list.")]
				[DefaultValue(false)]
				public bool ForceFocusOnMouseEnter
					{
						get
							{
								return this._ForceFocusOnMouseEnter;
							}
						set
							{
								if (this._ForceFocusOnMouseEnter == value)
									return;
								this._ForceFocusOnMouseEnter = value;
							}
					}
				/// <summary>
				/// Forwarded to the group collection, which decides the group order. The direction
				/// below is forwarded the same way.
				/// </summary>
				[Category(LV_APPEAR)]
				[Description("Determines if the groups will be automatically sorted within the internal collection.  If this property is set to false, groups will be shown in the order they were added to the collection.")]
				[DefaultValue(true)]
				public bool GroupAutoSort
					{
						get
							{
								return this._GroupAutoSort;
							}
						set
							{
								if (this._GroupAutoSort == value)
									return;
								this._GroupAutoSort = value;
								this._Groups.AllowSorting = this._GroupAutoSort;
							}
					}
				[Category(LV_APPEAR)]
				[Description("Determines the sort direction that will be applied if the groups are automatically sorted.  Only referenced if the GroupAutoSort property is set to True.")]
				[DefaultValue(StrataSortDirection.Ascending)]
				public StrataSortDirection GroupAutoSortDirection
					{
						get
							{
								return this._GroupAutoSortDirection;
							}
						set
							{
								if (this._GroupAutoSortDirection == value)
									return;
								this._GroupAutoSortDirection = value;
								this._Groups.SortDirection = this._GroupAutoSortDirection;
								this.Invalidate();
							}
					}
				[Category(LV_APPEAR)]
				[Description("Determines the size of the collapse button for a group item.")]
				[DefaultValue(typeof(Size),"13,13")]
				public Size GroupCollapseButtonSize
					{
						get
							{
								return this._GroupCollapseButtonSize;
							}
						set
							{
								if (this._GroupCollapseButtonSize == value)
									return;
								this._GroupCollapseButtonSize = value;
								this.UpdateItemBounds();
								this.Invalidate();
							}
					}
				[Category(LV_APPEAR)]
				[Description("When true, the backdrop of a collapsable button will not be rendered when in a normal state, jsut the arrow. This only applies to a collapsable button on a group.")]
				[DefaultValue(false)]
				public bool GroupCollapseButtonHideBackOnNormalStates
					{
						get
							{
								return this._GroupCollapseButtonHideBackOnNormalStates;
							}
						set
							{
								if (this._GroupCollapseButtonHideBackOnNormalStates == value)
									return;
								this._GroupCollapseButtonHideBackOnNormalStates = value;
								this.Invalidate();
							}
					}
				[Category(LV_APPEAR)]
				[Description("Determines the location of the group button when shown.")]
				[DefaultValue(StrataListGroupCollapseButtonLocation.Left)]
				public StrataListGroupCollapseButtonLocation GroupCollapseButtonLocation
					{
						get
							{
								return this._GroupCollapseButtonLocation;
							}
						set
							{
								if (this._GroupCollapseButtonLocation == value)
									return;
								this._GroupCollapseButtonLocation = value;
								this.Invalidate();
							}
					}
				/// <summary>
				/// Accepted only when the width is at least 4, the height at least 3, and each is
				/// smaller than the button size. With the default 13 x 13 button, 12 x 12 is
				/// accepted and 13 x 4 is ignored. No repaint is triggered.
				/// </summary>
				[Category(LV_APPEAR)]
				[Description("Determines the size of the arrow within the collapse button.")]
				[DefaultValue(typeof(Size), "7,4")]
				public Size GroupCollapseButtonArrowSize
					{
						get
							{
								return this._GroupCollapseButtonArrowSize;
							}
						set
							{
								if (this._GroupCollapseButtonArrowSize == value)
									return;
								if (value.Width >= 4 && value.Height >= 3 && value.Width < this._GroupCollapseButtonSize.Width && value.Height < this._GroupCollapseButtonSize.Height)
									{
										this._GroupCollapseButtonArrowSize = value;
									}
							}
					}
				[Category(LV_APPEAR)]
				[Description("Determines the support that will exist for a group item in regards to collapsing.")]
				[DefaultValue(StrataListGroupCollapseType.CollapsableButton)]
				public StrataListGroupCollapseType GroupCollapseSupport
					{
						get
							{
								return this._GroupCollapseSupport;
							}
						set
							{
								if (this._GroupCollapseSupport == value)
									return;
								this._GroupCollapseSupport = value;
								this.Invalidate();
							}
					}
				/// <summary>
				/// Forwarded to the group collection, which uses it for the group that holds items
				/// with no group of their own.
				/// </summary>
				[Category(LV_APPEAR)]
				[Description("The default text that will be used for a default group when a group is not supplied to an item.  This is ONLY used if a group has been supplied to at least one item within the list.  This is the default text that will be used for the group for any item not supplied a group while others have groups.")]
				[DefaultValue("Default")]
				public string GroupDefaultText
					{
						get
							{
								return this._GroupDefaultText;
							}
						set
							{
								if (this._GroupDefaultText == value)
									return;
								this._GroupDefaultText = value;
								this._Groups.DefaultText = value;
							}
					}
				[Category(LV_APPEAR)]
				[Description("The font that will be used for the text within a group item.")]
				public Font GroupFont
					{
						get
							{
								return this._GroupFont;
							}
						set
							{
								if (this._GroupFont == value)
									return;
								this._GroupFont = value;
							}
					}
				[Category(LV_APPEAR)]
				[Description("The height of the group headers if shown.  If no group is associated with an item this property has no effect.")]
				[DefaultValue(20)]
				public int GroupHeight
					{
						get
							{
								return this._GroupHeight;
							}
						set
							{
								if (this._GroupHeight == value)
									return;
								this._GroupHeight = value;
								this.UpdateItemBounds();
								this.Invalidate();
							}
					}
				[Category(LV_APPEAR)]
				[Description("Determines how a group item will render itself.")]
				[DefaultValue(StrataListGroupRenderStyle.LineBelow)]
				public StrataListGroupRenderStyle GroupRenderStyle
					{
						get
							{
								return this._GroupRenderStyle;
							}
						set
							{
								if (this._GroupRenderStyle == value)
									return;
								this._GroupRenderStyle = value;
								this.Invalidate();
							}
					}
				[Category(LV_BEHAVIOR)]
				[Description("A collection of groups to which list items can be assigned.")]
				[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
				public StrataListViewGroupCollection Groups
					{
						get
							{
								return this._Groups;
							}
						// Replaces the collection reference only. No relayout or repaint follows,
						// so the change shows on the next paint.
						set
							{
								if (this._Groups == value)
									return;
								this._Groups = value;
							}
					}
				[Category(LV_FONTS)]
				[Description("The font that will be used for list item headers (when one exists).")]
				public Font HeaderFont
					{
						get
							{
								return this._HeaderFont;
							}
						set
							{
								if (this._HeaderFont == value)
									return;
								this._HeaderFont = value;
								this.Invalidate();
							}
					}
				[Category(LV_APPEAR)]
				[Description("The height of the footer items when used on a list item.")]
				[DefaultValue(36)]
				public int ItemFooterHeight
					{
						get
							{
								return this._ItemFooterHeight;
							}
						set
							{
								if (this._ItemFooterHeight == value)
									return;
								this._ItemFooterHeight = value;
								this.Invalidate();
							}
					}
				[Category(LV_APPEAR)]
				[Description("The height of the footer items when used on a list item.")]
				[DefaultValue(200)]
				public int ItemFooterTextOpacity
					{
						get
							{
								return this._ItemFooterTextOpacity;
							}
						set
							{
								if (this._ItemFooterTextOpacity == value)
									return;
								if (value >= 0 && value <= 255)
									{
										this._ItemFooterTextOpacity = value;
										this.Invalidate();
									}
							}
					}
				[Category(LV_APPEAR)]
				[Description("The height of the item headers when used on a list item.")]
				[DefaultValue(24)]
				public int ItemHeaderHeight
					{
						get
							{
								return this._ItemHeaderHeight;
							}
						set
							{
								if (this._ItemHeaderHeight == value)
									return;
								this._ItemHeaderHeight = value;
								this.Invalidate();
							}
					}
				[Category(LV_APPEAR)]
				[Description("Determines if an item header will remain stationary on horizontal scrolls.  If there is no horizontal scroll visible this property is unused.")]
				[DefaultValue(true)]
				public bool ItemHeaderIsStationary
					{
						get
							{
								return this._ItemHeaderIsStationary;
							}
						set
							{
								if (this._ItemHeaderIsStationary == value)
									return;
								this._ItemHeaderIsStationary = value;
							}
					}
				/// <summary>
				/// Only a repaint is triggered. Each paint rebuilds bounds with the new height, but
				/// the scroll steps and ranges keep the old height until the next SetScrollValues
				/// call.
				/// </summary>
				[Category(LV_APPEAR)]
				[Description("The height of each item within the list.")]
				[DefaultValue(20)]
				public int ItemHeight
					{
						get
							{
								return this._ItemHeight;
							}
						set
							{
								if (this._ItemHeight == value)
									return;
								this._ItemHeight = value;
								this.Invalidate();
							}
					}
				[Category(LV_BEHAVIOR)]
				[Description("The list items that will appear within the control.")]
				[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
				public StrataListViewItemCollection Items
					{
						get
							{
								return this._Items;
							}
					}
				[Category(LV_APPEAR)]
				[Description("The normal color of an embedded link.")]
				[DefaultValue(typeof(Color), "Blue")]
				public Color LinkColor
					{
						get
							{
								return this._LinkColor;
							}
						set
							{
								if (this._LinkColor == value)
									return;
								this._LinkColor = value;
								this.Invalidate();
							}
					}
				[Category(LV_BEHAVIOR)]
				[Description("The message that will appear when there are no items in the list and the ShowNoListItemsMessage property is set to true.")]
				[DefaultValue("No list items available.")]
				public string NoListItemsMessage
					{
						get
							{
								return this._NoListItemsMessage;
							}
						set
							{
								if (this._NoListItemsMessage == value)
									return;
								this._NoListItemsMessage = value;
								if (this._ShowNoListItemsMessage && this._Items.Count == 0)
									this.Invalidate();
							}
					}
				[Category(LV_APPEAR)]
				[Description("The text color of the No List Items Message when being shown.  Requires there to be no items within the list and the ShowNoListItemsMessage property to be set to True.")]
				public Color NoListItemsMessageColor
					{
						get
							{
								return this._NoListItemsMessageColor;
							}
						set
							{
								if (this._NoListItemsMessageColor == value)
									return;
								this._NoListItemsMessageColor = value;
								if (this._ShowNoListItemsMessage && this._Items.Count == 0)
									this.Invalidate();
							}
					}
				[Category(LV_EMBEDDED)]
				[Description("Determines the maximum height of an embedded proress bar.  This applies to all progress bars that appear within the control versus being managed on a per progress bar basis.")]
				[DefaultValue(14)]
				public int ProgressBarMaxHeight
					{
						get
							{
								return this._ProgressBarMaxHeight;
							}
						set
							{
								if (this._ProgressBarMaxHeight == value)
									return;
								this._ProgressBarMaxHeight = value;
							}
					}
				/// <summary>
				/// Client area left for rows: inset 1 px for a border, less the width of each
				/// visible scroll bar, and shifted down by the header height. For example, a 300 x
				/// 200 control with a border, 17 px bars and a 24 px header gives (1, 25, 281,
				/// 157).
				/// </summary>
				[Browsable(false)]
				public Rectangle RenderArea
					{
						get
							{
								int _W = this.Width;
								int _H = this.Height;
								int _T = 0;
								int _L = 0;
								if (this._ShowBorder)
									{
										_T = 1;
										_L = 1;
										_W = _W - 2;
										_H = _H - 2;
									}
								if (this._VScroll.Visible)
									{
										_W = _W - this._VScroll.Width;
									}
								if (this._HScroll.Visible)
									{
										_H = _H - this._HScroll.Height;
									}
								if (this._ShowHeader)
									{
										_T = _T + this._ColumnHeight;
										_H = _H - this._ColumnHeight;
									}
								return new Rectangle(_L, _T, _W, _H);
							}
					}
				/// <summary>
				/// A value of 0 switches selected rows to their own back color. The highlight text
				/// color is used only when the value is above 50.
				/// </summary>
				[Category(LV_APPEAR)]
				[Description("Determines the opacity of the row selections.  This controls the background color of a selected list item.  The valid values are from 0 (invisible) to 255 (fully opaque).")]
				[DefaultValue(255)]
				public int RowSelectionOpacity
					{
						get
							{
								return this._RowSelectionOpacity;
							}
						set
							{
								if (this._RowSelectionOpacity == value)
									return;
								if (value < 0 || value > 255)
									return;
								this._RowSelectionOpacity = value;
								this.Invalidate();
							}
					}
				/// <summary>
				/// Builds a new array in collection order on each read, so index 0 is the topmost
				/// selected row, not the one selected first.
				/// </summary>
				[Browsable(false)]
				public StrataListViewItem[] SelectedItems
					{
						get
							{
								List<StrataListViewItem> _SelectedItems = new List<StrataListViewItem>();
								foreach (StrataListViewItem item in this._Items)
									{
										if (item.Selected)
											{
												_SelectedItems.Add(item);
											}
									}
								return _SelectedItems.ToArray();
							}
					}
				[Category(LV_BEHAVIOR)]
				[Description("When true, the selection will take place in regards to rendering immediately, however, the selection events will not be raised for the amount of time specified in the SelectionDelayTimeout property.  An example of when this may be used is when the code that handles the SelectedItemChanged event navigates to another screen, the user may lose reference as to their selection.  This allows them to see the selection before the list goes away.")]
				[DefaultValue(false)]
				public bool SelectionDelay
					{
						get
							{
								return this._SelectionDelay;
							}
						set
							{
								if (this._SelectionDelay == value)
									return;
								this._SelectionDelay = value;
							}
					}
				/// <summary>
				/// Values outside 100 to 3000 ms are ignored without an error. A change affects
				/// only timers created after it.
				/// </summary>
				[Category(LV_BEHAVIOR)]
				[Description("The selection delay timeout is only used when the SelectionDelay property is set to true.  This is the amount of time, in milliseconds (i.e. 500 is half of a second) before the selection events are fired after a selection takes place.  The valid values are between 100 - 3000.")]
				[DefaultValue(500)]
				public int SelectionDelayTimeout
					{
						get
							{
								return this._SelectionDelayTimeout;
							}
						set
							{
								if (this._SelectionDelayTimeout == value)
									return;
								if (value < 100 || value > 3000)
									return;
								this._SelectionDelayTimeout = value;
							}
					}
				/// <summary>
				/// Repaints and repositions the scroll bars. The scroll ranges are left until the
				/// next SetScrollValues.
				/// </summary>
				[Category(LV_APPEAR)]
				[Description("Determines if the border will be shown.")]
				[DefaultValue(true)]
				public bool ShowBorder
					{
						get
							{
								return this._ShowBorder;
							}
						set
							{
								if (this._ShowBorder == value)
									return;
								this._ShowBorder = value;
								this.Invalidate();
								this.PositionScrollBar();
							}
					}
				/// <summary>
				/// Changing it changes how rows stack (with or without group header bands), so
				/// bounds and scroll ranges are rebuilt at once.
				/// </summary>
				[Category(LV_APPEAR)]
				[Description("Determines if the groups will be shown within the list even if one has been assigned to a list item.  This is the trump property that will either show or hide groups.")]
				[DefaultValue(true)]
				public bool ShowGroups
					{
						get
							{
								return this._ShowGroups;
							}
						set
							{
								if (this._ShowGroups == value)
									return;
								this._ShowGroups = value;
								this.UpdateItemBounds();
								this.SetScrollValues();
								this.Invalidate();
							}
					}
				/// <summary>
				/// Hiding the header moves the rows up through RenderArea and disables header
				/// clicks in ManageMouseUp_Columns.
				/// </summary>
				[Category(LV_APPEAR)]
				[Description("Determines if the column header will be shown.")]
				[DefaultValue(true)]
				public bool ShowHeader
					{
						get
							{
								return this._ShowHeader;
							}
						set
							{
								if (this._ShowHeader == value)
									return;
								this._ShowHeader = value;
								this.Invalidate();
							}
					}
				[Category(LV_BEHAVIOR)]
				[Description("Determines if the list will show a no items message.  When true, if there are no items within the list a message set within the NoListItemsMessage property will be rendered (ignoring columns) within the list area.")]
				[DefaultValue(true)]
				public bool ShowNoListItemsMessage
					{
						get
							{
								return this._ShowNoListItemsMessage;
							}
						set
							{
								if (this._ShowNoListItemsMessage == value)
									return;
								this._ShowNoListItemsMessage = value;
								if (this._Items.Count == 0)
									this.Invalidate();
							}
					}
				[Category(LV_APPEAR)]
				[Description("The image list that will be referenced when attaching an image to a list element.")]
				public ImageList SmallImageList
					{
						get
							{
								return this._SmallImageList;
							}
						set
							{
								if (this._SmallImageList == value)
									return;
								this._SmallImageList = value;
							}
					}
				[Category(LV_APPEAR)]
				[Description("Determines at what column index the footer will begin rendering.")]
				[DefaultValue(0)]
				public int StartFooterAtColumnIndex
					{
						get
							{
								return this._StartFooterAtColumnIndex;
							}
						set
							{
								if (this._StartFooterAtColumnIndex == value)
									return;
								this._StartFooterAtColumnIndex = value;
							}
					}
				/// <summary>
				/// Read only by the ListItemSelected handler. Ctrl-click toggling in
				/// ManageMouseUp_Items works whatever this is set to.
				/// </summary>
				[Category(LV_BEHAVIOR)]
				[Description("Determines if the list will allow more than one list item to be selected at any one time.")]
				[DefaultValue(false)]
				public bool SupportMultiSelect
					{
						get
							{
								return this._SupportMultiSelect;
							}
						set
							{
								if (this._SupportMultiSelect == value)
									return;
								this._SupportMultiSelect = value;
							}
					}
				[Category(LV_FONTS)]
				[Description("The font that will be used with the text items.")]
				public Font TextFont
					{
						get
							{
								return this._TextFont;
							}
						set
							{
								if (this._TextFont == value)
									return;
								this._TextFont = value;
								this.Invalidate();
							}
					}
				/// <summary>
				/// None keeps the user-set colors, and Full also forces the background gradient
				/// direction, as applied in SetThemeProperties on each paint.
				/// </summary>
				[Category(LV_THEME)]
				[Description("Determines the level of ZennoRia theme support on the control.")]
				[DefaultValue(ApplicationThemeSupport.Full)]
				public ApplicationThemeSupport ThemeSupport
					{
						get
							{
								return this._ThemeSupport;
							}
						set
							{
								if (this._ThemeSupport == value)
									return;
								this._ThemeSupport = value;
								this.Invalidate();
							}
					}
				/// <summary>
				/// The Windows Forms designer finds these Reset and ShouldSerialize methods by
				/// name, so they must stay private members named after their property. Each Reset
				/// restores the same default that the field initializer uses.
				/// </summary>
				private void ResetBackgroundColorBegin()
					{
						this._BackgroundColorBegin = Color.White;
						this.Invalidate();
					}
				private void ResetBackgroundColorEnd()
					{
						this._BackgroundColorEnd = Color.WhiteSmoke;
						this.Invalidate();
					}
				private void ResetBorderColor()
					{
						this._BorderColor = Color.Black;
						this.Invalidate();
					}
				private void ResetColumnFont()
					{
						this._ColumnFont = new Font("Segoe UI", 9.0f, FontStyle.Regular, GraphicsUnit.Point);
						this.Invalidate();
					}
				private void ResetFooterFont()
					{
						this._FooterFont = new Font("Segoe UI", 8.0f, FontStyle.Regular, GraphicsUnit.Point);
						this.Invalidate();
					}
				private void ResetGroupFont()
					{
						this._GroupFont = new Font("Segoe UI", 9.0f, FontStyle.Bold, GraphicsUnit.Point);
						this.Invalidate();
					}
				private void ResetHeaderFont()
					{
						this._HeaderFont = new Font("Segoe UI", 10.0f, FontStyle.Bold, GraphicsUnit.Point);
						this.Invalidate();
					}
				private void ResetNoListItemsMessageColor()
					{
						this._NoListItemsMessageColor = Color.Black;
						this.Invalidate();
					}
				private void ResetTextFont()
					{
						this._TextFont = new Font("Segoe UI", 9.0f, FontStyle.Regular, GraphicsUnit.Point);
						this.Invalidate();
					}
				private bool ShouldSerializeBackgroundColorBegin()
					{
						return this._BackgroundColorBegin != Color.White;
					}
				private bool ShouldSerializeBackgroundColorEnd()
					{
						return this._BackgroundColorEnd != Color.WhiteSmoke;
					}
				private bool ShouldSerializeBorderColor()
					{
						return this._BorderColor != Color.Black;
					}
				/// <summary>
				/// Fonts are compared by value with Font.Equals against a newly built default, so a
				/// font equal to the default is not written into designer code.
				/// </summary>
				private bool ShouldSerializeColumnFont()
					{
						return this._ColumnFont.Equals(new Font("Segoe UI", 9.0f, FontStyle.Regular, GraphicsUnit.Point)) == false;
					}
				private bool ShouldSerializeFooterFont()
					{
						return this._FooterFont.Equals(new Font("Segoe UI", 8.0f, FontStyle.Regular, GraphicsUnit.Point)) == false;
					}
				private bool ShouldSerializeGroupFont()
					{
						return this._GroupFont.Equals(new Font("Segoe UI", 9.0f, FontStyle.Bold, GraphicsUnit.Point)) == false;
					}
				private bool ShouldSerializeHeaderFont()
					{
						return this._HeaderFont.Equals(new Font("Segoe UI", 10.0f, FontStyle.Bold, GraphicsUnit.Point)) == false;
					}
				private bool ShouldSerializeNoListItemsMessageColor()
					{
						return this._NoListItemsMessageColor != Color.Black;
					}
				private bool ShouldSerializeTextFont()
					{
						return this._TextFont.Equals(new Font("Segoe UI", 9.0f, FontStyle.Regular, GraphicsUnit.Point)) == false;
					}
				/// <summary>
				/// Used by SetScrollValues to call itself again on the UI thread through Invoke.
				/// </summary>
				public delegate void NoParmsDelegate();
				/// <summary>
				/// Matches OnSelectedItemChangedThreadedInvoked, so the timer callback can pass its
				/// state when it moves to the UI thread.
				/// </summary>
				internal delegate void ThreadedSelectionCallback(object sender);
			}
	}
