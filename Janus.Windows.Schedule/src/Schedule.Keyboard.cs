/*
 * Handles keyboard navigation, focus, drag feedback and a few display properties for the schedule
 * control. OnKeyDown turns Delete into deleting the selected appointments and turns arrow keys
 * into a TimeSpan delta chosen per view. MoveDuringEditing checks that delta against the day and
 * hour band in the single-day view and against minDate..maxDate, then updates selectionStart and
 * caretDate, starts appointment editing on the new range and lets HandleMenu adjust the scroll
 * bars. Stepping between appointments starts at SelectNextAppRow and passes through
 * SelectNextAppointmentRow and GetAppointmentAfter, falling back to SelectNextAppointment when a
 * column's list runs out. These methods share dayAppointments, which each column visit replaces,
 * along with pressedRenderer, selectedAppointments, currentAppointment and CurrentOwner, so the
 * order of calls decides which list and owner later steps see.
 */
using System;
using System.Drawing;
using System.Collections;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;
using Janus.Windows.Schedule.Design;


namespace Janus.Windows.Schedule
{
    /// <summary>
    /// A control that provides a user interface for appointment scheduling and time management that can be optonally bound to a data source that can contain appointment information.
    /// </summary>
    public partial class Schedule : ScrollableBase, Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport, ISupportInitialize, Janus.Windows.Common.IJanusControl, Janus.Windows.Common.IJanusFieldOwner, Janus.Windows.Common.ITextBoxOwner
    {
        /// <summary>
        /// Guards a change to one appointment field. A caller gets either true or an
        /// InvalidOperationException, so the exception is the only refusal signal callers can act
        /// on.
        /// </summary>
        internal bool CanChangeAppointment(AppointmentChange change)
        {
            // The loading check comes before the binding checks, so while appointments are being
            // loaded even a bound field can be changed without the exception.
            if (this.IsLoadingAppointments())
                return true;

            // If a field's member is set and dataBinding is true, the change throws instead of returning
            // false, so this method never returns false. Change kinds not listed are always
            // allowed.
            switch (change)
            {
                case AppointmentChange.EndTime:
                    if (this.endTimeProperty != null && this.dataBinding)
                    {
                        throw new InvalidOperationException(ScheduleStrings.CdmAppointmentBoundToDataSource);
                    }
                    else
                        return true;
                case AppointmentChange.StartTime:
                    if (this.startTimeProperty != null && this.dataBinding)
                    {
                        throw new InvalidOperationException(ScheduleStrings.CdmAppointmentBoundToDataSource);
                    }
                    else
                        return true;
                case AppointmentChange.Owner:
                    if (this.ownerProperty != null && this.dataBinding)
                    {
                        throw new InvalidOperationException(ScheduleStrings.CdmAppointmentBoundToDataSource);
                    }
                    else
                        return true;
                case AppointmentChange.Text:
                    if (this.textProperty != null && this.dataBinding)
                    {
                        throw new InvalidOperationException(ScheduleStrings.CdmAppointmentBoundToDataSource);
                    }
                    else
                        return true;
                case AppointmentChange.RecurrencePattern:
                    if (this.recurrenceInfoProperty != null && this.dataBinding)
                    {
                        throw new InvalidOperationException(ScheduleStrings.CdmAppointmentBoundToDataSource);
                    }
                    else
                        return true;
                case AppointmentChange.Description:
                    if (this.descriptionProperty != null && this.dataBinding)
                    {
                        throw new InvalidOperationException(ScheduleStrings.CdmAppointmentBoundToDataSource);
                    }
                    else
                        return true;
            }
            return true;
        }



        /// <summary>
        /// Searches all of owners, not only the visible ones. A match is either the same reference
        /// as Value or Value.Equals(value), so a null value matches an owner whose Value is null.
        /// With duplicate values the first owner in list order wins, and null is returned when
        /// nothing matches.
        /// </summary>
        internal ScheduleAppointmentOwner GetOwner(object value)
        {
            foreach (ScheduleAppointmentOwner owner in owners)
                if (owner.Value == value || owner.Value != null && owner.Value.Equals(value))
                    return owner;
            return null;
        }

        /// <summary>
        /// Searches only visibleOwners and leaves equality to IsValueEqual. The navigation code
        /// uses it to map an appointment's Owner to the owner that becomes CurrentOwner, so an
        /// owner that is not visible yields null.
        /// </summary>
        private ScheduleAppointmentOwner GetOwnerInternal(object value)
        {
            foreach (ScheduleAppointmentOwner owner in visibleOwners)
                if (owner.IsValueEqual(value))
                    return owner;
            return null;
        }

        /// <summary>
        /// Picks the cursor while a drag gives feedback. mouseCaptured is checked before
        /// dragStarted, so a captured mouse shows VSplit while the pointer is over the control and
        /// default cursors elsewhere. During a drag with a dragType other than None, the cursor is
        /// SizeNS in the single-day view and SizeWE in every other view. A drag with dragType None
        /// keeps the default cursors.
        /// </summary>
        protected override void OnGiveFeedback(GiveFeedbackEventArgs e)
        {
            base.OnGiveFeedback (e);

            if(mouseCaptured)
            {
                // Cursor.Position is in screen coordinates, so it is converted with PointToClient
                // before the Bounds test.
                bool onSchedule=Bounds.Contains(PointToClient(Cursor.Position));

                if(onSchedule)
                {
                    e.UseDefaultCursors = false;
                    this.SetDefaultCursor(Cursors.VSplit);
                }
                else
                {
                    e.UseDefaultCursors = true;
                }
                                
            }
            else
            if (dragStarted)
            {
                if(dragType != DragType.None)
                {
                    e.UseDefaultCursors = false;

                    if(view == ScheduleView.SingleDay)
                    {
                        this.SetDefaultCursor(Cursors.SizeNS);
                    }
                    else
                    {
                        this.SetDefaultCursor(Cursors.SizeWE);
                    }
                }
                else
                {
                    e.UseDefaultCursors = true;
                }
            }
        }


