namespace Janus.Windows.Schedule
{
	using System;
	using System.Collections;
	using System.ComponentModel;
	using System.Drawing;
	using System.Windows.Forms;
	using Janus.Windows.Common;
	using Janus.Windows.Common.Layouts;

	public partial class Schedule : ScrollableBase, IJanusXmlLayoutsSupport, ISupportInitialize, IJanusControl, IJanusFieldOwner, ITextBoxOwner
	{
		/// <summary>
		/// Specifies the interval in which the hour is divided.
		/// </summary>
		[DescriptionAttribute("Specifies the interval in which the hour is divided")]
		[DefaultValueAttribute(Janus.Windows.Schedule.Interval.ThirtyMinutes)]
		[CategoryAttribute("Dates/Times")]
		[LocalizableAttribute(true)]
		public Interval Interval
		{
			get
			{
				return this.interval;
			}
			set
			{
				if (!Enum.IsDefined(typeof(Interval), value))
				{
					throw new InvalidEnumArgumentException();
				}
				if (this.interval != value)
				{
					if (this.view == ScheduleView.DayView)
					{
						// The enum's integer value divides 60, and minuteInterval is then used as the slot
						// length in minutes: a value of 4 gives 15. minuteInterval must be set before
						// AlignRangeToInterval, which rounds with it. interval changes only after the
						// range is aligned.
						this.minuteInterval = 60 / (int)value;
						this.AlignRangeToInterval();
						this.interval = value;
						this.RefreshHours();
						this.Relayout(null);
						// The first visible time goes through ClampToVisibleHours so that it fits the new slot
						// size.
						this.FirstVisibleTime = this.ClampToVisibleHours(this.FirstVisibleTime);
					}
					else
					{
						this.interval = value;
						this.minuteInterval = 60 / (int)this.interval;
					}
					this.OnIntervalChanged(EventArgs.Empty);
				}
			}
		}

		private void AlignRangeToInterval()
		{
			TimeSpan time = this.selectionRange.Start.TimeOfDay;
			// Minutes are rounded down to a multiple of minuteInterval. With minuteInterval = 15, a start of 9:07 gives
			// 540, which is 9:00.
			int min = time.Hours * 60 + time.Minutes / this.minuteInterval * this.minuteInterval;
			DateTime tmpStart = this.selectionRange.Start.Date.AddMinutes(min);

			time = this.selectionRange.End.TimeOfDay;
			int max = time.Hours * 60 + time.Minutes / this.minuteInterval * this.minuteInterval;
			// A range that rounds to zero or negative length is widened to one slot. With minuteInterval = 15,
			// 9:07–9:10 becomes 9:00–9:15.
			if (max <= min)
				max += this.minuteInterval;

			this.SetSelectionRange(tmpStart, this.selectionRange.End.Date.AddMinutes(max));

			this.selectionStart = this.selectionRange.Start;
			this.caretDate = this.selectionStart;
		}

		/// <summary>
		/// Gets or sets a value indicating how to highlight a selected appointment when the control 
		/// losses the focus. 
		/// </summary>
		[Description("Indicates the way the selected item in the control is highlighted when the control loses focus")]
		[DefaultValue(HideSelection.HideSelection)]
		public HideSelection HideSelection
		{
			get
			{
				return this.hideSelection;
			}
			set
			{
				if (this.hideSelection != value)
				{
					this.hideSelection = value;
					Invalidate();
				}
			}
		}
		/// <summary>
		/// Overrides background painting so that no background is drawn.
		/// </summary>
		protected override void OnPaintBackground(PaintEventArgs e)
		{
		}
		/// <summary>
		/// Determines whether the Schedule control should scroll its contents when the user 
		/// drag the scroll thumb along the vertical scroll bar.
		/// </summary>
		[Category("Behavior")]
		[DefaultValue(true)]
		[Description("Determines whether the Schedule control should scroll its contents when the user drag the scroll thumb along the vertical scroll bar.")]
		public bool ContinuousScroll
		{

			get
			{
				return this.continuousScroll;
			}
			set
			{
				this.continuousScroll = value;
			}
		}

		private int GetRowCount()
		{
			// With DayStartHour 8 and minuteInterval = 30 this is 16.
			return (this.DayStartHour * 60) / this.minuteInterval;
		}
		private void ScrollToPreviousDate()
		{
			if (this.view == ScheduleView.DayView)
			{
				this.StepBackOneDay();
				return;
			}

			// In week and month views one scroll-bar unit is one week, so the difference in units
			// times 7 gives the shift in days.
			int iday = (base.verticalScroll.Value - this.firstVisibleRow) * 7;

			int dnumber = 7;
			if (this.view == ScheduleView.MonthView)
			{
				// Month view shows weeks weeks at once, so its visible span is weeks * 7 days. Week
				// view shows 7.
				dnumber = this.weeks * 7;
			}

			DateTime date = this.currentDate.AddDays(iday);
			// A shift is rejected if the last visible day would fall after EndDay(maxDate) or the first
			// before FirstDay(minDate). The scroll bar is then set back to firstVisibleRow and currentDate is left unchanged.
			if (date.AddDays(dnumber - 1) > this.EndDay(this.maxDate))
			{
				base.verticalScroll.Value = this.firstVisibleRow;
				return;
			}
			if (date < this.FirstDay(this.minDate))
			{
				base.verticalScroll.Value = this.firstVisibleRow;
				return;
			}
			this.firstVisibleRow = base.verticalScroll.Value;
			this.currentDate = this.currentDate.AddDays(iday);
			this.appointmentsLayoutDirty = true;
			this.Relayout(null);
			Invalidate();
		}


