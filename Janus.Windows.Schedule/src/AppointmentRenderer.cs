/*
 * Draws one appointment box of a schedule control and handles the mouse input that falls on it.
 * The renderer is built with an appointment, a date, a view and the owning schedule. The caller
 * sets Bounds and flags such as InHeader, HasLeftBound and ShowClock, then calls Draw. Draw
 * resolves a style from the schedule's format conditions and the appointment's own style, paints
 * border, background, clock or time text, icons and text, and finally releases its cached brushes.
 * Painting records timeRectangle, textLeft, iconLeft and textTruncated, which the mouse handlers
 * and SetPanelBounds read later. A press stores the cursor position; leaving the drag dead zone
 * starts a drag through the schedule, while a release starts a timer whose tick opens the in-place
 * text editor.
 */
using System;
using System.Globalization;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.ComponentModel;
using System.Security;
using System.Security.Permissions;

namespace Janus.Windows.Schedule
{
	// This class incapsulates the word 'appointment'. It incapsulates the rendering
	// of the appointment. The class never created by user. It internally created
	// by scheduler component.

	internal partial class AppointmentRenderer
	{
		/// <summary>
		/// Despite its name, this timer's tick opens the in-place text editor. StartToolTipTimer
		/// starts it after a release; a double-click, StopToolTip or the tick itself stops it.
		/// </summary>
		private Timer toolTipTimer;
		private Schedule schedule;
		private bool allDay;
		/// <summary>
		/// The day this renderer stands for. DrawTimeBar takes the appointment's start minute and
		/// duration on this day, and a drag begins at this date plus dayStart.
		/// </summary>
		internal DateTime date;
		private ScheduleView view;
		private ScheduleAppointment appointment;
		private string timeText;
		private StringAlignment allDayAlignment;
		/// <summary>
		/// The caller sets dayStart and dayEnd. DrawTimeBar maps the span between them onto the
		/// whole height of the time bar.
		/// </summary>
		private TimeSpan dayStart;
		private TimeSpan dayEnd;
		private ImageList imageList;
		private ToolTip toolTip;
		private Brush timeBarBrush;
		private Brush scheduleBackBrush;
		private Brush extraBrush;
		/// <summary>
		/// Drag kind chosen by OnMouseMove from where the pointer hovers; it is copied into
		/// schedule.dragType on each hover.
		/// </summary>
		private DragType dragType;

		//for imagelist
		private System.Drawing.Image RecurrenceImage
		{
			get
			{
				// Index -2 takes a fixed slot of the schedule's own Images: 3 for exceptions, 2
				// for other occurrences. An index inside the image list picks from that list. Any
				// other value, a missing list or a non-recurring appointment gives null, and no
				// icon is drawn.
				if (this.appointment.IsRecurring)
				{
					if (this.appointment.recurrenceState == RecurrenceState.Exception)
					{
						int imageIndex = this.schedule.RecurrenceExceptionImageIndex;
						if (imageIndex == -2)
							return this.schedule.Images[3];
						if (imageIndex >=0 && this.imageList != null && imageIndex < this.imageList.Images.Count)
							return this.imageList.Images[imageIndex];
					}
					else
					{
						int imageIndex = this.schedule.RecurrenceImageIndex;
						if (imageIndex == -2)
							return this.schedule.Images[2];
						if (imageIndex >=0 && this.imageList != null && imageIndex < this.imageList.Images.Count)
							return this.imageList.Images[imageIndex];
					}
				}
				return null;
			}
		}

		//for imagelist
		private System.Drawing.Image ReminderImage
		{
			get
			{
				// Same index rule as RecurrenceImage, using slot 4 of the schedule's Images for
				// -2. A disabled reminder gives null.
				if (this.appointment.Reminder.Enabled)
				{
					int imageIndex = this.schedule.ReminderImageIndex;
					if (imageIndex == -2)
						return this.schedule.Images[4];
					if (imageIndex >=0 && this.imageList != null && imageIndex < this.imageList.Images.Count)
						return this.imageList.Images[imageIndex];
				}
				return null;
			}
		}

		/// <summary>
		/// Set at the start of each Draw from the schedule's outline pen. DrawClock and DrawBorder
		/// read it, so they rely on Draw having run first.
		/// </summary>
		private Pen borderPen = null;
		/// <summary>
		/// Outer rectangle of the box in schedule coordinates. Drawing, hit tests, the tooltip
		/// anchor and the editor panel bounds all derive from it.
		/// </summary>
		public Rectangle Bounds = Rectangle.Empty;
		// Set by the Schedule as it lays the item out.
		public int Width;
		/// <summary>
		/// When empty, the day-view time bar is filled with backColor as resolved by the last
		/// DrawAppointment.
		/// </summary>
		public Color LeftMarginColor = Color.Empty;
		public bool MouseDownHoverActive;
		public bool Visible = true;
		// Set by the print document: the printed day column the box stands in and whether it goes
		// on from an earlier one.
		public int DayIndex;
		public bool IsContinued;		
		internal int appointmentHeight = 0;
		private ScheduleAppointmentOwner owner = null;
		private int rowsPerHour = 0;		
		internal int rowHeight = 0;
		/// <summary>
		/// Normal draws the border and insets the time bar; Focus applies the selected style.
		/// StartToolTipTimer only runs in the Normal state.
		/// </summary>
		private AppointmentState state = AppointmentState.Normal;
		public Font TextFont = null;
		private AllowAppointmentDrag allowDrag = AllowAppointmentDrag.None;
		private bool allowEdit = true;
		/// <summary>
		/// Set by a double-click so that the mouse-up following it does not start the edit timer
		/// again; OnMouseUp clears it.
		/// </summary>
		private bool editRequested = false;
		private Rectangle extraRectangle = Rectangle.Empty;
		private Rectangle timeBarRectangle = Rectangle.Empty; // rectangle of the time bar
		private Rectangle timeHintRectangle = Rectangle.Empty;
		private bool hasLeftBound = true;
		private bool isSelected = false;
		private bool captured = false;
		private bool hasRightBound = true;		
		private Brush selectedBrush = null;
		internal Color backColor = Color.Empty;
		internal Color foreColor = Color.Empty;
		private Brush textBrush = null;
		public  bool InHeader = false; // TRUE if the appointment is displayed in the all-day heading
		public bool ShowClock = true;
		/// <summary>
		/// Area taken by the clock hint or the start-time text in the last paint, or empty when
		/// nothing was drawn there. OnMouseMove treats a hover inside it as a move handle.
		/// </summary>
		private Rectangle timeRectangle = Rectangle.Empty;
		internal int layoutOffset = 0;		
		private string fullText = string.Empty;
		/// <summary>
		/// Set on every paint. A hover with no button shows the tooltip only while this is true; a
		/// non-empty description always counts as truncated.
		/// </summary>
		private bool textTruncated = false;
		/// <summary>
		/// Outputs of DrawIcons: iconLeft is the next free icon x, textLeft is where text may
		/// start, textWidth is the text width under far alignment, and iconWidth is the image
		/// list's width or 16.
		/// </summary>
		internal int iconLeft = 0;
		internal int textLeft = 0;
		internal int textWidth = 0;
		internal int iconWidth = 0;
		internal bool showResourceBar = true;
		internal bool showResourceTitle = true;
		private int toolTipDelay = 0;
		private ToolTipWindow balloon = null;
		/// <summary>
		/// Screen position of the pending press, or Point.Empty when no press is pending.
		/// </summary>
		private Point mouseDownPosition = Point.Empty;
		internal bool mouseDown = false;
		public bool Marked = false;
		/// <summary>
		/// True when the last hover was away from a move handle; the edit timer may only start in
		/// that case.
		/// </summary>
		private bool clickedInBody = false;
			
		// constructor
		internal AppointmentRenderer(ScheduleAppointment appointment, int rowHeight, int interval, bool allDay, ScheduleView view, DateTime date, Schedule schedule)
		{
			// interval is minutes per row: 15 gives 4 rows per hour and 60 gives 1. Integer
			// division makes 45 give 1 and anything above 60 give 0, while 0 throws
			// DivideByZeroException.
			this.rowsPerHour = 60 / interval;
			this.appointment = appointment;
			this.rowHeight = rowHeight;
			this.allDay = allDay;
			this.view = view;
			this.date = date;
			this.schedule = schedule;
			// The list reference is read once here, so a later replacement of the schedule's
			// ImageList is not seen by this renderer.
			this.imageList = schedule.ImageList;
			this.allowEdit = schedule.AllowEdit;
			this.allowDrag = schedule.AllowAppointmentDrag;
			this.InitToolTipTimer();
		}

			
		private void DrawClockHand(Graphics graph, Pen pen, PointF point, int angle, float r1, float r2)
		{
			float x,y;
			// Point at radius r2 along angle degrees. Angle 0 points right and angles grow
			// clockwise because GDI+ y grows downward. Ticks pass r1 = r - 1 and r2 = r; hands
			// pass r1 = 0 so they start at the centre.
			x = point.X + (float)r2 * (float)Math.Cos(angle * Math.PI / 180);
			y = point.Y + (float)r2 * (float)Math.Sin(angle * Math.PI / 180);
			PointF pt1 = new PointF(x,y);
			x = point.X + (float)r1 * (float)Math.Cos(angle * Math.PI / 180);
			y = point.Y + (float)r1 * (float)Math.Sin(angle * Math.PI / 180);
			PointF pt2 = new PointF(x,y);
			graph.DrawLine(pen, pt1, pt2);
		}

