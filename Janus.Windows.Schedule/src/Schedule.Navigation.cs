/*
 * Handles mouse presses that select dates, time slots and appointment bars, and moves the
 * displayed range forward or backward. It also rebuilds the list of displayed dates from the
 * current date, the week-start rules and the min/max bounds. Per-date styles live in the
 * date-sorted dateItems collection, which a binary search reads and the layout code reuses. The
 * week view is laid out here, followed by its date captions and appointments. Appointments are
 * copied to and from a bound list through the currency manager. The handleListAdd,
 * handleListRemove and handleListChange flags are lowered while the control itself changes that
 * list.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Text;
using System.Drawing.Design;
using System.Globalization;
using System.Windows.Forms;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.Schedule.Design;

namespace Janus.Windows.Schedule
{
    /// <summary>
    /// Represents a scheduling control to display information relative to the date and time properties for each of its appointments.
    /// </summary>
    public partial class Schedule
    {
        /// <summary>
        /// Left presses do the work: they update the date selection, pick the appointment bar under
        /// the pointer and clear the selection when no bar is hit. Other buttons only clear
        /// LeftButtonDown; they leave keepEditor as it was. Each selection change is wrapped in two
        /// InvalidateSelection calls, so both the old and the new selected areas are repainted.
        /// </summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            // Focus is requested before base.OnMouseDown raises the MouseDown event.
            FocusHelper.FocusControl(this);
            base.OnMouseDown(e);
            // The plain rendering (Schedule.SimpleView.cs) does its own hit testing.
            if (this.UsesSimpleView())
            {
                this.SimpleMouseDown(e);
                return;
            }
            // The button flags are recorded before the layout check, so they match the latest
            // press even when nothing else can be hit-tested yet.
            if (e.Button == MouseButtons.Left)
            {
                this.LeftButtonDown = true;
                this.keepEditor = true;
            }
            else
            {
                this.LeftButtonDown = false;
            }
            // Everything below reads layout bounds (header, bars, date cells). Without a ready
            // layout the press only updates the button flags and focus.
            if (!this.IsLayoutReady())
            {
                return;
            }
            this.shouldScroll = false;
            if (e.Button == MouseButtons.Left)
            {
                Point mouseDownPoint = new Point(e.X, e.Y);
                this.lastMouseDownPoint = mouseDownPoint;
                // Day view hit-tests the all-day header row and the time slots. The other views
                // hit-test whole day cells.
                if (this.view == ScheduleView.DayView)
                {
                    // The screen cursor position is stored only while captureCursor is set,
                    // otherwise Point.Empty. Hitting a bar further down clears captureCursor, so
                    // that affects the next press, not this one.
                    if (this.captureCursor)
                    {
                        this.cursorDownPosition = Cursor.Position;
                    }
                    else
                    {
                        this.cursorDownPosition = Point.Empty;
                    }
                    // In the header only the X coordinate decides the column: each column is
                    // tested at its own top edge. The first column whose horizontal span contains
                    // X wins.
                    if (this.headerControl != null && this.headerControl.Bounds.Contains(mouseDownPoint))
                    {
                        DateTime headerDate = DateTime.MinValue;
                        foreach (DayColumn dayItem in this.headerControl.DayItems)
                        {
                            if (dayItem.Bounds.Contains(e.X, dayItem.Bounds.Top))
                            {
                                headerDate = dayItem.GetDate().Date;
                                break;
                            }
                        }
                        // DateTime.MinValue marks "no column under the pointer", and then the
                        // selection is left untouched.
                        if (!headerDate.Equals(DateTime.MinValue))
                        {
                            // The test needs Shift alone, so Shift+Ctrl does not extend. The range
                            // always ends one day after the later date, so both ends are whole
                            // days. Example: anchor on the 3rd and click on the 5th gives the 3rd
                            // to the 6th. A click on the 1st gives the 1st to the 4th.
                            if (Control.ModifierKeys == Keys.Shift && this.selectionStart != DateTime.MinValue)
                            {
                                this.InvalidateSelection();
                                if (headerDate > this.selectionStart)
                                {
                                    this.SelectRange(new DateRange(this.selectionStart, headerDate.AddDays(1.0)));
                                }
                                else
                                {
                                    this.SelectRange(new DateRange(headerDate, this.selectionStart.Date.AddDays(1.0)));
                                }
                                this.InvalidateSelection();
                            }
                            else
                            {
                                this.InvalidateSelection();
                                this.SelectRange(headerDate, headerDate.AddDays(1.0));
                                // Only a plain click moves the anchor (selectionStart) and the
                                // caret. A Shift-click keeps the anchor, so later Shift-clicks
                                // still extend from the same point.
                                this.selectionStart = headerDate;
                                this.caretDate = headerDate;
                                this.InvalidateSelection();
                            }
                        }
                    }
                    else
                    {
                        // HitTestDateTime returns the start of the slot under the pointer, or
                        // MinValue outside every slot. Ranges are widened by minuteInterval so the
                        // clicked slot is included. Example: interval 30, anchor 9:00, Shift-click
                        // at 10:00 gives 9:00 to 10:30. Shift-click at 8:00 gives 8:00 to 9:30.
                        DateTime dateTime = this.HitTestDateTime(mouseDownPoint);
                        if (!dateTime.Equals(DateTime.MinValue))
                        {
                            if (Control.ModifierKeys == Keys.Shift && this.selectionStart != DateTime.MinValue)
                            {
                                this.InvalidateSelection();
                                if (dateTime > this.selectionStart)
                                {
                                    this.SelectRange(new DateRange(this.selectionStart, dateTime.AddMinutes((double)this.minuteInterval)));
                                }
                                else
                                {
                                    this.SelectRange(new DateRange(dateTime, this.selectionStart.AddMinutes((double)this.minuteInterval)));
                                }
                                this.InvalidateSelection();
                            }
                            else
                            {
                                this.InvalidateSelection();
                                this.SelectRange(dateTime, dateTime.AddMinutes((double)this.minuteInterval));
                                this.selectionStart = dateTime;
                                this.caretDate = dateTime;
                                this.InvalidateSelection();
                            }
                        }
                    }
                    // With owner grouping, the owner under the pointer becomes current. A press
                    // that maps to no owner keeps the previous CurrentOwner.
                    if (this.IsGroupedByOwner())
                    {
                        ScheduleAppointmentOwner scheduleAppointmentOwner = this.GetOwnerAt(e.X, e.Y);
                        if (scheduleAppointmentOwner != null)
                        {
                            this.CurrentOwner = scheduleAppointmentOwner;
                        }
                    }
                }
                else
                {
                    // In week and month view, a press outside every day cell, or on a cell flagged
                    // out of range by the layout, only checks the caption area. It then returns
                    // without hit-testing bars, so the current appointment selection is kept.
                    DayColumn appointmentCalendarItem = this.GetCalendarItemAt(mouseDownPoint);
                    if (appointmentCalendarItem == null || !appointmentCalendarItem.IsInRange())
                    {
                        if (this.captionBounds.Contains(e.X, e.Y))
                        {
                            this.OnCaptionAreaClicked();
                        }
                        return;
                    }
                    DateTime clickedDate = appointmentCalendarItem.GetDate().Date;
                    if (!clickedDate.Equals(DateTime.MinValue))
                    {
                        // Same extension rule as the header: the later date is pushed one day
                        // forward so whole days are selected in either direction.
                        if (Control.ModifierKeys == Keys.Shift && this.selectionStart != DateTime.MinValue)
                        {
                            this.InvalidateSelection();
                            if (clickedDate > this.selectionStart)
                            {
                                this.SelectRange(new DateRange(this.selectionStart, clickedDate.AddDays(1.0)));
                            }
                            else
                            {
                                this.SelectRange(new DateRange(clickedDate, this.selectionStart.AddDays(1.0)));
                            }
                            this.InvalidateSelection();
                        }
                        else
                        {
                            this.InvalidateSelection();
                            this.SelectRange(clickedDate, clickedDate.AddDays(1.0));
                            this.selectionStart = clickedDate;
                            this.caretDate = clickedDate;
                            this.InvalidateSelection();
                        }
                    }
                }
                // The previously active bar is deactivated before the hit test, so at most the bar
                // hit by this press can become active again.
                bool noBarHit = true;
                if (this.GetActiveBar() != null)
                {
                    this.GetActiveBar().IsActive = false;
                }
                // The first body bar whose bounds contain the point is selected, given the mouse
                // event and marked as hit. Later overlapping bars are not looked at.
                foreach (AppointmentRenderer current in this.appointmentBars)
                {
                    if (current.Bounds.Contains(e.X, e.Y))
                    {
                        this.SetSelectedAppointment(current.Appointment);
                        this.SetSelectedDate(current.date.Date);
                        current.OnMouseDown(e);
                        noBarHit = false;
                        this.captureCursor = false;
                        break;
                    }
                }
                // All-day header bars are tested only in day view, only for presses inside the
                // header and only when visible. They are tested after the body bars, so when both
                // contain the point, the header bar's selection is applied last.
                if (this.view == ScheduleView.DayView && this.headerControl != null)
                {
                    Rectangle bounds = this.headerControl.Bounds;
                    if (bounds.Contains(mouseDownPoint))
                    {
                        foreach (AppointmentRenderer current2 in this.headerAppointmentBars)
                        {
                            if (current2.Visible && current2.Bounds.Contains(e.X, e.Y))
                            {
                                this.SetSelectedAppointment(current2.Appointment);
                                this.SetSelectedDate(current2.date.Date);
                                current2.OnMouseDown(e);
                                noBarHit = false;
                                break;
                            }
                        }
                    }
                }
                // A press on empty space clears the selected appointment and date, the pressed bar
                // and the multi-selection, and closes any open text editor. The date or slot
                // selection made above is kept.
                if (noBarHit)
                {
                    this.SetSelectedAppointment((ScheduleAppointment)null);
                    this.SetSelectedDate(DateTime.MinValue);
                    this.pressedBar = null;
                    this.selectedAppointments.Clear();
                    if (this.textEditor != null)
                    {
                        this.textEditor.Close();
                        this.textEditor = null;
                    }
                }
            }
        }

        /// <summary>
        /// The caption style is built in layers, each Intersect merging the next style into a copy.
        /// Month view starts from the month-days style, then adds the alternating style, the date's
        /// own style and the selection layer. The other views start from the headers style and add
        /// only the selection layer. The selection layer depends only on focus and hideSelection;
        /// this method does not check which date is selected.
        /// </summary>
        private void DrawCaption(Graphics graphics, Rectangle bounds, DayColumn calendarItem, string text, StringFormat stringFormat)
        {
            Brush brush = null;
            Brush brush2 = null;
            ScheduleFormatStyle scheduleFormatStyle = null;
            if (this.view == ScheduleView.MonthView)
            {
                scheduleFormatStyle = new ScheduleFormatStyle(this.monthDaysFormatStyle);
                // Months with an even number get the alternating style. Example: April (4) does,
                // March (3) does not, so neighbouring months look different.
                if (calendarItem.GetDate().Month % 2 == 0)
                {
                    scheduleFormatStyle = scheduleFormatStyle.Intersect(this.alternatingMonthDaysFormatStyle);
                }
                if (calendarItem.GetFormatStyle() != null)
                {
                    scheduleFormatStyle = scheduleFormatStyle.Intersect(calendarItem.GetFormatStyle());
                }
                // With focus, or with HideSelection.None, the active selected style applies.
                // Without focus only HighlightInactive adds the inactive style, and any other mode
                // adds no selection layer.
                if (base.ContainsFocus || this.hideSelection == HideSelection.None)
                {
                    scheduleFormatStyle = scheduleFormatStyle.Intersect(this.selectedFormatStyle);
                }
                else
                {
                    if (this.hideSelection == HideSelection.HighlightInactive)
                    {
                        scheduleFormatStyle = scheduleFormatStyle.Intersect(this.selectedInactiveFormatStyle);
                    }
                }
            }
            else
            {
                scheduleFormatStyle = new ScheduleFormatStyle(this.headersFormatStyle);
                if (base.ContainsFocus || this.hideSelection == HideSelection.None)
                {
                    scheduleFormatStyle = scheduleFormatStyle.Intersect(this.selectedFormatStyle);
                }
                else
                {
                    if (this.hideSelection == HideSelection.HighlightInactive)
                    {
                        scheduleFormatStyle = scheduleFormatStyle.Intersect(this.selectedInactiveFormatStyle);
                    }
                }
            }
            if (this.view == ScheduleView.WeekView)
            {
                brush = scheduleFormatStyle.GetBackgroundBrush(bounds);
            }
            else
            {
                brush = scheduleFormatStyle.GetBackgroundBrush(bounds);
            }
            // The background is filled only when the style gives a brush, and the text is drawn
            // only when a fore brush exists, so either step can be absent.
            if (brush != null)
            {
                graphics.FillRectangle(brush, bounds);
            }
            brush2 = scheduleFormatStyle.GetForeBrush(this.ForeColor);
            // The font comes from the view's font (day, week or month), adjusted by the combined
            // style.
            Font font = this.GetViewFont(scheduleFormatStyle);
            if (brush2 != null)
            {
                graphics.DrawString(text, font, brush2, bounds, stringFormat);
            }
            // A new style copy is built on every call, so its resources are released here after
            // drawing.
            scheduleFormatStyle.DisposeResources();
        }

        /// <summary>
        /// Indicates whether multiselect is allowed
        /// </summary>
        [Description("Indicates whether multiselect is allowed"), DefaultValue(true), Category("Behavior")]
        public bool MultiSelect {
            get {
                return this.multiSelect;
            }
            // The setter only stores the flag; it does not repaint or change the current
            // selection.
            set {
                this.multiSelect = value;
            }
        }

        /// <summary>
        /// Hidden from the property grid. Nothing in this file draws it.
        /// </summary>
        [DefaultValue(""), Browsable(false)]
        public override string Text {
            get {
                return base.Text;
            }
            set {
                base.Text = value;
            }
        }

        /// <summary>
        /// Hidden from designer and editor. Drawing in this file takes its fonts from DayFont,
        /// WeekFont or MonthFont through GetViewFont.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never), Localizable(true), Browsable(false)]
        public new Font Font {
            get {
                return base.Font;
            }
            set {
                base.Font = value;
            }
        }

        /// <summary>
        /// Example with captionHeight 20: without all-day appointments the height is 20, or 40 with
        /// owner captions. With them it starts at 42 (62 with owner captions). Then each header bar
        /// whose bottom is at or below the running height pushes the height to that bottom and
        /// counts one row.
        /// </summary>
        private int GetHeaderHeight()
        {
            if (!this.hasAllDayAppointments)
            {
                if (this.IsGroupedByOwner() && this.showOwnerCaptions)
                {
                    return this.captionHeight * 2;
                }
                return this.captionHeight;
            }
            int height = this.captionHeight * 2 + 2;
            if (this.IsGroupedByOwner() && this.showOwnerCaptions)
            {
                height += this.captionHeight;
            }
            int rows = 0;
            // Bars are visited in collection order, and a bar that ends above the running height
            // is skipped. Example: start 42, bottoms 50, 48, 70 give 50, then skip, then 70, with
            // 2 rows. With maxAllDayRows 1 the loop stops after 50.
            foreach (AppointmentRenderer bar in this.headerAppointmentBars)
            {
                if (bar.Bounds.Bottom >= height)
                {
                    if (this.maxAllDayRows > 0 && rows >= this.maxAllDayRows)
                    {
                        break;
                    }
                    height = bar.Bounds.Bottom;
                    rows++;
                }
            }
            return height;
        }

        /// <summary>
        /// Moves the displayed dates forward.
        /// </summary>
        public void MoveNext()
        {
            // Month view moves by the shown number of weeks, week view by 7 days. Both go through
            // the Date setter, so the date list is rebuilt.
            int days = 0;
            if (this.view == ScheduleView.MonthView)
            {
                days = this.weeks * 7;
                this.Date = this.currentDate.AddDays((double)days);
                return;
            }
            if (this.View == ScheduleView.WeekView)
            {
                days = 7;
                this.Date = this.currentDate.AddDays((double)days);
                return;
            }
            if (this.View == ScheduleView.DayView)
            {
                // Day view slides the window by one day without changing how many days are shown.
                // The first date is dropped and the day after the last is added. Example: 10, 11,
                // 12 become 11, 12, 13. Nothing changes when the new day would pass MaxDate, or
                // when no dates are shown.
                if (this.dates.Count > 0)
                {
                    DateTime next = this.dates[this.dates.Count - 1].AddDays(1.0);
                    if (next > this.MaxDate)
                    {
                        return;
                    }
                    this.dates._remove(0);
                    this.dates.Add(next);
                    return;
                }
            }
            else
            {
                this.Date = this.currentDate.AddDays(7.0);
            }
        }

        /// <summary>
        /// Moves the displayed dates backward.
        /// </summary>
        public void MovePrevious()
        {
            // Mirror of MoveNext: month view moves back by weeks*7 days, week view by 7.
            int days = 0;
            if (this.view == ScheduleView.MonthView)
            {
                days = this.weeks * 7;
                this.Date = this.currentDate.AddDays((double)(-days));
                return;
            }
            if (this.view == ScheduleView.WeekView)
            {
                days = 7;
                this.Date = this.currentDate.AddDays((double)(-days));
                return;
            }
            if (this.View == ScheduleView.DayView)
            {
                // Day view drops the last date and adds the day before the first. Example: 10, 11,
                // 12 lose 12 and gain 9. The step is refused when that day is before MinDate.
                // Where the new date lands in the list is up to the collection's Add.
                if (this.dates.Count > 0)
                {
                    DateTime previous = this.dates[0].AddDays(-1.0);
                    if (previous < this.MinDate)
                    {
                        return;
                    }
                    this.dates._remove(this.dates.Count - 1);
                    this.dates.Add(previous);
                    return;
                }
            }
            else
            {
                this.Date = this.currentDate.AddDays(-7.0);
            }
        }

        /// <summary>
        /// Values outside 1 to 6 are ignored without an error. Setting the same value does nothing.
        /// Any accepted change marks the dates for rebuilding through InvalidateDates.
        /// </summary>
        [DefaultValue(5), Description("Indicates the number of weeks displayed by the Schedule on month view."), Category("Dates/Times"), Localizable(true)]
        public int Weeks {
            get { return this.weeks; }
            set {
                if (this.weeks != value) {
                    if (value > 6 || value < 1) {
                        return;
                    }
                    if (value > 0) {
                        this.weeks = value;
                    }
                    else {
                        this.weeks = 1;
                    }
                    this.InvalidateDates();
                }
            }
        }

        /// <summary>
        /// Outside day view, the week's last day is six days after its first, found by
        /// GetFirstDayOfWeek with the same week-start rules. Day view returns the date unchanged.
        /// </summary>
        private DateTime GetLastDayOfWeek(DateTime dateTime)
        {
            if (this.view != ScheduleView.DayView)
            {
                return this.GetFirstDayOfWeek(dateTime).AddDays(6);
            }
            return dateTime;
        }

        /// <summary>
        /// Returns the start of the week that holds dateTime, keeping its time of day. In day view
        /// it only clamps to minDate. daysBack is how many days to step back. Example: day index 5 and
        /// start index 2 gives 3 days back; day index 1 and start index 2 gives 7 - (2 - 1) = 6
        /// days back; equal indexes give 0.
        /// </summary>
        private DateTime GetFirstDayOfWeek(DateTime dateTime)
        {
            if (this.view != ScheduleView.DayView)
            {
                int firstDay = 0;
                // Day numbers here run from 1 (Sunday) to 7 (Saturday), as firstDay = 2 for Monday below.
                int day_of_week = (int)dateTime.DayOfWeek + 1;
                // When weekends are compressed, or in week view, a week set to start on Sunday is
                // forced to start on Monday. The effective start is stored in
                // actualFirstDayOfWeek. Saturday and Sunday then end the week side by side, which
                // the week layout needs to stack Sunday under Saturday.
                if ((this.compressWeekEnds || this.view == ScheduleView.WeekView) && this.view != ScheduleView.DayView && this.firstDayOfWeek == ScheduleDayOfWeek.Sunday)
                {
                    this.actualFirstDayOfWeek = ScheduleDayOfWeek.Monday;
                    firstDay = 2;
                }
                else
                {
                    // GetDay's result is shifted by one, like day_of_week, so that both use the
                    // same 1 to 7 numbering.
                    firstDay = this.GetDay(this.firstDayOfWeek) + 1;
                }
                int daysBack = 7;
                if (day_of_week > firstDay)
                {
                    daysBack = day_of_week - firstDay;
                }
                else if (day_of_week == firstDay)
                {
                    daysBack = 0;
                }
                else
                {
                    daysBack = 7 - (firstDay - day_of_week);
                }
                return dateTime.Subtract(new TimeSpan(daysBack, 0, 0, 0));
            }
            // Day view keeps the date as it is, except that a date before minDate's day is raised
            // to minDate itself, with minDate's time of day.
            if (dateTime.Date < this.minDate.Date)
            {
                return this.minDate;
            }
            return dateTime;
        }

        /// <summary>
        /// Rebuilds the shown dates: 7 days, or weeks*7 in month view, counted from the start of
        /// currentDate's week. During initialization the date is only stored as pending. When the
        /// range would pass maxDate's week or begin before minDate's week, the Date setter is
        /// called with a shifted date instead of filling the list.
        /// </summary>
        private void UpdateDates()
        {
            if (this.initializing)
            {
                this.SetPendingDate(this.currentDate);
                return;
            }
            int dayCount = 7;
            // The old range is read before the list is cleared, so the check at the end can
            // compare the new range with the one shown before.
            DateRange dateRange = this.DateRange;
            this.dates._clear();
            if (this.view == ScheduleView.MonthView)
            {
                dayCount = this.weeks * 7;
            }
            // currentDate itself is moved to its week start, so later navigation by AddDays stays
            // aligned to whole weeks.
            this.currentDate = this.GetFirstDayOfWeek(this.currentDate);
            DateTime dateTime = this.currentDate;
            // Example, month view with 5 weeks: 35 days are needed. When day 35 would fall after
            // the last day of maxDate's week, the date moves back a week. Here the list stays
            // cleared, and the Date setter receives the earlier date.
            if (this.currentDate.AddDays((dayCount - 1)) > this.GetLastDayOfWeek(this.maxDate))
            {
                this.Date = this.currentDate.AddDays(-7);
            }
            else
            {
                if (this.currentDate < this.GetFirstDayOfWeek(this.minDate))
                {
                    this.Date = this.GetFirstDayOfWeek(this.minDate);
                    return;
                }
                // Days are added one by one from the week start, keeping the time of day of
                // currentDate.
                for (int i = 0; i < dayCount; i++)
                {
                    this.Dates.Add(dateTime);
                    dateTime = dateTime.AddDays(1.0);
                }
                DateRange dateRange2 = this.DateRange;
                this.SynchronizeDateRange();
                // DatesChanged is raised, and the date and layout caches are marked dirty, only
                // when the start or the end of the range moved. A rebuild to the same range stays
                // silent.
                if (dateRange2.End != dateRange.End || dateRange2.Start != dateRange.Start)
                {
                    this.OnDatesChanged(EventArgs.Empty);
                    this.datesDirty = true;
                    this.layoutDirty = true;
                }
            }
        }

        /// <summary>
        /// Recursive binary search over dateItems, which must be sorted by date in ascending order.
        /// Dates must match exactly, time of day included. An empty range (low &gt; high) returns
        /// null. Example with 5 items looking for the 4th: index 2 is earlier, so it searches 3 to
        /// 4, index 3 matches.
        /// </summary>
        private DayColumn FindDateItem(DateTime dateTime, int low, int high)
        {
            if (low > high)
            {
                return null;
            }
            int index = (high + low) / 2;
            DayColumn appointmentCalendarItem = this.dateItems[index];
            int comparison = appointmentCalendarItem.GetDate().CompareTo(dateTime);
            if (comparison == 0)
            {
                return appointmentCalendarItem;
            }
            if (comparison > 0)
            {
                return this.FindDateItem(dateTime, low, index - 1);
            }
            return this.FindDateItem(dateTime, index + 1, high);
        }

        /// <summary>
        /// Sets the back color of a date, preserving any previous style.
        /// </summary>
        public void SetDateBackColor(DateTime date, Color backColor)
        {
            // Dates are looked up by day only (date.Date). With an empty collection the upper
            // bound is -1 and the search returns null at once. A new item gets a blank style with
            // only BackColor set and is inserted into the sorted collection. InvalidateDates then
            // lays the dates out again, while an existing item only needs a repaint.
            DayColumn appointmentCalendarItem = this.FindDateItem(date.Date, 0, this.dateItems.Count - 1);
            if (appointmentCalendarItem == null)
            {
                appointmentCalendarItem = new DayColumn(date.Date);
                appointmentCalendarItem.SetFormatStyle(new ScheduleFormatStyle(this, PredefinedStyle.None));
                appointmentCalendarItem.GetFormatStyle().BackColor = backColor;
                this.dateItems._Insert(appointmentCalendarItem, 0, this.dateItems.Count - 1, this.dateItems.Count);
                this.InvalidateDates();
                return;
            }
            // An existing item keeps its style and only BackColor changes, so a ForeColor set
            // earlier by SetDateForeColor is kept.
            if (appointmentCalendarItem.GetFormatStyle() == null)
            {
                appointmentCalendarItem.SetFormatStyle(new ScheduleFormatStyle(this, PredefinedStyle.None));
            }
            appointmentCalendarItem.GetFormatStyle().BackColor = backColor;
            base.Invalidate();
            return;
        }

        /// <summary>
        /// Sets the fore color of a date, preserving any previous style.
        /// </summary>
        public void SetDateForeColor(DateTime date, Color foreColor)
        {
            // Same flow as SetDateBackColor but sets ForeColor. A back color set earlier on the
            // same date is kept, because the existing style object is changed rather than
            // replaced.
            DayColumn appointmentCalendarItem = this.FindDateItem(date.Date, 0, this.dateItems.Count - 1);
            if (appointmentCalendarItem == null)
            {
                appointmentCalendarItem = new DayColumn(date.Date);
                appointmentCalendarItem.SetFormatStyle(new ScheduleFormatStyle(this, PredefinedStyle.None));
                appointmentCalendarItem.GetFormatStyle().ForeColor = foreColor;
                this.dateItems._Insert(appointmentCalendarItem, 0, this.dateItems.Count - 1, this.dateItems.Count);
                this.InvalidateDates();
                return;
            }
            if (appointmentCalendarItem.GetFormatStyle() == null)
            {
                appointmentCalendarItem.SetFormatStyle(new ScheduleFormatStyle(this, PredefinedStyle.None));
            }
            appointmentCalendarItem.GetFormatStyle().ForeColor = foreColor;
            base.Invalidate();
            return;
        }

        /// <summary>
        /// Sets a format style for the given date.
        /// </summary>
        public void SetDateFormatStyle(DateTime date, ScheduleFormatStyle style)
        {
            // The style's owner is set to this control before use, so style must not be null.
            // Unlike the color setters, this replaces the date's whole style, discarding colors
            // set earlier.
            DayColumn appointmentCalendarItem = this.FindDateItem(date.Date, 0, this.dateItems.Count - 1);
            style.owner = this;
            if (appointmentCalendarItem == null)
            {
                appointmentCalendarItem = new DayColumn(date.Date);
                appointmentCalendarItem.SetFormatStyle(style);
                this.dateItems._Insert(appointmentCalendarItem, 0, this.dateItems.Count - 1, this.dateItems.Count);
                this.InvalidateDates();
                return;
            }
            appointmentCalendarItem.SetFormatStyle(style);
            base.Invalidate();
            return;
        }

        /// <summary>
        /// Two passes. The first sets full day names until a name is as wide as, or wider than, its
        /// caption; then it stops and every caption is rewritten with abbreviated names. Captions
        /// set in the first pass before that point are overwritten too, so all captions use the
        /// same form. With compressed weekends the Saturday caption names both weekend days, joined
        /// by " / ".
        /// </summary>
        private void SetDayCaptionNames(Graphics graphics)
        {
            DateTimeFormatInfo currentInfo = DateTimeFormatInfo.CurrentInfo;
            bool fullNamesFit = true;
            foreach (DayHeader current in this.dayCaptions)
            {
                string text;
                if (this.compressWeekEnds && current.GetDayOfWeek() == DayOfWeek.Saturday)
                {
                    text = currentInfo.GetDayName(current.GetDayOfWeek()) + " / " + currentInfo.GetDayName(DayOfWeek.Sunday);
                }
                else
                {
                    text = currentInfo.GetDayName(current.GetDayOfWeek());
                }
                SizeF sizeF = graphics.MeasureString(text, this.MonthFont, 0);
                int width = (int)sizeF.Width;
                if (width >= current.Bounds.Width)
                {
                    fullNamesFit = false;
                    break;
                }
                current.SetText(text);
            }
            if (!fullNamesFit)
            {
                foreach (DayHeader current2 in this.dayCaptions)
                {
                    string text;
                    if (this.compressWeekEnds && current2.GetDayOfWeek() == DayOfWeek.Saturday)
                    {
                        text = currentInfo.GetAbbreviatedDayName(current2.GetDayOfWeek()) + " / " + currentInfo.GetAbbreviatedDayName(DayOfWeek.Sunday);
                    }
                    else
                    {
                        text = currentInfo.GetAbbreviatedDayName(current2.GetDayOfWeek());
                    }
                    current2.SetText(text);
                }
            }
        }

        /// <summary>
        /// One DayHeader is appended per layout item, using the top captionHeight pixels of the
        /// item's bounds. dayCaptions is not cleared here, so callers start with a new collection,
        /// as LayoutWeekView does. Text priority: a set dateCaptionFormat wins, formatted with the
        /// application culture. Otherwise, if any long date did not fit, every caption switches to
        /// the short date; otherwise all keep the long date.
        /// </summary>
        private void CreateDateCaptions(Graphics graphics)
        {
            bool longDatesFit = true;
            ScheduleFormatStyle scheduleFormatStyle = new ScheduleFormatStyle(this.headersFormatStyle);
            foreach (DayColumn appointmentCalendarItem in this.layoutItems)
            {
                DateTime dateTime = appointmentCalendarItem.GetDate();
                string text = dateTime.ToLongDateString();
                Rectangle rect = appointmentCalendarItem.Bounds;
                rect.Height = this.captionHeight;
                // A caption that would run past the client's right edge is narrowed by one pixel.
                if (rect.Right > this.GetClientRight())
                {
                    rect.Width--;
                }
                DayHeader dayCaptionHeader = new DayHeader(rect, text);
                dayCaptionHeader.SetDate(appointmentCalendarItem.GetDate());
                // Width is measured with the headers style font, so the fit check uses the same
                // font the captions are drawn with in non-month views.
                SizeF sizeF = graphics.MeasureString(text, this.GetViewFont(scheduleFormatStyle), 0);
                int width = (int)sizeF.Width;
                if (width >= dayCaptionHeader.Bounds.Width)
                {
                    longDatesFit = false;
                }
                this.dayCaptions.Add(dayCaptionHeader);
            }
            if (this.dateCaptionFormat != "")
            {
                foreach (DayHeader current2 in this.dayCaptions)
                {
                    DateTime dateTime = current2.GetDate();
                    dateTime = dateTime.Date;
                    string text = dateTime.ToString(this.dateCaptionFormat, Application.CurrentCulture);
                    current2.SetText(text);
                }
            }
            else
            {
                if (!longDatesFit)
                {
                    foreach (DayHeader current3 in this.dayCaptions)
                    {
                        DateTime dateTime = current3.GetDate();
                        dateTime = dateTime.Date;
                        string text = dateTime.ToShortDateString();
                        current3.SetText(text);
                    }
                }
            }
            scheduleFormatStyle.DisposeResources();
        }

        /// <summary>
        /// The base font depends on the view: DayFont, WeekFont, or MonthFont for any other view. A
        /// style, when given, may replace it through GetFont. With null the base font is returned
        /// as it is.
        /// </summary>
        internal Font GetViewFont(ScheduleFormatStyle scheduleFormatStyle)
        {
            if (this.view == ScheduleView.DayView)
            {
                if (scheduleFormatStyle != null)
                {
                    return scheduleFormatStyle.GetFont(this.DayFont);
                }
                return this.DayFont;
            }
            else
            {
                if (this.view == ScheduleView.WeekView)
                {
                    if (scheduleFormatStyle != null)
                    {
                        return scheduleFormatStyle.GetFont(this.WeekFont);
                    }
                    return this.WeekFont;
                }
                else
                {
                    if (scheduleFormatStyle != null)
                    {
                        return scheduleFormatStyle.GetFont(this.MonthFont);
                    }
                    return this.MonthFont;
                }
            }
        }

        /// <summary>
        /// Week view is laid out as two columns of three rows. Saturday and Sunday share one row
        /// cell, each taking half of it. Sunday gets the odd pixel (halfRowRemainder). Example: client height
        /// 300, not grouped, gives rows of 100, weekend halves of 50 and 50, and heightRemainder = 0 + 1 = 1.
        /// </summary>
        private void LayoutWeekView(Graphics graphics) {
            bool disposeGraphics = false;
            // A suppressed layout skips exactly one pass: the flag is cleared and the method
            // returns before creating any graphics. layoutPending is left as it was.
            if (base.IsLayoutSuppressed()) {
                base.SetLayoutSuppressed(false);
                return;
            }
            // A Graphics object is created only when the caller passes none, and only one created
            // here is disposed at the end.
            if (graphics == null) {
                graphics = base.CreateGraphics();
                disposeGraphics = true;
            }
            // The dates are rebuilt before the cells are sized, so the loop below walks the
            // current week.
            this.UpdateDates();
            this.PrepareLayout();
            int captionHeight = this.captionHeight;
            this.ConfigureScrollBar(0, 104, 1, this.scrollPageSize);
            base.SetLayoutValid(true);
            int rowHeight = 0;
            int top = base.ClientRectangle.Top;
            // With owner captions a captionHeight strip is kept at the top, and the three rows
            // share the rest. Example: height 320 with caption 20 gives rows of 100 starting at y
            // = 20.
            if (!this.IsGroupedByOwner() || !this.showOwnerCaptions) {
                rowHeight = base.ClientRectangle.Height / 3;
            }
            else {
                rowHeight = (base.ClientRectangle.Height - captionHeight) / 3;
                top += captionHeight;
            }
            int firstRowTop = top;
            int columnWidth = base.ClientRectangle.Width / 2;
            int widthRemainder = base.ClientRectangle.Width % 2;
            int heightRemainder = base.ClientRectangle.Height % 3;
            widthRemainder++;
            heightRemainder++;
            this.layoutItems._Clear();
            Rectangle bounds = Rectangle.Empty;
            int halfRowHeight = rowHeight / 2;
            int halfRowRemainder = rowHeight % 2;
            DayColumn appointmentCalendarItem;
            int finishedColumns = 1;

            int left = base.ClientRectangle.Left;
            // dayCaptions gets a new collection on every pass, because CreateDateCaptions only
            // appends.
            this.dayCaptions = new DayHeaderCollection();
            this.layoutBounds = base.ClientRectangle;
            // Each date reuses its existing DayColumn from dateItems when there is one, so styles
            // set through SetDateBackColor and the like move with it to the new bounds. Otherwise
            // a new column is created.
            foreach (DateTime current in this.dates) {
                // finishedColumns counts finished columns. Once one column is done, the next column's width
                // grows by widthRemainder, the width remainder plus one, and the counter resets.
                if (finishedColumns == 2) {
                    columnWidth += widthRemainder;
                    finishedColumns = 0;
                }
                // Example, height 300 starting Monday: Mon, Tue, Wed take tops 0, 100, 200. Wed's
                // bottom plus 100 passes 300, so Wed grows by heightRemainder and the next column
                // starts. Thu and Fri take 0 and 100, Sat takes 200 to 250, Sun takes 250 to 300
                // and grows by heightRemainder.
                int cellHeight = rowHeight;
                // Saturday takes the top half of the shared weekend cell. Sunday takes the lower
                // half plus halfRowRemainder. Example: rowHeight 101 gives Saturday 50 and Sunday
                // 51.
                if (current.DayOfWeek == DayOfWeek.Saturday) {
                    bounds = new Rectangle(left, top, columnWidth, halfRowHeight);
                    appointmentCalendarItem = this.FindDateItem(current, 0, this.dateItems.Count - 1);
                    if (appointmentCalendarItem == null) {
                        appointmentCalendarItem = new DayColumn(current, bounds);
                    }
                    else {
                        appointmentCalendarItem.Bounds = bounds;
                    }
                    cellHeight = halfRowHeight;
                }
                else {
                    if (current.DayOfWeek == DayOfWeek.Sunday) {
                        bounds = new Rectangle(left, top, columnWidth, halfRowHeight + halfRowRemainder);
                        appointmentCalendarItem = this.FindDateItem(current, 0, this.dateItems.Count - 1);
                        if (appointmentCalendarItem == null) {
                            appointmentCalendarItem = new DayColumn(current, bounds);
                        }
                        else {
                            appointmentCalendarItem.Bounds = bounds;
                        }
                        cellHeight = halfRowHeight + halfRowRemainder;
                    }
                    else {
                        bounds = new Rectangle(left, top, columnWidth, rowHeight);
                        appointmentCalendarItem = this.FindDateItem(current, 0, this.dateItems.Count - 1);
                        if (appointmentCalendarItem == null) {
                            appointmentCalendarItem = new DayColumn(current, bounds);
                        }
                        else {
                            appointmentCalendarItem.Bounds = bounds;
                        }
                    }
                }
                // When the next cell would pass the client bottom, this cell takes the extra
                // height heightRemainder and layout returns to the top of the next column. Saturday is
                // excluded so that Sunday still stacks under it in the same column.
                if (bounds.Bottom + cellHeight > this.GetClientBottom()) {
                    { Rectangle cb = appointmentCalendarItem.Bounds; cb.Height += heightRemainder; appointmentCalendarItem.Bounds = cb; }
                    if (current.DayOfWeek != DayOfWeek.Saturday) {
                        left += columnWidth;
                        top = firstRowTop;
                        finishedColumns++;
                    }
                }
                else {
                    // Otherwise the next cell starts directly under this one in the same column.
                    top += cellHeight;
                }
                // Dates outside minDate..maxDate stay laid out but are flagged out of range.
                // OnMouseDown ignores presses on those cells.
                if (current < this.minDate || current > this.maxDate) {
                    appointmentCalendarItem.SetInRange(false);
                }
                else {
                    appointmentCalendarItem.SetInRange(true);
                }
                // The current owner is given to each column only when grouping by owner; otherwise
                // each column keeps the owner it already had.
                if (this.IsGroupedByOwner()) {
                    appointmentCalendarItem.SetOwner(this.CurrentOwner);
                }
                this.dateItems.Add(appointmentCalendarItem);
            }
            // Captions and appointments are laid out only after every cell has its final bounds,
            // because both read those bounds.
            this.CreateDateCaptions(graphics);
            this.LayoutAppointments();
            if (disposeGraphics) {
                graphics.Dispose();
                graphics = null;
            }
            // layoutPending is cleared only after a full pass, not on the suppressed early return.
            this.layoutPending = false;
        }

        /// <summary>
        /// Working hours cover the one day starting at dateTime. The owner's WorkingHourSchema is
        /// used when an owner is given, otherwise the default ranges from GetHourRanges(dateRange).
        /// </summary>
        private ScheduleHourRangeCollection GetWorkingHourRanges(DateTime dateTime, ScheduleAppointmentOwner owner)
        {
            ScheduleHourRangeCollection result = null;
            DateRange dateRange = new DateRange(dateTime, dateTime.AddDays(1.0));
            if (owner != null)
            {
                result = WorkingHourSchema.GetHourRanges(dateRange, owner.WorkingHourSchema);
            }
            else
            {
                result = WorkingHourSchema.GetHourRanges(dateRange);
            }
            return result;
        }

        /// <summary>
        /// Linear search for the item whose date equals dateTime exactly, including time of day,
        /// and whose owner compares equal with ==. When none matches, an empty collection owned by
        /// this control is returned, so callers never get null.
        /// </summary>
        private ScheduleHourRangeCollection FindHourRanges(ArrayList items, DateTime dateTime, ScheduleAppointmentOwner owner)
        {
            foreach (DayColumn appointmentCalendarItem in items)
            {
                if (appointmentCalendarItem.GetDate() == dateTime && appointmentCalendarItem.GetOwner() == owner)
                {
                    return appointmentCalendarItem.GetHourRanges();
                }
            }
            return new ScheduleHourRangeCollection(this);
        }

        /// <summary>
        /// Does nothing until the control is created. The graphics argument is not passed on; each
        /// layout creates its own. Any view other than day or month is laid out as week view.
        /// </summary>
        internal void UpdateLayout(Graphics graphics)
        {
            if (!base.Created)
            {
                return;
            }
            if (this.view == ScheduleView.DayView)
            {
                this.LayoutDayView(null);
                return;
            }
            if (this.view == ScheduleView.MonthView)
            {
                this.LayoutMonthView(null);
                return;
            }
            this.LayoutWeekView(null);
            return;
        }

        /// <summary>
        /// Builds an appointment from the bound list row at index. This happens only when a
        /// start-time property is bound; otherwise nothing is added. null and DBNull fall back to
        /// DateTime.MinValue and empty strings. Bound start and end values must be DateTime, and
        /// text values string, or the casts throw.
        /// </summary>
        private void AddAppointmentFromSource(int index) {
            ScheduleAppointment scheduleAppointment = null;
            if (this.startTimeProperty != null) {
                object startValue;
                object endValue;
                object textValue;
                object descriptionValue;
                object ownerValue = null;
                DateTime startTime = DateTime.MinValue;
                DateTime endTime = DateTime.MinValue;
                string text = "";
                startValue = this.startTimeProperty.GetValue(this.currencyManager.List[index]);
                string description = "";
                if (startValue != null && startValue != DBNull.Value) {
                    startTime = (DateTime)startValue;
                }
                if (this.endTimeProperty != null) {
                    endValue = this.endTimeProperty.GetValue(this.currencyManager.List[index]);
                    if (endValue != null && endValue != DBNull.Value) {
                        endTime = (DateTime)endValue;
                    }
                }
                if (this.textProperty != null) {
                    textValue = this.textProperty.GetValue(this.currencyManager.List[index]);
                    if (textValue != null && textValue != DBNull.Value) {
                        text = (string)textValue;
                    }
                }
                if (this.descriptionProperty != null) {
                    descriptionValue = this.descriptionProperty.GetValue(this.currencyManager.List[index]);
                    if (descriptionValue != null && descriptionValue != DBNull.Value) {
                        description = (string)descriptionValue;
                    }
                }
                if (this.ownerProperty != null) {
                    ownerValue = this.ownerProperty.GetValue(this.currencyManager.List[index]);
                }
                // A missing end time (MinValue) uses the start-only constructor, so the
                // appointment's length comes from that constructor, not from the row.
                if (endTime != DateTime.MinValue) {
                    scheduleAppointment = new ScheduleAppointment(startTime, endTime, text);
                }
                else {
                    scheduleAppointment = new ScheduleAppointment(startTime, text);
                }
                // A DBNull owner is skipped. With no owner property bound, ownerValue stays null
                // and is assigned as null.
                if (ownerValue != DBNull.Value) {
                    scheduleAppointment.Owner = ownerValue;
                }
                scheduleAppointment.Description = description;
                // Recurrence and settings are read only when the column holds a non-empty string.
                // A recurrence string that throws while applied leaves the appointment with no
                // recurrence pattern. A settings string that throws is ignored, and the
                // appointment keeps its defaults.
                if (this.recurrenceInfoProperty != null) {
                    object recurrenceValue = this.recurrenceInfoProperty.GetValue(this.currencyManager.List[index]);
                    if (recurrenceValue != null && recurrenceValue.GetType() == typeof(string)) {
                        string recurrenceInfo = (string)recurrenceValue;
                        if (recurrenceInfo.Length > 0) {
                            try {
                                scheduleAppointment.RecurrencePatternInfo = recurrenceInfo;
                            }
                            catch {
                                scheduleAppointment.RecurrencePattern = null;
                            }
                        }
                    }
                }
                if (this.settingsProperty != null) {
                    object settingsValue = this.settingsProperty.GetValue(this.currencyManager.List[index]);
                    if (settingsValue != null && settingsValue.GetType() == typeof(string)) {
                        string settingsInfo = (string)settingsValue;
                        if (settingsInfo.Length > 0) {
                            try {
                                scheduleAppointment.SettingsInfo = (string)settingsValue;
                            }
                            catch {
                            }
                        }
                    }
                }
            }
            if (scheduleAppointment != null) {
                // dataRow and schedule are set only for the duration of the Insert or Add call,
                // and cleared afterwards. addAction records that this addition came from a data
                // source notification.
                scheduleAppointment.dataRow = this.currencyManager.List[index];
                scheduleAppointment.schedule = this;
                this.addAction = AddAction.DataSourceNotification;
                // Indexes before the last position of allAppointments are inserted at the same
                // index, others are appended. Both paths mark the layout dirty.
                if (index < this.allAppointments.Count - 1) {
                    this.layoutDirty = true;
                    this.appointments.Insert(index, scheduleAppointment);
                }
                else {
                    this.layoutDirty = true;
                    this.appointments.Add(scheduleAppointment);
                }
                scheduleAppointment.dataRow = null;
                scheduleAppointment.schedule = null;
            }
        }

        /// <summary>
        /// Reloads only when a currency manager exists and holds at least one row. An empty or
        /// unbound source leaves the current appointments untouched.
        /// </summary>
        private void ReloadFromDataSource()
        {
            if (this.currencyManager != null && this.currencyManager.Count > 0)
            {
                this.ReloadAppointments();
            }
        }

        /// <summary>
        /// Skipped while data source updates are suppressed or when no currency manager is bound.
        /// handleListRemove is held false while the row is removed and set back to true afterwards,
        /// whether the removal succeeds or throws. Exceptions from the removal are swallowed.
        /// </summary>
        private void RemoveFromDataSource(ScheduleAppointment appointment) {
            if (!this.suppressDataSourceUpdates && this.currencyManager != null) {
                this.handleListRemove = false;
                try {
                    object row;
                    if (appointment.dataRow != null) {
                        row = appointment.dataRow;
                    }
                    else {
                        // The row comes from dataRow when set, otherwise from the list at
                        // dataRowIndex. RemoveAt always uses dataRowIndex, so that index must
                        // point at the appointment's row.
                        row = this.currencyManager.List[appointment.dataRowIndex];
                    }
                    // Rows that implement IEditableObject are wrapped in BeginEdit and EndEdit
                    // around the removal.
                    if (row is IEditableObject) {
                        ((IEditableObject)row).BeginEdit();
                    }
                    this.currencyManager.RemoveAt(appointment.dataRowIndex);
                    if (row is IEditableObject) {
                        ((IEditableObject)row).EndEdit();
                    }
                }
                catch {
                    this.handleListRemove = true;
                }
                // The index is reset to -1 in every case, so the appointment no longer refers to
                // any list position.
                appointment.dataRowIndex = -1;
                this.handleListRemove = true;
            }
        }

        /// <summary>
        /// Indicates which options the user has when dragging appointments.
        /// </summary>
        [DefaultValue(AllowAppointmentDrag.All), Editor(typeof(FlagsEnumEditor), typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(FlagsEnumConverter)), Category("Behavior"), Description("Indicates which options the user has when dragging appointments.")]
        public AllowAppointmentDrag AllowAppointmentDrag {
            get {
                return this.allowAppointmentDrag;
            }
            set {
                // Setting the same value does nothing. A new value is pushed to every body bar,
                // and also to the all-day header bars in day view, so bars already laid out follow
                // it at once.
                if (this.allowAppointmentDrag != value) {
                    this.allowAppointmentDrag = value;
                    foreach (AppointmentRenderer bar in this.appointmentBars) {
                        bar.AllowDrag = value;
                    }
                    if (this.view == ScheduleView.DayView) {
                        foreach (AppointmentRenderer bar in this.headerAppointmentBars) {
                            bar.AllowDrag = value;
                        }
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Indicates whether edits are allowed
        /// </summary>
        [Category("Behavior"), DefaultValue(true), Description("Indicates whether edits are allowed")]
        public bool AllowEdit {
            get {
                return this.allowEdit;
            }
            set {
                // Same propagation as AllowAppointmentDrag: body bars always, header bars only in
                // day view, nothing when the value is unchanged.
                if (this.allowEdit != value) {
                    this.allowEdit = value;
                    foreach (AppointmentRenderer bar in this.appointmentBars) {
                        bar.AllowEdit = value;
                    }
                    if (this.view == ScheduleView.DayView) {
                        foreach (AppointmentRenderer bar in this.headerAppointmentBars) {
                            bar.AllowEdit = value;
                        }
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Determines whether the user can resize day columns when in day or work week view.
        /// </summary>
        [DefaultValue(true), Description("Determines whether the user can resize day columns when in day or work week view.")]
        public bool AllowDayResize {
            get {
                return this.allowDayResize;
            }
            // The setter only stores the flag; it does not touch the current layout.
            set {
                this.allowDayResize = value;
            }
        }

        /// <summary>
        /// Writes a new appointment into the bound list. While updates are suppressed, only
        /// recurrence exceptions get through. Nothing happens without a table, or when the
        /// appointment already has a DataRow. The GetNewObject event may supply the row; if it
        /// gives none (or is skipped by skipGetNewObject), the currency manager's AddNew creates
        /// one.
        /// </summary>
        internal void AddToDataSource(ScheduleAppointment appointment)
        {
            if (this.suppressDataSourceUpdates)
            {
                if (appointment.recurrenceState != RecurrenceState.Exception)
                {
                    return;
                }
            }
            if (this.GetTable() != null)
            {
                if (appointment.DataRow == null)
                {
                    // handleListAdd is lowered before the row is created. It is set back to true
                    // in the handler-supplied path below.
                    this.handleListAdd = false;
                    object row = null;
                    bool suppliedByHandler = false;
                    if (!this.skipGetNewObject)
                    {
                        GetNewObjectEventArgs getNewObjectEventArgs = new GetNewObjectEventArgs();
                        this.OnGetNewObject(getNewObjectEventArgs);
                        row = getNewObjectEventArgs.NewObject;
                    }
                    if (row == null)
                    {
                        try
                        {
                            this.currencyManager.AddNew();
                            row = this.currencyManager.Current;
                        }
                        catch (Exception ex)
                        {
                            this.appointments.Detach(appointment);
                            this.allAppointments.Detach(appointment);
                            throw ex;
                        }
                    }
                    else
                    {
                        suppliedByHandler = true;
                    }
                    if (this.startTimeProperty != null)
                    {
                        appointment.dataRow = row;
                        // A recurrence exception with no row index takes the list's last index,
                        // where the row just added is expected to be.
                        if (appointment.dataRowIndex < 0 && appointment.recurrenceState == RecurrenceState.Exception)
                        {
                            appointment.dataRowIndex = this.currencyManager.List.Count - 1;
                        }
                        // Start and end are written without a read-only check. Text, description,
                        // owner, recurrence and settings are written only to writable properties,
                        // and the owner only when it is not null.
                        this.startTimeProperty.SetValue(row, appointment.StartTime);
                        if (this.endTimeProperty != null)
                        {
                            this.endTimeProperty.SetValue(row, appointment.EndTime);
                        }
                        if (this.textProperty != null && !this.textProperty.IsReadOnly)
                        {
                            this.textProperty.SetValue(row, appointment.Text);
                        }
                        if (this.descriptionProperty != null && !this.descriptionProperty.IsReadOnly)
                        {
                            this.descriptionProperty.SetValue(row, appointment.Description);
                        }

                        if (this.ownerProperty != null && !this.ownerProperty.IsReadOnly)
                        {
                            object owner = appointment.Owner;
                            if (owner != null)
                            {
                                this.ownerProperty.SetValue(row, owner);
                            }
                        }
                        if (this.recurrenceInfoProperty != null && !this.recurrenceInfoProperty.IsReadOnly)
                        {
                            this.recurrenceInfoProperty.SetValue(row, appointment.RecurrencePatternInfo);
                        }
                        if (this.settingsProperty != null && !this.settingsProperty.IsReadOnly)
                        {
                            this.settingsProperty.SetValue(row, appointment.SettingsInfo);
                        }
                        // Extra values stored on the appointment are copied into the row for every
                        // unbound field marked IncludeInCopy, through its DataMember. They are
                        // then removed from the appointment, so the row holds them from now on.
                        if (appointment.HasValues)
                        {
                            foreach (ScheduleField current in this.Fields)
                            {
                                if (!this.IsBoundField(current) && current.IncludeInCopy)
                                {
                                    this.SetDataMemberValue(row, current.DataMember, appointment.GetValue(current));
                                }
                            }
                            appointment.RemoveValues();
                        }
                        appointment.SetBound(true);
                        appointment.schedule = this;
                    }
                    // A row from the GetNewObject handler is not yet in the list. It is appended
                    // while binding is suspended, between ObjectDirty and ObjectDirtyEnd. A row
                    // from AddNew is already in the list and needs no append.
                    if (suppliedByHandler)
                    {
                        IList list = this.currencyManager.List;
                        this.ObjectDirty();
                        this.currencyManager.SuspendBinding();
                        list.Add(row);
                        this.currencyManager.ResumeBinding();
                        this.ObjectDirtyEnd();
                        this.handleListAdd = true;
                        return;
                    }
                    return;
                }
            }
        }

        /// <summary>
        /// Writes the appointment's recurrence string back to its row. The row is found from
        /// dataRow or from dataRowIndex. handleListChange is lowered for the write and set back to
        /// true at the end, even when no currency manager is bound.
        /// </summary>
        internal void UpdateRecurrenceInDataSource(ScheduleAppointment appointment) {
            if (this.currencyManager != null) {
                this.handleListChange = false;
                object row;
                if (appointment.dataRow != null) {
                    row = appointment.dataRow;
                }
                else {
                    row = this.currencyManager.List[appointment.dataRowIndex];
                }
                // BeginEdit, EndEdit and EndCurrentEdit are used only when the appointment is not
                // in its own edit. Otherwise the edit stays open, to be completed along with the
                // appointment's own edit.
                if (!appointment.IsEditing && row is IEditableObject) {
                    ((IEditableObject)row).BeginEdit();
                }
                if (this.recurrenceInfoProperty != null && !this.recurrenceInfoProperty.IsReadOnly) {
                    this.recurrenceInfoProperty.SetValue(row, appointment.RecurrencePatternInfo);
                }
                if (!appointment.IsEditing && row is IEditableObject) {
                    ((IEditableObject)row).EndEdit();
                }
                // With a filter set, the appointment's schedule is set to this control when it has
                // none, so the filter can evaluate it. An appointment that no longer passes, and
                // is still shown, is detached with removingByFilter raised and keeps this control
                // as its schedule. Otherwise its schedule is set to null.
                if (this.FilterConditionApplied != null) {
                    if (appointment.Schedule == null) {
                        appointment.schedule = this;
                    }
                    if (!this.FilterConditionApplied.Execute(appointment) && this.appointments.Contains(appointment)) {
                        appointment.removingByFilter = true;
                        this.appointments.Detach(appointment);
                        appointment.schedule = this;
                        appointment.removingByFilter = false;
                    }
                    else {
                        appointment.schedule = null;
                    }
                }
                if (!appointment.IsEditing) {
                    this.currencyManager.EndCurrentEdit();
                }
            }
            this.handleListChange = true;
        }

        /// <summary>
        /// Same sequence as UpdateRecurrenceInDataSource, but writes SettingsInfo to the settings
        /// property. The editing check, the filter re-check and the handleListChange handling work
        /// the same way.
        /// </summary>
        internal void UpdateSettingsInDataSource(ScheduleAppointment appointment) {
            if (this.currencyManager != null) {
                this.handleListChange = false;
                object row;
                if (appointment.dataRow != null) {
                    row = appointment.dataRow;
                }
                else {
                    row = this.currencyManager.List[appointment.dataRowIndex];
                }
                if (!appointment.IsEditing && row is IEditableObject) {
                    ((IEditableObject)row).BeginEdit();
                }
                if (this.settingsProperty != null && !this.settingsProperty.IsReadOnly) {
                    this.settingsProperty.SetValue(row, appointment.SettingsInfo);
                }
                if (!appointment.IsEditing && row is IEditableObject) {
                    ((IEditableObject)row).EndEdit();
                }
                if (this.FilterConditionApplied != null) {
                    if (appointment.Schedule == null) {
                        appointment.schedule = this;
                    }
                    if (!this.FilterConditionApplied.Execute(appointment) && this.appointments.Contains(appointment)) {
                        appointment.removingByFilter = true;
                        this.appointments.Detach(appointment);
                        appointment.schedule = this;
                        appointment.removingByFilter = false;
                    }
                    else {
                        appointment.schedule = null;
                    }
                }
                if (!appointment.IsEditing) {
                    this.currencyManager.EndCurrentEdit();
                }
            }
            this.handleListChange = true;
        }
    }
}