		private void SetVerticalScrollValue(int value)
		{
			if (value != this.firstVisibleRow)
			{
				// This uses the same rule as ScrollToPreviousDate: one unit is seven days, and an
				// out-of-range position puts the scroll bar back to firstVisibleRow.
				int iday = (value - this.firstVisibleRow) * 7;
				int dnumber = 7;

				if (this.view == ScheduleView.MonthView)
				{
					dnumber = this.weeks * 7;
				}

				DateTime date = this.currentDate.AddDays(iday);
				if (date.AddDays(dnumber - 1) > this.EndDay(this.maxDate))
				{
					base.verticalScroll.Value = this.firstVisibleRow;
					return;
				}
				if (date < this.FirstDay(this.minDate))
				{
					base.verticalScroll.Value = this.firstVisibleRow;
					return;
				}
				this.firstVisibleRow = value;
				this.currentDate = date;
				this.appointmentsLayoutDirty = true;
				this.Relayout(null);
				OnScroll(EventArgs.Empty);
				Invalidate();
			}
			// hiddenAppointmentsWindow is disposed on every call, even when the position did not change.
			if (this.hiddenAppointmentsWindow != null)
			{
				this.hiddenAppointmentsWindow.Dispose();
				this.hiddenAppointmentsWindow = null;
			}
		}

		/// <summary>
		/// Raises the <see cref="Scrolling"/> event.
		/// </summary>
		/// <param name="e">A System.ComponentModel.CancelEventArgs that contains the event data. </param>
		protected internal override void OnScrolling(System.ComponentModel.CancelEventArgs e)
		{
			if (!this.ValidateEditorText())
				e.Cancel = true;
		}
		protected internal override void OnVerticalScroll(ScrollEventType eventType)
		{
			// The plain rendering scrolls its time rows as the bar's value changes.
			if (this.UsesSimpleView())
				return;
			if (this.view != ScheduleView.DayView)
			{
				if (!this.ValidateEditorText()) return;
				switch (eventType)
				{
					case ScrollEventType.SmallDecrement:
						SetVerticalScrollValue(this.firstVisibleRow - 1);
						break;
					case ScrollEventType.SmallIncrement:
						SetVerticalScrollValue(this.firstVisibleRow + 1);
						break;
					case ScrollEventType.LargeDecrement:
						SetVerticalScrollValue(this.firstVisibleRow - base.verticalScroll.LargeChange);
						break;
					case ScrollEventType.LargeIncrement:
						SetVerticalScrollValue(this.firstVisibleRow + base.verticalScroll.LargeChange);
						break;
					case ScrollEventType.ThumbPosition:
						SetVerticalScrollValue(base.verticalScroll.Value);
						break;
					case ScrollEventType.EndScroll:
						SetVerticalScrollValue(base.verticalScroll.Value);
						break;
				}
				// With ContinuousScroll set, firstVisibleRow is made to follow the scroll-bar position after
				// the call.
				if (this.firstVisibleRow != base.verticalScroll.Value && this.continuousScroll) this.firstVisibleRow = base.verticalScroll.Value;
			}
		}
		internal override void OnAreaStyleChanged(EventArgs e)
		{
			this.c();
			this.aC();
		}
		internal VisualStyle GetInvalidStyle(ScheduleArea invalidArea)
		{

			VisualStyle locStyle = VisualStyle.Default;

			switch (invalidArea)
			{
				case ScheduleArea.AllDayArea:
					locStyle = this.VisualStyleAreas.AllDayAreaStyle;
					break;
				case ScheduleArea.AppointmetsBorder:
					locStyle = this.VisualStyleAreas.AppointmentsBorder;
					break;
				case ScheduleArea.ControlBorder:
					locStyle = this.VisualStyleAreas.ControlBorderStyle;
					break;
				case ScheduleArea.GridLine:
					locStyle = this.VisualStyleAreas.GridLineStyle;
					break;
				case ScheduleArea.Headers:
					locStyle = this.VisualStyleAreas.HeadersStyle;
					break;
				case ScheduleArea.TimeNavigator:
					locStyle = this.VisualStyleAreas.TimeNavigatorStyle;
					break;
			}

			// An area left at Default takes the control's own VisualStyle.
			if (locStyle == VisualStyle.Default)
				locStyle = this.VisualStyle;

			return locStyle;
		}
		private void ChangeStyle(ScheduleFormatStyle fs, VisualStyle style)
		{
			if (fs.visualStyle != style)
			{
				fs.ApplyVisualStyle(style);
			}
		}
		internal override void InvalidateAreasStyle(ScheduleArea invalidArea)
		{
			// The control border is handled by the base class, and this method returns without
			// invalidating.
			if (invalidArea == ScheduleArea.ControlBorder)
			{
				base.InvalidateAreasStyle(invalidArea);
				return;
			}

			VisualStyle style = this.GetInvalidStyle(invalidArea);
			// Only these three areas carry a format style. The others are just repainted.
			switch (invalidArea)
			{
				case ScheduleArea.AllDayArea:
					ChangeStyle(this.AllDayAreaBackgroundStyle, style);
					break;
				case ScheduleArea.Headers:
					ChangeStyle(this.HeadersFormatStyle, style);
					break;
				case ScheduleArea.TimeNavigator:
					ChangeStyle(this.TimeNavigatorFormatStyle, style);
					break;
			}

			Invalidate(true);
		}

