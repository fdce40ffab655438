/*
 * Holds the state of a timeline control that places items by start time under grouped rows, and
 * wires that state to layout persistence, licensing, a drop-down calendar and keyboard handling.
 * Layouts are written section by section by WriteLayout, with the current layout's
 * persistence-mode flags deciding which sections go out. They are read back either whole or as
 * fields and items only, and RebuildRows runs after either kind of load. Several explicit
 * interface members expose the control as its own owner, as its single field owner and as the
 * factory for its parts. Keys arrive through ProcessDialogKey and OnKeyDown: an open calendar gets
 * them first, F2 or Enter opens an in-place editor over one selected item, and arrows either move
 * focus among visible group rows or shift and resize the selected time range, moving FirstDate
 * when the range leaves the view.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.TimeLine.Design;
using Janus.Windows.TimeLine.Internal;

namespace Janus.Windows.TimeLine
{
    /// <summary>
    /// Represent a time line user control.
    /// </summary>
    [Designer(typeof(TimeLineDesigner))]
    [ListBindable(true)]
    [DefaultProperty("DataSource")]
    [ToolboxItem(true)]
    [LicenseProvider(typeof(TimeLineLicenseProvider))]
    public partial class TimeLine :
        ScrollableBase,
        ITimeLineOwner,
        IHourRangeOwner,
        IDropListOwner,
        ITimeLineFieldOwner,
        ISupportInitialize,
        IJanusXmlLayoutsSupport,
        IJanusControl,
        IJanusFieldOwner,
        ITextBoxOwner
    {

        #region Fields

        private System.Windows.Forms.Timer timer;
        private IContainer components;
        /// <summary>
        /// Calendar handed out by DropDownCalendar. While calendarDropped is set, ProcessDialogKey
        /// offers it each dialog key first, and on Tab closes it along with its month drop-down.
        /// </summary>
        private Calendar dropDownCalendar;
        /// <summary>
        /// Result of ValidateLicense. GetLicenseInfo dereferences it, so validation has to have run
        /// before that call.
        /// </summary>
        private TimeLineLicenseProvider.TimeLineLicense license;
        /// <summary>
        /// Whether the in-place editor's text box carries the shared default context menu. It is
        /// passed to each new InPlaceCellEditControl and changed through the text-box owner
        /// property.
        /// </summary>
        private bool useDefaultMenu;
        /// <summary>
        /// Created on first request by GetDefaultContextMenu and reused afterwards, so the
        /// reference comparison in the UseDefaultMenu setter can recognise it on the editor.
        /// </summary>
        private ContextMenu defaultContextMenu;
        private bool allowEdit = true;
        /// <summary>
        /// Start of the visible time span. Both keyboard range paths compare the new range start
        /// with it and assign FirstDate when the range would begin before the view.
        /// </summary>
        private DateTime firstDate;
        private int firstDateOffset;
        private bool allowItemResize;
        private bool allowMultiSelect = true;
        private AllowItemDrag allowItemDrag = AllowItemDrag.All;
        private bool readOnly;
        private object dataSource;
        internal bool dataBinding;
        private TimeLineLayout currentLayout;
        private TimeLineLayout previousLayout;
        private TimeLineLayout defaultLayout;
        private TimeLineLayoutCollection layouts;
        /// <summary>
        /// Chooses what the layout interface's Serialize writes: either everything through
        /// WriteLayout plus the saved layouts, or only the fields and layout items.
        /// </summary>
        private bool serializeFullLayout = true;
        /// <summary>
        /// Counterpart of serializeFullLayout for reading: either a full property load, or a
        /// partial load of fields and layout items.
        /// </summary>
        private bool deserializeFullLayout = true;
        private bool layoutLoading;
        /// <summary>
        /// In a partial load, decides whether the field collection is replaced from the stored
        /// fields; when false, the current fields stay.
        /// </summary>
        private bool deserializeFields;
        // Values the layout reader in TimeLine.4 (Deserialize) reads and keeps.
        private int currentGroundAlphaValue;
        private AlphaMode currentGroundFilterMode;
        private AlphaMode defaultGroundFilterMode;
        private float defaultAlphaValue;
        private AlphaMode groundFilterMode;
        private int immediateUpdateItemsOnFilter;
        private Appearance itemsAppearance;
        private int itemHeightDefaultValue;
        private Color emptyBackGround;
        private bool themedAreas;
        // Values Reset (TimeLine.6) puts back to their defaults.
        private float _selectionGradientPower;
        private int _topTierScaleHeight;
        private int _dayMaxItemScale;
        private Color _queryObjectsForeColor;
        private bool _drawGroupRowLines;
        private bool _itemsSelectable;
        private bool useAdvancedFormat;
        private bool _autoColorSchemeColors;
        private DateTime _rangeEndDate;
        private DateTime _rangeStartDate;
        private const string LAYOUTTAG = "TimeLine";
        private string _layoutTag;
        private object _themedAreasAvailable;
        private bool _autoHeight;
        // Drag state read by the mouse handlers (TimeLine.9): a drop waiting to be applied once
        // DoDragDrop returns, and whether dragged times snap to the bottom tier's grid lines.
        private bool mouseUnDropped;
        private bool snapToGridLines;
        // The area HitTest gives for the current item's corner; null while there is none.
        private object visibleEditorItem;
        private ItemSizeMode itemSizeMode = ItemSizeMode.TextBased;
        private bool rowsDirty;
        private BindingMemberInfo dataMember;
        private CurrencyManager currencyManager;
        private TimeLineGroupCollection groups;
        internal bool groupsChanged;
        private int groupIndent = 20;
        private GroupMode groupMode;
        private bool groupHeaderVisible;
        private CurrencyManager previousCurrencyManager;
        private bool bindingsInitialized;
        private bool listChangedHooked;
        private bool suspendListChanged;
        private IBindingList bindingList;
        internal RowNode groupBuilder;
        private RowInfo rootRow;
        internal bool rowsInvalid;
        private string itemToolTipMember;
        private string itemToolTipFormat;
        private ItemToolTip itemToolTip = ItemToolTip.UseToolTipText;
        private TimeLineGroupRow[] groupRows;
        /// <summary>
        /// Rows as shown, group rows and non-group rows alike. GetNextGroup and GetPreviousGroup
        /// index it with RowInfo.NodeIndex, and the same index drives vertical scrolling in
        /// ProcessItemsKey.
        /// </summary>
        private ArrayList visibleRows;
        private RowNodeCollection rowCache;
        private bool rowsCached;
        private System.Data.DataTable totalsTable;
        private TimeLineGroupHeaderTotalCollection groupHeaderTotals;
        private TimeLineStoredFilterCollection storedFilters;
        /// <summary>
        /// Returned by the field-owner interface's filter-condition getter; that interface's setter
        /// goes through the FilterCondition property instead of assigning this field.
        /// </summary>
        private IFilterCondition filterCondition;
        private string startTimeMemberName;
        private string endTimeMemberName;
        private string textMemberName;
        private BindingMemberInfo startTimeMember;
        private BindingMemberInfo endTimeMember;
        private BindingMemberInfo textMember;
        private BindingMemberInfo keyMember;
        private TimeLineItemCollection items;
        /// <summary>
        /// Items that come from a layout rather than from a data source. Serialize writes them in
        /// partial mode, and Deserialize replaces them with a fresh collection.
        /// </summary>
        private TimeLineItemCollection layoutItems;
        /// <summary>
        /// Current selection. Each entry has an ItemType and an Item, and F2 or Enter opens the
        /// editor only when there is exactly one entry and it is a timeline item.
        /// </summary>
        private TimeLineSelectedItemCollection selectedItems;
        private int focusedItemIndex;
        private TimeLineField currentField;
        private TimeLineFieldCollection fields;
        private AlphaMode alphaMode = AlphaMode.Opaque;
        private AlphaMode selectionAlphaMode;
        private AlphaMode headerAlphaMode;
        private int alphaLevel = 255;
        private float zoomFactor;
        private Color selectionColor;
        internal int rowHeight;
        private int itemHeight;
        private float columnWidth;
        private RowInfoCollection tierRenderer;
        /// <summary>
        /// The usable date range keeps a margin from both ends of DateTime: it starts one month
        /// after DateTime.MinValue and ends one year before the date part of DateTime.MaxValue.
        /// </summary>
        private DateTime minDate = DateTime.MinValue.AddMonths(1);
        private DateTime maxDate = DateTime.MaxValue.Date.AddYears(-1);
        private ArrayList topTierCells;
        private ArrayList middleTierCells;
        private bool initialized;
        private bool inInit;
        private int updateCount;
        private bool needsLayout;
        private int visibleColumns;
        internal int secondsPerInterval;
        private double pixelsPerSecond;
        /// <summary>
        /// End of the visible span. A range end at or past it makes both key handlers advance
        /// FirstDate by one forward step.
        /// </summary>
        private DateTime lastDate;
        private bool showTopTier;
        private bool showMiddleTier;
        private bool showBottomTier;
        private bool tierCaptionsVisible;
        private TimescaleTiers visibleTiers;
        private bool scrollOnDrag;
        internal int dragThreshold;
        private bool dragging;
        private int dragStartX;
        private int dragStartY;
        internal HeaderPainter dragHelper;
        private RowInfo dragTargetRow;
        private HoverTracker hoverTracker;
        private ToolTip toolTip;
        private TimeLineItem hoverItem;
        private TimeFormat timeFormat;
        private WorkingHoursSchema workingHoursSchema;
        private int dragOffset;
        private ArrayList draggedItems;
        private ItemDragType dragType;
        private double dragSeconds;
        private TimeLineItem draggedItem;
        private bool dragStarted;
        private bool resizingStart;
        private bool resizingEnd;
        private bool mouseCaptured;
        private bool selecting;
        private long lastClickTicks;
        private TimeLineItem lastClickedItem;
        /// <summary>
        /// Item chosen for in-place editing. F2 or Enter sets it before the edit permissions are
        /// checked.
        /// </summary>
        private TimeLineItem editingItem;
        /// <summary>
        /// The live in-place editor, or null. The text-box owner members read its textBox and
        /// reconcile its context menu.
        /// </summary>
        private InPlaceCellEditControl itemEditor;
        private Point mouseDownLocation;
        /// <summary>
        /// Row with keyboard focus in the items zone. When it is null, ProcessItemsKey recovers it
        /// from focusedItem's layout position.
        /// </summary>
        private RowInfo focusedRow;
        private TimeLineItem focusedItem;
        private bool selectingRange;
        /// <summary>
        /// Time range highlighted on the timescale; both arrow-key paths rewrite its Start and End.
        /// </summary>
        private DateRange selectedRange;
        /// <summary>
        /// Fixed end of the keyboard range selection. DateTime.MinValue means there is no anchor,
        /// which turns both arrow range paths off. Bare arrows move the anchor; Alt arrows keep it.
        /// </summary>
        private DateTime rangeAnchor;
        private GroupMode defaultGroupMode = GroupMode.Expanded;
        private BackgroundImageDrawMode backgroundImageDrawMode = BackgroundImageDrawMode.Stretch;
        private TimeSpan dayStart;
        private TimeSpan dayEnd;
        private DayOfWeek workWeekStart = DayOfWeek.Monday | DayOfWeek.Tuesday | DayOfWeek.Wednesday | DayOfWeek.Thursday | DayOfWeek.Friday;
        private TimeLineFormatStyle groupRowFormatStyle;
        private HideSelection hideSelection = HideSelection.HighlightInactive;
        private TimeLineFormatStyle selectedFormatStyle;
        private TimeLineFormatStyle itemFormatStyle;
        private TimeLineFormatStyle selectedInactiveFormatStyle;
        private TimeLineFormatStyle tierFormatStyle;
        private Timescale topTier;
        private Timescale middleTier;
        private Timescale bottomTier;
        private TimescaleTiers timescaleTiers = TimescaleTiers.TwoTiers;
        private TimeLineFormatStyle workingTimeFormatStyle;
        private TimeLineFormatStyle nonWorkingTimeFormatStyle;
        private TimeLineFormatStyle groupTotalsFormatStyle;
        private TimeLineFormatStyle focusCellFormatStyle;
        private TimeLineFormatStyle timeLineFormatStyle;
        private int borderWidth;
        private Appearance appearance = Appearance.Light3D;
        private ItemsLineStyle itemsLineStyle;
        private RowInfo hotRow;
        private Rectangle itemsArea;
        private TimeLineFormatConditionCollection formatConditions;
        private Image expandedGroupImage;
        private Image collapsedGroupImage;
        private Image itemImage;
        private Image backgroundImage;
        private ImageSource imageSource = ImageSource.ExternalImageList;
        private ImageList internalImageList;
        private ImageList imageList;
        private bool showWeekNumbers;
        private System.Globalization.CalendarWeekRule calendarWeekRule;
        private DayOfWeek firstDayOfWeek = DayOfWeek.Sunday;
        private GridLines gridLines = GridLines.None;
        private GridLineStyle gridLineStyle;
        private Color gridLineColor;
        private string noItemsText;
        private bool noItemsTextVisible;
        private string dateFormat;
        private int toolTipDelay = 5000;
        private TimeLineWatermarkImage watermarkImage;
        /// <summary>
        /// OnKeyDown checks FocusZone for Items before it routes keys to ProcessItemsKey.
        /// </summary>
        private FocusZone focusZone;
        /// <summary>
        /// Set while the drop-down calendar holds focus. Tab then closes the calendar or moves
        /// focus on to the next zone.
        /// </summary>
        private bool calendarFocused;
        private int focusIndex;

        // Fields the other parts of the class use (declared here once; named by the properties and uses
        // that read them).
        private static readonly object licenseLockKey = new object();
        /// <summary>
        /// True while the drop-down calendar is open; ProcessDialogKey routes keys to the calendar
        /// only then.
        /// </summary>
        private bool calendarDropped;
        private int intervalWidth;
        private bool forceDropOnIntervals;
        private bool dropDownNavigator = true;
        private bool layoutApplied = true;
        private CurrencyManager listManager;
        private bool allowExpandRowHeader = true;
        private int rowHeaderWidth = 120;
        private bool showLastGroupAsRowHeader;
        private bool handleItemChanged = true;
        private bool handleItemAdded = true;
        private bool handleItemDeleted = true;
        private int itemImageIndex = -1;
        private AlphaMode backColorAlphaMode;
        private AlphaMode foreColorAlphaMode;
        private float blend;
        private Color blendColor;
        private int defaultRowHeight;
        private ArrayList paintedItems;
        private ArrayList paintedSelectedItems;
        private bool showItemsDurationBar = true;
        private bool showLabel = true;
        private int maximumLabelLength = -1;
        private int minItemWidth = 20;
        private double visibleStartPixel;
        private double visibleEndPixel;
        private bool itemsLayoutPending;
        private bool layoutsPending;
        private bool minMaxDatesPending;
        private bool timescaleValidationOn;
        private TimescaleTiers savedTimescaleTiers;
        private bool measuresPending;
        private bool isThemed;
        private int bottomTierCharWidth;
        private int topTierCharWidth;
        private bool resizingItem;
        private int hotItemTimer;
        private bool mouseIsDown;
        private RowInfo topRow;
        private TimeLineFormatStyle lowerScaleTierFormatStyle;
        private TimeLineFormatStyle upperScaleTiersFormatStyle;
        private TimeLineFormatStyle itemsBarFormatStyle;
        private TimeLineFormatStyle rowHeadersFormatStyle;
        private Image expandedHighlightImage;
        private Image collapsedHighlightImage;
        private string yearText = "Year";
        private string weekText = "Week";
        private int intervalSize = 100;
        private bool acceptsTab = true;
        private ToolTipWindow myToolTip;
        private BindingMemberInfo toolTipMember;
        private bool changingDataSource;
        private System.Data.DataTable internalDataTable;
        private TimeLineField itemsImageField;
        private bool needToFillData;
        private bool needToInitialize;
        private bool tempLoad;
        private int visibleMinColumnWidth;
        private int horizontalScrollValue = -1;
        private float tempHTierWidth;
        private TimeLineItem timerItem;
        private DateRange boundsDiffRange;
        private DateTime boundsStartTime;
        private bool overscroll;
        private long overTime;
        private bool overscrollDirection;
        private bool overscrollVertical;
        private string itemsPrefix = string.Empty;
        private string itemsSufix = string.Empty;
        private ArrayList indexedItemRows;
        /// <summary>
        /// Keys into the control's shared Events list, one static object per event, so all
        /// instances share the keys while each keeps its own handlers.
        /// </summary>
        private static readonly object EventSelectedItemsChanged = new object();
        private static readonly object EventEditingItem = new object();
        private static readonly object EventFormattingGroupRow = new object();
        private static readonly object EventFilterApplied = new object();
        private static readonly object EventItemRead = new object();
        private static readonly object EventApplyingFilter = new object();
        private static readonly object EventValidatingItemText = new object();
        private static readonly object EventItemDropped = new object();
        private static readonly object EventDroppingItem = new object();
        private static readonly object EventItemDrag = new object();
        private static readonly object EventDraggingItem = new object();
        private static readonly object EventGetNewObject = new object();
        private static readonly object EventAddingItem = new object();
        private static readonly object EventItemChanging = new object();
        private static readonly object EventItemChanged = new object();
        private static readonly object EventItemAdded = new object();
        private static readonly object EventItemRemoved = new object();
        private static readonly object EventRemovingItem = new object();
        private static readonly object EventLayoutLoad = new object();
        private static readonly object EventCurrentLayoutChanged = new object();
        private static readonly object EventLastDateChanged = new object();
        private static readonly object EventFirstDateChanged = new object();
        private static readonly object EventCurrentLayoutChanging = new object();
        private static readonly object EventItemEdited = new object();
        private static readonly object EventItemsLoaded = new object();
        private static readonly object EventDropDown = new object();
        private static readonly object EventCalendarCloseUp = new object();

        #endregion

        #region Drop-Down Calendar Instance

        /// <summary>
        /// Gets or sets the drop-down calendar control associated with this combobox.
        /// </summary>
        [Description("The drop-down Calendar control associated with this CalendarCombo control.")]
        [Category("Timescale"),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
        Editor(typeof(Janus.Windows.TimeLine.Design.DropDownEditor),
            typeof(System.Drawing.Design.UITypeEditor))]
        public Calendar DropDownCalendar
        {
            // The property has no setter. Content visibility makes the designer serialize the
            // calendar's own properties instead of assigning a new instance.
            get
            {
                return this.dropDownCalendar;
            }
        }

        #endregion

        #region For licensing

        internal TimeLineLicenseProvider.LicenseParser GetLicenseInfo()
        {
            // Hands back the provider held by the license that ValidateLicense stored.
            return this.license.Provider;
        }

        /// <summary>
        /// Validates at construction time and stores the result in license. At runtime, validation
        /// runs under a JNSAN licence context, and the caller's context is restored afterwards
        /// even if Validate throws. At design time, the designer's own context is used unchanged.
        /// LicenseManager.Validate throws LicenseException when no license is granted, so that
        /// exception reaches the caller.
        /// </summary>
        private void ValidateLicense()
        {
            if (LicenseManager.CurrentContext.UsageMode == LicenseUsageMode.Runtime)
            {
                // Locking the LicenseManager type object keeps other code that locks the same
                // object from swapping the process-wide CurrentContext while this validation runs.
                lock (typeof(LicenseManager))
                {
                    LicenseContext previousContext = LicenseManager.CurrentContext;
                    try
                    {
                        // The JNSAN context must be in place before LockContext, because
                        // LicenseManager refuses to change CurrentContext while a context lock is
                        // held.
                        LicenseManager.CurrentContext = new JNSAN();

                        LicenseManager.LockContext(licenseLockKey);
                        license = (TimeLineLicenseProvider.TimeLineLicense)LicenseManager.Validate(typeof(TimeLine), this);
                    }
                    finally
                    {
                        // Unlocking must come before restoring. The CurrentContext setter throws
                        // while the lock from LockContext is held, so the reverse order would
                        // leave the JNSAN context in place.
                        LicenseManager.UnlockContext(licenseLockKey);
                        LicenseManager.CurrentContext = previousContext;
                    }
                }
            }
            else
            {
                license = (TimeLineLicenseProvider.TimeLineLicense)LicenseManager.Validate(typeof(TimeLine), this);
            }
        }

        #endregion

        /// <summary>
        /// Returns no identifier. With IsCollection false, the control presents itself as a single
        /// object rather than as a collection.
        /// </summary>
        string IJanusXmlLayoutsSupport.Identifier
        {
            get
            {
                return null;
            }
        }

        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Full mode writes every section through WriteLayout and adds the saved layouts. Partial
        /// mode writes just the fields and the layout items, under the same key strings that
        /// Deserialize reads back.
        /// </summary>
        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            if (serializeFullLayout)
            {
                this.WriteLayout(info);
                // An empty layouts collection writes no entry at all.
                if (layouts.Count > 0)
                {
                    info.AddValue(global::b.a("ᒵᓊᓢᓘᓞᓝᓜ"),
                        layouts);
                }
            }
            else
            {
                info.AddValue(global::b.a("ᒯᓒᓎᓕᓍᓜ"),
                    fields);
                info.AddValue(global::b.a("ᒲᓝᓎᓖᓜ"),
                    layoutItems);
            }
        }

        /// <summary>
        /// This is the method that does the real serialization work.
        /// </summary>
        /// <param name="info">Created as part of the layout process</param>
        internal void WriteLayout(JanusLayoutWriter info)
        {
            // With a current layout, Update runs before the persistence mode is read, and each set
            // flag then suppresses its section. WorkingHourSchema is the one flag tested the other
            // way round: its section is written only when that bit is set. Example: a mode with
            // only Fields set skips both the fields and the working hours schema, and writes the
            // other nine sections.
            if (currentLayout != null)
            {
                this.currentLayout.Update();

                if ((this.currentLayout.GetPersistenceMode() & PersistenceMode.Fields) == 0)
                {
                    SaveFields(info);
                }

                if ((this.currentLayout.GetPersistenceMode() & PersistenceMode.Groups) == 0)
                {
                    this.SaveGroups(info);
                }

                if ((this.currentLayout.GetPersistenceMode() & PersistenceMode.WorkingHourSchema) != 0)
                {
                    SaveWorkingHoursSchema(info);
                }

                if ((this.currentLayout.GetPersistenceMode() & PersistenceMode.GroupHeaderTotals) == 0)
                {
                    SaveGroupHeaderTotals(info);
                }

                if ((this.currentLayout.GetPersistenceMode() & PersistenceMode.StoredFilters) == 0)
                {
                    SaveStoredFilters(info);
                }

                if ((this.currentLayout.GetPersistenceMode() & PersistenceMode.FilterCondition) == 0)
                {
                    SaveFilterCondition(info);
                }

                if ((this.currentLayout.GetPersistenceMode() & PersistenceMode.InternalImageList) == 0)
                {
                    SaveInternalImageList(info);
                }

                if ((this.currentLayout.GetPersistenceMode() & PersistenceMode.AppearanceProperties) == 0)
                {
                    SaveAppearanceLayout(info);
                }

                if ((this.currentLayout.GetPersistenceMode() & PersistenceMode.OtherProperties) == 0)
                {
                    SaveBehaviorLayout(info);
                }

                if ((this.currentLayout.GetPersistenceMode() & PersistenceMode.FormatConditions) == 0)
                {
                    SaveFormatConditions(info);
                }

                if ((this.currentLayout.GetPersistenceMode() & PersistenceMode.DropDownCalendar) == 0)
                {
                    SaveCalendarLayout(info);
                }
            }
            else
            {
                // Without a current layout, all eleven sections are written, in the same order as
                // the flag-driven path.
                SaveFields(info);
                this.SaveGroups(info);
                SaveWorkingHoursSchema(info);
                SaveGroupHeaderTotals(info);
                SaveStoredFilters(info);
                SaveFilterCondition(info);
                SaveInternalImageList(info);
                SaveAppearanceLayout(info);
                SaveBehaviorLayout(info);
                SaveFormatConditions(info);
                SaveCalendarLayout(info);
            }
        }

        /// <summary>
        /// Full mode hands everything to LoadLayoutProperties with PersistenceMode.None. Partial
        /// mode can rebuild the fields, then detaches the data binding and rebuilds layoutItems
        /// from the stored items.
        /// </summary>
        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {
            if (deserializeFullLayout)
            {
                this.LoadLayoutProperties(info, PersistenceMode.None);
            }
            else
            {
                PropertyValue pvFields;
                if (deserializeFields)
                {
                    pvFields = info[global::b.a("ᒯᓒᓎᓕᓍᓜ")];
                    // A fresh collection owned by this control replaces the old one. When the
                    // fields key is missing, it stays empty.
                    fields = new TimeLineFieldCollection(this);
                    if (pvFields != null)
                        pvFields.DeserializeObject(fields);
                }

                // Row generation is stopped and the binding is cleared with a null source before
                // layoutItems is replaced, so the partial load ends with no data source attached.
                StopRowGeneration();
                this.SetDataBinding(null, new BindingMemberInfo(global::b.a("")), false);

                PropertyValue pvItems = info[global::b.a("ᒲᓝᓎᓖᓜ")];
                layoutItems = new TimeLineItemCollection(this,
                    false);
                pvItems.DeserializeObject(layoutItems);
            }

            // RebuildRows runs after both the full and the partial load.
            RebuildRows();
        }

        /// <summary>
        /// Returns the version of this release at a string.
        /// </summary>
        /// <returns>The version of this release at String</returns>
        public static string GetTimeLineVersion()
        {
            // Version.ToString prints every component the assembly version defines, normally four
            // numbers separated by dots.
            return typeof(TimeLine).Assembly.GetName().Version.ToString();
        }

        TextBox ITextBoxOwner.TextBoxControl
        {
            get
            {
                // The text box is null whenever no in-place edit is open.
                if (itemEditor != null)
                    return itemEditor.textBox;
                return null;
            }
        }

        bool ITextBoxOwner.UseDefaultMenu
        {
            get
            {
                return useDefaultMenu;
            }
            set
            {
                // Nothing happens when the value is unchanged. With an editor open, turning the
                // option off removes the shared default menu from the editor's text box, and
                // turning it on attaches it.
                if (value != useDefaultMenu)
                {
                    useDefaultMenu = value;

                    if (itemEditor != null)
                    {
                        if (!useDefaultMenu && itemEditor.textBox.ContextMenu == GetDefaultContextMenu())
                            itemEditor.textBox.ContextMenu = null;
                        else
                            itemEditor.textBox.ContextMenu = GetDefaultContextMenu();
                    }
                }
            }
        }

        internal ContextMenu GetDefaultContextMenu()
        {
            if (defaultContextMenu == null)
                defaultContextMenu = new ContextMenu();
            return defaultContextMenu;
        }

        Control IJanusControl.Control
        {
            get
            {
                return this;
            }
        }

        object IJanusControl.DataSource
        {
            get
            {
                return this.DataSource;
            }
        }

        string IJanusControl.DataMember
        {
            get
            {
                return this.DataMember;
            }
        }

        /// <summary>
        /// Factory for eight requested part types. Requests for the control and for a field owner
        /// both yield a new TimeLine, because the control is its own field owner. Any other type
        /// throws NotImplementedException.
        /// </summary>
        object IJanusControl.CreateObject(Type type)
        {
            if (type == typeof(IJanusControl))
            {
                return new TimeLine();
            }
            else if (type == typeof(IJanusField))
            {
                return new TimeLineField();
            }
            else if (type == typeof(IJanusFieldOwner))
            {
                return new TimeLine();
            }
            else if (type == typeof(IJanusFilterCondition))
            {
                return new TimeLineFilterCondition();
            }
            else if (type == typeof(IJanusFormatCondition))
            {
                return new TimeLineFormatCondition();
            }
            else if (type == typeof(IJanusFormatStyle))
            {
                return new TimeLineFormatStyle();
            }
            else if (type == typeof(IJanusGroup))
            {
                return new TimeLineGroup();
            }
            else if (type == typeof(IJanusGroupHeaderTotal))
            {
                return new TimeLineGroupHeaderTotal();
            }
            else
            {
                throw new NotImplementedException();
            }
        }

        bool IJanusControl.CanHaveRootFieldOwner
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// The root field owner is always the control itself and cannot be replaced, because the
        /// setter throws.
        /// </summary>
        IJanusFieldOwner IJanusControl.RootFieldOwner
        {
            get
            {
                return this;
            }
            set
            {
                throw new NotImplementedException();
            }
        }

        /// <summary>
        /// There is only one field owner, so GetFieldOwner ignores its index and returns the
        /// control.
        /// </summary>
        int IJanusControl.FieldOwnersCount
        {
            get
            {
                return 1;
            }
        }

        IJanusFieldOwner IJanusControl.GetFieldOwner(int index)
        {
            return this;
        }

        /// <summary>
        /// A new list is built on every read, holding six styles in a fixed order. Adding to that
        /// list does not change the control's styles, and styles such as workingTimeFormatStyle and
        /// focusCellFormatStyle are not in it.
        /// </summary>
        System.Collections.IList IJanusControl.FormatStyles
        {
            get
            {
                ArrayList res = new ArrayList();
                res.Add(timeLineFormatStyle);
                res.Add(groupTotalsFormatStyle);
                res.Add(itemFormatStyle);
                res.Add(tierFormatStyle);
                res.Add(groupRowFormatStyle);
                res.Add(selectedFormatStyle);
                return res;
            }
        }

        IJanusLayout IJanusControl.GetLayout()
        {
            return this.GetLayout();
        }

        string IJanusControl.GetVersionString()
        {
            return TimeLine.GetTimeLineVersion();
        }

        ImageList IJanusControl.ImageList
        {
            get
            {
                return this.ImageListToUse;
            }
        }

        ImageList IJanusControl.LargeImageList
        {
            get
            {
                return null;
            }
        }

        System.Collections.IList IJanusControl.Layouts
        {
            get
            {
                return this.layouts;
            }
        }

        /// <summary>
        /// A layout of any other type, or null, fails the type test and raises
        /// InvalidOperationException before anything is loaded.
        /// </summary>
        void IJanusControl.LoadJanusLayout(IJanusLayout layout)
        {
            if (!(layout is Janus.Windows.TimeLine.TimeLineLayout))
                throw new InvalidOperationException();

            this.LoadLayout((Janus.Windows.TimeLine.TimeLineLayout)layout);
        }

        /// <summary>
        /// The stream members pass their arguments unchanged to the control's own layout and item
        /// methods.
        /// </summary>
        void IJanusControl.LoadLayout(System.IO.Stream stream)
        {
            this.LoadLayoutFile(stream);
        }

        void IJanusControl.SaveLayout(System.IO.Stream stream)
        {
            this.SaveLayoutFile(stream);
        }

        void IJanusControl.SaveItems(System.IO.Stream stream)
        {
            this.SaveItems(stream);
        }

        void IJanusControl.LoadItems(System.IO.Stream stream)
        {
            this.LoadItems(stream);
        }

        void IJanusControl.LoadItems(System.IO.Stream stream, bool overWriteFields)
        {
            this.LoadItems(stream, overWriteFields);
        }

        /// <summary>
        /// The as cast yields null when the watermark does not implement the watermark interface.
        /// </summary>
        IJanusWatermarkImage IJanusControl.WatermarkImage
        {
            get
            {
                return this.WatermarkImage as IJanusWatermarkImage;
            }
        }

        /// <summary>
        /// Ten features report true; Icons and every value not listed report false.
        /// </summary>
        bool IJanusControl.Supports(ControlSupportedFeature feature)
        {
            switch (feature)
            {
                case ControlSupportedFeature.DropDownCalendars:
                case ControlSupportedFeature.Exports:
                case ControlSupportedFeature.ImageList:
                case ControlSupportedFeature.Layouts:
                case ControlSupportedFeature.LayoutsVisualEditor:
                case ControlSupportedFeature.RootFieldOwnerVisualEditor:
                case ControlSupportedFeature.Styles:
                case ControlSupportedFeature.Tooltips:
                case ControlSupportedFeature.WatermarkImage:
                case ControlSupportedFeature.AlphaBlending:
                    return true;
                case ControlSupportedFeature.Icons:
                default:
                    return false;

            }
        }

        /// <summary>
        /// These three members build a TimeLineLayout from a stream, an XML reader or an XML string
        /// through its static factories. None of them applies the layout to the control.
        /// </summary>
        IJanusLayout IJanusControl.CreateLayoutFromStream(System.IO.Stream stream)
        {
            return Janus.Windows.TimeLine.TimeLineLayout.FromStream(stream);
        }

        IJanusLayout IJanusControl.CreateLayoutFromXMLReader(System.Xml.XmlReader xmlReader)
        {
            return Janus.Windows.TimeLine.TimeLineLayout.FromXMLReader(xmlReader);
        }

        IJanusLayout IJanusControl.CreateLayoutFromXMLString(string xmlString)
        {
            return Janus.Windows.TimeLine.TimeLineLayout.FromXMLString(xmlString);
        }

        Type IJanusControl.PredefinedFormatStyles
        {
            get
            {
                return typeof(Janus.Windows.TimeLine.PredefinedStyle);
            }
        }
        /// <summary>
        /// Six field-owner features are supported. Multiple sort keys are not, which matches
        /// SortKeys returning null below.
        /// </summary>
        bool IJanusFieldOwner.Supports(FieldOwnerSupportedFeature feature)
        {
            switch (feature)
            {
                case FieldOwnerSupportedFeature.DropDownCalendars:
                case FieldOwnerSupportedFeature.FilterCondition:
                case FieldOwnerSupportedFeature.FormatConditions:
                case FieldOwnerSupportedFeature.GroupHeaderTotals:
                case FieldOwnerSupportedFeature.Groups:
                case FieldOwnerSupportedFeature.StoredFilters:
                    return true;
                case FieldOwnerSupportedFeature.MultipleSortKeys:
                default:
                    return false;
            }
        }

        IJanusControl IJanusFieldOwner.Owner
        {
            get
            {
                return this;
            }
        }

        System.Collections.IList IJanusFieldOwner.Fields
        {
            get
            {
                return this.fields;
            }
        }

        IJanusFilterCondition IJanusFieldOwner.FilterCondition
        {
            get
            {
                return (IJanusFilterCondition)this.filterCondition;
            }
            // The setter goes through the FilterCondition property rather than the field. A
            // non-null value that does not implement the timeline's IFilterCondition makes the
            // cast throw InvalidCastException, while null passes through.
            set
            {
                this.FilterCondition = (Janus.Windows.TimeLine.IFilterCondition)value;
            }
        }

        System.Collections.IList IJanusFieldOwner.FormatConditions
        {
            get
            {
                return this.formatConditions;
            }
        }

        System.Collections.IList IJanusFieldOwner.GroupHeaderTotals
        {
            get
            {
                return groupHeaderTotals;
            }
        }

        System.Collections.IList IJanusFieldOwner.Groups
        {
            get
            {
                return groups;
            }
        }

        System.Collections.IList IJanusFieldOwner.SortKeys
        {
            get
            {
                return null;
            }
        }

        System.Collections.IList IJanusFieldOwner.StoredFilterConditions
        {
            get
            {
                return storedFilters;
            }
        }

        /// <summary>
        /// The control has no child field owners, so Children returns null as well.
        /// </summary>
        bool IJanusFieldOwner.HasChildren
        {
            get
            {
                return false;
            }
        }

        System.Collections.IList IJanusFieldOwner.Children
        {
            get
            {
                return null;
            }
        }

        #region IJanusTimeLine interface

        TimeLine IHourRangeOwner.TimeLine
        {
            get
            {
                return this;
            }
        }

        /// <summary>
        /// Any change to working time repaints the whole control rather than a region.
        /// </summary>
        void IHourRangeOwner.InvalidateWorkingTime()
        {
            base.Invalidate();
        }

        #endregion

        /// <summary>
        /// The UnmanagedCode assert covers only the creation of the PopupCalendar calendar. If that
        /// creation raises SecurityException, a plain Calendar is returned instead.
        /// </summary>
        private Calendar CreateDropDownCalendar()
        {
            System.Security.Permissions.SecurityPermission p;
            p = new System.Security.Permissions.SecurityPermission(
                System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode);
            p.Assert();
            try
            {
                return this.CreateTrustedCalendar();
            }
            catch (System.Security.SecurityException)
            {
                return new Calendar(this);
            }
            finally
            {
                // Reverting in finally ends the assert in every case: when the calendar is
                // returned, when the fallback replaces it, or when another exception leaves the
                // method.
                System.Security.CodeAccessPermission.RevertAssert();
            }
        }

        TimeLine ITimeLineFieldOwner.TimeLine
        {
            get
            {
                return this;
            }
        }

        private Calendar CreateTrustedCalendar()
        {
            // The popup calendar is created with this control as its owner; only this call runs
            // under the assert in CreateDropDownCalendar.
            return new PopupCalendar(this);
        }

        TimeLine ITimeLineOwner.TimeLine
        {
            get
            {
                return this;
            }
        }

        #region IDropListOwner interface

        void IDropListOwner.OnDropListHide(bool cancel)
        {
            // The cancel flag from the drop list goes straight to DropDownCalendar_CloseUp.
            this.DropDownCalendar_CloseUp(cancel);
        }

        #endregion

        #region DropDown Events

        [Description("Event fired when the drop-down Calendar is shown.")]
        public event EventHandler DropDown
        {
            add
            {
                // Handlers live in the shared Events list under the EventDropDown key, so the event uses no
                // field of its own.
                base.Events.AddHandler(EventDropDown, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventDropDown, value);
            }
        }

        /// <summary>
        /// Method fired when the Drop Down is Showed
        /// </summary>
        protected virtual void OnCalendarDropDown(EventArgs e)
        {
            EventHandler tHandler;

            // The handler is looked up in Events on each raise; with none attached, the call does
            // nothing.
            tHandler = base.Events[EventDropDown] as EventHandler;
            if (tHandler != null)
                tHandler(this, e);
        }

        [Description("Event fired when the drop-down calendar is dismissed and disappears.")]
        public event EventHandler CalendarCloseUp
        {
            add
            {
                base.Events.AddHandler(EventCalendarCloseUp, value);
            }
            remove
            {
                base.Events.RemoveHandler(EventCalendarCloseUp, value);
            }
        }

        protected virtual void OnCalendarCloseUp(EventArgs e)
        {

            EventHandler tHandler;

            // Same lookup as OnCalendarDropDown, using the close-up key.
            tHandler = base.Events[EventCalendarCloseUp] as EventHandler;
            if (tHandler != null)
            {
                tHandler(this, e);
            }
        }

        #endregion

        /// <summary>
        /// Process the key down messages when the focus zone is Items
        /// </summary>
        /// <param name="keys"></param>
        private void ProcessItemsKey(Keys keys)
        {
            // Target row for moves between groups; it stays null for keys that only toggle
            // expansion.
            RowInfo trTarget = null;

            // When only an item has focus, its row is found from the item's layout position. The
            // int casts truncate the float coordinates, so 12.7 becomes 12.
            if (this.focusedRow == null && this.focusedItem != null)
                this.focusedRow = GetAreaAt((int)focusedItem.proposedLayoutRectangle.Location.X, (int)focusedItem.proposedLayoutRectangle.Location.Y);

            // Without a row, whether found from the item or set before, the key is ignored.
            if (this.focusedRow == null)
                return;

            switch (keys)
            {
                case Keys.Return:
                    // key: Return
                    if (this.focusedRow.RowType == RowType.Group)
                    {
                        // Each change to Expanded in this method is followed by FormatGroupRowList, LayoutItems and
                        // Invalidate in that order. Keep the three calls together.
                        this.focusedRow.Node.Expanded = !this.focusedRow.Node.Expanded;

                        FormatGroupRowList();
                        LayoutItems();
                        Invalidate();
                    }
                    break;

                case Keys.Subtract:
                    // key: Subtract
                    if (this.focusedRow.RowType == RowType.Group && this.focusedRow.Expanded)
                    {
                        this.focusedRow.Node.Expanded = false;

                        FormatGroupRowList();
                        LayoutItems();
                        Invalidate();
                    }
                    break;

                case Keys.Add:
                    // key: Add
                    if (this.focusedRow.RowType == RowType.Group && !this.focusedRow.Expanded)
                    {
                        this.focusedRow.Node.Expanded = true;

                        FormatGroupRowList();
                        LayoutItems();
                        Invalidate();
                    }
                    break;

                case Keys.Left:
                    // key combo: Left (Arrow)
                    if (this.focusedRow.RowType == RowType.Group)
                    {
                        if (this.focusedRow.Expanded)
                        {
                            this.focusedRow.Node.Expanded = false;

                            FormatGroupRowList();
                            LayoutItems();
                            Invalidate();
                        }
                        else
                        {
                            trTarget = this.GetPreviousGroup();
                            // With no earlier group, the key is ignored and focus stays where it
                            // is.
                            if (trTarget == null)
                                break;

                            this.SelectGroupRow(trTarget);
                            this.focusedRow = trTarget;
                            this.focusedItem = null;
                            // NodeIndex is used as the row's position in visibleRows. Scrolling happens
                            // only when that position is below base.VScroll.Value, and it sets the scroll value
                            // to exactly that position.
                            if (trTarget.NodeIndex < base.VScroll.Value)
                            {
                                // Example: VScroll.Value at 10 and a target at position 7 set the
                                // value to 7, which puts that row at the top.
                                base.VScroll.Value = trTarget.NodeIndex;
                            }
                        }
                    }
                    else
                    {
                        // On an item row, Left needs a focused item and searches backwards from
                        // that item's StartTime, owner index and lane.
                        if (this.focusedItem == null)
                            break;

                        trTarget = this.GetPreviousGroup();

                        this.FindPreviousItem(trTarget, this.focusedItem.StartTime, this.focusedItem.ownerIndex,
                            this.focusedItem.Lane);
                    }
                    break;

                case Keys.Right:
                    // key combo: Right (Arrow)
                    if (this.focusedRow.RowType == RowType.Group)
                    {
                        // On a collapsed group, Right expands it in place.
                        if (!this.focusedRow.Expanded)
                        {
                            this.focusedRow.Node.Expanded = true;
                            FormatGroupRowList();
                            LayoutItems();
                            Invalidate();
                        }
                        else
                        {
                            // On an expanded group whose children are not grouped further, Right calls FindNextItem
                            // with firstDate and -1, -1, and focus does not move to another group.
                            if (this.focusedRow.Node.Children.Group == null)
                            {
                                this.FindNextItem(this.focusedRow, this.firstDate,
                                    -1, -1);
                                break;
                            }

                            trTarget = this.GetNextGroup();
                            if (trTarget == null)
                                break;

                            this.SelectGroupRow(trTarget);
                            this.focusedRow = trTarget;
                            this.focusedItem = null;

                            // Scrolls just enough to bring the target row into view. Example: VScroll.Value
                            // at 10, LargeChange at 5 and a target at position 15 give 16 > 15, so VScroll.Value
                            // receives 11.
                            if (trTarget.NodeIndex + 1 > base.VScroll.Value + base.VScroll.LargeChange)
                            {
                                base.VScroll.Value = trTarget.NodeIndex + 1 - base.VScroll.LargeChange;
                            }
                        }
                    }
                    else
                    {
                        // On an item row, Right needs a focused item and searches forward from
                        // that item's StartTime, owner index and lane.
                        if (this.focusedItem == null)
                            break;

                        trTarget = this.GetPreviousGroup();

                        this.FindNextItem(trTarget, this.focusedItem.StartTime, this.focusedItem.ownerIndex,
                            this.focusedItem.Lane);
                    }
                    break;

                case Keys.Down:
                    // key: Down 
                    trTarget = this.GetNextGroup();
                    if (trTarget == null)
                        break;

                    this.SelectGroupRow(trTarget);
                    this.focusedRow = trTarget;
                    this.focusedItem = null;
                    // Same bring-into-view rule as Right: the value changes only when the target
                    // lies below the last visible position.
                    if (trTarget.NodeIndex + 1 > base.VScroll.Value + base.VScroll.LargeChange)
                    {
                        base.VScroll.Value = trTarget.NodeIndex + 1 - base.VScroll.LargeChange;
                    }
                    break;

                case Keys.Up:
                    // key: Up 
                    trTarget = this.GetPreviousGroup();
                    if (trTarget == null)
                        break;

                    this.SelectGroupRow(trTarget);
                    this.focusedRow = trTarget;
                    this.focusedItem = null;
                    if (trTarget.NodeIndex < base.VScroll.Value)
                    {
                        base.VScroll.Value = trTarget.NodeIndex;
                    }
                    break;

            }
        }

        /// <summary>
        /// Gets the next visible group (if any) or null.
        /// </summary>
        private RowInfo GetNextGroup()
        {
            // Scans visibleRows forward from the position after the focused row and skips
            // non-group rows. Example: with a group at 0, item rows at 1 and 2 and a group at 3,
            // starting from position 0 returns the row at 3. The result is null when there is no
            // focused row or no later group.
            RowInfo trGroup = null;

            if (this.focusedRow != null)
            {
                for (int i = focusedRow.NodeIndex + 1; i < this.visibleRows.Count; i++)
                {
                    trGroup = (RowInfo)this.visibleRows[i];
                    if (trGroup.RowType == RowType.Group)
                        return trGroup;
                }
            }
            return null;
        }

        /// <summary>
        /// Gets the previous visible group or null.
        /// </summary>
        private RowInfo GetPreviousGroup()
        {
            // Scans backwards from the position before the focused row. From position 0 the loop
            // never runs, and the result is null.
            RowInfo trGroup = null;

            if (this.focusedRow != null)
            {
                for (int i = focusedRow.NodeIndex - 1; i >= 0; i--)
                {
                    trGroup = (RowInfo)this.visibleRows[i];
                    if (trGroup.RowType == RowType.Group)
                        return trGroup;
                }
            }
            return null;
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            // The base handler runs first, so KeyDown subscribers can mark the key handled and
            // stop everything below.
            base.OnKeyDown(e);
            if (e.Handled) return;

            if (FocusZone == FocusZone.Items)
            {
                // In the items zone with a focused row or item, the key goes only to
                // ProcessItemsKey, so it never moves the time range.
                if (this.focusedRow != null || this.focusedItem != null)
                {
                    this.ProcessItemsKey(e.KeyData);
                    return;
                }
            }

            // manage the up/down/left/right keys on the selected time range of the tiers
            if (rangeAnchor != System.DateTime.MinValue)
            {
                // Left and Down step back by GetStepSeconds(true) seconds; Right and Up step
                // forward by GetStepSeconds(false). Any other key leaves the span at zero and
                // changes nothing.
                TimeSpan tSpan = TimeSpan.Zero;

                switch (e.KeyData)
                {
                    case Keys.Left:
                    case Keys.Down:
                        tSpan = new TimeSpan(0, 0, -this.GetStepSeconds(true));
                        break;

                    case Keys.Right:
                    case Keys.Up:
                        tSpan = new TimeSpan(0, 0, this.GetStepSeconds(false));
                        break;
                }

                if (tSpan != TimeSpan.Zero)
                {
                    DateTime tStartTime = rangeAnchor.Add(tSpan);
                    // The new range starts at the shifted anchor and lasts GetStepSeconds(start, false)
                    // seconds. Example: an anchor at 9:00 and a forward step of 3600 give a start
                    // of 10:00.
                    DateTime tEndTime = tStartTime.AddSeconds(this.GetStepSeconds(tStartTime, false));

                    // The anchor moves with the range, so bare arrows slide a single-step range
                    // instead of stretching it.
                    this.rangeAnchor = tStartTime;

                    // A range that starts before the view makes its start the new FirstDate. A
                    // range whose end reaches lastDate advances FirstDate by one forward step
                    // instead.
                    if (tStartTime < this.firstDate)
                    {
                        this.FirstDate = tStartTime;
                    }
                    else
                        if (tEndTime >= this.lastDate)
                    {
                        this.FirstDate = this.firstDate.AddSeconds(this.GetStepSeconds(false));
                    }
                    this.selectedRange.Start = tStartTime;
                    this.selectedRange.End = tEndTime;
                    base.Invalidate();
                }
            }
        }

        protected override bool IsInputKey(Keys keyData)
        {
            // Declaring the arrows as input keys lets them reach OnKeyDown instead of being used
            // by the form for focus movement.
            if (keyData == Keys.Down || keyData == Keys.Up || keyData == Keys.Left || keyData == Keys.Right)
            {
                return true;
            }
            return base.IsInputKey(keyData);
        }

        /// <summary>
        /// While the calendar is dropped down, it handles dialog keys first, except Tab while the
        /// calendar has focus. Tab closes any nested drop-down and then the calendar itself.
        /// </summary>
        protected override bool ProcessDialogKey(Keys keyData)
        {

            if (this.calendarDropped)
            {
                // Tab with the calendar focused first closes a month drop-down that is dragging,
                // then the calendar itself. Processing then continues below instead of returning.
                if (this.calendarFocused && keyData == Keys.Tab)
                {
                    if (this.calendarDropped)
                    {
                        if (this.dropDownCalendar.monthDropDown != null && this.dropDownCalendar.monthDropDown.isDragging)
                        {
                            this.dropDownCalendar.monthDropDown.UnDrop(false);
                        }
                        this.dropDownCalendar.UnDrop(false);
                    }
                }
                else
                {
                    // Other keys go to the calendar, and a key it consumes ends processing here.
                    if (this.dropDownCalendar.ProcessKey(keyData))
                    {
                        return true;
                    }
                }
            }

            // Check for F2 or ENTER
            if (keyData == (Keys.F2) || keyData == (Keys.Enter))
            {
                // In-place editing starts only with exactly one selection, and only when that
                // selection is an item rather than another kind of selected element. editingItem
                // is set and ClearMouseDownTimer runs even when editing is not allowed.
                if (this.selectedItems.Count == 1 && selectedItems[0].ItemType == ItemType.TimeLineItem)
                {
                    editingItem = selectedItems[0].Item;
                    this.ClearMouseDownTimer();

                    // The editor opens only when editing is allowed both for the whole control and
                    // for this item.
                    if (AllowEdit && this.CanEditItem(this.editingItem))
                    {
                        this.itemEditor = new InPlaceCellEditControl(this, this.editingItem, this.useDefaultMenu);
                        // The editor becomes a child control of the timeline, so its bounds are
                        // set in the timeline's client coordinates over the item.
                        this.Controls.Add(itemEditor);

                        RectangleF itemBounds = this.editingItem.proposedLayoutRectangle;
                        Rectangle rect = Utilities.ToRectangle(itemBounds);
                        // The editor is clipped to the client area. Example: a left gutter of 50
                        // and an item starting at 20 give a delta of 30, so the width shrinks by
                        // 30 and X becomes 50. showLeftBorder and showRightBorder record which edge was cut.
                        int leftGutter = this.GetItemsAreaLeft(this.ClientRectangle.Left);
                        if (rect.X < leftGutter)
                        {
                            int majorDelta = leftGutter - rect.X;
                            this.itemEditor.showLeftBorder = false;
                            rect.Width -= majorDelta;
                            rect.X = leftGutter;
                        }
                        if (rect.Right > this.ClientRectangle.Right)
                        {
                            // Example for the right edge: a client right of 400 and an item right
                            // of 430 cut 30 pixels from the width and leave X unchanged.
                            int minorDelta = rect.Right - this.ClientRectangle.Right;
                            this.itemEditor.showRightBorder = false;
                            rect.Width -= minorDelta;
                        }
                        itemEditor.Bounds = rect;
                        // Focus goes to the editor's text box, so typing edits the item text at
                        // once.
                        Utilities.FocusControl(itemEditor.textBox);
                    }
                }
            }
            else if (keyData == (Keys.Tab) && this.calendarFocused)
            {
                // Tab while the calendar is focused moves focus to the next zone and is consumed.
                this.FocusNextZone();
                return true;
            }

            TimeSpan span = TimeSpan.Zero;

            switch (keyData)
            {
                case (Keys.Alt | Keys.Left):
                case (Keys.Alt | Keys.Down):
                    span = new TimeSpan(0, 0, -this.GetStepSeconds(true));
                    break;
                case (Keys.Alt | Keys.Up):
                case (Keys.Alt | Keys.Right):
                    span = new TimeSpan(0, 0, this.GetStepSeconds(false));
                    break;
                default:
                    break;
            }

            // Nothing happens without an anchor. A forward step with the start on the anchor
            // pushes the end out: start and anchor at 9:00, end at 10:00 and a 3600-second step
            // give an end of 11:00. With the start elsewhere, the start shifts by one step and the
            // end becomes one step past the anchor. A backward step pulls the end in; once the end
            // would reach the anchor or earlier, the start moves back one step and the end is set
            // one step past the anchor. The anchor never moves here.
            if (span != TimeSpan.Zero && rangeAnchor != System.DateTime.MinValue)
            {
                DateTime tStartTime = this.selectedRange.Start;
                DateTime tEndTime = this.selectedRange.End;

                if (span > TimeSpan.Zero)
                {
                    if (tStartTime != rangeAnchor)
                    {
                        tStartTime = tStartTime.Add(span);
                        tEndTime = rangeAnchor.Add(span);
                    }
                    else
                    {
                        tEndTime = tEndTime.Add(span);
                    }
                }
                else
                {
                    tStartTime = this.selectedRange.Start;
                    tEndTime = this.selectedRange.End.Add(span);
                    if (tEndTime <= rangeAnchor)
                    {
                        tStartTime = tStartTime.Add(span);
                        tEndTime = rangeAnchor.Add(-span);
                    }
                }

                // Same scrolling rule as the bare arrows: FirstDate follows a start that lies
                // before the view, or advances one step when the end reaches lastDate.
                if (tStartTime < this.firstDate)
                {
                    this.FirstDate = tStartTime;
                }
                else
                    if (tEndTime >= this.lastDate)
                {
                    this.FirstDate = this.firstDate.AddSeconds(this.GetStepSeconds(false));
                }

                this.selectedRange.Start = tStartTime;
                this.selectedRange.End = tEndTime;
                // Only the region returned by BottomTier.Bounds is repainted, unlike the bare-arrow
                // path, which invalidates the whole control.
                base.Invalidate(this.BottomTier.Bounds);
                return true;
            }

            // Keys not consumed above, including F2 and Enter after the editor opens, fall through
            // to the base implementation.
            return base.ProcessDialogKey(keyData);
        }
    }
}
