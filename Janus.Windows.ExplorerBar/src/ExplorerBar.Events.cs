using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.ExplorerBar.Design;
#if !SL
#endif

#pragma warning disable 1591
namespace Janus.Windows.ExplorerBar
{
    /// <summary>
    /// Represents a container and layout manager of <see cref="ExplorerBarGroup"/> objects.
    /// </summary>
    public partial class ExplorerBar
    {
        private static readonly object reservedEventKey = new object();
        private static readonly object groupClickEvent = new object();
        private static readonly object groupClosedEvent = new object();
        private static readonly object groupClosingEvent = new object();
        private static readonly object groupCollapsedEvent = new object();
        private static readonly object groupCollapsingEvent = new object();
        private static readonly object groupExpandedEvent = new object();
        private static readonly object groupExpandingEvent = new object();
        private static readonly object itemClickEvent = new object();
        private static readonly object drawExplorerBarAreaEvent = new object();
        private static readonly object LayoutLoadEvent = new object();
        private static readonly object CurrentLayoutChangedEvent = new object();
        private static readonly object CurrentLayoutChangingEvent = new object();

        #region Drawing Methods

        #region DrawGroups
        /// <summary>
        /// Draws the collection of groups.
        /// </summary>
        /// <param name="Graph">Graph on which to draw the groups</param>
        /// <param name="gb">Group collection belonging to the ExplorerBar</param>
        /// <param name="rc">Rectangle that will be the area used to draw the groups and their items</param>
        private void DrawGroups(Graphics Graph, ExplorerBarGroup gb, Rectangle rc, ExplorerBarFormatStyle style, Color fontColor)
        {
            if (Groups.Count == 0)
                return;
            bool ownerDrawn = false;

            //find intersected rectangle between the update rectangle and client rectangle
            Rectangle rcItems = Rectangle.Intersect(rc, gb.ContainerBounds);

            ExplorerBarFormatStyle itemStyle;

            bool itemsAreOwnerDrawn = IsOwnerDrawnArea(OwnerDrawnArea.Item);

            Region RegionPrev = Graph.Clip;

            Region itemClip = new Region(gb.ContainerBounds);
            Graph.Clip = itemClip;

            ApplyStyleDefaults(this.ItemsFormatStyle, this.GetVisualStyle(ExplorerArea.Items));

            DrawExplorerBarAreaEventArgs de;
            foreach (ExplorerBarItem item in gb.Items)
            {
                if (item.Visible && !item.Container)
                {
                    Rectangle drawRect = Rectangle.Intersect(rcItems, item.Bounds);

                    //Only draw the item if we have something to draw
                    if (!(drawRect.IsEmpty))
                    {
                        itemStyle = new ExplorerBarFormatStyle(style);
                        itemStyle = itemStyle.Merge(item.FormatStyle);

                        if (itemsAreOwnerDrawn)
                        {
                            de = new DrawExplorerBarAreaEventArgs(Graph, this, ExplorerBarArea.Items, item.Bounds, item);
                            OnDrawExplorerBarArea(de);
                            ownerDrawn = de.Handled;
                        }

                        //Draw the item image and text
                        if (!ownerDrawn)
                            DrawItem(Graph, item, item.Bounds, itemStyle, true);

                        itemStyle.DisposeResources();
                    }
                }
            }

            //Call helper function to release the brush we set up to draw the text and image
            style.DisposeResources();
            itemClip.Dispose();
            itemClip = null;
            Graph.Clip = RegionPrev;
        }
        #endregion
        internal void DrawText(Graphics graphics, AlphaMode alphaMode, string text, Font font, StringFormat format,
            Rectangle bounds, bool isGroup)
        {
            if (disabledTextBrush == null)
                disabledTextBrush = PaintHelper.GetBrush(SystemColors.GrayText, alpha, alphaMode);
            if (disabledTextBrush != null)
                graphics.DrawString(text, font, disabledTextBrush, bounds, format);
        }

        #endregion

        [TypeConverter(typeof(FlagsEnumConverter))]
        [DefaultValue(OwnerDrawnArea.None)]
        [EditorAttribute(typeof(FlagsEnumEditor), typeof(UITypeEditor))]
        [Description("Gets or sets a value specifying which area of a ExplorerBar control needs to be drawn manually.")]
        public OwnerDrawnArea OwnerDrawnArea
        {
            get { return areaOwnDraw; }
            set { areaOwnDraw = value; }
        }