		protected override void OnScrollBarScroll(int scrollCode)
		{
			if (this.UsesSimpleView())
			{
				if (scrollCode == 0 || scrollCode == 1)
					this.SimpleScroll();
				return;
			}
			// While ValidateEditorText() is false, the scroll bars are pushed back to their stored positions and
			// the content stays where it is.
			if (!this.ValidateEditorText())
			{
				switch (scrollCode)
				{
					// Codes 7, 8 and 12 are tracked through horizontalScroll and firstColumn. All other codes go
					// through verticalScroll.
					case 7:
					case 8:
					case 12:
						base.horizontalScroll.Value = this.firstColumn;
						break;
					default:
						if (this.view != ScheduleView.DayView)
						{
							base.verticalScroll.Value = this.firstVisibleRow;
							return;
						}
						// In day view the stored vertical position is timeRowScroll.GetPosition(), or 0 when timeRowScroll is
						// null.
						int t = 0;
						if (this.timeRowScroll != null)
						{
							t = this.timeRowScroll.GetPosition();
						}
						base.verticalScroll.Value = t;
						break;
				}
				return;
			}

			switch (scrollCode)
			{
				case 7:
				case 8:
				case 12:
					this.firstColumn = base.horizontalScroll.Value;
					if (this.firstColumn < 0)
						this.firstColumn = 0;

					RefreshHours();
					OnScroll(EventArgs.Empty);
					return;

				case 0:
					if (this.view == ScheduleView.DayView)
					{
						this.StepBackOneDay();
					}
					else
					{
						base.verticalScroll.Value = this.firstVisibleRow;
					}
					return;
				case 1:
					if (this.view != ScheduleView.DayView && !this.ContinuousScroll)
					{
						this.StepBack();
					}
					if (this.ContinuousScroll) ScrollToPreviousDate();
					return;
			}
		}
		/// <summary>
		/// Indicates whether the Schedule displays a <see cref="ToolTip"/> for the appointmentss
		/// when its contents are not fully displayed.
		/// </summary>
		/// <remarks>
		/// <para>When the property is set true, a <see cref="global::System.Windows.Forms.ToolTip">ToolTip</see> will be shown if the mouse stops over an appointment
		/// which is not long enough to dispaly the subject.</para>
		/// </remarks>
		[DefaultValue(true)]
		[Description("Indicates whether the Schedule displays a ToolTip for the appointments when its contents are not fully displayed.")]
		public bool ShowToolTips
		{
			get
			{
				return this.showToolTips;
			}
			set
			{
				this.showToolTips = value;
			}
		}


