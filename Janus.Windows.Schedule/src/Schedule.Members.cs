using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// Members of the Schedule that its other parts and classes call but no part holds, written
	/// from those calls.
	/// </summary>
	public partial class Schedule
	{
		/// <summary>Set when an appointment's reminder time moves; the reminder list is rebuilt.</summary>
		internal bool reminderCollectionChanged;

		/// <summary>The currency manager of the bound list the fields read their values from.</summary>
		internal CurrencyManager DataManager
		{
			get { return this.listManager; }
		}

		/// <summary>True while a layout or the control's initialization is being read.</summary>
		internal bool IsLoading
		{
			get { return this.loadingLayout || this.initializing; }
		}

		/// <summary>The type code of a bound field's property; a field not bound keeps its own.</summary>
		internal TypeCode GetFieldTypeCode(ScheduleField field)
		{
			PropertyDescriptor descriptor = field.GetPropertyDescriptor();
			if (descriptor == null)
				return field.typeCode;
			Type type = Nullable.GetUnderlyingType(descriptor.PropertyType) ?? descriptor.PropertyType;
			return Type.GetTypeCode(type);
		}

		/// <summary>
		/// A bound appointment writes a change back to its list item, whose change notice lays the
		/// Schedule out again; then only the appointment needs repainting.
		/// </summary>
		internal bool AutoSaveOnPropertyChange(AppointmentChange change)
		{
			return this.listManager != null;
		}

		/// <summary>The value of a field in the list item an appointment is bound to.</summary>
		internal object GetValue(ScheduleAppointment appointment, ScheduleField field)
		{
			if (field == null || appointment.DataRow == null)
				return null;
			PropertyDescriptor descriptor = field.GetPropertyDescriptor();
			return descriptor == null ? null : descriptor.GetValue(appointment.DataRow);
		}

		internal object GetValue(ScheduleAppointment appointment, int fieldIndex)
		{
			return this.GetValue(appointment, this.fields[fieldIndex]);
		}

		internal object GetValue(ScheduleAppointment appointment, string fieldKey)
		{
			return this.GetValue(appointment, this.fields[fieldKey]);
		}

		internal object GetDataValue(ScheduleAppointment appointment, ScheduleField field)
		{
			return this.GetValue(appointment, field);
		}

		internal object GetFieldValue(ScheduleAppointment appointment, ScheduleField field)
		{
			return this.GetValue(appointment, field);
		}

		/// <summary>
		/// Writes a field's value to the list item an appointment is bound to. The write is the
		/// Schedule's own, so the item's change notice does not read the item back into the appointment.
		/// </summary>
		internal void SetValue(ScheduleAppointment appointment, ScheduleField field, object value)
		{
			if (field == null || appointment.DataRow == null)
				return;
			PropertyDescriptor descriptor = field.GetPropertyDescriptor();
			if (descriptor != null && !descriptor.IsReadOnly)
			{
				this.handleListChange = false;
				descriptor.SetValue(appointment.DataRow, value);
				this.handleListChange = true;
			}
		}

		internal void SetValue(ScheduleAppointment appointment, int fieldIndex, object value)
		{
			this.SetValue(appointment, this.fields[fieldIndex], value);
		}

		internal void SetValue(ScheduleAppointment appointment, string fieldKey, object value)
		{
			this.SetValue(appointment, this.fields[fieldKey], value);
		}

		/// <summary>An appointment was added, removed or changed: the appointments are laid out again.</summary>
		internal void InvalidateRectangle(ScheduleAppointmentCollection collection, ScheduleAppointment appointment, EditType editType)
		{
			this.appointmentsLayoutDirty = true;
			this.Invalidate();
		}

		/// <summary>The appointments changed: they are laid out again on the next paint.</summary>
		internal void NotifyAppointmentsChanged()
		{
			this.appointmentsLayoutDirty = true;
			this.Invalidate();
		}

		/// <summary>The view's layout changed: it is rebuilt on the next paint.</summary>
		internal void SetLayoutChanged()
		{
			this.layoutDirty = true;
			this.appointmentsLayoutDirty = true;
			this.Invalidate();
		}

		private bool disableReminderOnOccurrenceException;

		/// <summary>When set, an occurrence made an exception by an edit gets its reminder turned off.</summary>
		internal bool DisableReminderOnOccurrenceException
		{
			get { return this.disableReminderOnOccurrenceException; }
			set { this.disableReminderOnOccurrenceException = value; }
		}

		/// <summary>An occurrence became an exception or lost one: the pattern's occurrences are laid out again.</summary>
		internal void RefreshMasterAppointmentLayout(ScheduleAppointment appointment)
		{
			this.NotifyAppointmentsChanged();
		}

		internal void RefreshOccurrenceLayout(ScheduleAppointment appointment)
		{
			this.NotifyAppointmentsChanged();
		}

		/// <summary>An exception's appointment takes the place of its occurrence, which is laid out no more.</summary>
		internal void RemoveOccurrenceInLayout(ScheduleAppointment appointment)
		{
			this.NotifyAppointmentsChanged();
		}

		/// <summary>The occurrences of every recurring appointment are made again.</summary>
		internal void RefreshRecurrences()
		{
			this.recurrenceAppointments.Refresh();
			this.NotifyAppointmentsChanged();
		}

		/// <summary>
		/// Keeps the list of recurring (master) appointments in step with an appointment's
		/// recurrence state.
		/// </summary>
		internal void RefreshOccurrenceState(ScheduleAppointment appointment, bool updateLayout)
		{
			if (appointment.recurrenceState == RecurrenceState.Master)
			{
				if (!this.recurrenceAppointments.Contains(appointment))
					this.recurrenceAppointments.Add(appointment);
			}
			else if (this.recurrenceAppointments.Contains(appointment))
				this.recurrenceAppointments.Remove(appointment);
			if (updateLayout)
				this.NotifyAppointmentsChanged();
		}

		/// <summary>The appointment of a removed exception leaves the Schedule; its occurrence shows again.</summary>
		internal void RemoveRecurrenceAppointment(ScheduleAppointment appointment)
		{
			if (appointment != null && this.appointments.Contains(appointment))
				this.appointments.Remove(appointment);
			this.NotifyAppointmentsChanged();
		}

		/// <summary>
		/// An exception's appointment that is removed from its collection marks its date deleted;
		/// true lets the collection remove it.
		/// </summary>
		internal bool RemoveOccurance(ScheduleAppointment appointment)
		{
			if (appointment.Exception != null)
				appointment.Exception.deleted = true;
			this.NotifyAppointmentsChanged();
			return true;
		}

		internal void SelectAppointment(ScheduleAppointment appointment)
		{
			this.selectedAppointments.Add(appointment);
		}

		internal void UnselectAppointment(ScheduleAppointment appointment)
		{
			this.selectedAppointments.Remove(appointment);
		}

		/// <summary>
		/// The selection changed (null arguments: the selection list itself was edited): the
		/// current appointment follows it.
		/// </summary>
		internal void SelectAppointments(ScheduleAppointment[] added, ScheduleAppointment[] removed, EditType editType)
		{
			if (this.currentAppointment != null && !this.selectedAppointments.Contains(this.currentAppointment))
				this.currentAppointment = null;
			if (this.currentAppointment == null && this.selectedAppointments.Count > 0)
				this.currentAppointment = this.selectedAppointments[this.selectedAppointments.Count - 1];
		}

		/// <summary>Tells the selection change and repaints the selection.</summary>
		internal void RefreshSelectedAppointments()
		{
			this.FireSelectedAppointmentsChanged();
			this.Invalidate();
		}

		private static readonly object EventReminder = new object();
		private static readonly object EventAppointmentsRefreshed = new object();
		private static readonly object EventRecurrentAppointmentRemoved = new object();
		private static readonly object EventAppointmentChanging = new object();
		private static readonly object EventSortApplied = new object();
		private static readonly object EventSortReseted = new object();

		/// <summary>The layout key of the layout the designer keeps as the standard one.</summary>
		internal const string DesignTimeStandardLayoutKey = "ScheduleLayoutData";

		private DayViewHeaderArea dayViewHeaders = new DayViewHeaderArea();
		// Cleared while appointments are loaded from a stream or the data source.
		private bool raiseAppointmentAdded = true;
		// Cleared while the Schedule writes its appointments to a stream.
		private bool adj = true;

		/// <summary>Occurs when the appointments are sorted.</summary>
		internal event EventHandler SortApplied
		{
			add { Events.AddHandler(EventSortApplied, value); }
			remove { Events.RemoveHandler(EventSortApplied, value); }
		}

		/// <summary>Occurs when the appointments' sort is taken off.</summary>
		internal event EventHandler SortReseted
		{
			add { Events.AddHandler(EventSortReseted, value); }
			remove { Events.RemoveHandler(EventSortReseted, value); }
		}

		/// <summary>The date and owner headers of the day view.</summary>
		internal DayViewHeaderArea DayViewHeaders
		{
			get { return this.dayViewHeaders; }
		}

		/// <summary>The appointments laid out in the view.</summary>
		internal ArrayList VisibleAppointments
		{
			get { return this.visibleAppointments == null ? new ArrayList() : this.visibleAppointments; }
		}

		/// <summary>Ctrl-drag copies appointments.</summary>
		internal bool CopyAppointments
		{
			get { return this.copyAppointmentWhileDragging; }
		}

		/// <summary>The first day of the week (as FirstDayOfWeek sets it) that holds a date.</summary>
		internal DateTime FirstDay(DateTime date)
		{
			int offset = ((int)date.DayOfWeek - this.GetDay(this.FirstDayOfWeek) + 7) % 7;
			return date.Date.AddDays(-offset);
		}

		/// <summary>The last day of the week that holds a date.</summary>
		internal DateTime EndDay(DateTime date)
		{
			return this.FirstDay(date).AddDays(6);
		}

		/// <summary>The day of the week of a ScheduleDayOfWeek flag, as a number (Sunday 0).</summary>
		internal int GetDay(ScheduleDayOfWeek day)
		{
			return (int)Utilities.ToDayOfWeek(day);
		}

		/// <summary>The ScheduleDayOfWeek flag of a date's day.</summary>
		internal ScheduleDayOfWeek GetDayKey(DateTime date)
		{
			return Utilities.ToScheduleDayOfWeek(date.DayOfWeek);
		}

		/// <summary>The position of a day of the week in the Schedule's week.</summary>
		internal int GetDayIndex(DayOfWeek day)
		{
			return ((int)day - this.GetDay(this.FirstDayOfWeek) + 7) % 7;
		}

		internal int GetDayNumber(DayOfWeek day) { return this.GetDayIndex(day); }

		internal void SetDefaultCursor(Cursor cursor)
		{
			this.Cursor = cursor;
		}

		/// <summary>Makes an appointment the only selected one and the current one.</summary>
		internal void SetSelectedAppointment(ScheduleAppointment appointment)
		{
			this.selectedAppointments.RemoveAllSilent();
			if (appointment != null)
				this.selectedAppointments.Add(appointment);
			this.currentAppointment = appointment;
		}

		/// <summary>Selects a whole day.</summary>
		internal void SetSelectedDate(DateTime date)
		{
			this.SelectRange(new DateRange(date.Date, date.Date.AddDays(1)));
		}

		internal void RecalcLayout()
		{
			this.SetLayoutChanged();
		}

		/// <summary>The working-hour ranges of the shown days are taken again on the next layout.</summary>
		internal void BuildTimeRangeList()
		{
			this.hourLayoutInvalid = true;
		}

		internal Pen GetBasicLinePen()
		{
			return this.GetGridLinePen();
		}

		internal void SetDataSource(object dataSource)
		{
			this.DataSource = dataSource;
		}

		// The helper controls on the Schedule (the header area and its parts) hand their mouse,
		// drag and key events on to the Schedule, with the mouse position in the Schedule's
		// coordinates.
		private MouseEventArgs ToSchedule(object sender, MouseEventArgs e)
		{
			Point p = this.PointToClient(((Control)sender).PointToScreen(new Point(e.X, e.Y)));
			return new MouseEventArgs(e.Button, e.Clicks, p.X, p.Y, e.Delta);
		}

		private void Shedule_DoubleClick(object sender, EventArgs e) { this.OnDoubleClick(e); }
		private void Shedule_Click(object sender, EventArgs e) { this.OnClick(e); }
		private void Shedule_MouseDown(object sender, MouseEventArgs e) { this.OnMouseDown(this.ToSchedule(sender, e)); }
		private void Shedule_MouseMove(object sender, MouseEventArgs e) { this.OnMouseMove(this.ToSchedule(sender, e)); }
		private void Shedule_MouseUp(object sender, MouseEventArgs e) { this.OnMouseUp(this.ToSchedule(sender, e)); }
		private void Shedule_MouseLeave(object sender, EventArgs e) { this.OnMouseLeave(e); }
		private void Shedule_DragDrop(object sender, DragEventArgs e) { this.OnDragDrop(e); }
		private void Shedule_DragOver(object sender, DragEventArgs e) { this.OnDragOver(e); }
		private void Shedule_DragLeave(object sender, EventArgs e) { this.OnDragLeave(e); }
		private void Schedule_KeyPress(object sender, KeyPressEventArgs e) { this.OnKeyPress(e); }
		private void Schedule_KeyDown(object sender, KeyEventArgs e) { this.OnKeyDown(e); }
		private void Schedule_KeyUp(object sender, KeyEventArgs e) { this.OnKeyUp(e); }

		/// <summary>The selection changed: it is painted again.</summary>
		internal void InvalidateSelection()
		{
			this.Invalidate();
		}

		/// <summary>The whole Schedule is laid out and painted again.</summary>
		internal void InvalidateSchedule()
		{
			this.NotifyAppointmentsChanged();
		}

		/// <summary>The shown dates changed: they are taken again on the next layout.</summary>
		internal void InvalidateDates()
		{
			this.datesChanged = true;
			this.NotifyAppointmentsChanged();
		}

		/// <summary>The day view shows a column per owner when there are several owners.</summary>
		internal bool GroupsByOwner()
		{
			return this.multiOwner && this.owners.Count > 0;
		}

		internal bool IsGroupedByOwner() { return this.GroupsByOwner(); }
		internal bool IsGroupByMode() { return this.GroupsByOwner(); }
		internal bool IsGroupingOrganizerMode() { return this.GroupsByOwner(); }
		internal bool IsResourceAware { get { return this.GroupsByOwner(); } }

		/// <summary>True when a single date is shown.</summary>
		internal bool DisplayOne
		{
			get { return this.dates.Count == 1; }
		}

		/// <summary>Selects a span of time: the selection range, its start and the caret follow it.</summary>
		internal void SelectRange(DateRange range)
		{
			this.selectionRange = range;
			this.selectionStart = range.Start;
			this.caretDate = range.Start;
			this.OnSelectedDaysChanged(EventArgs.Empty);
			this.Invalidate();
		}

		internal void SetDateRange(DateRange range) { this.SelectRange(range); }
		internal void SetSelectionDateRange(DateTime start, DateTime end) { this.SelectRange(new DateRange(start, end)); }

		/// <summary>The day columns of the view.</summary>
		internal DayColumnCollection Days
		{
			get
			{
				// The plain rendering lays out no day columns; the days it shows stand for them.
				if (!this.UsesSimpleView())
					return this.dayColumns;
				DayColumnCollection shown = new DayColumnCollection();
				for (int i = 0; i < this.SimpleDayCount(); i++)
					shown.Add(new DayColumn(this.SimpleFirstDay().AddDays(i)));
				return shown;
			}
		}

		/// <summary>The image list the appointments' image indexes refer to, as ImageSource chooses.</summary>
		internal ImageList GetImageList()
		{
			return this.imageSource == ImageSource.InternalImageList ? this.InternalImageList : this.imageList;
		}

		/// <summary>The Schedule's own images (reminder, recurrence and the like).</summary>
		internal Image[] GetBackgroundImageList()
		{
			return this.images;
		}

		/// <summary>True when the area is drawn with the visual styles of the system.</summary>
		internal bool HasVisualThemes(ThemedArea area)
		{
			return (this.ThemedAreas & area) != 0 && ThemeRenderer.IsThemeActive(this.VisualStyle == VisualStyle.Office2003);
		}

		internal bool IsAreaControlByTheme(ThemedArea area) { return this.HasVisualThemes(area); }

		/// <summary>The width of the time navigator at the left of the day view.</summary>
		internal int TimeNavigatorAppointmentsWidth
		{
			get { return this.dayAreaLeft; }
		}

		internal Pen GridLinePen
		{
			get { return this.GetGridLinePen(); }
		}

		/// <summary>The day column of a date (and owner), or null when it is not shown.</summary>
		internal DayColumn GetDayColumn(DateTime date)
		{
			foreach (DayColumn column in this.dayColumns)
				if (column.GetDate().Date == date.Date)
					return column;
			return null;
		}

		internal DayColumn GetDayColumnEx(DateTime date, ScheduleAppointmentOwner owner)
		{
			foreach (DayColumn column in this.dayColumns)
				if (column.GetDate().Date == date.Date && column.GetOwner() == owner)
					return column;
			return this.GetDayColumn(date);
		}

		/// <summary>The visible owners are taken again from the Owners collection.</summary>
		internal void CheckOwnersVisibility(bool raiseOwnersChanged)
		{
			this.RefreshOwners(raiseOwnersChanged);
		}

		/// <summary>A field the filter refers to went away: the filter is removed.</summary>
		internal void ResetFilterCondition()
		{
			this.FilterCondition = null;
		}

		/// <summary>The fields are bound to the data source again.</summary>
		internal void RebindFields()
		{
			this.SetDataConnection(this.dataSource, this.dataMember, true);
		}

		internal string GetStartMember() { return this.StartTimeMember; }
		internal string GetStartTimeMember() { return this.StartTimeMember; }
		internal string GetEndMember() { return this.EndTimeMember; }
		internal string GetEndTimeMember() { return this.EndTimeMember; }
		internal string GetTextMember() { return this.TextMember; }
		internal string GetOwnerMember() { return this.OwnerMember; }
		internal string GetDescriptionMember() { return this.DescriptionMember; }

		/// <summary>Writes a value to the named property of a list item.</summary>
		internal void SetValue(object item, string member, object value)
		{
			if (member != null && member.Length > 0)
				this.SetDataRowValue(item, member, value);
		}

		/// <summary>True when the appointments come from a data source.</summary>
		internal bool IsBound
		{
			get { return this.dataSource != null && this.listManager != null; }
		}

		/// <summary>True when the system draws with visual styles.</summary>
		internal bool IsWindowsXPSupported
		{
			get { return ThemeRenderer.IsXPThemeActive(); }
		}

		internal bool IsGrouped() { return this.GroupsByOwner(); }

		internal void RefreshView()
		{
			this.Invalidate();
		}

		/// <summary>The bottom of the time navigator's column.</summary>
		internal int TimeNavigatorBottomPos
		{
			get { return this.ClientRectangle.Bottom; }
		}

		/// <summary>The font of the in-place appointment text editor.</summary>
		internal Font GetEditorFont(ScheduleFormatStyle style)
		{
			ScheduleFormatStyle used = style == null ? this.AppointmentsFormatStyle : style;
			return used == null ? this.Font : used.GetFont(this.Font);
		}

		/// <summary>
		/// The view is written with the layout even when the appearance properties it is kept with
		/// are left out.
		/// </summary>
		internal void SaveViewState(JanusLayoutWriter writer)
		{
			bool appearanceWritten = this.currentLayout == null || (this.currentLayout.GetExcludedPersistence() & PersistenceMode.AppearanceProperties) == 0;
			if (!appearanceWritten && this.View != default(ScheduleView))
				writer.AddValue("View", this.View);
		}

		/// <summary>Makes the owner before the current one current; false when there is none.</summary>
		internal bool SelectPreviousOwner()
		{
			ScheduleAppointmentOwner current = this.CurrentOwner;
			int index = current == null ? -1 : this.owners.IndexOf(current);
			if (index <= 0)
				return false;
			this.CurrentOwner = this.owners[index - 1];
			return true;
		}

		/// <summary>The working-hour layout of the day view is made again.</summary>
		internal void RefreshHours()
		{
			this.hourLayoutInvalid = true;
			this.Invalidate();
		}

		/// <summary>The look of the appointments changed: the view is laid out again.</summary>
		internal void RecreateScheduleTable()
		{
			this.SetLayoutChanged();
		}

		internal Brush GetForeBrush(ScheduleFormatStyle style)
		{
			return style.GetForeBrush(this.ForeColor);
		}

		/// <summary>The Schedule's index of appointments by day.</summary>
		internal DayAppointmentsCollection AppointmentEntries
		{
			get { return this.dayEntries; }
		}

		/// <summary>The occurrences of recurring appointments among the shown appointments.</summary>
		internal ArrayList VisibleOccurrences
		{
			get
			{
				ArrayList occurrences = new ArrayList();
				foreach (ScheduleAppointment appointment in this.VisibleAppointments)
					if (appointment.RecurrenceState == RecurrenceState.Occurrence)
						occurrences.Add(appointment);
				return occurrences;
			}
		}

		internal ArrayList DisplayedAppointments
		{
			get { return this.VisibleAppointments; }
		}

		internal DayColumn GetScheduleDay(DateTime date)
		{
			return this.GetDayColumn(date);
		}

		/// <summary>True when the appointment passes the applied filter (or there is none).</summary>
		internal bool IsAppointmentVisible(ScheduleAppointment appointment)
		{
			return this.FilterConditionApplied == null || this.FilterConditionApplied.Execute(appointment);
		}

		/// <summary>True when the view can be scrolled up and down.</summary>
		internal bool CanScrollVertically()
		{
			return this.verticalScroll.Visible && this.verticalScroll.Enabled;
		}

		/// <summary>The current time line moves: the view is painted again.</summary>
		private void OnCurrentTimeTimerTick(object sender, EventArgs e)
		{
			this.Invalidate();
		}

		/// <summary>A field was added, removed or changed: the fields are bound again and the view laid out.</summary>
		internal void OnCollectionChanged(ScheduleField field, FieldEditType editType)
		{
			if (this.listManager != null && !this.IsLoading)
				this.RebindFields();
			this.SetLayoutChanged();
		}

		/// <summary>The view may change unless an appointment's text is being edited.</summary>
		internal bool CanChangeView()
		{
			return !this.editing;
		}

		internal bool HasEditingAppointment()
		{
			return this.editing && this.appointmentEditor != null;
		}

		internal int GetViewRight()
		{
			return this.GetClientRight();
		}

		/// <summary>Keeps a time of day inside the hours the day view shows.</summary>
		internal TimeSpan AdjustVisibleTime(TimeSpan time)
		{
			TimeSpan start = TimeSpan.FromHours(this.dayStartHour);
			TimeSpan end = TimeSpan.FromHours(this.dayEndHour);
			if (time < start)
				return start;
			if (time > end)
				return end;
			return time;
		}

		internal AppointmentRenderer GetActiveBar()
		{
			return this.pressedBar;
		}

		/// <summary>Moves the selected appointments by a time span, to an owner when one is given.</summary>
		internal void MoveSelected(TimeSpan offset, ScheduleAppointmentOwner owner)
		{
			foreach (ScheduleAppointment appointment in new ArrayList(this.selectedAppointments))
			{
				appointment.Move(appointment.StartTime.Add(offset), appointment.EndTime.Add(offset));
				if (owner != null && this.GroupsByOwner())
					appointment.Owner = owner.Value;
			}
			this.NotifyAppointmentsChanged();
		}

		/// <summary>True while the Schedule itself writes to the bound list.</summary>
		internal bool IsUpdating()
		{
			return this.dataBinding;
		}

		/// <summary>The appointment events are raised again after a load.</summary>
		internal void RestoreBehavior(bool raiseEvents)
		{
			this.suspendAppointmentEvents = false;
			this.raiseAppointmentEvents = raiseEvents;
		}

		internal string GetRecurrenceInfoMember() { return this.RecurrenceInfoMember; }

		internal void DeselectAll()
		{
			this.selectedAppointments.Clear();
		}

		/// <summary>
		/// The visual style an area is drawn in: the one set for the area in VisualStyleAreas, else
		/// the control's.
		/// </summary>
		internal VisualStyle GetVisualStyle(ScheduleArea area)
		{
			VisualStyle style = VisualStyle.Default;
			ScheduleVisualStyleAreas areas = this.VisualStyleAreas;
			switch (area)
			{
				case ScheduleArea.Headers: style = areas.HeadersStyle; break;
				case ScheduleArea.TimeNavigator: style = areas.TimeNavigatorStyle; break;
				case ScheduleArea.AllDayArea: style = areas.AllDayAreaStyle; break;
				case ScheduleArea.GridLine: style = areas.GridLineStyle; break;
				case ScheduleArea.ControlBorder: style = areas.ControlBorderStyle; break;
				case ScheduleArea.AppointmetsBorder: style = areas.AppointmentsBorder; break;
			}
			return style == VisualStyle.Default ? this.VisualStyle : style;
		}

		internal VisualStyle GetAreaVisualStyle(ScheduleArea area) { return this.GetVisualStyle(area); }
		internal VisualStyle GetAreaStyle(ScheduleArea area) { return this.GetVisualStyle(area); }
		internal VisualStyle GetCachedVisualStyle(ScheduleArea area) { return this.GetVisualStyle(area); }

		/// <summary>The base colour of a visual style.</summary>
		internal Color GetVisualColor(VisualStyle style)
		{
			return style == VisualStyle.Office2003 ? Office2003Colors.GetPaletteBorderColor() : SystemColors.Control;
		}

		/// <summary>The owners whose columns the day view shows.</summary>
		internal ArrayList SelectedCalendars
		{
			get { return this.visibleOwners; }
		}

		/// <summary>The appointment items of the day view.</summary>
		internal ArrayList UsersControls
		{
			get { return this.dayItems; }
		}

		/// <summary>Before the header strip paints, the appointments are laid out when they changed.</summary>
		internal void OnAppPaintBefore(Graphics graphics)
		{
			if (this.appointmentsLayoutDirty)
				this.Invalidate();
		}

		/// <summary>Fills an area in the header style (the themed look is drawn where the system has one).</summary>
		internal void DrawVisualThemesElement(Graphics graphics, Rectangle bounds)
		{
			Brush brush = this.HeadersFormatStyle.GetBackgroundBrush(bounds);
			if (brush != null)
				graphics.FillRectangle(brush, bounds);
		}

		internal void DrawAllDayAreaThemesElement(Graphics graphics, Rectangle bounds)
		{
			Brush brush = this.AllDayAreaBackgroundStyle.GetBackgroundBrush(bounds);
			if (brush != null)
				graphics.FillRectangle(brush, bounds);
		}

		/// <summary>Draws a day or owner header: its background, border and centred caption.</summary>
		internal void DrawAppHeader(Graphics graphics, HeaderItem header, bool parentActive, string text, bool drawBorder, Rectangle bounds, bool dayView)
		{
			ScheduleFormatStyle style = header != null && header.Selected ? this.HeadersFormatStyle.Intersect(this.SelectedFormatStyle) : this.HeadersFormatStyle;
			Brush back = style.GetBackgroundBrush(bounds);
			if (back != null)
				graphics.FillRectangle(back, bounds);
			if (drawBorder)
				ControlPaint.DrawBorder3D(graphics, bounds, Border3DStyle.RaisedInner);
			StringFormat format = new StringFormat();
			format.Alignment = StringAlignment.Center;
			format.LineAlignment = StringAlignment.Center;
			format.Trimming = StringTrimming.EllipsisCharacter;
			format.FormatFlags |= StringFormatFlags.NoWrap;
			graphics.DrawString(text, style.GetFont(this.Font), style.GetForeBrush(this.ForeColor), bounds, format);
			format.Dispose();
		}

		/// <summary>The time of day the day view starts at.</summary>
		internal TimeSpan DayStartTime
		{
			get { return TimeSpan.FromHours(this.dayStartHour); }
		}

		/// <summary>The right edge of the area the Schedule draws in.</summary>
		internal int GetClientRight()
		{
			return this.ClientRectangle.Right;
		}

		/// <summary>The bottom edge of the area the Schedule draws in.</summary>
		internal int GetClientBottom()
		{
			return this.ClientRectangle.Bottom;
		}
	}
}
