using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.Resources;
using System.Security;
using System.Security.Permissions;
using System.Threading;
using System.Windows.Forms;
using Janus.Windows.Common;
namespace Janus.Windows.Schedule
{
	[DefaultProperty("CurrentDate")]
	[LicenseProvider(typeof(ScheduleLicenseProvider))]	
	[DefaultEvent("DatesChanged")]
	public partial class Calendar : System.Windows.Forms.Control, ISupportInitialize
	{
		/// <summary>Where the mouse stands against a drop-down month.</summary>
		internal enum MonthRelationToMouse { Outside, Inside }

		#region Event Handler.

		/// <summary>
		/// Key passed to both LicenseManager.LockContext and UnlockContext in ValidateLicense; the
		/// unlock only matches the lock when the same object is given, which is why it is one
		/// static instance shared by every Calendar.
		/// </summary>
		private static readonly object CALENDAR_LOCK_CONTEXT = new object();
		/// <summary>
		/// Keys for the DatesChanged, CurrentDateChanged and SelectionChanged handlers stored in
		/// base.Events; the add and remove accessors and the On... raisers must all use the same
		/// static object, so each event has exactly one entry in the list no matter how many
		/// handlers are attached.
		/// </summary>
		private static readonly object EventDatesChanged = new object();
		private static readonly object EventCurrentDateChanged = new object();
		private static readonly object EventSelectionChanged = new object();

		#endregion

		#region ISupportInitialize

		/// <summary>
		/// Marks the control as being loaded; SetLengths checks this flag and skips the AutoSize
		/// resize and re-layout until EndInit clears it, so property values set in any order during
		/// loading don't trigger repeated layout passes.
		/// </summary>
		void ISupportInitialize.BeginInit()
		{
			this.isInitialized = true;
		}

		/// <summary>
		/// Clears the loading flag so later layout passes run in full; EndInit does not itself
		/// trigger a layout, so the next resize or property change does that work.
		/// </summary>
		void ISupportInitialize.EndInit()
		{
			if (this.isInitialized)
			{
				this.isInitialized = false;
			}
		}

		#endregion

		#region ValidateLicense

		/// <summary>
		/// At run time the check is done while holding a lock on the LicenseManager type, with
		/// ScheduleDesignTimeLicenseContext installed as the current context and that context
		/// locked with CALENDAR_LOCK_CONTEXT; in any other usage mode the current context validates
		/// directly. Either way the result is cast to ScheduleLicenseProvider.ScheduleLicense and
		/// kept in m_License.
		/// </summary>
		private void ValidateLicense()
		{
			//License Control
			if (LicenseManager.CurrentContext.UsageMode == LicenseUsageMode.Runtime)
			{
				// Serializes with any other code that also locks the LicenseManager type, so such
				// code never sees the swapped CurrentContext half way through.
				Monitor.Enter(typeof(LicenseManager));
				LicenseContext oldContext;
				try
				{
					// Saved so the inner finally block can put the caller's context back.
					oldContext = LicenseManager.CurrentContext;
					try
					{
						LicenseManager.CurrentContext = new ScheduleDesignTimeLicenseContext();
						
						// Locking keeps the current context from being replaced by other code
						// until the matching UnlockContext with the same key runs.
						LicenseManager.LockContext(CALENDAR_LOCK_CONTEXT);						
						this.m_License = (ScheduleLicenseProvider.ScheduleLicense)LicenseManager.Validate(typeof(Calendar), this);
					}
					finally
					{
						// Unlock and restore sit in finally, so if Validate throws, LicenseManager
						// is not left locked or on the swapped context.
						LicenseManager.UnlockContext(CALENDAR_LOCK_CONTEXT);
						LicenseManager.CurrentContext = oldContext;
					}
				}
				finally
				{
					Monitor.Exit(typeof(LicenseManager));
				}
			}
			else
			{
				// Outside run time the current context is used as it is, with no lock or swap.
				this.m_License = (ScheduleLicenseProvider.ScheduleLicense)LicenseManager.Validate(typeof(Calendar), this);
			}
		}

		#endregion

		#region Implementation

		/// <summary>
		/// Disposes the Control.
		/// </summary>
		/// <param name="disposing">
		/// Specifies whether the object is being explicit disposed.
		/// </param>
		protected override void Dispose(bool disposing)
		{
			// Only the explicit-disposal path disposes the component container; the rest of the
			// teardown below runs on both paths.
			if (disposing)
			{
				if (components != null)
					components.Dispose();
			}
			// Liberamos los recursos.
			this.Schedule = null;
			// The Schedule = null assignment above runs the Schedule setter, which removes every
			// handler this control added to the schedule and clears the bolded days; the month
			// picker is then disposed and the reference dropped.
			if(this.monthSelector != null)
			{
				this.monthSelector.Dispose();
				this.monthSelector = null;
			}
			// The watermark reference is dropped here without calling Dispose on it.
			if (this.m_WatermarkImage != null)
			{
				this.m_WatermarkImage = null;
			}
			// base.Events holds the handlers registered through the add accessors; disposing it
			// drops them all before the base control is disposed.
			base.Events.Dispose();
			base.Dispose(disposing);
		}
	
		/// <summary>
		/// Component lifetime management container.
		/// </summary>
		private System.ComponentModel.IContainer components;
		
		/// <summary>
		/// Initializes the Control.
		/// </summary>
		private void InitClass()
		{
			// Creates the month picker through CreateActiveControl, links it back to this
			// calendar, hides it and registers YearSelectionChanged as the callback for a picked
			// month; adding it to Controls makes this calendar its parent.
			this.components = new System.ComponentModel.Container();
			ResourceManager resources = new ResourceManager(typeof(Janus.Windows.Schedule.Calendar));

			this.monthSelector = CreateActiveControl();
			this.monthSelector.Calendar = this;
			
			// BackColor starts at Window, the same value ShouldSerializeBackColor and
			// ResetBackColor treat as the default.
			this.BackColor = SystemColors.Window;
			this.Text = "";
			monthSelector.Visible = false;
			this.monthSelector.SetSelectionCallback(new CalendarSelObject(YearSelectionChanged));
			
			this.Controls.Add(this.monthSelector);
		}

		/// <summary>
		/// Creates the scroll timer only once and chooses its Tick handler from dragScroll at that
		/// moment; if the timer already exists, a later call only changes the interval and
		/// re-enables it, keeping the first handler. StopScrollTimer disposes and nulls the timer,
		/// so the next call chooses a handler again.
		/// </summary>
		private void CreateTimer(bool dragScroll, int interval)
		{
			if (this.subMonthTimer == null)
			{
				this.subMonthTimer = new System.Windows.Forms.Timer();
				// Drag scrolling uses the handler without the Capture check; the other handler
				// disables the timer once the control no longer holds mouse capture.
				if (dragScroll)
					this.subMonthTimer.Tick += new EventHandler(this.OnTickSubMonthErrMsg);
				else
					this.subMonthTimer.Tick += new EventHandler(this.OnTickAddErrMsg);
			}
			this.subMonthTimer.Interval = interval;
			this.subMonthTimer.Enabled = true;
		}

		/// <summary>
		/// Disables the timer, unhooks both possible handlers (removing a handler that was never
		/// added does nothing), disposes it and sets it to null; any exception is swallowed, so
		/// mouse and drag handlers can call this unconditionally, with or without a timer.
		/// </summary>
		private void StopScrollTimer()
		{
			try
			{
				if (this.subMonthTimer != null)
				{
					this.subMonthTimer.Enabled = false;
					this.subMonthTimer.Tick -= new EventHandler(this.OnTickAddErrMsg);
					this.subMonthTimer.Tick -= new EventHandler(this.OnTickSubMonthErrMsg);
					this.subMonthTimer.Dispose();
					this.subMonthTimer = null;
				}
			}
			catch
			{}
		}

		/// <summary>
		/// UnmanagedCode permission is asserted to build the popup selector. If that is refused, a
		/// plain MonthPicker is used instead.
		/// </summary>
		private MonthPicker CreateActiveControl()
		{
			// The assert lets MonthPickerPopup be built with UnmanagedCode permission even when
			// callers further up the stack lack it; RevertAssert in finally ends the assert on
			// every path, including the fallback to a plain MonthPicker.
			SecurityPermission permission = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
			permission.Assert();
			try
			{
				return this.CreateMonthSelector();
			}
			catch (SecurityException)
			{
				return new MonthPicker();
			}
			finally
			{
				CodeAccessPermission.RevertAssert();
			}
		}

		/// <summary>
		/// Always a MonthPickerPopup; a SecurityException thrown while constructing it is caught by
		/// CreateActiveControl.
		/// </summary>
		private MonthPicker CreateMonthSelector()
		{
			return new MonthPickerPopup();
		}

		/// <summary>
		/// Gets or sets the text associated with this control.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
		DefaultValue(""), Browsable(false)]
		public override string Text
		{
			// Hidden from the property grid and not serialized; reads and writes go straight to
			// the base control.
			get
			{
				return base.Text;
			}
			set
			{
				base.Text = value;
			}
		}
		#endregion 

		#region Implementation data handling

		/// <summary>
		/// Resolves the foreground alpha mode for format styles: DefaultForeColorAlphaMode when it
		/// is set, otherwise DefaultAlphaMode. Because the DefaultAlphaMode setter refuses Empty
		/// and its field starts at Opaque, the result is never Empty.
		/// </summary>
		internal AlphaMode GetFinalForeColorAlphaMode()
		{
			if (this.m_DefaultForeColorAlphaMode == AlphaMode.Empty)
				return this.m_DefaultAlphaMode;
			else
				return this.m_DefaultForeColorAlphaMode;
		}

		/// <summary>
		/// Same fallback for the background alpha mode: DefaultBackColorAlphaMode, or
		/// DefaultAlphaMode when that is Empty.
		/// </summary>
		internal AlphaMode GetFinalBackColorAlphaMode()
		{
			if (this.m_DefaultBackColorAlphaMode == AlphaMode.Empty)
				return this.m_DefaultAlphaMode;
			else
				return this.m_DefaultBackColorAlphaMode;
		}

		#endregion 

		#region ActiveControl

		/// <summary>
		/// Gets or sets the color for the background.
		/// </summary>
		public Color BackColor
		{
			get
			{
				return base.BackColor;
			}
			set
			{
				base.BackColor = value;
			}
		}

		/// <summary>
		/// Returns true if the color should be serialized.
		/// </summary>
		/// <returns>true if the color should be serialized.</returns>
		public bool ShouldSerializeBackColor()
		{
			// Window is the default, so the designer writes BackColor only when it differs from
			// it.
			return !this.BackColor.Equals(SystemColors.Window);
		}

		/// <summary>
		/// Reset to Control's default
		/// </summary>
		public void ResetBackColor()
		{
			this.BackColor = SystemColors.Window;
		}

		/// <summary>
		/// Auto-repeat for a held scroll arrow. When the mouse button has been released the control
		/// no longer holds capture, so the timer is disabled (not disposed) and nothing moves.
		/// Otherwise FirstMonth becomes subMonthBase shifted by subMonthValue months and the
		/// interval drops to 200 ms, so repeats after the first tick follow at that pace.
		/// </summary>
		private void OnTickAddErrMsg(object sender, System.EventArgs e )
		{
			if(!base.Capture)
			{
				this.subMonthTimer.Enabled = false;
				return;
			}

			this.FirstMonth = this.subMonthBase.AddMonths(this.subMonthValue);
			this.subMonthTimer.Interval = 200;
		}
		
		/// <summary>
		/// Method that handles the Tick event on the timer for the scrolling 
		/// buttons.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void OnTickSubMonthErrMsg(object sender, System.EventArgs e )
		{
			// Tick used while an appointment is dragged over a scroll arrow: the same shift with
			// no Capture check; OnDragOver, OnDragLeave and OnDragDrop stop this timer when the
			// drag leaves the arrow or ends.
			this.FirstMonth = this.subMonthBase.AddMonths(this.subMonthValue);
			this.subMonthTimer.Interval = 200;
		}

		#endregion

		#region Schedule Properties
		/// <summary>
		/// Indicates the Schedule instance whose data will be used by this instance.
		/// </summary>
		[DefaultValue(null),
		Description("The Janus.Windows.Schedule.Schedule control associated with the Calendar.")]
		public Janus.Windows.Schedule.Schedule Schedule
		{
			get
			{
				return this.schedule;
			}
			set
			{
				// Only a different instance is handled; assigning the schedule that is already
				// linked does nothing at all.
				if (this.schedule != value)
				{
                    // Detaching: every handler added further down is removed from the current
                    // schedule, and the days bolded from it are unbolded. Only a null assignment
                    // runs this block.
                    if (value == null)
                    {
                        this.schedule.OwnersChanged -= new EventHandler(Calendar_OwnersChanged);
                        this.schedule.CurrentOwnerChanged -= new EventHandler(Calendar_OwnersChanged);
                        this.schedule.DatesChanged -= new EventHandler(Calendar_DatesChanged);
                        this.schedule.AppointmentAdded -= new AppointmentEventHandler(Calendar_AppointmentAdded);
                        this.schedule.AppointmentRemoved -= new AppointmentEventHandler(Calendar_AppointmentRemoved);
                        this.schedule.AppointmentChanged -= new AppointmentChangeEventHandler(Calendar_AppointmentChanged);
                        this.schedule.AppointmentsLoaded -= new System.EventHandler(this.schedule_AppointmentsLoaded);
                        this.schedule.SortReseted -= new EventHandler(this.schedule_AppointmentsLoaded);
                        this.schedule.DataSourceChanged -= new System.EventHandler(this.schedule_AppointmentsLoaded);
                        this.schedule.FilterApplied -= new System.EventHandler(this.schedule_AppointmentsLoaded);
                        this.schedule.SortApplied -= new EventHandler(this.schedule_AppointmentsLoaded);
                        this.schedule.MinDateChanged -= new EventHandler(this.schedule_MinDateChanged);
                        this.schedule.MaxDateChanged -= new EventHandler(this.schedule_MaxDateChanged);
                        ClearBoldedDates();
                    }

					this.schedule = value;

					// The calendar's first weekday takes priority: the new schedule's
					// FirstDayOfWeek is changed to match, never the calendar's.
					if (this.schedule != null && this.TranslateToCalendarDayOfWeek(this.schedule.FirstDayOfWeek) != this.FirstDayOfWeek)
						this.schedule.FirstDayOfWeek = this.TranslateToScheduleDayOfWeek(this.FirstDayOfWeek);

					this.Invalidate();

					if (this.schedule != null)
					{
						// In Schedule selection style the calendar adopts the schedule's date
						// limits; minDate is written to the field and the picker directly and
						// FirstMonth is moved forward here, while MaxDate goes through its setter.
						if (this.SelectionStyle == CalendarSelectionStyle.Schedule)
						{
							this.minDate = this.schedule.MinDate;
							monthSelector.MinDate = this.minDate;
							this.MaxDate = this.schedule.MaxDate;
							if (this.minDate > FirstMonth)
								this.FirstMonth = this.minDate;
						}
						// AppointmentsLoaded, DataSourceChanged, SortReseted, SortApplied and
						// FilterApplied all share schedule_AppointmentsLoaded, which rebuilds the
						// bolded days.
						this.schedule.OwnersChanged += new EventHandler(Calendar_OwnersChanged);
						this.schedule.CurrentOwnerChanged += new EventHandler(Calendar_OwnersChanged);
						this.schedule.DatesChanged += new EventHandler(Calendar_DatesChanged);
						this.schedule.AppointmentAdded += new AppointmentEventHandler(Calendar_AppointmentAdded);
						this.schedule.AppointmentRemoved += new AppointmentEventHandler(Calendar_AppointmentRemoved);
						this.schedule.AppointmentChanged += new AppointmentChangeEventHandler(Calendar_AppointmentChanged);
						this.schedule.AppointmentsLoaded += new System.EventHandler(this.schedule_AppointmentsLoaded);
						this.schedule.DataSourceChanged += new System.EventHandler(this.schedule_AppointmentsLoaded);
						this.schedule.SortReseted += new EventHandler(this.schedule_AppointmentsLoaded);
						this.schedule.SortApplied += new EventHandler(this.schedule_AppointmentsLoaded);
						this.schedule.FilterApplied += new System.EventHandler(this.schedule_AppointmentsLoaded);
						this.schedule.MinDateChanged += new EventHandler(this.schedule_MinDateChanged);
						this.schedule.MaxDateChanged += new EventHandler(this.schedule_MaxDateChanged);
						
						// Takes the schedule's current dates as the selection, scrolling so the
						// first one is visible; skipped while isSelecting is set. Clearing
						// setSelObject makes SelectionEnd use the 14-day cap.
						if (this.selectionStyle == CalendarSelectionStyle.Schedule && !isSelecting)
						{
							DateTime[] dates = new DateTime[schedule.Dates.Count];
							int i = 0;
							setSelObject = false;
							foreach (DateTime dt in schedule.Dates)
							{
								dates.SetValue(dt,i);
								i++;
							}
							
							if (dates.Length > 0)
								EnsureDateVisible(dates[0]);
							this.SelectedDates = dates;
						}

						// Bolding is rebuilt for the newly linked schedule once the view and
						// selection are settled.
						UpdateBoldedDates();
					}
				}
			}
		}
		#endregion

		#region HeaderFont Properties

		/// <summary>
		/// Gets the size of a month.
		/// </summary>
		[Browsable(false)]
		public Size MonthSize
		{
			get
			{
				// Empty until SetComponentsDimensions has measured the template month.
				if (this.monthDimensions != null)
					return this.monthDimensions.GetSize();
				else
					return Size.Empty;
			}
		}

		/// <summary>
		/// Goes through System.DayOfWeek, so a Calendar value other than the seven named days
		/// resolves to the current culture's first weekday; Sunday and any unmatched result become
		/// ScheduleDayOfWeek.Sunday.
		/// </summary>
		private ScheduleDayOfWeek TranslateToScheduleDayOfWeek( CalendarDayOfWeek calendarDayOfWeek )
		{
			DayOfWeek DayOfWeek = this.TranslateToDayOfWeek(calendarDayOfWeek);

			switch (DayOfWeek)
			{
				case System.DayOfWeek.Monday:
					return ScheduleDayOfWeek.Monday;
				case System.DayOfWeek.Tuesday:
					return ScheduleDayOfWeek.Tuesday;
				case System.DayOfWeek.Wednesday:
					return ScheduleDayOfWeek.Wednesday;
				case System.DayOfWeek.Thursday:
					return ScheduleDayOfWeek.Thursday;
				case System.DayOfWeek.Friday:
					return ScheduleDayOfWeek.Friday;
				case System.DayOfWeek.Saturday:
					return ScheduleDayOfWeek.Saturday;
				default:
					return ScheduleDayOfWeek.Sunday;
			}
		}

