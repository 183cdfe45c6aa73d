using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

using VelmeNex.ZennoRia.UI.Collections;
using VelmeNex.ZennoRia.UI.Rendering;
using VelmeNex.ZennoRia.UI.Rendering.Enums;
using VelmeNex.ZennoRia.UI.Windows.Forms.EventArgs;


namespace VelmeNex.ZennoRia.UI.Windows.Forms
{
    /// <summary>
    /// The collapsable container allows for elements to be hidden by a header always visible
    /// for making a gesture at expanding the hidden area.
    /// </summary>
    [ToolboxBitmap(typeof(Icons.IconFinder), "CollapseIcon.bmp")]
    [Designer("VelmeNex.ZennoRia.Extensibility.StrataCollapsableContainerDesigner, VelmeNex ZennoRia Extensibility, Version=1.7.20520.1, Culture=neutral, PublicKeyToken=99fe9917f71608a7")]
    [ToolboxItem(true)]
    public class StrataCollapsableContainer : StrataUserControlBase
    {
        /// <summary>
        /// The event delegate for when an action button has been clicked.
        /// </summary>
        /// <param name="sender">The object that raised the event.</param>
        /// <param name="e">Information about the event.</param>
        public delegate void ActionItemClickedHandler(Object sender, CollapsableActionItemClickedEventArgs e);

        #region Private constants
        private const Int32 BUFFER = 2;
        private const String SCC_APPEAR = "ZennoRia: Appearance";
        private const String SCC_BEHAVE = "ZennoRia: Behavior";
        private const String SCC_EVENTS = "ZennoRia: Events";
        private const String SCC_FONTS = "ZennoRia: Fonts";
        private const String SCC_NOTIFICATION = "ZennoRia: Notification Area";
        #endregion

        #region Private variables
        /// <summary>The height of the action item area.</summary>
        private Int32 _ActionAreaHeight = 30;

        /// <summary>The font that will be used when rendering action items.</summary>
        private Font _ActionFont = new Font("Segoe UI", 9.0f, FontStyle.Regular, System.Drawing.GraphicsUnit.Point);

        /// <summary>The width of an action item.</summary>
        private Int32 _ActionItemWidth = 60;

        /// <summary>The items that should appear in the action area.</summary>
        private CollapsableActionItemCollection _Actions = new CollapsableActionItemCollection();

        /// <summary>The height of the action item shadow.</summary>
        private Int32 _ActionShadowHeight = 4;

        /// <summary>When true, the action item width is measured based upon the text within the item.</summary>
        private Boolean _AutoSizeActionItems = true;

        /// <summary>the active theme properties that will be used whenever rendering.</summary>
        private ApplicationThemeProperties _ap = ApplicationTheme.ThemeProperties;

        /// <summary>Contains visibility information about child controls that were hidden and need to be restored.</summary>
        private Dictionary<Control, Boolean> _ControlVisibilitySavedStates = new Dictionary<Control, Boolean>();

        /// <summary>When true, dithers the image before rendering.</summary>
        private Boolean _DitherImagesOnDisabled = true;

        /// <summary>The font that is used when rendering the optional details for the header.</summary>
        private Font _HeaderDetailFont = new Font("Segoe UI", 8.0f, FontStyle.Regular, System.Drawing.GraphicsUnit.Point);

        /// <summary>The text to show in a lighter font next to the header text.</summary>
        private String _HeaderDetailText = "";

        /// <summary>The font that will be used when rendering the header.</summary>
        private Font _HeaderFont = new Font("Segoe UI", 12.0f, FontStyle.Bold, System.Drawing.GraphicsUnit.Point);

        /// <summary>The height of the header area.</summary>
        private Int32 _HeaderHeight = 60;

        /// <summary>The image that will appear on the header on the left side.</summary>
        private Image _HeaderImage;

        /// <summary>Allows offset of the image.</summary>
        private Point _HeaderImageOffset = new Point(0, 0);

        /// <summary>The text that will appear within the header area.</summary>
        private String _HeaderText = "Header Text";

        /// <summary>When true, the body of the container is shown.  When false, the body of the container is collapsed.</summary>
        private Boolean _IsBodyShown = true;

        /// <summary>When true, the collapse button arrows are inverted.  This doesn't flip the state, just the rendering.</summary>
        private Boolean _InvertCollapseArrowDirection;

        /// <summary>Used internally to manage how the container controls its own padding.</summary>
        private Boolean _IsLoaded;

        /// <summary>Returns the state of the collapse button.</summary>
        private StrataCollapsableButtonState _ButtonState;

        /// <summary>The background color of the notification area.</summary>
        private Color _NotificationBackColor = Color.FromArgb(255, 255, 255, 200);

        /// <summary>The notification font used in showing the notification area.</summary>
        private Font _NotificationFont = new Font("Segoe UI", 8.0f, FontStyle.Regular, System.Drawing.GraphicsUnit.Point);

        /// <summary>A small image to show in the notification area.</summary>
        private Image _NotificationImage;

        /// <summary>Determines where the notification image will render.</summary>
        private StrataVerticalAlignment _NotificationImageAlignment;

        /// <summary>The text that will appear within the notification area.</summary>
        private String _NotificationText = "";

        /// <summary>The notification text color when in effect.</summary>
        private Color _NotificationTextColor = Color.Black;

        /// <summary>When true, the action area will be rendered.</summary>
        private Boolean _ShowActionArea = true;

        /// <summary>When true, a notification area will be displayed at the bottom of the control.</summary>
        private Boolean _ShowNotificationArea;

        /// <summary>Holds the container size prior to collapse.  Used internally to determine restore size.</summary>
        private Size _PreCollapseSize;

        /// <summary>The image list to reference when referencing custom images to items.</summary>
        private ImageList _SmallImageList;

        /// <summary>When true, the entire header is usable as a collapsable button.</summary>
        private Boolean _UseEntireHeaderAsButton;
        #endregion

        /// <summary>
        /// Constructs an instance of the control.
        /// </summary>
        public StrataCollapsableContainer()
        {
            this.AdjustPadding();

            if (_ap == null) _ap = new CoolBreezeTheme();

            this.SetStyle(ControlStyles.ContainerControl, true);
        }

        #region Public events
        /// <summary>
        /// Occurs when an action item is clicked.
        /// </summary>
        [Category(SCC_EVENTS)]
        [Description("Raised when an action item is clicked.")]
        public event ActionItemClickedHandler ActionItemClicked;

        /// <summary>
        /// Occurs when the body has been collapsed.
        /// </summary>
        [Category(SCC_EVENTS)]
        [Description("Raised when the header area has collapsed.")]
        public event EventHandler Collapsed;

        /// <summary>
        /// Occurs when the body is about to collapse.  The cancel event should be used to cancel the operation.
        /// </summary>
        [Category(SCC_EVENTS)]
        [Description("Raised when the header area is collapsing.")]
        public event CancelEventHandler Collapsing;

        /// <summary>
        /// Occurs when the body has been opened.
        /// </summary>
        [Category(SCC_EVENTS)]
        [Description("Raised when the header area has opened.")]
        public event EventHandler Opened;

        /// <summary>
        /// Occurs when the body is about to open.  The cancel event should be used to cancel the operation.
        /// </summary>
        [Category(SCC_EVENTS)]
        [Description("Raised when the header area is opening.")]
        public event CancelEventHandler Opening;
        #endregion

        #region Private handlers
        /// <summary>
        /// Occurs when the mouse was down on the action item area.
        /// </summary>
        /// <param name="e">Information about the event.</param>
        /// <returns>When true, an update operation was performed.</returns>
        private Boolean ManageMouseDown_Actions(MouseEventArgs e)
        {
            // see if we're in the body and we should even be looking for action items
            if (!this._IsBodyShown || !this._ShowActionArea) return false;

            // determine if we have need to adjust the state of any action items
            Boolean changed = false;

            // Unlike mouse move, this loop does not check Enabled; a disabled item cannot reach
            // Down here only because it never reaches Hover, which mouse move and the
            // value-changed handler keep from happening.
            foreach (CollapsableActionItem action in this._Actions)
            {
                // should the state change
                if (action.Bounds.Contains(e.Location) && action.ItemType != CollapsableActionType.Separator)
                {
                    // the button must be the primary button of the mouse
                    if (e.Button == MouseButtons.Left)
                    {
                        // adjust the state of the item a bit
                        if (action.Status == StrataElementStatus.Hover)
                        {
                            // Only an item already in Hover can become Down, so a press counts
                            // only after a mouse move has put the item in Hover.
                            action.Status = StrataElementStatus.Down;
                            changed = true;

                            // update the control
                            this.Invalidate();
                        }
                    }
                }
            }

            // Callers ignore this result, because it is the last handler in the chain.
            return changed;
        }

        /// <summary>
        /// Occurs when the mouse was down in the button area.
        /// </summary>
        /// <param name="e">Information about the event.</param>
        /// <returns>When true, an update operation was performed.</returns>
        private Boolean ManageMouseDown_Button(MouseEventArgs e)
        {
            // determine if state has changed
            Boolean changed = false;

            // check the state of the button
            if (_UseEntireHeaderAsButton ? this.HeaderTextAreaUnbuffered.Contains(e.Location) : this.ButtonArea.Contains(e.Location))
            {
                // the button must be the primary button of the mouse
                if (e.Button == MouseButtons.Left)
                {
                    // adjust the state of the button
                    if (this._ButtonState == StrataCollapsableButtonState.Hover)
                    {
                        // Down is reachable only from Hover, so a press with no prior mouse move
                        // over the button is ignored.
                        this._ButtonState = StrataCollapsableButtonState.Down;
                        changed = true;

                        // update the control
                        this.Invalidate();
                    }
                }
            }

            return changed;
        }