		/// <summary>
		/// Moves all the dragging appointments of specified time.
		/// </summary>
		private void AddTimeSpanToAppointments(TimeSpan span, ScheduleAppointmentOwner csa)
		{
			this.dragDate = this.dragDate.Add(span);
			// The loop runs over a copy of selectedAppointments, so changes made to selectedAppointments while appointments move do
			// not break the enumeration.
			ArrayList arrayList = new ArrayList();
			foreach (ScheduleAppointment sa in this.selectedAppointments)
			{
				arrayList.Add(sa);
			}
			foreach (ScheduleAppointment sa in arrayList)
			{
				DateTime date = sa.StartTime.Add(span);
				DateTime value2 = date.Add(sa.Duration);
				// The target owner is csa's value, or the appointment's current owner when csa is
				// null.
				object value = null;

				if (csa != null)
				{
					value = csa.Value;
				}
				else
				{
					value = sa.Owner;
				}
				DroppingAppointmentEventArgs e = new DroppingAppointmentEventArgs(sa, date, value2, value);
				// DroppingAppointment is raised only while dragStarted is false, and a handler may cancel
				// the move.
				if (!this.dragStarted)
				{
					OnDroppingAppointment(e);
				}
				if (!e.Cancel)
				{
					if (sa.DataRow != null)
					{
						if (this.GroupsByOwner())
						{
							// customObject is switched to the target owner while InitializerDate runs. It is then
							// restored and the owner is set through the Owner property.
							object lastOwner = sa.customObject;
							sa.customObject = csa.Value;
							sa.InitializerDate(date, value2, csa.Value);
							if (sa.DataRow != null)
							{
								sa.customObject = lastOwner;
								sa.Owner = csa.Value;
							}
							if (!csa.IsValueEqual(sa.customObject))
							{
								appointmentsLayoutDirty = true;
							}
						}
						else
						{
							sa.Move(date, value2);
						}
						// A change is recorded only when startTime differs from the new start.
						if (sa.startTime != date)
						{
							sa.SetDragChanged(true);
							this.AppointmentCollectionAction(sa.appointmentCollection, sa, EditType.Change);
						}
					}
				}
				else
				{
					// A cancelled drop still flags the appointment and records a change edit.
					sa.SetDragChanged(true);
					this.AppointmentCollectionAction(sa.appointmentCollection, sa, EditType.Change);
				}
				this.appointmentsLayoutDirty = true;
			}
		}
		/// <summary>
		/// Gets or sets the maximum number of rows allowed in the all-day area.
		/// </summary>
		[DescriptionAttribute("Represents the maximum number of rows allowed in the all-day area.")]
		[DefaultValueAttribute(-1)]
		public int MaxAllDayRows
		{
			get
			{
				return this.maxAllDayRows;
			}
			set
			{
				if (this.maxAllDayRows != value)
				{
					this.maxAllDayRows = value;
					RefreshHours();
				}
			}
		}
		/// <summary>
		/// Raises the <see cref="Control.DragLeave"/> event.
		/// </summary>
		/// <param name="e">An <see cref="EventArgs"/> that contains the event data.</param>
		protected override void OnDragLeave(EventArgs e)
		{
			Point Point = PointToClient(Cursor.Position);
			// DragLeave is acted on only when the cursor is actually outside the client area.
			if (!ClientRectangle.Contains(Point))
			{
				base.OnDragLeave(e);
				if (this.dragStarted)
				{
					// The dragged copies in draggedAppointments are reset to their sourceAppointment originals and removed from
					// appointments. The originals go back into selectedAppointments, and draggedAppointment is pointed back at its original.
					if (this.copyAppointmentWhileDragging)
					{
						this.selectedAppointments.RemoveAllSilent();
						foreach (ScheduleAppointment sa in this.draggedAppointments)
						{
							sa.InitializerDate(sa.sourceAppointment.StartTime, sa.sourceAppointment.EndTime, sa.sourceAppointment.Owner);
							this.appointments.Remove(sa);
							if (sa == this.draggedAppointment)
							{
								this.draggedAppointment = sa.sourceAppointment;
							}
							this.selectedAppointments.Add(sa.sourceAppointment);
						}
						this.dragEnded = true;
						this.dragMoved = false;
					}
					else
					{
						foreach (ScheduleAppointment sa in this.selectedAppointments)
						{
							sa.SetDragChanged(false);
						}
					}
					// The drag anchor returns to dragAnchorDate.
					this.dragDate = this.dragAnchorDate;
					this.layoutDirty = true;
					this.appointmentsLayoutDirty = true;
					Invalidate();
				}
			}
		}
		/// <summary>
		/// Change the start/end time for Horizontal View.
		/// </summary>
		private void SetAppointmentTime(DateTime time, ScheduleAppointmentOwner csa)
		{
			if (this.dragType == DragType.ResizeRight)
			{
				// Right-resize works in whole days: dropping on 5 March sets the end to 6 March
				// 00:00. The end is never set before the start.
				DateTime date = time.AddDays(1);
				// Layout is redone only when the day changes, not on every mouse move within the
				// same day.
				if (date != this.draggedAppointment.EndTime.Date)
				{
					if (date < this.draggedAppointment.StartTime)
					{
						this.draggedAppointment.EndTime = this.draggedAppointment.StartTime;
					}
					else
					{
						this.draggedAppointment.EndTime = date;
					}
					if (this.view == ScheduleView.MonthView)
					{
						this.NotifyAppointmentsChanged();
					}
					else
					{
						this.NotifyAppointmentsChanged();
					}
				}
			}
			else if (this.dragType == DragType.ResizeLeft)
			{
				// Left-resize sets the start to the dropped day, never past the end.
				DateTime date = time;
				if (date != this.draggedAppointment.StartTime.Date)
				{
					if (date > this.draggedAppointment.EndTime)
					{
						this.draggedAppointment.StartTime = this.draggedAppointment.EndTime;
					}
					else
					{
						this.draggedAppointment.StartTime = date;
					}
					if (this.view == ScheduleView.MonthView)
					{
						this.NotifyAppointmentsChanged();
					}
					else
					{
						this.NotifyAppointmentsChanged();
					}
				}
			}
			else
			{
				SetDateOrParentIndex(time, csa);
			}
		}
		private void SetDateOrParentIndex(DateTime time, ScheduleAppointmentOwner cs)
		{
			DateTime currentTime = time;
			if (!this.GroupsByOwner())
			{
				// Without owners, appointments move only when the day changes. With owners, they
				// also move when draggedAppointment's owner differs from the target.
				if (currentTime.Date != this.dragDate.Date)
				{
					TimeSpan span = currentTime.Subtract(this.dragDate);
					this.AddTimeSpanToAppointments(span, cs);
					Invalidate();
				}
			}
			else
			{
				if (currentTime.Date != this.dragDate.Date || this.draggedAppointment.Owner != cs.Value)
				{
					TimeSpan span = currentTime.Subtract(this.dragDate);
					this.AddTimeSpanToAppointments(span, cs);
				}
			}
		}
		/// <summary>
		/// Change the dates and owners of the dragged appointments in the all-day area.
		/// </summary>
		private void SetOwner(Point point)
		{
			point = this.headerControl.PointToClient(point);
			if (!this.GroupsByOwner())
			{
				foreach (DayColumn sda in this.headerControl.HeaderColumns)
				{
					if (sda.ColumnBounds.Contains(point))
					{
						if (this.dragType == DragType.ResizeRight)
						{
							ScheduleAppointment sa = this.draggedAppointment;
							// Resizing in the all-day area snaps to DayEndHour or DayStartHour of
							// the hit day.
							sa.EndTime = sda.GetDate().AddHours(this.DayEndHour);
						}
						else if (this.dragType == DragType.ResizeLeft)
						{
							ScheduleAppointment sa = this.draggedAppointment;
							sa.StartTime = sda.GetDate().AddHours(this.DayStartHour);
						}
						else if (this.draggedAppointment.startTime != sda.GetDate() || this.draggedAppointment.duration.TotalHours < 24)
						{
							// Each dragged appointment keeps its day offset from draggedAppointment, and its
							// length in days is rounded up, so 1.5 days becomes 2. No move happens
							// when draggedAppointment already starts on the hit day and spans 24 hours or more.
							int dif = 0;
							int difd = 0;
							this.dragDate = sda.GetDate().Date;
							foreach (ScheduleAppointment sa in this.selectedAppointments)
							{
								DateTime start = sa.startTime.Date;
								TimeSpan ts = start.Subtract(this.draggedAppointment.startTime.Date);
								dif = (int)ts.TotalDays;
								DateTime date = sda.GetDate().AddDays(dif);
								difd = (int)sa.duration.TotalDays;
								if (sa.duration.TotalDays % 1 != 0)
									difd++;
								DateTime d = date.AddDays(difd);
								sa.Move(date, d);
								this.appointmentsLayoutDirty = true;
								this.layoutDirty = true;
								Invalidate();
							}
						}

					}
				}
			}
			else
			{
				foreach (DayColumn dsa in this.headerControl.HeaderColumns)
				{
					if (dsa.ColumnBounds.Contains(point))
					{
						// The owner is looked up at the cursor's x just below headerHeight, so it does not
						// depend on the cursor's y.
						ScheduleAppointmentOwner cs = this.FindColumnOwnerAt(point.X + ClientRectangle.Left + 1, this.headerHeight + 10);
						if (cs != null)
						{
							if (this.dragType == DragType.ResizeRight)
							{
								// Resizing applies only when the hit owner holds draggedAppointment's owner.
								if (cs.IsValueEqual(this.draggedAppointment.Owner))
									this.draggedAppointment.EndTime = dsa.GetDate().AddDays(1);
							}
							else if (this.dragType == DragType.ResizeLeft)
							{
								if (cs.IsValueEqual(this.draggedAppointment.Owner))
									this.draggedAppointment.StartTime = dsa.GetDate();
							}
							else if (this.draggedAppointment.startTime != dsa.GetDate() || this.draggedAppointment.duration.TotalHours < 24 || !cs.IsValueEqual(this.draggedAppointment.Owner))
							{
								int dif = 0;
								int difd = 0;

								this.dragDate = dsa.GetDate().Date;
								foreach (ScheduleAppointment sa in this.selectedAppointments)
								{

									DateTime start = sa.startTime.Date;
									TimeSpan ts = start.Subtract(this.draggedAppointment.startTime.Date);
									dif = (int)ts.TotalDays;
									sa.Owner = cs.Value;

									DateTime date = dsa.GetDate().AddDays(dif);
									difd = (int)sa.duration.TotalDays;
									if (sa.duration.TotalDays % 1 != 0)
										difd++;
									DateTime d = date.AddDays(difd);
									sa.Move(date, d);
									this.appointmentsLayoutDirty = true;
									this.layoutDirty = true;
									Invalidate();
								}
							}
						}
					}
				}
			}
		}