        /// <summary>
        /// The color of the grid lines.
        /// </summary>
        [Description("The color of the grid lines")]
        public Color GridLineColor
        {
            get
            {
                // An empty gridColor means no colour was set, and a default is derived: a fixed colour
                // for an Office2003 grid in the single-day view, otherwise ControlDark.
                if (this.gridColor.IsEmpty)
                {
                    if(GetAreaStyle(ScheduleArea.GridLine) == Janus.Windows.Schedule.VisualStyle.Office2003 &&
                        this.view == ScheduleView.SingleDay)
                        return Color.FromArgb(246, 219, 162);
                    
                    return SystemColors.ControlDark;
                    
                }
                return this.gridColor;
            }
            set
            {
                // Invalidate runs only on a real change, so assigning the current colour again
                // does not repaint.
                if (this.gridColor != value)
                {
                    this.gridColor = value;
                    this.Invalidate();
                }
            }
        }
        /// <summary>
        /// Indicates whether GridLineColor differs from its default color.
        /// </summary>
        public bool ShouldSerializeGridLineColor()
        {
            // Serialization follows the stored field rather than the getter, so a derived default
            // colour is not written out as a set value.
            return (!gridColor.IsEmpty);
        }
        /// <summary>
        /// Reset GridLineColor value to default color.
        /// </summary>
        public void ResetGridLineColor()
        {
            // Assigning Color.Empty sends the getter back to its derived default and repaints if a
            // colour had been set.
            GridLineColor = Color.Empty;
        }
        /// <summary>
        /// Indicating  whether the appointment's start and end time will be shown when the appoitment is not fully displayed by the control.
        /// </summary>
        [DefaultValue(TimeHintOnAppointments.Automatic)]
        [Description("Indicating whether the appointment's start and end time will be shown when the appointment is not fully displayed by the control.")]
        public TimeHintOnAppointments ShowTimeHintOnAppointments
        {
            get
            {
                return this.timeHintOnAppointments;
            }
            set
            {
                // As with GridLineColor, a repaint happens only when the value actually changes.
                if(this.timeHintOnAppointments != value)
                {
                    this.timeHintOnAppointments= value;
                    this.Invalidate();
                }
            }
        }
        /// <summary>
        /// draggedAppointment must be non-null here, because its startTime is read before the list
        /// is looked at.
        /// </summary>
        private bool FirstRecurrencePatternVisible(ArrayList appointments)
        {
            // Returns true only when draggedAppointment.startDate equals dragStartTime and at least one listed day is
            // missing from dates. An empty list gives false, and every item must be a DateTime or the
            // cast throws.
            if (this.draggedAppointment.startTime == this.dragStartTime)
                foreach (DateTime day in appointments)
                    if (!this.dates.Contains(day))
                        return true;
            return false;
        }


        protected override void OnGotFocus(EventArgs e)
        {
            // focusNotified stops repeated focus notifications from re-running the base handler and
            // repainting.
            if (!this.focusNotified)
            {
                base.OnGotFocus(e);
                Invalidate();
                this.focusNotified = true;
            }
        }

        protected override void OnLostFocus(EventArgs e)
        {
            // Focus moving to a child control does not count as a loss. focusNotified stays set, so
            // regaining focus from the child does not repaint again.
            if (!this.ContainsFocus)
            {
                base.OnLostFocus(e);
                Invalidate();
                this.focusNotified = false;
            }
        }

        /// <summary>
        /// Sets a drop effect only for a drag with dragType None; any other drag type leaves the
        /// effect from the base handler. Copy needs copyAppointmentWhileDragging and ModifierKeys
        /// equal to Control alone, so Control+Shift gives Move.
        /// </summary>
        protected override void OnDragOver(DragEventArgs e)
        {
            base.OnDragOver (e);

            if (this.dragStarted && this.dragType == DragType.None)
            {
                if (this.copyAppointmentWhileDragging && ModifierKeys == Keys.Control)
                {
                    e.Effect = DragDropEffects.Copy;
                }
                else
                {
                    e.Effect = DragDropEffects.Move;
                }
            }
        }

        /// <summary>
        /// Time scale rows are recalculated only in the single-day view, and before
        /// RecalculateLayout, so the layout pass runs after the rows are rebuilt. RecalculateLayout
        /// runs in every view.
        /// </summary>
        protected override void OnFontChanged(EventArgs e)
        {
            base.OnFontChanged(e);

            if (this.view == ScheduleView.SingleDay)
                this.CalculateTimeScaleRows();

            this.RecalculateLayout();
        }

        /// <summary>
        /// Determines if the specified key is a regular input key or a special key that requires preprocessing.
        /// </summary>
        /// <param name="keyData"></param>
        /// <returns>true if the specified key is a regular input key; otherwise, false.</returns>
        protected override bool IsInputKey(Keys keyData)
        {
            if (keyData == Keys.Down || keyData == Keys.Up ||
                keyData == Keys.Left || keyData == Keys.Right)
            {
                // While dialogKeysMode is set, arrow keys are not input keys and are left to dialog key
                // processing instead of reaching OnKeyDown.
                return (!this.dialogKeysMode);
            }
            else
                return base.IsInputKey (keyData);
        }

        /// <summary>
        /// Letters and digits are claimed as input characters, so WinForms passes them to the
        /// control's key handling instead of treating them as dialog mnemonics.
        /// </summary>
        protected override bool IsInputChar(char charCode)
        {
            if (char.IsLetterOrDigit(charCode))
                return true;
            return base.IsInputChar (charCode);
        }