        [DefaultValue(ThemedArea.All)]
        [TypeConverter(typeof(FlagsEnumConverter))]
        [EditorAttribute(typeof(FlagsEnumEditor), typeof(UITypeEditor))]
        [Description("Specifies which parts of the ExplorerBar will be drawn using Windows XP Visual Styles.")]
        public ThemedArea ThemedAreas
        {
            get { return areaThemed; }
            set
            {
                if (areaThemed != value)
                {
                    areaThemed = value;
                    if ((areaThemed & ThemedArea.ScrollBar) != 0)
                        ScrollBarStyle.SetUseFlatFocusRectangles(true);
                    else
                        ScrollBarStyle.SetUseFlatFocusRectangles(false);
                    Invalidate(true);
                }
            }
        }
        private bool UsingXPTheme
        {
            get { return enableWindowsThemes; }
            set
            {
                if (enableWindowsThemes != value)
                {
                    enableWindowsThemes = value;
                    RefreshLayout();
                }
            }
        }
        protected override void OnPaint(PaintEventArgs e)
        {
            ExplorerBarFormatStyle StylePrev = CreateDefaultAppearance();

            UpdateTheme();
            if (themeBuilder == null && enableWindowsThemes)
            {
                themeBuilder = new VisualRenderer(themeImages.Images[0],
                  themeImages.Images[1],
                  themeImages.Images[2]);
            }

            Region OriginalClip = e.Graphics.Clip;

            innerBounds = ClientRectangle;

            bool ownerDrawn = false;

            if (IsOwnerDrawnArea(OwnerDrawnArea.Background))
            {
                DrawExplorerBarAreaEventArgs de = new DrawExplorerBarAreaEventArgs(e.Graphics, this, ExplorerBarArea.Background, innerBounds, null);
                OnDrawExplorerBarArea(de);
                ownerDrawn = de.Handled;
            }

            if (!ownerDrawn)
                DrawBackground(e.Graphics, innerBounds, e.ClipRectangle, true);

            Region clientAreaRegion = new Region(innerBounds);
            //Update the graphics surface to reflect any changes
            e.Graphics.Clip = clientAreaRegion;

            DrawGroups(e.Graphics, e.ClipRectangle);
            clientAreaRegion.Dispose();
            clientAreaRegion = null;

            e.Graphics.Clip = OriginalClip;

            DrawBorder(e.Graphics);

            StylePrev.DisposeResources();

            if (themeBuilder != null)
            {
                themeBuilder.DisposeResources();
                themeBuilder = null;
            }

            base.OnPaint(e);
        }

        internal void DrawBorder(Graphics graphics)
        {
            if (EffectiveBorderStyle == BorderStyle.None)
                return;
            ExplorerBarFormatStyle style = CreateDefaultAppearance();
            //Check if we need to draw border
            if (!IsThemedArea(ThemedArea.Border))
            {
                //Draw border
                Color color = BackColor;
                innerBounds = PaintHelper.DrawBorder(graphics, color, flatBorderColor, ClientRectangle, EffectiveBorderStyle);
                return;
            }
            if (themeBuilder == null)
                themeBuilder = new VisualRenderer(themeImages.Images[0],
                  themeImages.Images[1],
                  themeImages.Images[2]);

            if (VisualStyleAreas.BorderStyle == VisualStyle.Office2003
                || (VisualStyleAreas.BorderStyle == VisualStyle.Default
                && this.VisualStyle == VisualStyle.Office2003))
            {
                Pen penBorder = new Pen(themeBuilder.borderColor);
                innerBounds =
                            PaintHelper.DrawBorder(graphics, penBorder, ClientRectangle);
                penBorder.Dispose();
                penBorder = null;
                return;
            }
            //draw border
            innerBounds =
                PaintHelper.DrawBorder(graphics, themeBuilder.BorderPen, ClientRectangle);

            //Draw the control's ClientRectangle highlight
            innerBounds =
                PaintHelper.DrawBorder(graphics, SystemPens.ControlLightLight, innerBounds);
        }

        private void UpdateTheme()
        {
            if (areaThemed != ThemedArea.None && VisualRenderer.UsesVisualStyles(this.VisualStyle == VisualStyle.Office2003))
            {
                UsingXPTheme = true;
                return;
            }
            UsingXPTheme = false;
        }

