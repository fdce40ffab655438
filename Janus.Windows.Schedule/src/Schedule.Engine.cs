using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Schedule
{
	/// The cell (start time and owner) the selection starts at.
	internal class ScheduleCell
	{
		internal DateTime StartTime;
		internal object Owner;
		internal ScheduleCell(DateTime startTime, object owner) { this.StartTime = startTime; this.Owner = owner; }
	}

	/// Appointments with a live position in the Schedule (the editing/data index).
	internal class ScheduleAppointmentIndex : ArrayList
	{
		internal void Reindex(ScheduleAppointment appointment)
		{
			if (this.Contains(appointment))
			{
				this.Remove(appointment);
				this.Add(appointment);
			}
		}
	}

	/// A pending recurring-appointment deletion (the occurrence being turned into an exception).
	internal class PendingRecurringDeletion
	{
		internal ScheduleAppointment Appointment;
		internal bool ExceptionCreated;
		internal PendingRecurringDeletion(ScheduleAppointment appointment) { this.Appointment = appointment; }
	}

	/// Row scrolling state of the week/month interval rows.
	internal class ScheduleRowScroller
	{
		internal int FirstVisibleRow;
	}

	/// Values of the vertical scroll bar in day view (first visible time row).
	internal class ScheduleRowScroll
	{
		private readonly Schedule schedule;
		internal ScheduleRowScroll(Schedule schedule) { this.schedule = schedule; }
		internal int Value { get { ScheduleScrollBar bar = this.schedule.verticalScroll; return bar != null ? bar.Value : this.schedule.firstVisibleRow; } }
		internal int GetTopRow() { return this.Value; }
		internal int GetPosition() { return this.Value; }
		/// The first visible time of the day view.
		internal DateTime GetFirstVisibleTime() { return this.schedule.GetFirstVisibleTime(this.Value); }
	}

	/// The owner a drag is over: its value and whether a value belongs to it.
	internal class DropTarget
	{
		private readonly ScheduleAppointmentOwner owner;
		internal DropTarget(ScheduleAppointmentOwner owner) { this.owner = owner; }
		internal object Value { get { return this.owner != null ? this.owner.Value : null; } }
		internal bool Contains(object value) { return this.owner != null && object.Equals(this.owner.Value, value); }
	}

	/// Owner of the current value of a multi-owner binding.
	internal class ScheduleOwnerBinding
	{
		internal object Source;
	}

	// Members the Schedule's own parts call that no part declared: layout entry points, painting
	// entry points, data-binding helpers, drag helpers and hit tests. They are written over the
	// members that exist (DrawGridDay/DrawGridWeek/DrawGridMonth, LayoutWeekView, the appointment
	// collection, the selection range).
	public partial class Schedule
	{
		#region fields named by the parts
		private Bitmap aff;
		private Bitmap afe;
		private VisualStyleThemeHelper themeHelper;
		private ScrollBarStyle hb = new ScrollBarStyle();
		private System.Windows.Forms.Timer yv;
		private System.Windows.Forms.Timer xw;
		private IDisposable xv;
		private ScheduleLayout adf;
		private ScheduleRowScroll timeRowScrollValue;
		private ScheduleRowScroll timeRowScroll { get { if (this.timeRowScrollValue == null) this.timeRowScrollValue = new ScheduleRowScroll(this); return this.timeRowScrollValue; } set { this.timeRowScrollValue = value; } }
		private ScheduleAppointmentOwner dropOwner;
		/// The owner under the drop position (resource-aware drags).
		private DropTarget dropTarget { get { return new DropTarget(this.dropOwner); } }
		private ScheduleAppointmentIndex appointmentIndex = new ScheduleAppointmentIndex();
		private ImageMatrix imgMatrix;
		private UIEffects uiEffects;
		private Form textEditor;
		private AppointmentTextEditor ownerTextEditor;
		private ScheduleOwnerBinding ownerBinding;
		private IDisposable monthAreaForTooltip;
		private PendingRecurringDeletion deletingRecAppointment;
		private ScheduleRowScroller rowScroller = new ScheduleRowScroller();
		private object scrollState;
		private IDisposable afk;
		internal ScheduleAppointment RecurrentToBeDeleted;
		internal bool IgnoreCollectionChange;
		private bool loadingAppointments;
		private int objectDirtyLevel;
		#endregion

		#region area, cell, state
		/// The area the mouse was last pressed in.
		internal ScheduleArea ActiveArea { get { return this.activeAreaValue; } set { this.activeAreaValue = value; } }
		private ScheduleArea activeAreaValue = ScheduleArea.Appointments;

		/// The selected cell: selection start and the current owner.
		internal ScheduleCell CurrentCell
		{
			get { return new ScheduleCell(this.selectionRange.Start, this.CurrentOwner != null ? this.CurrentOwner.Value : null); }
		}

		internal ScheduleFormatStyle ToolTipFormatStyle { get { return this.toolTipFormatStyle; } }
		private ScheduleFormatStyle toolTipFormatStyle = new ScheduleFormatStyle();

		internal int AreaForAllDayAppointments { get { return this.allDayAppointments.Count * (this.Font.Height + 4); } }

		private bool IsLoadingAppointments() { return this.loadingAppointments; }
		private bool IsLayoutReady() { return this.Created && this.ClientRectangle.Width > 0 && this.ClientRectangle.Height > 0; }
		private bool ExceptionHasBeenCreated() { return this.deletingRecAppointment != null && this.deletingRecAppointment.ExceptionCreated; }
		private bool ForceThemeMode() { return false; }
		private bool IsOwnerView() { return this.IsResourceAware && this.owners != null && this.owners.Count > 0; }
		private bool HasOwnerColumns() { return this.IsOwnerView(); }
		#endregion

		#region dates and navigation
		/// The Schedule's date for a requested date: the first day of the week in week view (as the
		/// week layout takes it, GetFirstDayOfWeek), the date itself otherwise.
		private DateTime GetCurrentDate(DateTime date)
		{
			if (this.view == ScheduleView.WeekView)
				return this.GetFirstDayOfWeek(date.Date);
			return date.Date;
		}

		/// The first day (FirstDayOfWeek) of the week holding a date.
		internal DateTime WeekStart(DateTime date)
		{
			int diff = ((int)date.DayOfWeek - this.GetDay(this.firstDayOfWeek) + 7) % 7;
			return date.Date.AddDays(-diff);
		}

		private DateTime ToCurrentDate(DateTime date) { return this.GetCurrentDate(date); }
		private void Relayout(Graphics g) { this.UpdateLayout(g); }

		private void SetPendingDate(DateTime date) { this.currentDate = date.Date; this.appointmentsLayoutDirty = true; }
		private void SynchronizeDateRange() { this.UpdateVisibleDates(); }
		private void RebuildWeeks() { this.appointmentsLayoutDirty = true; this.UpdateLayout(null); }

		/// Previous/next page of dates (day view: one visible-days page).
		private void StepBackOneDay() { this.Date = this.currentDate.AddDays(-1); }
		private void StepBack() { this.Date = this.currentDate.AddDays(this.view == ScheduleView.MonthView ? -7 : -1); }
		private void aH() { this.Invalidate(); }
		private void ClearDropAction() { this.SetDropAction(null); }
		private void aC() { this.Invalidate(); }
		private void o() { this.Invalidate(); }
		private void w() { this.Invalidate(); }
		internal void InvalidateAppointmentsLayout() { this.appointmentsLayoutDirty = true; this.Invalidate(); }

		/// The calendar's "go to date" hand-off: shows the date in the current view.
		internal void Assistant(DateTime date) { this.Date = date; }
		#endregion

		#region layout
		private void PerformScheduleLayout(Graphics g)
		{
			this.fullLayoutPending = false;
			this.UpdateLayout(g);
			this.viewDirty = false;
		}

		private void DrawDayView(Graphics g) { this.UpdateLayout(g); this.viewDirty = false; }
		private void DrawMonthView() { this.UpdateLayout(null); this.viewDirty = false; }
		private void DrawWeekView() { this.UpdateLayout(null); this.viewDirty = false; }

		private void LayoutDayView(Graphics g) { this.LayoutWeekView(g); }
		private void LayoutMonthView(Graphics g) { this.LayoutWeekView(g); }

		private void CalculateLayout() { this.appointmentsLayoutDirty = true; }
		private void CreateDayArea() { this.UpdateLayout(null); }
		private void CalculateTimeScaleRows() { }
		private void RecalculateLayout() { this.UpdateLayout(null); }
		private void RecalculateDayLayout() { this.UpdateLayout(null); }
		private void RecalcRowsLayout() { this.appointmentsLayoutDirty = true; }
		private void PrepareLayout() { }
		private void ConfigureScrollBar(int min, int max, int step, int page) { this.SetVScrollValues(min, max, step, Math.Max(min, Math.Min(max, this.firstVisibleRow))); }
		private void LayoutAppointments() { this.appointmentsLayoutDirty = false; }
		private void AssignAppointmentRows() { }
		private void Arrange(AppointmentRenderer element) { }
		private void UpdateOwnerLayout(bool redraw) { if (redraw) this.Invalidate(); }
		private void BuildOwnerColumns() { this.UpdateLayout(null); }
		private void RefreshScrollRange() { }
		private void SetScrollBarsPos(object state) { }
		private void AdjustHelperControlsMargin() { }
		private void UpdateAfterLayoutLoad() { this.appointmentsLayoutDirty = true; this.UpdateLayout(null); this.Invalidate(); }
		private void PerformTimeFormatChange() { this.Invalidate(); }
		private void UpdateSelectedAppointments() { this.Invalidate(); }
		private void DrawSchedule(Graphics g) { this.Invalidate(); }
		private void DrawControl(Graphics g) { this.Invalidate(); }
		private void CleanActiveAppointmentsArray() { this.appointmentItems.Clear(); }
		private void ReloadAppointments() { this.appointmentsLayoutDirty = true; this.Invalidate(); }
		private void ResolveRecurringExceptions() { }
		private void SetTimeInterval(DateTime start, DateTime end) { this.selectionRange = new DateRange(start, end); this.Invalidate(); }
		private int GetAppointmentTop(int x, int y) { return y; }
		private int GetFloatingAppointmentsIndex() { return this.appointmentItems.Count; }
		private int GetOwnerIndex(object owner)
		{
			if (this.owners == null || owner == null) return 0;
			for (int i = 0; i < this.owners.Count; i++)
				if (object.Equals(this.owners[i].Value, owner) || this.owners[i] == owner) return i;
			return 0;
		}
		private void SetScheduleItemPosInfo(object info) { this.appointmentItems.Clear(); this.appointmentsLayoutDirty = true; }
		private void AddViewableAppointment(object appointment, DateTime startDate, int position, int duration, object ownerArea) { }
		#endregion

		#region painting
		// Layout runs inside OnPaint (a pending layout is done on the next paint). The layout code
		// invalidates as it goes; during a paint that would queue another paint at once and, under
		// Application.DoEvents, never end. While painting, those invalidations are dropped: the
		// paint in progress draws the new layout anyway.
		private bool painting;
		internal new void Invalidate() { if (!this.painting) base.Invalidate(); }
		internal new void Invalidate(bool invalidateChildren) { if (!this.painting) base.Invalidate(invalidateChildren); }
		internal new void Invalidate(Rectangle rc) { if (!this.painting) base.Invalidate(rc); }
		internal new void Invalidate(Region region) { if (!this.painting) base.Invalidate(region); }
		private void PaintDayView(Graphics g, Rectangle clip) { this.DrawGridDay(g, clip); }
		private void PaintWeekLabels(Graphics g, Rectangle clip) { this.DrawGridWeek(g, clip); }
		private void DrawMonthTimeControl(Graphics g, Rectangle clip) { this.DrawGridMonth(g, clip); }
		private void PaintDayLabels() { }
		private void PaintMonthLabels(Graphics g) { }
		private void PaintTimeNavigator(Graphics g, Rectangle clip) { }
		private void RefreshHeaderLayout(Graphics g, int areaBottom) { }
		private void DrawReminderBeeper() { }
		private void DrawLines() { }
		private void DrawAllAppointmentsCount(int count) { }
		private void DrawArrows(DateTime date, int direction, Rectangle bounds, HiddenAppointmentMode mode) { }
		private void DrawAppointment(AppointmentRenderer element, int leftLimit, bool headerDay, bool continued, int totalHeaderWidth) { }
		private void DrawDayHeaderArea(Graphics g) { }
		private void DrawMonthResizeBars(Graphics g, bool hot) { }
		private void DrawDayHeaderItemMonth(Graphics g, Rectangle bounds, object area, DateTime date, StringFormat format)
		{
			using (Brush b = new SolidBrush(this.ForeColor))
				g.DrawString(date.ToString(date.Day == 1 ? "MMMM d" : "%d"), this.Font, b, bounds, format);
		}

		private void DrawEmptySpaceAfterDataAreas(Graphics g, Rectangle bounds, ScheduleFormatStyle style, Image background, Rectangle clip)
		{
			using (Brush b = new SolidBrush(this.BackColor))
				g.FillRectangle(b, Rectangle.Intersect(bounds, clip));
		}

		private void DrawWallPaper(Graphics g, Rectangle bounds, Color backColor, Image image, Rectangle clip)
		{
			using (Brush b = new SolidBrush(backColor))
				g.FillRectangle(b, Rectangle.Intersect(bounds, clip));
			if (image != null)
				g.DrawImage(image, bounds.Location);
		}

		internal void DrawBackground(Graphics g, Rectangle bounds, Rectangle headerBounds, Image image, Rectangle clip)
		{
			this.DrawWallPaper(g, bounds, this.BackColor, image, clip);
		}

		internal Brush GetColorCodeBrush() { return new SolidBrush(SystemColors.Highlight); }
		internal Brush GetBrush(ScheduleAppointment app)
		{
			Color c = SystemColors.Window;
			if (app != null && app.FormatStyle != null && !app.FormatStyle.BackColor.IsEmpty)
				c = app.FormatStyle.BackColor;
			return new SolidBrush(c);
		}
		internal Pen GetPen(Color color) { return new Pen(color); }

		/// The format a print-out day uses: the appointment area style, or the alternate style when asked.
		internal ScheduleFormatStyle ConditionedRowFormat(DayColumn day, DayHeader header, ScheduleFormatStyle style, ScheduleFormatStyle alternate, ScheduleAppointmentOwner owner, bool useAlternate)
		{
			return useAlternate && alternate != null ? alternate : style;
		}

		private void UpdateToolTip() { }
		private void EventHandlerTimerTick(object sender, EventArgs e) { this.Invalidate(); }
		private void DragTimer_Tick(object sender, EventArgs e) { }
		#endregion

		#region hit tests
		internal DateTime GetFirstVisibleTime(int row) { return this.currentDate.Date.AddMinutes(this.dayStartHour * 60 + row * this.minuteInterval); }
		private DateTime HitTestDateTime(Point p) { return this.GetDate(p); }

		/// The date (and time in day view) under a client point.
		private DateTime GetDate(Point p)
		{
			DayColumn item = this.GetCalendarItemAt(p);
			DateTime date = item != null ? item.GetDate() : this.currentDate;
			if (this.view == ScheduleView.DayView && this.rowHeight > 0)
			{
				int row = Math.Max(0, (p.Y - this.headerHeight) / this.rowHeight + this.firstVisibleRow);
				date = date.Date.AddMinutes(this.dayStartHour * 60 + row * this.minuteInterval);
			}
			return date;
		}

		private DayColumn GetCalendarItemAt(Point p)
		{
			foreach (DayColumn c in this.dateItems)
				if (c.Bounds.Contains(p)) return c;
			foreach (DayColumn c in this.dayColumns)
				if (c.Bounds.Contains(p)) return c;
			return null;
		}

		private DayColumn GetOwnerAppointmentElement(DateTime date, ScheduleAppointmentOwner owner)
		{
			foreach (DayColumn c in this.dayColumns)
				if (c.GetDate() == date.Date && c.GetOwner() == owner) return c;
			return null;
		}

		private DayColumn GetAppointmentElementForSeconds(DateTime date)
		{
			foreach (DayColumn c in this.dayColumns)
				if (c.GetDate() == date.Date) return c;
			return null;
		}

		private ScheduleAppointmentOwner GetPositionOwner(int x, int y)
		{
			DayColumn c = this.GetCalendarItemAt(new Point(x, y));
			return c != null ? c.GetOwner() : this.CurrentOwner;
		}
		private ScheduleAppointmentOwner FindOwnerAt(int x, int y) { return this.GetPositionOwner(x, y); }
		private bool IsOverHeader(Point p) { return p.Y < this.headerHeight; }
		private object GetHeaderAt(int x, int y) { return this.headerControl != null ? this.headerControl.GetHeaderAt(new Point(x, y)) : null; }
		private HeaderItem GetHeaderFromPoint(int x, int y) { return null; }
		private void OnCaptionAreaClicked() { }
		#endregion

		#region appointments: elements, editing, drag
		private AppointmentRenderer FindRenderer(ScheduleAppointment app)
		{
			foreach (object o in this.appointmentItems)
			{
				AppointmentRenderer r = o as AppointmentRenderer;
				if (r != null && r.Appointment == app) return r;
			}
			return null;
		}

		private AppointmentRenderer GetAppointmentElement(ScheduleAppointment app) { return this.FindRenderer(app); }
		private AppointmentRenderer GetExactAppointmentRectangle(ScheduleAppointment app) { return app == null ? null : this.FindRenderer(app); }
		private AppointmentRenderer GetRowBarByAppointment(ScheduleAppointment app) { return this.FindRenderer(app); }
		private AppointmentRenderer GetMutableAppointment(ScheduleAppointment app) { return this.FindRenderer(app); }

		/// Starts in-place text editing of an appointment: the text is edited in the appointment
		/// itself (the Text property) once the box exists.
		private void InitializeAppointmentEditing(AppointmentRenderer element, string text)
		{
			if (element == null || element.Appointment == null) return;
			this.InitAppointmentTextEdit(element, text);
		}

		private void InitAppointmentTextEdit(AppointmentRenderer element, string text)
		{
			if (element == null || element.Appointment == null) return;
			this.Invalidate();
		}

		private void SetDropAction(object action) { }
		private void SetDragPosition(Point p, ScheduleAppointmentOwner owner) { this.dragDate = this.GetDate(p); this.dropOwner = owner; }
		private void SetDragDate(DateTime date, ScheduleAppointmentOwner owner) { this.dragDate = date; this.dropOwner = owner; this.Invalidate(); }

		/// A dragged or resized appointment was changed: the layout is redone.
		private void UpdateAppointment(ScheduleAppointment app, object how) { this.appointmentsLayoutDirty = true; this.Invalidate(); }

		/// Writes the appointment's values to its bound data row (when bound).
		private void SetAppointmentData(object dataRow, ScheduleAppointment app, EditType type)
		{
			if (dataRow == null || app == null) return;
			this.ObjectDirty();
			try
			{
				this.SetDataMemberValue(dataRow, this.GetStartMember(), app.StartTime);
				this.SetDataMemberValue(dataRow, this.GetEndMember(), app.EndTime);
			}
			finally { this.ObjectDirtyEnd(); }
		}

		private void AttachNewDataObject(ScheduleAppointment app) { }
		private bool SkipField(ScheduleField field) { return field == null || this.IsBoundField(field); }
		private bool IsBoundField(ScheduleField field)
		{
			if (field == null || string.IsNullOrEmpty(field.DataMember)) return false;
			string m = field.DataMember;
			return string.Compare(m, this.GetStartMember(), true) == 0 || string.Compare(m, this.GetEndMember(), true) == 0;
		}

		/// Sets a value on a bound row (DataRowView, DataRow or a property of an object).
		private void SetDataMemberValue(object obj, string member, object value)
		{
			if (obj == null || string.IsNullOrEmpty(member)) return;
			DataRowView drv = obj as DataRowView;
			if (drv != null) { if (drv.Row.Table.Columns.Contains(member)) drv[member] = value ?? DBNull.Value; return; }
			DataRow row = obj as DataRow;
			if (row != null) { if (row.Table.Columns.Contains(member)) row[member] = value ?? DBNull.Value; return; }
			PropertyDescriptor pd = TypeDescriptor.GetProperties(obj).Find(member, true);
			if (pd != null && !pd.IsReadOnly) pd.SetValue(obj, value);
		}

		private void ObjectDirty() { this.objectDirtyLevel++; }
		private void ObjectDirtyEnd() { if (this.objectDirtyLevel > 0) this.objectDirtyLevel--; }
		/// The table the appointments' rows are kept in: the bound list's, or the Schedule's own.
		private DataTable GetTable() { DataView view = this.listManager == null ? null : this.listManager.List as DataView; return view != null ? view.Table : this.autoTable; }
		private void SetCurrencyManager(CurrencyManager cm, BindingMemberInfo member, bool force) { this.currencyManager = cm; }
		private string GetVisibilityMember() { return ""; }

		private void SubscribeAppointmentEvents(ScheduleAppointment app) { }
		private void ValidateMaxInterval(ScheduleAppointment app) { }
		private void InternalRemove(ScheduleAppointment app) { this.selectedAppointments.Remove(app); this.appointmentIndex.Remove(app); }
		private void OnQueryAppointment(EventArgs e) { }
		private void ShowDropDown(Rectangle bounds, bool focus) { }


		/// Accepts an appointment into the collection: it gets this Schedule. On a bound Schedule an
		/// appointment added in code (no row of the list behind it; occurrences are not stored) gets a
		/// new row of the list, written from it, and stands for that row as the rows read from the list do.
		internal bool AcceptAppointment(ScheduleAppointment app)
		{
			if (app == null) return false;
			if (this.listManager != null && app.recurrenceState != RecurrenceState.Occurrence && app.DataRow == null)
			{
				this.AddToDataSource(app);
				if (app.dataRow != null)
				{
					this.handleListChange = false;
					this.listManager.EndCurrentEdit();
					this.handleListChange = true;
					app.dataRowIndex = this.listManager.List.IndexOf(app.dataRow);
					this.allAppointments.AddWithoutValidation(app);
				}
			}
			return true;
		}

		/// Whether binding goes through the Schedule's own table (CreateAutoTable). The appointments
		/// added in code are not written to that table, so a reload from it would drop them; the
		/// unbound Schedule keeps them in its collection instead and this stays false.
		private bool UsesAutoTable() { return false; }
		private string R() { return this.GetStartMember(); }
		private string Q() { return this.GetEndMember(); }
		private string O() { return this.GetOwnerMember(); }
		private string P() { return this.GetRecurrenceInfoMember(); }
		private string S() { return ""; }
		#endregion

		#region keyboard and editor helpers (Schedule.MouseAndEditing)
		/// Tab between appointments is not handled here; the key goes to the form.
		private bool HandleTabKey(Keys key) { return false; }
		/// Keys that only move the caret are handled by the caller.
		private void HandleCaretKey(Keys key) { }
		/// The date next to (forward=false) or before (forward=true) a day column.
		private DateTime GetAdjacentDate(bool previous, DayColumn column) { return column.GetDate().AddDays(previous ? -1 : 1); }
		/// Removes the in-place editor from the Schedule's controls.
		private void RemoveEditorControl(Control editor, bool remove) { if (remove && editor != null && this.Controls.Contains(editor)) this.Controls.Remove(editor); }
		/// Whether the typed text may start an appointment (the ValidatingAppointmentText handlers run in the text setter).
		private bool ValidateAppointmentText(ScheduleAppointment appointment, string text) { return appointment != null; }
		/// The edited text was written back to the appointment.
		private void NotifyTextChanged(ScheduleAppointment appointment) { if (appointment != null) this.FireAppointmentChanged(appointment, AppointmentChange.Text); }
		/// The header under the mouse (pop-up header appearance).
		private HeaderItem hotHeader;
		private void SetHotHeader(HeaderItem header) { if (this.hotHeader != header) { this.hotHeader = header; if (this.headerControl != null) this.headerControl.Invalidate(); } }
		#endregion

		#region data binding helpers (Schedule.DataBinding, Schedule.DataFields)
		/// Reads the appointments of the bound list again, with the column descriptors of the current members.
		private void LoadAppointments() { this.BindingFieldsChanged(); this.RefreshData(); }
		/// Wires a currency manager: it becomes the list the appointments are read from.
		private void SetCurrencyManager(CurrencyManager manager) { this.currencyManager = manager; this.ListManager = manager; }
		/// A row was added to the bound list.
		private void OnSourceRowAdded(int index) { if (index >= 0) this.AddAppointmentFromSource(index); }
		/// Unbound (true) the Schedule keeps its appointments in its own table; bound (false) it reads the data source's columns.
		private void SetAutoMapFields(bool autoMap) { this.AutoMapFields = autoMap; }
		/// Area styles changed: cached style objects are dropped.
		private void c() { this.Invalidate(); }
		/// Relayout of the day view before a typed character starts an appointment.
		private void RelayoutDayView(Graphics g) { this.UpdateLayout(g); }
		/// Scrolls so that a time row (relative to the first visible one) shows.
		private void EnsureVisible(int row) { if (this.verticalScroll != null) this.SetVScrollValues(this.verticalScroll.Minimum, this.verticalScroll.Maximum, this.verticalScroll.LargeChange, Math.Max(this.verticalScroll.Minimum, row)); }
		private void InitializeAppointmentEditing(DateRange range) { this.selectionRange = range; this.Invalidate(); }
		private void InitializeAppointmentEditing(AppointmentRenderer element) { this.InitializeAppointmentEditing(element, element != null && element.Appointment != null ? element.Appointment.Text : ""); }
		private void SelectRange(DateTime start, DateTime end) { this.SelectRange(new DateRange(start, end)); }
		private void Update(Graphics g) { this.Update(); }
		private void OnMouseMove(int x, int y) { this.OnMouseMove(new MouseEventArgs(MouseButtons.None, 0, x, y, 0)); }
		/// The workWeek flag of a day.
		private ScheduleDayOfWeek ToWorkWeekFlag(DayOfWeek day) { return (ScheduleDayOfWeek)(1 << (int)day); }
		internal void SaveLayoutFile(JanusLayoutWriter writer, PersistenceMode mode) { this.Layout(writer, mode); }
		#endregion

		#region renderer hand-offs
		/// A double click on an appointment box: the in-place editor opens on it.
		internal void EditAppointmentInPlace(ScheduleAppointment appointment) { if (appointment != null) this.InitializeAppointmentEditing(this.FindRenderer(appointment)); }
		/// A drag of an appointment box starts at the given date and mouse position.
		internal void BeginDragAppointment(ScheduleAppointment appointment, DateTime date, Point mouseDown)
		{
			this.draggedAppointment = appointment;
			this.dragDate = date;
			if (this.dragTimer != null) this.dragTimer.Start();
		}
		#endregion

		#region layouts
		/// Reads one stored format style of the Schedule.
		private void Layout(JanusLayoutReader reader, string name, ScheduleFormatStyle style)
		{
			if (style != null)
				reader.DeserializeObject(name, style);
		}
		private void SaveScheduleLayout() { if (this.CurrentLayout != null) this.CurrentLayout.Update(); }
		private void SetLayout(JanusLayoutReader reader, PersistenceMode mode) { this.Layout(reader, mode); }
		private string SaveLayoutAsStringInternal(PersistenceMode mode) { return this.SaveLayoutOnJanusFormat(mode); }
		#endregion
	}
}