		// draw clock as time hint
		private void DrawClock(Graphics graph, bool end, Rectangle bounds)
		{
			// Draws a 14-pixel clock vertically centred in bounds: the start time at the left
			// edge, the end time at the right edge. Times of 12:00 or later fill the face with the
			// border colour and draw ticks and hands with a light system pen.
			float x = (float)bounds.Left;
			Pen pen = this.borderPen;
			Brush brush = null;
			float imageSize = 14f;
			// The integer cast drops half pixels: a height of 21 gives (int)7 / 2 = 3, so the face
			// sits 3 pixels below the top.
			float y = (float)bounds.Top + (float)((int)(bounds.Height - imageSize) / 2);
			float hour;			
			int minutes;
			bool dayTime = false;
			
			if (end)
			{
				x = (float)bounds.Right - imageSize - 1;
				hour = (float)appointment.EndTime.TimeOfDay.TotalHours;
				minutes = appointment.EndTime.TimeOfDay.Minutes;
				if(appointment.EndTime.TimeOfDay.TotalHours >= 12)
				{			
					pen = SystemPens.ControlLightLight;
					brush = new SolidBrush(this.borderPen.Color);
					dayTime = true;
				}
			}
			else
			{
				hour = appointment.StartTime.TimeOfDay.Hours;
				minutes = appointment.StartTime.TimeOfDay.Minutes;
				if(appointment.StartTime.TimeOfDay.TotalHours >= 12)
				{
					pen = SystemPens.ControlLightLight;
					brush = new SolidBrush(this.borderPen.Color);
					dayTime = true;
				}
			}

			// Hours are folded into 0 to 12. Both values are then shifted by 3 hours and 15
			// minutes because angle 0 points to three o'clock.
			if (hour > 12)
			{
				hour = hour - 12;
			}
			// For 10:05, hour becomes 7 and the hour hand is drawn at 210 degrees, which points to
			// ten. Minutes become -10 and wrap to 360 - 60 = 300 degrees, which points to one.
			hour -= 3;
			minutes -= 15;

			RectangleF rec = new RectangleF(x,y,imageSize,imageSize);
			float r = rec.Width / 2;
			PointF pt = new PointF((float)(rec.Left + rec.Width / 2),(float)(rec.Top + rec.Height / 2));
			int i;
			// The normal style draws an outlined circle, fills it for afternoon times, and adds 13
			// tick marks every 30 degrees; 0 and 360 land on the same spot.
			if (this.schedule.ClockStyle == ClockStyle.Normal)
			{
				graph.DrawEllipse(borderPen, rec);

				if(brush != null)
					graph.FillEllipse(brush,rec);
			
				//draw big ticks
				for (i = 0; i<=360;i+=30)
				{
					this.DrawClockHand(graph, pen, pt, i, r - 1, r);
				}
				
			}
			else
			{
				// Other styles draw a bitmap face from the schedule's Images (slot 1 for
				// afternoon, slot 0 otherwise), then a resource bitmap with magenta made
				// transparent, and they use a dark system pen for the hands.
				pen = SystemPens.ControlDarkDark;
				Image img = null;
				if (dayTime)
					img = this.schedule.Images[1];
				else 
					img = this.schedule.Images[0];
				graph.DrawImageUnscaled(img,(int)rec.X,(int)rec.Y) ;
				
				Bitmap b = null;
				if(dayTime)	
				{
					b = ScheduleResources.Bitmap(typeof(Schedule),"AmPm.ico");
				}				
				else
				{
					b = ScheduleResources.Bitmap(typeof(Schedule),"95ico156.ico");
				}
				
				b.MakeTransparent(Color.Magenta);
				graph.DrawImageUnscaled((Image)b,(int)rec.X,(int)rec.Y) ;
			}

			//draw small ticks
			if (hour < 0)
			{
				// Negative shifted values wrap by adding a full turn, so every angle passed on
				// stays between 0 and 360.
				y = 360 + hour * 30 ;
			}
			else
			{
				y = hour * 30 ;
			}
			if (minutes < 0)
			{
				i = 360 + minutes * 6 ;
			}
			else
			{
				i = minutes * 6 ;
			}
			
			// The hour hand reaches half the radius minus one and the minute hand reaches the
			// radius minus two, both starting from the centre.
			this.DrawClockHand(graph, pen, pt, (int)y, 0, r/2-1);
			this.DrawClockHand(graph, pen, pt, i, 0, r-2);

			// Only afternoon times created a brush above, so only they dispose it.
			if(dayTime)
			{
				brush.Dispose();
				brush = null;
			}		

		}

		public bool AllDay
		{
			get
			{
				return this.allDay;
			}
			set
			{
				if (this.allDay != value)
				{
					this.allDay = value;
				}
			}
		}

		public ScheduleAppointmentOwner Owner
		{
			get
			{
				return this.owner;
			}
			set
			{
				this.owner = value;
			}
		}
		
		public int RowsPerHour
		{
			get
			{
				return this.rowsPerHour;
			}
			set
			{
				if (this.rowsPerHour != value)
				{
					this.rowsPerHour = value;
				}
			}
		}
		
		public void StopToolTip()
		{
			//Stop reacting to toolTipTimer of Scheduler.
			this.toolTipTimer.Stop();
			// Stopping the timer first keeps a pending tick from opening the editor after the
			// tooltip is gone.
			this.DisposeToolTip();
		}

		// Checks the distance between (x,y) and lastPosition. Returns true if distance > SystemInformation.DragSize.
		internal bool IsOutsideDragArea(int x, int y)
		{
			// The dead zone is a rectangle twice the system drag size, centred on the press point;
			// Contains excludes its right and bottom edges. With a 4×4 drag size and a press at
			// (100,100), x and y from 96 to 103 stay inside, while (104,100) is outside.
			Size dragSize = SystemInformation.DragSize;
			Rectangle rectangleDragSize = new Rectangle(this.mouseDownPosition.X - dragSize.Width, this.mouseDownPosition.Y - dragSize.Height , dragSize.Width * 2, dragSize.Height * 2);
			if (!rectangleDragSize.Contains(x,y))
			{
				return true;
			}
			return false;
		}

		internal AppointmentState State
		{
			get
			{
				return this.state;
			}
			set
			{
				this.state = value;
			}
		}

		//Init. toolTipTimer
		private void InitToolTipTimer()
		{
			this.toolTipTimer = new Timer();
			// The tick stops the timer before acting, so each start yields at most one editor
			// opening, 506 ms after the qualifying mouse-up.
			this.toolTipTimer.Interval = 506;
			this.toolTipTimer.Tick += new EventHandler(this.OnToolTipTimerTick);
		}
		
		// DAY|WORK|WEEK|MONTH|TIMELINE
		public ScheduleView View
		{
			get
			{
				return this.view;
			}
			set
			{
				if (this.view != value)
				{
					this.view = value;
				}
			}
		}
		
		// Sets the drag effect while an appointment is dragged.
		public void OnDragOver(DragEventArgs e)
		{
			// Acts only inside the BeginDragAppointment call made by OnMouseMove, while
			// schedule.dragStarted is true, and only for moves. Ctrl held with copying enabled
			// gives Copy; resizes leave e.Effect unchanged.
			if(this.schedule.dragStarted){
				if(this.schedule.dragType == DragType.Move){
					if(this.schedule.copyAppointmentWhileDragging && Control.ModifierKeys == Keys.Control){						
						//Copy
						e.Effect = DragDropEffects.Copy;
					}else{
						e.Effect = DragDropEffects.Move;
					}
				}
			}
		}
		
		// Marker determines if appointment can or not be dragged by user.
		public AllowAppointmentDrag AllowDrag
		{
			get
			{
				return this.allowDrag;
			}
			set
			{
				this.allowDrag = value;
			}
		}

		/**
		 * Gets or sets a value indicating whether the user can modify appointment's data.
		 * TRUE if the appointment can be modified; otherwise, FALSE.
		**/
		public bool AllowEdit
		{
			get
			{
				return this.allowEdit;
			}
			set
			{
				this.allowEdit = value;
			}
		}

		public void OnMouseUp(MouseEventArgs e)
		{
			// Only a release after this renderer's own press counts. Clearing mouseDownPosition
			// means no drag can start until the next press.
			if (mouseDown)
			{
				this.mouseDownPosition = Point.Empty;				
				// A double-click between press and release has already opened the editor, so the
				// timer is skipped once and the flag is reset.
				if (!this.editRequested)
				{
					this.StartToolTipTimer();
				}
				else
				{
					this.editRequested = false;
				}
				this.mouseDown = false;
			}
		}

		// Clears the schedule's last clicked appointment if it is this one.
		internal void ClearLastClicked()
		{
			// Commits the open editor only when it holds this appointment. OnMouseMove calls this
			// just before starting a drag.
			if (this.schedule.GetAppointmentEditor() != null && this.schedule.GetAppointmentEditor().solteza_Appointment.Equals(this.appointment))
				this.schedule.CommitAppointmentEditor();
		}

		// Starts toolTipTimer if the appointment may be edited.
		internal void StartToolTipTimer()
		{
			// Checks run in order: editing allowed, Normal state, then the conditions in
			// CanStartToolTipTimer.
			if(this.allowEdit){
				if(this.state == AppointmentState.Normal){
					if(this.CanStartToolTipTimer()){
						this.toolTipTimer.Start();
					}
				}
			}
		}