        /// <summary>
        /// Occurs when the mouse was moved in the button area.
        /// </summary>
        /// <param name="e">Information about the event.</param>
        /// <returns>When true, an update operation was performed.</returns>
        private Boolean ManageMouseMove_Button(MouseEventArgs e)
        {
            // mouse move affects the button area of the collapsable container
            Boolean changed = false;

            // determine if the mouse is still in the button area
            if (_UseEntireHeaderAsButton ? this.HeaderTextAreaUnbuffered.Contains(e.Location) : this.ButtonArea.Contains(e.Location))
            {
                // hover state
                if (this._ButtonState == StrataCollapsableButtonState.Normal)
                {
                    // Only Normal moves to Hover; a button already Down keeps that state while the
                    // cursor moves inside it.
                    this._ButtonState = StrataCollapsableButtonState.Hover;
                    changed = true;

                    // update the control
                    this.Invalidate();
                }
            }
            // outside the button bounds
            else
            {
                // hover state
                if (this._ButtonState == StrataCollapsableButtonState.Hover)
                {
                    // Leaving the button clears Hover but leaves Down alone, so a drag out and
                    // back in still completes the click on release.
                    this._ButtonState = StrataCollapsableButtonState.Normal;
                    this.Invalidate();
                }
            }

            // This returns true only when the button entered Hover. Leaving the button returns
            // false, so the action items still get the same mouse move.
            return changed;
        }

        /// <summary>
        /// Occurs when the mouse was moved in the action items area.
        /// </summary>
        /// <param name="e">Information about the event.</param>
        /// <returns>When true, an update operation was performed.</returns>
        private Boolean ManageMouseMove_Actions(MouseEventArgs e)
        {
            // see if we're in the body and we should even be looking for action items
            if (!this._IsBodyShown || !this._ShowActionArea) return false;

            // determine if we have need to adjust the state of any action items
            Boolean changed = false;

            // used to flag if an update is required for a threshold leave
            Boolean updateRequired = false;

            // The match must be Normal, so a Down item is not set back to Hover while the mouse
            // moves over it.
            foreach (CollapsableActionItem action in this._Actions)
            {
                // should the state change
                if (action.Bounds.Contains(e.Location))
                {
                    // determine if the action item isn't a separator and isn't disabled
                    if (action.ItemType != CollapsableActionType.Separator && action.Enabled)
                    {
                        // don't want to update the same item twice in a row.
                        if (action.Status == StrataElementStatus.Normal)
                        {
                            // since we've found the item, we can clear the other actions existing in the
                            // hover state and set the new state
                            this._Actions.ResetActionStatesToNormal();

                            // Other hovered items are reset first, so at most one item is in Hover
                            // at a time.
                            action.Status = StrataElementStatus.Hover;
                            this.Invalidate();
                        }
                    }
                }
            }

            // adjust for a threshold leave out of the action item hover areas
            if (!changed)
            {
                // The changed flag is never set, so this pass always runs and returns any item the
                // cursor has left to Normal.
                foreach (CollapsableActionItem action in this._Actions)
                {
                    // action item must exist in the hover state so we have something to modify
                    if (!action.Bounds.Contains(e.Location) && action.Status == StrataElementStatus.Hover && action.ItemType != CollapsableActionType.Separator)
                    {
                        updateRequired = true;
                        action.Status = StrataElementStatus.Normal;
                    }
                }

                // perform the update operation
                if (updateRequired) this.Invalidate();
            }

            // This always returns false, because the changed flag is never set in this method.
            return changed;
        }

        /// <summary>
        /// Occurs when the mouse was up in the action items area.
        /// </summary>
        /// <param name="e">Information about the event.</param>
        /// <returns>When true, an update operation was performed.</returns>
        private Boolean ManageMouseUp_Actions(MouseEventArgs e)
        {
            // see if we're in the body and we should even be looking for action items
            if (!this._IsBodyShown || !this._ShowActionArea) return false;

            // determine if we have need to adjust the state of any action items
            Boolean changed = false;

            // All items are checked, but a click fires only for the item that is Down and under
            // the release point, because items are laid out side by side without overlap.
            foreach (CollapsableActionItem action in this._Actions)
            {
                // should the state change
                if (action.Bounds.Contains(e.Location))
                {
                    // we have to have been in the down state previously to consider a click here
                    if (action.Status == StrataElementStatus.Down)
                    {
                        // adjust the state of the item a bit
                        action.Status = StrataElementStatus.Hover;
                        // A click counts only when the press and the release both land on the same
                        // item, which is Down from the press.
                        changed = true;

                        // we may need to adjust the check value of the action item
                        if (action.ItemType == CollapsableActionType.Checkbox) action.Checked = !action.Checked;
                        
                        // update the control
                        this.Invalidate();

                        // the item has been clicked with the mouse
                        this.OnActionItemClicked(action);
                    }
                }
            }

            return changed;
        }

        /// <summary>
        /// Occurs when the mouse was up in the button area.
        /// </summary>
        /// <param name="e">Information about the event.</param>
        /// <returns>When true, an update operation was performed.</returns>
        private Boolean ManageMouseUp_Button(MouseEventArgs e)
        {
            // determine if state has changed
            Boolean changed = false;

            // check the state of the button
            if (_UseEntireHeaderAsButton ? this.HeaderTextAreaUnbuffered.Contains(e.Location) : this.ButtonArea.Contains(e.Location))
            {
                // we have to have been in the down state previously to consider a click
                if (this._ButtonState == StrataCollapsableButtonState.Down)
                {
                    // simple call to the mouse up of an actual button
                    changed = true;
                    // Hover is set before toggling so that, if the toggle resizes the control
                    // under the cursor, the button still draws as hovered until the next mouse
                    // move corrects it.
                    this._ButtonState = StrataCollapsableButtonState.Hover;
                    // Going through the property rather than the field raises Collapsing/Opening,
                    // which can cancel, and on success resizes the control and raises
                    // Collapsed/Opened.
                    this.IsBodyShown = !this.IsBodyShown;
                }
            }
            // threshold leave
            else
            {
                // since it was in the down state and exited out of the button, a redraw we can stop here
                if (this._ButtonState == StrataCollapsableButtonState.Down)
                {
                    // Releasing outside the button after pressing it cancels the click, and the
                    // button drops straight to Normal because the cursor is no longer over it.
                    this._ButtonState = StrataCollapsableButtonState.Normal;
                    this.Invalidate();
                }
            }

            return changed;
        }

        /// <summary>
        /// Handles the situation where the theme has changed for the overall application.
        /// </summary>
        /// <param name="sender">The object raising the event.</param>
        /// <param name="e">Information about the event.</param>
        private void ApplicationTheme_ApplicationThemeChanged(Object sender, System.EventArgs e)
        {
            // The theme can be swapped at run time, so the properties are read again instead of
            // being cached from construction.
            this._ap = ApplicationTheme.ThemeProperties;

            // A null theme falls back to CoolBreezeTheme, so the render code can always use _ap
            // without a null check.
            if (this._ap == null) this._ap = new CoolBreezeTheme();

            this.Invalidate();
        }

        /// <summary>
        /// Handles the internal event of the action item collection being changed.
        /// </summary>
        /// <param name="item">The item that changed.</param>
        private void _Actions_ActionItemValueChanged(CollapsableActionItem item)
        {
            // we don't allow the disabled to be hover so force the item to normal
            if (!item.Enabled && item.Status != StrataElementStatus.Normal) item.Status = StrataElementStatus.Normal;

            // force a redraw of the region of the container where the change will occur
            this.Invalidate(StrataRenderingBasics.CreateInvalidationRegion(item.Bounds));
        }
        #endregion

        #region Private methods
        /// <summary>
        /// Adds event handlers to the control.
        /// </summary>
        private void AddHandlers()
        {
            // The handler is attached to the collection held at creation; assigning a new
            // collection through Actions later leaves that collection without this handler.
            this._Actions.ActionItemValueChanged += new CollapsableActionItemCollection.CollapsableActionItemChangedEventHandler(_Actions_ActionItemValueChanged);
        }

        /// <summary>Adjusts internal padding for the pre-determined state of the control.</summary>
        private void AdjustPadding()
        {
            // The top padding reserves the header so that docked child controls start below it.
            // The bottom padding reserves the notification footer, which is measured from the
            // text, or one pixel when there is no footer.
            this.Padding = new Padding(1, this._HeaderHeight + (this._ShowActionArea ? 0 : 1), 1, this._ShowNotificationArea ? this.NotificationArea.Height : 1);
        }

        /// <summary>
        /// Adjusts the control dimensions based upon the state of the body.
        /// </summary>
        private void AdjustControlDimensionsToBodyState()
        {
            // The collapsed control keeps its width and shrinks to the header plus the footer.
            Int32 newHeight = 0;

            // don't mess up the control until we're fully loaded
            if (!this._IsLoaded) return;

            // collapse case
            if (!this.IsBodyShown)
            {
                // reidentify the header size
                newHeight = this.HeaderTextArea.Height + 4 + (this._ShowActionArea ? 0 : 1);

                // adjust for any notification area
                newHeight += this._ShowNotificationArea ? this.NotificationArea.Height : 0;

                // save the expanded size
                this._PreCollapseSize = this.Size;

                // determine if we need to adjust the container
                this.Size = new Size(this.Width, newHeight);
            }
            // expand case and much easier.  Just pop it back to the original size
            else
            {
                // Opening relies on _PreCollapseSize being set, either by the last collapse or by
                // OnCreateControl.
                this.Size = this._PreCollapseSize;

                // invalidate the control for the redraw operation to turn it back on
                this.Invalidate();
            }
        }