		/// <summary>
		/// Gets the date of the date area at the specified point.
		/// </summary>
		private DateTime GetAllDayDateAt(Point point)
		{
			foreach (DayColumn sda in this.dayColumns)
			{
				if (sda.ColumnBounds.Contains(point) && sda.HasHiddenAppointments())
				{
					return sda.GetDate().Date;
				}
			}
			// DateTime.MinValue means no date area lies at that point.
			return DateTime.MinValue;
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public int AllDayAreaHeight
		{
			get { if (this.headerControl != null) return this.headerControl.Height; else return 0; }
		}
		/// <summary>
		/// Allows the user to add new appointments by some kind of mouse actions.
		/// </summary>
		[DefaultValueAttribute(AddNewMode.Automatic)]
		[DescriptionAttribute("Specifies whether the Schedule control should add appointments in response to user interaction.")]
		[CategoryAttribute("Behavior")]
		public AddNewMode AddNewMode
		{
			get
			{
				return this.addNewMode;
			}
			set
			{
				this.addNewMode = value;
			}
		}
		private bool ShouldDataSourceValueSet(string newValue)
		{
			if (this.UsesAutoTable())
			{
				// When UsesAutoTable() is true, the names returned by R, Q, O, P and S are left out of the
				// field list.
				if (newValue.Equals(this.R()))
					return false;
				if (newValue.Equals(this.Q()))
					return false;
				if (newValue.Equals(this.O()))
					return false;
				if (newValue.Equals(this.P()))
					return false;
				if (newValue.Equals(this.S()))
					return false;
			}

			return true;
		}
		internal string[] GetDataSourceValues()
		{
			if (this.ListManager != null)
			{
				ArrayList arrayList = new ArrayList();
				PropertyDescriptorCollection descs = this.listManager.GetItemProperties();
				foreach (PropertyDescriptor pd in descs)
				{
					if (ShouldDataSourceValueSet(pd.Name))
						arrayList.Add(pd.Name);
				}
				string[] array = new string[arrayList.Count];
				arrayList.CopyTo(array);

				return array;
			}
			return new string[] { };
		}
		protected override void OnDoubleClick(EventArgs e)
		{
			// The plain rendering: a double click on an appointment raises AppointmentDoubleClick,
			// elsewhere DoubleClick.
			if (this.UsesSimpleView())
			{
				Point at = PointToClient(Cursor.Position);
				ScheduleAppointment app = this.GetSimpleAppointmentAt(at.X, at.Y);
				if (app != null)
					this.OnAppointmentDoubleClick(app);
				else
					base.OnDoubleClick(e);
				return;
			}
			if (this.headerDragging)
			{
				Point point = Cursor.Position;
				point = PointToClient(point);
				// Buttons in dayItems are tested in control coordinates, and those in monthItems in headerControl
				// coordinates.
				foreach (AppointmentRenderer sb in this.dayItems)
				{
					if (sb.Bounds.Contains(point.X, point.Y))
					{
						sb.OnDoubleClick(e);
						return;
					}
				}
				foreach (AppointmentRenderer sb in this.monthItems)
				{
					Point p = this.headerControl.PointToClient(Cursor.Position);
					if (sb.Bounds.Contains(p.X, p.Y))
					{
						sb.OnDoubleClick(e);
						return;
					}
				}
				// Double-clicking an appointment returns without raising DoubleClick.
				if (this.GetAppointmentAt(point) != null)
					return;
				if (this.AddNewMode == AddNewMode.Automatic)
				{
					Point mpoint = Cursor.Position;
					mpoint = PointToClient(mpoint);
					DateTime StartTime = this.HitTestDate(mpoint);
					DateTime EndTime;
					// A point off the time grid returns without adding an appointment or raising
					// DoubleClick. Otherwise the new appointment is one slot long, for example
					// 9:30–10:00 with minuteInterval = 30.
					if (StartTime != DateTime.MinValue)
						EndTime = StartTime.AddMinutes(this.minuteInterval);
					else
						return;
					ScheduleAppointment sa = new ScheduleAppointment(StartTime, EndTime);
					if (this.CurrentOwner != null)
						sa.Owner = CurrentOwner.Value;
					// addAction is set before appointments.Add so that it is already in place while the add runs.
					this.addAction = AddAction.DoubleClick;
					this.appointments.Add(sa);
				}
				base.OnDoubleClick(e);
			}
		}

		private bool IsValidChar(char key)
		{
			// Control characters such as Backspace and Enter, and symbols such as + or $, do not
			// start an appointment.
			if (char.IsLetterOrDigit(key))
				return true;
			if (char.IsWhiteSpace(key) && !char.IsControl(key))
				return true;
			if (char.IsPunctuation(key))
				return true;

			return false;

		}
		/// <summary>
		/// Raises the <see cref="Control.KeyPress"/> event.
		/// </summary>
		/// <param name="e">A <see cref="KeyPressEventArgs"/> that contains the event data.</param>
		protected override void OnKeyPress(KeyPressEventArgs e)
		{
			// The base handler runs first, so a KeyPress handler can set Handled to prevent the
			// new appointment.
			base.OnKeyPress(e);
			if (e.Handled)
				return;
			if (this.AddNewMode == AddNewMode.Automatic && !this.editing)
			{
				// MinValue means there is no selected range.
				if (!this.selectionRange.Start.Equals(DateTime.MinValue))
				{
					if (IsValidChar(e.KeyChar))
					{
						ScheduleAppointment sa = new ScheduleAppointment(this.selectionRange.Start, this.selectionRange.End);
						if (CurrentOwner != null)
							sa.Owner = CurrentOwner.Value;
						this.addAction = AddAction.Typing;
						this.appointments.Add(sa);
						// The add may not leave the appointment in appointments. The steps below run only
						// when it did.
						if (this.appointments.Contains(sa))
						{
							if (sa.duration.TotalHours < 24)
								this.EnsureVisible(this.selectionRange.Start);
							this.editedAppointment = sa;
							this.appointmentsLayoutDirty = true;
							this.SelectWithModifierKeys(sa);
							// Layout is redone before FindAppointmentItem(sa) looks up the appointment's button, and
							// the typed character becomes its first text.
							if (this.view == ScheduleView.DayView)
							{
								this.RelayoutDayView((Graphics)null);
								this.o();
							}
							else if (this.view == ScheduleView.WeekView)
							{
								this.NotifyAppointmentsChanged();
							}
							else
							{
								this.NotifyAppointmentsChanged();
							}
							AppointmentRenderer sb = this.FindAppointmentItem(sa);
							if (sb != null)
							{
								this.OpenAppointmentEditor(sb, e.KeyChar.ToString());
							}
							Invalidate();
						}
					}
				}
			}
		}

		private bool NeedToScroll(Point positionToCheck)
		{
			bool isNeedToScroll = false;
			// Edge scrolling in day view ticks every 50 ms. Owner scrolling in the other views
			// ticks every 500 ms.
			int timerInterval = 50;
			if (this.view != ScheduleView.DayView)
			{
				if (this.showOwnersHeader && this.GroupsByOwner() && (this.allowAppointmentDrag & AllowAppointmentDrag.OwnerChange) != 0
					&& this.ownerHeaderBounds.Contains(positionToCheck))
				{
					isNeedToScroll = true;
					timerInterval = 500;
				}
			}
			else
			{
				if (this.Bounds.Contains(positionToCheck))
				{
					if (!this.headerControl.Bounds.Contains(positionToCheck))
					{
						// Scrolling starts when the cursor is within rowHeight pixels of an edge and,
						// unless autoScrollAnchor is empty, has moved more than 5 pixels toward that edge. autoScrollVertical
						// selects vertical scrolling and autoScrollForward the forward direction, as
						// OnScrollTimerTick reads them.
						if (positionToCheck.Y + this.rowHeight > this.GetClientBottom())
						{
							if (this.autoScrollAnchor.IsEmpty || positionToCheck.Y - this.autoScrollAnchor.Y > 5)
							{
								this.autoScrollVertical = true;
								this.autoScrollForward = true;
								isNeedToScroll = true;
							}
						}
						else if (positionToCheck.Y - this.rowHeight <= this.headerHeight)
						{
							if (this.autoScrollAnchor.IsEmpty || this.autoScrollAnchor.Y - positionToCheck.Y > 5)
							{
								this.autoScrollVertical = true;
								this.autoScrollForward = false;
								isNeedToScroll = true;
							}
						}
						else if (this.DayColumns > 0 && this.firstColumn < this.dayColumns.Count)
						{
							if (positionToCheck.X - this.rowHeight <= this.dayAreaLeft)
							{
								if (this.autoScrollAnchor.IsEmpty || this.autoScrollAnchor.X - positionToCheck.X > 5)
								{
									this.autoScrollVertical = false;
									this.autoScrollForward = false;
									isNeedToScroll = true;
								}
							}
							else if (positionToCheck.X + this.rowHeight > this.GetClientRight())
							{
								if (this.autoScrollAnchor.IsEmpty || positionToCheck.X - this.autoScrollAnchor.X > 5)
								{
									this.autoScrollVertical = false;
									this.autoScrollForward = true;
									isNeedToScroll = true;
								}
							}
						}
					}
				}
			}
			if (isNeedToScroll)
			{
				// autoScrollAnchor is cleared once scrolling starts, and only one timer is ever created.
				this.autoScrollAnchor = Point.Empty;
				if (this.autoScrollTimer == null)
				{
					this.autoScrollTimer = new Timer();
					this.autoScrollTimer.Interval = timerInterval;
					this.autoScrollTimer.Tick += new EventHandler(this.OnScrollTimerTick);
					this.autoScrollTimer.Enabled = true;
				}
				return true;
			}
			// When no edge is hit, the direction flags are cleared. If scrolling is set and the cursor
			// is outside ownerDropDown, the drop on ownerDropDown is undone.
			this.ClearDropAction();
			this.autoScrollVertical = false;
			this.autoScrollForward = false;
			if (this.scrolling)
			{
				if (!this.ownerDropDown.Bounds.Contains(Cursor.Position))
				{
					this.ownerDropDown.ReleaseCapture();
					this.ownerDropDown.UnDrop(true);
				}
			}
			return false;
		}

		private void OnRefreshTimerTick(object sender, System.EventArgs e)
		{
			Invalidate();
		}

		private void OnScrollTimerTick(object sender, EventArgs e)
		{
			if (this.view != ScheduleView.DayView)
			{
				this.aH();
				return;
			}
			if (this.autoScrollVertical)
			{
				if (this.autoScrollForward)
				{
					base.verticalScroll.Value = base.verticalScroll.Value + 1;
				}
				else
				{
					base.verticalScroll.Value = base.verticalScroll.Value - 1;
				}
			}
			else
			{
				if (this.autoScrollForward)
				{
					base.horizontalScroll.Value = base.horizontalScroll.Value + 1;
				}
				else
				{
					base.horizontalScroll.Value = base.horizontalScroll.Value - 1;
				}
			}

		}


		private void UpdateColumnGuides(int i, int j)
		{
			Rectangle rect = new Rectangle(this.dayAreaLeft - 4, this.ClientRectangle.Top, this.GetClientRight() - (this.dayAreaLeft - 4), this.ClientRectangle.Height);
			if (rect.Contains(i, j))
			{
				i -= (this.dayAreaLeft - 4);
				if (i > 0)
				{
					int widthspace = this.GetClientRight() - (this.dayAreaLeft - 4);
					// Spacing is the width divided by the number of columns that fit at the
					// cursor's distance, capped at dayColumns.Count. For example, 600 pixels with the
					// cursor 150 in gives 4 columns spaced 150 apart.
					int numberofcol = widthspace / i;
					if (numberofcol > this.dayColumns.Count)
						numberofcol = this.dayColumns.Count;
					DrawColumnGuides(widthspace / numberofcol);
				}
				else
					DrawColumnGuides(-1);
				return;
			}
			// -1 means no guides are drawn.
			DrawColumnGuides(-1);
			return;
		}

		private void DrawColumnGuides(int differenceWidth)
		{
			// Reversible lines are XOR-drawn on screen, so nothing changes unless the spacing
			// changes. The old lines are erased by invalidating one-pixel strips at the old
			// spacing before the new lines are drawn.
			if (differenceWidth != this.lastGuideSpacing)
			{
				int x = this.dayAreaLeft - 4;
				int y = this.headerHeight + 2;
				int width = this.GetClientBottom() - y;
				System.Drawing.Point StartPoint = System.Drawing.Point.Empty;
				System.Drawing.Point EndPoint = System.Drawing.Point.Empty;
				if (this.lastGuideSpacing != -1)
				{
					while (x < this.GetClientRight())
					{
						Rectangle aa = new Rectangle(x, y, 1, y + width);
						base.Invalidate(aa, true);
						x += this.lastGuideSpacing;
					}
				}

				this.lastGuideSpacing = differenceWidth;
				x = this.dayAreaLeft - 4;
				if (this.lastGuideSpacing != -1)
				{
					while (x < this.GetClientRight())
					{
						StartPoint = PointToScreen(new Point(x, y));
						EndPoint = PointToScreen(new Point(x, y + width));

						// No line is drawn at the left edge or within one spacing of the right
						// edge.
						if (x > this.dayAreaLeft - 4)
							if (x <= this.ClientRectangle.Right - this.lastGuideSpacing)
								ControlPaint.DrawReversibleLine(StartPoint, EndPoint, SystemColors.ControlDark);
						x += this.lastGuideSpacing;
					}
				}
			}
		}

		internal bool IsWorkingTime(DayColumn difcol, DateTime date, TimeSpan unitSpan)
		{
			DateRange dr = new DateRange(date, date.Add(unitSpan));
			// The first ScheduleHourRange that matches the unit decides the result.
			if (difcol.GetHourRanges() != null)
			{
				foreach (ScheduleHourRange sbr in difcol.GetHourRanges())
				{
					if (Utilities.IsWithinWorkHours(dr, sbr.DayOfWeek, sbr.StartTime, sbr.EndTime))
						return sbr.Enabled;
				}
			}

			// Otherwise the whole unit must lie between workingHourStart and workingHourEnd on the same day, on a day
			// flagged in workWeek. With 8:00–17:00 and 30-minute units, 16:30 counts as working time
			// but 16:45 does not.
			if (date >= date.Date.Add(this.workingHourStart))
				if ((date.Add(unitSpan) <= date.Date.Add(this.workingHourEnd)) &&
					(this.ToWorkWeekFlag(date.DayOfWeek) & this.workWeek) != 0)
					return true;
			return false;
		}
		/// <summary>
		/// Change the start/end time for Calendar View
		/// </summary>
		private void Drag(Point point, ScheduleAppointmentOwner csa)
		{
			if (this.headerControl.Bounds.Contains(point))
			{
				// Drags over the all-day area are handled by SetOwner, using the cursor's screen
				// position.
				SetOwner(Cursor.Position);
			}
			else
			{
				DateTime dt = this.HitTestDate(point);
				if (!dt.Equals(DateTime.MinValue))
				{
					this.selectionStart = dt;
					TimeSpan NewTimeSpan = new TimeSpan(0, this.minuteInterval, 0);
					if (this.dragType == DragType.ResizeLeft)
					{
						if (this.GroupsByOwner() && csa != null && !csa.IsValueEqual(this.draggedAppointment.Owner))
						{
							return;
						}
						// Left-resize keeps at least one slot, holding the start no later than one
						// slot before the end.
						if (dt > this.draggedAppointment.EndTime.Subtract(NewTimeSpan))
						{
							dt = this.draggedAppointment.EndTime.Subtract(NewTimeSpan);
						}
						if (dt != this.draggedAppointment.StartTime)
						{
							if (dt.Date != this.draggedAppointment.StartTime.Date)
							{
								this.draggedAppointment.StartTime = dt;
							}
							else
							{
								this.draggedAppointment.StartTime = dt;
							}
						}
					}
					else if (this.dragType == DragType.ResizeRight)
					{
						if (this.GroupsByOwner() && csa != null && !csa.IsValueEqual(this.draggedAppointment.Owner))
						{
							return;
						}
						// One slot is added to the cursor's slot time to get the end, so the 10:00
						// slot with minuteInterval = 30 gives 10:30. The end is kept at least one slot after
						// the start.
						dt = dt.AddMinutes(this.minuteInterval);
						if (dt < this.draggedAppointment.StartTime.Add(NewTimeSpan))
						{
							dt = this.draggedAppointment.StartTime.Add(NewTimeSpan);
						}
						if (dt != this.draggedAppointment.EndTime)
						{
							if (this.draggedAppointment.EndTime.Date != dt.Date)
							{
								this.draggedAppointment.EndTime = dt;
							}
							else
							{
								this.draggedAppointment.EndTime = dt;
							}
						}
					}
					else
					{
						dt = dt.Add(this.dragOffset);
						object sii = null;
						if (this.GroupsByOwner())
						{
							sii = this.FindColumnOwnerAt(point.X, point.Y).Value;
						}
						if (dt != this.dragDate ||
							(sii != null && !sii.Equals(this.draggedAppointment.Owner)))
						{
							TimeSpan span = dt.Subtract(this.dragDate);
							this.dragDate = this.dragDate.Add(span);
							foreach (ScheduleAppointment sa in this.selectedAppointments)
							{
								if (this.GroupsByOwner())
								{
									sa.Owner = sii;
								}
								DateTime tsa = sa.StartTime.Add(span);
								TimeSpan duration;
								// While the all-day area is shown, an appointment whose duration is 24
								// hours or more gets a one-slot duration. If its duration is also that
								// long, it is placed at dt instead of being shifted by span.
								if (sa.duration.TotalHours >= 24 && this.ShowAllDayArea)
								{
									duration = new TimeSpan(0, this.minuteInterval, 0);
								}
								else
								{
									duration = sa.duration;
								}
								if (sa.duration.TotalHours >= 24 && this.ShowAllDayArea)
								{
									if (sa.duration.TotalHours >= 24)
									{
										sa.InitializerDate(dt, duration, false);
									}
									else
									{
										sa.InitializerDate(tsa, duration, true);
									}
								}
								else
								{
									sa.InitializerDate(tsa, duration, false);
								}
							}
							this.layoutDirty = true;
							this.appointmentsLayoutDirty = true;
							Invalidate();
						}
					}
				}
			}
		}
	}

}