		private bool CanStartToolTipTimer()
		{
			// True only when no editor is open or the open one already holds this appointment, the
			// timer is idle, the last hover was in the body, and at most one appointment is
			// selected. A click within a multi-selection therefore never opens the editor.
			if (this.schedule.GetAppointmentEditor() == null || this.schedule.GetAppointmentEditor().solteza_Appointment.Equals(this.appointment)){
				if (!this.toolTipTimer.Enabled && this.clickedInBody){
					if (this.schedule.SelectedAppointments == null || this.schedule.SelectedAppointments.Count <= 1){
						return true;
					}
				}
			}
			return false;
		}

		// Appointment object
		public ScheduleAppointment Appointment
		{
			get
			{
				return this.appointment;
			}
			set
			{
				if (this.appointment != value)
				{
					this.appointment = value;
				}
			}
		}

		// the time displayd in appointment rectangle if appointment displayed in the row (in day,week or work views)
		internal string TimeText
		{
			get
			{
				return this.timeText;
			}
			set
			{
				if (this.timeText != value)
				{
					this.timeText = value;
				}
			}
		}
		
		// Marker determines if the appointment's left bound present
		public bool HasLeftBound
		{
			get
			{
				return this.hasLeftBound;
			}
			set
			{
				if(this.hasLeftBound != value){
					this.hasLeftBound = value;
				}
			}
		}
		
		public bool IsSelected
		{
			get
			{
				return this.isSelected;
			}
			set
			{
				this.isSelected = value;
			}
		}
		
		public bool Captured
		{
			get
			{
				return this.captured;
			}
			set
			{
				this.captured = value;
			}
		}
		
		// Marker deterimines if the appointment's right bound present
		public bool HasRightBound
		{
			get
			{
				return this.hasRightBound;
			}
			set
			{
				if (this.hasRightBound != value)
				{
					this.hasRightBound = value;
				}
			}
		}

		// Marker determins if allDayAppointment shall be dispalyed to the right, center or left in table;
		public StringAlignment AllDayAlignment
		{
			get
			{
				return this.allDayAlignment;
			}
			set
			{
				if (this.allDayAlignment != value)
				{
					this.allDayAlignment = value;
				}
			}
		}

		public Brush GetSelectedBrush()
		{
			// Built once from the schedule's selected style for the current Bounds and cached
			// until DisposeBrushes runs. It can be null when the style yields no brush.
			if (this.selectedBrush == null)
			{
				this.selectedBrush = this.schedule.SelectedFormatStyle.GetBackgroundBrush(this.Bounds);
			}
			//Can be null.
			return this.selectedBrush;
		}

		public Brush GetBackgroundBrush(ScheduleFormatStyle fStyle, Rectangle bounds)
		{
			return fStyle.GetBackgroundBrush(bounds);
		}

		/// <summary>
		/// Paints in this order: resolve the style, draw the border, fill the background, draw the
		/// clock or time text, draw the icons, draw the text, then draw the border again over the
		/// fill. It also leaves foreColor, backColor, timeRectangle, textLeft and textTruncated for
		/// later calls.
		/// </summary>
		private void DrawAppointment(Graphics graph)
		{
			Rectangle rectangle = this.Bounds;			
			StringFormat format = new StringFormat();
			format.FormatFlags |= StringFormatFlags.LineLimit;
			format.Alignment = StringAlignment.Center;
			format.LineAlignment = StringAlignment.Center;
			
			// A copy of the schedule's appointment style, used as the base that every non-merging
			// condition starts from again.
			ScheduleFormatStyle fStyle = new ScheduleFormatStyle(this.schedule.AppointmentsFormatStyle);
			
			ScheduleFormatStyle fStyle1 = fStyle;
			int iIndex1 = this.appointment.ImageIndex1;
			int iIndex2 = this.appointment.ImageIndex2;
			int iIndex3 = this.appointment.ImageIndex3;
			int iIndex4 = this.appointment.ImageIndex4;

			ScheduleFormatStyle fStyle2 = new ScheduleFormatStyle(fStyle1);
			// Conditions apply in list order. A merging condition intersects onto what earlier
			// matches built and overrides only the icon indexes it sets. A non-merging one
			// restarts from the base style and resets unset indexes to the appointment's own. If A
			// merges with ImageIndex1 5 and B does not merge and leaves ImageIndex1 at -1, the
			// result is base intersected with B only, and iIndex1 returns to the appointment's
			// value.
			foreach (ScheduleFormatCondition condition in this.schedule.FormatConditions)
			{
				if (condition.Enabled && condition.Evaluate(this.appointment))
				{
					if (condition.AllowMerge)
					{
						fStyle2 = fStyle2.Intersect(condition.FormatStyle);
						if(condition.ImageIndex1 != -1){
							iIndex1 = condition.ImageIndex1;
						}
						if(condition.ImageIndex2 != -1){
							iIndex2 = condition.ImageIndex2;
						}
						if(condition.ImageIndex3 != -1){
							iIndex3 = condition.ImageIndex3;
						}
						if(condition.ImageIndex4 != -1){
							iIndex4 = condition.ImageIndex4;
						}
					}
					else
					{
						fStyle2 = fStyle1.Intersect(condition.FormatStyle);
						if (condition.ImageIndex1 != -1)
						{
							iIndex1 = condition.ImageIndex1;
						}
						else
						{
							iIndex1 = this.appointment.ImageIndex1;
						}
						if (condition.ImageIndex2 != -1)
						{
							iIndex2 = condition.ImageIndex2;
						}
						else
						{
							iIndex2 = this.appointment.ImageIndex2;
						}
						if (condition.ImageIndex3 != -1)
						{
							iIndex3 = condition.ImageIndex3;
						}
						else
						{
							iIndex3 = this.appointment.ImageIndex3;
						}
						if (condition.ImageIndex4 != -1)
						{
							iIndex4 = condition.ImageIndex4;
						}
						else
						{
							iIndex4 = this.appointment.ImageIndex4;
						}
					}
				}
			}
			fStyle1 = fStyle2;
			// The appointment's own non-empty style is applied last, so it wins over every
			// condition.
			if (!this.appointment.FormatStyle.IsEmpty)
			{
				fStyle1 = fStyle1.Intersect(this.appointment.FormatStyle);
			}
			this.foreColor = fStyle1.ForeColor;
			this.backColor = fStyle1.BackColor;
			// DrawBorder returns Bounds shrunk inside the drawn lines, so the fill that follows
			// does not paint over them.
			if (this.InHeader || this.state == AppointmentState.Normal)
			{
				rectangle = this.DrawBorder(graph);
			}

			Region region2 = null;
			// The focus style is applied after the appointment style; the inactive selected style
			// is used when the schedule does not hold keyboard focus.
			if (this.state == AppointmentState.Focus)
			{
				if (this.schedule.ContainsFocus)
				{
					fStyle1 = fStyle1.Intersect(this.schedule.SelectedFormatStyle);
				}
				else
				{
					fStyle1 = fStyle1.Intersect(this.schedule.SelectedInactiveFormatStyle);
				}
			}

			Brush brush = this.GetBackgroundBrush(fStyle1, rectangle);
			if (brush != null)
			{
				graph.FillRectangle(brush, rectangle);
			}
			// When ShowClock is off outside the header, the time is written as text and the text
			// area starts after it. timeRectangle then covers the part of Bounds to the left of
			// the remaining area.
			if (!this.ShowClock && !this.InHeader)
			{
				rectangle = this.DrawStartTime(graph, rectangle, fStyle1);
				this.timeRectangle = this.Bounds;
				this.timeRectangle.Width = rectangle.Left - this.Bounds.Left;
				format.Alignment = StringAlignment.Near;
			}
			else
			{
				if (this.schedule.ClockStyle != ClockStyle.None)
				{
					this.timeRectangle = Rectangle.Empty;
					// In the header, a start clock is drawn only when the box has a left bound and
					// an end clock only when it has a right bound. Each clock takes 15 pixels of
					// width.
					if (this.InHeader)
					{
						if (this.hasLeftBound)
						{
							this.DrawClock(graph, false, rectangle);
							rectangle.X += 15;
							rectangle.Width -= 15;
						}
						if (this.hasRightBound)
						{
							this.DrawClock(graph, true, rectangle);
							rectangle.Width -= 15;
						}
					}
					else
					{
						// Timed rows get a clock hint at the left and the text starts 2 pixels
						// after it. An empty result means the box was too narrow, and the text
						// keeps its full width.
						this.timeRectangle = this.DrawTimeHint(graph, this.Bounds);
						if (this.timeRectangle != Rectangle.Empty)
						{
							int right = rectangle.Right;
							rectangle.X = this.timeRectangle.Right + 2;
							rectangle.Width = right - rectangle.X;
						}
						format.Alignment = StringAlignment.Near;
					}
				}
			}
			// The current clip is kept so it can be restored after the icons and text are drawn
			// inside a narrower region.
			Region region = graph.Clip;
			if (this.HasIcons(iIndex1, iIndex2, iIndex3, iIndex4))
			{
				// DrawIcons leaves textLeft at the first free x. The text rectangle is then
				// narrowed to start there, and under far alignment its width is taken from
				// textWidth.
				this.textLeft = rectangle.Left;
				int left = rectangle.Left;
				region2 = new Region(rectangle);
				graph.Clip = region2;
				this.DrawIcons(graph, rectangle.Width, rectangle.Left, rectangle.Top, rectangle.Height, this.appointment, iIndex1, iIndex2, iIndex3, iIndex4, true);
				rectangle.X = this.textLeft;
				rectangle.Width -= rectangle.X - left;
				if (this.schedule.AllDayEventsAlignment == StringAlignment.Far)
				{
					rectangle.Width = this.textWidth;
				}
				format.Alignment = StringAlignment.Near;
			}

			// The appointment's prefix wins over the schedule's. When both are empty, only the
			// text remains. The tooltip header is built by the same rule.
			String prefix = "";
			if(this.Appointment.Prefix != ""){
				prefix = this.Appointment.Prefix + " " + this.Appointment.Text;
			}else{
				if(this.schedule.AppointmentsPrefix != ""){
					prefix = this.schedule.AppointmentsPrefix + " " + this.Appointment.Text;
				}else{
					prefix = this.Appointment.Text;
				}
			}

			// A description is never drawn here, so its presence alone marks the text as truncated
			// and lets a hover show the tooltip.
			if (this.appointment.Description != "")
			{
				this.textTruncated = true;
			}
			else
			{
				// Width 0 measures without a layout limit, so prefixWidth is the full single-line
				// width. Reaching the rectangle width counts as truncated.
				int prefixWidth = graph.MeasureString(prefix, fStyle1.GetFont(this.TextFont), 0, format).ToSize().Width;
				if (prefixWidth >= rectangle.Width)
				{
					this.textTruncated = true;
				}
				else
				{
					this.textTruncated = false;
				}
			}

			if (prefix.Length > 0 && rectangle.Width > 0)
			{
				format.LineAlignment = StringAlignment.Center;
				format.FormatFlags |= StringFormatFlags.NoWrap;
				format.Trimming = StringTrimming.EllipsisCharacter;//-->String is truncated and an trailing ellipsis is added.
				format.Alignment = StringAlignment.Near;
				Brush brush1 = this.GetForeBrush(fStyle1);
				
				//Alligns the allday-appointments' text.
				if (this.appointment.Duration.TotalDays >= 1)
				{
					format.Alignment = this.schedule.AllDayEventsAlignment;
				}
				if (brush1 != null)
				{
					graph.DrawString(prefix, fStyle1.GetFont(this.TextFont), brush1, rectangle, format);
				}
			}
			format.Dispose();
			format = null;
			// region2 exists only when icons were drawn, so the clip is restored only in that
			// case.
			if (region2 != null)
			{
				region2.Dispose();
				region2 = null;
				graph.Clip = region;
			}
			fStyle1.DisposeResources();
			// The border is drawn again so the background and text never cover its lines.
			if (this.InHeader || this.state == AppointmentState.Normal)
			{
				rectangle = this.DrawBorder(graph);
			}
			fStyle.DisposeResources();
		}