        /// <summary>
        /// Clears out event handlers from the control.
        /// </summary>
        private void RemoveHandlers()
        {
            this._Actions.ActionItemValueChanged -= new CollapsableActionItemCollection.CollapsableActionItemChangedEventHandler(_Actions_ActionItemValueChanged);
            ApplicationTheme.ApplicationThemeChanged -= new EventHandler(this.ApplicationTheme_ApplicationThemeChanged);
        }

        /// <summary>
        /// Returns the current state of the control.
        /// </summary>
        [Browsable(false)]
        public StrataCollapsableButtonState ButtonState
        {
            get { return this._ButtonState; }
        }

        /// <summary>
        /// Creates the rectangle that represents the area of the action items.
        /// </summary>
        [Browsable(false)]
        public Rectangle ActionArea
        {
            get
            {
                // The action strip takes up the lower part of the header, so its bottom edge is
                // the header's bottom edge.
                return new Rectangle(0, this.HeaderArea.Bottom - this._ActionAreaHeight, this.Width, this._ActionAreaHeight);
            }
        }

        /// <summary>
        /// Creates the rectangle that represents the header area.
        /// </summary>
        [Browsable(false)]
        internal Rectangle HeaderArea
        {
            get
            {
                return new Rectangle(0, 0, this.Width, this._HeaderHeight);
            }
        }

        /// <summary>
        /// Returns the rectangle that represents the header text area.
        /// </summary>
        [Browsable(false)]
        internal Rectangle HeaderTextArea 
        {
            get
            {
                // determine how tall we can make this body
                Int32 textHeight = this._HeaderHeight - (this._ShowActionArea ? this._ActionAreaHeight : 0);
                // The image width, two buffers and the X offset move the text right so it starts
                // past the header image.
                Int32 imageOffset = this._HeaderImage == null ? 0 : this._HeaderImage.Width + BUFFER + BUFFER + this._HeaderImageOffset.X;

                // guard against empty space
                if (textHeight < 10) textHeight = 10;

                // determine the height that would be filled with an action area
                return new Rectangle(BUFFER + imageOffset, BUFFER, this.Width - BUFFER - BUFFER - imageOffset, textHeight - BUFFER - BUFFER);
            }
        }

        /// <summary>
        /// Creates the unbuffered header text area as a result.
        /// </summary>
        [Browsable(false)]
        public Rectangle HeaderTextAreaUnbuffered
        {
            get
            {
                // determine how tall we can make this body
                Int32 textHeight = this.HeaderArea.Height - (this._ShowActionArea ? this._ActionAreaHeight : 0);

                // guard against empty space
                if (textHeight < 10) textHeight = 10;

                // determine the height that would be filled with an action area
                return new Rectangle(0, 0, this.Width, textHeight);
            }
        }

        /// <summary>
        /// Creates the rectangle that will be used to render the button area.
        /// </summary>
        [Browsable(false)]
        private Rectangle ButtonArea
        {
            get
            {
                Size buttonSize = new Size(19, 19);
                // The 19x19 button sits 40 pixels in from the right edge and is centred vertically
                // in the text band. Example: for a 26 pixel band its top is ceil(7/2)=4.
                return new Rectangle(this.Width - 40, (Int32)Math.Ceiling((Double)(this.HeaderTextArea.Height - buttonSize.Height) / 2.0), buttonSize.Width, buttonSize.Height);
            }
        }

        /// <summary>
        /// Creates the rectangle that will be used to render the button area.
        /// </summary>
        [Browsable(false)]
        private Rectangle ButtonArrowArea
        {
            get
            {
                Size arrowSize = new Size(9, 5);
                Rectangle buttonBounds = this.ButtonArea;

                // This centres the 9x5 arrow in the button. Example: for a button at (260, 4) the
                // arrow goes to (265, 11).
                return new Rectangle(
                    buttonBounds.Left + (Int32)(Math.Ceiling((Double)(buttonBounds.Width - arrowSize.Width) / 2.0)),
                    buttonBounds.Top + (Int32)(Math.Ceiling((Double)(buttonBounds.Height - arrowSize.Height) / 2.0)),
                    arrowSize.Width, arrowSize.Height);
            }
        }

        /// <summary>
        /// Creates the rectangle that will be used to render the notification area.
        /// </summary>
        internal Rectangle NotificationArea
        {
            get
            {
                Rectangle notificationArea = new Rectangle(0, 0, 0, 0);

                // construct the graphics surface needed for measure string and other operations
                Graphics dc = this.CreateGraphics();
                SizeF messageSize;
                StringFormat messageFormat = new StringFormat();

                // determine how wide we can render the text
                Int32 scanWidth = this.Width;

                // determine the height we'll need to measure various parts of the control
                Int32 messageHeight = 0;

                // setup the string specs
                messageFormat.Alignment = StringAlignment.Near;
                messageFormat.LineAlignment = StringAlignment.Center;
                messageFormat.Trimming = StringTrimming.EllipsisWord;

                // check to see if the notification area was even needed
                if (this._ShowNotificationArea)
                {
                    // account for any notification image
                    if (this._NotificationImage != null) scanWidth -= this._NotificationImage.Width + BUFFER;

                    // give us some room to breathe on all sides of the message area
                    scanWidth -= BUFFER + BUFFER;

                    // determine how much space the notification text needs
                    messageSize = dc.MeasureString(this._NotificationText, this._NotificationFont, scanWidth, messageFormat);
                    // The padding is four buffers, 8 pixels in total. Example: text 15.2 pixels
                    // high gives 16+8=24 pixels.
                    messageHeight = (Int32)Math.Ceiling((Double)messageSize.Height) + (BUFFER + BUFFER) + (BUFFER + BUFFER);

                    // ensure a minimum height
                    if (messageHeight < 20) messageHeight = 20;

                    // the area the notification will fill
                    notificationArea = new Rectangle(0, (this.ClientRectangle.Bottom) - messageHeight, this.Width, messageHeight);
                }

                // cleanup our mess
                dc.Dispose();
                messageFormat.Dispose();

                // When the footer is hidden this is an empty rectangle, so its height adds nothing
                // to the padding or the collapsed size.
                return notificationArea;
            }
        }
        #endregion

        #region Private rendering methods
        /// <summary>
        /// Renders the action area of the container.
        /// </summary>
        /// <param name="dc">The graphics surface to render on.</param>
        private void RenderActionArea(Graphics dc)
        {
            // no operation to perform
            if (this.ActionArea.Width <= 0 || this.ActionArea.Height <= 0) return;

            // Both brushes use the action area bounds, so the gradient and the top shadow line up
            // with the strip.
            LinearGradientBrush gradientBrush = new LinearGradientBrush(ActionArea, Color.FromArgb(128, this._ap.HeaderGradientEnd), Color.FromArgb(200, this._ap.HeaderGradientEnd), LinearGradientMode.Vertical);
            Rectangle shadowBounds = new Rectangle(ActionArea.Left, ActionArea.Top, ActionArea.Width, this._ActionShadowHeight);
            LinearGradientBrush shadowBrush = new LinearGradientBrush(shadowBounds, Color.FromArgb(128, Color.Black), Color.FromArgb(0, Color.Black), LinearGradientMode.Vertical);

            // render the bounds as a generic header area
            dc.FillRectangle(gradientBrush, this.ActionArea);

            // render a shadow to make it looks cooler
            dc.FillRectangle(shadowBrush, shadowBounds);

            // add in the action items
            this.RenderActionItems(dc);

            // cleanup our mess
            shadowBrush.Dispose();
            gradientBrush.Dispose();
        }

