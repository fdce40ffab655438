/*
 * Loads, filters and lays out the TimeLine control's data, and maps bound data-source members to
 * item values. InitSource creates one item per currency manager row in layoutItems, and Apply
 * copies the items that pass the current filter into items. FillData then builds a tree of record
 * nodes under groupBuilder, fills tierRenderer, and lets FormatGroupRowList produce the flat
 * visibleRows and indexedItemRows lists and the scroll bar. Group expand and collapse calls, the
 * filter setter, the member setters and ItemsPrefix/ItemsSuffix all rerun parts of this chain.
 * While the data source is changing, an internal DataTable with "$$$" columns stands in for the
 * bound members.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Reflection;
using System.Security;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using System.Collections;
using System.Xml.Serialization;
using System.Runtime.Serialization;
using System.Drawing.Design;
using Janus.Windows.TimeLine;
using Janus.Windows.TimeLine.Internal;
using Janus.Windows.TimeLine.Design;

namespace Janus.Windows.TimeLine
{
    public partial class TimeLine : ScrollableBase, ISupportInitialize, Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport
    {
        #region Public properties

        #region Behavior
        /// <summary>
        /// Looks for group rows among the direct children of groupBuilder and returns them in child
        /// order. If there are no groups, or FillData has never built groupBuilder, the result is
        /// an empty array rather than null.
        /// </summary>
        public TimeLineGroupRow[] GetGroupRows()
        {
            ArrayList list = new ArrayList();
            // Both tests are needed: groupBuilder stays null until FillData runs, even when groups
            // exist.
            if (groups.Count > 0 && groupBuilder != null)
            {
                TimeLineGroupRow groupRow = null;
                foreach (RowNode c in groupBuilder.Children)
                {
                    if (c.Type == RowType.Group)
                    {
                        // GetGroupRow receives the node's record and its group's Index with a null
                        // third argument. Any null result is dropped, so the array can be shorter
                        // than the number of Group children.
                        groupRow = this.GetGroupRow(c.Record, c.Group.Index, null);
                        if (groupRow != null)
                        {
                            list.Add(groupRow);
                        }
                    }
                }
            }
            // The untyped ArrayList is copied element by element into a typed array, keeping the
            // order in which the rows were found.
            TimeLineGroupRow[] ret = new TimeLineGroupRow[list.Count];
            for (int j = 0; j < list.Count; j++)
            {
                TimeLineGroupRow g = (TimeLineGroupRow)list[j];
                ret.SetValue(g, j);
            }
            return ret;
        }

        #endregion

        #endregion

        #region Private methods
        /// <summary>
        /// Rebuilds the row tree from the filtered items: one record row per item under a fresh
        /// main row, then sorting, formatting and the flat display lists. The top row is cleared so
        /// FormatGroupRowList chooses it again.
        /// </summary>
        private void FillData()
        {
            this.topRow = null;
            // Each call builds a new root node, so any tree left from an earlier build is no
            // longer reachable through groupBuilder.
            this.groupBuilder = new RowNode(this, RowType.SourceRow, null, true);
            RowNode _parentRow = null;
            foreach (TimeLineItem item in this.items)
            {
                // Every filtered item becomes one Record node under the root, in the order of the
                // items collection, before sorting.
                _parentRow = new RowNode(this.groupBuilder, RowType.Record, item, false);
                // One cached value per group, stored at the group's _index. The array length
                // equals groups.Count, so every _index must be below it.
                item._dataValues = new object[groups.Count];
                foreach (TimeLineGroup g in groups)
                {
                    // GetItemFieldValue returns null when there is no currency manager, no
                    // matching property or any exception, so cached entries may be null. For
                    // example, with two groups of Index 0 and 1 the array has length 2, and slot 1
                    // holds the second group's field value.
                    item._dataValues.SetValue(this.GetItemFieldValue(item, g.Field), g.Index);
                }
                this.groupBuilder.Children.Add(_parentRow);
            }
            // rowCache takes groupBuilder.Children as it stands after all records are added and
            // before the sort.
            rowCache = groupBuilder.Children;
            if (tierRenderer != null)
            {
                // tierRenderer is kept between rebuilds and emptied, and is only created on the
                // first build.
                tierRenderer.Clear();
            }
            else
            {
                tierRenderer = new RowInfoCollection();
            }
            // Sorting runs after every record is added and before InitializeTimelineRows, so the
            // rows are laid out in sorted order.
            groupBuilder.Children.Sort();
            this.rootRow = new RowInfo(RowType.SourceRow, groupBuilder, null);
            // A Graphics object for the control is handed to InitializeTimelineRows and disposed
            // as soon as that call returns.
            Graphics graphics = this.CreateGraphics();
            // Value lists and group rows are initialized, with FormattingGroupRow raised, before
            // the timeline rows are built from the sorted children.
            this.InitializeValueLists();
            this.InitializeTimelineRows(graphics, groupBuilder.Children, rootRow);
            graphics.Dispose();
            graphics = null;
            // Needs tierRenderer, which the steps above fill.
            this.FormatGroupRowList();
            // Marks initialization as done. Reset sets this flag back to true.
            needToInitialize = false;

            // The cached group values are only used during the build. Once rows are formatted,
            // every item's array is set back to null.
            foreach (TimeLineItem item in this.items)
            {
                item._dataValues = null;
            }
        }
        /// <summary>
        /// Runs InitializeGroups, then raises FormattingGroupRow once for each entry that groupRows
        /// holds afterwards, so handlers can adjust every group row before rows are laid out.
        /// </summary>
        internal void InitializeValueLists()
        {
            this.InitializeGroups();
            FormattingGroupRowEventArgs eventArgs;
            foreach (TimeLineGroupRow row in groupRows)
            {
                eventArgs = new FormattingGroupRowEventArgs(row);
                this.OnFormattingGroupRow(eventArgs);
            }
        }
        #endregion

        #region Public methods

        #region Reset
        /// <summary>
        /// Restores the default appearance and behavior, replaces every collection with a new empty
        /// one, flags the data for refilling and reinitialization, and invalidates the control.
        /// </summary>
        public void Reset()
        {
            this.selectedInactiveFormatStyle.Reset();
            this.lowerScaleTierFormatStyle.Reset();
            this.rowHeadersFormatStyle.Reset();
            this.itemFormatStyle.Reset();
            this.selectedFormatStyle.Reset();
            this.upperScaleTiersFormatStyle.Reset();
            this.itemsBarFormatStyle.Reset();
            // BackgroundImage, BorderStyle, BackColor, FlatBorderColor, ThemedAreas,
            // MouseWheelBehavior and VerticalScrollBar are set through their properties, so their
            // setter logic runs. The other settings are written straight to fields.
            BackgroundImage = null;
            backgroundImageDrawMode = BackgroundImageDrawMode.Stretch;
            this.BorderStyle = Janus.Windows.TimeLine.BorderStyle.SunkenLight3D;
            this.alphaLevel = 255;
            this.alphaMode = AlphaMode.Opaque;
            this.selectionAlphaMode = AlphaMode.Empty;
            this._selectionGradientPower = 0.0f;
            this.foreColorAlphaMode = AlphaMode.Empty;
            // -1 is also the DefaultValue declared on DefaultItemsImageIndex.
            this.itemImageIndex = -1;
            this._topTierScaleHeight = 20;
            this.appearance = Appearance.Light3D;
            this.itemsLineStyle = ItemsLineStyle.None;
            this._dayMaxItemScale = -1;
            this.BackColor = System.Drawing.SystemColors.Window;
            this._queryObjectsForeColor = System.Drawing.SystemColors.Window;
            this._drawGroupRowLines = true;
            this.FlatBorderColor = System.Drawing.SystemColors.ControlDark;
            this._itemsSelectable = true;
            this.ThemedAreas = ThemedArea.All;
            this.groupRowFormatStyle.Reset();
            this.useAdvancedFormat = true;
            this._autoColorSchemeColors = true;
            this.firstDayOfWeek = DayOfWeek.Sunday;
            this.hideSelection = HideSelection.HighlightInactive;
            this.imageSource = ImageSource.ExternalImageList;
            this.itemsPrefix = string.Empty;
            this.itemsSufix = string.Empty;
            // The end is set one month after DateTime.MinValue and the start one year before
            // DateTime.MaxValue, so right after Reset the start date lies far after the end date.
            this._rangeEndDate = DateTime.MinValue.AddMonths(1);
            this._rangeStartDate = DateTime.MaxValue.AddYears(-1);
            this.MouseWheelBehavior = MouseWheelBehavior.Automatic;
            this.VerticalScrollBar = VerticalScrollBar.Automatic;
            this.calendarWeekRule = CalendarWeekRule.FirstDay;
            this._layoutTag = LAYOUTTAG;
            this.imageList = null;
            this._themedAreasAvailable = null;
            // New collection objects replace the old ones. References to the previous collections
            // taken elsewhere no longer point at the control's current collections.
            this.storedFilters = new TimeLineStoredFilterCollection(this);
            this.groups = new TimeLineGroupCollection(this);
            // Clearing the field directly bypasses the FilterCondition setter, so ApplyingFilter
            // and FilterApplied are not raised and the old filter is not detached.
            this.filterCondition = null;
            this.groupHeaderTotals = new TimeLineGroupHeaderTotalCollection(this);
            this.layoutItems = new TimeLineItemCollection(this, false);
            this.items = new TimeLineItemCollection(this, true);
            this.fields = new TimeLineFieldCollection(this);

            // Only flags are set here. The rows themselves are rebuilt later, not by Reset.
            this.needToFillData = true;
            this._autoHeight = true;

            this.needToInitialize = true;

            base.Invalidate();
        }
        #endregion

        #region ItemToolTip Property

        [Category("TimeLine Items")]
        [DefaultValue("")]
        [Description("Represents the string displayed before the text of the items.")]
        public string ItemsPrefix
        {
            // The value can be null because the setter does not replace null with an empty string.
            get { return itemsPrefix; }
            set
            {
                // A different value triggers RebuildRows. Assigning the same value does nothing.
                if (itemsPrefix != value)
                {
                    itemsPrefix = value;
                    this.RebuildRows();
                }
            }
        }

        [Category("TimeLine Items")]
        [DefaultValue("")]
        [Description("Represents the string displayed after the text of the items.")]
        public string ItemsSuffix
        {
            // The backing field is itemsSufix.
            get { return itemsSufix; }
            set
            {
                // Like ItemsPrefix, only a changed value triggers RebuildRows.
                if (itemsSufix != value)
                {
                    itemsSufix = value;
                    this.RebuildRows();
                }
            }
        }
        [Category("TimeLine Items"), DefaultValue(ItemToolTip.UseToolTipText), Description("Specifies what will be the text for the tooltip of the items")]
        public ItemToolTip ItemToolTip
        {
            get { return itemToolTip; }
            // The value is only stored. Nothing is rebuilt or invalidated.
            set { itemToolTip = value; }
        }

        #endregion

        /// <summary>
        /// Builds the rows first when they were never filled, because tierRenderer is only populated by
        /// FillData. If tierRenderer is still null afterwards, nothing changes.
        /// </summary>
        public void ExpandGroups()
        {
            // groupBuilder is null only when FillData has never run.
            if (this.groupBuilder == null)
            {
                this.FillData();
                // FillData has just filled the rows, so the pending-fill flag is cleared here as
                // well.
                needToFillData = false;
            }
            if (tierRenderer == null)
            {
                return;
            }
            // Only Group entries are changed, and every group row at every level is set to
            // expanded. RefreshGroupRows then shows the result.
            foreach (RowInfo gr in tierRenderer)
            {
                if (gr.RowType == RowType.Group)
                {
                    gr.GroupRow.Expanded = true;
                }
            }
            this.RefreshGroupRows();
        }

        /// <summary>
        /// Same steps as ExpandGroups, but every group row is set to collapsed.
        /// </summary>
        public void CollapseGroups()
        {
            if (this.groupBuilder == null)
            {
                this.FillData();
                // Cleared for the same reason as in ExpandGroups.
                needToFillData = false;
            }
            if (tierRenderer == null)
            {
                return;
            }
            foreach (RowInfo gr in tierRenderer)
            {
                if (gr.RowType == RowType.Group)
                {
                    gr.GroupRow.Expanded = false;
                }
            }
            this.RefreshGroupRows();
        }

        /// <summary>
        /// Unlike CollapseGroups, rows are never built here. Before the first FillData,
        /// tierRenderer is null and the call does nothing.
        /// </summary>
        public void CollapseGroup(TimeLineGroup group)
        {
            if (tierRenderer == null)
            {
                return;
            }
            foreach (RowInfo gr in tierRenderer)
            {
                // Every group row whose Group equals the argument (compared with ==) collapses, so
                // all rows of that grouping level are affected, not just one.
                if ((gr.RowType == RowType.Group) && (gr.GroupRow.Group == group))
                {
                    gr.GroupRow.Expanded = false;
                }
            }
            this.RefreshGroupRows();
        }

        public void ExpandGroup(TimeLineGroup group)
        {
            // Like CollapseGroup, there is no build step, so nothing happens before the first
            // FillData.
            if (tierRenderer == null)
            {
                return;
            }
            foreach (RowInfo gr in tierRenderer)
            {
                // Expands every group row belonging to the given group.
                if ((gr.RowType == RowType.Group) && (gr.GroupRow.Group == group))
                {
                    gr.GroupRow.Expanded = true;
                }
            }
            this.RefreshGroupRows();
        }

        /// <summary>
        /// Walks tierRenderer in order. It builds visibleRows (the rows that are displayed, each
        /// with NodeIndex set to its position) and indexedItemRows (records with the index of their
        /// first display row), then sets the top row and the vertical scroll bar.
        /// </summary>
        private void FormatGroupRowList()
        {
            visibleRows = new ArrayList();
            indexedItemRows = new ArrayList();
            // Both lists are always new, so with no rendered rows they stay empty and topRow and
            // the scroll bar keep their old state.
            if (tierRenderer.Count == 0)
            {
                return;
            }
            // visible says whether rows after the last listed group row are shown. lastGroupIndex
            // is the level of the last group row that was handled.
            bool visible = true;
            int lastGroupIndex = 0;
            foreach (RowInfo gr in tierRenderer)
            {
                if (gr.RowType == RowType.Group)
                {
                    // A group row is handled when rows are visible, or when its level is at or
                    // above the last handled level. For example: A at Index 0 is collapsed, so
                    // visible becomes false; its subgroup B at Index 1 is skipped because 1 <= 0
                    // is false; the next top-level group C at Index 0 passes because 0 <= 0.
                    if (visible || gr.GroupRow.Group.Index <= lastGroupIndex)
                    {
                        // NodeIndex is set even when the row is not added below. A last-level
                        // header row then gets the index of the row that will follow it.
                        gr.NodeIndex = visibleRows.Count;
                        // When ShowLastGroupAsRowHeader is set, the last grouping level gets no
                        // row of its own, and its content stays visible whatever its Expanded
                        // state.
                        if ((gr.GroupRow.Group.Index != groups.Count - 1) || (!this.ShowLastGroupAsRowHeader))
                        {
                            visibleRows.Add(gr);
                            visible = gr.Expanded;
                        }
                        else
                        {
                            visible = true;
                        }
                        // Skipped group rows never update this, which is why a later group row at
                        // a shallower or equal level can end a collapsed section.
                        lastGroupIndex = gr.GroupRow.Group.Index;

                        // Only groups without a GroupHeaderPanel index their records here, and
                        // only while visible.
                        if (gr.GroupRow.Group.GroupHeaderPanel == null)
                        {
                            if (visible)
                            {
                                foreach (RowNode childRow in gr.GroupRow.ChildRows)
                                {
                                    // FirstRow is the position right after the rows listed so far.
                                    // A group row added at index 3 gives its records FirstRow 4,
                                    // while under a last-level header they point at the next row
                                    // to be listed.
                                    childRow.Record.FirstRow = visibleRows.Count;
                                    indexedItemRows.Add(childRow.Record);
                                }
                            }
                        }
                    }
                }
                else if (visible && gr.RowType == RowType.Record)
                {
                    gr.NodeIndex = visibleRows.Count;
                    visibleRows.Add(gr);
                }

            }

            // display all data
            if (groups.Count == 0)
            {
                // With no groups, every record is indexed with FirstRow 0, after the loop above
                // has already listed them in visibleRows.
                foreach (RowNode childRow in groupBuilder.Children)
                {
                    childRow.Record.FirstRow = 0;
                    indexedItemRows.Add(childRow.Record);
                }
            }

            // The top row defaults to the first listed row. It is pulled back to the last row when
            // the list has shrunk below its index. Both branches need at least one listed row.
            if (this.topRow == null)
            {
                this.topRow = (RowInfo)visibleRows[0];
            }
            else if (this.topRow.NodeIndex > visibleRows.Count - 1)
            {
                this.topRow = (RowInfo)visibleRows[visibleRows.Count - 1];
            }

            // Adjust Scroll
            base.SetVerticalBar(0, visibleRows.Count - 1, (this.ClientRectangle.Height - base.Margin) / (this.RowHeight - 1), this.topRow.NodeIndex);

            // Rows per page is (ClientRectangle.Height - Margin) / (RowHeight - 1) in integer
            // division. For example, a height of 200, a margin of 4 and a RowHeight of 21 give 196
            // / 20 = 9, so up to 9 listed rows hide the scroll bar and 10 show it.
            if (((ClientRectangle.Height - base.Margin) / (RowHeight - 1)) >= visibleRows.Count)
            {
                base.ShowVerticalScroll = false;
            }
            else
            {
                base.ShowVerticalScroll = true;
            }
        }
        #endregion

        #region Data Methods

        #region Stored Filters
        /// <summary>
        /// Gets whether the data source is being changed.
        /// </summary>
        internal bool IsChangingDataSource
        {
            get { return this.changingDataSource; }
        }

        /// <summary>
        /// Nothing happens when the value does not change. Going from true to false disposes the
        /// internal table before the flag is cleared. Going from false to true creates it after the
        /// flag is set, so the Get*Member methods already return the "$$$" names during the binding
        /// done in AddInternalDataTable.
        /// </summary>
        internal void SetChangingDataSource(bool value)
        {
            if (this.changingDataSource != value)
            {
                if (this.changingDataSource) this.RemoveInternalDataTable();
                this.changingDataSource = value;
                if (this.changingDataSource) this.AddInternalDataTable();
            }
        }
        private void AddInternalDataTable()
        {
            // Any earlier internal table is disposed first, so at most one exists at a time.
            if (this.internalDataTable != null) this.RemoveInternalDataTable();
            this.internalDataTable = new DataTable("TimeLineItemsData");
            // The three fixed column names are the ones GetStartTimeMember, GetEndTimeMember and
            // GetTextMember return while the data source is changing.
            this.internalDataTable.Columns.Add("$$$StartDateTime", typeof(DateTime));
            this.internalDataTable.Columns.Add("$$$EndDateTime", typeof(DateTime));
            this.internalDataTable.Columns.Add("$$$TimeLineItemsText", typeof(string));
            foreach (TimeLineField field in this.fields)
            {
                // One column per field, named by DataMember and typed by Type. DataTable rejects
                // duplicate column names, so two fields with the same DataMember, or one matching
                // a "$$$" name, make Add throw.
                this.internalDataTable.Columns.Add(new DataColumn(field.DataMember, field.Type));
            }
            // Binding is redone with no data source and an empty member, with true as the third
            // argument.
            this.SetDataBinding(null, new BindingMemberInfo(string.Empty), true);
        }
        /// <summary>
        /// Gets the collection that holds the total for each group header.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public TimeLineGroupHeaderTotalCollection GroupHeaderTotals
        {
            get { return this.groupHeaderTotals; }
        }
        /// <summary>
        /// Does nothing when there is no internal table. Otherwise it disposes the table and clears
        /// the currency manager.
        /// </summary>
        private void RemoveInternalDataTable()
        {
            if (this.internalDataTable != null)
            {
                this.internalDataTable.Dispose();
                this.internalDataTable = null;
                this.SetCurrencyManager(null);
            }
        }
        #endregion

        #region Filter

        /// <summary>
        /// Performs the setup (initialization and filtering) tasks on the source item.
        /// </summary>
        internal void InitSource()
        {
            // Both collections get the parameterless DoSetDirtyProperty call before any item is
            // passed through the two-argument overload below.
            this.layoutItems.DoSetDirtyProperty();
            this.items.DoSetDirtyProperty();

            // When the control is unbound, no items are read, nothing is filtered and FillData is
            // not called.
            if (this.currencyManager == null)
            {
                this.SetCurrencyManager(null);
                return;
            }
            try
            {
                // With a currency manager but no DataSource, no items are read and Apply filters
                // whatever layoutItems holds.
                if (this.DataSource != null)
                {
                    // One new TimeLineItem per currency manager row. Each is passed to layoutItems
                    // with the current Count as its position before ItemRead is raised for it.
                    for (int i = 0; i < this.currencyManager.Count; i++)
                    {
                        TimeLineItem item = new TimeLineItem();
                        this.layoutItems.DoSetDirtyProperty(item, this.layoutItems.Count);
                        ItemEventArgs e = new ItemEventArgs(item);
                        OnItemRead(e);
                    }
                }
                // Filtering has to run before the rows are built, because FillData reads only the
                // filtered items collection.
                Apply();
                this.FillData();
            }
            catch (Exception ex)
            {
                this.SetCurrencyManager(null);
                throw ex;
            }
        }

        /// <summary>
        /// Gets the collection of stored filters of the TimeLine.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public TimeLineStoredFilterCollection StoredFilters
        {
            get { return this.storedFilters; }
        }

        /// <summary>
        /// Gets or sets the collection of filter condition field-value pairs used for filtering the items in the TimeLine.
        /// </summary>
        [Category("Groups & Filter")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Editor(typeof(FilterConditionEditor), typeof(UITypeEditor))]
        [DefaultValue(null)]
        [Description("Represents the criteria used to filter the items in the TimeLine.")]
        [TypeConverter(typeof(FilterConditionConverter))]
        public IFilterCondition FilterCondition
        {
            get { return filterCondition; }
            set
            {
                // Every check runs before any state changes, so an invalid value leaves the
                // current filter untouched. Null always passes the checks.
                if (value != null)
                {
                    if (value.FilterCondition != null && !value.FilterCondition.IsValidForTimeLine(this))
                    {
                        throw new InvalidOperationException("FilterCondition should contain the same number of conditions as the number of levels in the TimeLine");
                    }
                    if (value is TimeLineStoredFilter && ((TimeLineStoredFilter)value).TimeLine != this)
                    {
                        throw new InvalidOperationException("Can't use a stored filter of another TimeLine");
                    }
                    if (value.FilterCondition != null && !value.FilterCondition.IsValidForTimeLine(this))
                    {
                        throw new InvalidOperationException("FilterCondition should contain the same number of conditions as the number of levels in the TimeLine");
                    }
                }

                if (filterCondition != value)
                {
                    // The old filter is detached before ApplyingFilter is raised: owner is cleared
                    // or IsDefault set to false. This stays so even when a handler cancels. Any
                    // value that is not a TimeLineFilterCondition is cast to TimeLineStoredFilter
                    // here.
                    if (filterCondition != null)
                    {
                        if (filterCondition is TimeLineFilterCondition)
                        {
                            ((TimeLineFilterCondition)filterCondition).owner = null;
                        }
                        else
                        {
                            ((TimeLineStoredFilter)filterCondition).IsDefault = false;
                        }
                    }
                    // Handlers can cancel. In that case filterCondition keeps its previous value,
                    // nothing is refiltered and FilterApplied is not raised.
                    CancelEventArgs e = new CancelEventArgs();
                    OnApplyingFilter(e);
                    if (!e.Cancel)
                    {
                        filterCondition = value;
                        if (filterCondition != null)
                        {
                            if (filterCondition is TimeLineFilterCondition)
                            {
                                ((TimeLineFilterCondition)filterCondition).owner = this;
                            }
                            else
                            {
                                ((TimeLineStoredFilter)filterCondition).IsDefault = true;
                            }
                        }
                        // When bound, and not in the middle of a data source change, all items are
                        // read again from the source. Otherwise the existing layoutItems are
                        // refiltered and the rows rebuilt.
                        if (currencyManager != null && !IsChangingDataSource)
                        {
                            InitSource();
                        }
                        else
                        {
                            Apply();
                            FillData();
                        }
                        // Raised only after the filter is stored and applied without an exception.
                        OnFilterApplied(EventArgs.Empty);
                    }
                }
            }
        }

        /// <summary>
        /// Gets the filter condition that has been applied to the TimeLine.
        /// </summary>
        [Browsable(false)]
        public TimeLineFilterCondition FilterConditionApplied
        {
            get
            {
                // A stored filter and a plain condition both yield their inner FilterCondition, so
                // for a stored filter this is not the stored filter object itself.
                if (filterCondition != null)
                {
                    return filterCondition.FilterCondition;
                }
                return null;
            }
        }

        /// <summary>
        /// Filters the items in the TimeLine.
        /// </summary>
        internal void Apply()
        {
            // layoutItems holds every item and items holds the filtered subset. Each match is
            // passed to items at the end, which keeps the layout order.
            this.items.DoSetDirtyProperty();
            foreach (TimeLineItem item in layoutItems)
            {
                // The property is read again for each item. When it is null, every item passes.
                if (FilterConditionApplied != null)
                {
                    if (FilterConditionApplied.match(item))
                    {
                        this.items.DoSetDirtyProperty(item, this.items.Count);
                    }
                }
                else
                {
                    this.items.DoSetDirtyProperty(item, this.items.Count);
                }
            }
        }

        /// <summary>
        /// Removes the filter (previously set by ApplyFilter) and displays all the items in the TimeLine.
        /// </summary>
        public void RemoveFilter()
        {
            // Goes through the FilterCondition setter, so ApplyingFilter can still cancel the
            // removal. Without a filter it does nothing.
            if (filterCondition != null)
            {
                FilterCondition = null;
            }
        }
        #endregion

        #region Map Members
        /// <summary>
        /// Gets the BindingMember for StartTime property.
        /// </summary>
        internal string GetStartTimeMember()
        {
            // While the data source is changing, the member points at the internal table's column
            // instead of the configured field.
            if (this.changingDataSource)
            {
                return "$$$StartDateTime";
            }
            return this.startTimeMemberName;
        }

        /// <summary>
        /// Gets the BindingMember for EndTime property.
        /// </summary>
        internal string GetEndTimeMember()
        {
            if (this.changingDataSource)
            {
                return "$$$EndDateTime";
            }
            return this.endTimeMemberName;
        }

        /// <summary>
        /// Gets the BindingMember for Text property.
        /// </summary>
        internal string GetTextMember()
        {
            if (this.changingDataSource)
            {
                return "$$$TimeLineItemsText";
            }
            return this.textMemberName;
        }

        /// <summary>
        /// Gets or sets the property of the DataSource to map to the StartTime property of the TimeLineItem objects.
        /// </summary>
        [DefaultValue(""), Category("Data"), Description("Specifies the property of the data source to map to the StartTime property of the TimeLineItem objects."), Editor(typeof(DataSourceFieldsEditor), typeof(UITypeEditor))]
        [TypeConverter(typeof(DataSourceFieldsConverter))]
        public string StartTimeMember
        {
            // The getter returns the full BindingMember. GetStartTimeMember uses only the field
            // part, stored in startTimeMemberName.
            get { return this.startTimeMember.BindingMember; }
            set
            {
                // Null is treated as an empty string so that BindingMemberInfo always gets a
                // value.
                if (value == null)
                {
                    value = string.Empty;
                }
                // BindingMemberInfo splits on the last dot: "Orders.Start" gives BindingPath
                // "Orders" and BindingField "Start".
                BindingMemberInfo info = new BindingMemberInfo(value);
                if (!info.Equals(this.startTimeMember))
                {
                    if (!this.IsChangingDataSource)
                    {
                        // The path part becomes DataMember only when no DataMember is set yet.
                        if (this.DataMember == string.Empty)
                        {
                            this.DataMember = info.BindingPath;
                        }
                        this.startTimeMember = info;
                        this.startTimeMemberName = this.startTimeMember.BindingField;
                        // Outside a data source change, a new mapping rereads all items from the
                        // source.
                        this.InitSource();
                    }
                    else
                    {
                        // During a data source change, the mapping is only stored and no items are
                        // read.
                        this.startTimeMember = info;
                        this.startTimeMemberName = this.startTimeMember.BindingField;
                    }
                }
            }
        }

        /// <summary>
        /// Gets or sets the property of the DataSource to map to the EndTime property of the TimeLineItem objects.
        /// </summary>
        [DefaultValue(""), Category("Data"), Description("Specifies the property of the data source to map to the EndTime property of the TimeLineItem objects."), Editor(typeof(DataSourceFieldsEditor), typeof(UITypeEditor))]
        [TypeConverter(typeof(DataSourceFieldsConverter))]
        public string EndTimeMember
        {
            // Returns the full BindingMember, like StartTimeMember.
            get { return this.endTimeMember.BindingMember; }
            set
            {
                if (value == null)
                {
                    value = string.Empty;
                }
                BindingMemberInfo info = new BindingMemberInfo(value);
                if (!info.Equals(this.endTimeMember))
                {
                    // Mirrors StartTimeMember.
                    if (!this.IsChangingDataSource)
                    {
                        if (this.DataMember == string.Empty)
                        {
                            this.DataMember = info.BindingPath;
                        }
                        this.endTimeMember = info;
                        this.endTimeMemberName = this.endTimeMember.BindingField;
                        this.InitSource();
                    }
                    else
                    {
                        this.endTimeMember = info;
                        this.endTimeMemberName = this.endTimeMember.BindingField;
                    }
                }
            }
        }

        /// <summary>
        /// Gets or sets the property of the DataSource to map to the Text property of the TimeLineItem objects.
        /// </summary>
        [DefaultValue(""), Category("Data"), Description("Specifies the property of the data source to map to the Text property of the TimeLineItem objects."), Editor(typeof(DataSourceFieldsEditor), typeof(UITypeEditor))]
        [TypeConverter(typeof(DataSourceFieldsConverter))]
        public string TextMember
        {
            // Returns the full BindingMember, like StartTimeMember.
            get { return this.textMember.BindingMember; }
            set
            {
                if (value == null)
                {
                    value = string.Empty;
                }
                BindingMemberInfo info = new BindingMemberInfo(value);
                if (!info.Equals(this.textMember))
                {
                    // Mirrors StartTimeMember.
                    if (!this.IsChangingDataSource)
                    {
                        if (this.DataMember == string.Empty)
                        {
                            this.DataMember = info.BindingPath;
                        }
                        this.textMember = info;
                        this.textMemberName = this.textMember.BindingField;
                        this.InitSource();
                    }
                    else
                    {
                        this.textMember = info;
                        this.textMemberName = this.textMember.BindingField;
                    }
                }
            }
        }

        /// <summary>
        /// Gets or sets the property of the DataSource to use as tooltip for the item when the ItemToolTip property is set as UseToolTipMember.
        /// </summary>
        [DefaultValue(""), Category("Data"), Description("Specifies the property of the data source to use as tooltip for the item when the ItemToolTip property is set as UseToolTipMember."), Editor(typeof(DataSourceFieldsEditor), typeof(UITypeEditor))]
        [TypeConverter(typeof(DataSourceFieldsConverter))]
        public string ToolTipMember
        {
            get { return this.toolTipMember.BindingMember; }
            set
            {
                if (value == null)
                {
                    value = string.Empty;
                }
                BindingMemberInfo info = new BindingMemberInfo(value);
                if (!info.Equals(this.toolTipMember))
                {
                    // Unlike the other member setters, this never calls InitSource and keeps no
                    // separate name field. GetToolTipValue reads toolTipMember.BindingField
                    // directly, with no "$$$" switch.
                    if (!this.IsChangingDataSource && this.DataMember == string.Empty)
                    {
                        this.DataMember = info.BindingPath;
                    }
                    this.toolTipMember = info;
                }
            }
        }

        /// <summary>
        /// Gets the collection of items contained in the TimeLine.
        /// </summary>
        [Browsable(false), Description("Represents the collection of the items contained in the TimeLine control")]
        public TimeLineItemCollection Items
        {
            get { return this.items; }
        }

        /// <summary>
        /// Gets the collection of selected items in the TimeLine control.
        /// </summary>
        [Browsable(false)]
        public TimeLineSelectedItemCollection SelectedItems
        {
            get { return this.selectedItems; }
        }

        /// <summary>
        /// Gets the VisualStyle for an area of the TimeLine.
        /// </summary>
        /// <param name="area">The area visual style to return.</param>
        /// <returns>Returns a VisualStyle containing the actual visual appearance values of the specified area of the TimeLine.</returns>
        internal VisualStyle GetVisualStyle(ThemedArea area)
        {
            // Areas without a case, or whose area style is Default, fall back to the control's own
            // VisualStyle. For example, Border uses ControlBorderStyle unless that is Default.
            VisualStyle style = VisualStyle.Default;
            switch (area)
            {
                case ThemedArea.GroupRows:
                    style = VisualStyleAreas.GroupRowsStyle;
                    break;

                case ThemedArea.Border:
                    style = VisualStyleAreas.ControlBorderStyle;
                    break;

                case ThemedArea.LowerTierScale:
                    style = VisualStyleAreas.BottomTierScaleStyle;
                    break;

                case ThemedArea.UpperTierScale:
                    style = VisualStyleAreas.UpperTierScaleStyle;
                    break;

                case ThemedArea.DropDownCalendar:
                    style = VisualStyleAreas.DropDownCalendarStyle;
                    break;
            }
            if (style == VisualStyle.Default)
            {
                style = this.VisualStyle;
            }
            return style;
        }

        #endregion

        #region Selection
        /// <summary>
        /// Selects the specified object.
        /// </summary>
        /// <param name="timeLineObject"></param>
        internal void Select(ITimeLineObject timeLineObject)
        {
            // The selection collection is created on first use.
            if (this.selectedItems == null)
            {
                this.selectedItems = new TimeLineSelectedItemCollection(this);
            }
            this.selectedItems.Add(timeLineObject);
        }

        /// <summary>
        /// Unselects the specified object.
        /// </summary>
        /// <param name="timeLineObject"></param>
        internal void Unselect(ITimeLineObject timeLineObject)
        {
            // Only objects already in the selection are handled. The item's selected flag is
            // cleared before removal, and objects without an Item are simply removed.
            if (this.selectedItems != null && this.selectedItems.Contains(timeLineObject))
            {
                if (timeLineObject.Item != null)
                {
                    timeLineObject.Item.selected = false;
                }
                this.selectedItems.Remove(timeLineObject);
            }
        }

        #endregion

        #region Map Methods
        /// <summary>
        /// Gets the value of the StartTime property from the BindingField of the current item in the source item.
        /// </summary>
        /// <param name="item">Item</param>
        /// <returns>The specified value from the BindingField.</returns>
        internal DateTime GetStartTimeValue(TimeLineItem item)
        {
            try
            {
                // Reads the value from row item.ownerIndex of currencyManager.List. An empty
                // member, a null or DBNull value, or any exception (no currency manager, no
                // matching property, a value that is not a DateTime) all give DateTime.MinValue.
                // So MinValue stands for "no start time".
                string field = this.GetStartTimeMember();
                PropertyDescriptorCollection properties = this.currencyManager.GetItemProperties();
                if (!field.Equals(string.Empty))
                {
                    PropertyDescriptor property = properties.Find(field, true);
                    object value = property.GetValue(this.currencyManager.List[item.ownerIndex]);
                    if ((value == null) || (value == DBNull.Value))
                    {
                        return DateTime.MinValue;
                    }
                    return (DateTime)value;
                }
                return DateTime.MinValue;
            }
            catch
            {
                return DateTime.MinValue;
            }
        }

        /// <summary>
        /// Gets the value of the EndTime property from the BindingField of the current item in the source item.
        /// </summary>
        /// <param name="item">Item</param>
        /// <returns>The specified value from the BindingField.</returns>
        internal DateTime GetEndTimeValue(TimeLineItem item)
        {
            try
            {
                // Follows the same steps and the same MinValue fallbacks as GetStartTimeValue,
                // using the end-time member.
                string field = this.GetEndTimeMember();
                PropertyDescriptorCollection properties = this.currencyManager.GetItemProperties();
                if (!field.Equals(string.Empty))
                {
                    PropertyDescriptor property = properties.Find(field, true);
                    object value = property.GetValue(this.currencyManager.List[item.ownerIndex]);
                    if ((value == null) || (value == DBNull.Value))
                    {
                        return DateTime.MinValue;
                    }

                    return (DateTime)value;
                }
                return DateTime.MinValue;
            }
            catch
            {
                return DateTime.MinValue;
            }
        }

        /// <summary>
        /// Gets the value of the ToolTip property from the BindingField of the current item in the source item.
        /// </summary>
        /// <param name="item">Item</param>
        /// <returns>The specified value from the BindingField.</returns>
        internal string GetToolTipValue(TimeLineItem item)
        {
            try
            {
                // An empty ToolTipMember gives an empty string. A null value makes ToString throw,
                // which is caught, so null also gives an empty string.
                if (this.ToolTipMember.Length > 0)
                {
                    string field = this.toolTipMember.BindingField;
                    PropertyDescriptorCollection properties = this.currencyManager.GetItemProperties();
                    if (!field.Equals(string.Empty))
                    {
                        PropertyDescriptor property = properties.Find(field, true);
                        object value = property.GetValue(this.currencyManager.List[item.ownerIndex]);
                        return value.ToString();
                    }
                }
                return string.Empty;
            }
            catch
            {
                return string.Empty;
            }
        }

        /// <summary>
        /// Gets the value of the Text property from the BindingField of the current item in the source item.
        /// </summary>
        /// <param name="item">Item</param>
        /// <returns>The specified value from the BindingField.</returns>
        internal string GetTextValue(TimeLineItem item)
        {
            try
            {
                // Unlike the tooltip, the member comes from GetTextMember and so follows the
                // internal column during a data source change. A null value or any failure gives
                // an empty string.
                string field = this.GetTextMember();
                PropertyDescriptorCollection properties = this.currencyManager.GetItemProperties();
                if (!field.Equals(string.Empty))
                {
                    PropertyDescriptor property = properties.Find(field, true);
                    object value = property.GetValue(this.currencyManager.List[item.ownerIndex]);
                    return value.ToString();
                }
                return string.Empty;
            }
            catch
            {
                return string.Empty;
            }
        }

        /// <summary>
        /// Sets the value of the specified member.
        /// </summary>
        /// <param name="dr">Current DataRow</param>
        /// <param name="memberName">Name of the member</param>
        /// <param name="itemValue">Value of the member of the current item</param>
        /// <param name="rowPos">Current position of the item inside the list</param>
        private void SetItemValue(object dr, string memberName, object itemValue, int rowPos)
        {
            if (this.currencyManager != null)
            {
                // Null is stored as DBNull.Value, which typed data columns accept.
                if (itemValue == null)
                {
                    itemValue = DBNull.Value;
                }
                // When the row supports IEditableObject, the write is wrapped in BeginEdit and
                // EndEdit so the change is committed as one edit.
                bool isEditableObject = dr is IEditableObject;
                if (isEditableObject)
                {
                    ((IEditableObject)dr).BeginEdit();
                }
                PropertyDescriptorCollection itemProperties = this.currencyManager.GetItemProperties();
                PropertyDescriptor descriptor = itemProperties.Find(memberName, true);
                // An unknown member writes nothing, but the edit cycle and change handling below
                // still run.
                if (descriptor != null)
                {
                    descriptor.SetValue(dr, itemValue);
                }
                if (isEditableObject)
                {
                    ((IEditableObject)dr).EndEdit();
                }
                // Lists that implement IBindingList report changes through ListChanged. For other
                // lists the control calls HandleListItemChanged itself with the row position.
                if ((this.currencyManager != null) && !typeof(IBindingList).IsAssignableFrom(this.currencyManager.List.GetType()))
                {
                    this.HandleListItemChanged(rowPos);
                }
            }
        }

        /// <summary>
        /// Sets the value of the specified member for the current item.
        /// </summary>
        /// <param name="item">Item to set the value.</param>
        /// <param name="field">BindingField</param>
        /// <param name="itemValue">Value of the member of the current item</param>
        internal void SetItemFieldValue(TimeLineItem item, string field, object itemValue)
        {
            // Writes to the item's DataRow by member name, using the item's ownerIndex as its
            // position in the list.
            this.SetItemValue(item.DataRow, field, itemValue, item.ownerIndex);
        }

        /// <summary>
        /// Sets the value of the specified field for the current item.
        /// </summary>
        /// <param name="item">Item to set the value.</param>
        /// <param name="field">Field Index</param>
        /// <param name="itemValue">Value of the member of the current item</param>
        internal void SetItemFieldValue(TimeLineItem item, int field, object itemValue)
        {
            // The field index is resolved through fields to its DataMember, so an invalid index
            // throws before anything is written.
            this.SetItemValue(item.DataRow, this.fields[field].DataMember, itemValue, item.ownerIndex);
        }

        internal void SetItemFieldValue(TimeLineItem item, TimeLineField field, object itemValue)
        {
            this.SetItemValue(item.DataRow, field.DataMember, itemValue, item.ownerIndex);
        }

        /// <summary>
        /// Gets the raw value of the specified member of an item.
        /// </summary>
        /// <param name="item">Item to get the value.</param>
        /// <param name="field">Field Name</param>
        /// <returns>Raw value of the specified member.</returns>
        internal object GetItemFieldValue(TimeLineItem item, string field)
        {
            // A failed field lookup, such as an unknown name, returns null just like a missing
            // value.
            try
            {
                return GetItemFieldValue(item, this.fields[field]);
            }
            catch
            {
                return null;
            }
        }

        /// <summary>
        /// Gets the raw value of the specified member of an item.
        /// </summary>
        /// <param name="item">Item to get the value.</param>
        /// <param name="field">Field Index</param>
        /// <returns>Raw value of the specified member.</returns>
        internal object GetItemFieldValue(TimeLineItem item, int field)
        {
            // An invalid index is caught and returns null.
            try
            {
                return GetItemFieldValue(item, this.fields[field]);
            }
            catch
            {
                return null;
            }
        }

        internal object GetItemFieldValue(TimeLineItem item, TimeLineField field)
        {
            try
            {
                // Returns null when unbound, when DataMember is empty, when no property matches,
                // or on any exception. A null result therefore does not tell a real null value
                // apart from a lookup failure.
                if (this.currencyManager != null)
                {
                    PropertyDescriptorCollection props = this.currencyManager.GetItemProperties();
                    if (!field.DataMember.Equals(string.Empty))
                    {
                        PropertyDescriptor property = props.Find(field.DataMember, true);
                        if (property != null)
                        {
                            return property.GetValue(this.currencyManager.List[item.ownerIndex]);
                        }
                        else
                        {
                            return null;
                        }
                    }
                }
                return null;
            }
            catch
            {
                return null;
            }
        }

        /// <summary>
        /// With a replacing value list, the mapped text wins. Unmapped values fall back to
        /// GroupEmptyString when Utilities.IsNullOrEmpty reports them, and to ToString otherwise.
        /// </summary>
        internal string GetItemFieldFormattedValue(object value, TimeLineField field)
        {
            if (field.ValueList != null && field.ValueList.ReplaceValues)
            {
                // For example, if the list maps 1 to "High", value 1 gives "High", while an
                // unmapped 7 gives "7".
                TimeLineValueListItem vItem = field.ValueList[value];
                if (vItem == null)
                {
                    if (Utilities.IsNullOrEmpty(value))
                    {
                        return field.GroupEmptyString;
                    }
                    return value.ToString();
                }
                else
                    return vItem.Text;
            }
            else
            {
                if (Utilities.IsNullOrEmpty(value))
                {
                    return field.GroupEmptyString;
                }
                return value.ToString();
            }
        }

        internal TypeCode GetItemFieldType(TimeLineField field)
        {
            try
            {
                // The type comes from the bound property. String is the fallback when unbound,
                // when DataMember is empty, or on any exception such as a missing property.
                // Type.GetTypeCode returns Object for nullable types such as DateTime?.
                if (this.currencyManager != null)
                {
                    PropertyDescriptorCollection props = this.currencyManager.GetItemProperties();
                    if (!field.DataMember.Equals(string.Empty))
                    {
                        PropertyDescriptor property = props.Find(field.DataMember, true);
                        return Type.GetTypeCode(property.PropertyType);
                    }
                }
                return TypeCode.String;
            }
            catch
            {
                return TypeCode.String;
            }
        }

        #endregion

        #region Fields

        /// <summary>
        /// RetrieveFields retrieves field information using the values from the DataSource
        /// </summary>
        public void RetrieveFields()
        {
            // Skipped when unbound or during a data source change, and the current fields are then
            // kept. Otherwise every field is replaced by a new one named after each item property,
            // so settings on the old field objects are not carried over.
            if (this.currencyManager != null && !this.IsChangingDataSource)
            {
                this.fields.Clear();
                PropertyDescriptorCollection itemProperties = this.currencyManager.GetItemProperties();
                TimeLineField field;
                foreach (PropertyDescriptor descriptor in itemProperties)
                {
                    field = new TimeLineField(descriptor.Name);
                    this.fields.Add(field);
                }
            }
        }

        /// <summary>
        /// Gets or sets the default Image list index value of the image displayed in the items.
        /// </summary>
        [Category("TimeLine Items"), Description("Specifies the default image list index value of the image displayed in the items."), DefaultValue(-1)]
        public int DefaultItemsImageIndex
        {
            get { return this.itemImageIndex; }
            set
            {
                // A change only repaints the control. The rows are not rebuilt.
                if (this.itemImageIndex != value)
                {
                    itemImageIndex = value;
                    base.Invalidate();
                }
            }
        }
        /// <summary>
        /// Gets the field whose value is used as the ImageIndex for each item.
        /// </summary>
        internal TimeLineField GetItemsImageField()
        {
            return this.itemsImageField;
        }
        /// <summary>
        /// Sets the field whose value is used as the ImageIndex for each item.
        /// </summary>
        internal void SetItemsImageField(TimeLineField field)
        {
            // At most one field is the image field. The previous one has ItemsImage cleared, while
            // the new field's flag is not set here. Passing null clears the image field.
            if (itemsImageField != field)
            {
                if (this.itemsImageField != null)
                    this.itemsImageField.ItemsImage = false;
                itemsImageField = field;
                base.Invalidate();
            }
        }

        /// <summary>
        /// Gets the collection of fields.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public TimeLineFieldCollection Fields
        {
            get { return this.fields; }
        }
        #endregion
        #endregion
    }
}
