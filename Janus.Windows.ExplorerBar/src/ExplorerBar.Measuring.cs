/*
 * Lays out the explorer bar's groups and items as rectangles, handles mnemonic keys, focus and
 * parent-form activation, and keeps the vertical scroll bar in step with the measured content
 * height. Layout is lazy: the background paint path calls MeasureGroups when itemsMeasured is
 * false. The two-argument overload sizes the overlay and scroll bar, works out the width left for
 * content, and then either stacks groups in one column or hands off to the multi-column overload.
 * Both passes write HeaderRectangle, ContainerBounds and BoundsInternal onto groups and items,
 * show or hide container controls and store innerHeight. They may then flip scroll bar visibility
 * and run the whole measurement again at the new width, while property setters and resize, font
 * and visibility changes call RefreshLayout.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Security;
using System.Security.Permissions;
using System.Windows.Forms;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.ExplorerBar
{
    /// <summary>
    /// Represents the ExplorerBar control.
    /// </summary>
    public partial class ExplorerBar : Control, ISupportInitialize, IJanusXmlLayoutsSupport, IJanusControl
    {
        /// <summary>
        /// Unhooks the focus handlers that OnControlAdded attached. When the removed container
        /// still belongs to a group or item flagged as using a container, it clears that flag and
        /// calls RefreshLayout. The type test is exact, so subclasses of
        /// ExplorerBarContainerControl are skipped here.
        /// </summary>
        protected override void OnControlRemoved(ControlEventArgs e)
        {
            base.OnControlRemoved(e);

            if (e.Control.GetType() == typeof(ExplorerBarContainerControl))
            {
                ExplorerBarContainerControl c = (ExplorerBarContainerControl)e.Control;

                c.Enter -= new EventHandler(ContainerControl_OnGotFocus);
                c.Leave -= new EventHandler(ContainerControl_OnLostFocus);

                // The group is checked first; the item's flag is only cleared when the container
                // has no group that is still flagged as a container.
                if (c.group != null && c.group.Container)
                {
                    c.group.Container = false;
                    this.RefreshLayout();
                }
                else if (c.item != null && c.item.container)
                {
                    c.item.Container = false;
                    this.RefreshLayout();
                }
            }
        }

        /// <summary>
        /// Focus cues are turned off when focus is lost; a repaint is requested only when an active
        /// item exists, and with none nothing is invalidated.
        /// </summary>
        protected override void OnLostFocus(EventArgs e)
        {
            base.OnLostFocus(e);

            this.showFocusCues = false;

            if (this.activeItem != null)
            {
                this.Invalidate();
            }
        }
        /// <summary>
        /// Header rectangles are cleared for every group, visible or not, before the layout is
        /// refreshed, so no header bounds computed for the old reading direction remain; the base
        /// handler runs last.
        /// </summary>
        protected override void OnRightToLeftChanged(EventArgs e)
        {
            foreach (ExplorerBarGroup group in groups)
            {
                group.HeaderRectangle = Rectangle.Empty;
            }

            this.RefreshLayout();

            base.OnRightToLeftChanged(e);
        }

        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);

            if (this.activeItem != null)
            {
                this.Invalidate();
            }
        }

        /// <summary>
        /// The parent form is looked up under an asserted UIPermission for all windows, and the
        /// finally block reverts the assertion so it never outlives the call. SetParentHandlers
        /// then moves the activation subscriptions to the form found, or detaches them when there
        /// is none.
        /// </summary>
        protected override void OnParentChanged(EventArgs e)
        {
            base.OnParentChanged(e);

            UIPermission uiPerm = new UIPermission(UIPermissionWindow.AllWindows);
            uiPerm.Assert();
            try
            {
                this.SetParentHandlers(FindForm());
            }
            finally
            {
                CodeAccessPermission.RevertAssert();
            }
        }
        /// <summary>
        /// Returns the cached parentForm when one is set; otherwise it looks the form up on each
        /// call under the same asserted permission as OnParentChanged, without caching the result.
        /// </summary>
        private Form Form
        {
            get
            {
                if (parentForm == null)
                {
                    UIPermission uiPerm = new UIPermission(UIPermissionWindow.AllWindows);
                    uiPerm.Assert();
                    try
                    {
                        return FindForm();
                    }
                    finally
                    {
                        CodeAccessPermission.RevertAssert();
                    }
                }
                else
                {
                    return parentForm;
                }
            }
        }

        /// <summary>
        /// Moves the Activated and Deactivate subscriptions from the previously cached form to the
        /// given one. Passing the same form does nothing, which prevents a second subscription, and
        /// passing null only detaches from the old form.
        /// </summary>
        private void SetParentHandlers(Form parentForm)
        {
            if (this.parentForm != parentForm)
            {
                if (this.parentForm != null)
                {
                    this.parentForm.Activated -= new EventHandler(parentForm_Activation);
                    this.parentForm.Deactivate -= new EventHandler(parentForm_Activation);
                }

                this.parentForm = parentForm;

                if (this.parentForm != null)
                {
                    this.parentForm.Activated += new EventHandler(parentForm_Activation);
                    this.parentForm.Deactivate += new EventHandler(parentForm_Activation);
                }
            }
        }

        /// <summary>
        /// Shared by activation and deactivation; it repaints only when an active item exists.
        /// </summary>
        private void parentForm_Activation(object sender, EventArgs e)
        {
            if (this.activeItem != null)
            {
                this.Invalidate();
            }
        }
        /// <summary>
        /// Subscribes to Enter and Leave of container controls so their focus changes reach the
        /// bar; OnControlRemoved removes these same handlers, and only the exact container type is
        /// matched.
        /// </summary>
        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);

            if (e.Control.GetType() == typeof(ExplorerBarContainerControl))
            {
                ExplorerBarContainerControl c = (ExplorerBarContainerControl)e.Control;
                c.Enter += new EventHandler(ContainerControl_OnGotFocus);
                c.Leave += new EventHandler(ContainerControl_OnLostFocus);
            }
        }

        /// <summary>
        /// True when the text holds an ampersand anywhere, including as its last character.
        /// </summary>
        private bool CharMnemonicMatch(string text)
        {
            int amper = text.IndexOf('&');
            if (amper != -1)
            {
                return true;
            }
            return false;
        }
        /// <summary>
        /// Returns the character right after the first ampersand, for example 'A' for "Save
        /// &amp;As"; when there is no ampersand or it ends the text, '0' is returned instead.
        /// </summary>
        private char SearchMnemonic(string text)
        {
            int amper = text.IndexOf('&');
            char charCode = '0';
            if (amper != -1 && amper < text.Length - 1)
            {
                charCode = text[amper + 1];
            }
            return charCode;
        }

        /// <summary>
        /// Scans groups in collection order and stops at the first match, trying a group's own
        /// caption before its items. Only visible, enabled groups whose caption is shown are
        /// considered, so items in a group with a hidden caption cannot be reached this way, while
        /// items of a collapsed group still can. The lowercased mnemonic is compared with charCode
        /// as received, and when nothing matches the base implementation decides.
        /// </summary>
        protected override bool ProcessMnemonic(char charCode)
        {
            //Implementation dor mnemonic char in Group headers
            if (Enabled && Visible)
            {
                foreach (ExplorerBarGroup group in this.Groups)
                {
                    if (group.Visible && group.Enabled && group.ShowGroupCaption)
                    {
                        if (CharMnemonicMatch(group.Text))
                        {
                            char charCodeGroup = char.ToLower(SearchMnemonic(group.Text));
                            if (charCode == charCodeGroup)
                            {
                                GroupEventArgs e = new GroupEventArgs(group);
                                // An expandable group toggles its expanded state before the click
                                // event is raised; a non-expandable group only raises the click.
                                if (group.Expandable)
                                {
                                    group.Expanded = !group.Expanded;
                                }
                                OnGroupClick(e);
                                return true;
                            }
                        }
                        //Group items
                        foreach (ExplorerBarItem item in group.Items)
                        {
                            // Disabled or hidden items are skipped, and a matching item only
                            // raises the item click event here.
                            if (item.Enabled && item.Visible && CharMnemonicMatch(item.Text))
                            {
                                char charCodeItem = char.ToLower(SearchMnemonic(item.Text));
                                if (charCode == charCodeItem)
                                {
                                    ItemEventArgs e = new ItemEventArgs(item);
                                    OnItemClick(e);
                                    return true;
                                }
                            }
                        }
                    }
                }
            }
            return base.ProcessMnemonic(charCode);
        }

        /// <summary>
        /// Multi-column layout. Groups flow left to right across cPanels columns, wrapping back to
        /// column 1 when the columns run out, and each group starts below the lowest bottom of the
        /// columns it covers. The spans array holds the current bottom of each column, and the
        /// content height is taken from the tallest column. Scroll bar visibility is then settled,
        /// and if it changes the layout restarts through the two-argument overload.
        /// </summary>
        private void MeasureGroups(Graphics g, ExplorerBarFormatStyle inheritedFormatStyle, int availableSpace)
        {
            int cPanels = this.Columns;

            // if no panels are visible,
            // set cPanels to 1.
            int visible = 0;
            // Visible groups count by their ColumnSpan, so a group spanning 2 counts as 2 and a
            // span of 0 counts as none; with Columns at 4 and visible spans totalling 2, only 2
            // columns are laid out and each gets half the width.
            foreach (ExplorerBarGroup foo in this.groups)
            {
                if (foo.Visible)
                {
                    visible += foo.ColumnSpan;
                }
            }

            if (visible < cPanels)
            {
                cPanels = visible;
            }

            // Keeps the division below valid when no visible group contributes any span.
            if (cPanels == 0)
            {
                cPanels = 1;
            }

            // Columns share the space left after the gaps (columnSeparation) between them; for example 300
            // pixels, 3 columns and a gap of 10 give (300 - 20) / 3 = 93.
            int panelWidth = (availableSpace - ((cPanels - 1) * this.columnSeparation)) / cPanels;
            if (panelWidth < 0)
            {
                panelWidth = 0;
            }

            int offset = 0;
            int itemHeight = 0;
            int topOffset = 0;
            // Insets for standard items inside a flat-bordered group; they are reset for each
            // group and set from the visual style further down.
            int leftOffset = 0, widthReduction = 0, bottomPadding = 0;
            Rectangle groupRectangle;
            ExplorerBarContainerControl groupContainerControl;
            int groupContainerHeight;
            Rectangle groupContainerRectangle;
            // spanToGo carries the previous group's span into the next iteration, where it decides
            // how far currentLeft advances; starting at 1 covers the first group.
            int spanToGo = 1;
            ExplorerBarContainerControl containerControl ;
            int containerControlHeight;
            Rectangle containerControlRectangle;
            ExplorerBarFormatStyle groupItemsFS;
            int itemControlHeight;
            Rectangle itemControlRectangle;

            // finalFormatStyle is the group-level style shared by every group in this pass and
            // disposed after the loop; items layers the item-level style on top of it.
            ExplorerBarFormatStyle finalFormatStyle = inheritedFormatStyle.Merge(this.groupsFormatStyle);
            ExplorerBarFormatStyle items = finalFormatStyle.Merge(this.itemsFormatStyle);

            this.containersLaidOut = false;

            int[] spans = new int[cPanels];

            // Layout starts at the top margin, shifted up 8 pixels per scroll step; a
            // scrollPosition of 3 moves every rectangle 24 pixels up.
            offset = this.innerBounds.Top + this.topMargin - this.scrollPosition * 8;
            for (int i = 0; i < cPanels; i++)
            {
                spans[i] = offset;
            }

            // initialOffset is the common top of all columns, and each group's search for its
            // start position begins from it.
            int initialOffset = offset;
            int currentOffset = offset;

            // currentSpan is the 1-based column where the next visible group will start.
            int currentSpan = 1;
            int currentLeft = this.innerBounds.Left + this.leftMargin;
            // modWidth is the remainder lost to integer division; with 300 pixels, 3 columns and a
            // gap of 10 it is 300 - 20 - 279 = 1 pixel. xpanelWidth keeps the plain column width
            // because panelWidth is changed for each group.
            int modWidth = availableSpace - ((cPanels - 1) * this.columnSeparation) - panelWidth * cPanels;
            int xpanelWidth = panelWidth;
            bool hasItems = false;
            foreach (ExplorerBarGroup group in this.groups)
            {
                panelWidth = xpanelWidth;

                if (group.Visible)
                {
                    hasItems = false;
                    topOffset = 0;
                    leftOffset = 0;
                    widthReduction = 0;
                    bottomPadding = 0;

                    // Once the previous groups filled the last column the flow wraps to column 1,
                    // and a group starting in the last column gets the remainder pixels. This
                    // adjusted width only feeds the left position below, because panelWidth is
                    // recomputed from the span afterwards.
                    if (currentSpan > cPanels)
                    {
                        currentSpan = 1;
                        panelWidth -= modWidth;
                    }
                    else if (currentSpan == cPanels)
                    {
                        panelWidth += modWidth;
                    }

                    // currentLeft advances by the previous group's span; with a column width of
                    // 93, a gap of 10 and a previous span of 1, it moves (93 + 10) * 1 - 1 = 102
                    // pixels right.
                    if (currentSpan == 1)
                    {
                        currentLeft = this.innerBounds.Left + this.leftMargin;
                    }
                    else
                    {
                        currentLeft += (panelWidth + this.columnSeparation) * spanToGo - spanToGo;
                    }

                    // Resolve formatting
                    ExplorerBarFormatStyle formatStyle = finalFormatStyle.Merge(group.FormatStyle);

                    // A span of 0 fills the rest of the row, and a span larger than the columns
                    // left is clipped to them; with 3 columns, a group starting in column 2 with a
                    // span of 5 covers 3 - (2 - 1) = 2 columns.
                    if (group.ColumnSpan == 0)
                    {
                        spanToGo = cPanels - (currentSpan - 1);
                    }
                    else if (group.ColumnSpan > cPanels - (currentSpan - 1))
                    {
                        spanToGo = cPanels - (currentSpan - 1);
                    }
                    else
                    {
                        spanToGo = group.ColumnSpan;
                    }

                    // spanningGroups is cleared at the start of the two-argument overload and
                    // stays set for the pass once any group spans more than one column.
                    if (spanToGo > 1)
                    {
                        this.spanningGroups = true;
                    }

                    // The group starts at the lowest bottom among the columns it covers; with
                    // column bottoms 50, 120 and 80, a group in column 1 spanning 2 starts at 120,
                    // leaving a gap under column 1.
                    currentOffset = initialOffset;
                    for (int count = 0; count < spanToGo; count++)
                    {
                        offset = spans[currentSpan + count - 1];

                        if (offset > currentOffset)
                        {
                            currentOffset = offset;
                        }
                    }

                    // colStart records the 1-based column the group starts in.
                    group.colStart = currentSpan;

                    offset = currentOffset;

                    // Now that we know the column and the vertical
                    // location for the group, calculate the group
                    // height.
                    panelWidth = xpanelWidth * spanToGo;
                    // A spanning group's width covers its columns and the gaps between them, for
                    // example 93 * 2 + 10 = 196 for a span of 2.
                    if (spanToGo > 1)
                    {
                        panelWidth += (spanToGo - 1) * this.columnSeparation;
                    }

                    // A hidden caption forces the height to 0 before the negative check, so no
                    // measuring happens; a negative HeaderHeight means the height is measured from
                    // the group's style.
                    itemHeight = group.HeaderHeight;
                    if (!group.ShowGroupCaption)
                    {
                        itemHeight = 0;
                    }
                    if (itemHeight < 0)
                    {
                        itemHeight = this.GetGroupHeaderHeight(g, group, formatStyle);
                    }

                    // The merged style is disposed only when Merge returned a separate object, so
                    // the shared finalFormatStyle stays usable for later groups.
                    if (formatStyle != finalFormatStyle)
                    {
                        formatStyle.DisposeResources();
                    }

                    // Now, update the layout to reflect this.
                    groupRectangle = new Rectangle(currentLeft, offset, panelWidth, itemHeight);
                    group.HeaderRectangle = groupRectangle;
                    offset += itemHeight;

                    // A container group's body is a single hosted control; a missing container is
                    // created, and a container without an owner is bound to this bar and group.
                    if (group.Container)
                    {
                        // The group is displayed in a container control.
                        this.containersLaidOut = true;
                        hasItems = true;

                        if (group.ContainerControl == null)
                        {
                            this.AddContainer(group);
                        }

                        groupContainerControl = group.ContainerControl;
                        if (groupContainerControl.owner == null)
                        {
                            groupContainerControl.owner = this;
                            groupContainerControl.group = group;
                        }
                        // When expanded, a negative ContainerHeight defaults to 100 and that
                        // default is written back onto the group; when collapsed, the control is
                        // hidden and its bounds cleared.
                        if (group.Expanded)
                        {
                            groupContainerHeight = group.ContainerHeight;
                            groupContainerControl.Visible = true;

                            if (groupContainerHeight < 0)
                            {
                                groupContainerHeight = 100;
                                group.ContainerHeight = 100;
                            }

                            groupContainerRectangle = new Rectangle(
                                currentLeft, offset,
                                panelWidth, groupContainerHeight);

                            group.ContainerBounds = groupContainerRectangle;

                            groupContainerControl.Visible = true;
                            groupContainerControl.Enabled = group.Enabled;

                            offset += groupContainerHeight;
                        }
                        else
                        {
                            // Hide the container
                            groupContainerControl.Visible = false;
                            group.ContainerBounds = Rectangle.Empty;
                        }

                        // Hide any item's container
                        foreach (ExplorerBarItem item in group.Items)
                        {
                            // Item containers are hidden and their bounds cleared, since a
                            // container group lays out none of its items.
                            if (item.Container)
                            {
                                item.BoundsInternal = Rectangle.Empty;
                                if (item.ContainerControl != null)
                                {
                                    item.ContainerControl.Visible = false;
                                }
                            }
                        }

                        // The group gap is added even when a container group is collapsed, and
                        // every column the group covers gets the new bottom.
                        offset += this.groupSeparation;
                        // Update span for next column.
                        for (int col = 0; col < spanToGo; col++)
                        {
                            spans[currentSpan + col - 1] = offset;
                        }
                    }
                    else
                    {
                        // Flat-bordered groups inset their items from the border. With the visual
                        // style tested here there is a 1-pixel top inset and 2 pixels of bottom
                        // padding; otherwise there is no top inset and 1 pixel of padding.
                        if (this.UseFlatBorder(group))
                        {
                            VisualStyle vs = this.GetVisualStyle(ExplorerArea.Items);
                            if (vs == VisualStyle.Office2003)
                            {
                                topOffset = 1;
                                leftOffset = 1;
                                widthReduction = 2;
                                bottomPadding = 2;
                            }
                            else
                            {
                                topOffset = 0;
                                leftOffset = 1;
                                widthReduction = 2;
                                bottomPadding = 1;
                            }
                        }

                        // Ok, now we have a fixed location for the
                        // current group.  Calculate each child item.
                        foreach (ExplorerBarItem item in group.Items)
                        {
                            // Items are laid out only when the group is expanded; hidden items and
                            // every item of a collapsed group get empty bounds and a hidden
                            // container.
                            if (group.Expanded && item.Visible)
                            {
                                hasItems = true;

                                // Uses the same owner binding as group containers; a negative item
                                // ContainerHeight defaults to 24 and is written back onto the
                                // item.
                                if (item.Container)
                                {
                                    this.containersLaidOut = true;
                                    if (item.ContainerControl == null)
                                    {
                                        this.AddContainer(item);
                                    }

                                    containerControl = item.ContainerControl;
                                    if (containerControl.owner == null)
                                    {
                                        containerControl.owner = this;
                                        containerControl.item = item;
                                    }

                                    containerControlHeight = item.ContainerHeight;
                                    containerControl.Visible = true;
                                    if (containerControlHeight < 0)
                                    {
                                        containerControlHeight = 24;
                                        item.ContainerHeight = 24;
                                    }

                                    containerControlRectangle = new Rectangle(
                                        currentLeft + leftOffset, offset + topOffset,
                                        panelWidth - widthReduction, containerControlHeight);
                                    item.BoundsInternal = containerControlRectangle;
                                    if (!containerControl.Visible)
                                    {
                                        containerControl.Visible = true;
                                    }

                                    containerControl.Enabled = item.Enabled;

                                    offset += containerControlHeight;
                                }
                                else
                                {
                                    // The style chain for a standard item is inherited, groups,
                                    // items, then the group's and the item's own styles; only the
                                    // intermediate merge is disposed once the item is measured.
                                    ExplorerBarFormatStyle groupItemInnerFormatStyle = items.Merge(group.FormatStyle);

                                    groupItemsFS = groupItemInnerFormatStyle.Merge(item.FormatStyle);
                                    itemControlHeight = item.Height;

                                    // A negative Height means the item is measured at the group's
                                    // full width, taking the flat border setting into account.
                                    if (itemControlHeight < 0)
                                    {
                                        itemControlHeight = this.MeasureItemHeight(g, item, groupItemsFS, panelWidth, this.UseFlatBorder(group));
                                    }

                                    itemControlRectangle = new Rectangle(
                                            currentLeft + leftOffset, offset + topOffset,
                                            panelWidth - widthReduction, itemControlHeight);

                                    item.BoundsInternal = itemControlRectangle;

                                    offset += itemControlHeight;

                                    groupItemInnerFormatStyle.DisposeResources();
                                }
                            }
                            else
                            {
                                // containersLaidOut is also set when a container is only hidden,
                                // so the flag covers passes where containers were hidden but none
                                // were placed.
                                item.BoundsInternal = Rectangle.Empty;
                                if (item.ContainerControl != null)
                                {
                                    item.ContainerControl.Visible = false;
                                    this.containersLaidOut = true;
                                }
                            }

                        }

                        // The bottom padding leaves room for the flat border below the last item.
                        offset += bottomPadding;

                        group.ContainerBounds = new Rectangle(currentLeft, group.HeaderRectangle.Bottom, panelWidth, offset - group.HeaderRectangle.Bottom);

                        // The gap is skipped only for a group with no header and a body of at most
                        // 1 pixel. The height is tested before an itemless body is cleared below,
                        // so a body made only of padding, such as 2 pixels, still earns the gap.
                        if (group.ContainerBounds.Height > 1 || group.HeaderRectangle.Height != 0)
                        {
                            offset += this.groupSeparation;
                        }

                        if (!hasItems)
                        {
                            group.ContainerBounds = Rectangle.Empty;
                        }

                        for (int col = 0; col < spanToGo; col++)
                        {
                            spans[currentSpan + col - 1] = offset;
                        }
                    }

                    // Moves the start column past the columns this group covered.
                    currentSpan += spanToGo;
                }
                else
                {
                    // Hidden groups lose all their bounds and every container they own is hidden,
                    // so none of their old rectangles survive the pass.
                    group.HeaderRectangle = Rectangle.Empty;
                    group.ContainerBounds = Rectangle.Empty;
                    if (group.ContainerControl != null)
                    {
                        group.ContainerControl.Visible = false;
                    }
                    foreach (ExplorerBarItem ex in group.Items)
                    {
                        ex.BoundsInternal = Rectangle.Empty;
                        if (ex.ContainerControl != null)
                        {
                            ex.ContainerControl.Visible = false;
                        }
                    }
                }
            }

            // The content bottom is the bottom of the tallest column.
            currentOffset = 0;
            for (int count = 0; count < cPanels; count++)
            {
                offset = spans[count];

                if (offset > currentOffset)
                {
                    currentOffset = offset;
                }
            }

            // minimumWrapWidth is reset before the scroll bar checks, which may raise it before
            // measuring again.
            this.minimumWrapWidth = 30;
            offset = currentOffset;

            finalFormatStyle.DisposeResources();
            this.itemsMeasured = true;

            // Removes the gap added after the last group, then takes back the scroll shift, so innerHeight
            // holds the content height whatever the scroll position.
            offset -= this.groupSeparation;
            offset += this.scrollPosition * 8;
            this.innerHeight = offset;

            // Content shorter than the view is treated as filling it, which keeps the scroll range
            // at one page.
            if (offset < this.innerBounds.Bottom)
            {
                offset = this.innerBounds.Bottom;
            }

            // Scroll values are in 8-pixel steps. With a 200-pixel view starting at 0,
            // clientWorkingArea is 25, and content ending at 400 gives 400 / 8 - 1 = 49, so the
            // bar is enabled. Content ending at 210 gives 26 - 1 = 25, which equals the page, and
            // the overflow bumps it to 26 so the last partial step can still be scrolled to.
            int clientWorkingArea = this.innerBounds.Height / 8;
            int scrollTest = offset / 8 - 1;
            if (scrollTest == clientWorkingArea && offset > this.innerBounds.Bottom)
            {
                scrollTest += 1;
            }
            this.UpdateScrollbarInfo(0, scrollTest, clientWorkingArea, this.scrollPosition);

            // Scrolling is needed only when the range exceeds one page.
            if (clientWorkingArea >= scrollTest)
            {
                this.scrollBar.Enabled = false;
            }
            else
            {
                this.scrollBar.Enabled = true;
            }
            // In Never mode the scroll position resets to 0 and the bar is hidden; if it was
            // showing, RefreshLayout is called so the freed width can be used.
            if (this.verticalScrollBarMode == VerticalScrollBar.Never)
            {
                this.scrollPosition = 0;
                if (this.scrollBar.Visible)
                {
                    this.scrollBar.Visible = false;
                    this.RefreshLayout();
                }
                else
                    this.scrollBar.Visible = false;
            }
            else if (!this.scrollBar.Enabled && this.verticalScrollBarMode == VerticalScrollBar.Automatic)
            {
                // In Automatic mode with nothing to scroll, a visible bar is hidden and the groups
                // are measured again at the full width unless an animation is running.
                this.scrollPosition = 0;
                if (this.scrollBar.Visible)
                {
                    this.scrollBar.Visible = false;
                    if (!this.animating && !this.scrollBar.Visible)
                    {
                        if (this.singleLineForced)
                        {
                            this.minimumWrapWidth = 30 + this.scrollBar.Width + 1;
                        }

                        this.MeasureGroups(g, inheritedFormatStyle);
                    }
                }
                else
                {
                    this.scrollBar.Visible = false;
                }
            }
            else if (!this.scrollBar.Visible)
            {
                // A bar that is needed but hidden is shown and the groups are measured again at
                // the narrower width unless animating; the two-argument overload recomputes
                // availableSpace from scrollBar.Visible, so the new width takes effect in that
                // pass.
                this.scrollBar.Visible = true;
                if (!this.animating && this.scrollBar.Visible)
                {
                    if (this.singleLineForced)
                    {
                        this.minimumWrapWidth = 30;
                    }

                    this.MeasureGroups(g, inheritedFormatStyle);
                }
            }
            else
            {
                // The bar is already visible and needed, so nothing is measured again.
                this.scrollBar.Visible = true;
            }
        }

        /// <summary>
        /// Gets the correct inner height of the control according to its content.
        /// </summary>
        [Browsable(false)]
        [DefaultValue(0)]
        public int InnerHeight
        {
            // Design mode always reports 0; otherwise this is the content height stored by the
            // last measurement, without the scroll shift.
            get
            {
                if (DesignMode)
                {
                    return 0;
                }
                return this.innerHeight;
            }
        }

        /// <summary>
        /// Entry point for layout. It clears the per-pass flags, sizes the overlay and scroll bar
        /// and works out the width left for content, then hands off to the multi-column overload
        /// when there is more than one column and at least one group. Otherwise it stacks every
        /// visible group in one column and settles scroll bar visibility, calling itself again when
        /// visibility flips so the pass reruns at the new width.
        /// </summary>
        private void MeasureGroups(Graphics g, ExplorerBarFormatStyle inheritedFormatStyle)
        {
            this.singleLineForced = false;
            this.spanningGroups = false;
            this.containersLaidOut = false;

            #region Control resized

            // Inner bounds are recomputed first because the overlay, the scroll bar and every
            // rectangle below are placed relative to them.
            this.ComputeInnerBounds();

            if (this.overlay == null)
            {
                this.overlay = new ExplorerBarOverlay(this);
            }
            // The overlay is added once and covers the whole client area. It shows only while overlayValue
            // is not zero.
            if (!this.Controls.Contains(this.overlay))
            {
                this.Controls.Add(this.overlay);
            }

            this.overlay.Value = this.overlayValue;
            this.overlay.Bounds = this.ClientRectangle;
            this.overlay.Visible = this.overlayValue == 0 ? false : true;

            #endregion

            // The bar's width is the system arrow height; it runs the full inner height along the
            // right edge, or along the left edge in right-to-left layout.
            int scrollWidth = SystemInformation.VerticalScrollBarArrowHeight;
            if (this.RightToLeft == RightToLeft.No)
            {
                this.scrollBar.SetBounds(this.innerBounds.Right - scrollWidth, this.innerBounds.Top, scrollWidth, this.innerBounds.Height);
            }
            else
            {
                this.scrollBar.SetBounds(this.innerBounds.Left, this.innerBounds.Top, scrollWidth, this.innerBounds.Height);
            }

            int offset = this.innerBounds.Top + this.topMargin - this.scrollPosition * 8;
            int left = this.innerBounds.Left + this.leftMargin;
            int availableSpace = 0;
            // A visible bar takes its width from the content, and in right-to-left layout content
            // also starts to its right. With an inner width of 200, margins of 5 and 5 and a
            // 17-pixel bar, content gets 200 - 10 - 17 = 173 pixels.
            if (this.scrollBar.Visible)
            {
                availableSpace = this.innerBounds.Width - this.leftMargin - this.rightMargin - scrollWidth;
                if (this.RightToLeft == RightToLeft.Yes)
                {
                    left += scrollWidth;
                }
            }
            else
            {
                availableSpace = this.innerBounds.Width - this.leftMargin - this.rightMargin;
            }

            // With no groups the single-column path still runs, so innerHeight and the scroll bar
            // are updated for empty content.
            if (this.columns != 1 && this.groups.Count > 0)
            {
                this.MeasureGroups(g, inheritedFormatStyle, availableSpace);
                return;
            }

            Rectangle groupRectangle;
            ExplorerBarContainerControl groupContainer;
            int groupContainerHeight;
            Rectangle groupContainerRectangle;

            // finalFormatStyle is shared by all groups and disposed after the loop; items layers
            // the item style on it for standard items.
            ExplorerBarFormatStyle finalFormatStyle = inheritedFormatStyle.Merge(this.groupsFormatStyle);
            ExplorerBarFormatStyle items = finalFormatStyle.Merge(this.itemsFormatStyle);

            bool hasItems = false;
            foreach (ExplorerBarGroup group in this.groups)
            {
                if (group.Visible)
                {

                    #region Group is visible

                    hasItems = false;
                    ExplorerBarFormatStyle formatStyle = finalFormatStyle.Merge(group.FormatStyle);

                    // Uses the same header rule as the multi-column pass: a hidden caption gives 0
                    // and a negative height is measured. The header spans the full available
                    // width.
                    int groupHeaderHeight = group.HeaderHeight;
                    if (!group.ShowGroupCaption)
                    {
                        groupHeaderHeight = 0;
                    }
                    if (groupHeaderHeight < 0)
                    {
                        groupHeaderHeight = this.GetGroupHeaderHeight(g, group, formatStyle);
                    }

                    if (formatStyle != finalFormatStyle)
                    {
                        formatStyle.DisposeResources();
                    }

                    groupRectangle = new Rectangle(left, offset, availableSpace, groupHeaderHeight);
                    group.HeaderRectangle = groupRectangle;
                    offset += groupHeaderHeight;

                    // Item insets used when the group has a flat border; all of them stay 0
                    // otherwise.
                    int modtop = 0;
                    int toLeft = 0;
                    int toInnerBottomItems = 0;
                    int toRight = 0;

                    // A container group's whole body is one hosted control, created on demand and
                    // bound to this bar and group when unowned. When expanded it defaults to 100
                    // pixels if ContainerHeight is negative, writing that back; when collapsed it
                    // is hidden.
                    if (group.Container)
                    {

                        #region Group is on a container control

                        this.containersLaidOut = true;
                        hasItems = true;

                        if (group.ContainerControl == null)
                        {
                            this.AddContainer(group);
                        }

                        groupContainer = group.ContainerControl;
                        if (groupContainer.owner == null)
                        {
                            groupContainer.owner = this;
                            groupContainer.group = group;
                        }

                        if (group.Expanded)
                        {
                            groupContainerHeight = group.ContainerHeight;
                            groupContainer.Visible = true;

                            if (groupContainerHeight < 0)
                            {
                                groupContainerHeight = 100;
                                group.ContainerHeight = 100;
                            }

                            groupContainerRectangle = new Rectangle(left, offset, availableSpace, groupContainerHeight);
                            group.ContainerBounds = groupContainerRectangle;

                            if (!groupContainer.Visible)
                            {
                                groupContainer.Visible = true;
                            }
                            groupContainer.Enabled = group.Enabled;

                            offset += groupContainerHeight;
                        }
                        else
                        {
                            // Hide the container
                            groupContainer.Visible = false;
                            group.ContainerBounds = Rectangle.Empty;
                        }

                        // Hide any item's container
                        foreach (ExplorerBarItem ex in group.Items)
                        {
                            // Item containers stay hidden under a container group.
                            if (ex.Container)
                            {
                                ex.BoundsInternal = Rectangle.Empty;
                                if (ex.ContainerControl != null)
                                {
                                    ex.ContainerControl.Visible = false;
                                }
                            }
                        }

                        // The gap follows a container group whether or not it is expanded.
                        offset += this.groupSeparation;

                        #endregion

                    }
                    else
                    {

                        // For the visual style tested here, items start 1 pixel down with 2 pixels
                        // left below; otherwise there is no top inset and 1 pixel below. Both
                        // cases narrow items by 2 pixels and shift them 1 pixel right.
                        if (this.UseFlatBorder(group))
                        {
                            VisualStyle vs = this.GetVisualStyle(ExplorerArea.Items);
                            if (vs == VisualStyle.Office2003)
                            {
                                modtop = 1;
                                toLeft = 1;
                                toInnerBottomItems = 2;
                                toRight = 2;
                            }
                            else
                            {
                                modtop = 0;
                                toLeft = 1;
                                toInnerBottomItems = 1;
                                toRight = 2;
                            }
                        }

                        // Ok, now we have a fixed location for the
                        // current group.  Calculate each child item.
                        #region Items

                        foreach (ExplorerBarItem item in group.Items)
                        {
                            // In an expanded group, visible items are stacked: container items at
                            // their ContainerHeight, which is 24 when negative and written back,
                            // others at Height or a measured height. A collapsed group or hidden
                            // item gets empty bounds and a hidden container.
                            if (group.Expanded && item.Visible)
                            {
                                hasItems = true;

                                if (item.Container)
                                {
                                    #region Item is on a container control

                                    this.containersLaidOut = true;
                                    if (item.ContainerControl == null)
                                    {
                                        this.AddContainer(item);
                                    }

                                    groupContainer = item.ContainerControl;
                                    if (groupContainer.owner == null)
                                    {
                                        groupContainer.owner = this;
                                        groupContainer.item = item;
                                    }

                                    groupContainerHeight = item.ContainerHeight;
                                    groupContainer.Visible = true;
                                    if (groupContainerHeight < 0)
                                    {
                                        groupContainerHeight = 24;
                                        item.ContainerHeight = 24;
                                    }

                                    groupContainerRectangle = new Rectangle(
                                        left + toLeft, offset + modtop,
                                        availableSpace - toRight, groupContainerHeight);

                                    item.BoundsInternal = groupContainerRectangle;
                                    if (!groupContainer.Visible)
                                    {
                                        groupContainer.Visible = true;
                                    }

                                    groupContainer.Enabled = item.Enabled;

                                    offset += groupContainerHeight;

                                    #endregion
                                }
                                else
                                {
                                    #region Item is standard

                                    // Each standard item merges the items, group and item styles;
                                    // the intermediate style is disposed after the item is
                                    // measured.
                                    ExplorerBarFormatStyle groupItemInnerFormatStyle
                                        = items.Merge(group.FormatStyle);
                                    ExplorerBarFormatStyle groupItemsFS
                                        = groupItemInnerFormatStyle.Merge(item.FormatStyle);

                                    int pannelHeight = item.Height;

                                    if (pannelHeight < 0)
                                    {
                                        pannelHeight
                                            = this.MeasureItemHeight(g, item, groupItemsFS,
                                                availableSpace, this.UseFlatBorder(group));
                                    }

                                    Rectangle pannelRectangle
                                        = new Rectangle(
                                            left + toLeft, offset + modtop,
                                            availableSpace - toRight, pannelHeight);

                                    item.BoundsInternal = pannelRectangle;

                                    offset += pannelHeight;

                                    groupItemInnerFormatStyle.DisposeResources();

                                    #endregion
                                }

                            }
                            else
                            {
                                item.BoundsInternal = Rectangle.Empty;

                                if (item.ContainerControl != null)
                                {
                                    item.ContainerControl.Visible = false;
                                    this.containersLaidOut = true;
                                }
                            }
                        }

                        #endregion

                        // The bottom inset leaves room for the flat border below the last item
                        // before the body height is taken.
                        offset += toInnerBottomItems;

                        // Calculate the group's inner area,
                        // used for hit detection
                        group.ContainerBounds = new Rectangle(left, group.HeaderRectangle.Bottom, availableSpace, offset - group.HeaderRectangle.Bottom);

                        // The gap is skipped only for a captionless group whose body is at most 1
                        // pixel; the check runs before an itemless body's bounds are cleared.
                        if (group.ContainerBounds.Height > 1 || group.HeaderRectangle.Height != 0)
                        {
                            offset += this.groupSeparation;
                        }

                        if (!hasItems)
                        {
                            group.ContainerBounds = Rectangle.Empty;
                        }
                    }

                    #endregion
                }
                else
                {
                    #region Group is not visible

                    // Hidden groups lose all their bounds and every container they own is hidden.
                    group.HeaderRectangle = Rectangle.Empty;
                    group.ContainerBounds = Rectangle.Empty;
                    foreach (ExplorerBarItem ex in group.Items)
                    {
                        ex.BoundsInternal = Rectangle.Empty;
                        if (ex.ContainerControl != null)
                        {
                            ex.ContainerControl.Visible = false;
                        }
                    }
                    if (group.ContainerControl != null)
                    {
                        group.ContainerControl.Visible = false;
                    }

                    #endregion
                }
            }
            // minimumWrapWidth is reset before the scroll bar checks, which may raise it before
            // measuring again.
            this.minimumWrapWidth = 30;

            finalFormatStyle.DisposeResources();
            this.itemsMeasured = true;

            // The same finishing steps as the multi-column pass follow: the trailing gap is
            // dropped, the scroll shift is undone into innerHeight, the height is clamped to the
            // view and the scroll range is derived in 8-pixel steps.
            offset -= this.groupSeparation;
            offset += this.scrollPosition * 8;
            this.innerHeight = offset;

            if (offset < this.innerBounds.Bottom)
            {
                offset = this.innerBounds.Bottom;
            }

            int clientWorkingArea = this.innerBounds.Height / 8;
            int scrollTest = offset / 8 - 1;
            if (scrollTest == clientWorkingArea && offset > this.innerBounds.Bottom)
            {
                scrollTest += 1;
            }
            this.UpdateScrollbarInfo(0, scrollTest, clientWorkingArea, this.scrollPosition);

            // The bar is enabled only when the scroll range exceeds one page.
            if (clientWorkingArea >= scrollTest)
            {
                this.scrollBar.Enabled = false;
            }
            else
            {
                this.scrollBar.Enabled = true;
            }

            // In Never mode the position resets and the bar is hidden, with RefreshLayout called
            // when it had been visible.
            if (this.verticalScrollBarMode == VerticalScrollBar.Never)
            {
                this.scrollPosition = 0;
                if (this.scrollBar.Visible)
                {
                    this.scrollBar.Visible = false;
                    this.RefreshLayout();
                }
                else
                    this.scrollBar.Visible = false;
            }
            else if (!this.scrollBar.Enabled && this.verticalScrollBarMode == VerticalScrollBar.Automatic)
            {
                // In Automatic mode with nothing to scroll, a visible bar is hidden and the layout
                // is measured again at the wider width; when singleLineForced is set,
                // minimumWrapWidth is first raised by the bar's width.
                this.scrollPosition = 0;
                if (this.scrollBar.Visible)
                {
                    this.scrollBar.Visible = false;
                    if (!this.scrollBar.Visible)
                    {
                        if (this.singleLineForced)
                        {
                            this.minimumWrapWidth = 30 + this.scrollBar.Width;
                        }

                        this.MeasureGroups(g, inheritedFormatStyle);
                    }
                }
                else
                {
                    this.scrollBar.Visible = false;
                }
            }
            else if (!this.scrollBar.Visible)
            {
                // A needed but hidden bar is shown and the layout is measured again at the
                // narrower width.
                this.scrollBar.Visible = true;
                if (this.scrollBar.Visible)
                {
                    if (this.singleLineForced)
                    {
                        this.minimumWrapWidth = 30;
                    }

                    this.MeasureGroups(g, inheritedFormatStyle);
                }
            }
            else
            {
                this.scrollBar.Visible = true;
            }

            // BringToFront puts the overlay at the top of the child z-order after containers were
            // shown.
            this.overlay.BringToFront();
        }

        [DefaultValue(1)]
        [Description("Indicates the number of groups displayed horizontally across the ExplorerBar control.")]
        public int Columns
        {
            get
            {
                return this.columns;
            }
            // An unchanged value is ignored, values below 1 throw InvalidOperationException, and
            // any other change calls RefreshLayout. A value of 1 gives the single-column pass;
            // larger values use the multi-column pass when groups exist.
            set
            {
                if (this.columns != value)
                {
                    if (value < 1)
                    {
                        throw new InvalidOperationException();
                    }
                    else
                    {
                        this.columns = value;
                        this.RefreshLayout();
                    }
                }
            }
        }
        internal bool UseFlatCaptionBorder
        {
            get
            {
                return useFlatCaptionBorder;
            }
        }
        /// <summary>
        /// Only stores the flag; no layout or repaint is requested.
        /// </summary>
        internal void SetUseFlatCaptionBorder(bool value)
        {
            if (useFlatCaptionBorder != value)
            {
                useFlatCaptionBorder = value;
            }
        }

        [Description("Specifies when the vertical scroll bar will be visible.")]
        [DefaultValue(typeof(VerticalScrollBar), "Automatic")]
        public VerticalScrollBar VerticalScrollBar
        {
            get
            {
                return verticalScrollBarMode;
            }
            // Values outside the enum throw InvalidEnumArgumentException; a change calls
            // RefreshLayout, and MeasureGroups applies the mode when it sets scroll bar
            // visibility.
            set
            {
                if (!Enum.IsDefined(typeof(VerticalScrollBar), value))
                {
                    throw new InvalidEnumArgumentException();
                }
                else
                {
                    if (verticalScrollBarMode != value)
                    {
                        verticalScrollBarMode = value;
                        this.RefreshLayout();
                    }
                }

            }
        }
        /// <summary>
        /// LargeChange is kept at 1 or more, so a zero or negative page size is replaced. An
        /// exception raised while assigning is caught and ignored, and the assignments after it are
        /// skipped.
        /// </summary>
        internal void UpdateScrollbarInfo(int minValue, int maxValue, int largeChange, int smallChange)
        {
            try
            {
                this.scrollBar.Minimum = minValue;
                this.scrollBar.Maximum = maxValue;
                if (largeChange > 0)
                {
                    this.scrollBar.LargeChange = largeChange;
                }
                else
                {
                    this.scrollBar.LargeChange = 1;
                }
                this.scrollBar.SmallChange = smallChange;
            }
            catch { }
        }

        /// <summary>
        /// Builds a fresh style from the control's alpha settings and colors; the caller owns it
        /// and disposes it when done.
        /// </summary>
        private ExplorerBarFormatStyle CreateDefaultAppearance()
        {
            ExplorerBarFormatStyle df = new ExplorerBarFormatStyle();

            df.SetAlpha(this.alpha, this.GetBackColorAlphaMode(), this.GetForeColorAlphaMode());
            df.BackColor = this.BackColor;
            df.ForeColor = this.ForeColor;
            return df;
        }

        /// <summary>
        /// Resize, font and visibility changes all affect measurement, so each of these handlers
        /// calls RefreshLayout after the base handler.
        /// </summary>
        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            this.RefreshLayout();
        }

        protected override void OnFontChanged(EventArgs e)
        {
            base.OnFontChanged(e);
            this.RefreshLayout();
        }

        protected override void OnVisibleChanged(EventArgs e)
        {
            base.OnVisibleChanged(e);
            this.RefreshLayout();
        }

        /// <summary>
        /// A system color change reapplies the current visual style to the six shared format styles
        /// through InitColors.
        /// </summary>
        protected override void OnSystemColorsChanged(EventArgs e)
        {
            base.OnSystemColorsChanged(e);
            this.InitColors();
        }

        private void InitColors()
        {
            backgroundFormatStyle.ApplyVisualStyle(this.VisualStyle);
            groupsFormatStyle.ApplyVisualStyle(this.VisualStyle);
            itemsFormatStyle.ApplyVisualStyle(this.VisualStyle);
            specialGroupsFormatStyle.ApplyVisualStyle(this.VisualStyle);
            hoverItemFormatStyle.ApplyVisualStyle(this.VisualStyle);
            selectedItemFormatStyle.ApplyVisualStyle(this.VisualStyle);
        }

        private void OnPaintBackgroundInternal(Graphics g, Rectangle rect)
        {
            // The default appearance lives only for this paint: it is the root style for measuring
            // and is disposed after drawing.
            ExplorerBarFormatStyle currentFormatStyle = this.CreateDefaultAppearance();

            // Layout runs lazily on the first paint once itemsMeasured is cleared. Measuring sets itemsMeasured again.
            if (!this.itemsMeasured)
            {
                this.MeasureGroups(g, currentFormatStyle);
            }
            this.DrawBackground(g, rect);

            currentFormatStyle.DisposeResources();
        }

        /// <summary>
        /// Colors are reset first. The container's style is then built from the default, the items
        /// style, the group's item style and, when an item is given, the item's own style, and
        /// assigned to the container. The theme renderer is created once, from the first three
        /// theme images, when the items area is themed and the merged style has a background theme
        /// style.
        /// </summary>
        internal void ResetContainerControlColors(ExplorerBarContainerControl container,
           ExplorerBarGroup group, ExplorerBarItem item)
        {
            this.InitColors();

            bool hasTheme = this.IsThemedArea(ThemedArea.Items);

            // Resolve default appearance
            ExplorerBarFormatStyle currentFormatStyle = this.CreateDefaultAppearance();
            ExplorerBarFormatStyle columnFormatStyle
                = currentFormatStyle.Merge(this.itemsFormatStyle);

            columnFormatStyle = columnFormatStyle.Merge(group.ItemsFormatStyle);
            if (item != null)
            {
                columnFormatStyle = columnFormatStyle.Merge(item.FormatStyle);
            }

            container.GroupFormatStyle = columnFormatStyle;

            // Create item inner area BgImage
            if (hasTheme && columnFormatStyle.BackgroundThemeStyle != BackgroundThemeStyle.None && this.themeBuilder == null)
            {
                this.themeBuilder = new VisualRenderer(themeImages.Images[0], themeImages.Images[1], themeImages.Images[2]);
            }
        }

        /// <summary>
        /// An explicit True gives a flat border, and any other explicit value gives none.
        /// </summary>
        internal bool UseFlatBorder(ExplorerBarGroup group)
        {
            // Default falls back to the control-wide setting showGroupBorder.
            if (group.ShowGroupBorder == TriState.Empty)
            {
                return showGroupBorder;
            }
            else
            {
                if (group.ShowGroupBorder == TriState.True)
                {
                    return true;
                }
                return false;
            }
        }
    }
}