        /// <summary>
        /// Renders a combination action item that maps to an optional image or text.
        /// </summary>
        /// <param name="dc">The graphics surface to render onto.</param>
        /// <param name="item">The item that has the configuration information about how to render the item.</param>
        /// <param name="itemImage">The image to render on the left hand side of the item.  If left null, the image will not be rendered.</param>
        /// <param name="actionFormat">The format for the action text.</param>
        /// <param name="textSize">The width of the text.</param>
        /// <param name="imageSize">The width of the image.</param>
        private void RenderActionItem_Single(Graphics dc, CollapsableActionItem item, Image itemImage, StringFormat actionFormat, SizeF textSize, Size imageSize)
        {
            // variables needed to help render the item
            Int32 centerPoint = 0;
            Single imageTop;
            RectangleF imageBounds = new RectangleF(0.0f, 0.0f, 0.0f, 0.0f);
            Rectangle textArea = new Rectangle(0, 0, 0, 0);

            // colors needed to render the item
            Color itemColor = StrataRenderingBasics.GetColorByBrightness(false, this._ap.HeaderTitleColor, this._ap.HeaderLineColor, this._ap.HeaderAlternateTitleColor);

            // brushes needed to render the item
            Brush fontBrush;
            SolidBrush coloredSolidBrush = new SolidBrush(StrataRenderingBasics.GetColorByBrightness(true, this._ap.HeaderAlternateGradientBegin, this._ap.HeaderAlternateGradientEnd));
            SolidBrush grayedSolidBrush = new SolidBrush(Color.FromArgb(128, StrataRenderingBasics.GetColorByBrightness(false, this._ap.HeaderAlternateGradientBegin, this._ap.HeaderAlternateGradientEnd)));

            // pens needed to render the item
            Pen itemPen = new Pen(itemColor);

            // identify the center point of the item
            Int32 textStart = 0;
            // The width is divided as an integer before the ceiling, so for odd widths the centre
            // rounds down. Example: for width 61 the centre is Left+30.
            centerPoint = item.Bounds.Left + ((Int32)(Math.Ceiling((Double)(item.Bounds.Width / 2))));

            // determine where the total start of the text begins
            textStart = centerPoint - (Int32)Math.Ceiling((Double)(textSize.Width + imageSize.Width) / 2.0f);

            // determine if the text goes out of bounds
            if (textStart < item.Bounds.Left + 4) textStart = item.Bounds.Left + 4;

            // get a rounded rectangle path that matches the item
            GraphicsPath bounds = StrataRenderingBasics.CreateRoundedRectangle(item.Bounds, 10);

            // determine the image position if it exists
            if (itemImage != null)
            {
                // determine the top position of the image
                imageTop = (Single)(item.Bounds.Top + (item.Bounds.Height - imageSize.Height) / 2);

                // guard against alignment conflicts
                if (this._AutoSizeActionItems) actionFormat.Alignment = StringAlignment.Near;

                // determine the image position in the left alignment case
                Int32 imageX = item.Alignment == StringAlignment.Center ? textStart : item.Bounds.Left + 4;

                // now that we've figured it out we can create a bounds
                imageBounds = new RectangleF(imageX, imageTop, imageSize.Width, imageSize.Height);

                // determine the area that is available to the text
                Int32 textX = (Int32)imageBounds.Right + 2;
                Int32 textY = item.Bounds.Top;
                // This takes 8 pixels for the margins on top of the image width, but it does not
                // subtract the text's starting offset.
                Int32 textWidth = item.Bounds.Width - (Int32)imageBounds.Width - 4 - 4;

                // arrange the areas
                textArea = new Rectangle(textX, textY, textWidth, item.Bounds.Height);
            }
            // just add the rectangle and let the text alignment deal with it
            else
            {
                // bind the whole bounds
                textArea = item.Bounds;
            }

            // render a background on the item depending upon the state
            switch (item.Status)
            {
                case StrataElementStatus.Hover:
                    dc.FillPath(grayedSolidBrush, bounds);
                    break;

                case StrataElementStatus.Down:
                    dc.FillPath(grayedSolidBrush, bounds);
                    break;

                default:
                    dc.FillPath(coloredSolidBrush, bounds);
                    break;
            }

            // render the path to match the item
            dc.DrawPath(itemPen, bounds);

            // cleanup our mess
            bounds.Dispose();

            // for an image
            if (itemImage != null)
            {
                // If the image is disabled, gray scale it and then dither it to drive in the fact that it's disabled.
                if (!item.Enabled)
                {
                    // Disabled items get a greyscale copy made on each paint, dithered when
                    // DitherImagesOnDisabled is set.
                    dc.DrawImage(StrataRenderingBasics.ImageToGrayscale(itemImage, this._DitherImagesOnDisabled), imageBounds.Left, imageBounds.Top, imageBounds.Width, imageBounds.Height);
                }
                else
                {
                    dc.DrawImage(itemImage, imageBounds.Left, imageBounds.Top, imageBounds.Width, imageBounds.Height);
                }
            }

            // determine the color of the font based upon state
            switch (item.Status)
            {
                case StrataElementStatus.Hover:
                    fontBrush = new SolidBrush(StrataRenderingBasics.GetColorByBrightness(true, this._ap.HeaderAlternateTitleColor, this._ap.HeaderTitleColor));
                    break;

                case StrataElementStatus.Down:
                    fontBrush = new SolidBrush(Color.FromArgb(128, StrataRenderingBasics.GetColorByBrightness(true, this._ap.HeaderAlternateTitleColor, this._ap.HeaderTitleColor)));
                    break;

                default:
                    fontBrush = new SolidBrush(item.Enabled ? itemColor : Color.FromArgb(128, itemColor));
                    break;
            }

            // check to see if we need to reconstruct the center alignment elements
            if (itemImage != null && !_AutoSizeActionItems && item.Alignment == StringAlignment.Center) actionFormat.Alignment = StringAlignment.Near;
            
            // Draw the string with a specified rendering format within an prescribed rectangle
            dc.DrawString(item.Text, this._ActionFont, fontBrush, textArea, actionFormat);

            // cleanup the mess
            itemPen.Dispose();
            coloredSolidBrush.Dispose();
            grayedSolidBrush.Dispose();
            fontBrush.Dispose();
        }

        private void RenderActionItem_Button(Graphics dc, CollapsableActionItem item, Int32 startingLeft)
        {
            Int32 width;
            Image itemImage = null;
            SizeF messageSize;
            StringFormat messageFormat = new StringFormat(StringFormatFlags.NoWrap);
            Rectangle actionBounds = new Rectangle(this.ActionArea.Left, this.ActionArea.Top + this._ActionShadowHeight + BUFFER, this.ActionArea.Width, this.ActionArea.Height - this._ActionShadowHeight - BUFFER - BUFFER - BUFFER);

            // create a blank state
            itemImage = null;

            // configure the string spec
            messageFormat.LineAlignment = StringAlignment.Center;
            messageFormat.Alignment = this._AutoSizeActionItems ? StringAlignment.Center : item.Alignment;

            // the text dictates the width we need for painting the control
            messageSize = dc.MeasureString(item.Text, this._ActionFont, new Size(item.Bounds.Width, item.Bounds.Height), messageFormat);
            // Item widths are measured on every paint, so each item's Bounds reflects the font and
            // text used in the last paint.
            width = this._AutoSizeActionItems ? (Int32)Math.Ceiling((Double)messageSize.Width) : this._ActionItemWidth;

            // image index/image key are set and we're forced to evaluate them
            if (this._SmallImageList != null)
            {
                if (item.ImageIndex >= 0 || !String.IsNullOrEmpty(item.ImageKey))
                {
                    // image key has first choice
                    if (!String.IsNullOrEmpty(item.ImageKey) && this._SmallImageList.Images.ContainsKey(item.ImageKey)) itemImage = this._SmallImageList.Images[item.ImageKey];

                    // we always try to account for the index case (even if the key worked) because we want to make sure it will render during silliness
                    if (itemImage == null && item.ImageIndex >= 0 && this._SmallImageList.Images.Count - 1 >= item.ImageIndex) itemImage = this._SmallImageList.Images[item.ImageIndex];
                }
            }

            // add some padding to the width
            if (itemImage != null) width += this._SmallImageList.ImageSize.Width + 2;

            // adjust the bounds
            item.Bounds = new Rectangle(startingLeft, actionBounds.Top, width + 8, actionBounds.Height);

            // render the item
            this.RenderActionItem_Single(dc, item, itemImage, messageFormat, messageSize, itemImage != null ? this._SmallImageList.ImageSize : new Size(1, 1));

            // cleanup our mess
            messageFormat.Dispose();
        }

        private void RenderActionItem_Checkbox(Graphics dc, CollapsableActionItem item, Int32 startingLeft)
        {
            Int32 width;
            Bitmap itemImage = null;
            SizeF messageSize;
            StringFormat messageFormat = new StringFormat(StringFormatFlags.NoWrap);
            Rectangle actionBounds = new Rectangle(this.ActionArea.Left, this.ActionArea.Top + this._ActionShadowHeight + BUFFER, this.ActionArea.Width, this.ActionArea.Height - this._ActionShadowHeight - BUFFER - BUFFER - BUFFER);

            // create a blank state
            itemImage = null;

            // configure the string spec
            messageFormat.LineAlignment = StringAlignment.Center;
            messageFormat.Alignment = this._AutoSizeActionItems ? StringAlignment.Center : item.Alignment;

            // the text dictates the width we need for painting the control
            messageSize = dc.MeasureString(item.Text, this._ActionFont, new Size(item.Bounds.Width, item.Bounds.Height), messageFormat);
            width = this._AutoSizeActionItems ? (Int32)Math.Ceiling(messageSize.Width) : this._ActionItemWidth;

            // construct the bitmap surface and render the checkbox
            itemImage = new Bitmap(StrataRenderingBasics.CheckBoxSize.Width, StrataRenderingBasics.CheckBoxSize.Height);
            Graphics imageGraphics = Graphics.FromImage(itemImage);

            // determine the render state based upon the boolean
            if (item.Checked)
            {
                StrataRenderingBasics.DrawCheckBox(imageGraphics, new Point(0, 0), StrataCheckBoxSupportType.TwoState, StrataCheckedState.Checked);
            }
            else
            {
                StrataRenderingBasics.DrawCheckBox(imageGraphics, new Point(0, 0), StrataCheckBoxSupportType.TwoState, StrataCheckedState.Unchecked);
            }

            // cleanup our mess
            imageGraphics.Dispose();

            // add some padding to the width
            if (itemImage != null) width += StrataRenderingBasics.CheckBoxSize.Width + 2;

            // adjust the bounds
            item.Bounds = new Rectangle(startingLeft, actionBounds.Top, width + 8, actionBounds.Height);

            // render the item
            this.RenderActionItem_Single(dc, item, itemImage, messageFormat, messageSize, StrataRenderingBasics.CheckBoxSize);

            // cleanup our mess
            messageFormat.Dispose();
        }