		internal void DrawTimeBar(Graphics graph, Rectangle rectangle, Color color, bool fillBackground, Pen borderPen)
		{
			// Draws a 6-pixel bar at the left of rectangle; its height stands for dayStart to
			// dayEnd, and a filled segment marks this appointment's part of the date. In the
			// Normal state the bar is inset 5 pixels at top and bottom. Any exception is caught,
			// leaving the bar partly drawn.
			RectangleF empty = Rectangle.Empty;
			try
			{
				this.timeBarRectangle = rectangle;
				this.timeBarRectangle.Width = 6;
				if (this.state == AppointmentState.Normal)
				{
					this.timeBarRectangle.Y += 5;
					this.timeBarRectangle.Height -= 10;
				}
				int startMinute = (int) this.appointment.GetStartTimeOfDay(this.date).TotalMinutes;
				int durationMinutes = (int) this.appointment.GetDurationOnDay(this.date).TotalMinutes;
				graph.FillRectangle(this.GetScheduleBackBrush(), this.timeBarRectangle);
				// For a day of 8:00 to 18:00 (600 minutes) and a 300-pixel bar, the scale is 0.5
				// pixels per minute. A 60-minute appointment at 9:00 fills from top + 30 to top +
				// 60.
				int dayMinutes = (int) (this.dayEnd.TotalMinutes - this.dayStart.TotalMinutes);
				int minutesFromDayStart = (int) (startMinute - this.dayStart.TotalMinutes);
				float pixelsPerMinute = ((float) this.timeBarRectangle.Height) / ((float) dayMinutes);
				float segmentTop = (minutesFromDayStart * pixelsPerMinute) + this.timeBarRectangle.Top;
				float segmentHeight = pixelsPerMinute * durationMinutes;
				// A segment running past the bar's bottom is cut off at the bottom.
				if ((segmentHeight + segmentTop) > this.timeBarRectangle.Bottom)
				{
					segmentHeight = this.timeBarRectangle.Bottom - segmentTop;
				}
				empty = new RectangleF((float) this.timeBarRectangle.Left, segmentTop, (float) this.timeBarRectangle.Width, segmentHeight);
				if (fillBackground)
				{
					Brush brush = this.GetTimeBarBrush(color);
					if (brush != null)
					{
						graph.FillRectangle(brush, empty);
					}
				}
				// With a resource title the outline follows the inset bar; otherwise it keeps the
				// bar's top but spans the full rectangle height.
				if (this.showResourceTitle)
				{
					graph.DrawRectangle(borderPen, this.timeBarRectangle.Left, this.timeBarRectangle.Top, this.timeBarRectangle.Width - 1, this.timeBarRectangle.Height - 1);
				}
				else
				{
					graph.DrawRectangle(borderPen, this.timeBarRectangle.Left, this.timeBarRectangle.Top, this.timeBarRectangle.Width - 1, rectangle.Height - 1);
				}
			}
			catch
			{
			}
		}

		// Start of day appointmment time
		public TimeSpan DayStart
		{
			get
			{
				return this.dayStart;
			}
			set
			{
				this.dayStart = value;
			}
		}

		// End of day appointmment time
		public TimeSpan DayEnd
		{
			get
			{
				return this.dayEnd;
			}
			set
			{
				this.dayEnd = value;
			}
		}

		// TRUE if Icons are present; image imagelist or image at owner - other wise FALSE.
		internal bool HasIcons(int iIndex1, int iIndex2, int iIndex3, int iIndex4)
		{
			// When the schedule flag editing is set, the appointment clicked last shows no icons.
			if(this.schedule.editing)
			{
				// Only the appointment held by the open editor is hidden from icon drawing, and
				// only while the schedule's editing flag is set.
				if(this.schedule.GetAppointmentEditor() != null)
				{
					if(this.schedule.GetAppointmentEditor().solteza_Appointment.Equals(this.appointment))
					{
						return false;
					}
				}
			}
			
			// When a list exists, any index other than -1 counts, with no range check here;
			// DrawIcons skips indexes outside the list. The reminder and recurrence images count
			// whether or not a list exists.
			if (this.imageList != null) //-->can be null.
			{
				if(iIndex1 != -1)
				{
					return true;
				}
				if(iIndex2 != -1)
				{
					return true;
				}
				if(iIndex3 != -1)
				{
					return true;
				}
				if(iIndex4 != -1)
				{
					return true;
				}
			}
			if(this.ReminderImage != null)
			{
				return true;
			}
			if(this.RecurrenceImage != null)
			{
				return true;
			}
			
			return false;
		}

		private bool ShouldShowTimeHint()
		{
			if (this.schedule.ShowTimeHintOnAppointments == TimeHintOnAppointments.Never)
			{
				return false;
			}
			if (this.schedule.ShowTimeHintOnAppointments == TimeHintOnAppointments.Always)
			{
				return true;
			}
			if (this.dayStart != this.appointment.StartTime.TimeOfDay)
			{
				return true;
			}
			TimeSpan span = this.schedule.DayStartTime;
			span = span.Add(new System.TimeSpan(0, ((ScrollableBase)this.schedule).verticalScroll.LargeChange * this.schedule.MinuteInterval, 0));
			if (this.dayEnd > span)
			{
				return true;
			}
			return false;
		}