		/// <summary>
		/// The six named weekdays map one to one; Sunday and any other value give
		/// CalendarDayOfWeek.Sunday.
		/// </summary>
		private CalendarDayOfWeek TranslateToCalendarDayOfWeek(ScheduleDayOfWeek ScheduleDayOfWeek)
		{
			switch (ScheduleDayOfWeek)
			{
				case ScheduleDayOfWeek.Monday:
					return CalendarDayOfWeek.Monday;
				case ScheduleDayOfWeek.Tuesday:
					return CalendarDayOfWeek.Tuesday;
				case ScheduleDayOfWeek.Wednesday:
					return CalendarDayOfWeek.Wednesday;
				case ScheduleDayOfWeek.Thursday:
					return CalendarDayOfWeek.Thursday;
				case ScheduleDayOfWeek.Friday:
					return CalendarDayOfWeek.Friday;
				case ScheduleDayOfWeek.Saturday:
					return CalendarDayOfWeek.Saturday;
				default:
					return CalendarDayOfWeek.Sunday;
			}
		}
		/// <summary>
		/// The font of the text displayed in the header.
		/// </summary>
		[Localizable(true), 
		Description("The font of the text displayed in the header by the Calendar.")]
		public Font HeaderFont
		{
			get
			{
				// A null headerFont means the header follows the font of the control that
				// Utilities.GetParent returns, or Control.DefaultFont when there is none, so the
				// getter never returns null.
				if (this.headerFont == null)
				{
					Control c = Utilities.GetParent(this);
					if (c == null)
						return Control.DefaultFont;
					else	
						return c.Font; 
				}
				else
					return this.headerFont;
			}

			set
			{
				// Header height is measured from this font in SetComponentsDimensions, so a new
				// value re-measures, re-lays out and refills the whole grid.
				if (this.headerFont == null || !this.headerFont.Equals(value))
				{
					this.headerFont = value;
					SetLengths();
					SetComponentsDimensions();
					ValidateFirstMonth(true);
					SetAppearances(true);
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Returns true if the property value has changed from its default.
		/// </summary>
		/// <returns>true if the header font has been changed.</returns>
		public bool ShouldSerializeHeaderFont()
		{
			// Only a font set explicitly is serialized; the inherited one is not.
			return (this.headerFont != null);
		}

		/// <summary>
		/// Resets the property value to its default value.
		/// </summary>
		public void ResetHeaderFont()
		{
			// Null restores following the parent's font.
			this.HeaderFont = null;
		}

		/// <summary>
		/// Assignment of new font.
		/// </summary>
		protected override void OnFontChanged(System.EventArgs e) 
		{
			base.OnFontChanged(e);
			// boldFont must exist before SetComponentsDimensions, which returns early without it
			// and measures the day cell size from "MM" in this font.
			this.boldFont    = new Font(base.Font, System.Drawing.FontStyle.Bold);
			this.SetComponentsDimensions();
			this.SetLengths();
			this.ValidateFirstMonth(true);
			this.SetAppearances(true);
			this.Invalidate();
		}
		#endregion

		#region Mouse Handling
		
		/// <summary>
		/// Handles the mouse leaving the control.
		/// </summary>
		/// <param name="e">Event specifications.</param>
		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			// Clears any hover highlighting of a month header.
			this.SetMouseOverHeader(null);
		}
		
		/// <summary>
		/// Handles a mouse release.
		/// </summary>
		/// <param name="e">Event specifications.</param>
		protected override void OnMouseUp(System.Windows.Forms.MouseEventArgs e)
		{
			// Ends any scroll repeat and the mouse-down state. A release away from a month header
			// commits the pending selection through ApplySelection and scrolls its first date into
			// view; m_DoUnselectDays is reset either way. Any exception is swallowed.
			try
			{
				base.OnMouseUp(e);
				CalendarMonth header;
				try
				{
					// If the header lookup throws, such as while months is still null, the state
					// is reset and nothing is applied.
					header = this.HeaderAt(e.X, e.Y, true);
				}
				catch
				{
					this.StopScrollTimer();
					this.mouseDown = false;
					this.m_DoUnselectDays = false;
					return;
				}
				
				this.StopScrollTimer();
				this.mouseDown = false;
				
				if (header == null)
				{
					this.ApplySelection();
					if (this.m_DatesSelectedCache.Length > 0)
					{
						DateTime dt = m_DatesSelectedCache[0];
						// MinValue marks no real date, so nothing is scrolled for it.
						if (dt != DateTime.MinValue)
							this.EnsureDateVisible(dt);
					}
				}
                this.m_DoUnselectDays = false;
			}
			catch
			{}
		}
		#endregion

		#region HitTest
		/// <summary>
		/// Returns the first day of the week containing dtStart according to FirstDayOfWeek, which
		/// is a Sunday only when the week starts on Sunday. Example with Monday first: Wednesday
		/// (3) steps back 3 - 1 = 2 days to Monday; Sunday (0) steps back 7 - (1 - 0) = 6 days to
		/// the previous Monday.
		/// </summary>
		private DateTime GetSunday(DateTime dtStart)
		{
			int iSunday = (int)this.TranslateToDayOfWeek(this.FirstDayOfWeek);
			int iDayOfStart = (int)dtStart.DayOfWeek;
			int daysToRestar = 6;
			
			if (iDayOfStart > iSunday)
				daysToRestar = iDayOfStart - iSunday;
			else if (iDayOfStart == iSunday)
				daysToRestar = 0;
			else
				daysToRestar = 7 - (iSunday - iDayOfStart);
						
			return dtStart.AddDays(-daysToRestar);
		}

		/// <summary>
		/// Returns the last day of that week. With Monday first: Wednesday moves forward 6 - (3 -
		/// 1) = 4 days to Sunday; Sunday (0) moves 1 - 0 - 1 = 0 days and stays put; Monday itself
		/// moves 6 days to Sunday.
		/// </summary>
		private DateTime GetSaturday(DateTime dtStart)
		{
			int iSunday = (int)this.TranslateToDayOfWeek(this.FirstDayOfWeek);
			int iDayOfStart = (int)dtStart.DayOfWeek;
			int daysToRestar = 6;
			
			if (iDayOfStart > iSunday)
				daysToRestar = 6 - (iDayOfStart - iSunday);
			else if (iDayOfStart == iSunday)
				daysToRestar = 6;
			else
				daysToRestar = iSunday - iDayOfStart - 1;
						
			return dtStart.AddDays(daysToRestar);
		}

		/// <summary>
		/// Returns information about what is located at the specified position of the 
		/// cursor.
		/// </summary>
		/// <returns>The CalendarHitTest object with the information.</returns>
		public CalendarHitTest HitTest()
		{
			// Uses the current cursor position, converted from screen to client coordinates.
			Point pt = base.PointToClient(System.Windows.Forms.Cursor.Position);
			return this.HitTest(pt.X, pt.Y);
		}

		/// <summary>
		/// Returns information about what is located at the specified position of the 
		/// cursor.
		/// </summary>
		/// <param name="pt">A point with the coordinates of the position of 
		/// the cursor.</param>
		/// <returns>The CalendarHitTest object with the information.</returns>
		public CalendarHitTest HitTest(Point pt)
		{
			return this.HitTest(pt.X, pt.Y);
		}

		/// <summary>
		/// Returns information about what is located at the specified position of the 
		/// cursor.
		/// </summary>
		/// <param name="x">The horizontal position of the cursor.</param>
		/// <param name="y">The vertical position of the cursor.</param>
		/// <returns>The CalendarHitTest object with the information.</returns>
		public CalendarHitTest HitTest(int x, int y)
		{
			// Order matters: the scroll-arrow rectangles are tested first, so a point over an
			// arrow reports ScrollButton even where a header also covers it; then the header with
			// its ends left out, then the day cells, then the week-number column.
			for (int i = 0; i < 2; i++)
				if (this.cmrOverButtons[i].Contains(x,y))
					return CalendarHitTest.ScrollButton;

			CalendarMonth header = this.HeaderAt(x,y, true);
			if (header != null)
				return CalendarHitTest.Header;
			
			CalendarDay day = this.DayAt(x,y, true);
			if (day != null)
				return CalendarHitTest.Day;

			header = this.WeekNumberAt(x,y);
			if (header != null)
				return CalendarHitTest.WeekNumber;
			return CalendarHitTest.None;
		}
		#endregion

		#region HeaderAppearance Properties

		/// <summary>
		/// Finds the month whose day grid holds the point, then asks that month for the cell; any
		/// exception during the lookup yields null instead of propagating.
		/// </summary>
		internal CalendarDay DayAt(int x, int y, bool onlyVisible)
		{
			try
			{
				CalendarMonth month = this.MonthAt(x,y);
				if (month == null)
					return null;
				return month.DayAt(x, y, onlyVisible);
			}
			catch(Exception)
			{
				return null;
			}
		}

		/// <summary>
		/// Determines the appareance of the headers in the Calendar.
		/// </summary>
		[Description("Determines the appearance of the headers in the Calendar"), 
		DefaultValue(Appearance.Light3D)]
		public Appearance HeaderAppearance
		{
			get
			{
				return this.headerAppearance;
			}
			set
			{
				if (this.headerAppearance != value)
				{
					this.headerAppearance = value;
					this.Invalidate();
				}
			}
		}

		#endregion

		#region DragAndDrop

		protected override void OnDragLeave(System.EventArgs e)
		{
			// Erases the hover frame drawn by OnDragOver by repainting the last hovered day's
			// bounds plus one pixel all round, since the frame is drawn on the cell's edge, and
			// stops any drag scrolling.
			base.OnDragLeave (e);
			
			if(m_mouseOverDay != null)
			{
				Rectangle rc = m_mouseOverDay.Bounds;
				rc.Inflate(1,1);
				Invalidate(rc);
				m_mouseOverDay = null;
			}		

			StopScrollTimer();
		}

		protected override void OnDragOver(System.Windows.Forms.DragEventArgs e)
		{
			base.OnDragOver (e);
			
			// Reacts only when a schedule is linked, its appointments area is active and the
			// dragged data carries a ScheduleAppointment; anything else leaves e.Effect as the
			// base handler set it.
			if (this.schedule != null && this.schedule.ActiveArea == ScheduleArea.Appointments && e.Data.GetDataPresent(typeof(ScheduleAppointment)))
			{
				#region Conversión a coordenadas del control
				Point pt = new Point(e.X, e.Y);
				// DragEventArgs reports the pointer in screen coordinates.
				pt = base.PointToClient(pt);
				#endregion

				#region Búsqueda del día sobre el que estaba el ratón
				CalendarDay dayMouse = DayAt(pt.X, pt.Y, true);

				#region Borrado del marco y actualización de pantalla
				// When the pointer has moved to another day or off any day, the old frame is
				// erased and Update paints it at once, before a new frame is drawn straight onto
				// the screen.
				if (this.m_mouseOverDay != null && this.m_mouseOverDay != dayMouse)
				{
					Rectangle rcInvalid = this.m_mouseOverDay.Bounds;
					rcInvalid.Inflate(1,1);

					this.Invalidate(rcInvalid);
					this.Update();
				}
				#endregion
				#endregion

				// Only a visible, enabled day is a drop target.
				if (dayMouse != null && dayMouse.Visible && dayMouse.Enabled)
				{
					
					// The frame is drawn through CreateGraphics outside OnPaint, so the next paint
					// of that area removes it.
					Graphics g = this.CreateGraphics();
      
					#region Determinación del efecto de arrastre
					// Copy needs both the schedule's CopyAppointments and Ctrl held as the only
					// modifier; anything else shows Move.
					if (this.schedule.CopyAppointments && Control.ModifierKeys == Keys.Control)
						e.Effect = DragDropEffects.Copy;
					else
						e.Effect = DragDropEffects.Move;
					#endregion
			
					#region Dibujo del marco al rededor del día que cae el puntero

					#region Anotación del día por el que estaba el puntero
					// Remembered so OnDragDrop knows the target day and the frame can be erased
					// later.
					this.m_mouseOverDay = dayMouse;
					#endregion

					#region Dibujo del rectángulo
					Pen penDraw = new Pen(SystemColors.Highlight);
					Utilities.DrawBorder(g, penDraw, dayMouse.Bounds);
					penDraw.Dispose();
					penDraw = null;
					#endregion

					#endregion

					g.Dispose();
					g = null;
				}
				else
				{
					// Not over a day: hovering a scroll arrow starts month scrolling, backward for
					// the left arrow [0] and forward for the right [1], by ScrollChange months per
					// tick, and the drop is refused.
					for (int i = 0; i < 2; i++)
						if (this.cmrOverButtons[i].Contains(pt.X,pt.Y))
						{
							if (i == 0)
								this.subMonthValue = -this.scrollChange;
							else
								this.subMonthValue = this.scrollChange;
							// The timer is created once per hover; the early return below skips
							// the StopScrollTimer call at the end, so it keeps running while the
							// pointer stays on the arrow.
							if (this.subMonthTimer == null)
								this.CreateTimer(true, 200);

							e.Effect = DragDropEffects.None;
							schedule.setFocusInOtherControl = true;
							return;
						}				
					e.Effect = DragDropEffects.None;
				}
				#region Limpieza
                // Reached over a day or over empty space, so moving off a scroll arrow ends the
                // scrolling.
                StopScrollTimer();
				#endregion
			}
		}


		protected override void OnLostFocus(EventArgs e)
		{
			// Closes the month picker if it is open, then repaints because selected days are drawn
			// with different styles with and without focus (see GetDayBrush).
			if (this.monthSelector.IsDropped)
				monthSelector.UnDrop(false);
			
			base.OnLostFocus(e);

			// Se redibuja el control.
			Invalidate();
		}

		protected override void OnGotFocus(EventArgs e)
		{
			// Repaints so selected days switch back to the focused style.
			base.OnGotFocus(e);

			// Se redibuja el control.
			Invalidate();
		}

		protected override void OnDragDrop(System.Windows.Forms.DragEventArgs e)
		{
			base.OnDragDrop (e);

			// Besides the schedule and data checks, a target day remembered by OnDragOver in
			// m_mouseOverDay is required.
			if (this.schedule != null && this.schedule.ActiveArea == ScheduleArea.Appointments && e.Data.GetDataPresent(typeof(ScheduleAppointment)) && this.m_mouseOverDay != null)
			{
				#region Cálculo de la diferencia de días
				// The selection is copied first, so the loop below works on a fixed list even if
				// the schedule's selection changes while appointments move.
				ArrayList selAppointments = new ArrayList();
				foreach (ScheduleAppointment a in this.schedule.SelectedAppointments)
				{
					selAppointments.Add(a);
				}
				schedule.saveRangeInCalendar = true;

				// The dragged appointment sets the day offset; every selected appointment then
				// moves by the same number of days.
				ScheduleAppointment appMoved = (ScheduleAppointment)(e.Data.GetData(typeof(ScheduleAppointment)));

				if (appMoved != null)
				{
					DateTime appStart = appMoved.StartTime;
					// In move mode, dropping on the appointment's own day does nothing; with
					// CopyAppointments on, the drop proceeds even on the same day.
					if (appStart.Date != this.m_mouseOverDay.Day || schedule.CopyAppointments)
					{
						// Cálculo de la diferencia en días entre el día de la cita en el que
						// se cogió y en el que se va a soltar. Este valor se utilizará
						// luego para tomar la cita y moverla a la fecha de destino.
						appStart = this.m_mouseOverDay.Day;
						// Example: the dragged appointment starts on 3 March at 10:00 and is
						// dropped on 5 March; 5 March minus 3 March is 2 days, so each appointment
						// starts two days later at the same time of day.
						TimeSpan tsDif = appStart.Subtract(appMoved.StartTime.Date);
						int iDiferenciaDias = (int)tsDif.TotalDays;

						#region Movimiento de las citas
						// Move mode unless copying is enabled and Ctrl alone is held at the moment
						// of the drop.
						if(!schedule.CopyAppointments || Control.ModifierKeys != Keys.Control)
						{
							// Move mode
							foreach(ScheduleAppointment app in selAppointments)
							{
								// True when the appointment is not in the schedule's collection;
								// after the move it is added back unless it is a recurrence
								// exception.
								bool isIn = !schedule.Appointments.Contains(app);

								appStart = app.StartTime;
								DateTime newStartDateTime = appStart.AddDays(iDiferenciaDias);
								// The end is rebuilt from Duration, so each appointment keeps its
								// length.
								DateTime newEndDateTime = newStartDateTime.Add(app.Duration);
								
								app.Move(newStartDateTime, newEndDateTime);

								if (app.RecurrenceState != RecurrenceState.Exception)
								{
									if (isIn)
									{
										schedule.Appointments.Add(app);
									}
								}
							}
						}
						else if (schedule.draggedAppointments != null )
						{
							// Copy mode
							foreach(ScheduleAppointment app in schedule.draggedAppointments)
							{
								// Copy mode works on the schedule's draggedAppointments instead of
								// the selection, shifting each by the same offset and adding it
								// unless it is a recurrence exception.
								appStart = app.StartTime;
								DateTime newStartDateTime = appStart.AddDays(iDiferenciaDias);
								DateTime newEndDateTime = newStartDateTime.Add(app.Duration);
								app.Move(newStartDateTime, newEndDateTime);

								if(app.RecurrenceState != RecurrenceState.Exception)
									schedule.Appointments.Add(app);
							}
							schedule.setEndDragAppointments = false;
						}
						#endregion

					
						// If the schedule does not show the target day, it is scrolled there,
						// keeping the current cell's time of day and, when the schedule is
						// grouped, the current cell's owner.
						if (!this.schedule.Dates.Contains(this.m_mouseOverDay.Day))
						{
							if(!this.schedule.IsGrouped())
								this.schedule.EnsureVisible(this.m_mouseOverDay.Day.Date.Add(schedule.CurrentCell.StartTime.TimeOfDay));
							else
							{
								ScheduleAppointmentOwner owner = schedule.GetOwner(schedule.CurrentCell.Owner);
								this.schedule.EnsureVisible(this.m_mouseOverDay.Day.Date.Add(schedule.CurrentCell.StartTime.TimeOfDay), owner);
							}
						}
					}
				}
				#endregion
				
				// The schedule view is refreshed after all moves or copies are done.
				this.schedule.setFocusInAppointment = true;
				this.schedule.RefreshView();

				#region Dibujo del marco al rededor del día que cae el puntero
				
				// En lugar de repintar todo el control, sólo se repinta la zona invalida más
				// un rectangulito de margen.
				Rectangle rcInvalid = this.m_mouseOverDay.Bounds;
				rcInvalid.Inflate(1,1);
				this.Invalidate(rcInvalid);
				#endregion
			}
			// Drag scrolling stops whether or not anything was dropped.
			StopScrollTimer();
		}

		#endregion

		#region DrawControl
        /// <summary>
        /// Paints the outer border after the months. With the Office 2003 look and a border set:
        /// the Office2003 visual style draws a one-pixel frame in the Office border color, other
        /// styles pass the rectangle to Utilities.FillRectangle with the Office fill brush; both
        /// return early. Otherwise the border follows BorderStyleFinal.
        /// </summary>
        internal void FillMonthsTable(Graphics graphics)
        {
            Rectangle rc = this.ClientRectangle;
            Pen penBackQuilt;

            if (this.setCheckOffice2003 && this.borderStyle != Janus.Windows.Schedule.BorderStyle.None)
            {
                // office2003 is normally built in OnPaint; this covers a call made without it.
                if(this.office2003 == null)
                    this.office2003 = new Office2003Colors(null, null, this.HeadersFormatStyle.ForeColor);
                if (this.visualStyle == Janus.Windows.Schedule.VisualStyle.Office2003)
                {
                    penBackQuilt = new Pen(this.office2003.borderColor);
                    rc = Utilities.DrawBorder(graphics,penBackQuilt,rc);
                    penBackQuilt.Dispose();
                    penBackQuilt = null;
                    return;
                }
                rc = Utilities.FillRectangle(graphics, this.office2003.FillBrush(), rc);
                return;
            }

            // Four pens derived from BackColor give the bevel shades: dark, light, dark-dark and
            // light-light.
            penBackQuilt = new Pen(ControlPaint.Dark(this.BackColor,0f));
            Pen penLightQuilt = new Pen(ControlPaint.Light(this.BackColor,0f));
            Pen penDarkDarkQuilt = new Pen(ControlPaint.DarkDark(this.BackColor));
            Pen penLightLightQuilt = new Pen(ControlPaint.LightLight(this.BackColor));

            Pen penBasicQuilt = null;

            // Flat draws a single dark frame; None draws nothing.
            if(this.BorderStyleFinal == Janus.Windows.Schedule.BorderStyle.Flat)
                Utilities.DrawBorder(graphics, penBackQuilt, rc);
            else if (this.BorderStyleFinal != Janus.Windows.Schedule.BorderStyle.None)
            {
                // Top and left edges: light-light for the raised styles, dark for the sunken ones.
                switch (this.BorderStyleFinal)
                {
                    case Janus.Windows.Schedule.BorderStyle.Raised:
                        penBasicQuilt = penLightLightQuilt;
                        break;
                    case Janus.Windows.Schedule.BorderStyle.RaisedLight3D:
                        penBasicQuilt = penLightLightQuilt;
                        break;
                    case Janus.Windows.Schedule.BorderStyle.SunkenLight3D:
                        penBasicQuilt = penBackQuilt;
                        break;
                    case Janus.Windows.Schedule.BorderStyle.Sunken:
                        penBasicQuilt = penBackQuilt;
                        break;
                }
                
                graphics.DrawLine(penBasicQuilt, rc.Left, rc.Bottom-1, rc.Left, rc.Top);
                graphics.DrawLine(penBasicQuilt, rc.Left, rc.Top, rc.Right-1, rc.Top);
                
                // Bottom and right edges take the opposite shade: dark-dark for Raised, dark for
                // RaisedLight3D, light-light for both sunken styles.
                switch (this.BorderStyleFinal)
                {
                    case Janus.Windows.Schedule.BorderStyle.Raised:
                        penBasicQuilt = penDarkDarkQuilt;
                        break;
                    case Janus.Windows.Schedule.BorderStyle.RaisedLight3D:
                        penBasicQuilt = penBackQuilt;
                        break;
                    case Janus.Windows.Schedule.BorderStyle.SunkenLight3D:
                        penBasicQuilt = penLightLightQuilt;
                        break;
                    case Janus.Windows.Schedule.BorderStyle.Sunken:
                        penBasicQuilt = penLightLightQuilt;
                        break;
                }

                graphics.DrawLine(penBasicQuilt, rc.Left, rc.Bottom-1, rc.Right-1, rc.Bottom-1);
                graphics.DrawLine(penBasicQuilt, rc.Right-1, rc.Top, rc.Right-1, rc.Bottom-1);
                
                // Raised and Sunken add a second ring one pixel inside: Raised uses light at
                // top-left over dark at bottom-right, Sunken dark-dark over light, giving a deeper
                // bevel than the Light3D styles.
                if (this.BorderStyleFinal == Janus.Windows.Schedule.BorderStyle.Raised ||
                    this.BorderStyleFinal == Janus.Windows.Schedule.BorderStyle.Sunken)
                {
                    rc.Inflate(-1, -1);

                    if (this.BorderStyleFinal == Janus.Windows.Schedule.BorderStyle.Raised)
                        penBasicQuilt = penLightQuilt;
                    else
                        penBasicQuilt = penDarkDarkQuilt;

                    graphics.DrawLine(penBasicQuilt, rc.Left, rc.Bottom-1, rc.Left, rc.Top);
                    graphics.DrawLine(penBasicQuilt, rc.Left, rc.Top, rc.Right-1, rc.Top);

                    if (this.BorderStyleFinal == Janus.Windows.Schedule.BorderStyle.Raised)
                        penBasicQuilt = penBackQuilt;
                    else
                        penBasicQuilt = penLightQuilt;

                    graphics.DrawLine(penBasicQuilt, rc.Left, rc.Bottom-1, rc.Right-1, rc.Bottom-1);
                    graphics.DrawLine(penBasicQuilt, rc.Right-1, rc.Top, rc.Right-1, rc.Bottom-1);
                }
            }

            penLightQuilt.Dispose();
            penLightQuilt = null;

            penLightLightQuilt.Dispose();
            penLightLightQuilt = null;

            penBackQuilt.Dispose();
            penBackQuilt = null;

            penDarkDarkQuilt.Dispose();
            penDarkDarkQuilt = null;
        }

		/// <summary>
		/// Moves hover highlighting between month headers, only with the Office 2003 look or the
		/// PopUp header appearance: the old header leaves flat mode and the new one enters it, and
		/// just those two header rectangles are repainted. Passing null only clears.
		/// </summary>
		private void SetMouseOverHeader(CalendarMonth value)
		{
			if( this.setCheckOffice2003 || this.headerAppearance == Appearance.PopUp )
			{
				if (this.m_mouseOverHeader != null)
				{
					this.m_mouseOverHeader.SetFlatMode(false);
					this.Invalidate(this.m_mouseOverHeader.HeaderBounds);
				}
				this.m_mouseOverHeader = value;

				if (this.m_mouseOverHeader != null)
				{
					this.m_mouseOverHeader.SetFlatMode(true);
					this.Invalidate(this.m_mouseOverHeader.HeaderBounds);
				}
			}			
		}
		
		/// <summary>
		/// Same pattern for hot mode, only with the Office 2003 look; YearSelectionChanged passes
		/// null to clear it after a month is picked.
		/// </summary>
		private void SetYearOverHeader(CalendarMonth value)
		{
			if (this.setCheckOffice2003)
			{
				if (this.mouseOverMonthHeader != null)
				{
					this.mouseOverMonthHeader.SetHotMode(false);
					this.Invalidate(this.mouseOverMonthHeader.HeaderBounds);
				}
				this.mouseOverMonthHeader = value;

				if (this.mouseOverMonthHeader != null)
				{
					this.mouseOverMonthHeader.SetHotMode(true);
					this.Invalidate(this.mouseOverMonthHeader.HeaderBounds);
				}
			}
		}

		/// <summary>
		/// Indicates the default percentage of the BlendColor to use.
		/// </summary>
		[DefaultValue(0f),
		Description("Indicates the default percentage of the BlendColor to use.")]
		public float DefaultBlend
		{
			get
			{
				return this.defaultBlend;
			}
			set
			{
				if (this.defaultBlend != value)
				{
					// Valid range is 0 to 1 inclusive; a value outside it throws before anything
					// changes.
					if (value < 0f || value > 1f)
						throw new ArgumentOutOfRangeException("", "");
					this.defaultBlend = value;
					this.Invalidate();
				}
			}
		}

		/// <summary>
		/// The color that blends with the background colors of the format styles.
		/// </summary>
		[Description("The color that blends with the BackColor and BackColorGradient properties of the ScheduleFormatStyle and ScheduleFormatStyle when its Blend property is not zero.")]
		public Color BlendColor
		{
			get
			{
				return this.blendColor;
			}
			set
			{
				if (!this.blendColor.Equals(value))
				{
					this.blendColor = value;
					this.Invalidate();
				}
			}
		}

		public void ResetBlendColor()
		{
			// Window is the default used by both the reset and the serialization check.
			this.BlendColor = SystemColors.Window;
		}

		public bool ShouldSerializeBlendColor()
		{
			return !this.blendColor.Equals(SystemColors.Window);
		}

		/// <summary>
		/// Method where it is carried out the drawing.
		/// </summary>
		protected override void OnPaint(PaintEventArgs e)
		{
			// Paint order: decide the Office 2003 look from the theme state, fill the clip
			// rectangle with BackColor, draw the background image and watermark, then for each
			// month its background, header, the top row's arrows, header text and day grid, and
			// finally the outer border. Per-paint brushes and colors are released at the end; any
			// exception ends the paint silently.
			try
			{
				Rectangle rcBack;
				int iRow,iCol;
				CalendarMonth currentMonth;
				Graphics graphics = e.Graphics;

				// UseOffice2003 re-lays out only when its value changes, so setting it on every
				// paint costs little while the theme state stays the same.
				if (this.useThemes && ThemeRenderer.IsThemeActive(this.visualStyle == Janus.Windows.Schedule.VisualStyle.Office2003))
					this.UseOffice2003 = true;
				else
					this.UseOffice2003 = false;

				this.ValidateFirstMonth(false);
				
				this.bBackground = new SolidBrush(this.BackColor);

				// Working copies of the format styles for this paint; their resources are released
				// at the end of the paint.
				ScheduleFormatStyle usedStyle = new ScheduleFormatStyle(monthBackgroundStyle);
				ScheduleFormatStyle alternatingStyle = usedStyle.Intersect(alternatingMonthBackgroundStyle);
				ScheduleFormatStyle textStyle = new ScheduleFormatStyle(headersFormatStyle);
				graphics.FillRectangle(this.bBackground, e.ClipRectangle);
				
				// The Office colors are rebuilt on each paint because
				// ReleaseTemporalsDrawResources drops them after the previous one.
				if(this.setCheckOffice2003 && this.office2003 == null)
					this.office2003 = new Office2003Colors(null, null, this.HeadersFormatStyle.ForeColor);

				if (this.BackgroundImage != null)
				{
					if (backgroundImageDrawMode == ImageDrawMode.Centered)
					{
						Utilities.DrawImageCentered(graphics, this.BackgroundImage, this.controlRec, e.ClipRectangle);
					}
					else if (backgroundImageDrawMode == ImageDrawMode.Stretched)
					{
						Utilities.DrawImageStretched(graphics, this.BackgroundImage, this.controlRec, e.ClipRectangle);
					}
					else if (backgroundImageDrawMode == ImageDrawMode.Tiled)
					{
						Utilities.DrawImageTiled(graphics, this.BackgroundImage, this.controlRec, e.ClipRectangle);
					}
				}
				
				if(this.WatermarkImage.Image != null)
					this.m_WatermarkImage.DrawWatermark(graphics, this.controlRec);

				// With no grid (zero rows or columns) only the inset area is filled.
				if (numCol == 0 || numRow == 0)
				{
					rcBack = this.controlRec;
					graphics.FillRectangle(this.bBackground, rcBack);
				}
				else
				{
					#region Recorrido de los meses
					for (iRow = 0; iRow < this.numRow; iRow++)
					{
						for (iCol = 0; iCol < this.numCol; iCol++)
						{
							currentMonth = this.months[iRow,iCol];

							Rectangle rc = new Rectangle(currentMonth.WeekNumbersBounds.Left, currentMonth.HeaderBounds.Bottom, currentMonth.HeaderBounds.Width, currentMonth.HeaderBounds.Height);
							Brush brushMonth = this.GetMonthBackgroundBrush(currentMonth, rc, usedStyle, alternatingStyle);
							if (brushMonth != null)
								graphics.FillRectangle(brushMonth, rc);
							
							if( this.visualStyle == Janus.Windows.Schedule.VisualStyle.Office2003 )
							{
								if (this.setCheckOffice2003)
								{
									// The brush.
									Brush brushBack = new SolidBrush(this.office2003.monthHeaderColor);
									
									// The rectangle.
									Rectangle rcRect = currentMonth.HeaderBounds;

									// With more than one column, each header is one pixel narrower
									// and, after the first column, shifted one pixel right,
									// leaving a gap between neighbouring headers.
									if( this.numCol > 1 )
									{
										// Vertical lines.
										rcRect.Width -= 1;
										if (iCol > 0)
											rcRect.X+= 1;
									}
									graphics.FillRectangle(brushBack,rcRect);
									brushBack.Dispose();
									brushBack = null;
								}
								else
								{
									Brush brushBack = HeadersFormatStyle.GetBackgroundBrush(currentMonth.HeaderBounds);
									Rectangle rcRectangle = currentMonth.HeaderBounds;
									if (this.numCol > 1)
									{
										rcRectangle.Width -= 1;
										if (iCol > 0)
											rcRectangle.X += 1;
									}
									graphics.FillRectangle(brushBack, rcRectangle);
									// Releases what GetBackgroundBrush allocated for this header.
									HeadersFormatStyle.DisposeResources();
								}
							}
							else if (this.setCheckOffice2003)
							{
								// Office 2003 look with another visual style: the header is
								// painted by Office2003Colors.DrawCell with the month's text.
								this.office2003.DrawCell(graphics,currentMonth.HeaderBounds,null,currentMonth.Text,!currentMonth.FlatMode,false,null,true,null,null,false,Janus.Windows.Schedule.VisualStyle.Standard,BorderFlags.None);
							}
							else
							{
								this.DrawHeaderBackground(graphics, currentMonth.HeaderBounds, textStyle, currentMonth.FlatMode);
							}

							// The arrows belong to the top row; they are painted at the fixed
							// cmrOverButtons rectangles for each month of that row.
							if (iRow == 0)
							{
								this.DrawHeaderScrollButton(graphics, -1, this.cmrOverButtons[0], textStyle);
								this.DrawHeaderScrollButton(graphics, 1, this.cmrOverButtons[1], textStyle);
							}

							this.DrawMonthHeader(graphics, currentMonth, currentMonth.HeaderBounds, textStyle);

							this.DrawMonth(graphics, currentMonth);
						}
					}
					#endregion
				}

				// Border last, so it lies over the month areas; it must run before
				// ReleaseTemporalsDrawResources because it uses office2003.
				this.FillMonthsTable(e.Graphics);
				
				#region Libera recursos temporales.
				this.ReleaseTemporalsDrawResources();

				alternatingStyle.DisposeResources();
				usedStyle.DisposeResources();
				textStyle.DisposeResources();
				#endregion
			}
			catch (Exception)
			{}
		}

		/// <summary>
		/// Widens the rectangle by one pixel on each side for the brush; months whose Index is odd
		/// get the alternating style.
		/// </summary>
		private Brush GetMonthBackgroundBrush(CalendarMonth month, Rectangle rc, ScheduleFormatStyle normalStyle, ScheduleFormatStyle alternatingStyle)
		{
			rc.Inflate(1, 0);
			if (month.Index % 2 != 0)
				return alternatingStyle.GetBackgroundBrush(rc);
			return normalStyle.GetBackgroundBrush(rc);
		}

		/// <summary>
		/// office2003 and bBackground are per-paint objects; nulling office2003 makes the next
		/// paint build fresh colors.
		/// </summary>
		private void ReleaseTemporalsDrawResources()
		{
			if (this.office2003 != null)
			{
				this.office2003.ReleaseResources();
				this.office2003 = null;
			}
			if (this.bBackground != null)
			{
				this.bBackground.Dispose();
				this.bBackground = null;
			}
		}

		/// <summary>
		/// Returns the month whose header contains the point. With reduced, the header is shrunk by
		/// 12 pixels at each end and 1 at top and bottom, so its edges, where the top row's arrows
		/// sit, are not treated as header. Throws if months is null; OnMouseUp catches that.
		/// </summary>
		private CalendarMonth HeaderAt(int x, int y, bool reduced)
		{
			if (this.months.Length > 0)
			{
				for (int i = 0; i < this.numRow; i++)
				{
					for (int j = 0; j < this.numCol; j++)
					{
						CalendarMonth month = this.months[i, j];
						Rectangle rc = month.HeaderBounds;
						if (reduced)
							rc.Inflate(-12, -1);
						if (rc.Contains(x, y))
							return month;
					}
				}
			}
			return null;
		}

		/// <summary>
		/// A month owns the point if its DayAt finds a cell with onlyVisible false, so cells that
		/// are not visible still count for their month; lookup errors yield null.
		/// </summary>
		private CalendarMonth MonthAt(int x, int y)
		{
			try
			{
				for (int i = 0; i < this.numRow; i++)
				{
					for (int j = 0; j < this.numCol; j++)
					{
						CalendarMonth month = this.months[i, j];
						if (month.DayAt(x, y, false) != null)
							return month;
					}
				}
				return null;
			}
			catch
			{
				return null;
			}
		}

		/// <summary>
		/// Returns the month whose week-number column contains the point, or null; errors yield
		/// null.
		/// </summary>
		private CalendarMonth WeekNumberAt(int x, int y)
		{
			try
			{
				if (this.months != null && this.months.Length > 0)
				{
					for (int i = 0; i < this.numRow; i++)
					{
						for (int j = 0; j < this.numCol; j++)
						{
							CalendarMonth month = this.months[i, j];
							Rectangle rc = month.WeekNumbersBounds;
							if (rc.Contains(x, y))
								return month;
						}
					}
				}
				return null;
			}
			catch
			{
				return null;
			}
		}

		/// <summary>
		/// Created on first use, two points smaller than Font, for the week numbers, and then
		/// cached.
		/// </summary>
		private Font SmallFont
		{
			get
			{
				if (this.smallFont == null)
					this.smallFont = new Font(this.Font.FontFamily, this.Font.SizeInPoints - 2f);
				return this.smallFont;
			}
		}

		/// <summary>
		/// Specifies which rule is used to determine the first calendar week of the year.
		/// </summary>
		[DefaultValue(System.Globalization.CalendarWeekRule.FirstDay),
		Description("Specifies which rule is used to determine the first calendar week of the year."),
		Localizable(true)]
		public System.Globalization.CalendarWeekRule WeekRule
		{
			// Passed to Calendar.GetWeekOfYear when week numbers are drawn.
			get
			{
				return this.weekRule;
			}
			set
			{
				if (this.weekRule != value)
				{
					this.weekRule = value;
					this.Invalidate();
				}
			}
		}

		/// <summary>
		/// Background brush priority: a selected day uses the selected style when the control
		/// contains focus or HideSelection is Highlight, the inactive style when HideSelection is
		/// HighlightInactive; otherwise, including a selected day under any other HideSelection
		/// value, the trailing or normal style.
		/// </summary>
		private Brush GetDayBrush(
			CalendarDay day, 
			ScheduleFormatStyle normalFormatStyle,
			ScheduleFormatStyle selectedFormatStyle,
			ScheduleFormatStyle inactiveFormatStyle,
			ScheduleFormatStyle trailingFormatStyle,
			bool isSelected
			)
		{
			if (isSelected)
			{
				if (this.ContainsFocus || this.hideSelection == Janus.Windows.Schedule.HideSelection.Highlight)
					return selectedFormatStyle.GetBackgroundBrush(day.Bounds);
				if (this.hideSelection == Janus.Windows.Schedule.HideSelection.HighlightInactive)
					return inactiveFormatStyle.GetBackgroundBrush(day.Bounds);
			}

			if (day.IsTrailing)
				return trailingFormatStyle.GetBackgroundBrush(day.Bounds);
			else
				return normalFormatStyle.GetBackgroundBrush(day.Bounds);
		}

		/// <summary>
		/// Same priority for the font, except that a selected or inactive style yielding no font
		/// falls through to the trailing or normal style.
		/// </summary>
		private Font GetDayFont(
			CalendarDay day, 
			ScheduleFormatStyle normalFormatStyle,
			ScheduleFormatStyle selectedFormatStyle,
			ScheduleFormatStyle inactiveFormatStyle,
			ScheduleFormatStyle trailingFormatStyle,
			bool isSelected
			)
		{
			Font font = null;

			if (isSelected)
			{
				if (this.ContainsFocus || this.hideSelection == Janus.Windows.Schedule.HideSelection.Highlight)
					font = selectedFormatStyle.GetFont(this.Font);
				else if (this.hideSelection == Janus.Windows.Schedule.HideSelection.HighlightInactive)
					font = inactiveFormatStyle.GetFont(this.Font);

				if (font != null)
					return font;
			}

			if (day.IsTrailing)
				font = trailingFormatStyle.GetFont(this.Font);
			else
				font = normalFormatStyle.GetFont(this.Font);

			return font;
		}

		/// <summary>
		/// Text brush by the same priority, except a disabled day always gets a new GrayText brush,
		/// selected or not.
		/// </summary>
		private Brush GetDayColorBrush(
			CalendarDay day, 
			ScheduleFormatStyle normalFormatStyle,
			ScheduleFormatStyle selectedFormatStyle,
			ScheduleFormatStyle inactiveFormatStyle,
			ScheduleFormatStyle trailingFormatStyle,
			bool isSelected
			)
		{
			if (!day.Enabled)
				return new SolidBrush(SystemColors.GrayText);

			if (isSelected)
			{
				if (this.ContainsFocus || this.hideSelection == Janus.Windows.Schedule.HideSelection.Highlight)
					return selectedFormatStyle.GetForeBrush(this.ForeColor);
				if (this.hideSelection == Janus.Windows.Schedule.HideSelection.HighlightInactive)
					return inactiveFormatStyle.GetForeBrush(this.ForeColor);
			}

			if (day.IsTrailing)
				return trailingFormatStyle.GetForeBrush(this.ForeColor);
			else
				return normalFormatStyle.GetForeBrush(this.ForeColor);
		}

		/// <summary>
		/// Draws one month below its header: the weekday-name row, then 6 rows of 7 day cells, the
		/// optional week-number column with its separator line, and a frame around today. Styles
		/// are built per month: odd-Index months add the alternating days style, and the selected,
		/// inactive, trailing and weekday-header styles are each derived from that with Intersect.
		/// </summary>
		private void DrawMonth(Graphics graphics, CalendarMonth month)
		{
			Rectangle rc;
			int iIni, iColIni;
			CalendarDay day;
			RectangleF rcf;
			StringFormat stringFormat;
			DayOfWeek firstDayOfWeek = this.TranslateToDayOfWeek(this.FirstDayOfWeek);

			// Draws of the name of the days of the week.
			stringFormat = new StringFormat();
			// Right-aligned, vertically centred, no wrapping; reused for the day numbers and
			// switched to Near only while a week number is drawn.
			stringFormat.Alignment = StringAlignment.Far;
			stringFormat.LineAlignment = StringAlignment.Center;
			stringFormat.FormatFlags = StringFormatFlags.NoWrap;

			ScheduleFormatStyle daysStyle = new ScheduleFormatStyle(daysFormatStyle);
			if (month.Index % 2 != 0)
				daysStyle = daysStyle.Intersect(alternatingMonthDaysFormatStyle);
			ScheduleFormatStyle selectedStyle = daysStyle.Intersect(selectedDayFormatStyle);
			ScheduleFormatStyle inactiveStyle = daysStyle.Intersect(selectedInactiveFormatStyle);
			ScheduleFormatStyle trailingStyle = daysStyle.Intersect(trailingDayFormatStyle);
			ScheduleFormatStyle usedStyleLight = daysStyle.Intersect(daysHeadersFormatStyle);

            // Separator lines use a dark shade of the header background.
            this.pen = new Pen(System.Windows.Forms.ControlPaint.Dark(this.HeadersFormatStyle.BackColor,0f));
			System.Globalization.DateTimeFormatInfo currentInfo =  System.Globalization.DateTimeFormatInfo.CurrentInfo;
			this.bBackgroundColor = usedStyleLight.GetForeBrush(this.ForeColor);

			// The font used to the week name.
			Font fontUsed = usedStyleLight.GetFont(this.Font);
			Brush brush;
			int lineBottom = 0;
			int lineTop = 0;

			// Weekday header cells: a line along each cell's bottom, an optional background, then
			// the name from weekdayNames, which SetStyles has already rotated to start at
			// FirstDayOfWeek.
			for (iIni = 0; iIni < 7; iIni++)
			{
				day = month.DayHeader(iIni);
				rc = day.Bounds;
				rc.Height = rc.Height - 1;
				graphics.DrawLine(this.pen, rc.Left,rc.Bottom,rc.Right,rc.Bottom);
			    brush = usedStyleLight.GetBackgroundBrush(rc);
				if (brush != null)
					graphics.FillRectangle(brush, rc);

				rcf = rc;
				if (this.bBackgroundColor != null)
					graphics.DrawString(weekdayNames[iIni], fontUsed, this.bBackgroundColor, rcf, stringFormat);
			}

			// Draw each of the days of the month.
			Font f2;
			bool isSelected = false;
			Brush brushBack, brushText;
			Rectangle rcToday = Rectangle.Empty;

			for (iIni = 0; iIni < 6; iIni++)
			{
				Font fnt;
                for (iColIni = 0; iColIni < 7; iColIni++)
				{
					day = month.GetDay(iIni, iColIni);
					// In Single style the only selected cell is the visible one equal to
					// currentDay; the other styles use each cell's own IsSelected flag.
					if (this.selectionStyle == CalendarSelectionStyle.Single)
					{
						if (day.Day == this.currentDay && day.Visible)
							isSelected = true;
						else
							isSelected = false;
					}
					else
						isSelected = day.IsSelected;

					// With the Office 2003 visual style a selected day's background uses the
					// Office selected-day color and its text is drawn as if unselected.
					if (isSelected && this.visualStyle == Janus.Windows.Schedule.VisualStyle.Office2003 && this.office2003 != null)
					{
						brushBack = new SolidBrush(this.office2003.selectedDayColor);
						brushText = GetDayColorBrush(day, daysStyle, selectedStyle, inactiveStyle, trailingStyle, false);
					}
					else
					{
						brushBack = GetDayBrush(day, daysStyle, selectedStyle, inactiveStyle, trailingStyle, isSelected);
						brushText = GetDayColorBrush(day, daysStyle, selectedStyle, inactiveStyle, trailingStyle, isSelected);
					}

					rc = day.Bounds;
					
					if (brushBack != null)
						graphics.FillRectangle(brushBack, rc);

					rcf = rc;
					if (day.Visible)
					{
						// Bolded days get a bold copy of the chosen font, disposed right after
						// drawing; other days use the style's font as returned.
						if (day.IsBolded)
						{
							fnt = this.GetDayFont(day, daysStyle, selectedStyle, inactiveStyle, trailingStyle, isSelected);
							f2 = new Font(fnt, fnt.Style | FontStyle.Bold);
						}			
						else
							f2 = GetDayFont(day, daysStyle, selectedStyle, inactiveStyle, trailingStyle, isSelected);

						if (brushText != null)
							graphics.DrawString(day.Text, f2, brushText, rcf, stringFormat);

						if (day.IsBolded)
						{
							f2.Dispose();
							f2 = null;
						}

						// Today's cell is remembered so its frame can be drawn over the fills.
						if (this.todayRect && day.Day == DateTime.Today)
							rcToday = rc;
					}  
				}

				// The week number comes from the date in the row's last column, using WeekRule and
				// the calendar's first weekday, and is drawn only when the row's first or last
				// cell is visible. The separator then runs from under the weekday row to 3 pixels
				// above that cell's bottom, or only to its top when the row shows no number.
				if (this.weekNumbers)
				{
					stringFormat.Alignment = StringAlignment.Near;

					// Dibujado del número de la semana.
					day = month.GetDay(iIni, 6);
					DateTime dtEnd = day.Day;
					if (day.Visible || month.GetDay(iIni, 0).Visible)
					{
						int iWeekOfYear = currentInfo.Calendar.GetWeekOfYear(dtEnd, this.weekRule, firstDayOfWeek);
						rcf = day.Bounds;
						rcf.X = month.WeekNumbersBounds.X;

						if (this.bBackgroundColor != null)
							graphics.DrawString(iWeekOfYear.ToString(Application.CurrentCulture), 
								SmallFont, this.bBackgroundColor, rcf, stringFormat);
						lineBottom = day.Bounds.Bottom - 3;
					}
					else
					{
						lineBottom = day.Bounds.Top;
					}
					stringFormat.Alignment = StringAlignment.Far;

					lineTop = month.DayHeader(0).Bounds.Bottom;
					int lineX = month.DayHeader(0).Bounds.Left;

					graphics.DrawLine(this.pen, lineX, lineTop, lineX, lineBottom);
				}

				// Line of today.
				if (!rcToday.IsEmpty)
				{
					// Today's frame uses the Office selected border color in the Office2003 visual
					// style, otherwise TodayRectColor; Width-1 and Height-1 keep the right and
					// bottom edges inside the cell, since DrawRectangle draws one pixel past the
					// given size.
					Pen pen2 = null;
					if (this.visualStyle == Janus.Windows.Schedule.VisualStyle.Office2003 && this.office2003 != null)
						pen2 = new Pen(this.office2003.selectedBorderColor);
					else
						pen2 = new Pen(colorTodayRect);
					graphics.DrawRectangle(pen2, rcToday.Left, rcToday.Top, rcToday.Width-1, rcToday.Height-1); 
					pen2.Dispose();
					pen2 = null;
				}
			}

			// Liberaciones de recursos y objetos temporales.
			inactiveStyle.DisposeResources();
			// Releases the per-month styles created above; pen is a field only for the length of
			// this call.
			selectedStyle.DisposeResources();
			daysStyle.DisposeResources();
			trailingStyle.DisposeResources();
			
			this.pen.Dispose();
			this.pen = null;
	
			stringFormat.Dispose();
			stringFormat = null;
		}

		/// <summary>
		/// Indicates whether the numbers of the week must be drawn to the left of the days.
		/// </summary>
		[Localizable(true), 
		DefaultValueAttribute(false),
		Description("Indicates whether the Calendar control displays week numbers (1-52) to the left of each row of days.")]
		public bool WeekNumbers
		{
			get
			{
				return this.weekNumbers;
			}
			set
			{
				// Toggling re-measures, re-lays out and refills the grid before repainting.
				if (this.weekNumbers != value)
				{
					this.weekNumbers = value;
					SetComponentsDimensions();
					SetLengths();
					ValidateFirstMonth(false);
					SetAppearances(true);
					Invalidate();
				}
			}
		}
		#endregion

		#region Actions

		/// <summary>
		/// Recalculate sizes.
		/// </summary>
		protected override void OnResize(System.EventArgs e)
		{
			try
			{
				base.OnResize (e);

				// A zero size is ignored; nothing can be laid out in it.
				if (this.Size == Size.Empty)
					return;

				// The fonts may not have been measurable earlier, so the template month is
				// measured now if it is still empty.
				if (this.monthDimensions == null || this.monthDimensions.GetSize().Width == 0 || this.monthDimensions.GetSize().Height == 0)
					SetComponentsDimensions();
	
				SetLengths();
				ValidateFirstMonth(true);
				// controlRec is the client area inset by half of controlSize on each side.
				this.controlRec = this.ClientRectangle;
				this.controlRec.Inflate(-this.controlSize.Width/2, -this.controlSize.Height/2);
			}
			catch
			{}
		}
		
		/// <summary>
		/// Recalculate sizes when the control visibility is changed.
		/// </summary>
		protected override void OnVisibleChanged(System.EventArgs e)
		{
			
			base.OnVisibleChanged (e);
			// Layout is recomputed when the control becomes visible.
			if (this.Visible)
			{
				ValidateFirstMonth(true);
				SetLengths();
				SetComponentsDimensions();
			}
		}

		/// <summary>
		/// Draws one scroll arrow; mult is -1 for the left arrow and 1 for the right. The color is
		/// the style's ForeColor, or the control's when that is empty.
		/// </summary>
		private void DrawHeaderScrollButton(Graphics graphics, int mult, Rectangle rect, ScheduleFormatStyle fsUsed)
		{
			Color color = fsUsed.ForeColor;
			if (color == Color.Empty)
                color = this.ForeColor;
			// Office 2003 look with a non-Office visual style: bitmap arrows with magenta made
			// transparent and tinted to the color; if the bitmap can't be loaded nothing is drawn.
			if (this.setCheckOffice2003 && this.visualStyle != Janus.Windows.Schedule.VisualStyle.Office2003)
			{
				Bitmap bmpArrow = null;
				if (mult == -1)
				    bmpArrow = ScheduleResources.Bitmap(typeof(Calendar), "LeftArrow.bmp");
				else
				    bmpArrow = ScheduleResources.Bitmap(typeof(Calendar), "RightArrow.bmp");
				if (bmpArrow != null)
				{
                    bmpArrow.MakeTransparent(Color.Magenta);
					this.office2003.DrawImageInColor(graphics, bmpArrow, rect, color);
					return;
				}
			}
			else
			{
				Point pt, pt2;
                Pen penBrush = new Pen(color);
				// Line arrow: a one-pixel stub at the tip, then four vertical lines each one pixel
				// further from the edge and two pixels taller, spanning 3, 5, 7 and 9 pixels.
				// Example: left arrow on a header at Left 0, Top 0, Height 20 puts the tip at (6,
				// (20-9)/2+4 = 9) and the lines at x = 7 to 10, a triangle pointing left.
				if (mult == -1)
					pt = new Point(rect.Left + 6,rect.Top + (rect.Height - 9) / 2 + 4);
				else
					pt = new Point(rect.Right - 6, rect.Top + (rect.Height - 9) / 2 + 4);

				pt2 = pt;
				
				graphics.DrawLine(penBrush,pt.X,pt.Y,pt.X-mult,pt.Y);
				
				for (int i = 0 ; i < 4 ; i++)
				{
					pt.Offset(-mult,-1);
					pt2.Offset(-mult, 1);
					graphics.DrawLine(penBrush, pt, pt2);	
				}

				penBrush.Dispose();
				penBrush = null;
			}
		}
		#endregion

		#region Office 2003 Dependency

		/// <summary>
		/// Lets the header, selected, inactive-selected and trailing styles adjust to the visual
		/// style; also rerun when the system colors change.
		/// </summary>
		private void SetVisualStyleHeadersFormatStyle()
		{
			HeadersFormatStyle.ApplyVisualStyle(this.VisualStyle);
			this.SelectedFormatStyle.ApplyVisualStyle(this.VisualStyle);
			this.SelectedInactiveFormatStyle.ApplyVisualStyle(this.VisualStyle);
			this.TrailingFormatStyle.ApplyVisualStyle(this.VisualStyle);
		}

		/// <summary>
		/// Specifies the appearance for the Calendar control.
		/// </summary>
		[DefaultValue(Janus.Windows.Schedule.VisualStyle.Standard),
		Description("Specifies the the appearance for the Calendar control.")]
		public VisualStyle VisualStyle
		{
			get
			{
				return this.visualStyle;
			}
			set
			{
				// Undefined values throw; Default is stored as Standard, so the getter never
				// returns Default.
				if (!System.Enum.IsDefined(typeof(VisualStyle), value))
					throw new InvalidEnumArgumentException();
				if (value == Janus.Windows.Schedule.VisualStyle.Default)
					value = Janus.Windows.Schedule.VisualStyle.Standard;
				if (this.visualStyle != value)
				{
					this.visualStyle = value;
					this.SetVisualStyleHeadersFormatStyle();
					// After SetControlSize the grid is re-measured, re-laid out and refilled.
					Size sizeTemp = this.controlSize;
					this.SetControlSize();
					this.ClientRectangle.Inflate(new Size(this.controlSize.Width - sizeTemp.Width, this.controlSize.Height - sizeTemp.Height));
					SetLengths();
					SetComponentsDimensions();
					ValidateFirstMonth(true);
					SetAppearances(true);
				}
			}
		}
		
		/// <summary>
		/// Specifying whether a window with a list of months is displayed when the user clicks on the month header.
		/// </summary>
		[Description("Specifying whether a window with a list of months is displayed when the user clicks on the month header"),
		DefaultValue(true)]
		public bool UseMonthSelector
		{
			get
			{
				return this.useMonthSelector;
			}
			set
			{
				this.useMonthSelector = value;
			}
		}

		/// <summary>
		/// Determines if the Calendar should actually use visual styles.
		/// </summary>
		[Description("Specifies if the Calendar will use visual styles."),
		DefaultValue(true)]
		public bool UseThemes
		{
			get
			{
				return this.useThemes;
			}
			set
			{
				// On a change, recomputes control size and layout the same way VisualStyle does,
				// then repaints.
				if (this.useThemes != value)
				{
					this.useThemes = value;
					
					Size sizeTemp = this.controlSize;
					this.SetControlSize();
					this.ClientRectangle.Inflate(new Size(this.controlSize.Width - sizeTemp.Width, this.controlSize.Height - sizeTemp.Height));
					SetLengths();
					SetComponentsDimensions();
					ValidateFirstMonth(true);
					SetAppearances(true);
					this.Invalidate();
				}
			}
		}

		/// <summary>
		/// True while the Office 2003 look is active; OnPaint sets it each time from UseThemes and
		/// the theme state, and a change recomputes size and layout.
		/// </summary>
		internal bool UseOffice2003
		{
			get
			{
				return this.setCheckOffice2003;
			}
			set
			{
				if (this.setCheckOffice2003 != value)
				{
					this.setCheckOffice2003 = value;
					Size sizeTemp = this.controlSize;
					this.SetControlSize();
					this.ClientRectangle.Inflate(new Size(this.controlSize.Width - sizeTemp.Width, this.controlSize.Height - sizeTemp.Height));
					SetLengths();
					SetComponentsDimensions();
					ValidateFirstMonth(true);
					SetAppearances(true);
					this.Invalidate();
				}
			}
		}
		#endregion

		#region AlphaBlending

		/// <summary>
		/// Determines the default AlphaMode used in format styles with AlphaMode empty.
		/// </summary>
		[Description("Determines the default AlphaMode used in format styles with AlphaMode empty."), 
		DefaultValue(AlphaMode.Opaque)]
		public AlphaMode DefaultAlphaMode
		{
			get
			{
				return this.m_DefaultAlphaMode;
			}
			set
			{
				if (!System.Enum.IsDefined(typeof(AlphaMode), value))
					throw new InvalidEnumArgumentException();
				// Empty is refused because this value is the fallback that
				// GetFinalForeColorAlphaMode and GetFinalBackColorAlphaMode return when the
				// specific modes are Empty.
				if (value == AlphaMode.Empty)
					throw new InvalidOperationException("The default AlphaMode cannot be AlphaMode.Empty.");
				if (this.m_DefaultAlphaMode != value)
				{
					this.m_DefaultAlphaMode =  value;
					this.Invalidate();
				}
			}
		}

		/// <summary>
		/// Represents the default BackColorAlphaMode used in format styles with BackColorAlphaMode empty.
		/// </summary>
		[Category("Format Styles"),
		Description("Represents the default BackColorAlphaMode used in format styles with BackColorAlphaMode empty."), 
		DefaultValue(AlphaMode.Empty)]
		public AlphaMode DefaultBackColorAlphaMode
		{
			get
			{
				return this.m_DefaultBackColorAlphaMode;
			}
			set
			{
				// Empty is allowed here and means DefaultAlphaMode is used.
				if (!System.Enum.IsDefined(typeof(AlphaMode),value))
					throw new InvalidEnumArgumentException();

				if (value != this.m_DefaultBackColorAlphaMode)
				{
					this.m_DefaultBackColorAlphaMode =  value;
					this.Invalidate();
				}
			}
		}

		/// <summary>
		/// Represents the default ForeColorAlphaMode used in format styles with ForeColorAlphaMode empty.
		/// </summary>
		[Category("Format Styles"),
		Description("Represents the default ForeColorAlphaMode used in format styles with ForeColorAlphaMode empty."), 
		DefaultValue(AlphaMode.Empty)]
		public AlphaMode DefaultForeColorAlphaMode
		{
			get
			{
				return this.m_DefaultForeColorAlphaMode;
			}
			set
			{
				// Empty is allowed here and means DefaultAlphaMode is used.
				if (!System.Enum.IsDefined(typeof(AlphaMode), value))
					throw new InvalidEnumArgumentException();
                
				if (value != this.m_DefaultForeColorAlphaMode)
				{
					this.m_DefaultForeColorAlphaMode =  value;
					this.Invalidate();
				}
			}
		}

		/// <summary>
		/// Determines the default alpha level used in format styles with Alpha property empty.
		/// </summary>
		[Description("Determines the default alpha level used in format styles with Alpha property empty."), 
		DefaultValue(255)]
		public int DefaultAlpha
		{
			get
			{
				return this.m_DefaultAlpha;
			}
			set
			{
				// Alpha channel value, 0 to 255 inclusive; anything else throws.
				if (value < 0 || value > 255)
					throw new ArgumentOutOfRangeException();
				if (this.m_DefaultAlpha != value)
				{
					this.m_DefaultAlpha = value;
					this.Invalidate();
				}
			}
		}

		#endregion

		#region Draw Headers

		/// <summary>
		/// Paints the header as a button through headerBackgroundView, flat or not per the month's
		/// hover state, in HeaderAppearance, using the header style's brush.
		/// </summary>
		private void DrawHeaderBackground(Graphics graphics, Rectangle rc, ScheduleFormatStyle formatStyle, bool flat)
		{
			this.headerBackgroundView.PaintButton(graphics,rc,flat,false,this.headerAppearance,this.headersFormatStyle.BackColor,formatStyle.GetBackgroundBrush(rc));
		}

		private void DrawMonthHeader(Graphics g, CalendarMonth month, Rectangle rc, ScheduleFormatStyle fsUsed)
		{
			// Month text is centred in the header using the style's font derived from HeaderFont.
			this.DrawHeaderText(g,month.Text,fsUsed.GetFont(this.HeaderFont),fsUsed.GetForeBrush(this.ForeColor),(RectangleF)rc,StringAlignment.Center,StringAlignment.Center);
		}

		#endregion

		#region VisualBehavior

		/// <summary>
		/// The Calendar´s border style
		/// </summary>
		private BorderStyle BorderStyleFinal
		{
			get
			{
				// Effective border: None stays None; with the Office2003 visual style every other
				// border becomes Flat; otherwise BorderStyle as set.
				if( this.BorderStyle == Janus.Windows.Schedule.BorderStyle.None)
				{
					return BorderStyle;
				}
				else
				{
					if (this.VisualStyle == Janus.Windows.Schedule.VisualStyle.Office2003)
						return Janus.Windows.Schedule.BorderStyle.Flat;
					else
						return BorderStyle;
				}
			}
		}
		/// <summary>
		/// The Calendar´s border style
		/// </summary>
		[ Description("The Calendar´s border style."),
		DefaultValue(Janus.Windows.Schedule.BorderStyle.SunkenLight3D)]
		public BorderStyle BorderStyle
		{
			get
			{
				return this.borderStyle;
			}
			set
			{
				if (this.borderStyle != value)
				{
					// The border is drawn in OnPaint, so a repaint is enough.
					this.borderStyle = value;
					this.Invalidate();
				}
			}
		}

		/// <summary>
		/// Indicates whether the control is automatically resizing.
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible),
		DefaultValue(true), Browsable(true),
		Description("Indicates whether the control is automatically resized.")]
		public bool AutoSize
		{
			get
			{
				return this.autoSize;
			}
			set
			{
				if (this.autoSize != value)
				{
					this.autoSize = value;
					// Turning AutoSize off nudges Width up and back, so resize handling runs again
					// at the current size.
					if( !this.autoSize )
					{
						// Forzamos al control a recalcular.
						Width += 1;
						Width -= 1;
					}			
					SetLengths();
					SetComponentsDimensions();
					ValidateFirstMonth(true);
				}
			}
		}