        /// <summary>
        /// Renders a separator action item.
        /// </summary>
        /// <param name="dc">The graphics surface onto which the method will render.</param>
        /// <param name="item">The item that will be rendered.</param>
        /// <param name="startingLeft">The point at which to start.</param>
        private void RenderActionItem_Separator(Graphics dc, CollapsableActionItem item, Int32 startingLeft)
        {
            // get the bounds overall for the rendering surface
            Rectangle actionBounds = new Rectangle(this.ActionArea.Left, this.ActionArea.Top + this._ActionShadowHeight + BUFFER, this.ActionArea.Width, this.ActionArea.Height - this._ActionShadowHeight - BUFFER - BUFFER - BUFFER);

            // brushes needed
            Pen pen = new Pen(StrataRenderingBasics.GetColorByBrightness(false, this._ap.HeaderTitleColor, this._ap.HeaderLineColor, this._ap.HeaderAlternateTitleColor));

            // setup the item's boundaries
            item.Bounds = new Rectangle(startingLeft + 2, actionBounds.Top, 3, actionBounds.Height);

            // draw the line
            dc.DrawLine(pen, item.Bounds.Left, item.Bounds.Top, item.Bounds.Left, item.Bounds.Bottom);

            // cleanup the mess
            pen.Dispose();
        }

        /// <summary>
        /// Renders all action items within the list.
        /// </summary>
        /// <param name="dc">The graphics surface onto which the method will render.</param>
        private void RenderActionItems(Graphics dc)
        {
            // The graphics state is saved so that high-quality smoothing does not carry over to
            // the border and footer drawn after the actions.
            GraphicsState snapshot = dc.Save();

            // Items are laid out left to right with a 4 pixel gap; each one's Bounds are set while
            // it is drawn.
            Int32 step = this.ActionArea.Left + BUFFER + BUFFER;

            // render with an antialiasing setting
            dc.SmoothingMode = SmoothingMode.HighQuality;

            foreach (CollapsableActionItem action in this._Actions)
            {
                // do not act on invisible items and remove their bounds so no action will be rendered
                if (!action.Visible)
                {
                    // Hidden items get empty bounds so the mouse handlers never match them against
                    // a stale rectangle.
                    action.Bounds = new Rectangle(0, 0, 0, 0);
                    continue;
                }

                // render the item based upon its own type
                switch (action.ItemType)
                {
                    case CollapsableActionType.Separator:
                        this.RenderActionItem_Separator(dc, action, step);
                        break;

                    case CollapsableActionType.Checkbox:
                        this.RenderActionItem_Checkbox(dc, action, step);
                        break;

                    default:
                        this.RenderActionItem_Button(dc, action, step);
                        break;
                }

                // determine the next left position
                step = action.Bounds.Right + BUFFER + BUFFER;
            }

            dc.Restore(snapshot);
        }

        /// <summary>
        /// Renders the border of the control.
        /// </summary>
        /// <param name="dc">The graphics surface onto which the method will render.</param>
        private void RenderBorder(Graphics dc)
        {
            Pen penBorder = new Pen(this._ap.BorderColor);

            // The width and height are one less because a pen rectangle covers one pixel past its
            // right and bottom coordinates.
            dc.DrawRectangle(penBorder, new Rectangle(0, 0, this.Width - 1, this.Height - 1));

            // cleanup the mess
            penBorder.Dispose();
        }

        /// <summary>
        /// Renders the collapse/expand button.
        /// </summary>
        /// <param name="dc">The graphics surface onto which the method will render.</param>
        private void RenderButton(Graphics dc)
        {
            // defer the rendering to the statically declared method
            StrataRenderingBasics.DrawCollapsableButton(dc, this.ButtonArea, this._ButtonState, this._IsBodyShown ? this._InvertCollapseArrowDirection ? StrataCollapsableButtonDirection.Up : StrataCollapsableButtonDirection.Down : this._InvertCollapseArrowDirection ? StrataCollapsableButtonDirection.Down : StrataCollapsableButtonDirection.Up, new Size(9, 5));
        }

        /// <summary>
        /// Renders the header area of the control.
        /// </summary>
        /// <param name="dc">The graphics surface onto which the method will render.</param>
        private void RenderHeader(Graphics dc)
        {
            // no operation to perform
            if (this.HeaderArea.Width <= 0 || this.HeaderArea.Height <= 0) return;

            // brushes needed to render the item
            LinearGradientBrush brushBackground = new LinearGradientBrush(this.HeaderArea, this._ap.HeaderAlternateGradientBegin, this._ap.HeaderAlternateGradientEnd, this._ap.HeaderAlternateGradientDirection);
            SolidBrush brushHeaderText = new SolidBrush(this._ap.HeaderAlternateTitleColor);

            // string formats needed to render the item
            StringFormat textFormat = new StringFormat(StringFormatFlags.NoWrap);

            // pens needed to render the item
            Pen headerLinePen = new Pen(this._ap.HeaderAlternateLineColor, this._ShowActionArea ? 2 : 1);

            // render the bounds as a generic header area
            dc.FillRectangle(brushBackground, this.HeaderArea);

            // setup the font styles for the main header area
            textFormat.Alignment = StringAlignment.Near;
            textFormat.LineAlignment = StringAlignment.Center;
            textFormat.Trimming = StringTrimming.Word;

            SizeF measuredTextSize;
            Rectangle newTextBody;

            // glass rendering needs to match the main header area
            using (Image glassEffect = ApplicationTheme.RenderGlassOverlay(this.HeaderTextAreaUnbuffered))
            {
                dc.DrawImage(glassEffect, 0, 0, this.HeaderTextAreaUnbuffered.Width, this.HeaderTextAreaUnbuffered.Height);
            }

            // determine if an image exists and we need to render such a beast
            if (this._HeaderImage != null)
            {
                // The value is divided as an integer before the ceiling, so the image's vertical
                // position rounds down. The Y offset is not applied, only the X offset.
                Int32 imageTop = (Int32)Math.Ceiling((Double)((this.HeaderTextAreaUnbuffered.Height - this._HeaderImage.Height) / 2));
                dc.DrawImage(this._HeaderImage, BUFFER + this._HeaderImageOffset.X, imageTop, this._HeaderImage.Width, this._HeaderImage.Height);
            }

            // draw a border line at the end
            dc.DrawLine(headerLinePen, 0, this.HeaderTextAreaUnbuffered.Bottom, this.Width, this.HeaderTextAreaUnbuffered.Bottom);

            // draw the string with a specified rendering format within an prescribed rectangle
            dc.DrawString(this._HeaderText, this._HeaderFont, brushHeaderText, this.HeaderTextArea, textFormat);

            // draw the header detail text if it exists
            if (!String.IsNullOrEmpty(this._HeaderDetailText))
            {
                // determine where to put the text
                measuredTextSize = dc.MeasureString(this._HeaderText, this._HeaderFont, this.HeaderTextArea.Width, textFormat);
                // The detail text starts after the measured header text plus 4 pixels and takes
                // the rest of the width.
                newTextBody = new Rectangle(this.HeaderTextArea.Left + (Int32)measuredTextSize.Width + BUFFER + BUFFER, this.HeaderTextArea.Top, this.HeaderTextArea.Width - (Int32)measuredTextSize.Width - BUFFER - BUFFER, this.HeaderTextArea.Height);

                // prevent a threshold error with physical container sizes
                if (newTextBody.Width > 0 && newTextBody.Height > 0) dc.DrawString(this._HeaderDetailText, this._HeaderDetailFont, brushHeaderText, newTextBody, textFormat);
            }

            // render the action area in combination with the header if it's needed
            if (this._IsBodyShown && this._ShowActionArea) this.RenderActionArea(dc);

            // cleanup any mess
            headerLinePen.Dispose();
            brushHeaderText.Dispose();
            textFormat.Dispose();
            brushBackground.Dispose();
        }

        /// <summary>
        /// Renders the notification area at the bottom of the container.
        /// </summary>
        /// <param name="dc">The graphics surface onto which the method will render.</param>
        private void RenderNotificationArea(Graphics dc)
        {
            // compute the rectangles we need for organization purposes
            Rectangle areaBounds = this.NotificationArea;

            // compute the message area
            Rectangle messageBounds = new Rectangle(0, 0, 0, 0);
            StringFormat messageFormat = new StringFormat();

            // brushes needed to render the item
            Brush textBrush = new SolidBrush(this._NotificationTextColor);
            Brush backgroundBrush = new SolidBrush(this._NotificationBackColor);

            // pens needed to render the item
            Pen classicBorder = new Pen(this._ap.BorderColor);

            // setup the string specs
            messageFormat.Alignment = StringAlignment.Near;
            messageFormat.LineAlignment = StringAlignment.Center;
            messageFormat.Trimming = StringTrimming.EllipsisWord;

            // determine the actual area within which to render the text
            messageBounds = new Rectangle(2 + (this._NotificationImage == null ? 0 : this._NotificationImage.Width + 2), 2 + areaBounds.Top, areaBounds.Width - (this._NotificationImage == null ? 0 : this._NotificationImage.Width + 2), areaBounds.Height - 2);

            // setup the background colors
            dc.FillRectangle(backgroundBrush, areaBounds);

            // render the border
            if (this._IsBodyShown) dc.DrawLine(classicBorder, areaBounds.Left, areaBounds.Top, areaBounds.Right, areaBounds.Top);

            // render the text
            dc.DrawString(this._NotificationText, this._NotificationFont, textBrush, messageBounds, messageFormat);

            // check for final rendering of an image next to the text
            if (this._NotificationImage != null)
            {
                // compute the image position
                Int32 imageTop;

                // render the top most
                switch (this._NotificationImageAlignment)
                {
                    case StrataVerticalAlignment.Center:
                        imageTop = areaBounds.Top + (Int32)Math.Ceiling((areaBounds.Height - this._NotificationImage.Height) / 2.0);
                        break;

                    case StrataVerticalAlignment.Bottom:
                        imageTop = areaBounds.Bottom - this._NotificationImage.Height - 2;
                        break;

                    default:
                        // Top alignment, the default, lines the image up with the first line of
                        // the message.
                        imageTop = messageBounds.Top + 2;
                        break;
                }

                // present the image to the end user
                dc.DrawImage(this._NotificationImage, 2, imageTop, this._NotificationImage.Width, this._NotificationImage.Height);
            }

            // cleanup any mess
            classicBorder.Dispose();
            messageFormat.Dispose();
            textBrush.Dispose();
            backgroundBrush.Dispose();
        }