        /// <summary>
        /// Applies a key's delta to selectionStart and rebuilds the selection from it. In the
        /// single-day view the new range is one minuteInterval step long, and in other views it is
        /// one whole day. A rejected move returns early and leaves selectionStart, caretDate, the
        /// editing range and the scroll bars as they were.
        /// </summary>
        private void MoveDuringEditing(TimeSpan delta, Keys keyData)
        {
            // A zero delta comes from keys with no move, or from a border date equal to caretDate. It
            // leaves everything untouched.
            if (delta != TimeSpan.Zero)
            {
                DateTime start;
                DateTime end;
                if (this.view == ScheduleView.SingleDay)
                {
                    DateTime now;
                    // Up and Down move within the day. Left and Right, whose delta is a whole day
                    // in the single-day view, move across dates instead.
                    if (keyData == Keys.Up || keyData == Keys.Down)
                    {
                        now = this.selectionStart.Date;
                        // day keeps the original date so that the moved time can be tested for
                        // crossing midnight. For example, 00:00 minus 30 minutes falls on the
                        // previous date and is dropped.
                        DateTime day = now;
                        now = this.selectionStart.Add(delta);
                        // Up and Down never cross midnight or leave the DayStartHour to DayEndHour
                        // band. For example, with minuteInterval 30 and DayStartHour 8, pressing Up at 08:00
                        // gives 07:30; 7.5 is below 8, so nothing moves.
                        if (day == now.Date)
                        {
                            start = this.selectionStart.Add(delta);
                            end = start.AddMinutes(this.minuteInterval);
                            // DayStartHour is inclusive and DayEndHour exclusive. With DayEndHour
                            // 17, a Down that lands at exactly 17:00 is refused, while 16:30 is
                            // accepted.
                            if (start.TimeOfDay.TotalHours >= this.DayEndHour || start.TimeOfDay.TotalHours < this.DayStartHour)
                            {
                                return;
                            }
                        }
                        else
                        {
                            return;
                        }
                    }
                    else
                    {
                        // Whole-day moves keep the time of day, and the span stays one
                        // minuteInterval step.
                        start = this.selectionStart.Add(delta);
                        end = start.AddMinutes(this.minuteInterval);

                        if (keyData == Keys.Left)
                        {
                            // Moving Left into a date outside dates steps the view back. In WorkWeek
                            // the selection is then rebuilt on the last date of dates, with the same
                            // time of day and the same length.
                            if (!this.dates.Contains(end.Date))
                            {
                                this.MovePrevious();
                                //we need to remake the following computations
                                if (this.View == ScheduleView.WorkWeek)
                                {
                                    // dates[Count - 1] throws on an empty list. The empty catch
                                    // then keeps the start and end computed above.
                                    try
                                    {
                                        // At this point end minus start is the minuteInterval
                                        // span, so the rebuilt selection keeps the same length.
                                        TimeSpan newStartDelta = end.Subtract(start);
                                        now = this.dates[this.dates.Count - 1].Date;
                                        start = now.Add(start.TimeOfDay);
                                        end = start.Add(newStartDelta);
                                    }
                                    catch
                                    {
                                    }
                                }
                            }
                        }
                        else
                            if (!this.dates.Contains(start.Date))
                            {
                                this.MoveNext();
                                //we need to remake the following computations
                                if (this.View == ScheduleView.WorkWeek)
                                {
                                    TimeSpan newStartDelta = end.Subtract(start);
                                    // After MoveNext, the start is placed on currentDate's date
                                    // with the same time of day.
                                    now = this.currentDate.Date;
                                    start = now.Add(start.TimeOfDay);
                                    end = start.Add(newStartDelta);
                                }
                            }
                    }
                }
                else
                {
                    // In views other than single-day, the whole day at the moved date is selected.
                    // For example, Down in the month view adds 7 days and selects that day from
                    // 00:00 to 00:00 of the next day.
                    start = this.selectionStart.Add(delta);
                    end = start.AddDays(1);               
                }

                // Moves that would leave the minDate to maxDate range are dropped, and the selection stays
                // as it was.
                if (start < this.minDate)
                {
                    return;
                }
                // The upper bound compares end's date, not end itself, with maxDate.
                if (end.Date > this.maxDate)
                {
                    return;
                }

                // caretDate must hold the new start before HandleMenu runs, because HandleMenu compares
                // it with DateRange to decide whether to scroll.
                this.selectionStart = start;
                this.caretDate = start;

                // HandleMenu is called after InitializeAppointmentEditing. In the single-day view
                // it reads selectionRange to choose the vertical scroll step.
                this.InitializeAppointmentEditing(new DateRange(start, end));
                this.HandleMenu(keyData);

                Invalidate();
            }
        }