		/// <summary>
		/// Specifies if the control should take the focus when the user press it.
		/// </summary>
		[Description("Specifies if the control should take the focus when the user press it."),
		DefaultValue(true)]
		public bool FocusOnClick
		{
			get
			{
				return this.focusOnClick;
			}
			set
			{
				this.focusOnClick = value;
			}
		}

		/// <summary>
		/// Derives the dimensions of the month.
		/// </summary>
		private void SetComponentsDimensions()
		{
			// Determination of the sizes of the headers.
			this.controlRec = this.ClientRectangle;
			this.controlRec.Inflate(-this.controlSize.Width/2, -this.controlSize.Height/2);

			Graphics graphics;
			Size size;
			SizeF sizef;
			// Measures one template month into monthDimensions: header height from "MM" in
			// HeaderFont plus 6, cell size from "MM" in boldFont widened to fit the weekday names,
			// week-number column two thirds of a cell. Example: a 20 by 16 cell and a 20-pixel
			// header give a 13-pixel column, a month 13*2 + 20*7 = 166 wide and 20 + 1 + 16*7 =
			// 133 tall.
			StringFormat stringFormat = new StringFormat();

			stringFormat.FormatFlags |= StringFormatFlags.NoWrap;
			
			// In case the fonts of the headers has not been been initializate, we can not
			// determine the sizes in this moment.

			try
			{
				// Without fonts nothing can be measured, and the previous template is kept.
				if (this.HeaderFont == null || boldFont == null) 
					return;

				monthDimensions = new CalendarMonth();
				// If CreateGraphics throws, the method leaves the fresh, unmeasured template, so
				// MonthSize is empty and OnResize measures again later.
				try
				{
					graphics = this.CreateGraphics();
				}
				catch
				{
					return;
				}
				
				graphics.PageUnit = GraphicsUnit.Pixel;
               #region HeadersDimensions
				
				sizef = graphics.MeasureString("MM", this.HeaderFont ,0,stringFormat);
				size = new Size((int)sizef.Width, (int)sizef.Height);

				// Determination of the height of the header.
				
				this.headerHeight = size.Height + 6;

				// Determination of the maximum width of the days of the week.
				sizef = graphics.MeasureString("MM", boldFont, 0, stringFormat);
				size = new Size((int)sizef.Width, (int)sizef.Height);
				this.boldWidth = size.Width + 2;
				this.boldHeight = size.Height + 3;

				int i;
				// A weekday name whose width plus 4 exceeds the cell width sets the cell width to
				// that name's width plus 2.
				for (i = 0; i < 7; i++)
				{
				    sizef = graphics.MeasureString(this.weekdayNames[i], this.Font);
					size = new Size((int)sizef.Width, (int)sizef.Height);
					if (size.Width + 4 > this.boldWidth)
						this.boldWidth = size.Width + 2;
				}

                // The cast truncates: a 20-pixel cell gives 13.2, stored as 13.
                this.weekNumberWidth = (int)(this.boldWidth * 0.66);
                int monthWidth = this.weekNumberWidth*2 + this.boldWidth*7;
				int monthHeight = this.headerHeight + 1 + this.boldHeight*7;

				// The months block is centred horizontally in controlRec, and vertically with one
				// extra cell height removed; an offset below the inset edge snaps to that edge.
				int x = (this.controlRec.Width - this.numCol * monthWidth) / 2;
				if (x < this.controlRec.Left)
					x = this.controlRec.Left;
			
				int y = (this.controlRec.Height - this.numRow * monthHeight - this.boldHeight ) / 2;
				if (y < this.controlRec.Top)
					y = this.controlRec.Top;

				Rectangle rc = new Rectangle(x,y, monthWidth, this.headerHeight);
				// The template stores only the first header box and the cell sizes; SetLengths
				// divides the client size by its GetSize result.
				monthDimensions.SetHeaderBox(rc);
				monthDimensions.SetBoldSize(this.boldWidth, this.boldHeight, x, this.weekNumberWidth, new Point(0,0));

				#endregion

				// Liberamos los objetos temporales cuyo ciclo de vida ya ha expirado.
				graphics.Dispose();
				graphics = null;
			}
			catch(Exception e)
			{
				// Measuring errors are shown in a message box rather than propagated.
				MessageBox.Show(e.ToString());				
			}

			// Liberamos los objetos temporales cuyo ciclo de vida ya ha expirado.
			stringFormat.Dispose();
			stringFormat = null;
		}