        /// <summary>Restores the saved state of any hidden controls.</summary>
        private void RestoreControlsVisibilityState()
        {
            // add the saved state back on to the controls
            foreach (KeyValuePair<Control, Boolean> saved in this._ControlVisibilitySavedStates)
            {
                // Each control gets back the Visible value it had at the moment of collapse, not
                // simply true.
                saved.Key.Visible = saved.Value;
            }

            // cleanup any mess
            this._ControlVisibilitySavedStates.Clear();
        }

        /// <summary>Saves a temporary visbility state and hides all controls found within the container.</summary>
        private void SaveControlVisibilityStatesAndHide()
        {
            // reset the storage mechanism
            this._ControlVisibilitySavedStates.Clear();

            // hide controls
            foreach (Control control in this.Controls)
            {
                // The states are saved before the controls are hidden; hiding first would record
                // false for every control.
                this._ControlVisibilitySavedStates.Add(control, control.Visible);
                control.Visible = false;
            }
        }
        #endregion

        #region Protected methods
        /// <summary>
        /// Raises the Dispose event.
        /// </summary>
        /// <param name="disposing">When true, this control is going to be disposed.</param>
        protected override void Dispose(Boolean disposing)
        {
            // wipe out any event handlers used so they will not linger for later calls once the object is GC'ed.
            if (disposing)
            {
                // If removing handlers throws, disposal still continues to the base class.
                try
                {
                    // release whatever remaining events that might have existed
                    this.RemoveHandlers();
                }
                catch (Exception)
                {
                    // don't really care about the exception here as it means the object is already gone.
                }
            }

            base.Dispose(disposing);
        }

        /// <summary>
        /// Raises the ActionItemClicked event.
        /// </summary>
        /// <param name="item">The item that was clicked.</param>
        protected virtual void OnActionItemClicked(CollapsableActionItem item)
        {
            // The handler is invoked only after the checkbox state has been toggled, so it sees
            // the new Checked value.
            if (this.ActionItemClicked != null) this.ActionItemClicked(this, new CollapsableActionItemClickedEventArgs(item));
        }

        /// <summary>
        /// Raises the OnCollapsed event.
        /// </summary>
        protected virtual void OnCollapsed()
        {
            // hide the panels
            this.SaveControlVisibilityStatesAndHide();

            // raise the event
            if (this.Collapsed != null) this.Collapsed(this, System.EventArgs.Empty);
        }

        /// <summary>
        /// Raises the OnCollapsing event.
        /// </summary>
        /// <returns>When true, the operationg should continue.  Otherwise, the event was cancelled.</returns>
        protected virtual Boolean OnCollapsing()
        {
            // The cancel flag starts as false; any subscriber can set it to true to block the
            // collapse.
            CancelEventArgs cancelArgs = new CancelEventArgs(false);

            // raise the event
            if (this.Collapsing != null) this.Collapsing(this, cancelArgs);

            return !cancelArgs.Cancel;
        }

        /// <summary>
        /// Raises the OnCreateControl event.
        /// </summary>
        protected override void OnCreateControl()
        {
            base.OnCreateControl();

            // bind event handlers
            this.AddHandlers();

            // use the compiled in themeed state for the purpose of rendering
            this._ap = ApplicationTheme.ThemeProperties;
            // The subscription is made here, not in the constructor, and it is removed again in
            // Dispose.
            ApplicationTheme.ApplicationThemeChanged += new EventHandler(this.ApplicationTheme_ApplicationThemeChanged);

            // no theme so force the classic theme
            if (this._ap == null) this._ap = new CoolBreezeTheme();

            // we must adjust the control's padding whenever some change is made like this
            this.AdjustPadding();

            // save the size of the control for the purpose of collapsing
            this._PreCollapseSize = this.Size;

            // we're done so we only accept updates now
            this._IsLoaded = true;

            // we call this since we cannot affect this while just setting the boolean
            this.AdjustControlDimensionsToBodyState();
        }
        
        /// <summary>
        /// Raises the OnMouseDown event.
        /// </summary>
        /// <param name="e">Information about the event.</param>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);

            // The button is checked first and actions only get the press when the button did not
            // take it, so a press inside the header button can never also arm an action item.
            if (!this.ManageMouseDown_Button(e)) this.ManageMouseDown_Actions(e);
        }

        /// <summary>
        /// Raises the OnMouseLeave event.
        /// </summary>
        /// <param name="e">Information about the event.</param>
        protected override void OnMouseLeave(System.EventArgs e)
        {
            base.OnMouseLeave(e);

            // Leaving the control also clears a Down state, so a press dragged out of the control
            // will not fire a click.
            if (this._ButtonState != StrataCollapsableButtonState.Normal) this._ButtonState = StrataCollapsableButtonState.Normal;

            // no longer can we contain actions in the hover state, so just force them back to normal
            // so there is no confusion
            this._Actions.ResetActionStatesToNormal();

            this.Invalidate();
        }

