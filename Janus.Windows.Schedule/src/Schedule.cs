/*
 * Holds the Schedule control's field state and wires it to layout persistence, deferred
 * initialization, licensing, current-time highlighting and a set of format-style and owner
 * interfaces. XML persistence runs in two modes picked by flags: with savingLayout or
 * loadingLayout set, Serialize and Deserialize go through SaveLayout and Layout for a named
 * layout; otherwise they write and rebuild the raw Fields, Owners and ScheduleAppointments data.
 * Between BeginInit and EndInit the control only records settings, and EndInit then connects the
 * data source and applies the current layout. The format-style properties each return one fixed
 * ScheduleFormatStyle object whose ShouldSerialize and Reset calls decide what the designer
 * persists.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.Schedule.Design;

namespace Janus.Windows.Schedule
{
	[ToolboxItem(true)]
	[DefaultProperty("Date")]
	[DefaultEvent("AppointmentChanged")]
	[Designer(typeof(ScheduleDesigner))]
	[ListBindable(true)]
	[LicenseProvider(typeof(ScheduleLicenseProvider))]
	public partial class Schedule : ScrollableBase, IFormatStyleOwner, IScheduleRenderOwner, IScheduleOwner, IJanusXmlLayoutsSupport, ISupportInitialize, IJanusControl, IJanusFieldOwner, IHourLayoutOwner, ITextBoxOwner
	{
		private IContainer components;
		// State the parts of the class read under other names, declared once here and named by the
		// properties that give it out.
		private ScheduleAppointment currentAppointment;
		private CurrencyManager listManager;
		private BindingMemberInfo recurrenceInfoMemberInfo;
		private BindingMemberInfo settingsMemberInfo;
		private PropertyDescriptor recurrenceInfoProperty;
		private PropertyDescriptor settingsProperty;
		/// <summary>
		/// Member names start empty rather than null, and Serialize tests them against "" to decide
		/// whether to write them.
		/// </summary>
		private string recurrenceInfoMemberName = string.Empty;
		private string settingsMemberName = string.Empty;
		private bool autoMapFields = true;
		private Font dayViewFont;
		private Font monthFont;
		private Font weekFont;
		private Font dayFont;
		private ImageDrawMode backgroundImageDrawMode = ImageDrawMode.Stretched;
		private Color appointmentOutLineColor = SystemColors.WindowFrame;
		private Pen outLinePen;
		private AlphaMode defaultAlphaMode = AlphaMode.Opaque;
		private AlphaMode defaultBackColorAlphaMode;
		private AlphaMode defaultForeColorAlphaMode;
		private int defaultAlpha = 255;
		private bool acceptsTab = true;
		private bool dayNavigationButtons;
		private int dayStartHour;
		private int dayEndHour = 24;
		private bool continuousScroll = true;
		private int maxAllDayRows = -1;
		private string customDateFormat = string.Empty;
		private int minuteInterval = 30;
		internal DateRange selectionRange;
		internal DateTime caretDate;
		internal ArrayList dayAppointments;
		internal AppointmentRenderer pressedRenderer;
		private ArrayList dayItems = new ArrayList();
		private ArrayList monthItems = new ArrayList();
		private int monthItemIndex;
		private int buttonIndex;
		private ArrayList buttons = new ArrayList();
		private int dayAreaLeft;
		internal DateTime dragDate;
		private OwnerDropDownList ownerDropDown;
		private ArrayList slotColumns;
		private ArrayList visibleOwners = new ArrayList();
		private Point autoScrollAnchor;
		private bool autoScrollVertical;
		private bool autoScrollForward;
		private int firstColumn;
		private ArrayList allDayAppointments = new ArrayList();
		private DateTime dragEndTime;
		private bool autoNavigate = true;
		internal ArrayList draggedAppointments;
		private float flatBorderAlpha;
		/// <summary>
		/// Static, so every instance passes the same key object to LicenseManager.LockContext and
		/// UnlockContext; unlocking needs the very object that locked.
		/// </summary>
		private static object licenseContextKey = new object();
		internal bool appointmentsLayoutDirty;
		internal DayColumnCollection dayColumns = new DayColumnCollection();
		internal ScheduleHeaderControl headerControl;
		private DayAppointmentsCollection dayEntries = new DayAppointmentsCollection();
		// More state the parts read under descriptive names, declared once here.
		internal ScheduleAppointment reminderAppointment;
		private DayColumnCollection dateItems = new DayColumnCollection();
		private DayColumnCollection layoutItems = new DayColumnCollection();
		private Timer reminderTimer;
		private DateTime nextReminderTime = DateTime.MaxValue;
		private DateTime timerStartedAt;
		private DateTime timerStoppedAt;
		private int weeks = 5;
		private int captionHeight;
		private int dayHeaderHeight;
		private ArrayList monthAreas = new ArrayList();
		private ArrayList appointmentItems = new ArrayList();
		private ArrayList occurrenceItems = new ArrayList();
		private ArrayList exceptionComponents = new ArrayList();
		private ArrayList headerAppointmentBars = new ArrayList();
		private ArrayList appointmentBars = new ArrayList();
		private ArrayList ownerList = new ArrayList();
		internal bool suspendAppointmentEvents;
		internal bool raiseAppointmentEvents = true;
		private bool viewDirty;
		private bool optionsChanged;
		private bool fullLayoutPending;
		private bool dragCopyReverted;
		private bool handleListChange;
		private bool handleListRemove;
		private bool updatingDates;
		private bool isDragCopy;
		private Timer dragTimer;
		private bool showOwnerList = true;
		private bool showOwnersHeader = true;
		private bool showOwnerCaptions = true;
		/// <summary>
		/// Serialize writes this as ShowMultiOwnerList only when it is true, so false is never
		/// stored.
		/// </summary>
		internal bool multiOwner;
		private bool showTimeAsClocks = true;
		private bool compressWeekEnds;
		private int reminderImageIndex = -2;
		private int recurrenceImageIndex = -2;
		private int recurrenceExceptionImageIndex = -2;
		private int dayColumnCount = -1;
		private int ownerItemHeight;
		private Rectangle ownerHeaderBounds;
		private bool resizable;
		private bool highlightWorkTime;
		private bool alphaBlendMode;
		private bool allowAppointmentAutoSize;
		private bool animated;
		private bool applyCurrentThemeOnAppointmentsCheckboxes;
		internal bool copyAppointmentWhileDragging;
		private int visibleMinutes;
		private int visibleHours = 24;
		private int currentPanel = -1;
		private int currentWeek = -1;
		private StringAlignment stringAlignment = StringAlignment.Center;
		private ScheduleDayOfWeek weekStart = ScheduleDayOfWeek.Sunday;
		private DataTable autoTable;
		private int lastGuideSpacing = -1;
		private ScheduleAppointment hotAppointment;
		private DateTime hotDate;
		private bool fireAddingEvents = true;
		private TimeSpan firstVisibleTime;
		private ScheduleAppointment[] currentSlots;
		private bool focusNotified;
		private bool dialogKeysMode;
		private bool keepEditor;
		private HiddenAppointmentsButton hiddenAppointmentsWindow;
		private DayHeaderCollection dayCaptions = new DayHeaderCollection();
		internal Calendar calendar;
		private bool headerWasClicked;
		private bool justUpdateLayout;
		private bool needRefreshAppearanceDictionaries;
		private bool ownerListOpen;
		private bool relayoutRequired;
		private bool hasOwnerItems;
		private bool droppedInside;
		private bool dataSourceChanged;
		private bool dragEntered;
		private bool captureCursor;
		private bool LeftButtonDown;
		private bool handleListAdd;
		private bool suppressDataSourceUpdates;
		private bool allowDayResize = true;
		private bool dragMoved;
		private Rectangle monthResizeBarsBounds;
		private Point cursorDownPosition;
		private int usedOccurrenceItems;
		private int usedExceptionComponents;
		private int dayItemIndex;
		private string dateCaptionFormat = string.Empty;
		private string animatedGroupName = string.Empty;
		private ArrayList appointmentBoundsCommon = new ArrayList();
		private ArrayList appointmentBoundsDay = new ArrayList();
		private ArrayList selectedResourceAppointments = new ArrayList();
		private ArrayList ownerItems = new ArrayList();
		private ArrayList dayLayouts = new ArrayList();
		private AlphaMode mTodayHighlight = AlphaMode.Inherit;
		private AlphaMode mEditHighlight = AlphaMode.Inherit;
		private AlphaMode m_AlphaMode = AlphaMode.Opaque;
		private TriState gradientHughLight = TriState.Empty;
		internal bool AllowVisualStyles = true;
		private bool restoringLayout;
		internal bool calendarSelection;
		internal bool setFocusInOtherControl;
		internal bool saveRangeInCalendar;
		internal bool setEndDragAppointments;
		internal bool setFocusInAppointment;
		private ScheduleFormatStyle alternateBackColorGray = new ScheduleFormatStyle();
		private ScheduleFormatStyle alternateBackColorYellow = new ScheduleFormatStyle();
		private ScheduleFormatStyle printColors = new ScheduleFormatStyle();
		private ScheduleFormatStyle ownerListStyle = new ScheduleFormatStyle();
		private ScheduleFormatStyle emptyAreaStyle = new ScheduleFormatStyle();
		private int intervalRowsTop;
		private Color gradientHughLightColorA = SystemColors.Highlight;
		private Color gradientHughLightColorB = SystemColors.Window;
		private Color gradientHughLightColor = SystemColors.Highlight;
		private bool mUserModifyingResources;
		private DateTime dragAnchorDate;
		private bool dragEnded;
		private bool headerDragging;
		private bool ownerListShown;
		private int listBorder = 1;
		private bool ownerHeaderPressed;
		private bool draggingHeader;
		private int dragHeaderIndex = -1;
		private bool uiEffectsRequested;
		private bool autoFitHours = true;
		private bool selectingRange;
		private ScheduleDayOfWeek actualFirstDayOfWeek = ScheduleDayOfWeek.Sunday;
		private bool bindingSuspended;
		private bool hasAllDayAppointments;
		private bool shouldScroll;
		private Point lastMouseDownPoint;
		private bool datesDirty;
		private int scrollPageSize = 10;
		private Rectangle layoutBounds;
		private bool layoutPending;
		private bool isLayoutChanging;
		private bool changingLayout;
		private bool collectionChanging;
		private ScheduleLayout lastLayout;
		private bool skipGetNewObject;
		private Rectangle captionBounds;
		private AppointmentRenderer pressedBar;
		internal bool hourInfosInvalidated;
		/// <summary>
		/// Non-null only while current-time highlighting is active; UpdateCurrentTimeTimer creates
		/// and disposes it.
		/// </summary>
		private Timer currentTimeTimer;
		/// <summary>
		/// Set by BeginInit and cleared by EndInit; IsInitializing reports it.
		/// </summary>
		private bool initializing;
		private bool useDefaultMenu;
		/// <summary>
		/// Created lazily by DefaultContextMenu and then reused, so UseDefaultMenu can compare a
		/// text box's menu against it by reference.
		/// </summary>
		private ContextMenu defaultContextMenu;
		/// <summary>
		/// Empty leaves the choice to the control's VisualStyle, as worked out in
		/// UpdateCurrentTimeTimer.
		/// </summary>
		private TriState highlightCurrentTime;
		private StringAlignment allDayEventsAlignment;
		private bool showMinutesInTimeNavigator;
		/// <summary>
		/// Filled by ValidateLicense; GetLicenseType reads it, so validation has to run first.
		/// </summary>
		private ScheduleLicenseProvider.ScheduleLicense license;
		/// <summary>
		/// The DefaultBlend setter keeps this within 0 to 1.
		/// </summary>
		private float defaultBlend;
		private Color blendColor;
		private string appointmentsPrefix;
		private ScheduleFormatStyle hourBackgroundStyle;
		private ScheduleFormatStyle weekDaysBackgroundStyle;
		private ScheduleFormatStyle monthDaysFormatStyle;
		private ScheduleFormatStyle alternatingMonthDaysFormatStyle;
		private ScheduleFormatStyle alternatingHourBackgroundStyle;
		private ScheduleFormatStyle selectedFormatStyle;
		private ScheduleFormatStyle selectedInactiveFormatStyle;
		private ScheduleFormatStyle timeNavigatorFormatStyle;
		private ScheduleFormatStyle headersFormatStyle;
		private ScheduleFormatStyle allDayAreaBackgroundStyle;
		private ScheduleFormatStyle appointmentsFormatStyle;
		private ScheduleFormatStyle workingHourBackgroundStyle;
		private ScheduleFormatStyle alternatingWorkingHourBackgroundStyle;
		private Timer autoScrollTimer;
		private Timer hoverTimer;
		private object viewRenderer;
		/// <summary>
		/// Initial capacity handed to the appointments collection that Deserialize builds.
		/// </summary>
		private int appointmentsCapacity;
		internal ArrayList visibleAppointments;
		private ScheduleAppointmentOwnerCollection owners;
		private ScheduleAppointmentCollection appointments;
		/// <summary>
		/// The collection Serialize writes under ScheduleAppointments and Deserialize reads back.
		/// </summary>
		internal ScheduleAppointmentCollection allAppointments;
		private RecurrenceAppointmentCollection recurrenceAppointments;
		internal DateTime currentDate;
		private DateCollection dates;
		private ScheduleHourRangeCollection hourRanges;
		/// <summary>
		/// SaveLayout writes this only when IsModified reports a change, and only when a current
		/// layout exists.
		/// </summary>
		private WorkingHoursSchema workingHoursSchema;
		internal bool datesChanged;
		private ScheduleView view;
		private ScheduleView previousView;
		private ScheduleAppointment[] sortedAppointments;
		internal ArrayList appointmentLayouts;
		internal bool layoutDirty;
		internal int firstVisibleRow;
		private int visibleRowCount;
		private HourEvenOdd hourEvenOdd;
		private int rowHeight;
		internal ArrayList dayAreas;
		internal ArrayList allDayAreas;
		private string dateFormat;
		private AlphaMode appointmentsAlphaMode;
		private AlphaMode backgroundAlphaMode;
		private AlphaMode headersAlphaMode;
		private int watermarkAlpha;
		private bool watermarkVisible;
		private ScheduleWatermarkImage watermarkImage;
		private ImageDrawMode watermarkDrawMode;
		private Rectangle hoursBounds;
		internal bool layoutSuspended;
		private Font timeNavigatorFont;
		private Font timeNavigatorMinutesFont;
		private ScheduleDayOfWeek firstDayOfWeek;
		private ScheduleDayOfWeek workWeek;
		private ScheduleDayOfWeek weekendDays;
		private Font headerFont;
		private Font appointmentFont;
		private bool showAllDayArea;
		private bool showTimeNavigator;
		private int dayColumnWidth;
		private int headerHeight;
		private TimeSpan workingHourStart;
		private TimeSpan workingHourEnd;
		internal int allDayAreaHeight;
		private int visibleDaysCount;
		private bool showTimeHint;
		private Color dividerColor;
		private Color borderColor;
		internal bool printing;
		private DateTime firstVisibleDate;
		private DateTime lastVisibleDate;
		private TimeSpan scrollOffset;
		internal DateTime selectionStart;
		internal ArrayList selectedDates;
		internal bool selecting;
		internal bool selectionChanged;
		private TimeSpan selectionLength;
		private DateTime selectionEnd;
		internal bool ownerChanged;
		private ScheduleAppointmentOwner selectedOwner;
		internal bool scrolling;
		internal bool keyboardNavigating;
		private TimeHintOnAppointments timeHintOnAppointments;
		internal bool dragging;
		internal bool dragStarted;
		private DateTime dragStartTime;
		internal DragType dragType;
		internal ScheduleAppointment draggedAppointment;
		private bool dragCopy;
		private bool dragCanceled;
		/// <summary>
		/// Source of the text box exposed through ITextBoxOwner; null when no editor exists.
		/// </summary>
		private AppointmentTextEditor appointmentEditor;
		internal ScheduleAppointment editedAppointment;
		private DateRange dragRange;
		private TimeSpan dragOffset;
		private System.Windows.Forms.Cursor previousCursor;
		private DateTime mouseDownTime;
		private ScheduleAppointment mouseDownAppointment;
		internal object dragState;
		private DateTime lastMouseTime;
		private Point mouseDownPoint;
		private Point lastMousePoint;
		private bool mouseCaptured;
		private bool mouseMoved;
		internal Control timeNavigator;
		internal TimeSpan hourOffset;
		internal int hourScrollPosition;
		private object hotArea;
		internal DayColumn hotColumn;
		private int hotColumnIndex;
		private DayColumn pressedColumn;
		private int pressedColumnIndex;
		private object toolTip;
		private int toolTipDelay;
		/// <summary>
		/// Set by IHourLayoutOwner.InvalidateHour even when the view is not Day and no
		/// recalculation follows.
		/// </summary>
		internal bool hourLayoutInvalid;
		private int updateCount;
		private bool allowEdit;
		private AllowAppointmentDrag allowAppointmentDrag;
		private bool allowDelete;
		private bool allowOwnerChange;
		private bool allowResize;
		private bool allowTimeChange;
		internal bool dataBinding;
		private IList dataList;
		private object dataSource;
		private BindingMemberInfo dataMember;
		private CurrencyManager currencyManager;
		private ScheduleFieldCollection fields;
		internal bool fieldsChanged;
		/// <summary>
		/// Taken from layouts.CurrentLayout in EndInit; when null, SaveLayout writes every section
		/// without exclusions.
		/// </summary>
		private ScheduleLayout currentLayout;
		/// <summary>
		/// Compared with currentLayout in EndInit so that a layout already applied is not applied
		/// again.
		/// </summary>
		private ScheduleLayout appliedLayout;
		/// <summary>
		/// When set, Deserialize hands the whole reader to Layout instead of rebuilding data.
		/// </summary>
		private bool loadingLayout;
		private ScheduleLayoutCollection layouts;
		/// <summary>
		/// When set, Serialize writes layout settings; when clear, it writes fields, owners and
		/// appointments.
		/// </summary>
		private bool savingLayout;
		private CurrencyManager ownersCurrencyManager;
		private BindingMemberInfo startTimeMemberInfo;
		private BindingMemberInfo endTimeMemberInfo;
		private BindingMemberInfo textMemberInfo;
		private BindingMemberInfo ownerMemberInfo;
		private BindingMemberInfo descriptionMemberInfo;
		private BindingMemberInfo allDayMemberInfo;
		private BindingMemberInfo imageMemberInfo;
		private PropertyDescriptor startTimeProperty;
		private PropertyDescriptor endTimeProperty;
		private PropertyDescriptor textProperty;
		private PropertyDescriptor ownerProperty;
		private PropertyDescriptor descriptionProperty;
		private PropertyDescriptor allDayProperty;
		private PropertyDescriptor imageProperty;
		internal bool bindingListChanged;
		private DataTable ownersTable;
		private string startTimeMemberName;
		private string endTimeMemberName;
		private string textMemberName;
		private string ownerMemberName;
		private string descriptionMemberName;
		private string allDayMemberName;
		private string imageMemberName;
		private ScheduleFormatConditionCollection formatConditions;
		private IFilterCondition filterCondition;
		private Font ownerFont;
		internal ScheduleScrollInfo verticalScrollInfo;
		internal ScheduleScrollInfo horizontalScrollInfo;
		private int minimumRowHeight;
		internal ArrayList hiddenAppointmentsBefore;
		internal ArrayList hiddenAppointmentsAfter;
		private int maximumVisibleAppointments;
		private ArrayList hiddenAppointmentButtons;
		private HiddenAppointmentMode hiddenAppointmentMode;
		private int hiddenAppointmentHeight;
		private DateTime minDate;
		private DateTime maxDate;
		private Pen gridPen;
		private Color gridColor;
		private Pen halfHourPen;
		private ScheduleSelectedAppointments selectedAppointments;
		private TimeFormat timeFormat;
		private Color currentTimeColor;
		private Color shadowColor;
		private Color focusColor;
		private Brush currentTimeBrush;
		private Brush shadowBrush;
		private bool showShadow;
		private object pressedArea;
		private ScheduleAppointmentOwner hotOwner;
		private ClockStyle clockStyle;
		private Pen currentTimePen;
		private Appearance appearance;
		private bool showOwnerHeaders;
		private ImageSource imageSource;
		private Image[] images;
		private ImageList imageList;
		private int imageWidth;
		private int imageHeight;
		private int imageSpacing;
		private ImageList internalImageList;
		private Rectangle ownerHeadersBounds;
		internal bool recalculating;
		internal bool repaintPending;
		private Interval interval;
		private HideSelection hideSelection;
		private bool allowAddNew;
		private bool multiSelect;
		private int ownerHeaderHeight;
		private AddNewMode addNewMode;
		private bool addingNew;
		private bool addNewCanceled;
		internal bool editing;
		internal ScheduleAppointment newAppointment;
		private bool autoScroll;
		private bool showToolTips;
		private bool hotTracking;
		private int scrollStep;
		private AddAction addAction;
		private bool readOnly;
		private bool showReminders;
		private DateTime lastClickTime;
		private ScheduleAppointment lastClickedAppointment;
		internal DateTime visibleRangeStart;
		internal DateTime visibleRangeEnd;
		internal object recurrenceHelper;
		private ScheduleStoredFilterCollection storedFilters;
		/// <summary>
		/// Serialize writes the ScheduleStoredFilters entry only when this is true.
		/// </summary>
		private bool storedFiltersModified;
		internal bool filterApplied;
		private object keyboardHandler;
		private int keyboardRow;
		private bool disposing;
		private bool handleCreated;
		private bool layoutLoaded;
		/// <summary>
		/// Gates the Fields entry in Deserialize; Serialize writes Fields whatever this holds.
		/// </summary>
		private bool serializeFields;

		/// <summary>
		/// Rebuilds data from a reader. In layout-loading mode the reader goes to Layout with the
		/// enum's default PersistenceMode and nothing else runs. Otherwise owners are read into a
		/// new collection and refreshed, the data connection is cleared, and appointments are read
		/// into a fresh allAppointments. A missing Fields or Owners entry leaves that collection
		/// new and empty.
		/// </summary>
		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			if (loadingLayout)
			{
				this.Layout(info, default(PersistenceMode));
				return;
			}
			// Fields are rebuilt only when serializeFields is set; otherwise the existing
			// collection is kept.
			if (serializeFields)
			{
				PropertyValue propertyValue = info["Fields"];
				fields = new ScheduleFieldCollection(this);
				if (propertyValue != null)
				{
					propertyValue.DeserializeObject(fields);
				}
			}
			PropertyValue propertyValue2 = info["Owners"];
			owners = new ScheduleAppointmentOwnerCollection(this);
			if (propertyValue2 != null)
			{
				propertyValue2.DeserializeObject(owners);
			}
			this.RefreshOwners(false);
			// Detaches any data source with an empty member, so the appointments that follow are
			// the ones read from the stream.
			this.SetDataConnection(null, new BindingMemberInfo(""), false);
			PropertyValue propertyValue3 = info["ScheduleAppointments"];
			// Both collections are replaced before reading, and the recurrence list is cleared, so
			// appointments from before the load are not carried over.
			appointments = new ScheduleAppointmentCollection(this, appointmentsCapacity, true);
			allAppointments = new ScheduleAppointmentCollection(this, 0, false);
			recurrenceAppointments.Clear();
			propertyValue3.DeserializeObject(allAppointments);
		}
		/// <summary>
		/// Mirrors Deserialize. In layout-saving mode it writes the layout via SaveLayout, then the
		/// layout list only when it has entries, member names only when non-empty, and two flags
		/// only when set. In data mode it writes the three entries Deserialize reads.
		/// </summary>
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			if (savingLayout)
			{
				this.SaveLayout(info);
				if (layouts.Count > 0)
				{
					info.AddValue("Layouts", layouts);
				}
				if (StartTimeMember != "")
				{
					info.AddValue("StartTimeMember", StartTimeMember);
				}
				if (EndTimeMember != "")
				{
					info.AddValue("EndTimeMember", EndTimeMember);
				}
				if (TextMember != "")
				{
					info.AddValue("TextMember", TextMember);
				}
				if (OwnerMember != "")
				{
					info.AddValue("OwnerMember", OwnerMember);
				}
				if (multiOwner)
				{
					info.AddValue("ShowMultiOwnerList", multiOwner);
				}
				if (storedFiltersModified)
				{
					info.AddValue("ScheduleStoredFilters", storedFiltersModified);
					// Nothing follows the flag inside this branch, so the return just ends the
					// call.
					return;
				}
			}
			else
			{
				// These three keys are the ones Deserialize looks up when loadingLayout is clear.
				info.AddValue("Fields", fields);
				info.AddValue("Owners", owners);
				info.AddValue("ScheduleAppointments", allAppointments);
			}
		}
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
		/// Writes the control's state into a layout. With a current layout, Update runs first, and
		/// each section is written only when its bit is absent from GetExcludedPersistence. For
		/// example, a mask of Fields | FilterCondition skips those two and writes the rest. Without
		/// a layout every section is written, view state comes right after fields, and the
		/// working-hours schema is never written.
		/// </summary>
		internal void SaveLayout(JanusLayoutWriter writer)
		{
			if (currentLayout != null)
			{
				// Update runs before the exclusion mask is read, so the checks below see the
				// layout's refreshed state.
				currentLayout.Update();
				if ((currentLayout.GetExcludedPersistence() & PersistenceMode.Fields) == 0)
				{
					this.WriteFields(writer);
				}
				if ((currentLayout.GetExcludedPersistence() & PersistenceMode.FormatConditions) == 0)
				{
					this.WriteFormatConditions(writer);
				}
				if ((currentLayout.GetExcludedPersistence() & PersistenceMode.StoredFilters) == 0)
				{
					this.WriteStoredFilters(writer);
				}
				if ((currentLayout.GetExcludedPersistence() & PersistenceMode.FilterCondition) == 0)
				{
					this.WriteFilterCondition(writer);
				}
				if ((currentLayout.GetExcludedPersistence() & PersistenceMode.InternalImageList) == 0)
				{
					this.WriteImageList(writer);
				}
				if ((currentLayout.GetExcludedPersistence() & PersistenceMode.AppearanceProperties) == 0)
				{
					this.ReadFormatStyles(writer);
				}
				if ((currentLayout.GetExcludedPersistence() & PersistenceMode.OtherProperties) == 0)
				{
					this.SaveToWriter(writer);
				}
				// Dates are written only for a Day view that shows more than one date; one date in
				// Day view or any other view writes none.
				if (View == ScheduleView.Day && dates.Count > 1)
				{
					this.WriteDates(writer);
				}
				// View state is written whatever the exclusion mask holds.
				this.SaveViewState(writer);
				if (workingHoursSchema.IsModified())
				{
					writer.AddValue("WorkingHoursSchema", workingHoursSchema);
					return;
				}
			}
			else
			{
				this.WriteFields(writer);
				this.SaveViewState(writer);
				this.WriteFormatConditions(writer);
				this.WriteStoredFilters(writer);
				this.WriteFilterCondition(writer);
				this.WriteImageList(writer);
				this.ReadFormatStyles(writer);
				this.SaveToWriter(writer);
				if (View == ScheduleView.Day && dates.Count > 1)
				{
					this.WriteDates(writer);
					return;
				}
			}
		}
		internal bool IsInitializing
		{
			get
			{
				return initializing;
			}
		}
		void ISupportInitialize.BeginInit()
		{
			initializing = true;
		}
		/// <summary>
		/// Only acts when BeginInit set the flag, so a second EndInit does nothing. It clears the
		/// flag first, connects the data source that was held back during initialization, then
		/// applies the current layout only if it exists and differs from appliedLayout, with
		/// UpdateAfterLayoutLoad after ApplyLayout. OnLayoutLoad fires whether or not a layout was
		/// applied.
		/// </summary>
		void ISupportInitialize.EndInit()
		{
			if (initializing)
			{
				initializing = false;
				// Passes true here, while Deserialize passes false when it clears the connection.
				this.SetDataConnection(dataSource, dataMember, true);
				currentLayout = layouts.CurrentLayout;
				if (currentLayout != null && currentLayout != appliedLayout)
				{
					this.ApplyLayout();
					this.UpdateAfterLayoutLoad();
				}
				this.OnLayoutLoad(EventArgs.Empty);
			}
		}
		/// <summary>
		/// Hands out the editor's text box, or null while no appointment editor exists.
		/// </summary>
		TextBox ITextBoxOwner.TextBoxControl
		{
			get
			{
				if (appointmentEditor != null)
				{
					return appointmentEditor.solteza_vTextbox;
				}
				return null;
			}
		}
		/// <summary>
		/// On change, updates the editor's text box, if an editor exists. The text box menu is
		/// cleared only when turning the option off while the text box holds the shared default
		/// menu; every other path assigns DefaultContextMenu.
		/// </summary>
		bool ITextBoxOwner.UseDefaultMenu
		{
			get
			{
				return useDefaultMenu;
			}
			set
			{
				if (value != useDefaultMenu)
				{
					useDefaultMenu = value;
					if (appointmentEditor != null)
					{
						TextBox textBox = appointmentEditor.solteza_vTextbox;
						// Reading DefaultContextMenu here creates the shared menu if it does not
						// exist yet.
						if (!useDefaultMenu && textBox.ContextMenu == DefaultContextMenu)
						{
							textBox.ContextMenu = null;
							return;
						}
						textBox.ContextMenu = DefaultContextMenu;
					}
				}
			}
		}
		/// <summary>
		/// Lazily creates one ContextMenu and returns the same instance on every later call.
		/// </summary>
		internal ContextMenu DefaultContextMenu
		{
			get
			{
				if (defaultContextMenu == null)
				{
					defaultContextMenu = new ContextMenu();
				}
				return defaultContextMenu;
			}
		}
		[DefaultValue(TriState.Empty)]
		[Description("Specifies whether the current date-time will be highlighted")]
		public TriState HighlightCurrentTime
		{
			get
			{
				return highlightCurrentTime;
			}
			// The timer is started or stopped before the repaint, so the repaint reflects the new
			// setting.
			set
			{
				if (highlightCurrentTime != value)
				{
					highlightCurrentTime = value;
					this.UpdateCurrentTimeTimer();
					Invalidate();
				}
			}
		}
		[DefaultValue(StringAlignment.Center)]
		public StringAlignment AllDayEventsAlignment
		{
			get
			{
				return allDayEventsAlignment;
			}
			set
			{
				if (allDayEventsAlignment != value)
				{
					allDayEventsAlignment = value;
					Invalidate();
				}
			}
		}
		/// <summary>
		/// Highlighting is active when the setting is True, or when it is Empty and VisualStyle
		/// equals the one style tested here. When active, a timer ticking every 60,000 ms (one
		/// minute) is created once and left running on later calls. When inactive, an existing
		/// timer is disabled, unhooked, disposed and set to null; any exception during that
		/// teardown is caught and the method returns.
		/// </summary>
		private void UpdateCurrentTimeTimer()
		{
			if (highlightCurrentTime == TriState.True || (highlightCurrentTime == TriState.Empty && this.VisualStyle == VisualStyle.Office2003))
			{
				if (currentTimeTimer == null)
				{
					currentTimeTimer = new Timer();
					currentTimeTimer.Tick += this.OnCurrentTimeTimerTick;
					currentTimeTimer.Interval = (int)TimeSpan.FromMinutes(1).TotalMilliseconds;
					currentTimeTimer.Enabled = true;
					return;
				}
				return;
			}
			else if (currentTimeTimer != null)
			{
				try
				{
					currentTimeTimer.Enabled = false;
					currentTimeTimer.Tick -= this.OnCurrentTimeTimerTick;
					currentTimeTimer.Dispose();
					currentTimeTimer = null;
				}
				catch
				{
					return;
				}
			}
		}
		[DefaultValue(false)]
		[Description("Specifies whether the minutes should be displayed in the time navigator bar.")]
		public bool ShowMinutesInTimeNavigator
		{
			get
			{
				return showMinutesInTimeNavigator;
			}
			set
			{
				if (showMinutesInTimeNavigator != value)
				{
					showMinutesInTimeNavigator = value;
					Invalidate();
				}
			}
		}
		internal ScheduleLicenseProvider.LicenseType GetLicenseType()
		{
			return license.GetLicenseType();
		}
		/// <summary>
		/// At runtime it takes a lock on the LicenseManager type so that swapping the global
		/// license context cannot interleave with another validation. It saves the current context,
		/// installs a ScheduleLicenseContext, locks it with licenseContextKey and validates. The
		/// finally blocks unlock before restoring, because LicenseManager refuses to change
		/// CurrentContext while it is locked. In design mode it validates against whatever context
		/// is current.
		/// </summary>
		private void ValidateLicense()
		{
			if (LicenseManager.CurrentContext.UsageMode == LicenseUsageMode.Runtime)
			{
				LicenseContext currentContext;
				Type typeFromHandle;
				System.Threading.Monitor.Enter(typeFromHandle = typeof(LicenseManager));
				try
				{
					currentContext = LicenseManager.CurrentContext;
					try
					{
						LicenseManager.CurrentContext = new ScheduleLicenseContext();
						LicenseManager.LockContext(licenseContextKey);
						// LicenseManager.Validate throws a LicenseException when no valid license
						// is granted, so license is only assigned on success.
						license = (ScheduleLicenseProvider.ScheduleLicense)LicenseManager.Validate(typeof(Schedule), this);
					}
					finally
					{
						LicenseManager.UnlockContext(licenseContextKey);
						LicenseManager.CurrentContext = currentContext;
					}
				}
				finally
				{
					System.Threading.Monitor.Exit(typeFromHandle);
				}
				return;
			}
			license = (ScheduleLicenseProvider.ScheduleLicense)LicenseManager.Validate(typeof(Schedule), this);
		}
		Schedule IHourLayoutOwner.Schedule
		{
			get
			{
				return this;
			}
		}
		/// <summary>
		/// Marks the hour layout invalid and recalculates right away only in Day view; in other
		/// views only the flag is set.
		/// </summary>
		void IHourLayoutOwner.InvalidateHour()
		{
			hourLayoutInvalid = true;
			if (view == ScheduleView.Day)
			{
				this.RecalculateDayLayout();
			}
		}
		Schedule IFormatStyleOwner.Schedule
		{
			get
			{
				return this;
			}
		}
		/// <summary>
		/// Invalidate(true) repaints child controls as well as the control itself.
		/// </summary>
		void IFormatStyleOwner.InvalidateFormatStyleLayout()
		{
			Invalidate(true);
		}
		Schedule IScheduleOwner.Schedule
		{
			get
			{
				return this;
			}
		}
		/// <summary>
		/// The time navigator is repainted too, but only in Day view and only when it exists.
		/// </summary>
		internal void InvalidateWithTimeNavigator()
		{
			Invalidate();
			if (view == ScheduleView.Day && timeNavigator != null)
			{
				timeNavigator.Invalidate();
			}
		}
		internal void InvalidateControl()
		{
			Invalidate();
		}
		[Description("The default percentage of the BlendColor to be used.")]
		[DefaultValue(0f)]
		public float DefaultBlend
		{
			get
			{
				return defaultBlend;
			}
			// The range check runs only when the value differs. For example, 0.25 is stored and
			// repaints the control and its children, while 1.5 throws ArgumentOutOfRangeException
			// and leaves the field unchanged.
			set
			{
				if (defaultBlend != value)
				{
					if (value < 0f || value > 1f)
					{
						throw new ArgumentOutOfRangeException("BlendPercentage", "value bust be betwie0and 1");
					}
					defaultBlend = value;
					Invalidate(true);
				}
			}
		}
		[Description("Gets or sets the color that blend with the BackColor and BackColorGradient properties of the ScheduleFormatStyle and ScheduleFormatStyle objects.")]
		public Color BlendColor
		{
			get
			{
				return blendColor;
			}
			set
			{
				// Color.Equals also compares whether a color is named, so a named color and an
				// ARGB color with the same components count as different and still trigger a
				// repaint.
				if (!blendColor.Equals(value))
				{
					blendColor = value;
					Invalidate(true);
				}
			}
		}
		[Description("Represents the string displayed before the text of the appointments.")]
		[DefaultValue("")]
		[Localizable(true)]
		public string AppointmentsPrefix
		{
			get
			{
				return appointmentsPrefix;
			}
			set
			{
				if (appointmentsPrefix != value)
				{
					appointmentsPrefix = value;
					Invalidate();
				}
			}
		}
		/// <summary>
		/// Pairs with ShouldSerializeBlendColor: SystemColors.Window is the value treated as
		/// default, so only other colors are written by the designer.
		/// </summary>
		public void ResetBlendColor()
		{
			BlendColor = SystemColors.Window;
		}
		public bool ShouldSerializeBlendColor()
		{
			return !blendColor.Equals(SystemColors.Window);
		}
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("The ScheduleFormatStyle object used to draw the background of the rows in day or work week views.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ScheduleFormatStyle HourBackgroundStyle
		{
			get
			{
				return hourBackgroundStyle;
			}
		}
		/// <summary>
		/// Each style property has a ShouldSerialize and Reset pair that forwards to the style
		/// object, so the designer persists a style only when the style itself reports changes.
		/// </summary>
		public bool ShouldSerializeHourBackgroundStyle()
		{
			return hourBackgroundStyle.ShouldSerialize();
		}
		public void ResetHourBackgroundStyle()
		{
			hourBackgroundStyle.Reset();
		}
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("The ScheduleFormatStyle object used to draw the days when the Schedule is in week view.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ScheduleFormatStyle WeekDaysBackgroundStyle
		{
			get
			{
				return weekDaysBackgroundStyle;
			}
		}
		public bool ShouldSerializeWeekDaysBackgroundStyle()
		{
			return weekDaysBackgroundStyle.ShouldSerialize();
		}
		public void ResetWeekDaysBackgroundStyle()
		{
			weekDaysBackgroundStyle.Reset();
		}
		[Description("The ScheduleFormatStyle object used to draw the days when the Schedule is in month view.")]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ScheduleFormatStyle MonthDaysFormatStyle
		{
			get
			{
				return monthDaysFormatStyle;
			}
		}
		public bool ShouldSerializeMonthDaysFormatStyle()
		{
			return monthDaysFormatStyle.ShouldSerialize();
		}
		public void ResetMonthDaysFormatStyle()
		{
			monthDaysFormatStyle.Reset();
		}
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("The ScheduleFormatStyle object used to draw the days of the odd months when the Schedule is in month view.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ScheduleFormatStyle AlternatingMonthDaysFormatStyle
		{
			get
			{
				return alternatingMonthDaysFormatStyle;
			}
		}
		public bool ShouldSerializeAlternatingMonthDaysFormatStyle()
		{
			return alternatingMonthDaysFormatStyle.ShouldSerialize();
		}
		public void ResetAlternatingMonthDaysFormatStyle()
		{
			alternatingMonthDaysFormatStyle.Reset();
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("The ScheduleFormatStyle object used to draw the background of alternating rows in day or work week views.")]
		public ScheduleFormatStyle AlternatingHourBackgroundStyle
		{
			get
			{
				return alternatingHourBackgroundStyle;
			}
		}
		public bool ShouldSerializeAlternatingHourBackgroundStyle()
		{
			return alternatingHourBackgroundStyle.ShouldSerialize();
		}
		public void ResetAlternatingHourBackgroundStyle()
		{
			alternatingHourBackgroundStyle.Reset();
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("The ScheduleFormatStyle object used to draw the selected items in the Schedule.")]
		public ScheduleFormatStyle SelectedFormatStyle
		{
			get
			{
				return selectedFormatStyle;
			}
		}
		public bool ShouldSerializeSelectedFormatStyle()
		{
			return selectedFormatStyle.ShouldSerialize();
		}
		public void ResetSelectedFormatStyle()
		{
			selectedFormatStyle.Reset();
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("The ScheduleFormatStyle object used to draw the selected items in the Schedule when the control does not have the focus.")]
		public ScheduleFormatStyle SelectedInactiveFormatStyle
		{
			get
			{
				return selectedInactiveFormatStyle;
			}
		}
		public bool ShouldSerializeSelectedInactiveFormatStyle()
		{
			return selectedInactiveFormatStyle.ShouldSerialize();
		}
		public void ResetSelectedInactiveFormatStyle()
		{
			selectedInactiveFormatStyle.Reset();
		}
		[Description("Returns the ScheduleFormatStyle object used to draw the time navigator of the Schedule.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		public ScheduleFormatStyle TimeNavigatorFormatStyle
		{
			get
			{
				return timeNavigatorFormatStyle;
			}
		}
		public bool ShouldSerializeTimeNavigatorFormatStyle()
		{
			return timeNavigatorFormatStyle.ShouldSerialize();
		}
		public void ResetTimeNavigatorFormatStyle()
		{
			timeNavigatorFormatStyle.Reset();
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("The ScheduleFormatStyle used to draw the headers in the Schedule control.")]
		public ScheduleFormatStyle HeadersFormatStyle
		{
			get
			{
				return headersFormatStyle;
			}
		}
		public bool ShouldSerializeHeadersFormatStyle()
		{
			return headersFormatStyle.ShouldSerialize();
		}
		/// <summary>
		/// Resets the object returned by HeadersFormatStyle.
		/// </summary>
		public void ResetHeaderFormatStyle()
		{
			headersFormatStyle.Reset();
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("The ScheduleFormatStyle to apply to the all-day area on day and work-week view.")]
		public ScheduleFormatStyle AllDayAreaBackgroundStyle
		{
			get
			{
				return allDayAreaBackgroundStyle;
			}
		}
		public bool ShouldSerializeAllDayAreaBackgroundStyle()
		{
			return allDayAreaBackgroundStyle.ShouldSerialize();
		}
		public void ResetAllDayAreaBackgroundStyle()
		{
			allDayAreaBackgroundStyle.Reset();
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("The ScheduleFormatStyle object used to draw the ScheduleAppointment objects in the Schedule control.")]
		public ScheduleFormatStyle AppointmentsFormatStyle
		{
			get
			{
				return appointmentsFormatStyle;
			}
		}
		public bool ShouldSerializeAppointmentsFormatStyle()
		{
			return appointmentsFormatStyle.ShouldSerialize();
		}
		public void ResetAppointmentFormatStyle()
		{
			appointmentsFormatStyle.Reset();
		}
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("The ScheduleFormatStyle object used to draw the background of the rows, in the working hour range,  when the Schedule is in day or work week views.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ScheduleFormatStyle WorkingHourBackgroundStyle
		{
			get
			{
				return workingHourBackgroundStyle;
			}
		}
		public bool ShouldSerializeWorkingHourBackgroundStyle()
		{
			return workingHourBackgroundStyle.ShouldSerialize();
		}
		public void ResetWorkingHourBackgroundStyle()
		{
			workingHourBackgroundStyle.Reset();
		}
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[Description("The ScheduleFormatStyle object used to draw the background of alternating rows, in the working hour range, when the Schedule is in day or work week views.")]
		public ScheduleFormatStyle AlternatingWorkingHourBackgroundStyle
		{
			get
			{
				return alternatingWorkingHourBackgroundStyle;
			}
		}
		public bool ShouldSerializeAlternatingWorkingHourBackgroundStyle()
		{
			return alternatingWorkingHourBackgroundStyle.ShouldSerialize();
		}
		public void ResetAlternatingWorkingHourBackgroundStyle()
		{
			alternatingWorkingHourBackgroundStyle.Reset();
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
				return DataSource;
			}
		}
		string IJanusControl.DataMember
		{
			get
			{
				return DataMember;
			}
		}
		/// <summary>
		/// Maps each requested interface type to a new concrete instance. Both IJanusControl and
		/// IJanusFieldOwner yield a new Schedule, since this control acts as its own field owner. A
		/// type not listed, including IJanusFormatStyle's neighbors outside this list, throws
		/// NotSupportedException; IJanusFormatStyle falls through to a new ScheduleFormatStyle.
		/// </summary>
		object IJanusControl.CreateObject(Type type)
		{
			if (type == typeof(IJanusControl))
			{
				return new Schedule();
			}
			if (type == typeof(IJanusField))
			{
				return new ScheduleField();
			}
			if (type == typeof(IJanusFieldOwner))
			{
				return new Schedule();
			}
			if (type == typeof(IJanusFilterCondition))
			{
				return new ScheduleFilterCondition();
			}
			if (type == typeof(IJanusFormatCondition))
			{
				return new ScheduleFormatCondition();
			}
			if (!(type == typeof(IJanusFormatStyle)))
			{
				throw new NotSupportedException();
			}
			return new ScheduleFormatStyle();
		}
		/// <summary>
		/// Reports false even though RootFieldOwner returns this control; its setter always throws.
		/// </summary>
		bool IJanusControl.CanHaveRootFieldOwner
		{
			get
			{
				return false;
			}
		}
		IJanusFieldOwner IJanusControl.RootFieldOwner
		{
			get
			{
				return this;
			}
			set
			{
				throw new NotSupportedException();
			}
		}
		/// <summary>
		/// The control is its only field owner, so the count is 1 and GetFieldOwner returns this
		/// for any index.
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
		/// Builds a new list on each call holding the thirteen style objects exposed above.
		/// Changing the list does not affect the control, but the style objects in it are the ones
		/// the control uses.
		/// </summary>
		IList IJanusControl.FormatStyles
		{
			get
			{
				return new ArrayList
				{
					AllDayAreaBackgroundStyle,
					AlternatingHourBackgroundStyle,
					AlternatingMonthDaysFormatStyle,
					AlternatingWorkingHourBackgroundStyle,
					AppointmentsFormatStyle,
					HeadersFormatStyle,
					HourBackgroundStyle,
					MonthDaysFormatStyle,
					SelectedFormatStyle,
					SelectedInactiveFormatStyle,
					TimeNavigatorFormatStyle,
					WeekDaysBackgroundStyle,
					WorkingHourBackgroundStyle
				};
			}
		}
	}
}