		// Draw a string with the first row of text
		internal void DrawText(Graphics graph, string text, Rectangle bounds, Font font, Brush brush, bool timeInHeader)
		{
			// Returns without drawing when the area is empty or there is no brush.
			if ((bounds.Width <= 0 || bounds.Height <= 0) || (brush == null))
			{
				return;
			}
			StringFormat stringFormatFirstLine = new StringFormat();
			stringFormatFirstLine.LineAlignment = StringAlignment.Near;
			stringFormatFirstLine.Alignment = StringAlignment.Near;
			stringFormatFirstLine.FormatFlags |= StringFormatFlags.FitBlackBox;
			stringFormatFirstLine.FormatFlags |= StringFormatFlags.LineLimit;
			stringFormatFirstLine.FormatFlags |= StringFormatFlags.MeasureTrailingSpaces;
			string str = text;
			int top;
			// timeInHeader puts the start and end times before the text. If the time range alone
			// is wider than bounds, it is drawn unwrapped on a first row of rowHeight and the text
			// moves to the rows below; otherwise time and text share the same line.
			if (timeInHeader)
			{
				if (this.schedule.TimeFormat == TimeFormat.TwelveHours)
				{
					str = this.appointment.StartTime.ToShortTimeString() + " - " + this.appointment.EndTime.ToShortTimeString();
				}
				else
				{
					str = this.appointment.StartTime.ToString("HH:mm") + " - " + this.appointment.EndTime.ToString("HH:mm");
				}
				str = str.Trim();
				if (graph.MeasureString(str, font, 0, stringFormatFirstLine).Width > bounds.Width)
				{
					stringFormatFirstLine.FormatFlags |= StringFormatFlags.NoWrap;
					top = bounds.Height;
					bounds.Height = this.rowHeight;
					graph.DrawString(str, font, brush, bounds, stringFormatFirstLine);
					bounds.Y += this.rowHeight;
					bounds.Height = top - this.rowHeight;
					// NoWrap was set just above, so this XOR clears it again before the text is
					// drawn.
					if ((stringFormatFirstLine.FormatFlags & StringFormatFlags.NoWrap) == StringFormatFlags.NoWrap)
					{
						stringFormatFirstLine.FormatFlags = stringFormatFirstLine.FormatFlags ^ StringFormatFlags.NoWrap;
					}
					str = text;
				}
				else
				{
					str = str + " " + text;
				}
			}
			//-->Do not ADD " " before the description.
			if(this.appointment.Description != ""){
				str = str + "\n" + this.appointment.Description;
			}else{
				stringFormatFirstLine.Trimming = StringTrimming.EllipsisCharacter;
			}
			// The last string drawn is kept as the full text.
			this.fullText = str;
			graph.DrawString(str, font, brush, bounds, stringFormatFirstLine);
			if (this.appointment.Description != "")
			{
				this.textTruncated = true;
			}
			else
			{
				// Measured against the bounds width plus one. Reaching the bounds width or
				// exceeding its height counts as truncated.
				Size size = graph.MeasureString(str, font, bounds.Width + 1, stringFormatFirstLine).ToSize();
				if ((size.Width >= bounds.Width) || (size.Height > bounds.Height))
				{
					this.textTruncated = true;
				}
				else
				{
					this.textTruncated = false;
				}
			}
			stringFormatFirstLine.Dispose();
			stringFormatFirstLine = null;
		}

		// Draw icons of appointment
		internal void DrawIcons(Graphics graph, int maxWidth, int left, int top, int height, ScheduleAppointment appointStruct, int iIndex1, int iIndex2, int iIndex3, int iIndex4, bool alighnRight)
		{
			// Lays icons out from left and top in the order reminder, recurrence, then indexes 1
			// to 4, and leaves iconLeft, textLeft and textWidth for the caller. Without an image
			// list only the reminder and recurrence images can appear, with 16 pixels assumed per
			// icon. Exceptions are caught and drawing stops where they occurred.
			try
			{
				int imgHeight = 0;
				if(this.imageList != null){
					imgHeight = this.imageList.ImageSize.Height;
					this.iconWidth = this.imageList.ImageSize.Width;
				}else{
					iIndex1 = -1;
					iIndex2 = -1;
					iIndex3 = -1;
					iIndex4 = -1;
					//Default imgHeight
					imgHeight = 16;
					this.iconWidth = 16;
				}
				int iY = top;
				int iY2 = iY;
				int iconsInColumn = 1;
				this.iconLeft = left + 3;
				int iAllIconsInRow = 0;
				// The day view stacks icons downward in columns of rowCount, stepping imgHeight +
				// 3. When a column is full, the next one starts at the top, iconWidth + 3 to the
				// right. With height 40 and 16-pixel icons, rowCount is 2, so the third icon opens
				// a second column at left + 22.
				if (this.view == ScheduleView.Day)
				{
					int rowCount = height / (imgHeight + 3);
					this.iconLeft = left + 3;
					//Draw ReminderIcon
					Image img = this.ReminderImage;
					if (img != null)
					{
						graph.DrawImageUnscaled(img, this.iconLeft, iY2);
						iAllIconsInRow++;
						if (rowCount > iconsInColumn)
						{
							iY2 += imgHeight + 3;
							iconsInColumn++;
						}
						else
						{
							iY2 = iY;
							this.iconLeft += this.iconWidth + 3;
							iconsInColumn = 1;
							iAllIconsInRow = 0;
						}
					}
					
					//Draw recurranceIcon
					img = this.RecurrenceImage;
					if(img != null)
					{
						graph.DrawImageUnscaled(img, this.iconLeft, iY2);
						iAllIconsInRow++;
						if (rowCount > iconsInColumn)
						{
							iY2 += imgHeight + 3;
							iconsInColumn++;
						}
						else
						{
							iY2 = iY;
							this.iconLeft += this.iconWidth + 3;
							iconsInColumn = 1;
							iAllIconsInRow = 0;
						}
					}

					if ((iIndex1 >= 0) && (iIndex1 < this.imageList.Images.Count))
					{
						// alighnRight draws through ImageList.Draw; otherwise the list's image is
						// drawn unscaled at the same spot.
						if(alighnRight){
							this.imageList.Draw(graph, this.iconLeft, iY2, iIndex1);
						}else{
							graph.DrawImageUnscaled(this.imageList.Images[iIndex1], this.iconLeft, iY2);
						}
						iAllIconsInRow++;
						if (rowCount > iconsInColumn)
						{
							iY2 += imgHeight + 3;
							iconsInColumn++;
						}
						else
						{
							iY2 = iY;
							this.iconLeft += this.iconWidth + 3;
							iconsInColumn = 1;
							iAllIconsInRow = 0;
						}
					}
					
					if ((iIndex2 >= 0) && (iIndex2 < this.imageList.Images.Count))
					{
						if(alighnRight){
							this.imageList.Draw(graph, this.iconLeft, iY2, iIndex2);
						}else{
							graph.DrawImageUnscaled(this.imageList.Images[iIndex2], this.iconLeft, iY2);
						}
						iAllIconsInRow++;
						if (rowCount > iconsInColumn)
						{
							iY2 += imgHeight + 3;
							iconsInColumn++;
						}
						else
						{
							iY2 = iY;
							this.iconLeft += this.iconWidth + 3;
							iconsInColumn = 1;
							iAllIconsInRow = 0;
						}
					}

					if ((iIndex3 >= 0) && (iIndex3 < this.imageList.Images.Count))
					{
						if(alighnRight){
							this.imageList.Draw(graph, this.iconLeft, iY2, iIndex3);
						}else{
							graph.DrawImageUnscaled(this.imageList.Images[iIndex3], this.iconLeft, iY2);
						}
						iAllIconsInRow++;
						if (rowCount > iconsInColumn)
						{
							iY2 += imgHeight + 3;
							iconsInColumn++;
						}
						else
						{
							iY2 = iY;
							this.iconLeft += this.iconWidth + 3;
							iconsInColumn = 1;
							iAllIconsInRow = 0;
						}
					}
					
					if ((iIndex4 >= 0) && (iIndex4 < this.imageList.Images.Count))
					{						
						iAllIconsInRow++;
						if(alighnRight){
							this.imageList.Draw(graph, this.iconLeft, iY2, iIndex4);
						}else{
							graph.DrawImageUnscaled(this.imageList.Images[iIndex4], this.iconLeft, iY2);
						}
						if (rowCount > iconsInColumn)
						{
							iY2 += imgHeight + 3;
							iconsInColumn++;
						}
						else
						{
							iY2 = iY;
							this.iconLeft += this.iconWidth + 3;
							iconsInColumn = 1;
							iAllIconsInRow = 0;
						}
					}
				}
				else
				{
					// Other views put the icons in one row, vertically centred in height. The
					// count used for alignment includes every index other than -1, whether or not
					// it gets drawn.
					float width = graph.MeasureString(appointStruct.Text, this.TextFont, 0).Width;
					if (height > imgHeight)
					{
						iY2 += ((int)height-imgHeight)/2 ;
					}

					Image imageReminder = this.ReminderImage;
					Image imageRecurrence = this.RecurrenceImage;
					if(imageReminder != null)
					{
						iAllIconsInRow++; //-->all icons are of same height.
					}
					if(imageRecurrence != null)
					{
						iAllIconsInRow++;
					}
					if(iIndex1 != -1)
					{
						iAllIconsInRow++;
					}
					if(iIndex2 != -1)
					{
						iAllIconsInRow++;
					}
					if(iIndex3 != -1)
					{
						iAllIconsInRow++;
					}
					if(iIndex4 != -1)
					{
						iAllIconsInRow++;
					}
					// Each icon takes its width plus 3 pixels of padding: three 16-pixel icons
					// need 57 pixels.
					int pixelCount = iAllIconsInRow*this.iconWidth + iAllIconsInRow*3; /*padded*/
					//-->Alignment
					switch (this.schedule.AllDayEventsAlignment)
					{
						// In the header, icons and text are centred together. With maxWidth 200,
						// icons of 38 pixels and text of 62, the icons start at left + 50. Outside
						// the header they start 3 pixels in. A negative result falls back to left
						// + 3.
						case StringAlignment.Center:
						{
							if(this.InHeader) /*Allday-appoinment in header of the view.*/
							{
								this.iconLeft = (maxWidth - pixelCount - (int)width) / 2;
							}
							else
							{
								this.iconLeft = 3;
							}
							if (this.iconLeft < 0)
							{
								//-->Rollback
								this.iconLeft = left + 3;
							}
							else
							{
								this.iconLeft += left;
							}
							break;
						}
						case StringAlignment.Near:
						{
							this.iconLeft = left + 3;
							break;
						}
						case StringAlignment.Far:
						{
							// Far alignment ends the icon row at the right edge of maxWidth; the
							// fallback to left + 3 applies only when the resulting x is negative.
							this.iconLeft = left + maxWidth - pixelCount;
							if (this.iconLeft < 0)
							{
								//-->Rollback
								this.iconLeft = left + 3;
							}
							break;
						}
					}
					
					//-->order:reminder-recurrence-i1-i2-i3-i4.
					if (imageReminder != null)
					{
						graph.DrawImageUnscaled(imageReminder, this.iconLeft, iY2);
						this.iconLeft += this.iconWidth + 3;
					}
					if (imageRecurrence != null)
					{
						graph.DrawImageUnscaled(imageRecurrence, this.iconLeft, iY2);
						this.iconLeft += this.iconWidth + 3;
					}
					if ((iIndex1 >= 0) && (iIndex1 < this.imageList.Images.Count))
					{
						if(alighnRight){
							this.imageList.Draw(graph, this.iconLeft, iY2, iIndex1);
						}else{
							graph.DrawImageUnscaled(this.imageList.Images[iIndex1], this.iconLeft, iY2);
						}
						this.iconLeft += this.iconWidth + 3;
					}
					if ((iIndex2 >= 0) && (iIndex2 < this.imageList.Images.Count))
					{
						if(alighnRight){
							this.imageList.Draw(graph, this.iconLeft, iY2, iIndex2);
						}else{
							graph.DrawImageUnscaled(this.imageList.Images[iIndex2], this.iconLeft, iY2);
						}
						this.iconLeft += this.iconWidth + 3;
					}
					if ((iIndex3 >= 0) && (iIndex3 < this.imageList.Images.Count))
					{
						if(alighnRight){
							this.imageList.Draw(graph, this.iconLeft, iY2, iIndex3);
						}else{
							graph.DrawImageUnscaled(this.imageList.Images[iIndex3], this.iconLeft, iY2);
						}
						this.iconLeft += this.iconWidth + 3;
					}
					if ((iIndex4 >= 0) && (iIndex4 < this.imageList.Images.Count))
					{						
						if(alighnRight){
							this.imageList.Draw(graph, this.iconLeft, iY2, iIndex4);
						}else{
							graph.DrawImageUnscaled(this.imageList.Images[iIndex4], this.iconLeft, iY2);
						}
						this.iconLeft += this.iconWidth + 3;
					}
				}
				
				if (this.view == ScheduleView.Day)
				{
					// Counters reset on every column wrap, so after a wrap iconLeft already points
					// past the full column. A column that is only partly filled still sits at
					// iconLeft, so the text moves one icon further right.
					if ((iAllIconsInRow > 0) && (iAllIconsInRow < iconsInColumn))
					{
						this.textLeft = this.iconLeft + this.iconWidth + 3;
					}
					else
					{
						this.textLeft = this.iconLeft;
					}
				}
				else
				{
					// Outside the day view, text follows the last icon. Far alignment leaves
					// textLeft unchanged and sets textWidth to maxWidth minus one icon and its
					// padding.
					if (this.schedule.AllDayEventsAlignment != StringAlignment.Far)
					{
						this.textLeft = this.iconLeft;
					}
					else
					{
						this.textWidth = maxWidth - this.iconWidth - 3;
					}
				}
			}
			catch
			{
			}
		}

