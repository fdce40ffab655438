using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using Janus.Windows.Common.Layouts;
using System.Resources;
using System.Windows.Forms;
using Janus.Windows.Common;
using Janus.Windows.Schedule.Design;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// Represents a Schedule user control.
	/// </summary>
	public partial class Schedule : ScrollableBase, IFormatStyleOwner, IScheduleDropDownParent, IScheduleOwner, IJanusXmlLayoutsSupport, ISupportInitialize, IJanusControl, IJanusFieldOwner, IHourLayoutOwner, ITextBoxOwner
	{
		protected override bool ProcessDialogKey(Keys keyData)
		{
			if (dialogKeysMode)
			{
				if (ownerDropDown.ProcessListKey(keyData))
				{
					return true;
				}
			}
			else
			{
				if (keyData == Keys.F4 && GroupsByOwner() && showOwnersHeader && view != ScheduleView.DayView)
				{
					aH();
					return true;
				}
				int pageUpValue;
				if (keyData == Keys.PageUp)
				{
					if (view == ScheduleView.DayView)
					{
						verticalScroll.Value = verticalScroll.Value - verticalScroll.LargeChange;
					}
					else
					{
						pageUpValue = verticalScroll.Value - verticalScroll.LargeChange;
						// If pageUpValue equals firstVisibleRow, firstVisibleRow is moved by one before
						// SetVerticalScrollValue runs. verticalScroll.Value then receives firstVisibleRow,
						// not pageUpValue.
						if (pageUpValue == firstVisibleRow)
						{
							firstVisibleRow++;
						}
						SetVerticalScrollValue(pageUpValue);
						verticalScroll.Value = firstVisibleRow;
					}
					return true;
				}
				int pageDownValue;
				if (keyData == Keys.PageDown)
				{
					if (view == ScheduleView.DayView)
					{
						verticalScroll.Value = verticalScroll.Value + verticalScroll.LargeChange;
					}
					else
					{
						pageDownValue = verticalScroll.Value + verticalScroll.LargeChange;
						if (pageDownValue == firstVisibleRow)
						{
							firstVisibleRow--;
						}
						SetVerticalScrollValue(pageDownValue);
						verticalScroll.Value = firstVisibleRow;
					}
					return true;
				}
				DateTime endBaseDay;
				DateTime endTarget;
				DateTime homeBaseDay;
				DateTime homeTarget;
				DateTime dateTime;
				if (keyData == Keys.End)
				{
					dateTime = selectionRange.Start;
					endBaseDay = dateTime.Date;
					endTarget = DateTime.MinValue;
					if (view == ScheduleView.DayView)
					{
						// Selects the last slot before workingHourEnd. For example, if workingHourEnd is 17:00 and minuteInterval is
						// 30, the slot is 16:30–17:00.
						endTarget = endBaseDay.Add(workingHourEnd.Subtract(new TimeSpan(0, minuteInterval, 0)));
						SetSelectionRange(new DateRange(endTarget, endTarget.AddMinutes(minuteInterval)));
						EnsureVisible(endTarget);
					}
					else if (view == ScheduleView.WeekView)
					{
						dateTime = currentDate;
						endTarget = dateTime.Date.AddDays(6.0);
						SetSelectionRange(new DateRange(endTarget, endTarget.AddDays(1.0)));
					}
					else
					{
						dateTime = selectionRange.Start;
						endTarget = EndDay(dateTime.Date);
						SetSelectionRange(new DateRange(endTarget, endTarget.AddDays(1.0)));
					}
					// Anchor and caret move only when a date was found. MinValue means no date.
					if (endTarget > DateTime.MinValue)
					{
						caretDate = endTarget;
						selectionStart = endTarget;
						Invalidate();
					}
					return true;
				}
				if (keyData == Keys.Home)
				{
					dateTime = selectionRange.Start;
					homeBaseDay = dateTime.Date;
					homeTarget = DateTime.MinValue;
					if (view == ScheduleView.DayView)
					{
						homeTarget = homeBaseDay.Add(workingHourStart);
						SetSelectionRange(new DateRange(homeTarget, homeTarget.AddMinutes(minuteInterval)));
						EnsureVisible(homeTarget);
					}
					else if (view == ScheduleView.WeekView)
					{
						homeTarget = currentDate;
						homeTarget = homeTarget.Date;
						SetSelectionRange(new DateRange(homeTarget, homeTarget.AddDays(1.0)));
					}
					else
					{
						dateTime = selectionRange.Start;
						homeTarget = ToCurrentDate(dateTime.Date);
						SetSelectionRange(new DateRange(homeTarget, homeTarget.AddDays(1.0)));
					}
					if (homeTarget > DateTime.MinValue)
					{
						caretDate = homeTarget;
						selectionStart = homeTarget;
						Invalidate();
					}
					return true;
				}
				if (!dragStarted)
				{
					bool extendSelection = false;
					TimeSpan timeSpan = TimeSpan.Zero;
					if (keyData == Keys.Tab || keyData == (Keys.Shift | Keys.Tab))
					{
						if (acceptsTab)
						{
							if (HandleTabKey(keyData))
							{
								return true;
							}
							return base.ProcessDialogKey(keyData);
						}
					}
					if (keyData == Keys.F2)
					{
						if (pressedRenderer != null && !editing)
						{
							pressedRenderer.BeginTextEdit();
						}
						return true;
					}
					// Range extension by keyboard needs multiSelect and a caret date other than MinValue.
					if (!multiSelect || caretDate == DateTime.MinValue)
					{
						return base.ProcessDialogKey(keyData);
					}
					// keyboardNavigating stays set while the key is handled. It is cleared before MovePrevious
					// and MoveNext run, and again after the switch.
					keyboardNavigating = true;
					switch (keyData)
					{
					case Keys.Shift | Keys.Left:
						if (view == ScheduleView.WeekView)
						{
							DayColumn column = FindDayColumn(caretDate.Date);
							if (column == null)
							{
								return true;
							}
							dateTime = GetAdjacentDate(true, column);
							dateTime = dateTime.Date;
							timeSpan = dateTime.Subtract(caretDate.Date);
						}
						else
						{
							timeSpan = TimeSpan.FromDays(-1.0);
							if (view == ScheduleView.DayView)
							{
								// In day view, stepping onto a day that is not in dates pages the
								// view instead of extending the range.
								if (!dates.Contains(caretDate.AddDays(-1.0).Date))
								{
									keyboardNavigating = false;
									MovePrevious();
									return true;
								}
							}
						}
						extendSelection = true;
						break;
					case Keys.Shift | Keys.Right:
						if (view == ScheduleView.WeekView)
						{
							DayColumn column = FindDayColumn(caretDate.Date);
							if (column == null)
							{
								return true;
							}
							dateTime = GetAdjacentDate(false, column);
							dateTime = dateTime.Date;
							timeSpan = dateTime.Subtract(caretDate.Date);
						}
						else
						{
							timeSpan = TimeSpan.FromDays(1.0);
							if (view == ScheduleView.DayView && !dates.Contains(caretDate.AddDays(1.0).Date))
							{
								keyboardNavigating = false;
								MoveNext();
								return true;
							}
						}
						extendSelection = true;
						break;
					case Keys.Shift | Keys.Up:
						if (view == ScheduleView.DayView)
						{
							timeSpan = TimeSpan.FromMinutes(-minuteInterval);
							dateTime = selectionRange.Start;
							if (dateTime.Hour == DayStartHour)
							{
								dateTime = selectionRange.Start;
								if (dateTime.Minute == 0)
								{
									return true;
								}
							}
							// Shift+Up must not carry caretDate into the previous day while caretDate is still
							// the start of the range.
							if (caretDate.Date != caretDate.Add(timeSpan).Date && caretDate == selectionRange.Start)
							{
								return true;
							}
						}
						else
						{
							timeSpan = TimeSpan.FromDays(-7.0);
						}
						extendSelection = true;
						break;
					case Keys.Shift | Keys.Down:
						if (view == ScheduleView.DayView)
						{
							timeSpan = TimeSpan.FromMinutes(minuteInterval);
							dateTime = selectionRange.End;
							// Stops at DayEndHour, and also when End falls exactly on midnight,
							// because the whole hours of TimeOfDay are then 0.
							int endHour = (int)dateTime.TimeOfDay.TotalHours;
							if (endHour == 0 || endHour >= DayEndHour)
							{
								return true;
							}
						}
						else
						{
							timeSpan = TimeSpan.FromDays(7.0);
						}
						extendSelection = true;
						break;
					}
					keyboardNavigating = false;
					if (extendSelection)
					{
						// IsCaretMoveInRange(timeSpan) rejects moves outside minDate and maxDate. A zero offset, which
						// comes from a key the switch did not handle, changes nothing but is still
						// consumed.
						if (IsCaretMoveInRange(timeSpan) && timeSpan != TimeSpan.Zero)
						{
							caretDate = caretDate.Add(timeSpan);
							// caretDate has moved before the anchor selectionStart, so the range runs from caretDate to
							// the anchor plus one slot or day. If the anchor's day is no longer in
							// dates, the anchor is reset to caretDate.Date.
							if (caretDate < selectionStart)
							{
								if (!dates.Contains(selectionStart.Date))
								{
									selectionStart = caretDate.Date;
								}
								if (view == ScheduleView.DayView)
								{
									SetSelectionRange(new DateRange(caretDate, selectionStart.AddMinutes(minuteInterval)));
								}
								else
								{
									SetSelectionRange(new DateRange(caretDate, selectionStart.AddDays(1.0)));
								}
							}
							else if (caretDate > selectionStart)
							{
								// If the anchor's day has left dates, the anchor is placed on the day
								// after caretDate.
								if (!dates.Contains(selectionStart.Date))
								{
									selectionStart = caretDate.Date.AddDays(1.0);
								}
								if (view == ScheduleView.DayView)
								{
									// If caretDate has only reached the current End, it steps once more
									// so that the range actually grows by one slot.
									if (caretDate == selectionRange.End)
									{
										caretDate = caretDate.Add(timeSpan);
									}
									SetSelectionRange(new DateRange(selectionRange.Start, caretDate));
								}
								else
								{
									SetSelectionRange(new DateRange(selectionRange.Start, caretDate.AddDays(1.0)));
								}
							}
							else if (caretDate == selectionStart && view == ScheduleView.DayView)
							{
								if (timeSpan < TimeSpan.Zero && keyData == (Keys.Shift | Keys.Up))
								{
									caretDate = caretDate.Add(timeSpan);
									SetSelectionRange(new DateRange(caretDate, selectionRange.End));
								}
								else
								{
									SetSelectionRange(new DateRange(caretDate, caretDate.AddMinutes(minuteInterval)));
								}
							}
							else
							{
								SetSelectionRange(new DateRange(caretDate, caretDate.AddDays(1.0)));
							}
							HandleCaretKey(keyData);
							w();
							Invalidate();
						}
						return true;
					}
				}
			}
			return base.ProcessDialogKey(keyData);
		}

		/// <summary>
		/// minDate is compared with the full date and time, but maxDate only with the date, so any time on
		/// maxDate's day passes.
		/// </summary>
		private bool IsCaretMoveInRange(TimeSpan offset)
		{
			DateTime dateTime = caretDate.Add(offset);
			if (dateTime < minDate || dateTime.Date > maxDate)
			{
				return false;
			}
			return true;
		}

		private AppointmentRenderer FindAppointmentItem(ScheduleAppointment appointment)
		{
			foreach (AppointmentRenderer item in dayItems)
			{
				if (item.Appointment == appointment)
				{
					return item;
				}
			}
			if (view == ScheduleView.DayView)
			{
				foreach (AppointmentRenderer item2 in monthItems)
				{
					if (item2.Appointment == appointment)
					{
						return item2;
					}
				}
			}
			return null;
		}

		/// <summary>
		/// In day view only x counts. Each rectangle is widened to start at 0 and is probed at its
		/// own top, so the first column whose right edge lies past x wins. For example, X=50 and
		/// W=100 becomes X=0 and W=150.
		/// </summary>
		private ScheduleAppointmentOwner FindColumnOwnerAt(int x, int y)
		{
			if (!GroupsByOwner())
			{
				return null;
			}
			System.Drawing.Rectangle empty = System.Drawing.Rectangle.Empty;
			foreach (DayColumn item in dayColumns)
			{
				if (view == ScheduleView.DayView)
				{
					empty = item.ColumnBounds;
					empty.Width += empty.Left;
					empty.X = 0;
					if (empty.Contains(x, item.ColumnBounds.Top))
					{
						return item.GetOwner();
					}
				}
				else if (item.ColumnBounds.Contains(x, y))
				{
					return item.GetOwner();
				}
			}
			return null;
		}

		/// <summary>
		/// Returns the date alone inside headerControl, otherwise the date plus the row's time of day.
		/// DateTime.MinValue means no hit, and any exception also yields MinValue.
		/// </summary>
		private DateTime HitTestDate(System.Drawing.Point location)
		{
			System.Drawing.Rectangle empty = System.Drawing.Rectangle.Empty;
			try
			{
				foreach (DayColumn item in dayColumns)
				{
					if (view == ScheduleView.DayView)
					{
						empty = item.ColumnBounds;
						empty.Width += empty.Left;
						empty.X = 0;
						if (headerControl.Bounds.Contains(location) && empty.Contains(location.X, item.ColumnBounds.Top))
						{
							return item.Appointment.Date;
						}
						if (empty.Contains(location.X, item.ColumnBounds.Top))
						{
							foreach (HeaderItem item2 in item.Appointment)
							{
								empty = item2.Bounds;
								empty.Width += empty.Left;
								empty.X = 0;
								if (empty.Contains(location.X, location.Y))
								{
									return item.Appointment.Date.Add(item2.Date.TimeOfDay);
								}
							}
						}
					}
					else if (item.ColumnBounds.Contains(location.X, location.Y))
					{
						return item.Appointment.Date;
					}
				}
				return DateTime.MinValue;
			}
			catch
			{
				return DateTime.MinValue;
			}
		}

		private DayColumn GetDayColumnAt(System.Drawing.Point location)
		{
			foreach (DayColumn item in dayColumns)
			{
				if (item.ColumnBounds.Contains(location.X, location.Y))
				{
					return item;
				}
			}
			return null;
		}

		/// <summary>
		/// Indicates whether an appointment should be deleted when the user press the delete key.
		/// Default: True.
		/// </summary>
		[Category("Behavior"), Description("Indicates whether deletes of appointments are allowed when the user press the delete key"), DefaultValue(true)]
		public bool AllowDelete
		{
			get
			{
				return allowDelete;
			}
			set
			{
				allowDelete = value;
			}
		}

		/// <summary>
		/// Discards the editor without copying its text back. If the appointment passed is editedAppointment, it
		/// is also removed from Appointments.
		/// </summary>
		internal void CancelAppointmentEditor(ScheduleAppointment appointment)
		{
			if (appointmentEditor != null)
			{
				RemoveEditorControl((Control)appointmentEditor, true);
				editing = false;
				appointmentEditor.Dispose();
				appointmentEditor = null;
				if (appointment == editedAppointment)
				{
					Appointments.Remove(editedAppointment);
				}
				editedAppointment = null;
				Invalidate(true);
				Utilities.SetFocus(this);
			}
		}

		internal void CommitOtherEditor(AppointmentRenderer item)
		{
			if (pressedRenderer != null && pressedRenderer != item)
			{
				CommitAppointmentEditor();
			}
		}

		internal void OpenAppointmentEditor(AppointmentRenderer item, string text)
		{
			// If the text matches ignoring case, the appointment's own casing is used. The caret
			// is placed at the end.
			bool matchesIgnoringCase = string.Compare(item.Appointment.Text, text, ignoreCase: true) == 0;
			if (ValidateAppointmentText(item.Appointment, text))
			{
				if (matchesIgnoringCase)
				{
					text = item.Appointment.Text;
				}
				SetAppointmentEditor(new AppointmentTextEditor(this, item.Appointment, useDefaultMenu));
				if (view == ScheduleView.DayView && monthItems.Contains(item))
				{
					headerControl.Controls.Add(appointmentEditor);
				}
				else
				{
					Controls.Add(appointmentEditor);
				}
				editing = true;
				pressedRenderer = item;
				// The Graphics object is disposed even if item.SetPanelBounds throws.
				System.Drawing.Graphics val = CreateGraphics();
				try
				{
					item.SetPanelBounds(val, appointmentEditor);
				}
				finally
				{
					if (val != null)
					{
						val.Dispose();
					}
				}
				appointmentEditor.solteza_vTextbox.BackColor = item.backColor;
				appointmentEditor.solteza_vTextbox.ForeColor = item.foreColor;
				appointmentEditor.solteza_vTextbox.Text = text;
				((TextBoxBase)appointmentEditor.solteza_vTextbox).SelectionStart = text.Length;
				((TextBoxBase)appointmentEditor.solteza_vTextbox).ScrollToCaret();
				Utilities.SetFocus(appointmentEditor.solteza_vTextbox);
			}
			else
			{
				pressedRenderer = item;
			}
		}

		/// <summary>
		/// Raises ValidatingAppointmentText. When it is canceled, the editor stays open and false
		/// is returned. Returns true when no editor exists.
		/// </summary>
		internal bool ValidateEditorText()
		{
			if (appointmentEditor != null)
			{
				ScheduleAppointment schedAppointment = appointmentEditor.solteza_Appointment;
				string text = appointmentEditor.solteza_vTextbox.Text;
				ValidatingAppointmentTextEventArgs validatingAppointmentTextEventArgs = new ValidatingAppointmentTextEventArgs(schedAppointment, text);
				OnValidatingAppointmentText(validatingAppointmentTextEventArgs);
				if (!validatingAppointmentTextEventArgs.Cancel)
				{
					SetAppointmentEditor(null);
				}
				else
				{
					Utilities.SetFocus(appointmentEditor.solteza_vTextbox);
				}
				return !validatingAppointmentTextEventArgs.Cancel;
			}
			return true;
		}

		internal AppointmentTextEditor GetAppointmentEditor()
		{
			return appointmentEditor;
		}

		/// <summary>
		/// A null editor is ignored unless keepEditor is set. Before the old editor is disposed, its text
		/// is written to its appointment.
		/// </summary>
		internal void SetAppointmentEditor(AppointmentTextEditor editor)
		{
			if (appointmentEditor != editor)
			{
				if (editor == null && !keepEditor)
				{
					return;
				}
				if (appointmentEditor != null)
				{
					keepEditor = false;
					RemoveEditorControl((Control)appointmentEditor, true);
					appointmentEditor.solteza_Appointment.Text = appointmentEditor.solteza_vTextbox.Text;
					NotifyTextChanged(appointmentEditor.solteza_Appointment);
					editing = false;
					editedAppointment = null;
					if (appointmentEditor != null)
					{
						appointmentEditor.Dispose();
						appointmentEditor = null;
					}
					Invalidate(true);
				}
				keepEditor = true;
				if (editor == null)
				{
					editing = false;
				}
				appointmentEditor = editor;
				if (appointmentEditor != null)
				{
					RemoveEditorControl((Control)appointmentEditor, false);
				}
			}
		}

		/// <summary>
		/// The appointment is deselected only when validation accepted the text.
		/// </summary>
		internal void CommitAppointmentEditor()
		{
			if (editing && appointmentEditor != null)
			{
				ScheduleAppointment sf = appointmentEditor.solteza_Appointment;
				if (ValidateEditorText())
				{
					sf.Selected = false;
				}
			}
		}

		internal void SelectWithModifierKeys(ScheduleAppointment appointment)
		{
			try
			{
				if (Control.ModifierKeys == Keys.Control)
				{
					if (!multiSelect)
					{
						selectedAppointments.RemoveAllSilent();
					}
					else if (GroupsByOwner() && CurrentOwner != null && !CurrentOwner.IsValueEqual(appointment.Owner))
					{
						selectedAppointments.RemoveAllSilent();
					}
					currentAppointment = appointment;
					appointment.Selected = !appointment.Selected;
				}
				else if (Control.ModifierKeys == Keys.Shift)
				{
					if (currentAppointment == null || !multiSelect)
					{
						selectedAppointments.RemoveAllSilent();
						currentAppointment = appointment;
						SelectAppointment(appointment);
					}
					else
					{
						ArrayList arrayList = (GroupsByOwner() ? appointments.GetAppointmentsBetween(currentAppointment, appointment, CurrentOwner.Value) : appointments.GetAppointmentsBetween(currentAppointment, appointment));
						// currentAppointment is kept across selectedAppointments.RemoveAllSilent() so that the Shift anchor survives the
						// clearing of the selection.
						ScheduleAppointment scheduleAppointment = currentAppointment;
						selectedAppointments.RemoveAllSilent();
						currentAppointment = scheduleAppointment;
						if (arrayList.Count > 0)
						{
							foreach (ScheduleAppointment item in arrayList)
							{
								SelectAppointment(item);
							}
						}
					}
				}
				else if (!selectedAppointments.Contains(appointment))
				{
					if (selectedAppointments != null)
					{
						selectedAppointments.RemoveAllSilent();
					}
					currentAppointment = appointment;
					SelectAppointment(appointment);
				}
			}
			catch
			{
			}
		}

		internal bool UsesVisualStyles(ThemedArea area)
		{
			if (AllowVisualStyles && (ThemedAreas & area) != 0)
			{
				return true;
			}
			return false;
		}

		/// <summary>
		/// Gets or sets a range of selected dates.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public DateRange SelectedDays
		{
			get
			{
				return selectionRange;
			}
			set
			{
				// selectionStart is reassigned after w(), so the anchor always ends on the new Start.
				if (selectionRange.Start != value.Start || selectionRange.End != value.End)
				{
					selectionRange = value;
					OnSelectedDaysChanged(EventArgs.Empty);
					selectionStart = selectionRange.Start;
					w();
					selectionStart = selectionRange.Start;
					Invalidate();
				}
			}
		}

		private void SetSelectionRange(DateTime start, DateTime end)
		{
			SetSelectionRange(new DateRange(start, end));
		}

		/// <summary>
		/// Unlike SelectedDays, this does not touch selectionStart, call w() or invalidate.
		/// </summary>
		private void SetSelectionRange(DateRange range)
		{
			if (selectionRange.Start != range.Start || selectionRange.End != range.End)
			{
				selectionRange = range;
				OnSelectedDaysChanged(EventArgs.Empty);
			}
		}

		/// <summary>
		///   Represents the time for the first visible row in the Schedule control.
		/// </summary>
		[Description("Represents the time for the first visible row in the Schedule control.")]
		public TimeSpan FirstVisibleTime
		{
			get
			{
				if (view == ScheduleView.DayView)
				{
					if (timeRowScroll != null)
					{
						return timeRowScroll.GetFirstVisibleTime().TimeOfDay;
					}
					return firstVisibleTime;
				}
				return TimeSpan.Zero;
			}
			set
			{
				// The value is clamped only when it differs from firstVisibleTime. An equal value still resets
				// timeRowScroll and hourScrollPosition and calls RefreshHours().
				if (firstVisibleTime != value)
				{
					value = ClampToVisibleHours(value);
					firstVisibleTime = value;
					timeRowScroll = null;
					hourScrollPosition = -1;
					RefreshHours();
				}
				else
				{
					firstVisibleTime = value;
					timeRowScroll = null;
					hourScrollPosition = -1;
					RefreshHours();
				}
			}
		}

		/// <summary>
		/// Clamps to the visible hours. With DayStartHour 8, 06:30 becomes 08:00. With DayEndHour
		/// 18 and minuteInterval 30, 19:00 becomes 17:30, while 18:45 passes unchanged because its whole hour
		/// is not &gt; 18.
		/// </summary>
		private TimeSpan ClampToVisibleHours(TimeSpan time)
		{
			if ((int)time.TotalHours < DayStartHour)
			{
				return new TimeSpan(DayStartHour, 0, 0);
			}
			if ((int)time.TotalHours > DayEndHour)
			{
				return new TimeSpan(DayEndHour - 1, 60 - minuteInterval, 0);
			}
			return time;
		}

		public bool ShouldSerializeFirstVisibleTime()
		{
			// 08:00 matches the value set by ResetFirstVisibleTime.
			return !FirstVisibleTime.Equals(new TimeSpan(8, 0, 0));
		}

		public void ResetFirstVisibleTime()
		{
			FirstVisibleTime = new TimeSpan(8, 0, 0);
		}

		/// <summary>
		///   Gets the last visible time in the Schedule control
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public TimeSpan LastVisibleTime
		{
			get
			{
				if (view == ScheduleView.DayView)
				{
					return GetTimeAt(new System.Drawing.Point(dayAreaLeft, ClientRectangle.Bottom - 5));
				}
				return new TimeSpan(24, 0, 0);
			}
		}

		private void InvalidateDate(DateTime date)
		{
			foreach (DayColumn item in dayColumns)
			{
				if (item.GetDate() == date)
				{
					Invalidate(item.ColumnBounds);
				}
			}
		}

		internal DayColumn FindDayColumn(DateTime date)
		{
			foreach (DayColumn item in dayColumns)
			{
				if (item.GetDate() == date.Date)
				{
					return item;
				}
			}
			return null;
		}

		internal DayColumn FindDayColumn(DateTime date, ScheduleAppointmentOwner owner)
		{
			foreach (DayColumn item in dayColumns)
			{
				if (item.GetDate() == date.Date && owner != null && !(item.Appointment == null) && item.Appointment.Equals(owner))
				{
					return item;
				}
			}
			return null;
		}

		/// <summary>
		/// Invalidates every date from Start.Date while the date is &lt;= End, including End's time
		/// part. Start Mon 09:00 with End Wed 00:00 repaints Mon, Tue and Wed. The do/while always
		/// runs at least once.
		/// </summary>
		private void InvalidateSelectedDays()
		{
			if (GroupsByOwner())
			{
				Invalidate();
				return;
			}
			if (selectionRange.Start > DateTime.MinValue)
			{
				DateTime dateTime = selectionRange.Start.Date;
				do
				{
					InvalidateDate(dateTime);
					dateTime = dateTime.AddDays(1.0);
				}
				while (dateTime <= selectionRange.End);
			}
		}

		/// <summary>
		/// True once the point leaves a box twice DragSize, centred on mouseDownPoint. For example, mouseDownPoint.X 100
		/// with a width of 4 gives 96 to 103.
		/// </summary>
		private bool HasLeftDragBox(int x, int y)
		{
			Size dragSize = SystemInformation.DragSize;
			System.Drawing.Rectangle rectangle = new System.Drawing.Rectangle(mouseDownPoint.X - dragSize.Width, mouseDownPoint.Y - dragSize.Height, dragSize.Width * 2, dragSize.Height * 2);
			if (!rectangle.Contains(x, y))
			{
				return true;
			}
			return false;
		}

		/// <summary>
		/// Gets or sets the cursor that is displayed when the mouse pointer is over the command.
		/// </summary>
		[Localizable(true)]
		[Browsable(false)]
		[Description("The cursor that is displayed when the mouse pointer is over the command.")]
		public override Cursor Cursor
		{
			get
			{
				if (previousCursor != null)
				{
					return previousCursor;
				}
				return base.Cursor;
			}
			set
			{
				base.Cursor = value;
			}
		}

		internal void SetPreviousCursor(Cursor cursor)
		{
			previousCursor = cursor;
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			ClearDropAction();
			dragEntered = false;
			foreach (AppointmentRenderer item in dayItems)
			{
				if (item.Bounds.Contains(e.X, e.Y))
				{
					item.OnMouseUp(e);
					base.OnMouseUp(e);
					return;
				}
			}
			if (view == ScheduleView.DayView)
			{
				foreach (AppointmentRenderer item2 in monthItems)
				{
					if (item2.Bounds.Contains(e.X, e.Y))
					{
						SetHotAppointment(item2.Appointment);
						SetHotDate(item2.date.Date);
						item2.OnMouseUp(e);
						base.OnMouseUp(e);
						return;
					}
				}
			}
			if (GetHotItem() != null)
			{
				GetHotItem().mouseDown = false;
			}
			base.OnMouseUp(e);
		}

		internal DateTime GetHotDate()
		{
			return hotDate;
		}

		internal void SetHotDate(DateTime date)
		{
			hotDate = date;
		}

		internal ScheduleAppointment GetHotAppointment()
		{
			return hotAppointment;
		}

		internal void SetHotAppointment(ScheduleAppointment appointment)
		{
			if (hotAppointment != appointment)
			{
				if (GetHotItem() != null)
				{
					GetHotItem().OnMouseLeave(EventArgs.Empty);
				}
				hotAppointment = appointment;
			}
		}

		/// <summary>
		/// An appointment can have several items. The item whose date.Date equals hotDate is preferred.
		/// Otherwise the last match is returned, or null when hotAppointment is null.
		/// </summary>
		internal AppointmentRenderer GetHotItem()
		{
			if (hotAppointment == null)
			{
				return null;
			}
			AppointmentRenderer lastMatch = null;
			foreach (AppointmentRenderer item in dayItems)
			{
				if (item.Appointment.Equals(hotAppointment))
				{
					lastMatch = item;
					if (item.date.Date == hotDate)
					{
						return item;
					}
				}
			}
			if (view == ScheduleView.DayView)
			{
				foreach (AppointmentRenderer item2 in monthItems)
				{
					if (item2.Appointment.Equals(hotAppointment))
					{
						lastMatch = item2;
						if (item2.date.Date == hotDate)
						{
							return item2;
						}
					}
				}
			}
			return lastMatch;
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			if (e.Button == MouseButtons.Left && GetHotItem() != null)
			{
				if (GetHotItem().mouseDown)
				{
					GetHotItem().OnMouseMove(e);
					return;
				}
			}
			else
			{
				foreach (AppointmentRenderer item in dayItems)
				{
					if (item.Bounds.Contains(e.X, e.Y))
					{
						SetHotAppointment(item.Appointment);
						SetHotDate(item.date.Date);
						item.OnMouseMove(e);
						return;
					}
				}
			}
			if (view == ScheduleView.DayView)
			{
				foreach (AppointmentRenderer item2 in monthItems)
				{
					if (item2.Bounds.Contains(e.X, e.Y))
					{
						SetHotAppointment(item2.Appointment);
						SetHotDate(item2.date.Date);
						item2.OnMouseMove(e);
						return;
					}
				}
			}
			SetHotAppointment((ScheduleAppointment)null);
			SetHotDate(DateTime.MinValue);
			if (dragStarted)
			{
				return;
			}
			System.Drawing.Point point = new System.Drawing.Point(e.X, e.Y);
			if (e.Button == MouseButtons.Left && mouseDownPoint != System.Drawing.Point.Empty && mouseCaptured && selectedAppointments.Count == 0)
			{
				System.Drawing.Point position = Cursor.Position;
				if (HasLeftDragBox(position.X, position.Y))
				{
					mouseCaptured = true;
					bool allowDrop = AllowDrop;
					Utilities.SetAllowDrop((Control)this, true);
					autoScrollAnchor = System.Drawing.Point.Empty;
					// DoDragDrop blocks until the drag ends. AllowDrop is saved before it and
					// restored after it.
					DoDragDrop(DayColumns, DragDropEffects.Scroll | DragDropEffects.Copy | DragDropEffects.Move);
					if (lastGuideSpacing != -1)
					{
						// DayColumns comes from integer division, so the result is truncated. For
						// example, (500 - (54 - 4)) / 90 gives 5.
						DayColumns = (GetClientRight() - (dayAreaLeft - 4)) / lastGuideSpacing;
					}
					Utilities.SetAllowDrop((Control)this, allowDrop);
					Invalidate(true);
					mouseCaptured = false;
					mouseDownPoint = System.Drawing.Point.Empty;
				}
			}
			else
			{
				if (allowDayResize && dayColumns.Count > 1 && view == ScheduleView.DayView && selectedAppointments.Count == 0)
				{
					System.Drawing.Rectangle empty = System.Drawing.Rectangle.Empty;
					if (GetAppointmentAt(e.X, e.Y) == null)
					{
						foreach (DayColumn item3 in dayColumns)
						{
							// The splitter hot zone is the 5 px strip to the left of each column,
							// from headerHeight down for the column's height.
							empty = new System.Drawing.Rectangle(item3.ColumnBounds.X - 5, headerHeight, 5, item3.ColumnBounds.Height);
							if (empty.Contains(e.X, e.Y))
							{
								mouseCaptured = true;
								SetPreviousCursor(Cursors.VSplit);
								return;
							}
						}
					}
				}
				mouseCaptured = false;
				SetPreviousCursor((Cursor)null);
				if (HeaderAppearance == Appearance.PopUp && !UsesVisualStyles(ThemedArea.Headers))
				{
					HeaderItem header = this.GetHeaderFromPoint(point.X, point.Y);
					SetHotHeader(header);
				}
				if (e.Button == MouseButtons.Left && multiSelect && selectionStart > DateTime.MinValue && !selectingRange)
				{
					if (!editing && dragEntered)
					{
						DateTime dateTime = DateTime.MinValue;
						if (view == ScheduleView.DayView)
						{
							if (headerControl == null || !headerControl.Bounds.Contains(e.X, e.Y))
							{
								DateTime pointTime = HitTestDate(point);
								if (pointTime > DateTime.MinValue)
								{
									dateTime = pointTime;
								}
								else
								{
									return;
								}
							}
						}
						else
						{
							DayColumn column = GetDayColumnAt(point);
							if (column == null || !column.HasHiddenAppointments())
							{
								return;
							}
							DateTime date = column.GetDate().Date;
							if (date.Equals(DateTime.MinValue))
							{
								return;
							}
							dateTime = date;
						}
						if (dateTime != DateTime.MinValue)
						{
							// Dragging before the anchor selects from the mouse position to the
							// anchor plus one slot or day, and dragging after it selects from the
							// anchor to the mouse position plus one. InvalidateSelectedDays runs before and after so
							// that both the old and the new ranges are repainted.
							if (dateTime < selectionStart)
							{
								if (dateTime != selectionRange.Start)
								{
									InvalidateSelectedDays();
									DateTime rangeEnd = ((view != ScheduleView.DayView) ? selectionStart.AddDays(1.0) : selectionStart.AddMinutes(minuteInterval));
									SetSelectionRange(dateTime, rangeEnd);
									InvalidateSelectedDays();
								}
							}
							else if (dateTime != selectionRange.Start || dateTime != selectionRange.End)
							{
								InvalidateSelectedDays();
								DateTime rangeStart = selectionStart;
								DateTime rangeEnd = ((view != ScheduleView.DayView) ? dateTime.AddDays(1.0) : dateTime.AddMinutes(minuteInterval));
								SetSelectionRange(rangeStart, rangeEnd);
								InvalidateSelectedDays();
							}
						}
					}
				}
			}
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			System.Drawing.Point point = Cursor.Position;
			point = PointToClient(point);
			// base.OnMouseLeave and the hover reset run only when the cursor has really left the
			// client area. The header hover is cleared in every case.
			if (!ClientRectangle.Contains(point))
			{
				base.OnMouseLeave(e);
				SetHotAppointment((ScheduleAppointment)null);
				SetHotDate(DateTime.MinValue);
				SetPreviousCursor((Cursor)null);
			}
			SetHotHeader((HeaderItem)null);
		}

		/// <summary>
		/// Does nothing until the handle exists and the client area has a non-zero size. Outside
		/// day view, each call moves firstVisibleRow by exactly one step whatever the size of delta: a negative
		/// delta calls SetVerticalScrollValue(firstVisibleRow + 1), a positive one calls
		/// SetVerticalScrollValue(firstVisibleRow - 1).
		/// </summary>
		private void HandleMouseWheel(int delta)
		{
			if (!Created || ClientRectangle.Width <= 0 || ClientRectangle.Height <= 0)
			{
				return;
			}
			base.ScrollByWheel(delta);
			if (!scrolling)
			{
				if (view == ScheduleView.DayView)
				{
					return;
				}
				if (delta < 0)
				{
					if (CanScrollVertically())
					{
						SetVerticalScrollValue(firstVisibleRow + 1);
					}
				}
				else if (delta > 0 && CanScrollVertically())
				{
					SetVerticalScrollValue(firstVisibleRow - 1);
				}
			}
			else if (ownerDropDown != null)
			{
				((ScrollableBase)ownerDropDown).ScrollByWheel(delta);
			}
		}

		protected override void WndProc(ref Message msg)
		{
			if (msg.Msg == 522)
			{
				// The signed high word of WParam is divided by 120 with integer division, so 240
				// gives 2, -120 gives -1, and anything below 120 gives 0. This message is never
				// passed on to base.WndProc.
				int delta = (short)(msg.WParam.ToInt64() >> 16) / 120;
				HandleMouseWheel(delta);
			}
			else
			{
				base.WndProc(ref msg);
			}
		}

		private void DropOwnerList(System.Drawing.Rectangle bounds, bool activate)
		{
			dialogKeysMode = true;
			ownerDropDown.SelectedOwner = CurrentOwner;
			// When the list would be taller than Height minus ownerHeaderBounds.Height, it is cut to whole rows
			// of rowHeight and then gets 2 * listBorder added. For example, 300 - 40 = 260, 260 - 260 % 18 =
			// 252, and 252 + 4 = 256, which gives 256 / 18 = 14 rows for ownerDropDown.SetVScrollValues.
			if (bounds.Height > Height - ownerHeaderBounds.Height)
			{
				bounds.Height = Height - ownerHeaderBounds.Height;
				bounds.Height -= bounds.Height % rowHeight;
				bounds.Height += listBorder * 2;
				((ScrollableBase)ownerDropDown).SetAllowVerticalScrollbar(true);
				int visibleRows = bounds.Height / rowHeight;
				ownerDropDown.SetVScrollValues(0, visibleOwners.Count - 1, visibleRows, 0);
			}
			else
			{
				((ScrollableBase)ownerDropDown).SetAllowVerticalScrollbar(false);
			}
			ownerDropDown.Drop(bounds, this, visibleOwners, rowHeight);
			Utilities.SetCapture(ownerDropDown, activate);
		}

		/// <summary>
		/// Accepts any changes made to the currently selected appointment.
		/// </summary>
		public void EndEdit()
		{
			if (GetAppointmentEditor() != null)
			{
				CommitAppointmentEditor();
			}
		}

		/// <summary>
		/// Stops editing the currently selected appointment.
		/// </summary>
		public void EndEdit(bool cancel)
		{
			if (GetAppointmentEditor() != null)
			{
				if (cancel)
					CancelAppointmentEditor(GetAppointmentEditor().solteza_Appointment);
				else
					CommitAppointmentEditor();
			}
		}

		/// <summary>
		/// Starts editing the specified appointment.
		/// </summary>
		public void StartEdit(ScheduleAppointment appointment)
		{
			// If no item exists after EnsureVisible, the current view's layout is rebuilt and the
			// lookup is repeated.
			if (allowEdit && appointments.Contains(appointment))
			{
				CommitAppointmentEditor();
				currentAppointment = appointment;
				currentAppointment.Selected = true;
				EnsureVisible(appointment);
				AppointmentRenderer renderer = FindAppointmentItem(appointment);
				if (renderer == null)
				{
					if (view == ScheduleView.DayView)
					{
						o();
					}
					else if (view == ScheduleView.WeekView)
					{
						NotifyAppointmentsChanged();
					}
					else if (view == ScheduleView.MonthView)
					{
						NotifyAppointmentsChanged();
					}
					renderer = FindAppointmentItem(appointment);
				}
				if (renderer != null)
				{
					OpenAppointmentEditor(renderer, currentAppointment.Text);
				}
			}
		}
	}
}