        /// <summary>
        /// Scrolls after a keyboard move. Outside the single-day view it scrolls one row when
        /// caretDate has left DateRange. In the single-day view it moves the vertical scroll by at
        /// most one position, based on selectionRange. When firstColumn is above 1, it then
        /// rebuilds the horizontal scroll position from the column index of the selected day.
        /// </summary>
        private void HandleMenu(Keys keyData)
        {
            #region Normal selection
            if (this.view != ScheduleView.SingleDay)
            {
                switch (keyData)
                {
                    case Keys.Left:
                    case Keys.Up:
                    case Keys.Shift | Keys.Left:
                    case Keys.Shift | Keys.Up:
                        // Left and Up share this test with their Shift forms. A caret date before
                        // the first shown date scrolls one row back.
                        if (this.caretDate.Date < this.DateRange.Start.Date)
                        {
                            this.EnsureVisible(firstVisibleRow - 1);
                            // The scroll bar is set from firstVisibleRow after EnsureVisible, so
                            // the bar matches the row that EnsureVisible leaves first.
                            this.verticalScroll.Value = this.firstVisibleRow;
                        }
                        break;
                    case Keys.Right:
                    case Keys.Down:
                    case Keys.Shift | Keys.Right:
                    case Keys.Shift | Keys.Down:
                        // The forward test compares the full caretDate, time included, with
                        // DateRange.End.
                        if (this.caretDate > this.DateRange.End)
                        {
                            this.EnsureVisible(firstVisibleRow + 1);
                            this.verticalScroll.Value = this.firstVisibleRow;
                        }
                        break;
                }
            }
            #endregion // #region Normal selection
            #region Day view
            else
            {
                // The threshold is DayStartTime plus one minuteInterval-minute step per vertical scroll position. For
                // example, DayStartTime 08:00, position 4 and minuteInterval 30 give 10:00, and a selection ending
                // after that scrolls down one row.
                TimeSpan extendedStartTOD = this.DayStartTime.Add(new TimeSpan(0, this.verticalScroll.Value * this.minuteInterval, 0));
                if (this.selectionRange.End.TimeOfDay > extendedStartTOD)
                {
                    this.verticalScroll.Value = this.verticalScroll.Value + 1;
                }
                else if (this.selectionRange.End.TimeOfDay == TimeSpan.Zero)
                {
                    if (this.selectionRange.End > this.selectionRange.Start)
                    {
                        this.verticalScroll.Value = this.verticalScroll.Value + 1;
                    }
                }
                else
                {
                    // Otherwise, a start earlier than DayStartTime scrolls up one position.
                    if (this.selectionRange.Start.TimeOfDay < this.DayStartTime)
                    {
                        this.verticalScroll.Value = this.verticalScroll.Value - 1;
                    }
                }

                if (this.firstColumn > 1)
                {
                    int offsetIndex = 1;

                    // In grouping mode the day index is scaled by visibleOwners.Count. Otherwise
                    // one horizontal position is counted per day.
                    if (IsGroupingOrganizerMode())
                        offsetIndex = 1 * visibleOwners.Count;

                    int dayColumnWithAppointment = 0;
                    bool found = false;
                    // dayColumnWithAppointment ends as the position in dates of
                    // selectionRange.Start's date. If that date is not shown, found stays false
                    // and the horizontal scroll is left alone.
                    foreach (DateTime day in dates)
                    {
                        if (day.Date == selectionRange.Start.Date)
                        {
                            found = true;
                            break;
                        }
                        else
                            ++dayColumnWithAppointment;
                    }
                    if (found)
                    {
                        int offset = this.horizontalScroll.Value;
                        // A zero offset is used as it is. A positive offset is reduced within the
                        // owner group, or cut by one when there are no visible owners.
                        if (offset > 0)
                        {
                            if (visibleOwners.Count > 0)
                            {
                                // This reduces the offset to its remainder modulo visibleOwners.Count. For
                                // example, in grouping mode with 3 owners, offset 4 and day index
                                // 2, the coordinate is 3 * 2 + 1 = 7.
                                while (offset >= visibleOwners.Count)
                                    offset -= visibleOwners.Count;

                            }
                            else
                                --offset;
                        }

                        this.horizontalScroll.Value = offsetIndex * dayColumnWithAppointment + offset;
                    }
                }


            }
            #endregion // #region Day view
        }
        /// <summary>
        /// Finds the date the caret moves to in the week view. It reads the date at the left or
        /// right edge of the client area, at the top of the caret's column. If that date differs
        /// from the caret's date, it is returned directly, so a caret three days after the
        /// left-edge date gets a delta of -3 days. Otherwise the caret is already at that edge, so
        /// the view scrolls one row, Update(null) is called before the re-read, and the date at the
        /// opposite edge is taken.
        /// </summary>
        private DateTime GetBorderDate(bool isLeft, DayColumn scale)
        {
            DateTime dt;
            if (isLeft)
            {
                dt = this.GetDateAt (this.ClientRectangle.Left + 1, scale.PartitionRectangle.Top);
                if (dt != this.caretDate.Date)
                    return dt;

                this.EnsureVisible(firstVisibleRow - 1);
                this.verticalScroll.Value = this.firstVisibleRow;
                this.Update(null);

                dt = this.GetDateAt (this.GetViewRight() - 1, scale.PartitionRectangle.Top);
                // When the re-read date is not earlier than caretDate's date, caretDate itself is returned. The
                // caller then gets a zero delta and nothing moves.
                if (dt < this.caretDate.Date)
                    return dt;
                else
                    return this.caretDate;
            }
            else
            {
                dt = this.GetDateAt (this.GetViewRight() - 1, scale.PartitionRectangle.Top);
                if (dt != this.caretDate.Date)
                    return dt;

                this.EnsureVisible(firstVisibleRow + 1);
                this.verticalScroll.Value = this.firstVisibleRow;
                this.Update(null);

                dt = this.GetDateAt (this.ClientRectangle.Left + 1, scale.PartitionRectangle.Top);

                // Mirrors the left case: a date that is not later than the caret's date hands back
                // caretDate and yields a zero delta.
                if (dt > this.caretDate.Date)
                    return dt;
                else
                    return this.caretDate;
            }
        }


        /// <summary>
        /// Acts only when the base handler left e.Handled false. Delete removes the selected
        /// appointments. Arrow keys, when a selection exists and no editing is in progress, become
        /// a delta for MoveDuringEditing. A single-day column step or a week-view caret without a
        /// column returns before that.
        /// </summary>
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown (e);
            if (e.Handled)
                return;
            
            // Delete needs allowDelete set and editing clear.
            if (e.KeyData == Keys.Delete && this.allowDelete && !this.editing)
            {
                for (int appointmentIndex = 0; appointmentIndex < this.selectedAppointments.Count; appointmentIndex++)
                {
                    ScheduleAppointment selectedAppointment = this.selectedAppointments[appointmentIndex];
                    selectedAppointment.Delete();
                    // Delete can remove the appointment from selectedAppointments. The index is then stepped back
                    // so the item that slides into this slot is not skipped, and whatever remains
                    // is cleared after the loop.
                    if (!this.selectedAppointments.Contains(selectedAppointment))
                    {
                        appointmentIndex--;
                    }
                }
                // Clear runs after the loop because Delete may leave appointments in the list. The
                // method then returns without moving the selection.
                this.selectedAppointments.Clear();
                Invalidate();
                return;
            }

