/*
 * Connects the TimeLine control to a bound list and keeps its items, rows and styles in step with
 * that list; it also declares the control's public events. SetDataBinding resolves a
 * CurrencyManager from the BindingContext and hands it to SetListManager. SetListManager unwires
 * the old list, rebuilds through InitSource() and wires the new list. List_ListChanged or
 * CurrencyManager_ItemChanged then answer list changes by adjusting this.items, layoutItems,
 * rowCache and the groupBuilder children before RebuildRows(). AddItemToDataSource,
 * RemoveItemFromDataSource and RefreshItemRow clear the handleItemAdded, handleItemDeleted and
 * handleItemChanged flags while they run, so the matching list events are ignored. Every public
 * event keeps its handlers in base.Events, and the item Raise and Can methods stay silent while
 * layoutLoading is set.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.TimeLine.Design;
using Janus.Windows.TimeLine.Internal;

namespace Janus.Windows.TimeLine
{
    public partial class TimeLine : ScrollableBase, ITimeLineOwner, IHourRangeOwner, IDropListOwner, ITimeLineFieldOwner, ISupportInitialize, IJanusXmlLayoutsSupport, IJanusControl, IJanusFieldOwner, ITextBoxOwner
    {
        /// <summary>
        /// Binds the control to a source and member. While inInit is set, the pair is only stored.
        /// Otherwise a rebind happens when it is forced, when no list manager exists yet, or when
        /// the source reference or the member differs from the stored one. The resolved manager
        /// goes to SetListManager, which unwires, rebuilds and rewires. When changingDataSource is
        /// set, the arguments are not stored at all, and the control binds to internalDataTable
        /// instead.
        /// </summary>
        private void SetDataBinding(object dataSource, BindingMemberInfo dataMember, bool force)
        {
            // CleanDataSource runs before the inInit test, so it runs even for a pair that is only
            // stored. Its argument is true only when the new source is null.
            CleanDataSource(dataSource == null);
            // While inInit is set, the pair is only stored. A later call, such as the one from
            // OnBindingContextChanged, passes this.dataSource and this.dataMember back in to bind them.
            if (inInit)
            {
                this.dataSource = dataSource;
                this.dataMember = dataMember;
                return;
            }
            // No manager means nothing is bound yet, so the rebind is forced even when source and
            // member match the stored ones. A pair stored during init depends on this to be bound
            // later.
            if (GetListManager() == null)
            {
                force = true;
            }
            if (!changingDataSource)
            {
                // The source is compared by reference and the member with
                // BindingMemberInfo.Equals, so two distinct objects with equal content still count
                // as a change of source.
                bool dataSourceChanged = this.dataSource != dataSource;
                bool dataMemberChanged = !this.dataMember.Equals(dataMember);
                if (force || dataSourceChanged || dataMemberChanged)
                {
                    // The Disposed handler moves from the old component to the new one before
                    // anything else. Disposing a replaced source therefore can no longer clear
                    // this binding through DataSource_Disposed.
                    if (this.dataSource is IComponent)
                    {
                        ((IComponent)this.dataSource).Disposed -= DataSource_Disposed;
                    }
                    // The new pair is stored before the manager is resolved, so a later
                    // OnBindingContextChanged rebinds this same pair.
                    this.dataSource = dataSource;
                    this.dataMember = dataMember;
                    if (this.dataSource is IComponent)
                    {
                        ((IComponent)this.dataSource).Disposed += DataSource_Disposed;
                    }
                    CurrencyManager currencyManager = null;
                    // With a null source, DBNull or no BindingContext, currencyManager stays null.
                    // When a manager was set, SetListManager(null) below then unwires the old list
                    // and leaves the control unbound. The cast expects a list source, for which
                    // the BindingContext yields a CurrencyManager.
                    if (dataSource != null && BindingContext != null && dataSource != Convert.DBNull)
                    {
                        currencyManager = (CurrencyManager)BindingContext[dataSource, dataMember.BindingMember];
                    }
                    // this.currencyManager changes only on this path. The internal-table branch
                    // below sets the list manager but leaves this field as it was.
                    if (this.currencyManager != currencyManager)
                    {
                        this.currencyManager = currencyManager;
                    }
                    // This repeats the outer test, so the manager is always compared here once a
                    // rebind was decided.
                    if (dataSourceChanged || dataMemberChanged || force)
                    {
                        // SetListManager rewires events only for a different manager. With the
                        // same manager and force set, InitSource() rebuilds without touching the event
                        // subscriptions.
                        if (GetListManager() != this.currencyManager)
                        {
                            SetListManager(this.currencyManager);
                        }
                        else if (force)
                        {
                            InitSource();
                        }
                    }
                }
            }
            else
            {
                // If internalDataTable is still null after AddInternalDataTable(), nothing is bound in this branch.
                if (internalDataTable == null)
                {
                    force = true;
                    AddInternalDataTable();
                }
                // force is true here when the caller passed it, when no list manager existed, or
                // when the table was just created. Otherwise the existing manager is kept and
                // nothing is rebound.
                if (internalDataTable != null && BindingContext != null && force)
                {
                    SetListManager((CurrencyManager)BindingContext[internalDataTable]);
                }
            }
        }

        /// <summary>
        /// Pushes the control's VisualStyle into the upper and lower scale tier, group row, row
        /// header and selected format styles. It then redraws the drop-down calendar heading if the
        /// calendar exists. Unlike ApplyVisualStyle, it sets every style even when that style
        /// already holds the value.
        /// </summary>
        private void UpdateFormatStyles()
        {
            upperScaleTiersFormatStyle.SetVisualStyle(VisualStyle);
            lowerScaleTierFormatStyle.SetVisualStyle(VisualStyle);
            groupRowFormatStyle.SetVisualStyle(VisualStyle);
            rowHeadersFormatStyle.SetVisualStyle(VisualStyle);
            selectedFormatStyle.SetVisualStyle(VisualStyle);
            if (dropDownCalendar != null)
            {
                dropDownCalendar.UpdateHeading();
            }
        }

        /// <summary>
        /// Styles are updated before RebuildRows() runs.
        /// </summary>
        internal override void OnAreaStyleChanged(EventArgs e)
        {
            UpdateFormatStyles();
            RebuildRows();
        }

        /// <summary>
        /// Calls SetVisualStyle only when formatStyle.visualStyle differs from the requested style,
        /// so an unchanged theme triggers no work.
        /// </summary>
        private void ApplyVisualStyle(TimeLineFormatStyle formatStyle, VisualStyle visualStyle)
        {
            if (formatStyle.visualStyle != visualStyle)
            {
                formatStyle.SetVisualStyle(visualStyle);
            }
        }

        /// <summary>
        /// Border is left to the base class and followed by RebuildRows(). Other areas get their theme from
        /// GetVisualStyle(invalidArea), and areas with no case here are only repainted.
        /// </summary>
        internal override void InvalidateAreasStyle(ThemedArea invalidArea)
        {
            if (invalidArea == ThemedArea.Border)
            {
                // Rows are rebuilt after the base call, and the method then returns, so no
                // Invalidate(true) follows for the border.
                base.InvalidateAreasStyle(invalidArea);
                RebuildRows();
                return;
            }
            // The theme is looked up once for the area and then routed by the switch. For example,
            // an invalidated GroupRows area resets only groupRowFormatStyle, and the scale tiers
            // keep their styles.
            VisualStyle theme = GetVisualStyle(invalidArea);
            switch (invalidArea)
            {
                case ThemedArea.LowerTierScale:
                    ApplyVisualStyle(LowerScaleTierFormatStyle, theme);
                    break;
                case ThemedArea.UpperTierScale:
                    ApplyVisualStyle(UpperScaleTiersFormatStyle, theme);
                    break;
                case ThemedArea.DropDownCalendar:
                    // This case reads dropDownCalendar with no null test, so the calendar must
                    // exist whenever this area is invalidated.
                    dropDownCalendar.CurrentVisualStyle = theme;
                    break;
                case ThemedArea.GroupRows:
                    ApplyVisualStyle(groupRowFormatStyle, theme);
                    break;
            }
            // Every area other than the border ends here, including areas with no case. The true
            // argument also repaints child controls.
            Invalidate(true);
        }

        protected override void OnSystemColorsChanged(EventArgs e)
        {
            // The base handler runs first. After it, the format styles take the VisualStyle again
            // and the calendar heading is redrawn.
            base.OnSystemColorsChanged(e);
            UpdateFormatStyles();
            if (dropDownCalendar != null)
            {
                dropDownCalendar.UpdateHeading();
            }
        }

        protected override void OnBindingContextChanged(EventArgs e)
        {
            // Passes the stored pair back in with force false. SetDataBinding still rebinds when
            // no list manager exists. That is how a pair stored during inInit, or one waiting for
            // a BindingContext, gets bound.
            SetDataBinding(this.dataSource, this.dataMember, false);
            base.OnBindingContextChanged(e);
        }

        private void DataSource_Disposed(object sender, EventArgs e)
        {
            // Runs only for sources that are IComponent, since only those are hooked. It clears
            // the binding with a null source, a fixed member and force set. Unless
            // changingDataSource is set, the null source leaves currencyManager null, so
            // SetListManager unwires the disposed list.
            SetDataBinding(null, new BindingMemberInfo(global::b.a("\r\b\x0002\r")), true);
        }

        /// <summary>
        /// Returns true only when the current manager has a property named like
        /// member.BindingField, compared case-insensitively, whose type is not an IList. For
        /// example, a BindingField of starttime matches a property StartTime, but a list-typed
        /// child property with that name does not. A null currencyManager gives false. The check
        /// reads this.currencyManager, not the list manager.
        /// </summary>
        private bool IsBindingFieldValid(BindingMemberInfo member)
        {
            if (this.currencyManager == null)
            {
                return false;
            }
            PropertyDescriptorCollection itemProperties = this.currencyManager.GetItemProperties();
            int count = itemProperties.Count;
            bool result = false;
            for (int i = 0; i < count; i++)
            {
                if (!typeof(IList).IsAssignableFrom(itemProperties[i].PropertyType) && string.Compare(itemProperties[i].Name, member.BindingField, ignoreCase: true) == 0)
                {
                    result = true;
                    break;
                }
            }
            return result;
        }

        /// <summary>
        /// Returns the manager that SetDataBinding resolved from the BindingContext. While
        /// changingDataSource is set, the list manager may belong to the internal table and differ
        /// from this value.
        /// </summary>
        protected CurrencyManager CurrencyManager => this.currencyManager;

        [Localizable(true)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public TimeLineGroupCollection Groups => groups;

        [Category("Groups & Filter")]
        [DefaultValue(true)]
        [Description("Specifies whether the last group in the TimeLine can be expanded and collapsed.")]
        public bool AllowExpandRowHeader
        {
            get
            {
                return allowExpandRowHeader;
            }
            set
            {
                if (allowExpandRowHeader != value)
                {
                    allowExpandRowHeader = value;
                    RebuildRows();
                }
            }
        }

        [DefaultValue(120)]
        [Category("Groups & Filter")]
        [Description("Specifies the width of the row headers.")]
        public int RowHeaderWidth
        {
            get
            {
                return rowHeaderWidth;
            }
            set
            {
                if (rowHeaderWidth != value)
                {
                    rowHeaderWidth = value;
                    RebuildRows();
                }
            }
        }

        [Category("Groups & Filter")]
        [DefaultValue(GroupMode.Default)]
        [Description("Determines whether row headers are collapsed or expanded.")]
        public GroupMode RowHeaderGroupMode
        {
            get
            {
                return groupMode;
            }
            set
            {
                if (groupMode != value)
                {
                    groupMode = value;
                    RebuildRowTree();
                }
            }
        }

        /// <summary>
        /// Default takes its value from defaultGroupMode; any other mode is returned as set.
        /// </summary>
        internal GroupMode GetRowHeaderGroupMode()
        {
            if (groupMode == GroupMode.Default)
            {
                return defaultGroupMode;
            }
            return groupMode;
        }

        [Category("Groups & Filter")]
        [DefaultValue(false)]
        [Description("Specifies whether the last group of the TimeLine should be displayed as a row header or as a group row.")]
        public bool ShowLastGroupAsRowHeader
        {
            get
            {
                return showLastGroupAsRowHeader;
            }
            set
            {
                if (showLastGroupAsRowHeader != value)
                {
                    showLastGroupAsRowHeader = value;
                    RebuildRows();
                }
            }
        }

        /// <summary>
        /// Writes an item's values, and the layout's field values, back into its list row at ownerIndex.
        /// When the row supports IEditableObject, BeginEdit and EndEdit wrap the writes so they
        /// commit together.
        /// </summary>
        internal void UpdateItemFromLayout(TimeLineItem item, JanusLayoutReader reader)
        {
            // Precondition: listManager is set and item.ownerIndex is a valid index into its list.
            // The same index goes to every SetItemValue call below.
            object dataItem = this.listManager.List[item.ownerIndex];
            if (dataItem is IEditableObject)
            {
                ((IEditableObject)dataItem).BeginEdit();
            }
            // Start time, end time and text are written every time, whatever the reader holds. The
            // field values below are written only when the layout stores one.
            SetItemValue(dataItem, GetStartTimeMember(), item.StartTime, item.ownerIndex);
            SetItemValue(dataItem, GetEndTimeMember(), item.EndTime, item.ownerIndex);
            SetItemValue(dataItem, GetTextMember(), item.Text, item.ownerIndex);
            // fieldIndex counts every field in fields order, including fields with no stored value,
            // so each field keeps its numbered name. A null value leaves that field unchanged. For
            // example, if only fields 0 and 2 have stored values, those two are written and field
            // 1 keeps its value.
            int fieldIndex = 0;
            foreach (TimeLineField field in fields)
            {
                // Each field's value is read under a fixed name with fieldIndex appended and
                // requested as field.Type. The null default marks a field with no stored value.
                object propertyValue = JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒯᓒᓎᓕᓍ") + fieldIndex, field.Type, null);
                if (propertyValue != null)
                {
                    SetItemValue(dataItem, field.DataMember, propertyValue, item.ownerIndex);
                }
                fieldIndex++;
            }
            if (dataItem is IEditableObject)
            {
                ((IEditableObject)dataItem).EndEdit();
            }
            // Without a filter the item is always added to this.items; with one, it is added only if it
            // passes.
            if (FilterConditionApplied != null)
            {
                if (FilterConditionApplied.match(item))
                {
                    this.items.InnerAdd(item);
                }
            }
            else
            {
                this.items.InnerAdd(item);
            }
        }

        /// <summary>
        /// Must see the same this.listManager as the matching WireListEvents call. An IBindingList is unhooked
        /// from ListChanged, and any other list from CurrencyManager.ItemChanged.
        /// </summary>
        private void UnwireListEvents()
        {
            if (this.listManager != null)
            {
                if (typeof(IBindingList).IsAssignableFrom(this.listManager.List.GetType()))
                {
                    // bindingList is reassigned from the current list before unhooking, so the
                    // field refers to this manager's list in both wire and unwire.
                    bindingList = (IBindingList)this.listManager.List;
                    bindingList.ListChanged -= List_ListChanged;
                }
                else
                {
                    this.listManager.ItemChanged -= CurrencyManager_ItemChanged;
                }
            }
        }

        /// <summary>
        /// An IBindingList is hooked to List_ListChanged and any other list to
        /// CurrencyManager.ItemChanged, never both. Each call adds a handler, so calls must stay
        /// paired with UnwireListEvents, as SetListManager and AddItemToDataSource keep them.
        /// </summary>
        private void WireListEvents()
        {
            if (this.listManager != null)
            {
                if (typeof(IBindingList).IsAssignableFrom(this.listManager.List.GetType()))
                {
                    bindingList = (IBindingList)this.listManager.List;
                    bindingList.ListChanged += List_ListChanged;
                }
                else
                {
                    this.listManager.ItemChanged += CurrencyManager_ItemChanged;
                }
            }
        }

        /// <summary>
        /// Returns the manager wired to list events. SetDataBinding compares it with
        /// currencyManager to decide whether to rebind.
        /// </summary>
        internal CurrencyManager GetListManager()
        {
            return this.listManager;
        }

        /// <summary>
        /// Order matters here. Events are unwired from the old manager before this.listManager changes, because
        /// UnwireListEvents picks the event by the type of this.listManager.List. Events are wired only after InitSource()
        /// runs, so list changes raised during it are not handled.
        /// </summary>
        internal void SetListManager(CurrencyManager listManager)
        {
            if (this.listManager != listManager)
            {
                UnwireListEvents();
                this.listManager = listManager;
                InitSource();
                WireListEvents();
            }
        }

        /// <summary>
        /// Lets other classes raise SelectedItemsChanged. Unlike the item Raise methods, it is not
        /// suppressed while layoutLoading is set.
        /// </summary>
        internal void RaiseSelectedItemsChanged()
        {
            OnSelectedItemsChanged(EventArgs.Empty);
        }

        /// <summary>
        /// Handlers live in the base Events list under the EventSelectedItemsChanged key rather
        /// than in a delegate field. Every event here follows this pattern, and the matching On
        /// method fetches and calls them.
        /// </summary>
        [Description("Event fired when the SelectedItems collection of the TimeLine is changed.")]
        public event EventHandler SelectedItemsChanged
        {
            add
            {
                base.Events.AddHandler(EventSelectedItemsChanged, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventSelectedItemsChanged, value);
            }
        }

        /// <summary>
        /// Calls the handlers only when some are registered. An override that skips the base call
        /// stops every handler from running.
        /// </summary>
        protected virtual void OnSelectedItemsChanged(EventArgs e)
        {
            if (base.Events[EventSelectedItemsChanged] is EventHandler eventHandler)
            {
                eventHandler(this, e);
            }
        }

        /// <summary>
        /// Handlers get ItemCancelEventArgs and may set Cancel. OnEditingItem only passes the args
        /// on and does not read Cancel itself.
        /// </summary>
        [Description("Event raised when a TimeLineItem in the TimeLine control is clicked in the edit area.")]
        public event ItemCancelEventHandler EditingItem
        {
            add
            {
                base.Events.AddHandler(EventEditingItem, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventEditingItem, value);
            }
        }

        protected virtual void OnEditingItem(ItemCancelEventArgs e)
        {
            if (base.Events[EventEditingItem] is ItemCancelEventHandler itemCancelEventHandler)
            {
                itemCancelEventHandler(this, e);
            }
        }

        /// <summary>
        /// OnFormattingGroupRow hands each handler the same FormattingGroupRowEventArgs, so changes
        /// made by one handler are visible to the next.
        /// </summary>
        [Description("Event fired each time a TimeLineGroupRow is loaded for display")]
        public event FormattingGroupRowEventHandler FormattingGroupRow
        {
            add
            {
                base.Events.AddHandler(EventFormattingGroupRow, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventFormattingGroupRow, value);
            }
        }

        protected virtual void OnFormattingGroupRow(FormattingGroupRowEventArgs e)
        {
            if (base.Events[EventFormattingGroupRow] is FormattingGroupRowEventHandler formattingGroupRowEventHandler)
            {
                formattingGroupRowEventHandler(this, e);
            }
        }

        /// <summary>
        /// Unlike most events here, FilterApplied has no Description attribute, so the designer
        /// shows no text for it.
        /// </summary>
        public event EventHandler FilterApplied
        {
            add
            {
                base.Events.AddHandler(EventFilterApplied, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventFilterApplied, value);
            }
        }

        protected virtual void OnFilterApplied(EventArgs e)
        {
            if (base.Events[EventFilterApplied] is EventHandler eventHandler)
            {
                eventHandler(this, e);
            }
        }

        /// <summary>
        /// List_ListChanged raises this for each item it creates from an added list row, before the
        /// filter is tested.
        /// </summary>
        [Description("Event fired when a row in the data source is read resulting in the creation of a new TimeLineItem.")]
        public event ItemEventHandler ItemRead
        {
            add
            {
                base.Events.AddHandler(EventItemRead, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventItemRead, value);
            }
        }

        protected virtual void OnItemRead(ItemEventArgs e)
        {
            if (base.Events[EventItemRead] is ItemEventHandler itemEventHandler)
            {
                itemEventHandler(this, e);
            }
        }

        /// <summary>
        /// Handlers share one CancelEventArgs and may set Cancel. OnApplyingFilter passes it on
        /// without reading it.
        /// </summary>
        [Description("Occurs before the items in the control are filtered.")]
        public event CancelEventHandler ApplyingFilter
        {
            add
            {
                base.Events.AddHandler(EventApplyingFilter, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventApplyingFilter, value);
            }
        }

        protected virtual void OnApplyingFilter(CancelEventArgs e)
        {
            if (base.Events[EventApplyingFilter] is CancelEventHandler cancelEventHandler)
            {
                cancelEventHandler(this, e);
            }
        }

        [Description("Event fired when when the Text of the item is being changed by the user.")]
        public event ValidatingItemTextEventHandler ValidatingItemText
        {
            add
            {
                base.Events.AddHandler(EventValidatingItemText, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventValidatingItemText, value);
            }
        }

        /// <summary>
        /// Each handler receives the same ValidatingItemTextEventArgs that the caller created, so
        /// the caller can read what the handlers set.
        /// </summary>
        protected virtual void OnValidatingItemText(ValidatingItemTextEventArgs e)
        {
            if (base.Events[EventValidatingItemText] is ValidatingItemTextEventHandler validatingItemTextEventHandler)
            {
                validatingItemTextEventHandler(this, e);
            }
        }

        [Description("Event fired when a TimeLineItem was dropped")]
        public event ItemEventHandler ItemDropped
        {
            add
            {
                base.Events.AddHandler(EventItemDropped, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventItemDropped, value);
            }
        }

        protected virtual void OnItemDropped(ItemEventArgs e)
        {
            if (base.Events[EventItemDropped] is ItemEventHandler itemEventHandler)
            {
                itemEventHandler(this, e);
            }
        }

        [Description("Event fired when the item is about to be dropped.")]
        public event DroppingItemEventHandler DroppingItem
        {
            add
            {
                base.Events.AddHandler(EventDroppingItem, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventDroppingItem, value);
            }
        }

        /// <summary>
        /// As with the other raise methods, nothing happens when no handler is registered, and
        /// DroppingItemEventArgs is passed through unchanged.
        /// </summary>
        protected virtual void OnDroppingItem(DroppingItemEventArgs e)
        {
            if (base.Events[EventDroppingItem] is DroppingItemEventHandler droppingItemEventHandler)
            {
                droppingItemEventHandler(this, e);
            }
        }

        [Description("Event fired when an item is dragged in the TimeLine control.")]
        public event ItemDragEventHandler ItemDrag
        {
            add
            {
                base.Events.AddHandler(EventItemDrag, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventItemDrag, value);
            }
        }

        protected virtual void OnItemDrag(ItemDragEventArgs e)
        {
            if (base.Events[EventItemDrag] is ItemDragEventHandler itemDragEventHandler)
            {
                itemDragEventHandler(this, e);
            }
        }

        [Description("Event fired when an item is been dragged in the TimeLine control.")]
        public event DraggingItemEventHandler DraggingItem
        {
            add
            {
                base.Events.AddHandler(EventDraggingItem, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventDraggingItem, value);
            }
        }

        protected virtual void OnDraggingItem(DraggingItemEventArgs e)
        {
            if (base.Events[EventDraggingItem] is DraggingItemEventHandler draggingItemEventHandler)
            {
                draggingItemEventHandler(this, e);
            }
        }

        /// <summary>
        /// AddItemToDataSource raises this while rowsCached is false. A non-null NewObject from a
        /// handler is appended with list.Add instead of creating a row with AddNew.
        /// </summary>
        [Description("Event fired when the Schedule control is about to add a new item")]
        public event GetNewObjectEventHandler GetNewObject
        {
            add
            {
                base.Events.AddHandler(EventGetNewObject, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventGetNewObject, value);
            }
        }

        protected virtual void OnGetNewObject(GetNewObjectEventArgs e)
        {
            if (base.Events[EventGetNewObject] is GetNewObjectEventHandler getNewObjectEventHandler)
            {
                getNewObjectEventHandler(this, e);
            }
        }

        /// <summary>
        /// CanAddItem raises this and returns false when a handler sets Cancel.
        /// </summary>
        [Description("Event fired when a TimeLineItem is about to be added to the Items collection")]
        public event ItemCancelEventHandler AddingItem
        {
            add
            {
                base.Events.AddHandler(EventAddingItem, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventAddingItem, value);
            }
        }

        /// <summary>
        /// While layoutLoading is set, AddingItem is not raised and the add is always allowed. Otherwise a
        /// handler may cancel it.
        /// </summary>
        internal bool CanAddItem(TimeLineItem item)
        {
            if (layoutLoading)
            {
                return true;
            }
            ItemCancelEventArgs itemCancelEventArgs = new ItemCancelEventArgs(item);
            OnAddingItem(itemCancelEventArgs);
            // For example, a handler that sets Cancel to true makes this return false. With no
            // handlers, Cancel stays false and the add is allowed.
            return !itemCancelEventArgs.Cancel;
        }

        protected virtual void OnAddingItem(ItemCancelEventArgs e)
        {
            if (base.Events[EventAddingItem] is ItemCancelEventHandler itemCancelEventHandler)
            {
                itemCancelEventHandler(this, e);
            }
        }

        /// <summary>
        /// RaiseItemChanging raises this, but not while layoutLoading is set. Handlers may set
        /// Cancel on the ItemChangeCancelEventArgs.
        /// </summary>
        [Description("Event fired when one of the TimeLineItem objects in the Items collection is changing in one its properties")]
        public event ItemChangeCancelEventHandler ItemChanging
        {
            add
            {
                base.Events.AddHandler(EventItemChanging, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventItemChanging, value);
            }
        }

        /// <summary>
        /// Suppressed while layoutLoading is set, as are ItemChanged, ItemAdded and ItemRemoved.
        /// </summary>
        internal void RaiseItemChanging(ItemChangeCancelEventArgs e)
        {
            if (!layoutLoading)
            {
                OnItemChanging(e);
            }
        }

        protected virtual void OnItemChanging(ItemChangeCancelEventArgs e)
        {
            if (base.Events[EventItemChanging] is ItemChangeCancelEventHandler itemChangeCancelEventHandler)
            {
                itemChangeCancelEventHandler(this, e);
            }
        }

        [Description("Event fired when one of the TimeLineItem objects in the Items collection has changed in one its properties")]
        public event ItemChangeEventHandler ItemChanged
        {
            add
            {
                base.Events.AddHandler(EventItemChanged, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventItemChanged, value);
            }
        }

        /// <summary>
        /// The args are built only when the event is raised, so nothing is allocated during layout
        /// loading.
        /// </summary>
        internal void RaiseItemChanged(TimeLineItem item, ItemChange change)
        {
            if (!layoutLoading)
            {
                ItemChangeEventArgs e = new ItemChangeEventArgs(item, change);
                OnItemChanged(e);
            }
        }

        protected virtual void OnItemChanged(ItemChangeEventArgs e)
        {
            if (base.Events[EventItemChanged] is ItemChangeEventHandler itemChangeEventHandler)
            {
                itemChangeEventHandler(this, e);
            }
        }

        [Description("Event fired when a TimeLineItem was added to the Items collection")]
        public event ItemEventHandler ItemAdded
        {
            add
            {
                base.Events.AddHandler(EventItemAdded, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventItemAdded, value);
            }
        }

        protected virtual void OnItemAdded(ItemEventArgs e)
        {
            if (base.Events[EventItemAdded] is ItemEventHandler itemEventHandler)
            {
                itemEventHandler(this, e);
            }
        }

        [Description("Event fired when a TimeLineItem was removed from the Items collection")]
        public event ItemEventHandler ItemRemoved
        {
            add
            {
                base.Events.AddHandler(EventItemRemoved, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventItemRemoved, value);
            }
        }

        internal void RaiseItemRemoved(TimeLineItem item)
        {
            if (!layoutLoading)
            {
                ItemEventArgs e = new ItemEventArgs(item);
                OnItemRemoved(e);
            }
        }

        /// <summary>
        /// Mirrors RaiseItemRemoved: ItemAdded is raised with a new ItemEventArgs unless
        /// layoutLoading is set.
        /// </summary>
        internal void RaiseItemAdded(TimeLineItem item)
        {
            if (!layoutLoading)
            {
                ItemEventArgs e = new ItemEventArgs(item);
                OnItemAdded(e);
            }
        }

        protected virtual void OnItemRemoved(ItemEventArgs e)
        {
            if (base.Events[EventItemRemoved] is ItemEventHandler itemEventHandler)
            {
                itemEventHandler(this, e);
            }
        }

        [Description("Event fired when a TimeLineItem is about to be removed from the Items collection.")]
        public event ItemCancelEventHandler RemovingItem
        {
            add
            {
                base.Events.AddHandler(EventRemovingItem, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventRemovingItem, value);
            }
        }

        /// <summary>
        /// While layoutLoading is set, RemovingItem is not raised and the removal is always allowed.
        /// </summary>
        internal bool CanRemoveItem(TimeLineItem item)
        {
            if (layoutLoading)
            {
                return true;
            }
            // With no handler, Cancel stays false and the removal proceeds. Any handler that sets
            // Cancel to true blocks it.
            ItemCancelEventArgs itemCancelEventArgs = new ItemCancelEventArgs(item);
            OnRemovingItem(itemCancelEventArgs);
            return !itemCancelEventArgs.Cancel;
        }

        protected virtual void OnRemovingItem(ItemCancelEventArgs e)
        {
            if (base.Events[EventRemovingItem] is ItemCancelEventHandler itemCancelEventHandler)
            {
                itemCancelEventHandler(this, e);
            }
        }

        /// <summary>
        /// Raised through OnLayoutLoad with EventArgs.Empty-style plain args; it carries no layout
        /// data.
        /// </summary>
        [Description("Occurs after a layout is loaded.")]
        public event EventHandler LayoutLoad
        {
            add
            {
                base.Events.AddHandler(EventLayoutLoad, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventLayoutLoad, value);
            }
        }

        protected virtual void OnLayoutLoad(EventArgs e)
        {
            if (base.Events[EventLayoutLoad] is EventHandler eventHandler)
            {
                eventHandler(this, e);
            }
        }

        [Description("Occurs after the CurrentLayout property has changed.")]
        public event EventHandler CurrentLayoutChanged
        {
            add
            {
                base.Events.AddHandler(EventCurrentLayoutChanged, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventCurrentLayoutChanged, value);
            }
        }

        protected virtual void OnCurrentLayoutChanged(EventArgs e)
        {
            if (base.Events[EventCurrentLayoutChanged] is EventHandler eventHandler)
            {
                eventHandler(this, e);
            }
        }

        [Description("Event fired when LastDate property of the TimeLine changes.")]
        public event EventHandler LastDateChanged
        {
            add
            {
                base.Events.AddHandler(EventLastDateChanged, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventLastDateChanged, value);
            }
        }

        protected virtual void OnLastDateChanged(EventArgs e)
        {
            if (base.Events[EventLastDateChanged] is EventHandler eventHandler)
            {
                eventHandler(this, e);
            }
        }

        [Description("Event fired when FirstDate property of the TimeLine changes.")]
        public event EventHandler FirstDateChanged
        {
            add
            {
                base.Events.AddHandler(EventFirstDateChanged, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventFirstDateChanged, value);
            }
        }

        protected virtual void OnFirstDateChanged(EventArgs e)
        {
            if (base.Events[EventFirstDateChanged] is EventHandler eventHandler)
            {
                eventHandler(this, e);
            }
        }

        /// <summary>
        /// OnCurrentLayoutChanging passes the same CancelEventArgs to each handler in turn, so a
        /// later handler can reset a Cancel set by an earlier one.
        /// </summary>
        [Description("Occurs before the CurrentLayout property changes")]
        public event CancelEventHandler CurrentLayoutChanging
        {
            add
            {
                base.Events.AddHandler(EventCurrentLayoutChanging, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventCurrentLayoutChanging, value);
            }
        }

        protected virtual void OnCurrentLayoutChanging(CancelEventArgs e)
        {
            if (base.Events[EventCurrentLayoutChanging] is CancelEventHandler cancelEventHandler)
            {
                cancelEventHandler(this, e);
            }
        }

        [Description("Event fired when the edit operation of a TimeLineItem in the TimeLine is ended")]
        public event ItemEventHandler ItemEdited
        {
            add
            {
                base.Events.AddHandler(EventItemEdited, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventItemEdited, value);
            }
        }

        protected virtual void OnItemEdited(ItemEventArgs e)
        {
            if (base.Events[EventItemEdited] is ItemEventHandler itemEventHandler)
            {
                itemEventHandler(this, e);
            }
        }

        /// <summary>
        /// A plain notification: OnItemsLoaded passes its EventArgs to the handlers and does not
        /// read anything back.
        /// </summary>
        [Description("Event fired after the items collection is loaded using the LoadItems methos.")]
        public event EventHandler ItemsLoaded
        {
            add
            {
                base.Events.AddHandler(EventItemsLoaded, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventItemsLoaded, value);
            }
        }

        protected virtual void OnItemsLoaded(EventArgs e)
        {
            if (base.Events[EventItemsLoaded] is EventHandler eventHandler)
            {
                eventHandler(this, e);
            }
        }

        /// <summary>
        /// Deletes the item's row from the bound list by item.ownerIndex, drops its RowNode from
        /// rowCache and from its parent, then renumbers groupBuilder. This method does not remove
        /// the item from this.items or layoutItems. With no listManager nothing is removed, but
        /// handleItemDeleted is still set to true.
        /// </summary>
        private void RemoveItemFromDataSource(TimeLineItem item)
        {
            if (this.listManager != null)
            {
                // While handleItemDeleted is false, List_ListChanged ignores the ItemDeleted raised by RemoveAt.
                // The row is removed here instead, looked up by the list index held in ownerIndex.
                handleItemDeleted = false;
                // item.ownerIndex must be a valid index into the list, since RemoveAt uses it
                // directly.
                this.listManager.RemoveAt(item.ownerIndex);
                if (rowCache != null)
                {
                    RowNode row = rowCache.FindByChildIndex(item.ownerIndex);
                    if (row != null)
                    {
                        rowCache.Remove(row);
                        row.RemoveFromParent();
                        // RefreshIndex runs only when a cached row was actually removed.
                        groupBuilder.RefreshIndex();
                    }
                }
                // EndCurrentEdit runs after the cache is updated and still inside the
                // handleItemDeleted guard, so any ItemDeleted it raises is ignored too.
                this.listManager.EndCurrentEdit();
            }
            handleItemDeleted = true;
        }

        /// <summary>
        /// Appends a list row for item and copies its start time, end time and text into it, then
        /// adds a RowNode if the item passes the filter. The object comes from a GetNewObject
        /// handler while rowsCached is false. Otherwise, or when the handler leaves NewObject null,
        /// it comes from AddNew. This method adds a row for the item but does not add the item to
        /// this.items.
        /// </summary>
        private void AddItemToDataSource(TimeLineItem item)
        {
            if (this.listManager != null)
            {
                // While handleItemAdded is false, List_ListChanged ignores the ItemAdded raised by AddNew or
                // list.Add, so the add does not produce a second TimeLineItem. The row, if any, is
                // added below instead.
                handleItemAdded = false;
                object newObject = null;
                // Set only when a handler supplied the object; it decides whether the object still
                // has to be appended to the list.
                bool isCustomObject = false;
                // GetNewObject is raised only while rowsCached is false. When no handler supplies an
                // object, the currency manager creates one with AddNew, and that object becomes
                // Current.
                if (!rowsCached)
                {
                    GetNewObjectEventArgs getNewObjectEventArgs = new GetNewObjectEventArgs();
                    OnGetNewObject(getNewObjectEventArgs);
                    newObject = getNewObjectEventArgs.NewObject;
                }
                if (newObject == null)
                {
                    try
                    {
                        this.listManager.AddNew();
                        // After AddNew, the new object is Current and listManager.Position points
                        // at it. That position is the index handed to SetItemValue below.
                        newObject = this.listManager.Current;
                    }
                    catch (Exception ex)
                    {
                        throw ex;
                    }
                }
                else
                {
                    isCustomObject = true;
                }
                DateTime startTime = item.StartTime;
                DateTime endTime = item.EndTime;
                // The values are taken from item, and Position is passed as the row index for each
                // member written.
                SetItemValue(newObject, GetStartTimeMember(), startTime, this.listManager.Position);
                SetItemValue(newObject, GetEndTimeMember(), endTime, this.listManager.Position);
                SetItemValue(newObject, GetTextMember(), item.Text, this.listManager.Position);
                // Commits the pending edit before a handler-supplied object is appended. For an
                // AddNew object this ends the add.
                this.listManager.EndCurrentEdit();
                // A handler-supplied object is appended here with list.Add. Events are unwired and
                // binding suspended around the add, so neither List_ListChanged nor the bound
                // controls react to it. Both are then restored in reverse order.
                if (isCustomObject)
                {
                    IList list = this.listManager.List;
                    UnwireListEvents();
                    this.listManager.SuspendBinding();
                    list.Add(newObject);
                    this.listManager.ResumeBinding();
                    WireListEvents();
                }
                // The row is added only when no filter is set or the item matches it. A
                // filtered-out item still gets its list row.
                if (FilterConditionApplied == null || FilterConditionApplied.match(item))
                {
                    AddItemRow(item);
                }
            }
            // Restored outside the if, so the flag is true again even when no listManager existed.
            handleItemAdded = true;
        }

        /// <summary>
        /// Looks the row up by indexInCollection, not ownerIndex. handleItemChanged stays false meanwhile, so list ItemChanged events
        /// and Refetch are ignored until this ends.
        /// </summary>
        private void RefreshItemRow(TimeLineItem item)
        {
            if (this.listManager != null)
            {
                handleItemChanged = false;
                if (rowCache != null)
                {
                    RowNode row = rowCache.FindByIndex(item.indexInCollection);
                    // A row moves only if it no longer fits its parent group, or always when there
                    // are no groups; a row that still fits stays where it is. It is reattached
                    // under groupBuilder, with Children.AddItem when groups exist and Children.Add
                    // otherwise.
                    if (row != null && (!row.FitsParentGroup() || groups.Count <= 0))
                    {
                        row.RemoveFromParent();
                        row.Parent = groupBuilder;
                        if (groups.Count <= 0)
                        {
                            groupBuilder.Children.Add(row);
                        }
                        else
                        {
                            groupBuilder.Children.AddItem(row);
                        }
                    }
                }
            }
            // Reset after the move so later list changes are handled again. With no listManager,
            // the flag is cleared and set back with nothing in between.
            handleItemChanged = true;
        }

        /// <summary>
        /// Refreshes the row at a list index, then tests the filter again. An item that now fails
        /// is dropped from this.items; one that now passes and is missing is added to this.items with a new row.
        /// Without a filter, this.items is not touched.
        /// </summary>
        private void RefreshRow(int index)
        {
            if (rowCache == null)
            {
                return;
            }
            RowNode row = rowCache.FindByIndex(index);
            // A row is refreshed when FitsParentGroup() is false or when there are no groups. Without groups
            // it goes back through Children.Add, and with groups through Children.AddItem, as in AddItemRow.
            if (row != null && (!row.FitsParentGroup() || groups.Count <= 0))
            {
                row.RemoveFromParent();
                row.Parent = groupBuilder;
                if (groups.Count <= 0)
                {
                    groupBuilder.Children.Add(row);
                }
                else
                {
                    groupBuilder.Children.AddItem(row);
                }
            }
            if (FilterConditionApplied != null)
            {
                // The item is looked up in layoutItems by owner index, using the same index that
                // located the row above.
                TimeLineItem timeLineItem = layoutItems.GetItemWithOwnerIndex(index);
                if (timeLineItem != null)
                {
                    if (!FilterConditionApplied.match(timeLineItem))
                    {
                        if (this.items.Contains(timeLineItem))
                        {
                            this.items.InnerRemove(timeLineItem);
                            // Removal calls InvalidateLayout() before RebuildRows(). The add path
                            // below only rebuilds, after AddItemRow has given the item a row.
                            InvalidateLayout();
                            RebuildRows();
                        }
                    }
                    else if (!this.items.Contains(timeLineItem))
                    {
                        this.items.InnerAdd(timeLineItem);
                        AddItemRow(timeLineItem);
                        RebuildRows();
                    }
                }
            }
        }

        /// <summary>
        /// Does nothing for a null item or while handleItemChanged is false.
        /// </summary>
        public void Refetch(TimeLineItem item)
        {
            // Refreshes by indexInCollection and then rebuilds rows. RefreshRow also rebuilds when
            // its filter test changes membership, so rows may be rebuilt twice.
            if (item != null && handleItemChanged)
            {
                RefreshRow(item.indexInCollection);
                RebuildRows();
            }
        }

        private void CurrencyManager_ItemChanged(object sender, ItemChangedEventArgs e)
        {
            // WireListEvents hooks this for lists that are not IBindingList; the index is passed
            // on unchanged.
            HandleListItemChanged(e.Index);
        }

        /// <summary>
        /// An index of -1 from CurrencyManager.ItemChanged stands for a change to the whole list.
        /// Both item collections are cleared and then rebuilt by InitSource().
        /// </summary>
        private void HandleListItemChanged(int index)
        {
            if (index != -1)
            {
                // Ignored while handleItemChanged is false, as it is during RefreshItemRow.
                if (handleItemChanged)
                {
                    // A single item change refreshes that row and then rebuilds every row.
                    RefreshRow(index);
                    RebuildRows();
                }
            }
            else
            {
                // Both collections are emptied before InitSource() refills them. Unlike the Reset
                // case in List_ListChanged, no InvalidateLayout() follows.
                this.items.Clear();
                layoutItems.Clear();
                InitSource();
            }
        }

        /// <summary>
        /// Needs groupBuilder; without it no row is created. With groups, the row is also registered in rowCache.
        /// </summary>
        private void AddItemRow(TimeLineItem item)
        {
            if (groupBuilder != null)
            {
                // The row is created as a Record row for the item under groupBuilder.
                RowNode row = new RowNode(groupBuilder, RowType.Record, item, false);
                if (groups.Count > 0)
                {
                    // With groups, rowCache must already exist, since it is used without a null
                    // test. Without groups, the row goes straight into the children and is not
                    // cached.
                    rowCache.Add(row);
                    groupBuilder.Children.AddItem(row);
                }
                else
                {
                    groupBuilder.Children.Add(row);
                }
                // Renumbers groupBuilder after every added row, grouped or not.
                groupBuilder.RefreshIndex();
            }
        }

        /// <summary>
        /// Keeps the items in step with an IBindingList. Three flags screen out changes the control
        /// makes itself: handleItemAdded is cleared while AddItemToDataSource adds, handleItemChanged while RefreshItemRow
        /// runs, and handleItemDeleted while RemoveItemFromDataSource deletes. Other change types, such as schema
        /// changes, are ignored.
        /// </summary>
        private void List_ListChanged(object sender, ListChangedEventArgs e)
        {
            switch (e.ListChangedType)
            {
                default:
                    return;
                case ListChangedType.ItemAdded:
                case ListChangedType.ItemMoved:
                    // A move with a known old index shifts the item within layoutItems and
                    // renumbers the rows, and no new item is made. A move whose OldIndex is
                    // negative is handled like an add at NewIndex. For example, OldIndex -1 and
                    // NewIndex 4 create an item for list row 4 when handleItemAdded is set.
                    if (e.ListChangedType == ListChangedType.ItemMoved && e.OldIndex >= 0)
                    {
                        layoutItems.InnerMove(e.OldIndex, e.NewIndex);
                        groupBuilder.RefreshIndex();
                        RebuildRows();
                        break;
                    }
                    if (handleItemAdded)
                    {
                        // The object is read at NewIndex only to screen out uncommitted
                        // DataRowView rows; objects of any other type pass.
                        object value = this.listManager.List[e.NewIndex];
                        // A DataRowView still marked IsNew is an AddNew row that has not been
                        // committed, so no item is created for it here.
                        if (value is DataRowView && ((DataRowView)value).IsNew)
                        {
                            break;
                        }
                        TimeLineItem timeLineItem = new TimeLineItem();
                        layoutItems.DoSetDirtyProperty(timeLineItem, e.NewIndex);
                        // ItemRead is raised before the filter test. Handlers therefore see every
                        // item that is read, including those the filter then keeps out of this.items and
                        // out of the rows.
                        OnItemRead(new ItemEventArgs(timeLineItem));
                        if (FilterConditionApplied != null && !FilterConditionApplied.match(timeLineItem))
                        {
                            break;
                        }
                        // A matching item gets both its place in this.items and a row, and then
                        // the rows are rebuilt.
                        this.items.InnerAdd(timeLineItem);
                        AddItemRow(timeLineItem);
                        RebuildRows();
                    }
                    break;
                // Skipped while handleItemChanged is false.
                case ListChangedType.ItemChanged:
                    if (handleItemChanged)
                    {
                        RefreshRow(e.NewIndex);
                        RebuildRows();
                    }
                    break;
                case ListChangedType.ItemDeleted:
                    // Skipped while handleItemDeleted is false, as it is during RemoveItemFromDataSource.
                    if (handleItemDeleted)
                    {
                        try
                        {
                            // The item is read at NewIndex before layoutItems.InnerRemove(e.NewIndex) drops that
                            // slot; after that, the index may belong to another item.
                            TimeLineItem deletedItem = layoutItems[e.NewIndex];
                            if (rowCache != null)
                            {
                                RowNode row = rowCache.FindByChildIndex(e.NewIndex);
                                if (row != null)
                                {
                                    rowCache.Remove(row);
                                    row.RemoveFromParent();
                                    groupBuilder.RefreshIndex();
                                }
                            }
                            this.items.InnerRemove(deletedItem);
                            layoutItems.InnerRemove(e.NewIndex);
                            // An index of -1 leaves the removed item with no list position. ownerIndex is
                            // the index that UpdateItemFromLayout and RemoveItemFromDataSource use
                            // into the list.
                            deletedItem.indexInCollection = -1;
                            deletedItem.ownerIndex = -1;
                            // InvalidateLayout() runs before RebuildRows(), as when RefreshRow
                            // drops an item.
                            InvalidateLayout();
                            RebuildRows();
                        }
                        catch
                        {
                        }
                    }
                    break;
                case ListChangedType.Reset:
                    // Reset empties layoutItems and then this.items, refills them through
                    // InitSource(), and then invalidates the layout.
                    layoutItems.Clear();
                    this.items.Clear();
                    InitSource();
                    InvalidateLayout();
                    break;
            }
        }

        /// <summary>
        /// Does nothing until rootRow is set. The Graphics is disposed before FormatGroupRowList() and InvalidateLayout() run.
        /// </summary>
        internal void RebuildRowLayout()
        {
            if (rootRow != null)
            {
                // CreateGraphics gives a Graphics for this control, which InitializeTimelineRows
                // uses while it lays out groupBuilder.Children under rootRow.
                Graphics graphics = base.CreateGraphics();
                InitializeTimelineRows(graphics, groupBuilder.Children, rootRow);
                graphics.Dispose();
                graphics = null;
                // FormatGroupRowList() runs once the rows exist, and InvalidateLayout() runs last
                // so the new rows are laid out.
                FormatGroupRowList();
                InvalidateLayout();
            }
        }
    }
}