		#endregion

		#region SetStyles
		/// <summary>
		/// Maps the calendar setting to System.DayOfWeek; any value besides the seven named days,
		/// such as Default, takes the current culture's FirstDayOfWeek.
		/// </summary>
		private DayOfWeek TranslateToDayOfWeek(CalendarDayOfWeek calendarDayOfWeek)
		{
			switch (calendarDayOfWeek)
			{
				case CalendarDayOfWeek.Sunday:
					return DayOfWeek.Sunday;
				case CalendarDayOfWeek.Monday:
					return DayOfWeek.Monday;
				case CalendarDayOfWeek.Tuesday:
					return DayOfWeek.Tuesday;
				case CalendarDayOfWeek.Wednesday:
					return DayOfWeek.Wednesday;
				case CalendarDayOfWeek.Thursday:
					return DayOfWeek.Thursday;
				case CalendarDayOfWeek.Friday:
					return DayOfWeek.Friday;
				case CalendarDayOfWeek.Saturday:
					return DayOfWeek.Saturday;
				default:
					return DateTimeFormatInfo.CurrentInfo.FirstDayOfWeek;
			}
		}

		/// <summary>
		/// True only for the five culture names listed, compared case-insensitively; SetStyles then
		/// takes the last character of each abbreviated day name instead of the first.
		/// </summary>
		private bool IsSystemCurrentCulture()
		{
			string strCurrentCultureName = System.Globalization.CultureInfo.CurrentCulture.Name;

			if(string.Compare(strCurrentCultureName, "es-CR", true) == 0 || string.Compare(strCurrentCultureName, "es-CO", true) == 0)
			{
				return true;
			}
			if(string.Compare(strCurrentCultureName, "es-HN", true) == 0 || string.Compare(strCurrentCultureName, "es-MX", true) == 0)
			{
				return true;
			}
			if(string.Compare(strCurrentCultureName, "es-PA", true) == 0)
			{
				return true;
			}			
			return false;
		}