        /// <summary>
        /// Raises the OnMouseMove event.
        /// </summary>
        /// <param name="e">Information about the event.</param>
        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);

            if (!this.ManageMouseMove_Button(e)) this.ManageMouseMove_Actions(e);
        }

        /// <summary>
        /// Raises the OnMouseUp method.
        /// </summary>
        /// <param name="e">Information about the event.</param>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);

            // Mouse up follows the same order as mouse down: the button handler runs first and the
            // action items only see the release when the button did not claim it.
            if (!this.ManageMouseUp_Button(e)) this.ManageMouseUp_Actions(e);

            // there may be times where a down click will persist into the stored state of an action
            // button (i.e. rendering a dialog box or some other action in which the container may remain
            // while looping between action and movement.  This forces a return to normal after the
            // attempt in case the user didn't move between any of the states.
            foreach (CollapsableActionItem action in this._Actions)
            {
                // Any item still Down after the handlers ran was released outside its bounds, so
                // it goes back to Normal and only its own region is repainted.
                if (action.Status == StrataElementStatus.Down)
                {
                    action.Status = StrataElementStatus.Normal;

                    // we have to repaint that portion of the container.
                    this.Invalidate(StrataRenderingBasics.CreateInvalidationRegion(action.Bounds));
                }
            }
        }

        /// <summary>
        /// Raises the OnOpened method.
        /// </summary>
        protected virtual void OnOpened()
        {
            // restore state to the controls
            this.RestoreControlsVisibilityState();

            // raise the event
            if (this.Opened != null) this.Opened(this, System.EventArgs.Empty);
        }

        /// <summary>
        /// Raises the OnOpeing event.
        /// </summary>
        /// <returns>When true, the operationg should continue.  Otherwise, the event was cancelled.</returns>
        protected virtual Boolean OnOpening()
        {
            CancelEventArgs cancelArgs = new CancelEventArgs(false);

            // raise the event
            if (this.Opening != null) this.Opening(this, cancelArgs);

            return !cancelArgs.Cancel;
        }

        /// <summary>
        /// Raises the OnPaintBackground event.
        /// </summary>
        /// <param name="e">Information about the event.</param>
        protected override void OnPaintBackground(PaintEventArgs e)
        {
            // used to allow stock handling for the designer on screen background, so we overrode the method here.
        }

        /// <summary>
        /// Raises the OnResize method.
        /// </summary>
        /// <param name="e">Information about the event.</param>
        protected override void OnResize(System.EventArgs e)
        {
            base.OnResize(e);

            // adjust the padding so borders render
            this.AdjustPadding();

            // we want to redraw the control for the resize
            this.Invalidate();
        }

        /// <summary>
        /// Raises the StrataPaint event.
        /// </summary>
        /// <param name="e">Information about the event.</param>
        protected override void OnStrataPaint(PaintEventArgs e)
        {
            // tell the graphics surface how we'll render text
            e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit;

            // don't render if we have no area
            if (this.Width <= 0 || this.Height <= 0) return;

            // clear the background
            e.Graphics.Clear(this._ap.SolidBackground);

            // render the major areas of the container
            this.RenderHeader(e.Graphics);
            // The button is drawn after the header so its glyph sits on top of the glass overlay
            // and the gradient.
            this.RenderButton(e.Graphics);

            // render any notifications if needed
            if (this._ShowNotificationArea) this.RenderNotificationArea(e.Graphics);

            // renders the border of the control
            this.RenderBorder(e.Graphics);
        }

        #endregion

        #region Public properties
        /// <summary>
        /// Accesses the font that will be used when rendering action items.
        /// </summary>
        [Category(SCC_FONTS)]
        [Description("The items that will appear within the action area.")]
        public Font ActionFont
        {
            get { return this._ActionFont; }
            set
            {
                // Setting the action font does not invalidate, so the new font shows at the next
                // paint.
                if (this._ActionFont == value) return;

                this._ActionFont = value;
            }
        }

        /// <summary>
        /// Accesses the width of an action item when not auto-sized.
        /// </summary>
        [Category(SCC_APPEAR)]
        [Description("The width of an action item when not auto-sizing.")]
        [DefaultValue(60)]
        public Int32 ActionItemWidth
        {
            get { return this._ActionItemWidth; }
            set
            {
                if (this._ActionItemWidth == value) return;

                // can't approach near zero.  that's ugly bad
                if (value > 10)
                {
                    this._ActionItemWidth = value;
                    this.Invalidate();
                }
            }
        }

        /// <summary>
        /// Accesses the items that will appear within the action area.
        /// </summary>
        [Category(SCC_APPEAR)]
        [Description("The items that will appear within the action area.")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public CollapsableActionItemCollection Actions
        {
            get { return this._Actions; }
            set
            {
                if (this._Actions == value) return;

                // Replacing the collection does not move the change handler to the new one, and it
                // does not invalidate.
                this._Actions = value;
            }
        }
        
        /// <summary>
        /// Accesses the height of the action area if one will exist.
        /// </summary>
        [Category(SCC_APPEAR)]
        [Description("Determines the height of the action area if one will exist.")]
        [DefaultValue(30)]
        public Int32 ActionAreaHeight
        {
            get { return this._ActionAreaHeight; }
            set
            {
                if (this._ActionAreaHeight == value) return;

                this._ActionAreaHeight = value;
                this.Invalidate();
            }
        }

        /// <summary>
        /// Determines if the action items should auto-size based upon their text length.
        /// </summary>
        [Category(SCC_APPEAR)]
        [Description("When true, the width of the action items will be auto-sized.")]
        [DefaultValue(true)]
        public Boolean AutoSizeActionItems
        {
            get { return this._AutoSizeActionItems; }
            set
            {
                if (this._AutoSizeActionItems == value) return;

                this._AutoSizeActionItems = value;
                this.Invalidate();
            }
        }

        /// <summary>
        /// Accesses the state of the button.  If the image is disabled, the appropriate
        /// gray scaling and dithering is performed.
        /// </summary>
        [Category(SCC_APPEAR)]
        [Description("Dithers the bitmap when disabled to produce a more \"disabled\" appearance versus just a grayscaled image.")]
        [DefaultValue(true)]
        public Boolean DitherImagesOnDisabled
        {
            get { return this._DitherImagesOnDisabled; }
            set
            {
                if (this._DitherImagesOnDisabled == value) return;

                this._DitherImagesOnDisabled = value;
                this.Invalidate();
            }
        }

        /// <summary>
        /// Accesses the font that will be rendered when rendering the details information for the header.
        /// </summary>
        [Category(SCC_FONTS)]
        [Description("The font that will be used for the header detail text.")]
        public Font HeaderDetailFont
        {
            get { return this._HeaderDetailFont; }
            set
            {
                if (this._HeaderDetailFont == value) return;

                this._HeaderDetailFont = value;
                this.Invalidate();
            }
        }

        /// <summary>
        /// Accesses the text for optional details to the header text.
        /// </summary>
        [Category(SCC_APPEAR)]
        [Description("The text that will appear as a detail text for the header.  Not used if left blank.")]
        [DefaultValue("")]
        public String HeaderDetailText
        {
            get { return this._HeaderDetailText; }
            set
            {
                if (this._HeaderDetailText == value) return;

                this._HeaderDetailText = value;
                this.Invalidate();
            }
        }

        /// <summary>
        /// Accesses the font that will be rendered when rendering the header text.
        /// </summary>
        [Category(SCC_FONTS)]
        [Description("The font that will be used when rendering the header text.")]
        public Font HeaderFont
        {
            get { return this._HeaderFont; }
            set
            {
                if (this._HeaderFont == value) return;

                this._HeaderFont = value;
                this.Invalidate();
            }
        }

        /// <summary>
        /// Accesses the height of the header area.
        /// </summary>
        [Category(SCC_APPEAR)]
        [Description("The height of the header area of the control.")]
        [DefaultValue(60)]
        public Int32 HeaderHeight
        {
            get { return this._HeaderHeight; }
            set
            {
                if (this._HeaderHeight == value) return;

                this._HeaderHeight = value;
                // The header height sets the top padding, so docked children move when it changes.
                this.AdjustPadding();
                this.Invalidate();
            }
        }

        /// <summary>
        /// Accesses the image that will be rendered into the header.
        /// </summary>
        [Category(SCC_APPEAR)]
        [Description("The image that will appear in the header text area of the control.")]
        public Image HeaderImage
        {
            get { return this._HeaderImage; }
            set
            {
                if (this._HeaderImage == value) return;

                this._HeaderImage = value;
                this.Invalidate();
            }
        }

        /// <summary>
        /// Accesses the header image offset point.
        /// </summary>
        [Category(SCC_APPEAR)]
        [Description("Allows offsets to be defined on the header image on the X and Y axis.")]
        public Point HeaderImageOffset
        {
            get { return this._HeaderImageOffset; }
            set
            {
                if (this._HeaderImageOffset == value) return;

                this._HeaderImageOffset = value;
                this.Invalidate();
            }
        }

        /// <summary>
        /// Accesses the text that will appear in the header area.
        /// </summary>
        [Category(SCC_APPEAR)]
        [Description("The text that will appear within the header area.")]
        public String HeaderText
        {
            get { return this._HeaderText; }
            set
            {
                if (this._HeaderText == value) return;

                this._HeaderText = value;
                this.Invalidate();
            }
        }

        /// <summary>
        /// Accesses a boolean flag that determines if the collapse button is inverted.
        /// </summary>
        [Category(SCC_APPEAR)]
        [Description("When true, the collapse button arrow will simply render inverted.  This doesn't affect the behavior of the collapse, just inverts the direction that the arrow will render.")]
        [DefaultValue(false)]
        public Boolean InvertCollapseArrowDirection
        {
            get { return this._InvertCollapseArrowDirection; }
            set
            {
                if (this._InvertCollapseArrowDirection == value) return;

                this._InvertCollapseArrowDirection = value;
                this.Invalidate();
            }
        }

        /// <summary>
        /// Determines if the body of the control should be shown in its expanded state.
        /// </summary>
        [Category(SCC_BEHAVE)]
        [Description("Determines if the body of the container will be shown or collapsed.")]
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DefaultValue(true)]
        public Boolean IsBodyShown
        {
            get { return this._IsBodyShown; }
            set
            {
                if (this._IsBodyShown == value) return;
                // If the Collapsing or Opening handler cancels, the state, the size and the
                // children are left unchanged.
                Boolean operationOk = false;

                // determine if an external entity cancels the event
                if (value == false) operationOk = this.OnCollapsing();
                if (value == true) operationOk = this.OnOpening();

                // if they didn't cancel, we can complete the operation
                if (operationOk)
                {
                    // set the internal state
                    this._IsBodyShown = value;

                    // adjust the control sizes
                    this.AdjustControlDimensionsToBodyState();

                    // raise the appropriate event
                    if (!value) this.OnCollapsed();
                    // Opened runs after the size has been restored, so the children become visible
                    // again at their full size.
                    if (value) this.OnOpened();
                }
            }
        }

        /// <summary>
        /// Accesses the backcolor of the notification area displayed at the bottom of the control.
        /// </summary>
        [Category(SCC_NOTIFICATION)]
        [Description("The back color of the notification area.  Only used when the ShowNotificationArea property is set to true.")]
        public Color NotificationBackColor
        {
            get { return this._NotificationBackColor; }
            set
            {
                if (this._NotificationBackColor == value) return;

                this._NotificationBackColor = value;
                if (this._ShowNotificationArea) this.Invalidate();
            }
        }

        /// <summary>
        /// Accesses the image that will be displayed in front of the text within the notification area.
        /// </summary>
        [Category(SCC_NOTIFICATION)]
        [Description("The image to show next to the notification text.")]
        public Image NotificationImage
        {
            get { return this._NotificationImage; }
            set
            {
                if (this._NotificationImage == value) return;

                this._NotificationImage = value;
                if (this._ShowNotificationArea) this.Invalidate();
            }
        }

        /// <summary>
        /// Accesses the notification area font stylings.
        /// </summary>
        [Category(SCC_NOTIFICATION)]
        [Description("The font that will be used with the notification text.")]
        public Font NotificationFont
        {
            get { return this._NotificationFont; }
            set
            {
                if (this._NotificationFont == value) return;

                this._NotificationFont = value;
                if (this._ShowNotificationArea)
                {
                    // Font and text change the footer's measured height, so the padding must
                    // follow them.
                    this.AdjustPadding();
                    this.Invalidate();
                }
            }
        }

        /// <summary>
        /// Accesses the notification image alignment.
        /// </summary>
        [Category(SCC_NOTIFICATION)]
        [Description("The image to show next to the notification text.")]
        [DefaultValue(StrataVerticalAlignment.Top)]
        public StrataVerticalAlignment NotificationImageAlignment
        {
            get { return this._NotificationImageAlignment; }
            set
            {
                if (this._NotificationImageAlignment == value) return;

                this._NotificationImageAlignment = value;
                if (this._ShowNotificationArea) this.Invalidate();
            }
        }

        /// <summary>
        /// Accesses the notification text that will appear in the notification area at the bottom of the control.  ShowNotificationArea must be true in order to show this.
        /// </summary>
        [Category(SCC_NOTIFICATION)]
        [Description("The notification text that will render within the notification area.  ShowNotificationArea property must be set to true in order to show this within the container.")]
        [DefaultValue("")]
        public String NotificationText
        {
            get { return this._NotificationText; }
            set
            {
                if (this._NotificationText == value) return;

                this._NotificationText = value;
                if (this._ShowNotificationArea)
                {
                    this.AdjustPadding();
                    this.Invalidate();
                }
            }
        }

        /// <summary>
        /// Accesses the notification text color.
        /// </summary>
        [Category(SCC_NOTIFICATION)]
        [Description("The notification text color when showing the notification area.")]
        public Color NotificationTextColor
        {
            get { return this._NotificationTextColor; }
            set
            {
                if (this._NotificationTextColor == value) return;

                this._NotificationTextColor = value;
                if (this._ShowNotificationArea) this.Invalidate();
            }
        }

        /// <summary>
        /// Accesses the state of the action area flag.
        /// </summary>
        [Category(SCC_APPEAR)]
        [Description("Determines if the action area will be visible.")]
        public Boolean ShowActionArea
        {
            get { return this._ShowActionArea; }
            set
            {
                if (this._ShowActionArea == value) return;

                this._ShowActionArea = value;
                // This does not recompute the padding, even though the top padding depends on
                // whether the action area is shown.
                this.Invalidate();
            }
        }

        /// <summary>
        /// Accesses the state of the notification area flag.  When true, the notification area is
        /// shown at the bottom of the container.
        /// </summary>
        [Category(SCC_NOTIFICATION)]
        [Description("Determines if a notification footer will be shown at the bottom of the container.")]
        [DefaultValue(false)]
        public Boolean ShowNotificationArea
        {
            get { return this._ShowNotificationArea; }
            set
            {
                if (this._ShowNotificationArea == value) return;

                // set the state
                this._ShowNotificationArea = value;

                // we must adjust the control's padding whenever some change is made like this
                this.AdjustPadding();

                // if we were collapsed, we may have to adjust things
                if (!this._IsBodyShown)
                {
                    // reidentify the header size
                    Int32 newHeight = this.HeaderTextArea.Height + 4 + (this._ShowActionArea ? 0 : 1);

                    // adjust for any notification area
                    newHeight += this._ShowNotificationArea ? this.NotificationArea.Height : 0;

                    // determine if we need to adjust the container
                    this.Size = new Size(this.Width, newHeight);
                }

                this.Invalidate();
            }
        }

        /// <summary>
        /// Accesses the external ImageList that should be used when requesting action item images
        /// via either index or key name.
        /// </summary>
        [Category(SCC_APPEAR)]
        [Description("The image list that will be referenced when attaching an image to a list element.")]
        public ImageList SmallImageList
        {
            get { return this._SmallImageList; }
            set
            {
                if (this._SmallImageList == value) return;

                this._SmallImageList = value;
            }
        }

        /// <summary>
        /// Determines if the entire header will be used as the collapse button.
        /// </summary>
        [Category(SCC_BEHAVE)]
        [Description("When true, the entire header will be used as the collapsable button.  The action area is not considered part of the header.")]
        [DefaultValue(false)]
        public Boolean UseEntireHeaderAsButton
        {
            get { return this._UseEntireHeaderAsButton; }
            set
            {
                if (this._UseEntireHeaderAsButton == value) return;

                // No repaint is needed, because this changes only the hit area and not the
                // drawing.
                this._UseEntireHeaderAsButton = value;
            }
        }
        #endregion

        #region Private designer code serialization methods
        /// <summary>Resets ActionFont to the factory default.</summary>
        private void ResetActionFont()
        {
            this._ActionFont = new Font("Segoe UI", 9.0f, FontStyle.Regular, System.Drawing.GraphicsUnit.Point);
            this.Invalidate();
        }

        /// <summary>Resets HeaderFont to the factory default.</summary>
        private void ResetHeaderFont()
        {
            this._HeaderFont = new Font("Segoe UI", 12.0f, FontStyle.Bold, System.Drawing.GraphicsUnit.Point);
            this.Invalidate();
        }

        /// <summary>Resets HeaderImage to the factory default.</summary>
        private void ResetHeaderImage()
        {
            this._HeaderImage = null;
            this.Invalidate();
        }

        /// <summary>Resets HeaderImageOffset to the factory default.</summary>
        private void ResetHeaderImageOffset()
        {
            this._HeaderImageOffset = new Point(0, 0);
            this.Invalidate();
        }

        /// <summary>Resets NotificationBackColor to the factory default.</summary>
        private void ResetNotificationBackColor()
        {
            this._NotificationBackColor = Color.FromArgb(255, 255, 255, 200);
            this.Invalidate();
        }

        /// <summary>Resets NotificationFont to the factory default.</summary>
        private void ResetNotificationFont()
        {
            this._NotificationFont = new Font("Segoe UI", 8.0f, FontStyle.Regular, System.Drawing.GraphicsUnit.Point);
            this.Invalidate();
        }

        /// <summary>Resets NotificationImage to the factory default.</summary>
        private void ResetNotificationImage()
        {
            this._NotificationImage = null;
            this.Invalidate();
        }

        /// <summary>Resets NotificationTextColor to the factory default.</summary>
        private void ResetNotificationTextColor()
        {
            // Unlike the other reset methods this one does not invalidate, so the colour shows at
            // the next paint.
            this._NotificationTextColor = Color.Black;
        }

        /// <summary>Resets SmallImageList to the factory default.</summary>
        private void ResetSmallImageList()
        {
            this._SmallImageList = null;
            this.Invalidate();
        }

        /// <summary>Determines when ActionFont should be serialized.</summary>
        /// <returns>When true, the custom ActionFont will be serialized.</returns>
        private Boolean ShouldSerializeActionFont()
        {
            // Font.Equals compares name, size, style and unit, so only a font that really differs
            // from the default is written by the designer.
            return !this._ActionFont.Equals(new Font("Segoe UI", 9.0f, FontStyle.Regular, System.Drawing.GraphicsUnit.Point));
        }

        /// <summary>Determines when HeaderDetailFont should be serialized.</summary>
        /// <returns>When true, the custom HeaderDetailFont will be serialized.</returns>
        private Boolean ShouldSerializeHeaderDetailFont()
        {
            return !this._HeaderDetailFont.Equals(new Font("Segoe UI", 8.0f, FontStyle.Regular, System.Drawing.GraphicsUnit.Point));
        }

        /// <summary>Determines when HeaderFont should be serialized.</summary>
        /// <returns>When true, the custom HeaderFont will be serialized.</returns>
        private Boolean ShouldSerializeHeaderFont()
        {
            return !this._HeaderFont.Equals(new Font("Segoe UI", 12.0f, FontStyle.Bold, System.Drawing.GraphicsUnit.Point));
        }

        /// <summary>Determines when HeaderImage should be serialized.</summary>
        /// <returns>When true, the custom HeaderImage will be serialized.</returns>
        private Boolean ShouldSerializeHeaderImage()
        {
            return this._HeaderImage != null;
        }

        /// <summary>Determines when HeaderImageOffset should be serialized.</summary>
        /// <returns>When true, the custom HeaderImageOffset will be serialized.</returns>
        private Boolean ShouldSerializeHeaderImageOffset()
        {
            return this._HeaderImageOffset != new Point(0, 0);
        }
  
        /// <summary>Determines when NotificationBackColor should be serialized.</summary>
        /// <returns>When true, the custom NotificationBackColor will be serialized.</returns>
        private Boolean ShouldSerializeNotificationBackColor()
        {
            // The default is compared by ARGB, so an equal named colour would still count as
            // different and be serialized.
            return this._NotificationBackColor != Color.FromArgb(255, 255, 255, 200);
        }

        /// <summary>Determines when NotificationFont should be serialized.</summary>
        /// <returns>When true, the custom NotificationFont will be serialized.</returns>
        private Boolean ShouldSerializeNotificationFont()
        {
            return !this._NotificationFont.Equals(new Font("Segoe UI", 8.0f, FontStyle.Regular, System.Drawing.GraphicsUnit.Point));
        }

        /// <summary>Determines when NotificationTextColor should be serialized.</summary>
        /// <returns>When true, the custom NotificationTextColor will be serialized.</returns>
        private Boolean ShouldSerializeNotificationTextColor()
        {
            return this._NotificationTextColor != Color.Black;
        }

        /// <summary>Determines when NotificationImage should be serialized.</summary>
        /// <returns>When true, the custom NotificationImage will be serialized.</returns>
        private Boolean ShouldSerializeNotificationImage()
        {
            return this._NotificationImage != null;
        }

        /// <summary>Determines when SmallImageList should be serialized.</summary>
        /// <returns>When true, the custom SmallImageList will be serialized.</returns>
        private Boolean ShouldSerializeSmallImageList()
        {
            return this._SmallImageList != null;
        }
        #endregion
    }
}