		public void OnDoubleClick(EventArgs e)
		{

			// Stopping the timer keeps the pending single-click edit from firing. The editor opens
			// at once, and editRequested stops the following mouse-up from restarting the timer.
			this.toolTipTimer.Stop();
			this.schedule.EditAppointmentInPlace(this.appointment);
			this.editRequested = true;

		}

		private void DrawShadow(Graphics graph, Rectangle rectangle)
		{
			rectangle.Width -= 4;
			Color color;
			Color color2 = Color.FromArgb(0, 0, 0, 0);
			Color color3 = Color.Black;
			color = Color.FromArgb(60, color3);
			Utilities.DrawShadowCorner(graph, new Point(rectangle.Right - 1, rectangle.Bottom), 40, -8, Color.Black, 80);
			Utilities.DrawShadowCorner(graph, new Point(rectangle.Right - 1, rectangle.Top), 20, 8, Color.Black, 80);
			Rectangle rect = new Rectangle(rectangle.X + 1, rectangle.Bottom - 1, rectangle.Width - 2, 6);
			Rectangle rectangle3 = new Rectangle(rectangle.Right - 1, rectangle.Y + 5, 6, rectangle.Height - 5);
			if ((rect.Width > 0) && (rect.Height > 0))
			{
				LinearGradientBrush brush = new LinearGradientBrush(rect, color, color2, (float) 90f);
				graph.FillRectangle(brush, rect);
				brush.Dispose();
				brush = null;
			}
			if ((rectangle3.Width > 0) && (rectangle3.Height > 0))
			{
				LinearGradientBrush brush2 = new LinearGradientBrush(rectangle3, color, color2, (float) 0f);
				rectangle3.Width--;
				graph.FillRectangle(brush2, rectangle3);
				rectangle3.Width++;
				brush2.Dispose();
				brush2 = null;
			}
		}

		public Brush GetTimeBarBrush(Color backgroundColor)
		{
			// Cached after the first call: later calls return the first colour's brush until
			// DisposeBrushes runs at the end of Draw.
			if (this.timeBarBrush == null)
			{
				ScheduleFormatStyle style = new ScheduleFormatStyle(this.schedule.SelectedFormatStyle);
				style.BackColor = backgroundColor;
				style.BackgroundGradientMode = BackgroundGradientMode.Solid;
				this.timeBarBrush = style.GetBackgroundBrush(Rectangle.Empty);
			}
			return this.timeBarBrush;
		}

		public Brush GetScheduleBackBrush()
		{
			// Cached like the time bar brush, using the schedule's back colour as a solid fill.
			if (this.scheduleBackBrush == null)
			{
				ScheduleFormatStyle style = new ScheduleFormatStyle(this.schedule.SelectedFormatStyle);
				style.BackColor = this.schedule.BackColor;
				style.BackgroundGradientMode = BackgroundGradientMode.Solid;
				this.scheduleBackBrush = style.GetBackgroundBrush(Rectangle.Empty);
			}
			return this.scheduleBackBrush;
		}

		public Brush GetForeBrush(ScheduleFormatStyle fStyle)
		{
			return fStyle.GetForeBrush(this.schedule.ForeColor);
		}

		private void DisposeBrushes()
		{
			// Each cached brush is released and cleared, so the next paint builds it again from
			// the current style and bounds.
			if (this.scheduleBackBrush != null)
			{
				this.scheduleBackBrush.Dispose();
				this.scheduleBackBrush = null;
			}
			if (this.timeBarBrush != null)
			{
				this.timeBarBrush.Dispose();
				this.timeBarBrush = null;
			}
			if (this.textBrush != null)
			{
				this.textBrush.Dispose();
				this.textBrush = null;
			}
			if (this.extraBrush != null)
			{
				this.extraBrush.Dispose();
				this.extraBrush = null;
			}
			if (this.selectedBrush != null)
			{
				// The selected brush came from the schedule's selected style, so that style's
				// resources are released and only the reference here is dropped.
				this.schedule.SelectedFormatStyle.DisposeResources();
				this.selectedBrush = null;
			}
		}

		internal Rectangle DrawBorder(Graphics graph)
		{
			Pen pen = this.borderPen;
			Rectangle rectangle = this.Bounds;
			// Top and bottom lines are always drawn; a side line only where the box has that
			// bound, so the box stays open on the other side. Bounds (10,20,100,30) with both
			// bounds returns (11,21,98,28).
			graph.DrawLine(pen, rectangle.Left, rectangle.Top, rectangle.Right - 1, rectangle.Top);
			graph.DrawLine(pen, rectangle.Left, rectangle.Bottom - 1, rectangle.Right - 1, rectangle.Bottom - 1);
			if (this.HasLeftBound)
			{
				graph.DrawLine(pen, rectangle.Left, rectangle.Top, rectangle.Left, rectangle.Bottom - 1);
				rectangle.X++;
				rectangle.Width--;
			}
			if (this.hasRightBound)
			{
				graph.DrawLine(pen, rectangle.Right - 1, rectangle.Top, rectangle.Right - 1, rectangle.Bottom - 1);
				rectangle.Width--;
			}
			rectangle.Y++;
			rectangle.Height -= 2;
			return rectangle;

		}
		
		// draws the object. This is "worker" function
		public void Draw(Graphics graph)
		{
			// The pen is fetched first because DrawClock and DrawBorder read it. Timed
			// appointments in the day view also get the time bar; all others get only the common
			// box. Brushes cached during the paint are released at the end, so every paint
			// rebuilds them.
			this.borderPen = this.schedule.GetOutLinePen(this.schedule.AppointmentOutLineColor);
			if ((this.view != ScheduleView.Day) || this.allDay)
			{
				this.DrawAppointment(graph);
			}
			else
			{
				this.DrawDayAppointment(graph);
			}
			this.DisposeBrushes();
		}
		