            //ignore keys when activeDateTime has not been set. i.e. no appointment has been selected by the user
            if (this.selectionStart != DateTime.MinValue && !this.editing)
            {
                TimeSpan delta = TimeSpan.Zero;
                switch (e.KeyData)
                {
                    case Keys.Left:
                        // In the week view, Left takes its delta from GetBorderDate. A caret date
                        // with no day column makes the key do nothing.
                        if (this.view == ScheduleView.WeekView)
                        {
                            DayColumn scale = this.GetDayColumn(this.caretDate.Date);
                            if (scale != null)
                            {
                                DateTime newEndDate = this.GetBorderDate(true, scale);
                                delta = newEndDate.Date - this.caretDate.Date;
                            }
                            else
                                return;
                        }
                        else
                        {
                            if (this.view == ScheduleView.SingleDay)
                            {
                                DayColumn dayColumn;

                                // In grouping mode the column lookup also uses CurrentOwner.
                                if (this.IsGroupingOrganizerMode())
                                    dayColumn = this.GetDayColumnEx(this.caretDate.Date, this.CurrentOwner);
                                else
                                    dayColumn = this.GetDayColumn(this.caretDate.Date);

                                // GetIndex() is used as the position in dayColumns. On the first
                                // column the code falls through to the one-day delta below, so
                                // MoveDuringEditing moves to the previous date instead.
                                if (dayColumn != null &&  dayColumn.GetIndex() > 0)
                                {
                                    int dayPartitionIndex = dayColumn.GetIndex() - 1;
                                    DayColumn targetColumn = this.dayColumns[dayPartitionIndex];
                                    if (targetColumn != null)
                                    {
                                        if (this.IsGroupingOrganizerMode())
                                            this.CurrentOwner = targetColumn.GetOwner();

                                        // In the single-day view, Left first steps one column back
                                        // within dayColumns. It keeps the time of day and a minuteInterval-minute
                                        // span, and in grouping mode the column's owner becomes
                                        // CurrentOwner.
                                        this.selectionStart = targetColumn.GetDate().Add(this.selectionStart.TimeOfDay);
                                        // caretDate follows selectionStart so that the next key
                                        // press starts from the new column.
                                        this.caretDate = this.selectionStart;
                                        this.InitializeAppointmentEditing(new DateRange(this.selectionStart, this.selectionStart.AddMinutes(this.minuteInterval)));
                                        this.Invalidate();

                                        // A column left of the first scrolled position becomes the
                                        // first one shown. For example, at scroll value 3,
                                        // stepping to column 2 sets the value to 2.
                                        if (this.horizontalScroll.Value > dayPartitionIndex)
                                            this.horizontalScroll.Value = dayPartitionIndex;

                                        return;
                                    }
                                }
                            }
                            delta = new TimeSpan(-1, 0, 0, 0);
                        }
                        break;
                    case Keys.Right:
                        if (this.view == ScheduleView.WeekView)
                        {
                            DayColumn scale = this.GetDayColumn(this.caretDate.Date);
                            if (scale != null)
                            {
                                DateTime newStartDate = this.GetBorderDate(false, scale);
                                delta = newStartDate.Date - this.caretDate.Date;
                            }
                            else
                                return;
                        }
                        else
                        {
                            if (this.view == ScheduleView.SingleDay)
                            {
                                DayColumn dayColumn;

                                if (this.IsGroupingOrganizerMode())
                                    dayColumn = this.GetDayColumnEx(this.caretDate.Date, this.CurrentOwner);
                                else
                                    dayColumn = this.GetDayColumn(this.caretDate.Date);

                                // On the last column the step falls through to the +1 day delta
                                // below.
                                if (dayColumn != null &&  dayColumn.GetIndex() < this.dayColumns.Count - 1)
                                {
                                    int newScaleIndex = dayColumn.GetIndex() + 1;
                                    DayColumn targetColumn = this.dayColumns[newScaleIndex];
                                    if (targetColumn != null)
                                    {
                                        if (this.IsGroupingOrganizerMode())
                                            this.CurrentOwner = targetColumn.GetOwner();

                                        this.selectionStart = targetColumn.GetDate().Add(this.selectionStart.TimeOfDay);
                                        this.caretDate = this.selectionStart;
                                        this.InitializeAppointmentEditing(new DateRange(this.selectionStart, this.selectionStart.AddMinutes(this.minuteInterval)));
                                        this.Invalidate();

                                        // For example, with horizontalScroll.Value 0 and
                                        // DayColumns 3, columns 0 to 2 need no scroll. Stepping to
                                        // column 3 gives 0 + 3 - 1 = 2, which is below 3, so the
                                        // value becomes 3 - 3 + 1 = 1.
                                        if (this.horizontalScroll.Value + this.DayColumns - 1 < newScaleIndex)
                                            this.horizontalScroll.Value = newScaleIndex - this.DayColumns + 1;

                                        return;
                                    }
                                }
                            }
                            delta = new TimeSpan(1, 0, 0, 0);
                        }
                        break;
                    case Keys.Up:
                        // Up and Down step a week in the month view, a day in the week view, and
                        // minuteInterval minutes in the other views.
                        if (this.view == ScheduleView.MonthView)
                        {
                            delta = new TimeSpan(-7, 0, 0, 0);
                        }
                        else if (this.view == ScheduleView.WeekView)
                        {
                            delta = new TimeSpan(-1, 0, 0, 0);
                        }
                        else
                        {
                            // This covers the single-day view, where MoveDuringEditing keeps the
                            // move within one date and the hour band.
                            delta = new TimeSpan(0, -this.minuteInterval, 0);
                        }
                        break;
                    case Keys.Down:
                        if (this.view == ScheduleView.MonthView)
                        {
                            delta = new TimeSpan(7, 0, 0, 0);
                        }
                        else if (this.view == ScheduleView.WeekView)
                        {
                            delta = new TimeSpan(1, 0, 0, 0);
                        }
                        else
                        {
                            delta = new TimeSpan(0, this.minuteInterval, 0);
                        }
                        break;
                }
                // Keys not listed, including Shift combinations, leave delta at zero, so
                // MoveDuringEditing does nothing.
                this.MoveDuringEditing(delta, e.KeyData);
            }
        }