		/// <summary>
		/// Fills weekdayNames in display order starting at FirstDayOfWeek and wrapping from
		/// Saturday (6) to Sunday (0). Example: Monday first gives the abbreviated names of days 1
		/// to 6 then 0. With UseFirstLetter each name is cut to a single character.
		/// </summary>
		private void SetStyles()
		{
			bool isSystemCurrentCulture = IsSystemCurrentCulture();
            int i;
            string strDayName;
			int iDayWeek = (int)this.TranslateToDayOfWeek(this.firstDayOfWeekSetting);
			
			for (i = 0; i < 7; i++)
			{
				// After Saturday (6) the counter reaches 7, which wraps back to Sunday (0).
				if( iDayWeek == 7 )
					iDayWeek = 0;
				 
				strDayName = System.Globalization.DateTimeFormatInfo.CurrentInfo.GetAbbreviatedDayName((System.DayOfWeek)iDayWeek);
				
				if ( this.dayOfWeekAbbreviation == Janus.Windows.Schedule.DayOfWeekAbbreviation.UseFirstLetter)
				{
					if (!isSystemCurrentCulture)
					{
						strDayName = strDayName.Substring(0,1);
					}
					else
					{
						strDayName = strDayName.Substring(strDayName.Length-1,1);
					}
				}
				this.weekdayNames[i] = strDayName;
				iDayWeek++;
			}
		}
		#endregion
		#region BoldedDates
		/// <summary>
		/// Indicates if the days with appointments should be displayed in bold.
		/// </summary>
		[Description("Indicates if the days with appointments should be displayed in bold."), 
		DefaultValue(Janus.Windows.Schedule.BoldDatesMode.All)]
		public BoldDatesMode BoldDatesMode
		{
			get
			{
				return this.boldDatesMode;
			}
			set
			{
				if(!System.Enum.IsDefined(typeof(BoldDatesMode),value))
					throw new InvalidEnumArgumentException();
				
				if (this.boldDatesMode != value)
				{
					this.boldDatesMode = value;
					
					// A mode other than None with a linked schedule rebuilds the bolded days;
					// None, or no schedule, clears them.
					if( value != Janus.Windows.Schedule.BoldDatesMode.None && this.schedule != null )
					{
						UpdateBoldedDates();
					}
					else
					{
						ClearBoldedDates();
					}
					this.Invalidate();
				}
			}
		}

		/// <summary>
		/// Unbolds every recorded date still in the visible grid and drops the collection; a null
		/// boldedDates means no schedule-driven bolding is tracked.
		/// </summary>
		private void ClearBoldedDates()
		{
            CalendarDay day = null;

            if( this.boldedDates != null  )
			{
				foreach(DateTime dt in this.boldedDates)
				{
					day = DayBy(dt);
					if (day != null)
						day.SetBolded(false);
				}
				this.boldedDates.Clear();
				this.boldedDates = null;
			}
		}