		// The day view's timed appointment: the box as the other views draw it, with the time bar
		// on its left edge showing the part of the day it takes.
		private void DrawDayAppointment(Graphics graph)
		{
			this.DrawAppointment(graph);
			// The bar is painted over the box's left edge, so it is drawn after the box. Its fill
			// uses LeftMarginColor, or the back colour resolved by DrawAppointment when that
			// colour is empty.
			if (!this.Bounds.IsEmpty && this.borderPen != null)
				this.DrawTimeBar(graph, this.Bounds, this.LeftMarginColor.IsEmpty ? this.backColor : this.LeftMarginColor, true, this.borderPen);
		}

		public void OnMouseLeave(EventArgs e)
		{
			// Resets the cursor set during hover and removes any tooltip or balloon.
			this.schedule.SetPreviousCursor((Cursor)null);
			this.DisposeToolTip();
		}

		// Disposes tooltipObjects.
		public void DisposeToolTip()
		{
			// Both tooltip kinds are released and cleared, so the next ShowToolTip call builds
			// fresh text.
			if (this.toolTip != null)
			{
				this.toolTip.Dispose();
				this.toolTip = null;
			}
			if (this.balloon != null)
			{
				this.balloon.ReleaseTip();//Dispose;
				this.balloon = null;
			}
		}

		#region ToolTipingSystem-Properties
		public int ToolTipDelay
		{
			get
			{
				return this.toolTipDelay;
			}
			set
			{
				this.toolTipDelay = value;
			}
		}

		#endregion

		private void ShowToolTip()
		{
			// Nothing is shown when tooltips are off, or when the form holding the schedule lacks
			// focus.
			if (!schedule.ShowToolTips){
				return;
			}
			// The UI permission is asserted only around FindForm and reverted in the finally
			// block.
			UIPermission perm = new UIPermission(UIPermissionWindow.AllWindows);
			perm.Assert();
			Form form1 = null;
			try{
				form1 = schedule.FindForm();
			}finally{CodeAccessPermission.RevertAssert();}
			if (form1 != null)
			{
				if (!form1.ContainsFocus){
					return;
				}
			}
			if (ThemeRenderer.CanUseBalloon())
			{
				//-->UseTooltipBalloon:
				if (this.balloon == null)
				{
					this.balloon = new ToolTipWindow();
					String header = "";
					if(this.Appointment.Prefix != ""){
						header = this.Appointment.Prefix + " " + this.Appointment.Text;
					}else{
						if(this.schedule.AppointmentsPrefix != ""){
							header = this.schedule.AppointmentsPrefix + " " + this.Appointment.Text;
						}else{
							header = this.Appointment.Text;
						}
					}
					String body = "";
					// The time range comes before the header unless time hints are set to Never.
					// The description follows on its own line.
					if (this.schedule.ShowTimeHintOnAppointments != TimeHintOnAppointments.Never)
					{
						if (this.schedule.TimeFormat == TimeFormat.TwelveHours)
						{
							body =this.appointment.StartTime.ToShortTimeString() + " - " + this.appointment.EndTime.ToShortTimeString() + "  " + header;
						}
						else
						{
							body =this.appointment.StartTime.ToString("HH:mm") + " - " + this.appointment.EndTime.ToString("HH:mm") + "  " + header;
						}
					}
					else
					{
						body = header;
					}
					if(this.appointment.Description != ""){
						body = body + "\n" + this.appointment.Description;
					}

					// The balloon is anchored below the box's bottom-left corner in screen
					// coordinates. Boxes wider than 120 pixels set the tip width to their own
					// width.
					Point startPoint = Bounds.Location;
					startPoint.Y += Bounds.Height;
					startPoint = schedule.PointToScreen(startPoint);
					
					if (Bounds.Width > 120)
						balloon.SetTipSize(new Size(Bounds.Width, 0));

					balloon.SetTitleFont((Font)null); // default title font

					//Set no title.
					balloon.SetTitleLines(0);
					
					balloon.ShowTip(body, startPoint, schedule);

					return;
				}
			}
			else if (this.toolTip == null)
			{
				// The fallback attaches a ToolTip to the whole schedule control and is created
				// once, until DisposeToolTip clears it.
				this.toolTip = new System.Windows.Forms.ToolTip();
				this.toolTip.ShowAlways = true;
				String header = "";
				if(this.Appointment.Prefix != ""){
					header = this.Appointment.Prefix + " " + this.Appointment.Text;
				}else{
					if(this.schedule.AppointmentsPrefix != ""){
						header = this.schedule.AppointmentsPrefix + " " + this.Appointment.Text;
					}else{
						header = this.Appointment.Text;
					}
				}
				String body = "";
				if (this.schedule.ShowTimeHintOnAppointments != TimeHintOnAppointments.Never)
				{
					if (this.schedule.TimeFormat == TimeFormat.TwelveHours)
					{
						body = this.appointment.StartTime.ToShortTimeString() + " - " + this.appointment.EndTime.ToShortTimeString() + "  " + header + "\n";
					}
					else
					{
						body = this.appointment.StartTime.ToString("HH:mm") + " - " + this.appointment.EndTime.ToString("HH:mm") + "  " + header + "\n";
					}
				}
				else
				{
					//No time.
					body = header + "\n";
				}
				// The first line always ends with a newline, so the description, even an empty
				// one, follows on its own line.
				body += this.appointment.Description;
				this.toolTip.SetToolTip(this.schedule, body);
			}
		}

		public void OnMouseMove(MouseEventArgs mouseArgs)
		{
			// The tooltip shows on a buttonless hover only when the text was cut off and the
			// schedule is not scrolling.
			if(mouseArgs.Button == MouseButtons.None && textTruncated && !this.schedule.scrolling)
			{
				this.ShowToolTip();
			}
			
			// With dragging off, hover feedback is skipped as well, so the cursor and dragType
			// stay as they were.
			if(this.allowDrag == AllowAppointmentDrag.None)
				return;


			// Point.Empty means no press is pending. Once the cursor leaves the dead zone, a drag
			// starts, and dragStarted is true during that call so that OnDragOver can set the effect. The
			// press is then cleared, so one press starts at most one drag.
			if(mouseArgs.Button == MouseButtons.Left && this.mouseDownPosition != Point.Empty){
				// Compared in screen coordinates, the same space in which OnMouseDown stored
				// mouseDownPosition.
				Point cursorPosition = Cursor.Position;
				if(this.IsOutsideDragArea(cursorPosition.X, cursorPosition.Y)){
					this.DisposeToolTip();
					ClearLastClicked();
					this.schedule.draggedAppointment = this.appointment;
					this.schedule.dragStarted = true;
					// The drag start time passed on is this renderer's date plus dayStart.
					this.schedule.BeginDragAppointment(this.appointment, this.date.Add(this.dayStart), this.mouseDownPosition);
					this.schedule.dragStarted = false;
					this.mouseDownPosition = Point.Empty;
				}
				return;
			}
			if (this.view == ScheduleView.Day)
			{
				// In the day view, a 7-pixel strip at the left over the time bar is the move
				// handle. Bottom and top bands of 5 pixels, or 10 in the Normal state, resize the
				// end and the start. The bottom is tested first, so on a short box the end wins.
				// For a Normal box from y 100 to 130, y ≥ 120 resizes the end and y ≤ 110 resizes
				// the start.
				Rectangle left = this.Bounds;                
				left.Width = 7;  //Shrinks/Enlarges lefthand-border-mouseSensitive-area 
				this.clickedInBody = true;
				int resizeBand = 5;
				if (this.state == AppointmentState.Normal)
				{
					resizeBand += 5;
				}
				// check if pointer inside the appointment rectangle
				if (left.Contains(mouseArgs.X, mouseArgs.Y))
				{
                    //Move appointment, if singleClicked and dragged
					this.clickedInBody = false;
					if ((this.allowDrag & AllowAppointmentDrag.Move) != 0)
					{
						this.schedule.SetPreviousCursor(System.Windows.Forms.Cursors.SizeAll);
						this.dragType = DragType.Move;
					}
				}
                //Prepare resizing of the end
				else if ((mouseArgs.Y >= (this.Bounds.Bottom - resizeBand)) && (this.allowDrag & AllowAppointmentDrag.Resize) != 0)
				{
					this.schedule.SetPreviousCursor(System.Windows.Forms.Cursors.SizeNS);
					this.dragType = DragType.ResizeRight;
				}
                //Resize from Above(Begin)
				else if ((mouseArgs.Y <= (this.Bounds.Top + resizeBand)) && (this.allowDrag & AllowAppointmentDrag.Resize) != 0)
				{
					this.schedule.SetPreviousCursor(System.Windows.Forms.Cursors.SizeNS);
					this.dragType = DragType.ResizeLeft;
				}
				else
				{
					this.schedule.SetPreviousCursor((Cursor)null);
					this.dragType = DragType.Move;
				}
			}
			else
			{
				// In other views, a 5-pixel left edge resizes the start if the box has a left
				// bound. The right edge resizes the end if the box has a right bound or is
				// selected. timeRectangle acts as a move handle, and anything else keeps the
				// default cursor.
				this.clickedInBody = true;
				if ((mouseArgs.X <= (this.Bounds.Left + 5)) && this.hasLeftBound && (this.allowDrag & AllowAppointmentDrag.Resize) != 0)
				{
					this.dragType = DragType.ResizeLeft;
					this.schedule.SetPreviousCursor(System.Windows.Forms.Cursors.SizeWE);
				}
				else if ((mouseArgs.X >= (this.Bounds.Right - 5)) && (this.hasRightBound || this.IsSelected) && (this.allowDrag & AllowAppointmentDrag.Resize) != 0)
				{
					this.dragType = DragType.ResizeRight;
					this.schedule.SetPreviousCursor(System.Windows.Forms.Cursors.SizeWE);
				}
				else if (this.timeRectangle.Contains(mouseArgs.X, mouseArgs.Y))
				{
					this.clickedInBody = false;
					if ((this.allowDrag & AllowAppointmentDrag.Move) != 0)
					{
						this.schedule.SetPreviousCursor(System.Windows.Forms.Cursors.SizeAll);
						this.dragType = DragType.Move;
					}
				}
				else
				{
					this.dragType = DragType.Move;
					this.schedule.SetPreviousCursor((Cursor)null);
				}
			}
			// The choice is handed to the schedule, which reads it when the drag begins.
			this.schedule.dragType = this.dragType;
		}
		
