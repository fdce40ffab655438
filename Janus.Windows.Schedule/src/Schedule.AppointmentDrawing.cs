namespace Janus.Windows.Schedule
{
	using System;
	using System.Data;
	using System.Drawing;
	using System.Resources;
	using System.Collections;
	using System.Drawing.Drawing2D;
	using System.Windows.Forms;
	using System.ComponentModel;
	using System.Collections.Generic;
	using Janus.Windows.Common;
	using Janus.Windows.Schedule.Design;
	using Janus.Windows.Common.Layouts;
	
		
	/// <summary>
	/// A control that enables you to dispaly, create and modify appointments, events and other time driven things.
	/// </summary>
	public partial class Schedule : ScrollableBase, IFormatStyleOwner, IScheduleDropDownParent, IScheduleOwner, Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport, System.ComponentModel.ISupportInitialize, Janus.Windows.Common.IJanusControl, Janus.Windows.Common.IJanusFieldOwner, IHourLayoutOwner, Janus.Windows.Common.ITextBoxOwner
	{
		#region public members
		/// <summary>
		/// Performs refresh of data displayed in this Schedule.
		/// </summary>
		internal void RefreshData()
		{
			// Remove all recurring appointments.
			this.recurrenceAppointments.Clear();

			// Clean member collection.
			allAppointments.DetachAll();
			this.appointments.DetachAll();
			this.currentAppointment = null;
			this.selectedAppointments.RemoveAllSilent();
			this.reminderAppointment = null;
			this.nextReminderTime = DateTime.MaxValue;

			// Without a currency manager there is nothing to load.
			if (this.listManager == null)
			{
                // The collections were already cleared above, so the control ends up with nothing
                // to show.
                SetDataSource(null);
				return;
			}

			// Any failure below detaches the data source and resets dataBinding before the error is
			// rethrown.
			try
			{
				OnBindingContextChanged(EventArgs.Empty);

				// Object to track aparts which define recurrence exceptions.
				ArrayList exceptions = null;

				// Allocate memory for exceptions only if they exist.
				if (this.recurrenceInfoProperty != null)
					exceptions = new ArrayList();

				// Fill in data for appointments.
				for (int i = 0; i < this.listManager.Count; i++)
				{
					if (this.startTimeProperty != null)
					{
						// Get Appointment start date & time.
						DateTime apptStart = DateTime.MinValue;
						// A start value that cannot be cast to DateTime leaves DateTime.MinValue
						// in place instead of failing the load.
						try
						{
							apptStart	= (DateTime)this.startTimeProperty.GetValue(this.listManager.List[i]);
						}
						catch{}

						// Get Appointment end date & time.

						DateTime apptEnd		= DateTime.MinValue;
						object owner			= null; 
                        string subject = "", description = "";

						// Get Appointment subject.
						if (this.textProperty != null)
						{
							object temp = this.textProperty.GetValue(this.listManager.List[i]);
						
							// Strings are used as they are. DBNull and null leave the subject
							// empty, and other types are converted with ToString.
							if (temp != null && temp.GetType() == typeof(string))
								subject = (string)temp;
							else if (!(temp is DBNull) && temp != null)
								subject = temp.ToString();
						}

						// Get Appointment description.
						if (this.descriptionProperty != null)
						{
							object temp = this.descriptionProperty.GetValue(this.listManager.List[i]);

							if (temp != null && temp.GetType() == typeof(string))
								description = (string)temp;
							else if (!(temp is DBNull) && temp != null)
								description = temp.ToString();

						}
						
						// Get End date & time.
						if (this.endTimeProperty != null)
						{
							object temp = this.endTimeProperty.GetValue(this.listManager.List[i]);
							// A non-DateTime end value, such as DBNull, falls back to the start
							// time.
							if (temp != null && temp.GetType() == typeof(DateTime))
								apptEnd	= (DateTime)this.endTimeProperty.GetValue(this.listManager.List[i]); 
							else
								apptEnd = apptStart;
						}

						// Get Appointment owner.
						if (this.ownerProperty != null)
						{
							object temp = this.ownerProperty.GetValue(this.listManager.List[i]);
							// DBNull is mapped to null so that Owner is left unassigned below.
							if (temp == System.DBNull.Value)
								owner = null;
							else
								owner = temp; 								
						}
						
						ScheduleAppointment appointment;
						// The start-only constructor is used when the end is missing or earlier
						// than the start. An end equal to the start still uses the two-date
						// constructor.
						if(apptEnd != System.DateTime.MinValue && apptEnd >= apptStart)
						{
							appointment		= new ScheduleAppointment(apptStart, apptEnd, subject);
							if(owner != null) 
								appointment.Owner =  owner;
							appointment.Description = description;
						}
						else
						{
							appointment		= new ScheduleAppointment(apptStart, subject);
							if(owner != null) 
								appointment.Owner =  owner;
							appointment.Description = description;
						}
						// Check for recurrence.
						if (this.recurrenceInfoProperty != null)
						{
							object temp = this.recurrenceInfoProperty.GetValue(this.listManager.List[i]);

							if (temp != null && temp.GetType() == typeof(string))
							{
								string recurrence = (string)temp;
								if (recurrence.Length > 0)
								{
									// A malformed recurrence string clears the pattern instead of
									// aborting the whole load.
									try
									{
										// Set the recurrence string 
										appointment.RecurrencePatternInfo = recurrence;
									}
									catch
									{
										appointment.RecurrencePattern = null;
									}
									// Only masters are registered, so that exceptions can find
									// them in the pass below.
									if (appointment.recurrenceState == RecurrenceState.Master)
									{ RecurrenceAppointments.Add(appointment);
									}
								}
							}
						}
						
						// Check for user defined appointment settings.
						if (this.settingsProperty != null)
						{
							object temp = this.settingsProperty.GetValue(this.listManager.List[i]);

							if (temp != null && temp.GetType() == typeof(string))
							{
								string settings = (string)temp;
								if (settings.Length > 0)
								{
									// An invalid settings string is ignored and the appointment
									// keeps its defaults.
									try
									{
										// Set appointment settings.
										appointment.SettingsInfo = (string)temp;   
									}
									catch
									{}
								}
							}
						}
						
						this.allAppointments.AddInternal(appointment);

						// The row index is kept in f for this exception before it waits for the
						// second pass.
						if (appointment.recurrenceState == RecurrenceState.Exception)
						{
							// Store information about exceptions.
							appointment.dataRowIndex = i;
							exceptions.Add(appointment);
						}							
					}
				}

				// Resolve recurring appointments exceptions if they exist.
				if (exceptions != null && exceptions.Count > 0)
				{
					// Exceptions are resolved in a second pass, after every row is loaded, so a
					// master is found wherever its row sits in the list.
					foreach (ScheduleAppointment app in exceptions)
					{
						if (app.Exception != null)
						{
							ScheduleAppointment master = RecurrenceAppointments.Contains(app.Exception.Identifier);
							if (master != null)
							{
								app.Exception.recurrencePattern = master.RecurrencePattern;

								// The Contains check keeps the master from holding the same
								// exception twice.
								if (!master.RecurrencePattern.Exceptions.Contains(app.Exception))
									master.RecurrencePattern.Exceptions.Add(app.Exception);

								app.GetStartTimeOfDay(master);
								continue;
							}
						}

						// An exception whose master cannot be found is turned into a plain
						// appointment so it still shows.
						app.SetException(null);
						app.recurrenceState = RecurrenceState.NotRecurring;
					}
				}

                // OnAppointmentRead is raised only after exceptions are linked, so handlers see
                // the final recurrence state.
                foreach (ScheduleAppointment app in this.allAppointments)
                {

                    AppointmentEventArgs e = new AppointmentEventArgs(app);
                    OnAppointmentRead(e);
                }

                ResolveResolution();
				
                this.OnAppointmentsRefreshed(EventArgs.Empty);
				
				this.appointmentsLayoutDirty = true;
                this.filterApplied = true;
                NotifyAppointmentsChanged();
			}
			// In case of errors clean up and rethrow.
			catch (Exception error)
			{
                SetDataSource(null);
				this.dataBinding = false;
				throw error;
			}
		}
	   
		/// <summary>
		/// Rebuilds appointments from allAppointments, skipping recurrence exceptions and applying FilterConditionApplied
		/// when one is set. Recurring exceptions are resolved only after this list is complete.
		/// </summary>
		internal void ResolveResolution()
		{
			this.appointments.DetachAll();
			// The appointments put back here are the schedule's own (read from its data source or filtered
			// again), not added to it: raiseAppointmentAdded is false meanwhile, so AppointmentAdded is not raised for them.
			bool added = raiseAppointmentAdded;
			raiseAppointmentAdded = false;
			
			foreach (ScheduleAppointment app in this.allAppointments)
			{
				if (app.recurrenceState != RecurrenceState.Exception)
				{
					// Recurring appointments are added implicitely.
                    // We should set here the owner after the refresh/init
					if (app.Schedule == null)
						app.schedule = this;

					if (this.FilterConditionApplied != null)
					{
						if (this.FilterConditionApplied.Execute(app))
						{
							this.appointments.AddInternal(app);
							app.schedule = null;
						}
					}
					else
					{
						// Missing condition - so simple add
						this.appointments.AddInternal(app);
						app.schedule = null;
					}
				}
			}
			raiseAppointmentAdded = added;

			this.ResolveRecurringExceptions();

			appointmentsLayoutDirty = true;
			this.filterApplied = true;
			Invalidate();	
		}

		private void OnFormatStyleChanged(ScheduleFormatStyle val)
		{
			this.appointmentFont = val.GetFont(this.DayFont);
		}

		internal void DrawAllDayEventSwitches() 
		{ 
			dayEntries._Clear();
			DayAppointments eachOwner;
			// Group mode makes one switch per owner per date. With no dates in dates, the single date
			// currentDate is used.
			if (this.IsGroupByMode())
			{
				foreach (ScheduleAppointmentOwner owner in this.visibleOwners)
				{
					if (this.dates.Count > 0)
					{
						foreach (DateTime dt in this.dates)
						{
							eachOwner = new DayAppointments(appointments, dt, false, owner);
							dayEntries._Add(eachOwner);							
						}
					}
					else
					{
						eachOwner = new DayAppointments(appointments, currentDate, false, owner);
						dayEntries._Add(eachOwner);	
					}
				}
			}
			else if (this.selectedOwner != null)
			{
				if (this.dates.Count > 0)
				{
					foreach (DateTime dt in this.dates)
					{
						eachOwner = new DayAppointments(appointments, dt, false, selectedOwner);
						dayEntries._Add(eachOwner);
					}
				}
				else
				{
					eachOwner = new DayAppointments(appointments, currentDate, false, selectedOwner);
					dayEntries._Add(eachOwner);	
					return;
				}
			}
			else if (this.dates.Count > 0)
			{
				foreach (DateTime dt in this.dates)
				{
					DayAppointments allDaySwitch = new DayAppointments(appointments, dt, false);
					dayEntries._Add(allDaySwitch);
				}
			}
			else
			{
				DayAppointments allDaySwitch = new DayAppointments(appointments, currentDate, false);
				dayEntries._Add(allDaySwitch);
			}
		}

		private void AddMouseClickeventHandler(Control con, bool addrem)
		{
			// Passing false attaches the handlers and passing true detaches them. Detaching works
			// because delegates to the same instance method compare equal.
			if(!addrem)
			{
				con.DoubleClick += new EventHandler(Shedule_DoubleClick);
				con.MouseDown +=new MouseEventHandler(Shedule_MouseDown);
				con.MouseMove +=new MouseEventHandler(Shedule_MouseMove);
				con.MouseUp +=new MouseEventHandler(Shedule_MouseUp);
				con.Click += new EventHandler(Shedule_Click);
				con.MouseLeave +=new EventHandler(Shedule_MouseLeave);
				con.DragDrop += new DragEventHandler(Shedule_DragDrop);
				con.DragOver += new DragEventHandler(Shedule_DragOver);
				con.DragLeave +=new EventHandler(Shedule_DragLeave);
                con.KeyPress += new KeyPressEventHandler(Schedule_KeyPress);
                con.KeyDown += new KeyEventHandler(Schedule_KeyDown);
                con.KeyUp += new KeyEventHandler(Schedule_KeyUp);
			}
			else
			{
				con.DoubleClick -= new EventHandler(Shedule_DoubleClick);
				con.MouseDown -=new MouseEventHandler(Shedule_MouseDown);
				con.MouseMove -=new MouseEventHandler(Shedule_MouseMove);
				con.MouseUp -=new MouseEventHandler(Shedule_MouseUp);
				con.Click -= new EventHandler(Shedule_Click);
				con.MouseLeave -=new EventHandler(Shedule_MouseLeave);
				con.DragDrop -= new DragEventHandler(Shedule_DragDrop);
				con.DragOver -= new DragEventHandler(Shedule_DragOver);
				con.DragLeave -=new EventHandler(Shedule_DragLeave);			
				con.KeyPress -= new KeyPressEventHandler(Schedule_KeyPress);
                con.KeyDown -= new KeyEventHandler(Schedule_KeyDown);
                con.KeyUp -= new KeyEventHandler(Schedule_KeyUp);
			}
		}

		private int getDayAppArrayPos()
		{
			return dayItemIndex;
		}

		private void setDayAppArrayPos(int val)
		{
			dayItemIndex = val;
		}
		
		/// <summary>
		/// Draws an individual apppointment button in DayView, also creates cache.
		/// </summary>
		private AppointmentRenderer DrawDayViewAppointment(int x, int y, DayColumn ar, ScheduleAppointment app, Font otherFont, bool measureMode)
		{
			bool create = false;

			// Items are cached in dayItems and reused across paints. The position counter picks the
			// slot, and a new item is created only past the end of the cache.
			if (this.getDayAppArrayPos() >= dayItems.Count)
				create = true;

			y = GetAppointmentTop(x + 5, y);
			
			AppointmentRenderer appDrawingArea = null;

			DateTime temp = ar.GetDate();

			// When the item would not fit above the area's bottom edge, the area is marked instead
			// and null is returned. The cache position is not advanced, so the slot is reused by
			// the next call.
			if (y + rowHeight > ar.ColumnBounds.Bottom - 1)
			{
				try
				{
					if (!measureMode)
					{
						DayColumn curAppDrawingArea = ar;
						curAppDrawingArea.SetHasMoreAppointments(true);
						int index = curAppDrawingArea.GetIndex();
						temp = ar.GetDate().AddDays(1);

						// Walks forward one day at a time while the appointment still runs,
						// marking each following area until the last index of dayColumns. For example, an
						// area dated D and an appointment ending at midnight of D+3 marks this
						// area and the next two.
						while (temp < app.EndTime)
						{
							if (index < dayColumns.Count - 1)
							{
								index++;
								temp = temp.AddDays(1);
								dayColumns[index].SetHasMoreAppointments(true);
							}
							else
								break;
						}
					}
					else
						ar.SetHasMoreAppointments(true);
				}
				catch{}
				return appDrawingArea;
			}
			// Create new appointment drawing object.
			if (create)
			{
				appDrawingArea = new AppointmentRenderer(app, rowHeight, (int)this.Interval, false, view, ar.GetDate(), this);
				
				appDrawingArea.TextFont = otherFont;
				appDrawingArea.layoutOffset = y;

				dayItems.Add(appDrawingArea);

				// Set appointment state.

				if (app.Selected)
					appDrawingArea.State = AppointmentState.Focus;
				else
					appDrawingArea.State = AppointmentState.Normal;

				appDrawingArea.MouseDownHoverActive = autoNavigate;
				// Mark appointment as all-day event if needed.
				if((int)app.Duration.TotalDays >= 1)
					appDrawingArea.AllDay = true;
				else
					appDrawingArea.AllDay = false;
			}
			else
			{
				appDrawingArea = (AppointmentRenderer)dayItems[this.getDayAppArrayPos()];

				// Set appointment state.
				if (app.Selected)
					appDrawingArea.State = AppointmentState.Focus;
				else
					appDrawingArea.State = AppointmentState.Normal;

				appDrawingArea.TextFont = otherFont;
				appDrawingArea.Appointment = app;
				appDrawingArea.Bounds = Rectangle.Empty;

				appDrawingArea.RowsPerHour = 60 / (int)interval;
				appDrawingArea.date = temp;
	
				appDrawingArea.Width = ar.ColumnBounds.Width;
				appDrawingArea.rowHeight = rowHeight;
				appDrawingArea.layoutOffset = y;
				appDrawingArea.HasLeftBound = true; 
				appDrawingArea.HasRightBound = true;
				appDrawingArea.View = ScheduleView.MonthView;
				appDrawingArea.IsSelected = false;
				appDrawingArea.Captured = false;
				appDrawingArea.MouseDownHoverActive = autoNavigate;
				appDrawingArea.LeftMarginColor = Color.Empty;
				appDrawingArea.foreColor = Color.Empty;

				// Mark appointment as all-day event if needed.
				if((int)app.Duration.TotalDays >= 1)
					appDrawingArea.AllDay = true;
				else
					appDrawingArea.AllDay = false;
				
				appDrawingArea.InHeader = true;
			}

			setDayAppArrayPos(getDayAppArrayPos() + 1);

			return appDrawingArea;
		}
	
		internal void DrawDayViewAppointment(ScheduleAppointment app, System.DateTime dateOV, int locStart, int locDuration, DayColumn ar) 
		{
			bool create = false;
			
			if (getDayAppArrayPos() >= dayItems.Count)
				create = true;
			
			if (ar != null) 
			{
				if (create) 
				{
                    AppointmentRenderer appDrawingArea = new AppointmentRenderer(app, rowHeight, (int)interval, false, view, dateOV, this);
                    appDrawingArea.TextFont = DayFont;
                    appDrawingArea.InHeader = false;
                    // Offsets are in minutes, computed as slot times minuteInterval. For example, locStart 4
                    // and minuteInterval 15 give 01:00.
                    appDrawingArea.DayStart = new TimeSpan(0, locStart * minuteInterval, 0);
                    appDrawingArea.DayEnd = new TimeSpan(0, (locStart + locDuration) * minuteInterval, 0);

                    if (IsGroupByMode())
                        appDrawingArea.Owner = ar.GetOwner();
                    else
                        appDrawingArea.Owner = (ScheduleAppointmentOwner)null;

					if (app.Selected)
						appDrawingArea.State = AppointmentState.Focus;
					else
						appDrawingArea.State = AppointmentState.Normal;

					dayItems.Add(appDrawingArea);
				} 
				else 
				{
					AppointmentRenderer appDrawingArea = (AppointmentRenderer)dayItems[getDayAppArrayPos()];
					
					appDrawingArea.TextFont = DayFont;
					appDrawingArea.View = view;
					appDrawingArea.Appointment = app;
					appDrawingArea.Bounds = Rectangle.Empty;

					appDrawingArea.RowsPerHour = 60 / (int)interval;
					appDrawingArea.date = dateOV;
					appDrawingArea.Width = ar.ColumnBounds.Width;
					appDrawingArea.rowHeight = rowHeight;
					appDrawingArea.HasLeftBound = true; 
					appDrawingArea.HasRightBound = true;
					appDrawingArea.DayStart = new TimeSpan(0, locStart * minuteInterval, 0);
					appDrawingArea.DayEnd = new TimeSpan(0, (locStart + locDuration) * minuteInterval, 0);
					appDrawingArea.LeftMarginColor = Color.Empty;
                    appDrawingArea.foreColor = Color.Empty;

                    if (IsGroupByMode())
                        appDrawingArea.Owner = ar.GetOwner();
                    else
                        appDrawingArea.Owner = (ScheduleAppointmentOwner)null;

					if (app.Selected)
						appDrawingArea.State = AppointmentState.Focus;
					else
						appDrawingArea.State = AppointmentState.Normal;


					appDrawingArea.InHeader = false;
				}
			}

			// The slot is consumed even when ar is null, which keeps later calls on the same
			// positions.
			setDayAppArrayPos(getDayAppArrayPos() + 1);
		}
		
		/// <summary>
		/// Draws hidden apppointment label, also creates cache.
		/// </summary>
		private void DrawHiddenAppointmentButton(System.DateTime date, int val, System.Drawing.Rectangle background, 
												 HiddenAppointmentMode mode)
		{
			// Determine appropriate action to wind up correct number of labels.
			bool create = false;
			
			// Buttons are created once, added to Controls and reused by index buttonIndex. A null cache
			// entry returns without advancing buttonIndex.
			if (this.buttonIndex >= this.buttons.Count)
				create = true;
			
			HiddenAppointmentsButton newbtn = null;
			
			// Create or reset the switch button.
			if (create)
			{
				newbtn = new HiddenAppointmentsButton(this, date, val, mode);
				buttons.Add(newbtn);
				this.Controls.Add(newbtn);
			}
			else
			{
				newbtn = (HiddenAppointmentsButton)buttons[buttonIndex];
				if (newbtn !=  null)
				{
					newbtn.date = date;
					newbtn.SetDirection(val);
					newbtn.mode = mode;
				}
				else
					return;
			}
			
			newbtn.Bounds = background;
			newbtn.BringToFront();	
			buttonIndex++;
		}		

		/// <summary>
		/// Specifies the behaviour of the label which indicate hidden appointments.
		/// </summary>
		[Category("Behavior")]
		[Description("The behavior of the label indicating more appointments")]
		[DefaultValue(HiddenAppointmentMode.Automatic)]
		public HiddenAppointmentMode HiddenAppointmentMode
		{
			get { return hiddenAppointmentMode; }
			set 
			{ 
				// Rejects values that are not defined in the enum, such as integers cast to it.
				if (!Enum.IsDefined(typeof(HiddenAppointmentMode), value))
					throw new InvalidEnumArgumentException();

				if (hiddenAppointmentMode != value) 
				{
					hiddenAppointmentMode = value;
					this.layoutDirty = true;
					this.Invalidate();
				}
			}
		}

		/// <summary>
		/// Draws appointment button.
		/// </summary>
		internal AppointmentRenderer DrawMonthViewAppointment(ScheduleAppointment app)
		{		
			AppointmentRenderer appDrawingArea = null;
			
			bool create = false;
			// The month view keeps its own cache monthItems and counter monthItemIndex, separate from the day view
			// cache.
			if (this.monthItemIndex >= this.monthItems.Count)
			{
				create = true;
			}

			// Create new appointment drawing object
			if (create)
			{
				appDrawingArea = new AppointmentRenderer(app, this.rowHeight, (int)interval,
												   true, ScheduleView.MonthView, app.StartTime, this);
				appDrawingArea.TextFont = DayFont;

				if (app.Selected)
					appDrawingArea.State = AppointmentState.Focus;
				else
					appDrawingArea.State = AppointmentState.Normal;

				appDrawingArea.InHeader = false;
				appDrawingArea.Bounds = Rectangle.Empty;
				appDrawingArea.AllDay = true;
				appDrawingArea.MouseDownHoverActive = true;

				monthItems.Add(appDrawingArea);

			}
			else
			{
				appDrawingArea = (AppointmentRenderer)monthItems[monthItemIndex];
				appDrawingArea.State = AppointmentState.Normal;
				appDrawingArea.TextFont = DayFont;

				if (app.Selected)
					appDrawingArea.State = AppointmentState.Focus;
				else
					appDrawingArea.State = AppointmentState.Normal;

				appDrawingArea.InHeader = false;
				appDrawingArea.Bounds = Rectangle.Empty;
				appDrawingArea.Appointment = app;
				appDrawingArea.RowsPerHour = 60 / (int)interval;
				appDrawingArea.date = app.StartTime;
				appDrawingArea.rowHeight = rowHeight;
				appDrawingArea.HasLeftBound = true; appDrawingArea.HasRightBound = true;
				appDrawingArea.IsSelected = false;
				appDrawingArea.AllDay = true;
				appDrawingArea.Captured = false;
				appDrawingArea.LeftMarginColor = Color.Empty;
				appDrawingArea.foreColor = Color.Empty;
				appDrawingArea.MouseDownHoverActive = true;
			}

			monthItemIndex++;

			return appDrawingArea;
		}
		
		/// <summary>
		/// Change the font according to the style. 
		/// </summary>
		private void PopulateFontCache()
		{
			FontStyle fs = 0;
			string fontName;
			fontName = DayFont.FontFamily.Name;

			if(timeNavigatorFormatStyle.FontUnderline == TriState.True)
				fs |= FontStyle.Underline;
			if(timeNavigatorFormatStyle.FontBold == TriState.True)
				fs |= FontStyle.Bold;
			if(timeNavigatorFormatStyle.FontItalic == TriState.True)
				fs |= FontStyle.Italic;
			if(timeNavigatorFormatStyle.FontStrikeout == TriState.True)
				fs |= FontStyle.Strikeout;

			FontFamily FamilyFont = new FontFamily(fontName);
			// If the combined style is unavailable, Bold is tried first, then Italic, Strikeout
			// and Underline. With none available, a copy of DayFont is used.
			if (!FamilyFont.IsStyleAvailable(fs))
			{
				if (!FamilyFont.IsStyleAvailable(FontStyle.Bold))
				{
					if (FamilyFont.IsStyleAvailable(FontStyle.Italic))
						fs = FontStyle.Italic;
					else if (FamilyFont.IsStyleAvailable(FontStyle.Strikeout))
						fs = FontStyle.Strikeout;
					else if (FamilyFont.IsStyleAvailable(FontStyle.Underline))
						fs = FontStyle.Underline;
					else
					{
						// No usable style, so we just use a copy of the day font.
                        if (dayViewFont != null)
                        {
                            dayViewFont.Dispose();
                            dayViewFont = null;
                        }
                        dayViewFont = (Font)DayFont.Clone();
						return;
					}

				}
				else
					fs = FontStyle.Bold;
			}
			else 
				fs |= FontStyle.Regular;

            // The previous cached font is disposed before it is replaced.
            if (dayViewFont != null)
            {
                dayViewFont.Dispose();
                dayViewFont = null;
            }

			if (interval != Interval.SixtyMinutes)
			{
				// The point size is truncated before doubling, so 8.25 pt becomes 16.
				int DayFontSize = (int)this.DayFont.SizeInPoints * 2;
				dayViewFont = new Font(fontName, DayFontSize, fs);
			}
					
			else
				dayViewFont = new Font(fontName, DayFont.SizeInPoints, fs);
		}

		/// <summary>
		/// Gets or sets the maximum date.
		/// </summary>
		/// <value>DateTime value</value>
		/// <remarks>Value must not be less than <see cref="MinDate"/> and not greater than 12/31/9998.</remarks>
		[LocalizableAttribute(true), Description("The maximum allowable date")]
		
		public DateTime MaxDate
		{
			get
			{ 
				return maxDate;	
			}
			set
			{
				if (this.maxDate != value)
				{
					// Only the date part is stored and checked. The upper bound matches the
					// default set in ResetMaxDate.
					if (value.Date < this.minDate)
						throw new ArgumentOutOfRangeException(ScheduleStrings.MAXDATECANNOTBELTMINDATE);

					if (value.Date > new DateTime(9998, 12, 31))
						throw new ArgumentOutOfRangeException(value.ToShortDateString() + ScheduleStrings.MAXDATE);

					maxDate = value.Date;
					this.OnMaxDateChanged(EventArgs.Empty);

					// Weeks is shrunk only when the whole range is shorter than weeks weeks,
					// rounding up. For example, 10 days gives 1 full week plus a remainder, so 2.
					int days = (int)maxDate.Subtract(minDate).TotalDays;
					if (days / 7 < weeks)
					{
						int weeks = days / 7;
						if (days % 7 != 0)
							weeks++;
						Weeks = weeks;
					}

					// When the current date falls beyond the new maximum, Date is moved and the
					// method returns before SaveScheduleLayout.
					if (maxDate < currentDate)
					{
						Date = maxDate;
						return;
					}

					SaveScheduleLayout();
				}
			}
		}

		/// <summary>
		/// Resets the maximum allowable date to the default value.
		/// </summary>
		public void ResetMaxDate()
		{
			// DateTime.MaxValue.Date minus one year is 12/31/9998, the same as the upper bound
			// enforced by the setter.
			MaxDate = DateTime.MaxValue.Date.AddYears(-1);
		}


		/// <summary>
		/// Determines if the MaxDate property has been changed from its default value.  
		/// </summary>
		/// <returns>True if MaxDate has changed, false if not.</returns> 
		public bool ShouldSerializeMaxDate()
		{
			return !this.maxDate.Equals(DateTime.MaxValue.Date.AddYears(-1));
		}

		/// <summary>
		/// Gets or sets the minimum date.
		/// </summary>
		/// <value>DateTime value</value>
		/// <remarks>Value must not be greater than <see cref="MaxDate"/> and not less than 2/1/0001.</remarks>
		[Description("The minimum allowable date")]
		[LocalizableAttribute(true)]
		[Editor(typeof(Janus.Windows.Schedule.Design.DateTimeEditor), typeof(System.Drawing.Design.UITypeEditor)), 
		TypeConverter(typeof(System.ComponentModel.DateTimeConverter))]
		public DateTime MinDate
		{
			get
			{
				return minDate;
			}
			set
			{
				// The comparison uses the full value while minDate holds only a date, so a value with
				// a time part always passes this check.
				if (this.minDate != value)
				{
					if (value.Date > maxDate)
						throw new ArgumentOutOfRangeException(ScheduleStrings.MINDATECANNOTBEGTMAXDATE);

					if (value.Date < new DateTime(1, 2, 1))
						throw new ArgumentOutOfRangeException(value.ToShortDateString() + ScheduleStrings.MINDATEATLEAST);

					minDate = value.Date;
					this.OnMinDateChanged(EventArgs.Empty);

					int days = (int)maxDate.Subtract(minDate).TotalDays;
					if (days / 7 < weeks)
					{
						int weeks = days / 7;
						if (days % 7 != 0)
							weeks++;
						Weeks = weeks;
					}

					// When the current date falls before the new minimum, Date is moved and the
					// method returns before SaveScheduleLayout.
					if (minDate > currentDate)
					{
						Date = minDate;
						return;
					}

					SaveScheduleLayout();
				}
			}
		}
		
		/// <summary>
		/// Determines if the MinDate property has been changed from its default value.  
		/// </summary>
		/// <returns>True if MinDate has changed, false if not.</returns> 
		public bool ShouldSerializeMinDate()
		{
			return !this.minDate.Equals(DateTime.MinValue.AddMonths(1));
		}

		/// <summary>
		/// Resets the minimum allowable date to the default value.
		/// </summary>
		public void ResetMinDate()
		{
			// DateTime.MinValue plus one month is 2/1/0001, the same as the lower bound enforced
			// by the setter.
			MinDate = DateTime.MinValue.AddMonths(1);
		}


		/// <summary>
		/// Used to draw appropriate background render for header or calendar paint handler.
		/// </summary>
		internal Brush GetBackgroundRender(ScheduleFormatStyle e, Rectangle rc)
		{
			// The brush rectangle starts at the client top and grows by headerHeight, so the gradient is
			// laid over that extended area instead of rc alone.
			rc.Y = ClientRectangle.Top;
			rc.Height += headerHeight;
			return e.GetBackgroundBrush(rc);
		}

		internal Pen GetGridLinePen()
		{
			// The pen is created once and cached in gridPen, and DisposeResources releases it. Callers
			// must not dispose it.
			if (gridPen == null)
				gridPen = new Pen(GridLineColor);

			return gridPen;
		}

		/// <summary>
		/// Specifies the color of the line borders for the ScheduleAppointment objects
		/// </summary>
		[Description("Specifies the color of the line borders for the ScheduleAppointment objects")]
		public Color AppointmentOutLineColor
		{
			get { return appointmentOutLineColor; }
			set
			{
				if (appointmentOutLineColor != value)
				{
					appointmentOutLineColor = value;
					Invalidate(true);
				}
			}
		}
		
		/// <summary>
		/// Determines if the AppointmentOutLineColor property has been changed from its default value.  
		/// </summary>
		/// <returns>True if AppointmentOutLineColor has changed, false if not.</returns> 
		public bool ShouldSerializeAppointmentOutLineColor()
		{
			return !appointmentOutLineColor.Equals(SystemColors.WindowFrame);	
		}
		
		/// <summary>
		/// Resets the AppointmentOutLineColor to default value.
		/// </summary>
		public void ResetAppointmentOutLineColor()
		{
			AppointmentOutLineColor = SystemColors.WindowFrame;
		}

		/// <summary>
		/// For internal use only.
		/// </summary>
		internal Pen GetOutLinePen(Color c)
		{
			// The pen is cached on first use, so only the color passed on that call takes effect.
			if (outLinePen == null)
			{
				if (c.IsEmpty)
					c = ControlPaint.LightLight(c);

				outLinePen = new Pen(c);
			}

			return outLinePen;
		}
		
		/// <summary>
		/// Returns the brush used for the fore color.
		/// </summary>
		internal Brush GetBrushForeColor(ScheduleFormatStyle e)
		{
			return e.GetForeBrush(this.ForeColor);
		}

		private void DisposeResources()
		{
			if (outLinePen != null)
			{
				outLinePen.Dispose();
				outLinePen = null; 
			}

			if (gridPen != null)
			{
				gridPen.Dispose();
				gridPen = null;
			}

			if (aff != null)
			{
				aff.Dispose();
				aff = null;
			}

			if (afe != null)
			{
				afe.Dispose();
				afe = null;
			}

			if (themeHelper != null)
			{
				themeHelper.ReleaseResources();
				themeHelper = null;
			}

			if (this.afk != null)
			{
				this.afk.Dispose();
				this.afk = null;
			}

			hb.ReleaseResources();
		}

		/// <summary>
		/// Removes Specified appointment from colleciton for currently
		/// selected appointments.
		/// </summary>
		/// <param name="app">ScheduleAppointment - Appointment to remove.</param>
		internal void RemoveFromSelectedAppointments(ScheduleAppointment app)
		{
			if (selectedAppointments != null)
			{
				if (selectedAppointments.Contains(app))
				{
					// The focused appointment reference is cleared too, so it does not point at a
					// deselected item.
					if (this.currentAppointment == app)
					{
						this.currentAppointment = null;
					}
					app.selected = false;
					selectedAppointments.Remove(app);
				}
			}
		}

		/// <summary>
		/// Adds Specified appointment to colleciton for currently
		/// selected appointments.
		/// </summary>
		/// <param name="app">ScheduleAppointment - Appointment to add.</param>
		internal void AddToSelectedAppointments(ScheduleAppointment app)
		{
			if (selectedAppointments == null)
				selectedAppointments = new ScheduleSelectedAppointments(this);

			selectedAppointments.Add(app);
		}

		/// <summary>
		/// Gets currently selected appointments.
		/// </summary>
		[Browsable(false)]
		public ScheduleSelectedAppointments SelectedAppointments
		{
			get
			{ return selectedAppointments; }
		}
		
		/// <summary>
		/// Specifies hour format.
		/// </summary>
		[LocalizableAttribute(true)]
		[DefaultValue(TimeFormat.TwelveHours)]
		[Description("Indicates the hour time format for the Schedule")]
		public TimeFormat TimeFormat
		{
			get { return timeFormat; }
			set
			{
				if (this.timeFormat != value)
				{
					this.timeFormat = value;
					this.PerformTimeFormatChange();
				}
			}
		}

		/// <summary>
		/// For internal use only. Draws daypart separator.
		/// </summary>
		internal void DrawHorzPartSeparator(System.Drawing.Graphics g, System.Drawing.Rectangle rc)
		{
			VisualStyle vs = GetCachedVisualStyle(ScheduleArea.TimeNavigator);
						
			// The theme helper is created lazily and shared with DrawVertDaySeparator. Magenta
			// pixels become transparent.
			if (themeHelper == null)
			{
				Bitmap nf1 = ScheduleResources.Bitmap(typeof(Schedule), ScheduleConstants.BITMAP_SYSTEM);
				Bitmap nf2 = ScheduleResources.Bitmap(typeof(Schedule), ScheduleConstants.BITMAP_HIGHLIGHTED);

				if (nf1 != null)
					nf1.MakeTransparent(System.Drawing.Color.Magenta);

				if (nf2 != null)
					nf2.MakeTransparent(System.Drawing.Color.Magenta);

				themeHelper = new VisualStyleThemeHelper(nf1, nf2, ForceThemeMode());
			}

			Brush br = null;
			// Zero-sized rectangles return before a brush is built, because LinearGradientBrush
			// throws on an empty rectangle.
			if (rc.Width == 0 || rc.Height == 0)
				return;

			if (vs == VisualStyle.Office2003)
				br = new LinearGradientBrush(rc, themeHelper.partSeparatorStartColor, themeHelper.partSeparatorEndColor, 0f);
			
			else
				br = themeHelper.GetPartSeparatorBrush(rc, 0);

			if (br != null)
			{
				g.FillRectangle(br, rc);
				// Brushes are created per call, so each one is disposed right after filling.
				br.Dispose();
				br = null;
			}
		}

		/// <summary>
		/// For internal use only. Draws day separator.
		/// </summary>
		internal void DrawVertDaySeparator(System.Drawing.Graphics g, System.Drawing.Rectangle rc)
		{
			VisualStyle vs = GetCachedVisualStyle(ScheduleArea.AllDayArea);
		
			
			if (themeHelper == null)
			{
				Bitmap nf1 = ScheduleResources.Bitmap(typeof(Schedule), ScheduleConstants.BITMAP_SYSTEM);
				Bitmap nf2 = ScheduleResources.Bitmap(typeof(Schedule), ScheduleConstants.BITMAP_HIGHLIGHTED);

				if (nf1 != null)
					nf1.MakeTransparent(System.Drawing.Color.Magenta);

				if (nf2 != null)
					nf2.MakeTransparent(System.Drawing.Color.Magenta);

				themeHelper = new VisualStyleThemeHelper(nf1, nf2, ForceThemeMode());
			}
			Brush br = null;

			if (vs == VisualStyle.Office2003)
				br = new SolidBrush(themeHelper.daySeparatorColor);

			else
				br = themeHelper.GetDaySeparatorBrush(rc);

			if (br != null)
			{
				g.FillRectangle(br, rc);
				br.Dispose();
				br = null;
			}
		}
        #endregion         
    }
}