        internal void ToggleGroupExpanded(ExplorerBarGroup group)
        {
            GroupCancelEventArgs ce = new GroupCancelEventArgs(group);
            bool expand = !group.Expanded;
            if (group.Expanded)
                OnGroupCollapsing(ce);
            else
                OnGroupExpanding(ce);
            if (!ce.Cancel)
            {
                GroupEventArgs ge = new GroupEventArgs(group);
                group.SetExpanded(expand);
                if (effect != Effect.None && !DesignMode && !containersLaidOut && !spanningGroups)
                {
                    if (group.Items.Count > 0)
                        AnimateChangeGroup(group);
                }
                else
                    RefreshLayout();
                if (group.Expanded)
                    OnGroupExpanded(ge);
                else
                    OnGroupCollapsed(ge);
            }
        }

        private ExplorerBarItem GetItem(int x, int y)
        {
            if (groups.Count > 0)
            {
                foreach (ExplorerBarGroup group in groups)
                {
                    if (group.Visible)
                    {
                        foreach (ExplorerBarItem item in group.Items)
                        {
                            if (item.Visible && item.Bounds.Contains(x, y))
                                return item;
                        }
                    }
                }
            }
            return null;
        }

        #region OnMouseLeave
        /// <summary>
        /// If the mouse leaves the control, reset the Hot item and Hot group
        /// </summary>
        /// <param name="e">EventArgs</param>
        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);