        /// <summary>
        /// Keeps the selection inside minDate..maxDate and inside the shown dates. If
        /// selectionStart's date is not shown, the selection is rebuilt from the first shown day.
        /// Otherwise only the selection ends that fall outside dates are trimmed.
        /// </summary>
        private void EnsureSelectionDateRange()
        {
            // The selection is clamped into minDate..maxDate before it is clipped to the shown days.
            if (this.selectionRange.Start < this.minDate)
            {
                // SelectedDays.End is kept as the upper end, so only the start moves up to
                // minDate.
                this.SetSelectionDateRange(this.minDate, this.SelectedDays.End);
            }
            if (this.selectionRange.End.Date > this.maxDate)
            {
                this.SetSelectionDateRange(this.SelectedDays.Start, this.maxDate);
            }

            // Skipped when dates is empty or keyboardNavigating is set.
            if (this.dates.Count > 0 && !this.keyboardNavigating)
            {
                // If selectionStart's date is not shown, selectionStart moves to the first shown day, but never before
                // minDate. The single-day view keeps selectionStart's time of day and a minuteInterval-minute span.
                if (!this.dates.Contains(this.selectionStart.Date))
                {
                    if (this.view != ScheduleView.SingleDay)
                    {
                        // Starting from dates[0] when it lies before minDate would leave the
                        // selection out of range, so minDate's date is used instead.
                        if (this.dates[0] >= this.minDate)
                            this.selectionStart = this.dates[0];
                        else
                            this.selectionStart = this.minDate.Date;
                        
                        this.InitializeAppointmentEditing(new DateRange(this.selectionStart, this.selectionStart.AddDays(1)));
                    }
                    else
                    {
                        this.selectionStart = this.dates[0].Add(this.selectionStart.TimeOfDay);
                        this.InitializeAppointmentEditing(new DateRange(this.selectionStart, this.selectionStart.AddMinutes(this.minuteInterval)));
                    }
                    this.caretDate = this.selectionStart;
                }
                else
                {
                    DateTime start = this.selectionRange.Start;
                    DateTime end = this.SelectedDays.End;

                    // Only the ends that fall outside dates are replaced. An end already on a
                    // shown date is kept.
                    if (!this.dates.Contains(this.selectionRange.Start.Date))
                    {
                        start = this.dates[0];
                    }
                    if (!this.dates.Contains(this.selectionRange.End.Date))
                    {
                        // An end past the last shown date is cut to the day after it, so the range
                        // still covers that whole last day. If the last date is the 10th, end
                        // becomes the 11th at 00:00.
                        end = this.dates[this.dates.Count - 1].AddDays(1);
                    }

                    this.SetSelectionDateRange(start, end);
                }
            }
        }
        /// <summary>
        /// Finds the neighbour of an appointment in dayAppointments, in list order. With no
        /// appointment, a set appointmentsStartDate picks an item by time, and otherwise the first
        /// or last item is used. With an appointment, going backward returns the item before it, or
        /// null at the first item without jumping. Going forward returns the next item, or at the
        /// last item calls SelectNextAppointment and returns null.
        /// </summary>
        private ScheduleAppointment GetAppointmentAfter(ScheduleAppointment appointment, bool isAfter, DateTime appointmentsStartDate)
        {
            if (appointment == null)
            {
                if (appointmentsStartDate != DateTime.MinValue)
                {
                    if (isAfter)
                    {
                        foreach (ScheduleAppointment item in this.dayAppointments)
                        {
                            // Date and time of day are tested separately, so both must be at or
                            // after the start's, and the first such item in list order is
                            // returned.
                            if (item.StartTime.Date >= appointmentsStartDate.Date &&
                                item.StartTime.TimeOfDay >= appointmentsStartDate.TimeOfDay)
                                return item;
                        }
                    }
                    else
                    {
                        TimeSpan availableTime;
                        ScheduleAppointment foundAppointment = null;

                        // Each accepted item lowers availableTime to its own time, so later items
                        // must start no later than it. For example, with a start time of 12:00 and
                        // items at 09:00, 11:00 and 08:00 in that order, 09:00 is taken, 11:00 is
                        // passed over and 08:00 is returned.
                        availableTime = appointmentsStartDate.TimeOfDay;
                        foreach (ScheduleAppointment item in this.dayAppointments)
                        {
                            if (item.StartTime.Date >= appointmentsStartDate.Date)
                            {
                                if (item.StartTime.TimeOfDay <= availableTime)
                                {
                                    foundAppointment = item;
                                    availableTime = item.StartTime.TimeOfDay;
                                }
                            }
                        }

                        if (foundAppointment != null)
                        {
                            return foundAppointment;
                        }
                    }
                }

                // Falls back to the first or last item. Both callers check that dayAppointments is non-empty
                // first, since dayAppointments[0] would throw on an empty list.
                if (isAfter)
                    return (ScheduleAppointment)this.dayAppointments[0];
                else
                    return (ScheduleAppointment)this.dayAppointments[this.dayAppointments.Count - 1];
            }


            ScheduleAppointment previousAppointment = null;
            ScheduleAppointment currentAppointment = null;
            int index;

            // The scan keeps the item just before the match in previousAppointment, which is what
            // a backward step returns.
            for (index = 0; index < this.dayAppointments.Count; index++)
            {
                currentAppointment = (ScheduleAppointment)this.dayAppointments[index];

                if (appointment == currentAppointment)
                {
                    if (!isAfter)
                        return previousAppointment;


                    // index <= Count - 2 means a next item exists. For example, in a list of 3
                    // items, index 1 returns item 2, while index 2 hands off to
                    // SelectNextAppointment.
                    if (index <= this.dayAppointments.Count - 2)
                        return (ScheduleAppointment)this.dayAppointments[index + 1];
                    else
                    {
                        this.SelectNextAppointment(isAfter);
                        return null;
                    }

                }
                else
                {
                    previousAppointment = currentAppointment;
                }
            }

            // An appointment not found in dayAppointments triggers SelectNextAppointment only when a start date
            // was given.
            if (appointmentsStartDate != DateTime.MinValue)
            {
                this.SelectNextAppointment(isAfter);
            }

            return null;
        }
        /// <summary>
        /// Used when a step runs off the end of a column's list. It sets a minuteInterval-long
        /// selection at the found appointment's start, moves CurrentOwner in multi-owner mode,
        /// calls EnsureVisible and clears pressedRenderer. If no column yields an appointment, the
        /// selection is unchanged, but EnsureVisible and the pressedRenderer reset still run.
        /// </summary>
        private void SelectNextAppointment(bool isAfter)
        {
            DayColumn dayColumn = null;
            AppointmentRenderer nextAppointmentRectangle = null;
            DateTime start = DateTime.MinValue;

            // Forward scans columns from the first, backward from the last. Either way, the first
            // appointment of the first column that has one is selected, and forward reloads dayAppointments per
            // column only in the single-day view.
            if (isAfter)
            {
                for (int index = 0; index < this.dayColumns.Count; index++)
                {
                    dayColumn = this.dayColumns[index];

                    if (this.view == ScheduleView.SingleDay)
                    {
                        if (this.multiOwner)
                            this.dayAppointments = dayEntries[dayColumn.GetDate(), dayColumn.GetOwner()]._Apps;
                        else
                            this.dayAppointments = dayEntries[dayColumn.GetDate()]._Apps;
                    }

                    if (this.dayAppointments.Count > 0)
                        nextAppointmentRectangle = this.GetExactAppointmentRectangle((ScheduleAppointment)this.dayAppointments[0]);

                    // A null rectangle from GetExactAppointmentRectangle lets the scan go on to
                    // the next column.
                    if (nextAppointmentRectangle != null)
                    {
                        if (this.multiOwner)
                            this.CurrentOwner = this.GetOwnerInternal(nextAppointmentRectangle.Appointment.Owner);

                        // The selection starts no earlier than the column's date. For example, an
                        // appointment from 22:00 the day before, shown in this column, gives a
                        // selection at 00:00 lasting minuteInterval minutes.
                        start = dayColumn.GetDate();
                        if (nextAppointmentRectangle.Appointment.StartTime > start)
                            start = nextAppointmentRectangle.Appointment.StartTime;

                        this.SetSelectionDateRange(start, start.AddMinutes(this.minuteInterval));
                        break;
                    }
                }
            }
            else
            {
                for (int index = this.dayColumns.Count - 1; index >= 0; index--)
                {
                    dayColumn = this.dayColumns[index];

                    // The backward scan reloads dayAppointments for every column in every view, so
                    // after it the field holds the list of the column it stopped on.
                    if (this.multiOwner)
                        this.dayAppointments = dayEntries[dayColumn.GetDate(), dayColumn.GetOwner()]._Apps;
                    else
                        this.dayAppointments = dayEntries[dayColumn.GetDate()]._Apps;

                    if (this.dayAppointments.Count > 0)
                        nextAppointmentRectangle = this.GetExactAppointmentRectangle((ScheduleAppointment)this.dayAppointments[0]);

                    if (nextAppointmentRectangle != null)
                    {
                        if (this.multiOwner)
                            this.CurrentOwner = this.GetOwnerInternal(nextAppointmentRectangle.Appointment.Owner);

                        start = dayColumn.GetDate();
                        if (nextAppointmentRectangle.Appointment.StartTime > start)
                            start = nextAppointmentRectangle.Appointment.StartTime;

                        this.SetSelectionDateRange(start, start.AddMinutes(this.minuteInterval));
                        break;
                    }
                }
            }

            // EnsureVisible uses selectionRange.Start whether or not an appointment was found.
            if (this.IsGroupingOrganizerMode())
            {
                EnsureVisible(this.selectionRange.Start, this.CurrentOwner);
            }
            else
            {
                EnsureVisible(this.selectionRange.Start);
            }

            // With pressedRenderer cleared, the next SelectNextAppointmentRow starts from selectionRange.Start.
            this.pressedRenderer = null;

            this.Invalidate();
        }
        /// <summary>
        /// Moves to the next or previous appointment in the single-day view. It finds the day
        /// column for the starting time, asks GetAppointmentAfter for the neighbour in that
        /// column's list, and if there is none walks the neighbouring columns one at a time.
        /// Returns true when any list searched had appointments or the step was handed off, and
        /// false when every searched list was empty.
        /// </summary>
        private bool SelectNextAppointmentRow(bool isAfter)
        {
            bool isValid = false;
            ScheduleAppointment nextAppointment = null;
            DateTime appointmentsStartDayTime = this.selectionRange.Start;



            // With pressedRenderer set, the search continues from its appointment. Without an editing
            // appointment, the call reports success and moves nothing.
            if (this.pressedRenderer != null)
            {
                nextAppointment = this.pressedRenderer.Appointment;
                // The appointment's own start time replaces selectionRange.Start, so the column is
                // found from where that appointment begins.
                appointmentsStartDayTime = nextAppointment.StartTime;
                if (!this.HasEditingAppointment())
                    return true;
            }

            AppointmentRenderer nextAppointmentRectangle = null;
            DayColumn selectedDayColumn = null;

            if (this.IsGroupingOrganizerMode())
            {
                selectedDayColumn = this.GetDayColumnEx(appointmentsStartDayTime, this.selectedOwner);

                // A starting time outside the shown columns hands the search to
                // SelectNextAppointment and reports success.
                if (selectedDayColumn == null)
                {
                    this.SelectNextAppointment(isAfter);
                    return true;
                }

                // dayAppointments is replaced by this column's list, and the column loops below
                // replace it again. Whatever column was visited last stays in the field for later
                // steps.
                this.dayAppointments = dayEntries[selectedDayColumn.GetDate(), selectedDayColumn.GetOwner()]._Apps;

            }
            else
            {
                selectedDayColumn = this.GetDayColumn(appointmentsStartDayTime);

                if (selectedDayColumn == null)
                {
                    this.SelectNextAppointment(isAfter);
                    return true;
                }

                this.dayAppointments = dayEntries[selectedDayColumn.GetDate()]._Apps;

            }

            // startDayColumn tracks the column of the appointment finally chosen. EnsureVisible
            // uses it for appointments longer than a day.
            DayColumn startDayColumn = selectedDayColumn;

            if (this.dayAppointments.Count > 0)
            {
                // isValid becomes true as soon as the starting column has any appointment, even if
                // no neighbour turns out to be left.
                nextAppointmentRectangle = this.GetExactAppointmentRectangle(this.GetAppointmentAfter(nextAppointment, isAfter, appointmentsStartDayTime));
                isValid = true;
            }

            if (nextAppointmentRectangle == null)
            {
                if (isAfter)
                {
                    // The forward scan starts at the column after the starting one and takes each
                    // column's first appointment.
                    for (int columnIndex = selectedDayColumn.GetIndex() + 1; columnIndex < this.dayColumns.Count; columnIndex++)
                    {

                        startDayColumn = this.dayColumns[columnIndex];
                        if (this.multiOwner)
                            this.dayAppointments = dayEntries[startDayColumn.GetDate(), startDayColumn.GetOwner()]._Apps;
                        else
                            this.dayAppointments = dayEntries[startDayColumn.GetDate()]._Apps;


                        if (this.dayAppointments.Count > 0)
                        {
                            nextAppointmentRectangle = this.GetExactAppointmentRectangle((ScheduleAppointment)this.dayAppointments[0]);
                            isValid = true;
                        }

                        if (nextAppointmentRectangle != null)
                        {

                            // CurrentOwner changes only when the appointment comes from another
                            // column; a step within the starting column leaves it as it was.
                            if (this.multiOwner)
                                this.CurrentOwner = this.GetOwnerInternal(nextAppointmentRectangle.Appointment.Owner);

                            break;
                        }
                    }
                }
                else
                {
                    for (int columnIndex = selectedDayColumn.GetIndex() - 1; columnIndex >= 0; columnIndex--)
                    {

                        startDayColumn = this.dayColumns[columnIndex];
                        if (this.multiOwner)
                            this.dayAppointments = dayEntries[startDayColumn.GetDate(), startDayColumn.GetOwner()]._Apps;
                        else
                            this.dayAppointments = dayEntries[startDayColumn.GetDate()]._Apps;

                        if (this.dayAppointments.Count > 0)
                        {
                            // The backward scan takes each earlier column's last appointment, so a
                            // reverse walk goes through the lists from their ends.
                            nextAppointmentRectangle = this.GetExactAppointmentRectangle((ScheduleAppointment)this.dayAppointments[this.dayAppointments.Count - 1]);
                            isValid = true;
                        }

                        if (nextAppointmentRectangle != null)
                        {
                            if (this.multiOwner)
                                this.CurrentOwner = this.GetOwnerInternal(nextAppointmentRectangle.Appointment.Owner);

                            break;
                        }
                    }
                }
            }

            if (nextAppointmentRectangle != null)
            {
                // The old selection is removed before Selected is set on the new appointment.
                this.selectedAppointments.RemoveAllSilent();
                ScheduleAppointment newTaskRef = nextAppointmentRectangle.Appointment;
                this.currentAppointment = newTaskRef;
                newTaskRef.Selected = true;
                // An appointment longer than one day is brought into view through its column's
                // date and owner rather than through the appointment itself.
                if (newTaskRef.Duration.TotalDays > 1)
                {
                    EnsureVisible(startDayColumn.GetDate(), startDayColumn.GetOwner());
                }
                else
                {
                    EnsureVisible(newTaskRef);
                }

                // In the single-day view editing starts on the chosen appointment's text without
                // an allowEdit check.
                this.InitializeAppointmentEditing(nextAppointmentRectangle, newTaskRef.Text);

            }
            else
            {
                // With nothing found, pressedRenderer is cleared so the next search starts from
                // selectionRange.Start. The sound plays only when some list had appointments but
                // no neighbour remained.
                this.selectedAppointments.Clear();
                this.currentAppointment = null;
                this.pressedRenderer = null;
                if (isValid)
                    ScheduleUtility.PlayMessagingSound(this);
            }

            return isValid;
        }