		/// <summary>
		/// Rebuilds schedule-driven bolding from scratch: clear, then for each appointment in
		/// dateRange that passes the owner check for BoldDatesMode, bold every visible day it
		/// touches and record that day in boldedDates.
		/// </summary>
		private void UpdateBoldedDates()
		{
			ClearBoldedDates();
			
			// With mode None, or a schedule control that is not created yet, boldedDates stays
			// null.
			if (    this.BoldDatesMode == Janus.Windows.Schedule.BoldDatesMode.None 
				 || !this.schedule.Created
			   )
				return;
			
			this.boldedDates = new DateCollection(null);

			// No appointments leaves an empty collection, so AppointmentAdded, which needs a
			// non-null collection, can add to it later.
			if (this.schedule.Appointments.Count == 0)
			{
				this.Invalidate();
				return;
			}
            
            ArrayList arrApps = this.schedule.Appointments.GetAppointmentsByDate(this.dateRange);

			// dtCurrent is the day up to which bolding has reached; an appointment ending at or
			// before it adds nothing new and is skipped.
			DateTime dtCurrent = dateRange.Start;

			foreach(ScheduleAppointment app in arrApps)
			{
				if (this.CheckBoldedDateByOwner(app.Owner) &&
					app.EndTime > dtCurrent 
					)
				{
					// Example: an appointment from 3 March 22:00 to 5 March 01:00 bolds 3, 4 and 5
					// March, since it still runs past midnight of each; 6 March ends the loop. A
					// zero-length appointment at exactly midnight bolds that one day.
					dtCurrent = app.StartTime.Date;
					while ( app.StartTime.Date <= dtCurrent && 
						    (app.EndTime > dtCurrent || (app.EndTime == dtCurrent && app.Duration == TimeSpan.Zero)))
					{
						CalendarDay day = DayBy(dtCurrent);
						if (day != null)
						{
							day.SetBolded(true);
							this.boldedDates.Add(dtCurrent);
						}
						dtCurrent = dtCurrent.AddDays(1);
					}
					// Later appointments are compared against the end day of this one.
					dtCurrent = app.EndTime.Date;
				}
			}
			
			this.Invalidate();
		}
		#endregion
		#region CalendarDayOfWeek
		/// <summary>
		/// The first day of the week in the Calendar.
		/// </summary>
		[Localizable(true), 
		DefaultValue(CalendarDayOfWeek.Default),
		Description("The first day of the week displayed in the Calendar.")]
		public CalendarDayOfWeek FirstDayOfWeek
		{
			get
			{
				return this.firstDayOfWeekSetting;
			}
			set
			{
				if (this.firstDayOfWeekSetting != value)
				{
					this.firstDayOfWeekSetting = value;

					// Pushes the new first weekday to the linked schedule when they differ, then
					// refills the months and rebuilds the weekday names.
					if( this.schedule != null && this.TranslateToCalendarDayOfWeek(this.schedule.FirstDayOfWeek) != this.firstDayOfWeekSetting )
						this.schedule.FirstDayOfWeek = this.TranslateToScheduleDayOfWeek(this.firstDayOfWeekSetting);

					ValidateFirstMonth(false);
					SetAppearances(true);
					SetStyles();
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Indicates the format for the days of the week.
		/// </summary>
		[Localizable(true), 
		Description("Indicates the format for the days of the week."), 
		DefaultValue(Janus.Windows.Schedule.DayOfWeekAbbreviation.UseFirstLetter)]
		public DayOfWeekAbbreviation DayOfWeekAbbreviation
		{
			get
			{
				return this.dayOfWeekAbbreviation;
			}
			set
			{
				if (this.dayOfWeekAbbreviation != value)
				{
					// Name widths change, so SetStyles has to run before the grid is measured.
					dayOfWeekAbbreviation = value;
					SetStyles();
					SetComponentsDimensions();
					SetLengths();
					ValidateFirstMonth(false);
					SetAppearances(true);
					Invalidate();
				}
			}
		}

        #endregion
		#region Length
		/// <summary>
		/// Calculates the length of each month and calculates the number of 
		/// months in the Calendar.
		/// </summary>
		private void SetLengths()
		{
			// The minimum size of the rectangle is the one we have seen previously.
			this.controlRec = this.ClientRectangle;

			int previousRow, previousCol;
			
            // Needs a measured template; without one the grid is left as it is.
            Size size = this.monthDimensions.GetSize();

			if(size.Width == 0 | size.Height == 0)
				return;

			previousRow = numRow;
			previousCol = numCol;

			// Calculation of dimensions.
			this.numCol = (this.controlRec.Width - this.controlSize.Width) / size.Width;

			// Columns and rows are how many template months fit in the client area minus
			// controlSize, at least one each. Example: a 360-pixel width with controlSize.Width 4
			// and 166-pixel months gives 356 / 166 = 2 columns.
			if (this.numCol == 0)
				this.numCol = 1;

			this.numRow = (this.controlRec.Height - this.controlSize.Height) / size.Height;
		
			if (this.numRow == 0)
				this.numRow = 1;

			// A new grid shape needs a full repaint.
			if (this.numCol != previousCol || this.numRow != previousRow)
				this.Invalidate();

			this.controlRec.Inflate(-this.controlSize.Width/2, -this.controlSize.Height/2);

			// Skipped between BeginInit and EndInit. With AutoSize the control is resized to fit
			// the grid exactly plus twice controlSize, and setting Size re-enters OnResize when it
			// changes, which runs this method again; otherwise the template is re-measured and the
			// months refilled.
			if (!this.isInitialized)
			{
				if (this.AutoSize)
				{
					this.Size = new Size(size.Width * this.numCol + this.controlSize.Width*2, size.Height * this.numRow + this.controlSize.Height*2);
					return;
				}
				this.SetComponentsDimensions();
				ValidateFirstMonth(true);
			}
		}
		#endregion

		#region Utils
		/// <summary>
		/// Draws nothing for a null brush; the StringFormat is created and disposed on each call.
		/// </summary>
		private void DrawHeaderText( Graphics graphics, string text, Font font, Brush brush, RectangleF rc, StringAlignment alignmentH, StringAlignment alignmentV )
		{
			StringFormat sf = new StringFormat();

			sf.Alignment = alignmentH;
			sf.LineAlignment = alignmentV;
			sf.FormatFlags = StringFormatFlags.NoWrap;

			if (brush != null)
				graphics.DrawString(text,font,brush,rc,sf);
			sf.Dispose();
			sf = null;
		}
		#endregion
		#region Dates properties
		/// <summary>
		/// Replaces the published selection with consecutive days of the same length, starting at
		/// its earliest date. Example: 5, 9 and 7 May become 5, 6 and 7 May. An empty selection
		/// makes arrSorted[0] throw.
		/// </summary>
		private void SortDates()
		{
			ArrayList arrSorted = new ArrayList();

			// Order the list again because it will not be in order.
			foreach(DateTime dtOrd in this.m_DatesSelectedCache)
				arrSorted.Add(dtOrd);
			
			arrSorted.Sort();

			// Initialize with the date of reference.
			DateTime dt0 = (DateTime)arrSorted[0];

			// We create a vector of the same size in where there will be dates
			// continuous.
			DateTime[] arrCorrect = new DateTime[arrSorted.Count];

			int j;
			for (j = 0; j < this.m_DatesSelectedCache.Length ; j++)
			{
				arrCorrect.SetValue(dt0, j);
				dt0 = dt0.AddDays(1);
			}
			
			// Assignment of new dates.
			this.m_DatesSelectedCache = arrCorrect;
		}

		/// <summary>
		/// Moves refDate by increment months without AddMonths, keeping the day but clamping it to
		/// the target month's length; whole years beyond 12 months are split off first.
		/// </summary>
		private DateTime CalcDate(DateTime refDate, int increment)
		{
			int y = refDate.Year;
			if (System.Math.Abs(increment) > 12)
			{
				y = refDate.Year + increment / 12;
				increment %= 12;
			}

			// d is the target month before normalising: above 12 it carries into years, 0 means
			// December of the year before, below 0 borrows a year. Example: March with increment
			// -5 gives d = -2, so the year drops by one and d becomes 10, October.
			int d = refDate.Month + increment;
			if (d > 12)
			{
				y += (d - 1) / 12;
				d -= 12 * ((d - 1) / 12);
			}
			else if (d == 0)
			{
				y--;
				d = 12;
			}
			else if (d < 0)
			{
				y += d / 12;
				if ((d % 12) != 0 )
					y--;
				d = 12 + d;
			}

			if (d == 0)
				d++;

			// To avoid problems the day of the month to which We increment
			// We will set the maximum of the corresponding month.
			int iMaxDay = DateTime.DaysInMonth(y, d);

			// Example: 31 January moved by 1 gives d = 2; in a non-leap year February has 28 days,
			// so the result is 28 February.
			if (iMaxDay < refDate.Day)
				return new DateTime(y,d,iMaxDay);
			else
				return new DateTime(y, d, refDate.Day);
		}

		/// <summary>
		/// Method that returns an ArrayList with DateTime within an interval.
		/// </summary>
		private ArrayList DatesBetween(DateTime dtFrom, int min)
		{
			// From the first day of dtFrom's week, lists min consecutive days; in WorkWeek view
			// only that first day is returned.
			DateTime dtEnd;
			
			dtFrom = this.GetSunday(dtFrom);

			dtEnd = dtFrom.AddDays(min);

			ArrayList dates = new ArrayList();

			if (this.schedule.View != ScheduleView.WorkWeek)
			{
				while(dtFrom < dtEnd)
				{
					dates.Add(dtFrom);

					dtFrom = dtFrom.AddDays(1);
				}
			}
			else
			{
				dates.Add(dtFrom);
			}

			return dates;
		}

		/// <summary>
		/// Returns the last day of the month that is being shown.
		/// </summary>
		/// <returns>The last month day that is being shown.</returns>
		private DateTime GetRealMaxDate()
		{
			// previousIndex counts the months from minDate to maxDate. If the grid shows more
			// months than that, the limit is minDate's month plus the grid size; otherwise maxDate
			// plus one month. Example: maxDate 31 Dec 2030 gives 31 Jan 2031, so with two months
			// visible, asking for December 2030 first moves the view to November and December
			// 2030.
			int previousIndex = this.maxDate.Month - this.minDate.Month + (this.maxDate.Year-this.minDate.Year)*12;

			if (previousIndex < this.months.Length-1)
				return this.GetMinDate(this.minDate).AddMonths(this.months.Length);
			else
				return this.maxDate.AddMonths(1);
		}

		/// <summary>
		/// Returns the first day of the month of the given date.
		/// </summary>
		/// <param name="date">The DateTime object to manage.</param>
		/// <returns>The first month day.</returns>
		private DateTime GetMinDate(DateTime date)
		{
			return new DateTime(date.Year, date.Month, 1);
		}

		/// <summary>
		/// Indicates the first month displayed by the Calendar control.
		/// </summary>
		[Description("Indicates the first month displayed by the Calendar control.")]
		public DateTime FirstMonth
		{
			get
			{
				return this.firstMonth;
			}
			set
			{
				try
				{
					// Any day is normalised to the 1st of its month.
					if (value.Day != 1)
						value = new DateTime(value.Year, value.Month, 1);

					if (this.firstMonth != value)
					{
						// Signed distance in months from the old first month, used below to shift
						// the selection; March 2024 to January 2025 gives 1 - 3 + 12 = 10.
						int monthsMoved = value.Month - this.firstMonth.Month;
						int yearsMoved = value.Year - this.firstMonth.Year;
						monthsMoved += yearsMoved * 12;

						DateTime lastMonth = value;
						// Before minDate's month the setter recurses with minDate, which the
						// recursion normalises to its 1st.
						if (this.GetMinDate(this.minDate) > value)
						{
							this.FirstMonth = this.minDate;
							return;
						}

						DateTime newFirstMonth = value;
						// lastMonth becomes the last day of the last visible month.
						if (this.months.Length > 1)
							lastMonth = value.AddMonths(this.months.Length - 1);
						lastMonth = new DateTime(lastMonth.Year, lastMonth.Month, DateTime.DaysInMonth(lastMonth.Year, lastMonth.Month));

						// If the view would reach the limit from GetRealMaxDate, the setter
						// recurses with a first month that ends the view just before it; with no
						// months yet, one month back.
						if (this.GetRealMaxDate() <= lastMonth)
						{
							if (this.months.Length == 0)
								this.FirstMonth = this.GetRealMaxDate().AddMonths(-1);
							else
								this.FirstMonth = this.GetRealMaxDate().AddMonths(-this.months.Length);
							return;
						}

						// Only here is the field itself changed.
						this.firstMonth = value;
						this.ValidateFirstMonth(false);

						ArrayList previousDates = new ArrayList();
						ArrayList arrNew = new ArrayList();
						// While invalidate is true the selection follows the scroll: the old dates
						// are saved and cleared. EnsureDateVisible and the CurrentDate setter turn
						// invalidate off, so their scrolling leaves the selection alone.
						if (this.invalidate && this.m_DatesSelectedCache != null)
						{
							foreach (DateTime dt in this.m_DatesSelectedCache)
								previousDates.Add(dt);
							this.ClearSelectedDates();
						}

						// Refills the months for the new first month without re-bolding; bolding
						// is reapplied at the end.
						this.SetAppearances(false);

						if (this.invalidate && previousDates.Count > 0)
						{
							bool outOfView = false;
							previousDates.Sort();
							// If the earliest selected date falls outside the new view, the
							// selection moves by monthsMoved months; otherwise the same dates are
							// selected again.
							if ((DateTime)previousDates[0] < newFirstMonth || (DateTime)previousDates[0] > lastMonth)
								outOfView = true;

							if (outOfView)
							{
								arrNew = new ArrayList();
								DateTime dt1 = (DateTime)previousDates[0];
								DateTime dt2 = this.CalcDate(dt1, monthsMoved);

								// Schedule style outside Day view rebuilds a week-aligned block of
								// the same length from the shifted date through DatesBetween;
								// other cases build consecutive days starting at the shifted date.
								if (this.selectionStyle == CalendarSelectionStyle.Schedule && this.schedule != null && this.schedule.View != ScheduleView.Day)
								{
									arrNew = this.DatesBetween(dt2, this.m_DatesSelectedCache.Length);
								}
								else
								{
									if (!IsContinuousSelection())
										SortDates();

									for (int j = 0; j < this.m_DatesSelectedCache.Length; j++)
									{
										arrNew.Add(dt2);
										dt2 = dt2.AddDays(1);
									}
								}
							}
							else
							{
								foreach (DateTime dt in previousDates)
									arrNew.Add(dt);
							}

							DateTime[] dtNewDates = new DateTime[arrNew.Count];
							int i = 0;
							foreach (DateTime dt in arrNew)
							{
								dtNewDates.SetValue(dt, i);
								i++;
							}

							// SelectedDates is set only if the result differs, so no extra
							// SelectionChanged is raised.
							if (!this.SameSelection(arrNew))
								this.SelectedDates = dtNewDates;
						}

						this.SetBoldedDates(true);
						this.Invalidate();
					}
				}
				catch
				{}
			}
		}

		/// <summary>
		/// Walks the grid row by row from firstMonth, one month per cell, giving each its month,
		/// year and the min and max limits, then lays out its days. Trailing days are enabled only
		/// for the top-left and bottom-right months when ShowTrailingDays is on. dateRange then
		/// spans from the first month's first cell to the last month's last cell.
		/// </summary>
		private void SetAppearances(bool onlySetDatesTable)
		{
			bool firstRow;
			bool lastRow;
			DateTime date = this.firstMonth;
			
			for (int i = 0; i < this.numRow; i++)
			{
				for (int j = 0; j < this.numCol; j++)
				{
					CalendarMonth month = this.months[i,j];
					month.SetMonth(date.Month);
					month.SetYear(date.Year);

					// Pasamos el día mínimo y máximo a cada uno para la restricción
					// de selección.
					month.SetMinDate(this.minDate);
					month.SetMaxDate(this.maxDate);
					
					firstRow = (this.showTrailingDays && i ==0 && j==0);
					lastRow = (this.showTrailingDays && i == this.numRow-1 && j==this.numCol-1);

					month.SetDaysOfCalendar(firstRow, lastRow, this.firstDayOfWeekSetting);
					
					// Incrementar.
					date = date.AddMonths(1);
				}
			}

     		// SetDateRange raises DatesChanged only if the span actually moved.
     		if (this.months.Length > 0)
				this.SetDateRange(new DateRange(this.months[0,0].Days.Start, this.months[this.numRow-1,this.numCol-1].Days.End));

			// With onlySetDatesTable the bolded days are reapplied to the refilled months.
			if (onlySetDatesTable)
				SetBoldedDates(true);
		}

		/// <summary>
		/// Gets the range of dates displayed by the Calendar.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public DateRange DatesRange
		{
			get
			{
				return this.dateRange;
			}
		}

		private void SetDateRange(DateRange range)
		{
			// DatesChanged fires only when the start or the end actually changes.
			if (this.dateRange.Start != range.Start || this.dateRange.End != range.End)
			{
				this.dateRange = range;
				OnDatesChanged(EventArgs.Empty);
			}
		}

		/// <summary>
		/// The scroll rate for Calendar control.
		/// </summary>
		[DefaultValue(1),
		Description("The scroll rate for Calendar control.")]
		public int ScrollChange
		{
			get
			{
				return this.scrollChange;
			}
			set
			{
				// Zero becomes 1; any other value, negative ones included, is kept.
				if (value == 0)
					value = 1;
				this.scrollChange = value;
			}
		}

		/// <summary>
		/// Callback from the month picker: clears the hot header, ignores MinValue as nothing
		/// picked, and otherwise makes the picked month minus monthOffset the first month, so the
		/// picked month lands monthOffset places into the grid.
		/// </summary>
		internal void YearSelectionChanged(object selObject)
		{
			this.SetYearOverHeader(null);
			DateTime date = (DateTime)selObject;
			if (date != DateTime.MinValue)
				this.FirstMonth = date.AddMonths(-this.monthOffset);
			this.StopScrollTimer();
		}

		/// <summary>
		/// The array of nonrecurring dates displayed in bold.
		/// </summary>
		[Description("The array of DateTime objects that determines which nonrecurring dates are displayed in bold."),
		Localizable(true)]
		public DateTime[] BoldedDates
		{
			get
			{
				return this.nonRecurringBoldedDates;
			}
			set
			{
				// Array.Equals compares references, so any other array instance, even one holding
				// the same dates, counts as new: the old dates are unbolded before the new array
				// is applied.
				if (!this.nonRecurringBoldedDates.Equals(value))
				{
					this.UnboldDates(this.nonRecurringBoldedDates, false);
					this.nonRecurringBoldedDates = value;
					SetBoldedDates(false);
					this.Invalidate();
				}
			}
		}

		/// <summary>
		/// Non-annual dates are unbolded by exact date in whichever visible month holds them;
		/// annual dates are rebuilt in the year of each visible month and unbolded there.
		/// </summary>
		private void UnboldDates(DateTime[] dates, bool annually)
		{
			CalendarMonth month;
			CalendarDay day;
			int i, row, col;
			DateTime date, dateInYear;

			if (!annually)
			{
				if (dates.Length > 0)
				{
					foreach (DateTime dt in dates)
					{
						month = MonthBy(dt);
						if (month != null)
						{
							day = month.DayOf(dt);
							if (day != null)
								day.SetBolded(false);
						}
						month = null;
						day = null;
					}
					return;
				}
			}
			else
			{
				for (i = 0; i < dates.Length; i++)
				{
					date = dates[i];
					for (row = 0; row <= this.months.GetUpperBound(0); row++)
					{
						for (col = 0; col <= this.months.GetUpperBound(1); col++)
						{
							month = this.months[row, col];
							// Builds the date in the shown month's year. 29 February is skipped
							// for a year that is not a leap year.
							if (date.Month == 2 && date.Day == 29 && !DateTime.IsLeapYear(month.Year))
								continue;
							dateInYear = new DateTime(month.Year, date.Month, date.Day);
							if (dateInYear > month.Days.Start && dateInYear < month.Days.End)
							{
								day = month.DayOf(dateInYear);
								if (day != null)
									day.SetBolded(false);
								else
									day = null;
							}
						}
					}
				}
			}
		}

		public bool ShouldSerializeBoldedDates()
		{
			// Serialized only when the array holds dates.
			return this.nonRecurringBoldedDates.Length != 0;
		}

		public void ResetBoldedDates()
		{
			this.BoldedDates = new DateTime[0];
		}

		/// <summary>
		/// The array of annual days displayed in bold.
		/// </summary>
		[Localizable(true),
		Description("The array of DateTime objects that determines which annual days are displayed in bold.")]
		public DateTime[] AnnuallyBoldedDates
		{
			get
			{
				return this.annuallyBoldedDates;
			}
			set
			{
				// Same reference comparison as BoldedDates; the old annual dates are unbolded in
				// every visible year first.
				if (!this.annuallyBoldedDates.Equals(value))
				{
					this.UnboldDates(this.annuallyBoldedDates, true);
					this.annuallyBoldedDates = value;
					SetBoldedDates(false);
					this.Invalidate();
				}
			}
		}

		public bool ShouldSerializeAnnuallyBoldedDates()
		{
			return this.annuallyBoldedDates.Length != 0;
		}

		public void ResetAnnuallyBoldedDates()
		{
			this.AnnuallyBoldedDates = new DateTime[0];
		}

		/// <summary>
		/// Returns the first month, scanning row by row, whose day grid covers the date; MinValue
		/// or a date outside dateRange gives null at once.
		/// </summary>
		private CalendarMonth MonthBy(DateTime date)
		{
			if (date == DateTime.MinValue)
				return null;
			if (date < this.dateRange.Start || date > this.dateRange.End)
				return null;
			for (int i = 0; i < this.numRow; i++)
			{
				for (int j = 0; j < this.numCol; j++)
				{
					CalendarMonth month = this.months[i, j];
					if (date >= month.Days.Start && date <= month.Days.End)
						return month;
				}
			}
			return null;
		}

		/// <summary>
		/// Scrolls only as far as needed: a date before the view makes its month the first one, a
		/// date after the last visible month's last day makes its month the last one. Example: with
		/// January to March shown, 10 May gives first month May minus 2, March. invalidate is off
		/// meanwhile so FirstMonth doesn't move the selection.
		/// </summary>
		private void EnsureDateVisible(DateTime date)
		{
            this.invalidate = false;

			if (date < this.firstMonth) 
				this.FirstMonth = new DateTime(date.Year, date.Month, 1);
			else
			{
				DateTime dtMostRightMonth;

				if (this.months.Length > 0)
					dtMostRightMonth = this.firstMonth.AddMonths(this.months.Length-1);
				else
					dtMostRightMonth  = this.firstMonth.AddMonths(1);

				dtMostRightMonth = new DateTime(dtMostRightMonth.Year, dtMostRightMonth.Month, DateTime.DaysInMonth(dtMostRightMonth.Year, dtMostRightMonth.Month));
				
				if (date > dtMostRightMonth)
				{
					dtMostRightMonth = new DateTime(date.Year, date.Month, 1);
					dtMostRightMonth = dtMostRightMonth.AddMonths(-(this.months.Length-1));
					this.FirstMonth = dtMostRightMonth;
				}
			}
	
			this.invalidate = true;
		}

		/// <summary>
		/// The cursor that is displayed when the mouse pointer is over the control.
		/// </summary>
		[Browsable(false), Localizable(true),
		Description("The cursor that is displayed when the mouse pointer is over the command.")]
		public override Cursor Cursor
		{
			get
			{
				try
				{
					// In Free and Schedule styles the cursor changes to cursorUsed while the
					// pointer is over a week-number column.
					if (this.SelectionStyle == CalendarSelectionStyle.Free || this.selectionStyle == CalendarSelectionStyle.Schedule)
					{
						Point pt = base.PointToClient(System.Windows.Forms.Cursor.Position);
						if (this.WeekNumberAt(pt.X, pt.Y) != null)
							return this.cursorUsed;
					}
				}
				catch
				{
					return base.Cursor;
				}
				return base.Cursor;
			}
			set
			{
				base.Cursor = value;
			}
		}

		/// <summary>
		/// The current date.
		/// </summary>
		[Description("The current date. This property has only effect when the SelectionStyle property of the Calendar control is set as Single. Use the SelectedDates property when the SelectionStyle is other than Single.")]
		public DateTime CurrentDate
		{
			get
			{
				// Outside Single style this is the first published selected date, or MinValue when
				// nothing is selected.
				if (this.selectionStyle == CalendarSelectionStyle.Single)
					return this.currentDay;
				if (this.m_DatesSelectedCache != null && this.m_DatesSelectedCache.Length > 0)
					return this.m_DatesSelectedCache[0];
				return DateTime.MinValue;
			}
			set
			{
				// The time of day is dropped, and only Single style acts on the value.
				value = value.Date;
				if (this.SelectionStyle == CalendarSelectionStyle.Single)
				{
					DateTime lastMonth;
					// A new date: repaint its old cell, store it, scroll so it is visible with
					// invalidate off so FirstMonth doesn't move a selection, then ApplySelection
					// publishes it and CurrentDateChanged fires.
					if (value != this.currentDay)
					{
						this.InvalidateDay(this.currentDay);
						this.currentDay = value;
						// Before the grid exists the value is stored but nothing is repainted,
						// published or raised.
						if (this.months.Length == 0)
							return;
						if (this.currentDay < this.firstMonth)
						{
							this.invalidate = false;
							this.FirstMonth = new DateTime(this.currentDay.Year, this.currentDay.Month, 1);
							this.invalidate = true;
						}
						else
						{
							if (this.months.Length > 1)
								lastMonth = this.firstMonth.AddMonths(this.months.Length - 1);
							else
								lastMonth = this.firstMonth;
							lastMonth = new DateTime(lastMonth.Year, lastMonth.Month, DateTime.DaysInMonth(lastMonth.Year, lastMonth.Month));
							// Past the last visible month, the date's month becomes the last one
							// shown.
							if (this.currentDay > lastMonth)
							{
								this.invalidate = false;
								lastMonth = new DateTime(this.currentDay.Year, this.currentDay.Month, 1);
								lastMonth = lastMonth.AddMonths(-(this.months.Length - 1));
								this.FirstMonth = lastMonth;
								this.invalidate = true;
								this.Invalidate();
							}
							else
							{
								this.InvalidateDay(this.currentDay);
							}
						}
						this.ApplySelection();
						OnCurrentDateChanged(EventArgs.Empty);
						return;
					}

					// The same date set again only ensures it is visible and repaints its cell.
					if (this.currentDay < this.firstMonth)
					{
						this.invalidate = false;
						this.FirstMonth = new DateTime(this.currentDay.Year, this.currentDay.Month, 1);
						this.invalidate = true;
						return;
					}

					DateTime lastVisible;
					if (this.months.Length > 1)
						lastVisible = this.firstMonth.AddMonths(this.months.Length - 1);
					else
						lastVisible = this.firstMonth.AddMonths(-1);
					lastVisible = new DateTime(lastVisible.Year, lastVisible.Month, DateTime.DaysInMonth(lastVisible.Year, lastVisible.Month));
					if (this.currentDay > lastVisible)
					{
						this.invalidate = false;
						lastVisible = new DateTime(this.currentDay.Year, this.currentDay.Month, 1);
						lastVisible = lastVisible.AddMonths(-(this.months.Length - 1));
						this.FirstMonth = lastVisible;
						this.invalidate = true;
						this.Invalidate();
						return;
					}
					this.InvalidateDay(this.currentDay);
				}
			}
		}

		public DateTime GetDateAt(int x, int y)
		{
			// Returns the date part of the visible cell under the point, or MinValue when there is
			// none.
			CalendarDay day = this.DayAt(x, y, true);
			if (day != null)
				return day.Day.Date;
			return DateTime.MinValue;
		}

		public DateTime GetDateAt(Point pt)
		{
			return GetDateAt(pt.X, pt.Y);
		}

		public DateTime GetDateAt()
		{
			Point pt = base.PointToClient(System.Windows.Forms.Cursor.Position);
			return GetDateAt(pt.X, pt.Y);
		}

		private CalendarDay DayBy(DateTime date)
		{
			// MinValue and dates outside the visible span give null before any month is searched.
			if (date == DateTime.MinValue)
				return null;
			if (date < this.dateRange.Start || date > this.dateRange.End)
				return null;
			CalendarMonth month = MonthBy(date);
			if (month != null)
				return month.DayOf(date);
			return null;
		}

		private void InvalidateDay(DateTime date)
		{
			// Repaints just that day's cell if it is in the grid.
			CalendarDay day = DayBy(date);
			if (day != null)
				this.Invalidate(day.Bounds);
		}

		protected override bool IsInputKey(Keys keyData)
		{
			// Arrow keys are reported as input keys, so they reach the control's key handling
			// instead of moving focus to another control.
			if (keyData == Keys.Down || keyData == Keys.Up || keyData == Keys.Left || keyData == Keys.Right)
				return true;
			return base.IsInputKey(keyData);
		}

		private DateTime SelectionEnd
		{
			get
			{
				return this.selectionEnd;
			}
			set
			{
				// Clamps the end so the inclusive span from selectionStart stays within the limit:
				// MaxSelectionCount, or in Schedule style 42 when setSelObject is set and 14
				// otherwise. Without a start the value is stored as given. Example: limit 7, start
				// 10 May, value 20 May spans 11 days, so the end becomes 16 May.
				if (this.selectionEnd != value)
				{
					int maxCount = this.maxSelectionCount;
					if (this.selectionStart == DateTime.MinValue)
					{
						this.selectionEnd = value;
						return;
					}
					if (this.selectionStyle == CalendarSelectionStyle.Schedule)
					{
						if (this.setSelObject)
							maxCount = 42;
						else
							maxCount = 14;
					}
					int count = this.DaysBetween(value, this.selectionStart);
					if (count > maxCount)
					{
						if (this.selectionStart > value)
							value = this.selectionStart.AddDays(-maxCount + 1);
						else
							value = this.selectionStart.AddDays(maxCount - 1);
					}
					this.selectionEnd = value;
				}
			}
		}
		#endregion

		#region Format Styles

		/// <summary>
		/// These style properties are serialized as content; the ShouldSerialize and Reset pairs
		/// follow the WinForms naming pattern the designer uses to detect and restore defaults.
		/// </summary>
		[TypeConverter(typeof(ExpandableObjectConverter)),
		Description("The ScheduleFormatStyle object used to draw the selected days in the Calendar."),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ScheduleFormatStyle SelectedFormatStyle
		{
			get
			{
				return this.selectedDayFormatStyle;
			}
		}

		public bool ShouldSerializeSelectedFormatStyle()
		{
			return this.selectedDayFormatStyle.ShouldSerialize();
		}

		public void ResetSelectedFormatStyle()
		{
			// Resets the style in place and repaints.
			this.selectedDayFormatStyle.Reset();
			this.Invalidate();
		}

		[TypeConverter(typeof(ExpandableObjectConverter)),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		Description("The ScheduleFormatStyle used to draw the trailing days.")]
		public ScheduleFormatStyle TrailingFormatStyle
		{
			get
			{
				return this.trailingDayFormatStyle;
			}
		}

		public bool ShouldSerializeTrailingFormatStyle()
		{
			return this.trailingDayFormatStyle.ShouldSerialize();
		}

		public void ResetTrailingFormatStyle()
		{
			this.trailingDayFormatStyle.Reset();
			this.Invalidate();
		}

		[Description("Indicates how to draw a watermark image in the background."),
		TypeConverter(typeof(ExpandableObjectConverter)),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ScheduleWatermarkImage WatermarkImage
		{
			// Created on first access and bound to this control, so the getter never returns null;
			// ShouldSerializeWatermarkImage checks the field to avoid creating it.
			get
			{
				if (this.m_WatermarkImage == null)
					this.m_WatermarkImage = new ScheduleWatermarkImage(this);
				return this.m_WatermarkImage;
			}
		}

		public bool ShouldSerializeWatermarkImage()
		{
			if (this.m_WatermarkImage == null)
				return false;
			return this.m_WatermarkImage.ShouldSerialize();
		}

		public void ResetWatermarkImage()
		{
			this.WatermarkImage.Reset();
		}

		[Category("Appearance"),
		DefaultValue(ImageDrawMode.Stretched),
		Description("Specifies how the background image of the Calendar is drawn")]
		public ImageDrawMode BackgroundImageDrawMode
		{
			get
			{
				return this.backgroundImageDrawMode;
			}
			set
			{
				if (!System.Enum.IsDefined(typeof(ImageDrawMode), value))
					throw new InvalidEnumArgumentException();
				if (value != this.backgroundImageDrawMode)
				{
					this.backgroundImageDrawMode = value;
					// The background image is drawn inside controlRec, so only that area is
					// repainted.
					this.Invalidate(this.controlRec);
				}
			}
		}

		[Description("Specifies how the selected items will be displayed when the Calendar control loses focus."),
		DefaultValue(Janus.Windows.Schedule.HideSelection.Highlight)]
		public HideSelection HideSelection
		{
			get
			{
				return this.hideSelection;
			}
			set
			{
				// Read by GetDayBrush, GetDayFont and GetDayColorBrush when deciding how selected
				// days look.
				if (this.hideSelection != value)
				{
					this.hideSelection = value;
					this.Invalidate();
				}
			}
		}

		[Description("The ScheduleFormatStyle object used to draw the selected days in the Calendar when the control does not have the focus."),
		TypeConverter(typeof(ExpandableObjectConverter)),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ScheduleFormatStyle SelectedInactiveFormatStyle
		{
			get
			{
				return this.selectedInactiveFormatStyle;
			}
		}

		public bool ShouldSerializeSelectedInactiveFormatStyle()
		{
			return this.selectedInactiveFormatStyle.ShouldSerialize();
		}

		public void ResetSelectedInactiveFormatStyle()
		{
			this.selectedInactiveFormatStyle.Reset();
			this.Invalidate();
		}

		[Description("The ScheduleFormatStyle object used to draw the days of the months."),
		TypeConverter(typeof(ExpandableObjectConverter)),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ScheduleFormatStyle DaysFormatStyle
		{
			get
			{
				return this.daysFormatStyle;
			}
		}

		public bool ShouldSerializeDaysFormatStyle()
		{
			return this.daysFormatStyle.ShouldSerialize();
		}

		public void ResetDaysFormatStyle()
		{
			this.daysFormatStyle.Reset();
			this.Invalidate();
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		TypeConverter(typeof(ExpandableObjectConverter)),
		Description("The ScheduleFormatStyle object used to draw the days of the odd months.")]
		public ScheduleFormatStyle AlternatingMonthDaysFormatStyle
		{
			get
			{
				return this.alternatingMonthDaysFormatStyle;
			}
		}

		public bool ShouldSerializeAlternatingMonthDaysFormatStyle()
		{
			return this.alternatingMonthDaysFormatStyle.ShouldSerialize();
		}

		public void ResetAlternatingMonthDaysFormatStyle()
		{
			this.alternatingMonthDaysFormatStyle.Reset();
			this.Invalidate();
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		TypeConverter(typeof(ExpandableObjectConverter)),
		Description("The ScheduleFormatStyle used to draw the headers in the Calendar control.")]
		public ScheduleFormatStyle HeadersFormatStyle
		{
			get
			{
				return this.headersFormatStyle;
			}
		}

		public bool ShouldSerializeHeadersFormatStyle()
		{
			return this.headersFormatStyle.ShouldSerialize();
		}

		public void ResetHeadersFormatStyle()
		{
			this.headersFormatStyle.Reset();
			this.Invalidate();
		}

		[Description("The ScheduleFormatStyle object used to draw the section that displays the day of the week."),
		TypeConverter(typeof(ExpandableObjectConverter)),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ScheduleFormatStyle DaysHeadersFormatStyle
		{
			get
			{
				return this.daysHeadersFormatStyle;
			}
		}

		public bool ShouldSerializeDaysHeadersFormatStyle()
		{
			return this.daysHeadersFormatStyle.ShouldSerialize();
		}

		public void ResetDaysHeadersFormatStyle()
		{
			this.daysHeadersFormatStyle.Reset();
			this.Invalidate();
		}

		[TypeConverter(typeof(ExpandableObjectConverter)),
		Description("The ScheduleFormatStyle object used to draw the background of the months in the Calendar."),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ScheduleFormatStyle MonthBackgroundStyle
		{
			get
			{
				return this.monthBackgroundStyle;
			}
		}

		public bool ShouldSerializeMonthBackgroundStyle()
		{
			return this.monthBackgroundStyle.ShouldSerialize();
		}

		public void ResetMonthBackgroundStyle()
		{
			this.monthBackgroundStyle.Reset();
			this.Invalidate();
		}

		[TypeConverter(typeof(ExpandableObjectConverter)),
		Description("The ScheduleFormatStyle object used to draw the background of the odd months."),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ScheduleFormatStyle AlternatingMonthBackgroundStyle
		{
			get
			{
				return this.alternatingMonthBackgroundStyle;
			}
		}

		public bool ShouldSerializeAlternatingMonthBackgroundStyle()
		{
			return this.alternatingMonthBackgroundStyle.ShouldSerialize();
		}

		public void ResetAlternatingMonthBackgroundStyle()
		{
			this.alternatingMonthBackgroundStyle.Reset();
			this.Invalidate();
		}

		[Description("Indicates the color of the frame in today´s date.")]
		public Color TodayRectColor
		{
			get
			{
				return this.colorTodayRect;
			}
			set
			{
				if (this.colorTodayRect != value)
				{
					this.colorTodayRect = value;
					this.Invalidate();
				}
			}
		}

		public bool ShouldSerializeTodayRectColor()
		{
			// DarkRed is the default, matching the field's initial value.
			return !this.colorTodayRect.Equals(Color.DarkRed);
		}

		public void ResetTodayRectColor()
		{
			this.TodayRectColor = Color.DarkRed;
		}

		[DefaultValue(true),
		Description("Indicates whether today's date its framed.")]
		public bool TodayRect
		{
			get
			{
				return this.todayRect;
			}
			set
			{
				if (this.todayRect != value)
				{
					this.todayRect = value;
					this.Invalidate();
				}
			}
		}

		[DefaultValue(true)]
		public bool ShowTrailingDays
		{
			get
			{
				return this.showTrailingDays;
			}
			set
			{
				// Trailing days change the months' day layout, so the grid is re-measured and
				// refilled.
				if (this.showTrailingDays != value)
				{
					this.showTrailingDays = value;
					SetComponentsDimensions();
					ValidateFirstMonth(true);
					SetAppearances(true);
					SetLengths();
					this.Invalidate();
				}
			}
		}
		#endregion

		#region Selection

		[Localizable(true),
		Description("The maximum allowable date.")]
		public DateTime MaxDate
		{
			get
			{
				return this.maxDate;
			}
			set
			{
				// Compared by date only. It must not precede minDate and is capped at 31 December
				// 9998, the ResetMaxDate default, so GetRealMaxDate's added month stays inside
				// DateTime's range.
				if (this.maxDate != value.Date)
				{
					if (value.Date < this.minDate)
						throw new ArgumentOutOfRangeException("");
					if (value.Date > new DateTime(9998, 12, 31))
						throw new ArgumentOutOfRangeException(value.ToShortDateString() + "");
					this.maxDate = value.Date;
					// Mirrored to the schedule only in Schedule style; the picker always gets it.
					if (this.schedule != null && this.SelectionStyle == CalendarSelectionStyle.Schedule)
						this.schedule.MaxDate = this.maxDate;
					this.monthSelector.MaxDate = this.maxDate;

					DateTime lastMonth = this.firstMonth;
					if (this.months.Length > 1)
						lastMonth = this.firstMonth.AddMonths(this.months.Length - 1);
					lastMonth = new DateTime(lastMonth.Year, lastMonth.Month, DateTime.DaysInMonth(lastMonth.Year, lastMonth.Month));
					// If the view now ends after maxDate, it scrolls back so maxDate's month is
					// the last visible one; FirstMonth's own limit check may adjust it further.
					if (this.maxDate < lastMonth)
					{
						this.FirstMonth = this.maxDate.AddMonths(-(this.months.Length - 1));
						return;
					}
				}
			}
		}

		public void ResetMaxDate()
		{
			this.MaxDate = DateTime.MaxValue.Date.AddYears(-1);
		}

		public bool ShouldSerializeMaxDate()
		{
			return !this.maxDate.Equals(DateTime.MaxValue.Date.AddYears(-1));
		}

		[Localizable(true),
		TypeConverter(typeof(DateTimeConverter)),
		Editor(typeof(Janus.Windows.Schedule.Design.DateTimeEditor), typeof(UITypeEditor)),
		Description("The minimum allowable date.")]
		public DateTime MinDate
		{
			get
			{
				return this.minDate;
			}
			set
			{
				// Compared by date only. It must not pass maxDate, and the lower bound is 1
				// February 0001, the ResetMinDate default, leaving one month of room below it.
				if (this.minDate != value.Date)
				{
					if (value.Date > this.maxDate)
						throw new ArgumentOutOfRangeException("");
					if (value.Date < new DateTime(1, 2, 1))
						throw new ArgumentOutOfRangeException(value.ToShortDateString() + "");
					this.minDate = value.Date;
					if (this.schedule != null && this.SelectionStyle == CalendarSelectionStyle.Schedule)
						this.schedule.MinDate = this.minDate;
					this.monthSelector.MinDate = this.minDate;
					if (this.minDate > this.FirstMonth)
						this.FirstMonth = this.minDate;
				}
			}
		}

		public bool ShouldSerializeMinDate()
		{
			return !this.minDate.Equals(DateTime.MinValue.AddMonths(1));
		}

		public void ResetMinDate()
		{
			this.MinDate = DateTime.MinValue.AddMonths(1);
		}

		[Description("The date selection mode on the Calendar control that specifies whether the user can select a single day, a range, or multiples days without been contiguous."),
		DefaultValue(CalendarSelectionStyle.Single)]
		public CalendarSelectionStyle SelectionStyle
		{
			get
			{
				return this.selectionStyle;
			}
			set
			{
				// Range style starts from currentDay when no range exists, otherwise reapplies the
				// range so MaxSelectionCount clamps it. Schedule style with a linked schedule
				// aligns the first weekday and date limits as the Schedule setter does and imports
				// the schedule's dates.
				if (this.selectionStyle != value)
				{
					this.selectionStyle = value;
					if (this.selectionStyle == CalendarSelectionStyle.Range)
					{
						if (this.selectionRange.IsEmpty())
						{
							this.SelectionRange = new DateRange(this.currentDay, this.currentDay);
							return;
						}
						this.SelectionRange = this.selectionRange;
						return;
					}
					if (this.selectionStyle == CalendarSelectionStyle.Schedule && this.schedule != null)
					{
						if (this.TranslateToCalendarDayOfWeek(this.schedule.FirstDayOfWeek) != this.firstDayOfWeekSetting)
							this.schedule.FirstDayOfWeek = this.TranslateToScheduleDayOfWeek(this.firstDayOfWeekSetting);
						this.minDate = this.schedule.MinDate;
						this.monthSelector.MinDate = this.minDate;
						this.MaxDate = this.schedule.MaxDate;
						if (this.minDate > this.FirstMonth)
							this.FirstMonth = this.minDate;
						if (this.schedule.Dates.Count > 0)
						{
							DateTime[] dates = new DateTime[this.schedule.Dates.Count];
							int i = 0;
							setSelObject = false;
							foreach (DateTime dt in this.schedule.Dates)
							{
								dates.SetValue(dt, i);
								i++;
							}
							if (dates.Length > 0)
								EnsureDateVisible(dates[0]);
							this.SelectedDates = dates;
						}
					}
				}
			}
		}

		/// <summary>
		/// Order-insensitive comparison with the published selection: same count and every
		/// published date found in dates. A null cache matches only an empty list.
		/// </summary>
		private bool SameSelection(ArrayList dates)
		{
			if (this.m_DatesSelectedCache == null)
			{
				if (dates.Count > 0)
					return false;
				return true;
			}
			if (dates.Count != this.m_DatesSelectedCache.Length)
				return false;
			foreach (DateTime dt in this.m_DatesSelectedCache)
			{
				if (!dates.Contains(dt))
					return false;
			}
			return true;
		}

		/// <summary>
		/// Builds the selection to publish from the active style's state: sorted datesSelected for
		/// Free and Schedule, every day of selectionRange for Range, CurrentDate for Single.
		/// m_DatesSelectedCache is replaced and SelectionChanged raised only when that differs from
		/// what is already published.
		/// </summary>
		private void ApplySelection()
		{
			DateTime date;
			ArrayList sorted = new ArrayList();
			int i, count, index;
			DateTime dt;

			if (this.selectionStyle == CalendarSelectionStyle.Free || this.selectionStyle == CalendarSelectionStyle.Schedule)
			{
				this.datesCache = new DateTime[this.datesSelected.Count];
				foreach (DateTime selected in this.datesSelected)
					sorted.Add(selected);
				sorted.Sort();
				for (i = 0; i < sorted.Count; i++)
				{
					date = (DateTime)sorted[i];
					this.datesCache.SetValue(date, i);
				}
			}
			else if (this.selectionStyle == CalendarSelectionStyle.Range)
			{
				// DaysBetween counts inclusively, matching the loop below; 3 to 5 May gives 3
				// slots.
				count = this.DaysBetween(this.selectionRange.Start, this.selectionRange.End);
				this.datesCache = new DateTime[count];
				dt = this.selectionRange.Start;
				index = 0;
				while (dt <= this.selectionRange.End)
				{
					this.datesCache.SetValue(dt, index);
					sorted.Add(dt);
					dt = dt.AddDays(1);
					index++;
				}
			}
			else
			{
				this.datesCache = new DateTime[1];
				this.datesCache.SetValue(this.CurrentDate, 0);
				sorted.Add(this.CurrentDate);
			}

			if (!this.SameSelection(sorted))
			{
				this.m_DatesSelectedCache = this.datesCache;
				EventArgs e = new EventArgs();
				OnSelectionChanged(e);
			}
		}

		/// <summary>
		/// True when the published dates run day by day in ascending order: 5, 6, 7 May is
		/// continuous, 5, 7 May or 7, 6 May is not. Null or empty gives false.
		/// </summary>
		private bool IsContinuousSelection()
		{
			if (this.m_DatesSelectedCache == null || this.m_DatesSelectedCache.Length == 0)
				return false;
			DateTime previous = this.m_DatesSelectedCache[0];
			DateTime current;
			for (int i = 1; i < this.m_DatesSelectedCache.Length; i++)
			{
				current = this.m_DatesSelectedCache[i];
				if (current != previous.AddDays(1))
					return false;
				previous = previous.AddDays(1);
			}
			return true;
		}

		/// <summary>
		/// Only when the schedule's calendarSelection flag is set: true for a single selected date,
		/// or when the selection holds exactly the schedule's dates.
		/// </summary>
		private bool IsScheduleSelection()
		{
			if (this.schedule.calendarSelection)
			{
				if (this.datesSelected.Count == 1)
					return true;
				if (this.datesSelected.Count == this.schedule.Dates.Count)
				{
					foreach (DateTime dt in this.datesSelected)
					{
						if (!this.schedule.Dates.Contains(dt))
							return false;
					}
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// Gets the selected dates.
		/// </summary>
		[Browsable(false),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public DateTime[] SelectedDates
		{
			get
			{
				return this.m_DatesSelectedCache;
			}
			set
			{
				this.SetSelectedDates(value);
			}
		}

		/// <summary>
		/// Sets the range of selected dates.
		/// </summary>
		[Browsable(false),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public DateRange SelectionRange
		{
			set
			{
				// Collects the cells that change, so only they are repainted.
				Region region = new Region(Rectangle.Empty);
				DateTime dt;
				DateRange range = value;
				// A reversed range is swapped so Start is the earlier date.
				if (range.Start > range.End)
				{
					dt = range.Start;
					range.Start = range.End;
					range.End = dt;
				}
				// Over MaxSelectionCount the range is cut back, anchored at selectionStart when
				// one exists.
				int count = this.DaysBetween(range.Start, range.End);
				if (count > this.maxSelectionCount)
				{
					if (this.selectionStart == DateTime.MinValue)
						range.End = range.Start.AddDays(this.maxSelectionCount);
					else if (this.selectionStart > range.Start)
						range.Start = this.selectionStart.AddDays(-this.maxSelectionCount + 1);
					else
						range.End = this.selectionStart.AddDays(this.maxSelectionCount - 1);
				}
				// An unchanged range does nothing, not even ApplySelection.
				if (range.Start == this.selectionRange.Start && range.End == this.selectionRange.End)
					return;

				CalendarDay day;
				if (!this.selectionRange.IsEmpty())
				{
					// Old cells are deselected before the new ones are selected, so days in both
					// ranges end up selected.
					for (dt = this.selectionRange.Start; dt <= this.selectionRange.End; dt = dt.AddDays(1))
					{
						day = DayBy(dt);
						if (day != null)
						{
							day.Selected = false;
							region.Union(day.Bounds);
							day = null;
						}
					}
				}
				// A MinValue end takes the other end's date, giving a one-day range.
				if (range.Start == DateTime.MinValue)
					range.Start = range.End;
				if (range.End == DateTime.MinValue)
					range.End = range.Start;
				this.selectionRange = range;
				if (!this.selectionRange.IsEmpty())
				{
					for (dt = this.selectionRange.Start; dt <= this.selectionRange.End; dt = dt.AddDays(1))
					{
						day = DayBy(dt);
						if (day != null)
						{
							day.Selected = true;
							region.Union(day.Bounds);
							day = null;
						}
					}
				}
				// Repaints the union of old and new cells, then publishes the selection.
				this.Invalidate(region);
				region.Dispose();
				region = null;
				this.ApplySelection();
			}
		}

		private void ClearSelectedDates()
		{
			// Deselects every date in datesSelected and empties the list. The i--, i++ pair leaves
			// i at 0, so each pass handles the list's first date and Remove shrinks the list until
			// the condition fails.
			Region region = new Region(Rectangle.Empty);
			for (int i = 0; i < this.datesSelected.Count; i--, i++)
			{
				DateTime dt = (DateTime)this.datesSelected[i];
				CalendarDay day = DayBy(dt);
				if (day != null)
				{
					day.Selected = false;
					region.Union(day.Bounds);
				}
				this.datesSelected.Remove(dt);
			}
			this.Invalidate(region);
			region.Dispose();
			region = null;
		}

		/// <summary>
		/// True only if every day from Start to End, inclusive, is in datesSelected.
		/// </summary>
		private bool IsRangeSelected(DateRange range)
		{
			DateTime dt = range.Start;
			while (dt <= range.End)
			{
				if (!this.datesSelected.Contains(dt))
					return false;
				dt = dt.AddDays(1);
			}
			return true;
		}

		/// <summary>
		/// Adds a range to datesSelected for Free and Schedule styles. With removePrevious the
		/// range added last is removed first, so a range redefined again and again replaces itself
		/// instead of piling up. The room is 42 days, or MaxSelectionCount in Free style, minus the
		/// days already selected; a longer range is cut back, anchored at selectionStart when set.
		/// </summary>
		private void AddSelectionRange(DateRange range, bool removePrevious)
		{
			Region region = new Region(Rectangle.Empty);
			int maxCount = 42;
			if (this.selectionStyle == CalendarSelectionStyle.Free)
				maxCount = this.maxSelectionCount;
			// Adding the same range again while something is selected does nothing.
			if (range.Start == this.lastSelectionRange.Start && range.End == this.lastSelectionRange.End && this.datesSelected.Count > 0)
				return;
			if (removePrevious && !this.lastSelectionRange.IsEmpty())
				this.RemoveSelectionRange(this.lastSelectionRange);
			this.lastSelectionRange = range;
			DateTime dt;
			if (this.lastSelectionRange.Start > this.lastSelectionRange.End)
			{
				dt = this.lastSelectionRange.Start;
				this.lastSelectionRange.Start = this.lastSelectionRange.End;
				this.lastSelectionRange.End = dt;
			}
			CalendarDay day;
			int count = this.DaysBetween(this.lastSelectionRange.Start, this.lastSelectionRange.End);
			maxCount -= this.datesSelected.Count;
			if (maxCount > 0 && count > maxCount)
			{
				if (this.selectionStart == DateTime.MinValue)
					this.lastSelectionRange.End = this.lastSelectionRange.Start.AddDays(maxCount);
				else if (this.selectionStart > this.lastSelectionRange.Start)
					this.lastSelectionRange.Start = this.selectionStart.AddDays(-maxCount + 1);
				else
					this.lastSelectionRange.End = this.selectionStart.AddDays(maxCount - 1);
			}
			if (this.lastSelectionRange.Start == DateTime.MinValue)
				this.lastSelectionRange.Start = this.lastSelectionRange.End;
			if (this.lastSelectionRange.End == DateTime.MinValue)
				this.lastSelectionRange.End = this.lastSelectionRange.Start;
			if (!this.lastSelectionRange.IsEmpty())
			{
				for (dt = this.lastSelectionRange.Start; dt <= this.lastSelectionRange.End; dt = dt.AddDays(1))
				{
					if (!this.datesSelected.Contains(dt))
						this.datesSelected.Add(dt);
					day = DayBy(dt);
					if (day != null)
					{
						day.Selected = true;
						region.Union(day.Bounds);
						day = null;
					}
				}
			}
			this.Invalidate(region);
			region.Dispose();
			region = null;
		}

		[DefaultValue(7),
		Description("The maximum number of days that can be selected in the Calendar control.")]
		public int MaxSelectionCount
		{
			get
			{
				return this.maxSelectionCount;
			}
			set
			{
				// Range style reapplies the current range so it is clamped to the new limit; Free
				// style only repaints.
				if (this.maxSelectionCount != value)
				{
					this.maxSelectionCount = value;
					if (this.selectionStyle == CalendarSelectionStyle.Range)
					{
						this.SelectionRange = this.selectionRange;
						return;
					}
					if (this.selectionStyle == CalendarSelectionStyle.Free)
						this.Invalidate();
				}
			}
		}

		/// <summary>
		/// Inclusive day count between two dates in either order, ignoring the time: 1 for the same
		/// day, 3 for 1 and 3 May.
		/// </summary>
		private int DaysBetween(DateTime date1, DateTime date2)
		{
			DateTime d1 = date1.Date;
			DateTime d2 = date2.Date;
			TimeSpan ts = d1.Subtract(d2);
			int days = ts.Days;
			if (days < 0)
				days = -days;
			return days + 1;
		}
		#endregion

		#region Schedule events

		private void Calendar_AppointmentChanged(object sender, AppointmentChangeEventArgs e)
		{
			// Only start or end changes can move which days an appointment covers, so only those
			// rebuild the bolding.
			if (e.PropertyChanged == AppointmentChange.StartTime || e.PropertyChanged == AppointmentChange.EndTime || e.PropertyChanged == AppointmentChange.StartTimeEndTime)
				UpdateBoldedDates();
		}

		/// <summary>
		/// With mode All every appointment counts; otherwise only appointments of the schedule's
		/// current owner, or all of them when there is no current owner.
		/// </summary>
		private bool CheckBoldedDateByOwner(object owner)
		{
			if (this.boldDatesMode == Janus.Windows.Schedule.BoldDatesMode.All)
				return true;
			if (this.schedule.CurrentOwner != null)
			{
				if (this.schedule.CurrentOwner.IsValueEqual(owner))
					return true;
				return false;
			}
			return true;
		}

		private void Calendar_AppointmentAdded(object sender, AppointmentEventArgs e)
		{
			// Bolds the days of one new non-recurring appointment without a full rebuild, provided
			// bolding is active, boldedDates exists, the owner qualifies and the appointment
			// overlaps dateRange; each day from its start date that it runs past the midnight of
			// is bolded and recorded once.
			if (this.schedule != null && this.boldDatesMode != Janus.Windows.Schedule.BoldDatesMode.None && this.boldedDates != null)
			{
				if (!this.CheckBoldedDateByOwner(e.Appointment.Owner))
					return;
				if (e.Appointment.IsRecurring)
					return;
				if (this.boldedDates == null)
					UpdateBoldedDates();
				if (this.dateRange.Start < e.Appointment.EndTime && e.Appointment.StartTime < this.dateRange.End)
				{
					DateTime dt = e.Appointment.StartTime.Date;
					CalendarDay day = null;
					for (; e.Appointment.StartTime.Date <= dt && e.Appointment.EndTime > dt; dt = dt.AddDays(1))
					{
						day = DayBy(dt);
						if (day != null)
						{
							day.SetBolded(true);
							if (!this.boldedDates.Contains(dt))
								this.boldedDates.Add(dt);
						}
					}
				}
			}
			this.Invalidate();
		}

		/// <summary>
		/// Shared by load, data source, sort and filter events: rebuilds the bolding, swallowing
		/// any error from the rebuild.
		/// </summary>
		private void schedule_AppointmentsLoaded(object sender, EventArgs e)
		{
			if (this.schedule != null && this.boldDatesMode != Janus.Windows.Schedule.BoldDatesMode.None)
			{
				try
				{
					UpdateBoldedDates();
				}
				catch
				{}
				this.Invalidate();
			}
		}

		private void Calendar_OwnersChanged(object sender, EventArgs e)
		{
			// A different owner can change which appointments qualify, so bolding is rebuilt.
			if (this.schedule != null && this.boldDatesMode != Janus.Windows.Schedule.BoldDatesMode.None)
			{
				UpdateBoldedDates();
				this.Invalidate();
			}
		}

		private void Calendar_AppointmentRemoved(object sender, AppointmentEventArgs e)
		{
			// Removal can unbold days, which only a full rebuild finds.
			if (this.schedule != null && this.boldDatesMode != Janus.Windows.Schedule.BoldDatesMode.None)
				UpdateBoldedDates();
			this.Invalidate();
		}

		private void Calendar_DatesChanged(object sender, EventArgs e)
		{
			UpdateSelectionFromSchedule();
		}

		/// <summary>
		/// In Schedule style, copies the schedule's dates into SelectedDates after scrolling the
		/// first one into view; skipped while isSelecting is set, and setSelObject is cleared so
		/// SelectionEnd uses the 14-day cap.
		/// </summary>
		private void UpdateSelectionFromSchedule()
		{
			if (this.selectionStyle == CalendarSelectionStyle.Schedule && !isSelecting)
			{
				DateTime[] dates = new DateTime[schedule.Dates.Count];
				int i = 0;
				setSelObject = false;
				foreach (DateTime dt in schedule.Dates)
				{
					dates.SetValue(dt,i);
					i++;
				}
				if (dates.Length > 0)
					EnsureDateVisible(dates[0]);
				this.SelectedDates = dates;
			}
		}

		private void schedule_MinDateChanged(object sender, EventArgs e)
		{
			// In Schedule style the calendar follows the schedule's limit through its own MinDate
			// setter, which also adjusts the view.
			if (this.selectionStyle == CalendarSelectionStyle.Schedule)
				this.MinDate = this.schedule.MinDate;
		}

		private void schedule_MaxDateChanged(object sender, EventArgs e)
		{
			// Same mirroring for the upper limit through the MaxDate setter.
			if (this.selectionStyle == CalendarSelectionStyle.Schedule)
				this.MaxDate = this.schedule.MaxDate;
		}
		#endregion

		#region Events

		/// <summary>
		/// Event fired when the range of dates displayed by the Calendar is changed.
		/// </summary>
		[Description("Event fired when the range of dates displayed by the Calendar is changed.")]
		public event System.EventHandler DatesChanged
		{
			add
			{
				base.Events.AddHandler(EventDatesChanged, value);
			}
			remove
			{
				base.Events.RemoveHandler(EventDatesChanged, value);
			}
		}

		/// <summary>
		/// Event launcher for DatesChanged.
		/// </summary>
		/// <param name="e">Event specifications.</param>
		protected virtual void OnDatesChanged(System.EventArgs e)
		{
			// Raised by SetDateRange when the shown span of dates changes.
			EventHandler eh = (EventHandler)(base.Events[EventDatesChanged]);

			if (eh != null)
			{
				eh(this, e);
			}
		}

		/// <summary>
		/// Event fired when the CurrentDate property changes.
		/// </summary>
		[Description("Event fired when the CurrentDate property changes.")]
		public event System.EventHandler CurrentDateChanged
		{
			add
			{
				base.Events.AddHandler(EventCurrentDateChanged, value);
			}
			remove
			{
				base.Events.RemoveHandler(EventCurrentDateChanged, value);
			}
		}

		/// <summary>
		/// Event launcher for CurrentDateChanged.
		/// </summary>
		/// <param name="e">Event specifications.</param>
		protected virtual void OnCurrentDateChanged(System.EventArgs e)
		{
			// Raised by the CurrentDate setter after a new date is applied in Single style.
			EventHandler eh = (EventHandler)(base.Events[EventCurrentDateChanged]);

			if (eh != null)
			{
				eh(this, e);
			}
		}		

		/// <summary>
		/// Event fired when the current selection of days changes.
		/// </summary>
		[Description("Event fired when the current selection of days changes.")]
		public event System.EventHandler SelectionChanged
		{
			add
			{
				base.Events.AddHandler(EventSelectionChanged, value);
			}
			remove
			{
				base.Events.RemoveHandler(EventSelectionChanged, value);
			}
		}

		/// <summary>
		/// Redraw the control if the system configuration has been changed.
		/// </summary>
		/// <param name="e">Event specifications.</param>
		protected override void OnSystemColorsChanged(System.EventArgs e)
		{
			base.OnSystemColorsChanged (e);
			// The visual style is applied to the format styles again before repainting.
			this.SetVisualStyleHeadersFormatStyle();
			this.Invalidate();
		}

		/// <summary>
		/// Call the delegate that notifies when changes the selection of days.
		/// </summary>
		/// <param name="e">Event specifications.</param>
		protected virtual void OnSelectionChanged(System.EventArgs e)
		{
			// The handler is fetched before the schedule work. In Schedule style
			// SynchronizeSchedule runs first, then, unless isSelecting, the schedule's dates are
			// read back into the selection and scrolled into view through SetSelectedDates;
			// subscribers are called afterwards.
			EventHandler eh = (EventHandler)(base.Events[EventSelectionChanged]);

			if (this.selectionStyle == CalendarSelectionStyle.Schedule && this.schedule != null)
			{
				this.SynchronizeSchedule();

				if (this.selectionStyle == CalendarSelectionStyle.Schedule && !isSelecting)
				{
					DateTime[] dates = new DateTime[schedule.Dates.Count];
					int i = 0;
					setSelObject = false;
					foreach (DateTime dt in schedule.Dates)
					{
						dates.SetValue(dt,i);
						i++;
					}
					
					if (dates.Length > 0)
						EnsureDateVisible(dates[0]);
					this.SetSelectedDates(dates);
				}
			}

			if (eh != null)
			{
				eh(this, e);
			}
		}
		#endregion

		private System.ComponentModel.IContainer lifetimeContainer;
		/// <summary>
		/// First to last day of the visible grid, set by SetAppearances; bolding, MonthBy and DayBy
		/// use it as their bounds.
		/// </summary>
		private DateRange dateRange;
		/// <summary>
		/// Auto-repeat timer for the scroll arrows; null when idle, see CreateTimer and
		/// StopScrollTimer.
		/// </summary>
		private System.Windows.Forms.Timer subMonthTimer;
		private MonthPicker monthSelector;
		/// <summary>
		/// Months indexed [row, column]; the code here treats its Length as the number of months
		/// shown.
		/// </summary>
		private CalendarMonth[,] months;
		private ScheduleLicenseProvider.ScheduleLicense m_License;
		private Cursor cursorUsed;
		private bool isInitialized;
		private Janus.Windows.Schedule.Schedule schedule;
		internal Font headerFont;
		private DateRange visibleRange;
		private bool isDragging;
		private bool mouseDown;
		/// <summary>
		/// Selects the Schedule-style cap in SelectionEnd: 42 days when set, 14 when cleared;
		/// cleared whenever the selection is taken from the schedule.
		/// </summary>
		private bool setSelObject;
		private Appearance headerAppearance;
		/// <summary>
		/// Day framed during an appointment drag, and the drop target in OnDragDrop.
		/// </summary>
		private CalendarDay m_mouseOverDay;
		private CalendarMonth m_mouseOverHeader;
		private CalendarMonth mouseOverMonthHeader;
		private float defaultBlend = 0f;
		private Color blendColor;
		/// <summary>
		/// Background brush created at the start of each paint and released after it.
		/// </summary>
		private Brush bBackground;
		/// <summary>
		/// Text brush for weekday names and week numbers, set for each month drawn.
		/// </summary>
		private Brush bBackgroundColor;
		/// <summary>
		/// Separator pen, created and disposed within one DrawMonth call.
		/// </summary>
		private Pen pen;
		/// <summary>
		/// Office 2003 colors built for a paint and released after it.
		/// </summary>
		private Office2003Colors office2003;
		private Font smallFont;
		private System.Globalization.CalendarWeekRule weekRule = System.Globalization.CalendarWeekRule.FirstDay;
		private bool weekNumbers = false;
		private int headerHeight;
		private int boldWidth;
		private int boldHeight;
		private int weekNumberWidth;
		/// <summary>
		/// Rectangles of the left [0] and right [1] scroll arrows, used for drawing and hit
		/// testing.
		/// </summary>
		private Rectangle[] cmrOverButtons;
		private VisualStyle visualStyle = Janus.Windows.Schedule.VisualStyle.Standard;
		private bool useMonthSelector = true;
		private bool useThemes;
		/// <summary>
		/// Backing field of UseOffice2003, the Office 2003 look decided on each paint.
		/// </summary>
		private bool setCheckOffice2003;
		private AlphaMode m_DefaultAlphaMode = AlphaMode.Opaque;
		private AlphaMode m_DefaultBackColorAlphaMode = AlphaMode.Empty;
		private AlphaMode m_DefaultForeColorAlphaMode = AlphaMode.Empty;
		private int m_DefaultAlpha = 255;
		private ScrollBarStyle headerBackgroundView;
		private BorderStyle borderStyle = Janus.Windows.Schedule.BorderStyle.SunkenLight3D;
		private bool autoSize = true;
		private bool focusOnClick = true;
		private int numCol;
		private int numRow;
		/// <summary>
		/// Template month measured by SetComponentsDimensions; its size drives SetLengths.
		/// </summary>
		private CalendarMonth monthDimensions;
		/// <summary>
		/// Seven weekday names in display order, filled by SetStyles.
		/// </summary>
		private string[] weekdayNames;
		private BoldDatesMode boldDatesMode = Janus.Windows.Schedule.BoldDatesMode.All;
		/// <summary>
		/// Dates bolded from schedule appointments, kept so they can be unbolded later; null when
		/// none are tracked.
		/// </summary>
		private DateCollection boldedDates;
		private CalendarDayOfWeek firstDayOfWeekSetting;
		private DayOfWeekAbbreviation dayOfWeekAbbreviation = Janus.Windows.Schedule.DayOfWeekAbbreviation.UseFirstLetter;
		/// <summary>
		/// Client area inset by half of controlSize on each side; the months are centred in it.
		/// </summary>
		private Rectangle controlRec;
		private Size controlSize;
		/// <summary>
		/// When true, FirstMonth moves the selection along with the view; cleared around scrolling
		/// that must keep the selection.
		/// </summary>
		private bool invalidate;
		/// <summary>
		/// First visible month; the FirstMonth setter always stores the 1st of a month.
		/// </summary>
		private DateTime firstMonth;
		/// <summary>
		/// Months to shift per scroll tick, negative for the left arrow.
		/// </summary>
		private int subMonthValue;
		private int scrollChange;
		/// <summary>
		/// Subtracted from a month picked in the selector to get the new first month.
		/// </summary>
		private int monthOffset;
		private Font boldFont;
		private DateTime[] nonRecurringBoldedDates;
		private DateTime[] annuallyBoldedDates;
		/// <summary>
		/// Anchor date of a selection in progress; MinValue means none, and the clamps then anchor
		/// at the range start.
		/// </summary>
		private DateTime selectionStart;
		/// <summary>
		/// The selected date in Single style.
		/// </summary>
		private DateTime currentDay;
		private DateTime selectionEnd;
		private ScheduleFormatStyle selectedDayFormatStyle;
		private ScheduleFormatStyle trailingDayFormatStyle;
		private ScheduleWatermarkImage m_WatermarkImage;
		private ImageDrawMode backgroundImageDrawMode;
		private HideSelection hideSelection;
		private ScheduleFormatStyle selectedInactiveFormatStyle;
		private ScheduleFormatStyle daysFormatStyle;
		private ScheduleFormatStyle alternatingMonthDaysFormatStyle;
		private ScheduleFormatStyle headersFormatStyle;
		private ScheduleFormatStyle daysHeadersFormatStyle;
		private ScheduleFormatStyle monthBackgroundStyle;
		private ScheduleFormatStyle alternatingMonthBackgroundStyle;
		private System.Drawing.Color colorTodayRect = System.Drawing.Color.DarkRed;
		private bool todayRect = true;
		private bool showTrailingDays = true;
		private System.DateTime maxDate;
		private System.DateTime minDate;
		private CalendarSelectionStyle selectionStyle;
		/// <summary>
		/// Scratch array built by ApplySelection before it is compared with the published one.
		/// </summary>
		private DateTime[] datesCache;
		private bool isSelecting;
		private bool leftButtonDown;
		/// <summary>
		/// Published selection returned by SelectedDates; replaced only when ApplySelection finds a
		/// difference.
		/// </summary>
		private DateTime[] m_DatesSelectedCache;
		/// <summary>
		/// Working set of selected dates for Free and Schedule styles, kept unsorted.
		/// </summary>
		private System.Collections.ArrayList datesSelected;
		/// <summary>
		/// The selected range in Range style.
		/// </summary>
		private DateRange selectionRange;
		/// <summary>
		/// Range most recently added by AddSelectionRange, removed when it is replaced.
		/// </summary>
		private DateRange lastSelectionRange;
		private DateRange selectionRangeToAdd;
		private bool m_DoUnselectDays;
		private int maxSelectionCount = 7;
		/// <summary>
		/// Month the scroll ticks offset from by subMonthValue.
		/// </summary>
		private DateTime subMonthBase;

		/// <summary>
		/// Callback used by the month selector to notify the chosen month.
		/// </summary>
		internal delegate void CalendarSelObject(object selObject);
	}
}