            //Reset the hot item and the hot group
            SetHotItem(null);
            SetHotGroup(null);
        }
        #endregion

        #region OnMouseUp

        /// <summary>
        /// Occurs when the mouse pointer is over the control and a mouse button is released.
        /// </summary>
        /// <param name="e">A <see cref="MouseEventArgs"/> that contains the event data.</param>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            ExplorerBarGroup eGroup;
            GroupCancelEventArgs ge;
            GroupEventArgs grpe;

            if (HotGroup != null
                && (HotGroup.State == ItemState.Selected || HotGroup.State == ItemState.SelectedFocus)
                && HotGroup.Enabled)
            {
                HotGroup.HeaderPressed = false;

                if (innerAreaPressed)
                {
                    if (hoveringGroup.InnerAreaBounds.Contains(e.X, e.Y))
                    {
                        //If the inner area of the group is clicked, raise the group close
                        //cancelable events, and if Cancel = false then close the group as well
                        eGroup = hoveringGroup;
                        ge = new GroupCancelEventArgs(eGroup);
                        OnGroupClosing(ge);
                        if (!ge.Cancel)
                        {
                            eGroup.Visible = false;
                            grpe = new GroupEventArgs(eGroup);
                            OnGroupClosed(grpe);
                        }
                    }
                }
                else if (pressedGroup == HotGroup)
                {
                    eGroup = HotGroup;

                    //If we clicked, but not on the expand button, fire the GroupClick event
                    if (!eGroup.ExpandButtonRect.Contains(e.X, e.Y))
                    {
                        grpe = new GroupEventArgs(HotGroup);
                        OnGroupClick(grpe);
                    }

                    SetActiveGroup(eGroup);
                    if (eGroup.Expandable)
                    {
                        eGroup.Expanded = !(eGroup.Expanded);
                        Invalidate(eGroup.HeaderBounds);
                    }
                    if (hoveringGroup != null)
                        HotGroup.State = ItemState.Focus;
                }
            }
            else if (pressedItem != null)
            {
                if (pressedItem == GetItemAt(e.X, e.Y))
                {
                    //Fire the ItemClick event
                    ItemEventArgs ie = new ItemEventArgs(pressedItem);
                    SelectedItem = pressedItem;
                    SetActiveItem(pressedItem);
                    OnItemClick(ie);
                }
            }
            innerAreaPressed = false;
            pressedGroup = null;
            pressedItem = null;
        }
        #endregion

        #region OnMouseDown

        /// <summary>
        /// Occurs when the mouse pointer is over the control and a mouse button is pressed.
        /// </summary>
        /// <param name="e">A <see cref="MouseEventArgs"/> that contains the event data.</param>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);

            if (e.Button == MouseButtons.Left)
            {
                //Workaround to get Mouse down on Inactive Window.
                if (selectable)
                    PaintHelper.Focus(this);
                ExplorerBarGroup group = GetGroup(e.X, e.Y);
                if (group != null && group.Enabled && Enabled)
                {
                    innerAreaPressed = group.InnerAreaBounds.Contains(e.X, e.Y);

                    group.State = ItemState.SelectedFocus;

                    if (innerAreaPressed)
                        group.HeaderPressed = true;
                    else
                        SetHotGroup(group);

                    pressedGroup = group;

                    return;
                }

                ExplorerBarItem HotItem = GetItem(e.X, e.Y);

                if (HotItem != null &&
                    HotItem.Visible &&
                    HotItem.ItemType == ItemType.LinkButton &&
                    HotItem.Enabled &&
                    Enabled && HotItem.Group.Enabled && !HotItem.Container)
                {
                    pressedItem = HotItem;
                }
            }
        }
        #endregion

        #region ChangeFormatStyle
        private ExplorerBarFormatStyle GetGroupStyle(ExplorerBarGroup group)
        {
            ExplorerBarFormatStyle style = CreateDefaultAppearance();
            ExplorerBarFormatStyle mergedStyle = style.Merge(groupsFormatStyle);
            ExplorerBarFormatStyle newStyle = mergedStyle.Merge(group.FormatStyle);
            if (mergedStyle != newStyle)
                mergedStyle.DisposeResources();
            if (style != newStyle)
                style.DisposeResources();
            return newStyle;
        }
        #endregion

        private ExplorerBarGroup HotGroup
        {
            get { return hoveringGroup; }
        }
        private void SetHotGroup(ExplorerBarGroup nHotGroup)
        {
            if (hoveringGroup != nHotGroup)
            {
                Rectangle rcBounds = Rectangle.Empty;
                if (hoveringGroup != null)
                {
                    HotGroup.HeaderPressed = false;
                    hoveringGroup.HeaderHot = false;
                    hoveringGroup.State = ItemState.Normal;
                    rcBounds = hoveringGroup.HeaderBounds;
                    rcBounds.Inflate(1, 1);
                    Invalidate(rcBounds);
                }

                hoveringGroup = nHotGroup;

                if (hoveringGroup != null)
                {
                    if (hoveringGroup.State != ItemState.Selected
                        && hoveringGroup.State != ItemState.SelectedFocus
                        && !hoveringGroup.HeaderHot)
                        hoveringGroup.State = ItemState.Focus;
                    rcBounds = hoveringGroup.HeaderBounds;
                    rcBounds.Inflate(1, 1);
                    Invalidate(rcBounds);
                }
            }
            else
                if (hoveringGroup != null && hoveringGroup.State != ItemState.SelectedFocus)
                {
                    if (nHotGroup.HeaderHot || innerAreaPressed)
                        hoveringGroup.State = ItemState.Normal;
                    else
                    {
                        hoveringGroup.State = ItemState.Focus;
                        Rectangle rcBounds = hoveringGroup.HeaderBounds;
                        rcBounds.Inflate(1, 1);
                        Invalidate(rcBounds);
                    }
                }
        }

        private ExplorerBarItem ActiveItem
        {
            get { return activeItem; }
        }
        private void SetActiveItem(ExplorerBarItem nSelItem)
        {
            if (activeItem != nSelItem)
            {
                if (!selectable && nSelItem != null)
                    return;
                activeItem = nSelItem;
                if (activeItem != null)
                {
                    if (!ActiveItem.Container && !Focused)
                        PaintHelper.Focus(this);
                    activeGroup = null;
                }
                SelectedItem = nSelItem;
                Invalidate();
            }
        }

        private ExplorerBarGroup ActiveGroup
        {
            get
            {
                if (activeGroup != null)
                    return activeGroup;
                return (activeItem != null ? activeItem.Group : null);
            }
        }

        private void SetActiveGroup(ExplorerBarGroup _selGroup)
        {
            if (activeGroup != _selGroup)
            {
                if (!selectable && _selGroup != null)
                    return;
                activeGroup = _selGroup;
                if (activeGroup != null)
                    activeItem = null;

                Invalidate();
            }
        }

        private ExplorerBarItem HotItem
        {
            get { return hoveringItem; }
        }
        private void SetHotItem(ExplorerBarItem nHotItem)
        {
            if (nHotItem != hoveringItem)
            {
                if (hoveringItem != null)
                {
                    hoveringItem.itemState = ItemState.Normal;
                    Invalidate(hoveringItem.Bounds);
                }

                hoveringItem = nHotItem;
                if (hoveringItem != null)
                {
                    if (hoveringItem.itemState != ItemState.SelectedFocus)
                        hoveringItem.itemState = ItemState.Focus;

                    Invalidate(hoveringItem.Bounds);
                }

            }
        }

        private void SetCursor(Cursor csr)
        {
            if (csr == null)
            {
                if (previousCursor != null)
                {
                    Cursor = previousCursor;
                    previousCursor = null;
                }
            }
            else if (csr != Cursor)
            {
                if (previousCursor == null)
                    previousCursor = Cursor;
                Cursor = csr;
            }
        }
        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);

            ExplorerBarGroup gb = GetGroup(e.X, e.Y);

            if (gb != null)
            {
                SetCursor(gb.Cursor);

                if (gb.ToolTipText != string.Empty)
                {
                    if (lastMouseHoverOverGroup != gb.InstanceID)
                    {
                        lastMouseHoverOverGroup = gb.InstanceID;
                        lastMouseHoverOverArea = -1;
                        CreateTip(gb.ToolTipText);
                    }
                }
                else if (toolTip1 != null)
                {
                    toolTip1.Dispose();
                    toolTip1 = null;
                    lastMouseHoverOverArea = -1;
                    lastMouseHoverOverGroup = -1;
                }

                if (e.Button == MouseButtons.Left)
                {
                    if (innerAreaPressed)
                        gb.HeaderPressed = gb.InnerAreaBounds.Contains(e.X, e.Y);
                    else
                        gb.State = ItemState.SelectedFocus;
                }

                SetHotItem(null);

                //Mark the group we are hovering over
                gb.HeaderHot = (gb.InnerAreaBounds.Contains(e.X, e.Y));

                SetHotGroup(gb);
            }
            else
            {
                SetHotGroup(null);

                ExplorerBarItem it = GetItem(e.X, e.Y);

                if (it != null)
                {
                    SetCursor(it.Cursor);

                    if (it.ToolTipText != string.Empty
                        && lastMouseHoverOverArea != it.InstanceID)
                    {
                        lastMouseHoverOverArea = it.InstanceID;
                        lastMouseHoverOverGroup = -1;
                        CreateTip(it.ToolTipText);
                    }
                    SetHotItem(it);
                }
                else
                {
                    SetCursor(null);

                    if (toolTip1 != null)
                    {
                        toolTip1.Dispose();
                        toolTip1 = null;
                        lastMouseHoverOverArea = -1;
                        lastMouseHoverOverGroup = -1;
                    }
                    SetHotItem(null);
                }
            }

        }
        [DefaultValue(true)]
        [Description("Indicates whether a ToolTip is shown when the mouse passes over a group or item.")]
        public bool ShowToolTips
        {
            get { return enableToolTips; }
            set { enableToolTips = value; }
        }
        private void CreateTip(string text)
        {
            if (Form == null || Form.ContainsFocus)
            {
                if (enableToolTips)
                {
                    if (toolTip1 != null)
                    {
                        toolTip1.Dispose();
                        toolTip1 = null;
                    }
                    toolTip1 = new ToolTip();
                    toolTip1.SetToolTip(this, text);
                }
            }
        }

        #region HitTest
        /// <summary>
        /// Returns an object providing details about a <see cref="ExplorerBar"/> area under the mouse pointer.
        /// </summary>
        /// <returns>An object providing details about a <see cref="ExplorerBar"/> area under the mouse pointer.</returns>
        public HitTest HitTest()
        {
            Point pt = Cursor.Position;
            pt = PointToClient(pt);

            return HitTest(pt);
        }
        /// <summary>
        /// Returns an object providing details about a <see cref="ExplorerBar"/> area under the specified X,Y coordinates.
        /// </summary>
        /// <returns>An object providing details about a <see cref="ExplorerBar"/> area under the specified X,Y coordinates.</returns>
        /// <param name="x">The x coordinate</param>
        /// <param name="y">The y coordinate</param>

        #endregion
        public HitTest HitTest(int x, int y)
        {
            Point pt = new Point(x, y);
            return HitTest(pt);
        }
        public HitTest HitTest(Point pt)
        {
            if (scrollBar.Bounds.Contains(pt) && scrollBar.Visible)
                return Janus.Windows.ExplorerBar.HitTest.ScrollBar;

            HitTest hitTest;
            foreach (ExplorerBarGroup group in groups)
            {
                if (group.HeaderBounds.Contains(pt))
                    hitTest = Janus.Windows.ExplorerBar.HitTest.ExplorerBarGroup;
                else if (group.ContainerBounds.Contains(pt))
                    hitTest = Janus.Windows.ExplorerBar.HitTest.ExplorerBarItem;
                else
                    continue;
                return hitTest;
            }
            return Janus.Windows.ExplorerBar.HitTest.None;
        }

        #region OnItemClick
        /// <summary>
        /// Call this method to have the ItemClick event fired when you wish
        /// </summary>
        /// <param name="item">The item that is being hit</param>
        internal void FireItemClick(ExplorerBarItem item)
        {
            ItemEventArgs ie = new ItemEventArgs(item);
            OnItemClick(ie);
        }

        #endregion
        /// <summary>
        /// Gets the item under the cursor
        /// </summary>
        /// <returns>The item under the cursor</returns>
        public ExplorerBarItem GetItemAt()
        {
            Point pt = Cursor.Position;
            pt = PointToClient(pt);
            return GetItem(pt.X, pt.Y);
        }

        /// <summary>
        /// Gets the item based upon X,Y coordinates
        /// </summary>
        /// <param name="x">The x coord</param>
        /// <param name="y">The y coord</param>
        /// <returns>An item if we are over an item and null otherwise</returns>
        public ExplorerBarItem GetItemAt(int x, int y)
        {
            return GetItem(x, y);
        }

        /// <summary>
        /// Gets the item based upon a point
        /// </summary>
        /// <param name="point">The point to query</param>
        /// <returns>Returns an item if the point supplied intersects an item, otherwise returns null</returns>
        public ExplorerBarItem GetItemAt(Point point)
        {
            return GetItem(point.X, point.Y);
        }

        /// <summary>
        /// Gets the group under the cursor
        /// </summary>
        /// <returns>The group under cursor</returns>
        public ExplorerBarGroup GetGroupAt()
        {
            Point pt = Cursor.Position;
            pt = PointToClient(pt);
            return GetGroup(pt.X, pt.Y);
        }

        /// <summary>
        /// Gets the group based upon its coords
        /// </summary>
        /// <param name="x">The x coordinate of the group to get</param>
        /// <param name="y">The y coordinate of the group to get</param>
        /// <returns>Returns a group if one is present at the X,Y coordinates, otherwise returns null</returns>
        public ExplorerBarGroup GetGroupAt(int x, int y)
        {
            return GetGroup(x, y);
        }

        /// <summary>
        /// Gets the group based upon a point
        /// </summary>
        /// <param name="point">The point to query</param>
        /// <returns>Returns a group if one was derived at the point, otherwise returns null</returns>
        public ExplorerBarGroup GetGroupAt(Point point)
        {
            return GetGroup(point.X, point.Y);
        }

        private ExplorerBarGroup GetGroup(int x, int y)
        {
            foreach (ExplorerBarGroup group in groups)
            {
                if (group.Visible &&
                    group.HeaderBounds.Contains(x, y))
                {
                    return group;
                }
            }
            return null;
        }

        [DefaultValue(-1)]
        [Description("Gets or sets a value specifying the level of alpha (transparency) used to draw the objects in the " + nameof(ExplorerBar) + " control.")]
        public int Alpha
        {
            get { return alpha; }
            set
            {
                if (value < -1 || value > 255)
                    throw new ArgumentOutOfRangeException();
                if (value != alpha)
                {
                    alpha = value;
                    Invalidate(true);
                }
            }
        }

        [DefaultValue(AlphaMode.Opaque)]
        [Description("Specifies the level of alpha to use in the " + nameof(ExplorerBar) + " control.")]
        public AlphaMode AlphaMode
        {
            get { return alphaMode; }
            set
            {
                if (!Enum.IsDefined(typeof(AlphaMode), value))
                    throw new InvalidEnumArgumentException();

                if (value == AlphaMode.Empty)
                    throw new ArgumentException();

                if (alphaMode != value)
                {
                    alphaMode = value;
                    Invalidate(true);
                }
            }
        }

        [DefaultValue(AlphaMode.Empty)]
        [Description("Specifies the level of alpha (transparency) to use in the background.")]
        public AlphaMode BackColorAlphaMode
        {
            get { return backColorAlphaMode; }
            set
            {
                if (!Enum.IsDefined(typeof(AlphaMode), value))
                    throw new InvalidEnumArgumentException();

                if (value != BackColorAlphaMode)
                {
                    backColorAlphaMode = value;
                    Invalidate(true);
                }
            }
        }

        [DefaultValue(AlphaMode.Empty)]
        [Description("Specifyies the level of alpha (transparency) to use in the foreground.")]
        public AlphaMode ForeColorAlphaMode
        {
            get { return foreColorAlphaMode; }
            set
            {
                if (!Enum.IsDefined(typeof(AlphaMode), value))
                    throw new InvalidEnumArgumentException();

                if (foreColorAlphaMode != value)
                {
                    foreColorAlphaMode = value;
                    Invalidate(true);
                }

            }
        }

        private AlphaMode GetBackColorAlphaMode()
        {
            if (BackColorAlphaMode != AlphaMode.Empty)
                return BackColorAlphaMode;
            return alphaMode;
        }
        private AlphaMode GetForeColorAlphaMode()
        {
            if (foreColorAlphaMode != AlphaMode.Empty)
                return foreColorAlphaMode;
            return alphaMode;
        }
        #region Event Defintions

        /// <summary>
        /// Event fired when an <see cref="ExplorerBarGroup"/> is about to be expanded by either a programmatic modification or user interaction.
        /// </summary>
        [Description("Event fired when an ExplorerBarGroup is about to be expanded by either a programmatic modification or user interaction.")]
        public event GroupCancelEventHandler GroupExpanding
        {
            add { Events.AddHandler(groupExpandingEvent, value); }
            remove { Events.RemoveHandler(groupExpandingEvent, value); }
        }
        protected virtual void OnGroupExpanding(GroupCancelEventArgs e)
        {
            if (Events[groupExpandingEvent] is GroupCancelEventHandler handler) handler(this, e);
        }

        /// <summary>
        /// Event fired when an <see cref="ExplorerBarGroup"/> is about to be closed by user interaction.
        /// </summary>
        [Description("Event fired when an ExplorerBarGroup is about to be closed by user interaction.")]
        public event GroupCancelEventHandler GroupClosing
        {
            add { Events.AddHandler(groupClosingEvent, value); }
            remove { Events.RemoveHandler(groupClosingEvent, value); }
        }
        protected virtual void OnGroupClosing(GroupCancelEventArgs e)
        {
            if (Events[groupClosingEvent] is GroupCancelEventHandler handler) handler(this, e);
        }

        /// <summary>
        /// Event fired when an <see cref="ExplorerBarGroup"/> is closed by user interaction.
        /// </summary>
        [Description("Event fired when an ExplorerBarGroup is closed by user interaction.")]
        public event GroupEventHandler GroupClosed
        {
            add { Events.AddHandler(groupClosedEvent, value); }
            remove { Events.RemoveHandler(groupClosedEvent, value); }
        }
        protected virtual void OnGroupClosed(GroupEventArgs e)
        {
            if (Events[groupClosedEvent] is GroupEventHandler handler) handler(this, e);
        }

        /// <summary>
        /// Event fired when an <see cref="ExplorerBarGroup"/> is about to be collapsed by either a programmatic modification or user interaction.
        /// </summary>
        [Description("Event fired when an ExplorerBarGroup is about to be collapsed by either a programmatic modification or user interaction.")]
        public event GroupCancelEventHandler GroupCollapsing
        {
            add { Events.AddHandler(groupCollapsingEvent, value); }
            remove { Events.RemoveHandler(groupCollapsingEvent, value); }
        }
        protected virtual void OnGroupCollapsing(GroupCancelEventArgs e)
        {
            if (Events[groupCollapsingEvent] is GroupCancelEventHandler handler) handler(this, e);
        }

        /// <summary>
        /// Event fired when an <see cref="ExplorerBarGroup"/> was expanded by either a programmatic modification or user interaction.
        /// </summary>
        [Description("Event fired when an ExplorerBarGroup was expanded by either a programmatic modification or user interaction.")]
        public event GroupEventHandler GroupExpanded
        {
            add { Events.AddHandler(groupExpandedEvent, value); }
            remove { Events.RemoveHandler(groupExpandedEvent, value); }
        }
        protected virtual void OnGroupExpanded(GroupEventArgs e)
        {
            if (Events[groupExpandedEvent] is GroupEventHandler handler) handler(this, e);
        }

        /// <summary>
        /// Event fired when an <see cref="ExplorerBarGroup"/> was collapsed by either a programmatic modification or user interaction.
        /// </summary>
        [Description("Event fired when an ExplorerBarGroup was collapsed by either a programmatic modification or user interaction.")]
        public event GroupEventHandler GroupCollapsed
        {
            add { Events.AddHandler(groupCollapsedEvent, value); }
            remove { Events.RemoveHandler(groupCollapsedEvent, value); }
        }
        protected virtual void OnGroupCollapsed(GroupEventArgs e)
        {
            if (Events[groupCollapsedEvent] is GroupEventHandler handler) handler(this, e);
        }

        /// <summary>
        /// Raised after a layout is loaded.
        /// </summary>
        [Description("Occurs after a layout is loaded.")]
        public event EventHandler LayoutLoad
        {
            add { Events.AddHandler(LayoutLoadEvent, value); }
            remove { Events.RemoveHandler(LayoutLoadEvent, value); }
        }
        protected virtual void OnLayoutLoad(EventArgs e)
        {
            if (Events[LayoutLoadEvent] is EventHandler handler) handler(this, e);
        }

        /// <summary>
        /// Raised after the <see cref="CurrentLayout"/> property has changed.
        /// </summary>
        [Description("Occurs after the CurrentLayout property has changed.")]
        public event EventHandler CurrentLayoutChanged
        {
            add { Events.AddHandler(CurrentLayoutChangedEvent, value); }
            remove { Events.RemoveHandler(CurrentLayoutChangedEvent, value); }
        }
        protected virtual void OnCurrentLayoutChanged(EventArgs e)
        {
            if (Events[CurrentLayoutChangedEvent] is EventHandler handler) handler(this, e);
        }

        /// <summary>
        /// Raised before the <see cref="CurrentLayout"/> property changes
        /// </summary>
        [Description("Occurs before the CurrentLayout property changes")]
        public event CancelEventHandler CurrentLayoutChanging
        {
            add { Events.AddHandler(CurrentLayoutChangingEvent, value); }
            remove { Events.RemoveHandler(CurrentLayoutChangingEvent, value); }
        }
        protected virtual void OnCurrentLayoutChanging(CancelEventArgs e)
        {
            if (Events[CurrentLayoutChangingEvent] is CancelEventHandler handler) handler(this, e);
        }

        /// <summary>
        /// Event fired when the user clicks on an <see cref="ExplorerBarItem"/>
        /// </summary>
        [Description("Event fired when the user clicks on an ExplorerBarItem.")]
        public event ItemEventHandler ItemClick
        {
            add { Events.AddHandler(itemClickEvent, value); }
            remove { Events.RemoveHandler(itemClickEvent, value); }
        }
        protected virtual void OnItemClick(ItemEventArgs e)
        {
            if (Events[itemClickEvent] is ItemEventHandler handler) handler(this, e);
        }

        #region ExplorerBarDNDEvents
        public event DrawExplorerBarAreaEventHandler DrawExplorerBarArea
        {
            add { Events.AddHandler(drawExplorerBarAreaEvent, value); }
            remove { Events.RemoveHandler(drawExplorerBarAreaEvent, value); }
        }
        protected virtual void OnDrawExplorerBarArea(DrawExplorerBarAreaEventArgs e)
        {
            if (Events[drawExplorerBarAreaEvent] is DrawExplorerBarAreaEventHandler handler) handler(this, e);
        }
        #endregion

        /// <summary>
        /// Event fired when the user clicks on a <see cref="ExplorerBarGroup"/>.
        /// </summary>
        [Description("Event fired when the user clicks on a ExplorerBarGroup.")]
        public event GroupEventHandler GroupClick
        {
            add { Events.AddHandler(groupClickEvent, value); }
            remove { Events.RemoveHandler(groupClickEvent, value); }
        }
        protected virtual void OnGroupClick(GroupEventArgs e)
        {
            if (Events[groupClickEvent] is GroupEventHandler handler) handler(this, e);
        }
        #endregion
    }
}
#pragma warning restore 1591
