using System;
using System.ComponentModel;
using System.Collections;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Security;
using System.Security.Permissions;
using System.Windows.Forms;
using System.Data;
using System.Resources;
using Janus.Windows.Schedule.Design;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// Represents a Schedule Control, that can be used to display business appointments.
	/// </summary>
	public partial class Schedule : ScrollableBase, IScheduleHost, IScheduleDropDownParent, IAppointmentContainer, IJanusXmlLayoutsSupport, ISupportInitialize, IJanusControl, IJanusFieldOwner, IScheduleLayoutOwner, ITextBoxOwner
	{
		#region DragDrop events

		/// <summary>
		/// Override of OnQueryContinueDrag.
		/// </summary>
		/// <param name="e"></param>
		protected override void OnQueryContinueDrag(QueryContinueDragEventArgs e)
		{
			base.OnQueryContinueDrag (e);

			Point pt;
			if (draggingHeader)
			{
				// Escape during a header drag clears the header index and cancels before any
				// appointment logic runs.
				if (e.EscapePressed)
				{
					dragHeaderIndex = -1;
					e.Action = DragAction.Cancel;
					return;
				}

				// While a header is being dragged, the cursor is fed to OnMouseMove so the header
				// follows it.
				pt = this.PointToClient(Cursor.Position);
				OnMouseMove(pt.X, pt.Y);

				SetDropAction(null);

				return;
			}

			// Escape cancels the drag and puts every dragged appointment back where it started.
			if (e.EscapePressed)
			{
				SetDropAction(null);
				e.Action = DragAction.Cancel;

				// Restore previous position
				if (copyAppointmentWhileDragging)
				{
					selectedAppointments.UpdateActions();

					foreach (ScheduleAppointment copy in draggedAppointments)
					{
						copy.InitializerDate(copy.sourceAppointment.StartTime,
										copy.sourceAppointment.EndTime,
										copy.sourceAppointment.Owner);
						
						appointments.Remove(copy);
						if (copy == currentAppointment)
							currentAppointment = copy.sourceAppointment;

						selectedAppointments.Add(copy.sourceAppointment);
					}
					isDragCopy = false;
				}
				else
				{
					// The selection is walked from a copy, so changes SetSelected may make to it
					// do not affect the loop.
					ArrayList orderedList = new ArrayList();
					foreach (ScheduleAppointment s in selectedAppointments)
						orderedList.Add(s);

					foreach (ScheduleAppointment saux in orderedList)
						saux.Selected = true;
				}


				if (HasOwnerColumns())
					EnsureVisible(currentAppointment.StartTime, this.GetOwner(currentAppointment.Owner));
				else
					EnsureVisible(currentAppointment.StartTime);

				viewDirty = true;
				appointmentsLayoutDirty = true;
				Invalidate();

				return;
			}

			if (e.Action != DragAction.Continue)
			{
				if (e.Action == DragAction.Drop)
				{
					Point ptClient = Cursor.Position;
					ptClient = this.PointToClient(ptClient);

					// A drop outside the client area leaves the appointments where they were and
					// turns appointment events back on.
					if (!this.ClientRectangle.Contains(ptClient))
					{
						droppedInside = false;
						suspendAppointmentEvents = false;
						raiseAppointmentEvents = true;
						return;
					}
				
					droppedInside = true;
				}

				SetDropAction(null);
			}

			Point newPos = Cursor.Position;
			newPos = this.PointToClient(newPos); 

			if (IsOverHeader(newPos) && view != ScheduleView.Day)
			{
				return;
			}			
			
			ScheduleAppointmentOwner owner = GetPositionOwner(newPos.X, newPos.Y);
			// When owner changes are not allowed, positions over another owner are ignored, so the
			// appointment stays at its last valid position.
			if (owner != null && (allowAppointmentDrag & AllowAppointmentDrag.OwnerChange) != AllowAppointmentDrag.OwnerChange)
			{
				if (! owner.IsValueEqual(currentAppointment.Owner))
				{
					return;
				}
			}

			if (view == ScheduleView.Day && ClientRectangle.Contains(newPos))
			{
				SetDragPosition(newPos, owner);
			}
			else if (ClientRectangle.Contains(newPos))
			{
				DateTime date = GetDate(newPos);
				if (date.Equals(DateTime.MinValue))
					return;

				// In week and month views a cell gives only a date. A move keeps the time of day
				// the drag started with, so an appointment at 14:30 dropped on another day still
				// starts at 14:30.
				dragDate = date.Date;
				if (dragType == DragType.Move)
				{
					date = dragDate.Add(dragStartTime.TimeOfDay);
				}
				
				SetDragDate(date, owner);

			}	
			
			if (copyAppointmentWhileDragging)
			{
				if (this.Bounds.Contains(newPos.X, newPos.Y))
				{
					// Releasing Ctrl mid-drag turns the copy into a move: the copies are dropped
					// and the originals take their current position. dragCopyReverted stops this
					// from repeating on every query.
					if (Control.ModifierKeys != Keys.Control && ! dragCopyReverted)
					{
						selectedAppointments.UpdateActions();

						foreach (ScheduleAppointment sa in draggedAppointments)
						{
							appointments.Remove(sa);
							sa.sourceAppointment.InitializerDate(sa.StartTime, sa.EndTime, sa.Owner);
							
							if (sa == currentAppointment)
								currentAppointment = sa.sourceAppointment;
							
							selectedAppointments.Add(sa.sourceAppointment);
						}

						
						appointmentsLayoutDirty = true;
						viewDirty = true;
						Invalidate();

						dragCopyReverted = true;
						isDragCopy = false;
					}
					else if (dragCopyReverted && Control.ModifierKeys == Keys.Control)
					{
						selectedAppointments.UpdateActions();
                        for (int i = 0; i < draggedAppointments.Count; ++i)
                        {
							ScheduleAppointment sa = (ScheduleAppointment)draggedAppointments[i];
							sa.InitializerDate(sa.sourceAppointment.StartTime, sa.sourceAppointment.EndTime, sa.sourceAppointment.Owner);
							
							sa.sourceAppointment.Selected = false;
							
							if (sa.sourceAppointment == currentAppointment)
								currentAppointment = sa;
							
							appointments.AddInternal(sa);
							SelectedAppointments.Add(sa);
						}

						appointmentsLayoutDirty = true;
						viewDirty = true;
						Invalidate();
						
						dragCopyReverted = false;
						isDragCopy = true;
					}
				}
			}
		}

		#endregion
		
		#region Reminder

		void StopDragTimer()
		{
			// The tick handler is detached before the timer is disposed. Errors while stopping are
			// ignored.
			if(dragTimer != null)
			{
				try
				{
					dragTimer.Enabled = false;
					dragTimer.Tick -= new EventHandler(DragTimer_Tick);
					dragTimer.Dispose();
					dragTimer = null;
				}
				catch{}
			}
		}

		void RemoveDeletedRecurrentAppointments()
		{
			if(usedOccurrenceItems < occurrenceItems.Count)
			{
				// After RemoveAt the next item moves into slot i, so i-- keeps the index in place.
				// Everything from usedOccurrenceItems onward is released.
				for(int i = usedOccurrenceItems; i < occurrenceItems.Count; i++)
				{
					AppointmentRenderer item = (AppointmentRenderer)occurrenceItems[i];
					item.ReleaseDataObjects();
					item = null;
					occurrenceItems.RemoveAt(i);
					i--;

					if(calendar != null)
						calendar.Invalidate();
				}
			}
		}

		void RemoveExceptedAppointments()
		{
			if(usedExceptionComponents < exceptionComponents.Count)
			{
				for(int i = usedExceptionComponents; i < exceptionComponents.Count; i++, i--)
				{
					AppointmentRenderer component = (AppointmentRenderer)exceptionComponents[i];
					exceptionComponents.RemoveAt(i);
					component.DisposeToolTip();
					component = null;
				}
			}
		}

		void RemoveExceptedFloatingAppointments()
		{
			if(GetFloatingAppointmentsIndex() < appointmentItems.Count)
			{
				// The index stays at the first floating item while items are removed, so every
				// item from there to the end is released.
				for(int i = GetFloatingAppointmentsIndex(); i < appointmentItems.Count; i++, i--)
				{
					AppointmentRenderer item = (AppointmentRenderer)appointmentItems[i];
					item.ReleaseDataObjects();
					item = null;

					appointmentItems.RemoveAt(i);
				}
			}
		}

		#endregion
		
		#region Layout and rendering

		/// <summary>
		/// Override of OnClientResize.
		/// </summary>
		protected override void OnClientResize()
		{
			base.OnClientResize ();		
			
			// Scroll bars and layout are updated only after the handle exists and the client area
			// has a nonzero size. Invalidate runs in every case.
			if(Created)
			{
				if(scrollState != null)
					SetScrollBarsPos(null);
				
				if( ClientRectangle.Width > 0 )
				{
					if (ClientRectangle.Height > 0)
						RecalcLayout();
				}
			}

			Invalidate();
		}

        internal Color GetBackColor(VisualStyle visualStyle)
		{
            // Office2003 style prefers the caption gradient colour when one is set, and falls back
            // to the plain back colour.
            if (visualStyle == VisualStyle.Office2003)
			{
				if (!headersFormatStyle.BackColorGradient.IsEmpty)
					return headersFormatStyle.BackColorGradient;
			}

			return headersFormatStyle.BackColor;
		}

		internal Color CaptionForeColor
		{
			get
			{
				Color textColor = headersFormatStyle.ForeColor;
				// An unset caption fore colour falls back to the control's ForeColor.
				if(textColor == Color.Empty)
					textColor = ForeColor;
				return textColor;
			}
		}

		#endregion

		#region "Show" options

		/// <summary>
		/// Determines whether the StartTime and EndTime properties of the appointments are hidden behind
		/// a clock. The appointment contains a text which displays the time span.
		/// </summary>
		/// <value>True to indicate wether the ScheduleAppointment objects are displayed with clocks when the the Schedule is in month mode.</value>
		/// <remarks>
		/// When ShowTimeAsClocks property is set to <c>true</c>, the ScheduleAppointments are represented with clock icons in
		/// month or week view modes. Setting this property to <c>false</c> shows the
		/// icons as a text containing the ScheduleAppointment.StartTime and ScheduleAppointment.EndTime properties.
		/// </remarks>
		[
		Localizable(true),
		DefaultValue(true),
		Description("Specifies wheter the ScheduleAppointment´s StartTime and EndTime properties should be represented as clocks when the Schedule is in week or month views.")
		]
		public bool ShowTimeAsClocks
		{
			get	{ return showTimeAsClocks; }
			set
			{
				if(showTimeAsClocks != value)
				{
					showTimeAsClocks = value;

					viewDirty = true;
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Indicates whether the owners' header should be displayed.
		/// </summary>
		/// <value>True if the owners' header should be displayed.</value>
		[
		Description("Indicates whether the owners' header should be displayed."),
		DefaultValue(true)
		]
		public bool ShowOwnersHeader
		{
			get	{ return showOwnersHeader; }
			set
			{
				if(showOwnersHeader != value)
				{
					showOwnersHeader = value;

					RecalcLayout();
				}
			}
		}

        #endregion

        #region Events

		#region Recurrence excpetions

		/// <summary>
		/// Returns true when a handler cancelled the exception. With fireEvents false nothing can
		/// cancel, so the exception is always kept.
		/// </summary>
		internal bool CreateRecurrenceException(ScheduleAppointment sa, bool fireEvents)
		{
			AppointmentCancelEventArgs e = new AppointmentCancelEventArgs(sa);

			// An occurrence without its own data row gets a new one, filled from the master's
			// fields marked IncludeInCopy.
			if(sa.DataRow == null)
			{
				AttachNewDataObject(sa);

				foreach(ScheduleField sp in Fields)
				{
					if(SkipField(sp))
						continue;

					if(sp.IncludeInCopy)
						sa.SetValue(sp, sa.MasterAppointment.GetValue(sp));
				}
			}

			if(fireEvents)
				OnCreatingRecurrenceException(e);

			// On cancel the appointment turns back into a plain occurrence and its pending edits
			// are discarded. Otherwise the edits are committed and the index and rows are rebuilt.
			if(e.Cancel)
			{
				sa.recurrenceState = RecurrenceState.Occurrence;

				if(sa.HasChanges())
				{
					if(sa.DataRow is IEditableObject)
					{
						((IEditableObject)sa.DataRow).CancelEdit();
					}

					dataSourceChanged = true;
					
					sa.SetModified(false);
					sa.pendingValues = null;
					sa.pendingChanges = null;
				}
			}
			else
			{
				if(sa.HasChanges())
				{
					if(sa.DataRow is IEditableObject)
					{
						((IEditableObject)sa.DataRow).EndEdit();
					}

					dataSourceChanged = true;
					
					sa.SetModified(false);
					sa.pendingValues = null;
					sa.pendingChanges = null;
				}				

				appointmentIndex.Reindex(sa);
					
				appointmentsLayoutDirty = true;
				RecalcRowsLayout();
			}

			return e.Cancel;
		}

		internal void FireExceptionCreatedEvent(ScheduleAppointment newOccurrence)
		{
			AppointmentEventArgs e = new AppointmentEventArgs(newOccurrence);
			OnRecurrenceExceptionCreated(e);
		}

		internal void RemoveAppointmentFromIndex(ScheduleAppointment sa)
		{
			if(appointmentIndex.Contains(sa))
				appointmentIndex.Remove(sa);
		}

		internal void AddAppointmentToIndex(ScheduleAppointment sa)
		{
			if(!appointmentIndex.Contains(sa))
				appointmentIndex.Add(sa);
		}

		#endregion

		#region Reminder

		private void StartReminderInternal(ScheduleAppointment sa)
		{
			// An occurrence whose master reminder is inactive is never scheduled, even if its own
			// reminder is active.
			if (sa.MasterAppointment != null
				&& sa.MasterAppointment.Reminder != null
				&& !sa.MasterAppointment.Reminder.IsActive())
				return;

			if(sa.Reminder.IsActive())
			{
				DateTime reminderTime = sa.GetReminderDateTime();

				// Only a reminder earlier than the one already armed replaces it; later ones wait
				// for the rescan after the current one fires.
				if(reminderTime < nextReminderTime )
				{
					nextReminderTime = reminderTime;
					reminderAppointment = sa;
					TimeSpan ts = reminderTime.Subtract( DateTime.Now);
					// A reminder that is due now or overdue fires at once instead of arming the
					// timer.
					if (ts.TotalMinutes <= 0)
					{
						FireReminder();
						return;
					}

					if(reminderTimer.Enabled)
					{
						reminderTimer.Stop();
						
						// Restore previous elapsed time.
						timerStoppedAt = DateTime.Now;
					}

					// Ticks are 100 ns, so dividing by 10,000 gives milliseconds: a reminder due
					// in 3 days gives 259,200,000 ms.
					double msecInterval = ts.Ticks / 10000;

					// Timer.Interval is an int, so the wait is capped at int.MaxValue ms, about
					// 24.8 days. Clearing reminderAppointment makes the tick handler rescan with
					// CheckNextReminder instead of firing, so a far reminder is reached in several
					// waits.
					if (msecInterval > int.MaxValue)
					{
						this.reminderAppointment = null;
						this.nextReminderTime = DateTime.Now.AddMilliseconds(int.MaxValue);
						msecInterval = int.MaxValue;
					}

					reminderTimer.Interval = (int)msecInterval;
					reminderTimer.Start();
					timerStartedAt = DateTime.Now;
				}
			}
		}

		private void CheckNextReminder()
		{
			// Scans every appointment for the earliest reminder time. A master is replaced by its
			// next occurrence with a reminder, and a master with none left is skipped.
			DateTime td = DateTime.MaxValue;
			DateTime next = DateTime.MaxValue;
			
			foreach(ScheduleAppointment sa in appointments)
			{
				// A reminder already shown is not due again until its appointment changes.
				if(!sa.HasReminder() || !sa.Reminder.IsActive())
					continue;

				ScheduleAppointment sa2 = sa;
				if (sa.recurrenceState == RecurrenceState.Master)
				{
					sa2 = sa.GetNextReminderOccurrence();
					if (sa2 == null)
						continue;
				}

				td = sa2.GetReminderDateTime();
				if(td < next)
				{
					next = td;
					reminderAppointment = sa2;
				}
			}

			if(reminderAppointment != null)
			{
				// If the earliest reminder is already due it fires now; otherwise it is handed to
				// StartReminderInternal to arm the timer.
				if (next <= DateTime.Now)
				{
					FireReminder();
					return;
				}

				StartReminderInternal(reminderAppointment);
				return;
			}
		}

		private void StartReminder(object sender, System.EventArgs e)
		{
			reminderTimer.Stop();
			
			if(reminderAppointment == null)
			{
				CheckNextReminder();
				return;
			}
			
			// The tick fires the reminder only if the timer was started no earlier than its last
			// stop. A stop recorded after the last start means this tick belongs to an interval
			// that was later replaced.
			if(timerStartedAt >= timerStoppedAt)
			{
				// fire event and reset timer.
				FireReminder();
			}
		}

		private void FireReminder()
		{
			reminderTimer.Stop();
			
			// CheckNextReminder below replaces reminderAppointment, so the appointment that fired
			// is kept here for the Reminder event.
			ScheduleAppointment saReminderOwner = reminderAppointment;
			timerStoppedAt = DateTime.Now;

			// Occurrences keep the fired flag on their master's reminder, so the flag is set there
			// when a master with a reminder exists. It is set before the rescan below, which would
			// otherwise find the same reminder due again.
			if(reminderAppointment.MasterAppointment != null
				&& reminderAppointment.MasterAppointment.Reminder != null)
			{
				reminderAppointment.MasterAppointment.Reminder.SetFired(true);
			}
			else
				reminderAppointment.Reminder.SetFired(true);

			// Resetting to MaxValue lets the rescan below arm any reminder, however late, since
			// StartReminderInternal only accepts times earlier than nextReminderTime.
			nextReminderTime = DateTime.MaxValue;
			reminderAppointment = null;

			AppointmentEventArgs ev = new AppointmentEventArgs(saReminderOwner);
			OnReminder(ev);

			CheckNextReminder();
		}

		internal void TriggerReminder(ScheduleAppointment sa)
		{
			if (reminderTimer == null)
				return;
				
			// The changed reminder is due (again) at its new time.
			sa.Reminder.SetFired(false);

			// The appointment being changed is the one already armed (or the series it is an occurrence
			// of), and its time may have moved later, so the pending reminder is dropped and every
			// appointment is rescanned.
			if(reminderAppointment != null && (sa.MasterAppointment ?? sa) == (reminderAppointment.MasterAppointment ?? reminderAppointment))
			{
				reminderAppointment = null;
				nextReminderTime = DateTime.MaxValue;
				CheckNextReminder();
				return;
			}

			// For recurring appointments the reminder belongs to the master's next occurrence, not
			// to the changed appointment itself.
			if (sa.MasterAppointment != null || sa.recurrenceState == RecurrenceState.Master)
			{
				ScheduleAppointment saReminderOwner = null;

				if (sa.recurrenceState == RecurrenceState.Master)
					saReminderOwner = sa.GetNextReminderOccurrence();
				else
					saReminderOwner = sa.MasterAppointment.GetNextReminderOccurrence();

				if (saReminderOwner != null)
					StartReminderInternal(saReminderOwner);

				return;
			}


			StartReminderInternal(sa);
		}

		#endregion

		#region Other events

        internal UIEffects GetUiEffects()
        {
            // The effect bitmaps are loaded once from embedded resources, with magenta made
            // transparent. The result is cached, and null is returned when theming is off.
            if (ThemedAreas != ThemedArea.None && ThemeRenderer.IsThemeActive(this.VisualStyle == VisualStyle.Office2003))
            {
                if (uiEffects == null)
                {
                    Bitmap resizePattern = ScheduleResources.Bitmap(typeof(Schedule), "62-handle-diagonal-nw.gif");
                    Bitmap glowPattern = ScheduleResources.Bitmap(typeof(Schedule), "62-handle-diagonal-nw-win2000.gif");
                    if (resizePattern != null)
                        resizePattern.MakeTransparent(Color.Magenta);

                    if (glowPattern != null)
                        glowPattern.MakeTransparent(Color.Magenta);
                    uiEffects = new UIEffects(resizePattern, glowPattern, CaptionForeColor);
                }

                return uiEffects;
            }

            return null;
        }


		internal void ResetLastStyles()
		{
			AllDayAreaBackgroundStyle.ApplyVisualStyle(this.VisualStyle);
			WorkingHourBackgroundStyle.ApplyVisualStyle(this.VisualStyle);
			HourBackgroundStyle.ApplyVisualStyle(this.VisualStyle);
			SelectedFormatStyle.ApplyVisualStyle(this.VisualStyle);
			SelectedInactiveFormatStyle.ApplyVisualStyle(this.VisualStyle);
			AppointmentsFormatStyle.ApplyVisualStyle(this.VisualStyle);
			TimeNavigatorFormatStyle.ApplyVisualStyle(this.VisualStyle);
			HeadersFormatStyle.ApplyVisualStyle(this.VisualStyle);
		}

		/// <summary>
		/// Called right after the control's system colors changes.
		/// </summary>
		/// <param name="e">An EventArgs that contains the event data.</param>
		protected override void OnSystemColorsChanged(EventArgs e)
		{		
			base.OnSystemColorsChanged (e);

			ResetLastStyles();

			Invalidate(true);
		}

		#endregion
		
		#region Paint

		/// <summary>
		/// Paint region of the Schedule control
		/// </summary>
		/// <param name="g"></param>
		internal void OnPaintSchedule(Graphics g)
		{			
			// A pending full layout runs instead of drawing the view on this pass.
			if(fullLayoutPending)
			{
				PerformScheduleLayout(g);
				return;
			}

			if(viewDirty)
			{
				if(view == ScheduleView.Day)
				{				
					DrawDayView(g);
					PaintDayLabels();
				}
				else if(view == ScheduleView.MonthView)
					DrawMonthView();
				else
					DrawWeekView();
			}
		}

		/// <summary>
		/// Called when the Schedule needs to render its content.
		/// </summary>
		/// <param name="e">A PaintEventArgs that contains the event data.</param>
		protected override void OnPaint(PaintEventArgs e)
		{
			this.painting = true;
			try
			{
				this.PaintSchedule(e);
			}
			finally
			{
				this.painting = false;
			}
		}

		private void PaintSchedule(PaintEventArgs e)
		{
            Graphics g = e.Graphics;

			if (!Created)
			{
				base.OnPaint(e);
				return;
			}				

			// The effect bitmaps are created here too, so they exist before the caption is drawn.
			if (this.ThemedAreas != ThemedArea.None && ThemeRenderer.IsThemeActive(this.VisualStyle == VisualStyle.Office2003))
			{
				this.AllowVisualStyles = true;
				if (this.uiEffects == null)
				{
					Bitmap resizePattern = ScheduleResources.Bitmap(typeof(Schedule), "62-handle-diagonal-nw.gif");
					Bitmap glowPattern = ScheduleResources.Bitmap(typeof(Schedule), "62-handle-diagonal-nw-win2000.gif");
					if (resizePattern != null)
						resizePattern.MakeTransparent(Color.Magenta);

					if (glowPattern != null)
						glowPattern.MakeTransparent(Color.Magenta);

					uiEffects = new UIEffects(resizePattern, glowPattern, CaptionForeColor);
				}
			}
			else
			{
				this.AllowVisualStyles = false;
			}

			// The plain rendering of the view (see Schedule.SimpleView.cs) is drawn instead of the
			// grid, and the grid's paint-time layout is not run: its week layout moves the
			// Schedule's date (GetFirstDayOfWeek) while painting.
			if (this.UsesSimpleView())
			{
				this.PaintSimpleView(g);
				base.OnPaint(e);
				return;
			}

			OnPaintSchedule(g);

			if (uiEffectsRequested && this.uiEffects == null)
			{
				Bitmap resizePattern = ScheduleResources.Bitmap(typeof(Schedule), "62-handle-diagonal-nw.gif");
				Bitmap glowPattern = ScheduleResources.Bitmap(typeof(Schedule), "62-handle-diagonal-nw-win2000.gif");
				if (resizePattern != null)
					resizePattern.MakeTransparent(Color.Magenta);

				if (glowPattern != null)
					glowPattern.MakeTransparent(Color.Magenta);
				uiEffects = new UIEffects(resizePattern, glowPattern, CaptionForeColor);
			}

			Region oldClip = null;
			Region newClip = null;
			int areaBottom = 0;
            if (view == ScheduleView.MonthView)
            {
                DrawMonthTimeControl(g, e.ClipRectangle);
                PaintMonthLabels(g);
            }
			else
			{
				if (view == ScheduleView.WeekView)
				{
					PaintWeekLabels(g, e.ClipRectangle);
				}
				else
				{
					// Fill the unused space after the data areas.
					DrawEmptySpaceAfterDataAreas(g, ClientRectangle, emptyAreaStyle, BackgroundImage, e.ClipRectangle);

					// Calculate the area of the rendered hours when the day is showing
					// a scrollbar. The graphics area is limited to this bottom zone.
					if (!autoFitHours && dayLayouts.Count > 0)
					{
						// Index of the last visible row. With DayEndHour 18 and a scale value of 2
						// this is 18 * 2 - 1 = 35.
						int hourEnd = DayEndHour * (60 / Math.Max(1, minuteInterval)) - 1;
						areaBottom = ClientRectangle.Top + headerHeight + (hourEnd + 1 - firstVisibleRow) * rowHeight;

						Rectangle r;
						// When the hour rows end above the client bottom, drawing is clipped to
						// that bottom so appointments do not paint over the empty area below.
						if(ClientRectangle.Bottom > areaBottom)
						{
							// Clipping will be needed in this case.
							r = this.ClientRectangle;
							r.Height = (areaBottom - ClientRectangle.Top);
							newClip = new Region(r);
							oldClip = g.Clip;
							g.Clip = newClip;
						}
						else
							areaBottom = 0;
					}

					PaintTimeNavigator(g, e.ClipRectangle);
					RefreshHeaderLayout(g, areaBottom);
					PaintDayView(g, e.ClipRectangle);
				}
			}

			// The appointments are painted the same way in month, week or day view.
			PaintAppointments(e);

			// The clip is restored before the caption and beeper are drawn, so those are not cut
			// off.
			if (newClip != null)
			{
				newClip.Dispose();
				newClip = null;
				e.Graphics.Clip = oldClip;
			}

			base.DrawCaption(g, uiEffects);

			// Paint notification Beeper.
			DrawReminderBeeper();

			base.OnPaint(e);
		}

		private void PaintAppointments(PaintEventArgs e)
		{
			// Selected appointments are drawn in a second pass so they appear on top of
			// overlapping unselected ones.
			if(view == ScheduleView.Day)
			{
				foreach(AppointmentRenderer item in appointmentItems)
				{
					if(item.Appointment.Selected)
						continue;

					Rectangle r = Rectangle.Intersect(e.ClipRectangle, item.Bounds);
					if(r.IsEmpty)
						continue;

					item.Draw(e.Graphics);
				}
				foreach(AppointmentRenderer item in appointmentItems)
				{
					if(!item.Appointment.Selected)
						continue;

					Rectangle r = Rectangle.Intersect(e.ClipRectangle, item.Bounds);
					if(r.IsEmpty)
						continue;


					item.Draw(e.Graphics);
				}
			}
			else
			{
				foreach(AppointmentRenderer item in appointmentItems)
				{
					Rectangle r = Rectangle.Intersect(e.ClipRectangle, item.Bounds);
					if(r.IsEmpty)
						continue;

					item.Draw(e.Graphics);
				}
			}
		}
        #endregion
     
		#region Others

		/// <summary>
		/// Gets the stored filters of the control.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ScheduleStoredFilterCollection StoredFilters { get { return storedFilters; } }
		
		#endregion
		
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Schedule));
			this.Size = new System.Drawing.Size(200, 200);
		}

		#region IScheduleDropDownParent Members
		internal void FireSelectedAppointmentsChanged()
		{
			OnSelectedAppointmentsChanged(EventArgs.Empty);
		}

		/// <summary>
		/// Specifies whether the Schedule control has multiple appointment owners.
		/// </summary>
		[
		Description("Indicates whether the control has multiple appointment owners."),
		DefaultValue(false)
		]
		public bool MultiOwner
		{
			get { return multiOwner; }
			set
			{
				if (multiOwner != value )
				{
					multiOwner = value;
					RefreshOwners(false);
				}
			}
		}

		private OwnerDropDownList GetNewDropDownListBox()
		{
			// The themed list is created under an asserted unmanaged-code permission. If that is
			// refused, a plain OwnerDropDownList is used instead.
			SecurityPermission sp = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
			sp.Assert();
			try
			{
				return GetNewDropDownListBoxEx();
			}
			catch (System.Security.SecurityException)
			{
				return new OwnerDropDownList(ThemedAreas);
			}
			finally
			{
				CodeAccessPermission.RevertAssert();
			}
		}

		private OwnerDropDownList GetNewDropDownListBoxEx()
		{

			return new OwnerDropDownList(ThemedAreas);
		}

		private void ShowOwnersDropDownList() 
		{
			if (!showOwnerList)
				return;
			
			if (ownerDropDown == null)
			{
				ownerDropDown = GetNewDropDownListBox();
				ownerDropDown.schedule = this;
				ownerDropDown.Visible = false;
				
				this.Controls.Add(ownerDropDown);

			}

            ownerListShown = true;
			ownerListOpen = true;
			Graphics g = this.CreateGraphics();

			// List height is one item per owner plus the border on both sides: 4 owners at 18 px
			// with a 1 px border give 74 px.
			int neededHeight = ownerList.Count * ownerItemHeight + listBorder * 2;
			int width = ownerHeaderBounds.Width - ownerItemHeight;
			int calculatedWidth = 0;

			Font font;
			if (view == ScheduleView.Day)
				font = DayFont;
			else if (view == ScheduleView.WeekView)
				font = WeekFont;
			else
				font = MonthFont;

			StringFormat format = new StringFormat();
			format.LineAlignment = StringAlignment.Center;
			format.Alignment = StringAlignment.Near;
			format.FormatFlags |= StringFormatFlags.NoWrap;

			bool hasImages = false;
			foreach (ScheduleAppointmentOwner s in ownerList)
			{
				// The list is at least as wide as the header minus one item height, and widens to
				// the longest owner text plus one item height.
				calculatedWidth = (int)g.MeasureString(s.Text, font, 0, format).Width  + ownerItemHeight;
				if (calculatedWidth > width)
				{
					width = calculatedWidth;
					if (s.ImageIndex != -1)
						hasImages = true;
				}
			}

			width += 5;

			if (hasImages && GetImageList() != null)
				width += GetImageList().ImageSize.Width + 5;

			g.Dispose();
			g = null;
			format.Dispose();
			format = null;

			Size dropDownSize = new Size(width, neededHeight);

			Point pos = new Point(ownerHeaderBounds.Left, ownerHeaderBounds.Bottom);
			pos = PointToScreen(pos);

			ownerDropDown.BackColor = SystemColors.Menu;
			ownerDropDown.ForeColor = SystemColors.MenuText;

			ownerDropDown.SelectedOwner = CurrentOwner;
			ownerDropDown.formatStyle = ownerListStyle;

			Rectangle r = new Rectangle(pos, dropDownSize);
			ShowDropDown(r, true);

		}

		internal void RefreshOwners(bool raiseOwnersChanged)
		{
			relayoutRequired = true;

			// An owner being edited in place is committed first, because owner columns are about
			// to be rebuilt.
			if (ownerTextEditor != null)
			{
				ownerTextEditor.Dispose();
				ownerTextEditor = null;
			}

			if (ownerItems.Count > 0)
			{
				hasOwnerItems = true;
				// The owner binding is kept only while it still points at ownerItems.
				if (CurrentOwner != null && ownerBinding.Source != ownerItems)
					ownerBinding = null;
			}
			else
			{
				hasOwnerItems = false;
				ownerBinding = null;
			}

			if (MultiOwner)
			{
				BuildOwnerColumns();
				// With several owners, the first owner becomes current if none is set.
				if (CurrentOwner == null && ownerList.Count > 0)
					CurrentOwner = (ScheduleAppointmentOwner)ownerList[0];
			}

			appointmentsLayoutDirty = true;
			PerformScheduleLayout(null);

			// OwnersChanged is raised only when at least one owner exists.
			if (raiseOwnersChanged && Owners.Count > 0)
				OnOwnersChanged(EventArgs.Empty);

			Invalidate();
		}

		/// <summary>
		/// Notifies the owners' list was closed and refreshes the current owner.
		/// </summary>
		/// <param name="cancel">True to indicate the current owner hasn't change.</param>
		void IScheduleDropDownParent.OnDropListHide(bool cancel)
		{
			HideOwnersdropDownList(cancel);
		}

		private void HideOwnersdropDownList(bool canceled) 
		{
			ownerHeaderPressed = false;
			ownerListOpen = false;

			ownerDropDown.CloseList();

			if (!canceled)
			{
				// The chosen owner is read before the list is disposed below.
				if (ownerDropDown.SelectedOwner != null)
					CurrentOwner = ownerDropDown.SelectedOwner;
			}

			if (ownerDropDown != null)
			{
				ownerDropDown.Dispose();
				ownerDropDown = null;
			}

		}


		#endregion
		
		#region Public properties

		/// <summary>
		/// Specifies the numbers of day to display in a Schedule control's DayView.
		/// </summary>
		/// <remarks>
		/// Use this property to change the number of days visible by the Schedule
		/// control.
		/// </remarks>
		[DefaultValue(-1), Description("Indicates the number of day columns visible in a Schedule control.")]
		public int DayColumns
		{
			get { return dayColumnCount; }
			set
			{
				// Changing the column count relayouts only in day view; other views pick it up
				// when they next lay out.
				if (dayColumnCount != value)
				{
					dayColumnCount = value;
					
					if (view == ScheduleView.Day)
						RecalcLayout();
				}
			}
		}

		/// <summary>
		/// Indicates whether the owners' list should be displayed in month and week view.
		/// </summary>
		[
		Description("Indicates whether the owners' list should be displayed in month and week view.."),
		DefaultValue(true)
		]
		public bool ShowOwnerList
		{
			get { return showOwnerList; }
			set
			{
				if (showOwnerList != value)
				{
					showOwnerList = value;
					Invalidate();
				}
			}
		}

		#endregion

		#region Dates

		internal void UpdateVisibleDates()
		{
			// The flag blocks nested calls while visible dates are being updated.
			if (!updatingDates)
			{
				updatingDates = true;

				// Week, month and work-week views rebuild their own date ranges and return before
				// DatesChanged is raised.
				if (View != ScheduleView.Day)
				{
					appointmentsLayoutDirty = true;
					fullLayoutPending = true;

					if (View == ScheduleView.WorkWeek)
					{
						appointmentsLayoutDirty = true;
						fullLayoutPending = true;
						SetDate(currentDate);
						updatingDates = false;
						return;
					}

					RebuildWeeks();
					RefreshScrollRange();
					updatingDates = false;
					return;
				}

				EventArgs e = new EventArgs();
				appointmentsLayoutDirty = true;
				fullLayoutPending = true;

				if (calendar != null)
				{
					calendar.Invalidate();
					calendar.Invalidate();
				}

				RefreshScrollRange();
				relayoutRequired = true;

				// firstVisibleDate follows the first visible date in day view. When no dates are
				// visible it keeps its previous value.
				if (dates.Count > 0)
					firstVisibleDate = dates[0];

				OnDatesChanged(e);
				updatingDates = false;
			}
		}

		#endregion

		#region Appointment events

		/// <summary>
		/// Occurs when an appointment should be reminded to the user.
		/// </summary>
		[Description("Event fired when an appointment should be reminded to the user.")]
		public event AppointmentEventHandler Reminder
		{
			add { Events.AddHandler(EventReminder, value); }
			remove { Events.RemoveHandler(EventReminder, value); }
		}

		/// <summary>
		/// Raises the Reminder event.
		/// </summary>
		/// <param name="e">An AppointmentEventArgs that contains the event data.</param>
		protected virtual void OnReminder(AppointmentEventArgs e)
		{
			AppointmentEventHandler handler = Events[EventReminder] as AppointmentEventHandler;
			if (handler != null)
				handler(this, e);
		}

		/// <summary>
		/// Occurs when a row in the data source is read and a new ScheduleAppointment is created.
		/// </summary>
		[Description("Event fired when a row in the data source is read resulting in the creation of a new ScheduleAppointment.")]
		public event AppointmentEventHandler AppointmentRead
		{
			add { Events.AddHandler(EventAppointmentRead, value); }
			remove { Events.RemoveHandler(EventAppointmentRead, value); }
		}

		internal event EventHandler AppointmentsRefreshed
		{
			add { Events.AddHandler(EventAppointmentsRefreshed, value); }
			remove { Events.RemoveHandler(EventAppointmentsRefreshed, value); }
		}

		internal void OnAppointmentsRefreshed(EventArgs e)
		{
			EventHandler handler = Events[EventAppointmentsRefreshed] as EventHandler;
			if (handler != null)
				handler(this, e);
		}

		/// <summary>
		/// Occurs when a ScheduleAppointment is added to the Appointments collection.
		/// </summary>
		[Description("Event fired when a ScheduleAppointment was added to the Appointments collection")]
		public event AppointmentEventHandler AppointmentAdded
		{
			add { Events.AddHandler(EventAppointmentAdded, value); }
			remove { Events.RemoveHandler(EventAppointmentAdded, value); }
		}

		/// <summary>
		/// Raises the AppointmentRead event.
		/// </summary>
		/// <param name="e">An AppointmentEventArgs that contains the event data.</param>
		protected virtual void OnAppointmentRead(AppointmentEventArgs e)
		{
			AppointmentEventHandler handler = Events[EventAppointmentRead] as AppointmentEventHandler;
			if (handler != null)
				handler(this, e);
		}

		internal void FireAppointmentAdded(ScheduleAppointment sa)
		{
			// While appointment events are suspended, reminders of added appointments are not
			// scheduled either.
			if (suspendAppointmentEvents || !raiseAppointmentEvents)
				return;

			if (sa.HasReminder())
			{
				if (sa.MasterAppointment != null || sa.RecurrenceState == RecurrenceState.Master)
				{
					ScheduleAppointment saReminderOwner = null;

					if (sa.recurrenceState == RecurrenceState.Master)
						saReminderOwner = sa.GetNextReminderOccurrence();
					else
						saReminderOwner = sa.MasterAppointment.GetNextReminderOccurrence();

					if (saReminderOwner != null)
						StartReminderInternal(saReminderOwner);
				}
				else
					StartReminderInternal(sa);
			}

			AppointmentEventArgs e = new AppointmentEventArgs(sa);
			// Appointments loaded or put back (raiseAppointmentAdded false) keep their reminders but are not announced as added.
			if (raiseAppointmentAdded) OnAppointmentAdded(e);
		}

		/// <summary>
		/// Raises the AppointmentAdded event.
		/// </summary>
		/// <param name="e">An AppointmentEventArgs that contains the event data.</param>
		protected virtual void OnAppointmentAdded(AppointmentEventArgs e)
		{
			AppointmentEventHandler handler = Events[EventAppointmentAdded] as AppointmentEventHandler;
			if (handler != null)
				handler(this, e);
		}

		/// <summary>
		/// Occurs when a ScheduleAppointment is removed from the Appointments collection.
		/// </summary>
		[Description("Event fired when a ScheduleAppointment was removed from the Appointments collection")]
		public event AppointmentEventHandler AppointmentRemoved
		{
			add { Events.AddHandler(EventAppointmentRemoved, value); }
			remove { Events.RemoveHandler(EventAppointmentRemoved, value); }
		}

		/// <summary>
		/// Occurs when an occurrence in a recurrence pattern is removed.
		/// </summary>
		[Description("Event fired when an occurrence in a recurrence pattern removed.")]
		public event AppointmentEventHandler RecurrentAppointmentRemoved
		{
			add { Events.AddHandler(EventRecurrentAppointmentRemoved, value); }
			remove { Events.RemoveHandler(EventRecurrentAppointmentRemoved, value); }
		}

		/// <summary>
		/// Raises the RecurrentAppointmentRemoved event.
		/// </summary>
		/// <param name="e">An AppointmentEventArgs that contains the event data.</param>
		protected virtual void OnRecurrentAppointmentRemoved(AppointmentEventArgs e)
		{
			AppointmentEventHandler handler = Events[EventRecurrentAppointmentRemoved] as AppointmentEventHandler;
			if (handler != null)
				handler(this, e);
		}

		internal void FireAppointmentRemoved(ScheduleAppointment sa)
		{
			if (suspendAppointmentEvents || !raiseAppointmentEvents)
				return;

			// Removing the appointment whose reminder is armed (or the series it is an occurrence of)
			// starts a rescan for the next one.
			if (reminderAppointment != null && (sa.MasterAppointment ?? sa) == (reminderAppointment.MasterAppointment ?? reminderAppointment))
			{
				reminderAppointment = null;
				nextReminderTime = DateTime.MaxValue;
				CheckNextReminder();
			}

			if (!sa.suppressRemovedEvent)
			{
				AppointmentEventArgs e = new AppointmentEventArgs(sa);
				OnAppointmentRemoved(e);
			}
		}

		/// <summary>
		/// Raises the AppointmentRemoved event.
		/// </summary>
		/// <param name="e">An AppointmentEventArgs that contains the event data.</param>
		protected virtual void OnAppointmentRemoved(AppointmentEventArgs e)
		{
			AppointmentEventHandler handler = Events[EventAppointmentRemoved] as AppointmentEventHandler;
			if (handler != null)
				handler(this, e);
		}

		/// <summary>
		/// Occurs when a property of a ScheduleAppointment in the Appointments collection is changing.
		/// </summary>
		[Description("Event fired when one of the ScheduleAppointment objects in the Appointments collection is changing in one its properties")]
		public event AppointmentChangeCancelEventHandler AppointmentChanging
		{
			add { Events.AddHandler(EventAppointmentChanging, value); }
			remove { Events.RemoveHandler(EventAppointmentChanging, value); }
		}

		internal void FireAppointmentChanging(AppointmentChangeCancelEventArgs e)
		{
			if (suspendAppointmentEvents || !raiseAppointmentEvents)
				return;

			OnAppointmentChanging(e);
		}

		/// <summary>
		/// Raises the AppointmentChanging event.
		/// </summary>
		/// <param name="e">An AppointmentChangeCancelEventArgs that contains the event data.</param>
		protected virtual void OnAppointmentChanging(AppointmentChangeCancelEventArgs e)
		{
			AppointmentChangeCancelEventHandler handler = Events[EventAppointmentChanging] as AppointmentChangeCancelEventHandler;
			if (handler != null)
				handler(this, e);
		}

		/// <summary>
		/// Occurs when a property of a ScheduleAppointment in the Appointments collection has changed.
		/// </summary>
		[Description("Event fired when one of the ScheduleAppointment objects in the Appointments collection has changed in one its properties")]
		public event AppointmentChangeEventHandler AppointmentChanged
		{
			add { Events.AddHandler(EventAppointmentChanged, value); }
			remove { Events.RemoveHandler(EventAppointmentChanged, value); }
		}

		internal void FireAppointmentChanged(ScheduleAppointment sa, AppointmentChange change)
		{
			if (suspendAppointmentEvents || !raiseAppointmentEvents)
				return;

			// A bound appointment stands for its row: the row's member fields take its values.
			if (sa.recurrenceState != RecurrenceState.Occurrence && sa.DataRow != null && AutoSaveOnPropertyChange(change))
			{
				AddEditingAppointment(sa);
				UpdateRecurrenceInDataSource(sa);
				UpdateSettingsInDataSource(sa);
			}

			AppointmentChangeEventArgs e = new AppointmentChangeEventArgs(sa, change);
			OnAppointmentChanged(e);

			// Reminders are rescheduled only after handlers have run, and only for changes that
			// can move the reminder time; turning a reminder off drops it if it is the one armed.
			if (e.Appointment.Reminder.Enabled || e.PropertyChanged == AppointmentChange.ReminderEnabled)
			{
				switch (e.PropertyChanged)
				{
					case AppointmentChange.StartTime:
					case AppointmentChange.StartTimeEndTime:
					case AppointmentChange.ReminderInterval:
					case AppointmentChange.ReminderEnabled:
						TriggerReminder(sa);
						break;
				}
			}
		}

		/// <summary>
		/// Raises the AppointmentChanged event.
		/// </summary>
		/// <param name="e">An AppointmentChangeEventArgs that contains the event data.</param>
		protected virtual void OnAppointmentChanged(AppointmentChangeEventArgs e)
		{
			AppointmentChangeEventHandler handler = Events[EventAppointmentChanged] as AppointmentChangeEventHandler;
			if (handler != null)
				handler(this, e);
		}

		/// <summary>
		/// Occurs after the appointment collection is loaded.
		/// </summary>
		[Description("Event fired after the appointment collection is loaded using the LoadAppointments methos.")]
		public event EventHandler AppointmentsLoaded
		{
			add { Events.AddHandler(EventAppointmentsLoaded, value); }
			remove { Events.RemoveHandler(EventAppointmentsLoaded, value); }
		}

		/// <summary>
		/// Raises the AppointmentsLoaded event.
		/// </summary>
		/// <param name="e">An EventArgs that contains the event data.</param>
		protected virtual void OnAppointmentsLoaded(EventArgs e)
		{
			EventHandler handler = Events[EventAppointmentsLoaded] as EventHandler;
			if (handler != null)
				handler(this, e);
		}

		#endregion

		#endregion
	}
}