        /// <summary>
        /// Steps through appointments: Tab moves forward, and any other key moves backward. The
        /// single-day view hands the step to SelectNextAppointmentRow, and other views step within
        /// the current dayAppointments. Returns true when an appointment was selected or the key
        /// was otherwise consumed, and false when there was nothing to move to.
        /// </summary>
        internal bool SelectNextAppRow(Keys keyData)
        {
            bool isValid = false;
            if (keyData == Keys.Tab)
                isValid = true;

            if (this.view == ScheduleView.SingleDay)
            {
                if (this.SelectNextAppointmentRow(isValid))
                    return true;
            }
            else
            {
                // Outside the single-day view, only the current dayAppointments is used, with no column scan. A
                // null appointment starts from its first or last item.
                if (this.dayAppointments != null && this.dayAppointments.Count > 0)
                {
                    ScheduleAppointment nextAppointment = null;
                    if (this.pressedRenderer != null)
                    {
                        nextAppointment = this.pressedRenderer.Appointment;
                        // Without an editing appointment the key is consumed and the selection
                        // stays put.
                        if (!this.HasEditingAppointment())
                            return true;
                    }

                    // DateTime.MinValue skips the time-based lookup in GetAppointmentAfter, so an
                    // appointment missing from the list triggers no column jump.
                    AppointmentRenderer nextAppointmentRectangle = this.GetExactAppointmentRectangle(this.GetAppointmentAfter(nextAppointment, isValid, DateTime.MinValue));


                    if (nextAppointmentRectangle != null)
                    {
                        this.selectedAppointments.RemoveAllSilent();
                        this.currentAppointment = nextAppointmentRectangle.Appointment;
                        nextAppointmentRectangle.Appointment.Selected = true;
                        // Here editing starts only when allowEdit is set, unlike the single-day
                        // path.
                        if (this.allowEdit)
                            this.InitializeAppointmentEditing(nextAppointmentRectangle, nextAppointmentRectangle.Appointment.Text);

                        // Only the start time is passed to EnsureVisible, whatever the
                        // appointment's length.
                        EnsureVisible(nextAppointmentRectangle.Appointment.StartTime);
                        return true;
                    }
                    else
                    {
                        this.selectedAppointments.Clear();
                        this.currentAppointment = null;
                        this.pressedRenderer = null;
                    }
                }
            }
            return false;
        }
    }
}