		public void OnMouseDown(MouseEventArgs mouseArgs){

			// Records the press in screen coordinates for the drag test, updates the selection by
			// modifier keys, commits other editors, and marks this renderer as the pressed one.
			this.DisposeToolTip();
			this.mouseDown = true;
			//Dragging-Object.
			this.mouseDownPosition = Cursor.Position;
			this.schedule.SelectWithModifierKeys(this.appointment);
			this.schedule.CommitOtherEditor(this);
			this.schedule.pressedRenderer = this;
		}

		// draws time hint.
		internal Rectangle DrawTimeHint(Graphics graph, Rectangle bounds)
		{
			// Two clocks share a 33-pixel strip when bounds are at least 86 pixels wide; otherwise
			// one clock fits in 18 pixels when at least 68 pixels are available; otherwise nothing
			// is drawn. The returned strip becomes timeRectangle.
			Rectangle bounds2 = Rectangle.Empty;
			if (bounds.Width - 36 >= 50)
			{
				bounds2 = new Rectangle(bounds.Left + 1, bounds.Top, 33, bounds.Height);
				this.DrawClock(graph, false, bounds2);
				this.DrawClock(graph, true, bounds2);
				return bounds2;

			}
			if (bounds.Width - 18 >= 50)
			{
				bounds2 = new Rectangle(bounds.Left + 1, bounds.Top, 18, bounds.Height);
				this.DrawClock(graph, false, bounds2);
				return bounds2;
			}
			return Rectangle.Empty;
		}

		// displays start time of appointment in appointment rectangle if neccessary
		internal Rectangle DrawStartTime(Graphics graph, Rectangle rectangle, ScheduleFormatStyle fStyle)
		{						
			// Tries the start-end text first, then the start alone, each only if at least 50
			// pixels of Bounds stay free. With Bounds 120, a range 80 wide leaves 40, so the start
			// alone, 35 wide, is drawn and the rectangle shifts 35 to the right. If neither fits,
			// the rectangle is returned unchanged.
			StringFormat format = new StringFormat();
			format.Alignment = StringAlignment.Near;
			format.LineAlignment = StringAlignment.Center;

			string str;
			string str2;
			if (this.schedule.TimeFormat == TimeFormat.TwentyFourHours)
			{
				str = this.appointment.startTime.ToString("HH:mm");
				str2 = str + " - " + this.appointment.endTime.ToString("HH:mm");
			}
			else
			{
				// The twelve-hour format uses the culture's short time, with a space between the
				// two times instead of a dash.
				str = this.appointment.startTime.ToString("t", CultureInfo.CurrentCulture.DateTimeFormat);
				str2 = str + " " + this.appointment.endTime.ToString("t", CultureInfo.CurrentCulture.DateTimeFormat);
			}
			Font font = fStyle.GetFont(this.TextFont);
			int width = (int) graph.MeasureString(str2, font, 0, format).Width;
			Brush brush = this.GetForeBrush(fStyle);
			if (this.Bounds.Width - width >= 50)
			{
				if(brush != null)
					graph.DrawString(str2, font, brush, (RectangleF)rectangle, format);
			}
			else
			{
				width = (int) graph.MeasureString(str, font, 0, format).Width;
				if (this.Bounds.Width - width >= 50)
				{
					if(brush != null)
						graph.DrawString(str, font, brush, (RectangleF)rectangle, format);
				}
				else
				{
					width = 0;
				}
			}
			rectangle.Width -= width;
			rectangle.X += width;
			format.Dispose();
			format = null;
			return rectangle;
		}

		// returns the text rectangle beside the start time of the appointment
		private Rectangle GetTextBounds(Graphics graph)
		{
			// Uses the same 50-pixel test as DrawStartTime, but always with culture short times
			// joined by a hyphen and measured in TextFont. The result starts 2 pixels after the
			// time, or spans Bounds inset by one pixel when no time fits.
			StringFormat format = new StringFormat();
			format.FormatFlags |= StringFormatFlags.NoWrap | StringFormatFlags.MeasureTrailingSpaces;
			Rectangle rectangle = Rectangle.Empty;
			string str = this.appointment.startTime.ToString("t", CultureInfo.CurrentCulture.DateTimeFormat);
			string str2 = str + "-" + this.appointment.endTime.ToString("t", CultureInfo.CurrentCulture.DateTimeFormat);
			int width = (int) graph.MeasureString(str2, this.TextFont, 0, format).Width;
			if ((this.Bounds.Width - width) < 50)
			{
				width = (int) graph.MeasureString(str, this.TextFont, 0, format).Width;
			}
			if ((this.Bounds.Width - width) < 50)
			{
				rectangle = new Rectangle(this.Bounds.Left + 1, this.Bounds.Top + 1, this.Bounds.Width - 2, this.Bounds.Height - 2);
			}
			else
			{
				rectangle = new Rectangle(this.Bounds.Left + width + 2, this.Bounds.Top + 1, (this.Bounds.Width - width) - 3, this.Bounds.Height - 2);
			}
			format.Dispose();
			format = null;
			return rectangle;
		}

		// determines the sizes and locations of appointment rectangle's objects
		internal void SetPanelBounds(Graphics graph, AppointmentTextEditor aPanel)
		{
			if (this.view == ScheduleView.Day)
			{
				// In the day view, the panel starts 6 pixels in, past the time bar, and takes its
				// top and height from timeHintRectangle.
				aPanel.Bounds = new Rectangle((this.Bounds.Left + 6), this.timeHintRectangle.Top, this.Bounds.Width - 7, this.timeHintRectangle.Height);				
			}
			else
			{
				if (this.InHeader || this.ShowClock)
				{
					Rectangle rectangle;
					// Bounds are inset by one pixel, then widened back by a pixel on any side
					// where DrawBorder drew no line.
					if (this.schedule.ClockStyle == ClockStyle.None)
					{
						rectangle = new Rectangle(this.Bounds.Left + 1, this.Bounds.Top + 1, this.Bounds.Width - 2, this.Bounds.Height - 2);
						if(!hasLeftBound)
						{
							rectangle.X -= 1;
							rectangle.Width += 1;
						}
						if(!hasRightBound)
						{
							rectangle.Width += 1;
						}
						aPanel.Bounds = rectangle;
					}
					else
					{
						if (this.InHeader) //-->all day appointments
						{
							rectangle = new Rectangle(this.Bounds.Left + 1, this.Bounds.Top + 1, this.Bounds.Width - 2, this.Bounds.Height - 2);
							if(!hasLeftBound)
							{
								rectangle.X -= 1;
								rectangle.Width += 1;
							}
							if(!hasRightBound)
							{
								rectangle.Width += 1;
							}
							aPanel.Bounds = rectangle;
						}
						else
						{
							// Timed rows skip the clock strip: 38 pixels for two clocks, 20 for
							// one. The 48-pixel test on the inset width matches DrawTimeHint's 50
							// on the full width, since the inset removes 2 pixels.
							Rectangle rectangle2 = new Rectangle(this.Bounds.Left + 1, this.Bounds.Top + 1, this.Bounds.Width - 2, this.Bounds.Height - 2);
							if ((rectangle2.Width - 36) >= 48)
							{
								rectangle2.X += 38;
								rectangle2.Width -= 38;
							}
							else if ((rectangle2.Width - 18) >= 48)
							{
								rectangle2.X += 20;
								rectangle2.Width -= 20;
							}
							aPanel.Bounds = rectangle2;
						}
					}
				}
				else
				{
					aPanel.Bounds = this.GetTextBounds(graph);
				}
			}
		}

		// Before a layout the item counts as not shown; the layout shows it again where it fits.
		internal void InvalidateViewableUpcomingAppointments()
		{
			this.Visible = false;
		}

		// The item was laid out again: its cached brushes are made anew on the next paint.
		internal void AppointmentInvalidated()
		{
			this.DisposeBrushes();
		}

		// Opens the in-place text editor on this appointment at once, as the edit timer does.
		internal void BeginTextEdit()
		{
			if (this.schedule != null && this.appointment != null)
				this.schedule.OpenAppointmentEditor(this, this.appointment.text);
		}

		//---------------------------------------------------EVENTS
		private void OnToolTipTimerTick(object sender, EventArgs e)
		{
			// Stopping first makes the timer fire once per start.
			if (this.toolTipTimer != null)
			{
				this.toolTipTimer.Stop();
			}
			if (this.schedule != null && this.appointment != null)
			{
				// Passes this renderer to the schedule's OpenAppointmentEditor method together with the appointment's
				// text value.
				this.schedule.OpenAppointmentEditor(this, this.appointment.text);
			}
		}

	}
}
