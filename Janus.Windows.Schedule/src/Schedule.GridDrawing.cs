/*
 * Paints the background grid of the day, week and month views, maps client points to appointments,
 * owners, dates and times, and keeps the schedule's lists in step when appointments are added,
 * changed, removed or cleared. The grid painters walk the DayColumn list in monthAreas and skip
 * any cell that does not meet the clipping rectangle. For each remaining cell they build a
 * ScheduleFormatStyle by layering Intersect calls, fill the background, and draw grid lines with
 * either GridLinePen or a gradient pen from the shared imgMatrix, which is built lazily. The
 * hit-test methods read the same monthAreas bounds and the renderer lists appointmentBoundsDay and
 * appointmentBoundsCommon, so their answers follow the most recent layout. Collection changes
 * update recurrenceAppointments, set optionsChanged and invalidate the control, so the next paint
 * reflects the change.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.Schedule.Design;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// Provides a control that enables the user to Add and edit time appointments.
	/// </summary>
	/// <remarks>
	/// <para>
	/// By using the <b>Schedule</b> control you will enable your application to keep track of time appointments in an effective way.
	/// </para>
	/// <para>
	/// You can customize the appearance and interaction of the <b>Schedule</b> control to make a more efficient User Interface (UI).
	/// <b>Schedule</b> features complete access to its core object model, appearance styles, as well as runtime Add and edit actions such as grouping or simple appointment Add and edit previously set programmatically (from code behind) in the project code.
	/// </para>
	/// <para>
	/// The <b>Schedule</b> control can display several owners (that can be represented by persons or by rooms, etc.) on the same time period.
	/// When the <see cref="Schedule.DisplayOne"/> property is set to true, the <b>Schedule</b> displays the appointments of one person at a time.
	/// When the <see cref="Schedule.DisplayOne"/> property is set to false, the <b>Schedule</b> displays the appointments of all persons at the same time.
	/// </para>
	/// </remarks>
	public partial class Schedule : ScrollableBase, IScheduleControl, IScheduleLayoutOwner, IScheduleStyleOwner, IJanusXmlLayoutsSupport, ISupportInitialize, IJanusControl, IJanusFieldOwner, ISchedule, ITextBoxOwner
	{
		#region Implementation

		#region Properties

		/// <summary>
		/// Gets or sets a value indicating the <see cref="ScheduleAppointmentOwner"/> of the current appointments displayed in the Schedule, and available to add new appointments in the <see cref="Schedule"/>.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public ScheduleAppointmentOwner CurrentOwner
		{
			get
			{
				return this.selectedOwner;
			}
			set
			{
				// Assigning the owner that is already current does nothing: no validation, no
				// layout update and no CurrentOwnerChanged event.
				if (this.selectedOwner != value)
				{
					// In DisplayOne mode exactly one owner must be shown, so null and owners
					// outside the owners collection are rejected. Outside that mode null is
					// accepted, but a non-null owner must be visible.
					if (DisplayOne)
					{
						if (value == null)
						{
							throw new System.InvalidOperationException("The 'InvalidScheduleOwner' null was assigned to the Schedule.CurrentOwner when the Schedule is in DisplayOne mode.");
						}
						else if (!this.owners.Contains(value))
						{
							throw new System.InvalidOperationException("The ScheduleAppointmentOwner does not belong to the Schedule.");
						}
					}
					else if (value != null)
					{
						if (!value.Visible)
						{
							throw new System.InvalidOperationException("The ScheduleAppointmentOwner is not visible.");
						}
					}

					this.selectedOwner = value;

					// While mUserModifyingResources is set, the selected resource appointments are
					// left as they are; any other owner change empties that list.
					if (!this.mUserModifyingResources)
					{
						this.selectedResourceAppointments.Clear();
					}

					// The owner layout is updated before OnCurrentOwnerChanged, so event handlers
					// run against the new layout.
					this.UpdateOwnerLayout(false);

					this.OnCurrentOwnerChanged(EventArgs.Empty);
				}
			}
		}

		/// <summary>
		/// Looks forward from the current owner's index for the first visible owner, then backward,
		/// and makes it current. Example: with owners 0 to 3, current owner 1 and only owner 0
		/// visible, the forward pass finds nothing at 2 and 3 and the backward pass picks 0.
		/// Returns false and leaves CurrentOwner unchanged when no other owner is visible.
		/// CurrentOwner must be set, because its Index is read directly.
		/// </summary>
		internal bool SelectNextVisibleOwner()
		{
			int index = this.CurrentOwner.Index;
			for (int i = index + 1; i < this.Owners.Count; i++)
			{
				ScheduleAppointmentOwner owner = this.owners[i];
				if (owner.Visible)
				{
					this.CurrentOwner = owner;
					return true;
				}
			}
			for (int i = index - 1; i >= 0; i--)
			{
				ScheduleAppointmentOwner owner = this.owners[i];
				if (owner.Visible)
				{
					this.CurrentOwner = owner;
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// The column's hour ranges take priority when it has any. Only when they give no style
		/// (null) does the interval fall back to workTimeStyle for work-time intervals or to the
		/// plain style otherwise.
		/// </summary>
		internal ScheduleFormatStyle GetIntervalStyle(DayColumn monthArea, DayHeader area, ScheduleFormatStyle style, ScheduleFormatStyle workTimeStyle, ScheduleAppointmentOwner owner, bool alternate)
		{
			ScheduleFormatStyle conditionStyle = null;
			if (monthArea.GetHourRanges() != null && monthArea.GetHourRanges().Count > 0)
			{
				conditionStyle = monthArea.GetHourRanges().GetStyle(this.GetDayKey(area.GetDate()), area.GetDate().TimeOfDay, alternate, style);
			}
			if (conditionStyle == null)
			{
				if (area.IsWorkTime)
				{
					return workTimeStyle;
				}
				return style;
			}
			return conditionStyle;
		}

		/// <summary>
		/// Treats the interval as [date, date + minuteInterval). It counts as selected when its
		/// start lies inside the selection or its end falls in (Start, End]. Example with 30-minute
		/// intervals and a selection of 9:15 to 9:45: the 9:00 interval ends at 9:30, which is
		/// inside, so it returns true. The 9:45 interval starts at End and ends at 10:15, past End,
		/// so it returns false.
		/// </summary>
		private bool IsIntervalSelected(DateTime date)
		{
			DateTime end = date.AddMinutes(this.minuteInterval);
			if (this.selectionRange.Start <= date && this.selectionRange.End > date)
			{
				return true;
			}
			if (this.selectionRange.End >= end && this.selectionRange.Start < end)
			{
				return true;
			}
			return false;
		}

		/// <summary>
		/// Fills one time interval of a column. First it decides whether the row is alternate: in
		/// HourEvenOdd.Interval mode by row parity (row 3 is alternate), in the other non-None mode
		/// by hour parity (13:30 has hour 13, so it is alternate). It then takes the matching pair
		/// of normal and work-time styles through GetIntervalStyle and adds the selection highlight
		/// on top.
		/// </summary>
		private void DrawColApp(Graphics grfx, DayHeader area, ScheduleFormatStyle mainItems, ScheduleFormatStyle alternateItems, ScheduleFormatStyle workItems, ScheduleFormatStyle alternateWorkItems, DayColumn monthArea)
		{
			ScheduleAppointmentOwner owner = monthArea.Owner;
			Brush brush = null;
			ScheduleFormatStyle style = null;
			bool alternate = false;
			if (this.hourEvenOdd != HourEvenOdd.None)
			{
				if (this.hourEvenOdd == HourEvenOdd.Interval)
				{
					if (area.GetRow() % 2 != 0)
					{
						alternate = true;
					}
				}
				else if (area.GetDate().Hour % 2 != 0)
				{
					alternate = true;
				}
			}

			if (alternate)
			{
				style = this.GetIntervalStyle(monthArea, area, alternateItems, alternateWorkItems, owner, true);
			}
			else
			{
				style = this.GetIntervalStyle(monthArea, area, mainItems, workItems, owner, false);
			}

			// The time-range highlight is drawn only while no resource appointments are selected.
			// In DisplayOne mode it also appears only in the current owner's columns.
			if (this.selectedResourceAppointments.Count == 0)
			{
				if (!this.DisplayOne || owner == this.CurrentOwner)
				{
					if (this.IsIntervalSelected(area.GetDate()))
					{
						// With focus, or when hideSelection is Highlight, the active selection
						// style is layered on. Without focus, HighlightInactive uses the inactive
						// style, and any other value leaves the interval unhighlighted.
						if (!this.ContainsFocus && this.hideSelection != HideSelection.Highlight)
						{
							if (this.hideSelection == HideSelection.HighlightInactive)
							{
								style = style.Intersect(this.selectedInactiveFormatStyle);
							}
						}
						else
						{
							style = style.Intersect(this.selectedFormatStyle);
						}
					}
				}
			}

			// A style with no background gives a null brush, and the interval is then left as
			// painted underneath.
			brush = style.GetBackgroundBrush(area.Bounds);
			if (brush != null)
			{
				grfx.FillRectangle(brush, area.Bounds);
			}
			style.DisposeResources();
		}

		/// <summary>
		/// Indicates the style applied to the clocks in the ScheduleAppointment objects.
		/// </summary>
		[DefaultValue(ClockStyle.Enhanced), Description("Indicates the style applied to the clocks in the ScheduleAppointment objects.")]
		public ClockStyle ClockStyle
		{
			get
			{
				return this.clockStyle;
			}
			set
			{
				if (this.clockStyle != value)
				{
					// Invalidate(true) also repaints child controls, since they may show
					// appointment clocks.
					this.clockStyle = value;
					this.Invalidate(true);
				}

			}
		}

		/// <summary>
		/// Inherit falls back to the control-wide m_AlphaMode; any other value is returned as set.
		/// </summary>
		internal AlphaMode GetTodayHighlightAlphaMode()
		{
			if (this.mTodayHighlight == AlphaMode.Inherit )
			{
				return this.m_AlphaMode;
			}
			else
			{
				return this.mTodayHighlight;
			}
		}

		/// <summary>
		/// Resolves Inherit in the same way as GetTodayHighlightAlphaMode, but for the edit
		/// highlight.
		/// </summary>
		internal AlphaMode GetEditHighlightAlphaMode()
		{
			if ( this.mEditHighlight == AlphaMode.Inherit )
			{
				return this.m_AlphaMode;
			}
			else
			{
				return this.mEditHighlight;
			}
		}

		/// <summary>
		/// Builds the appointment outline pen once and caches it in outLinePen; later calls return
		/// that pen for as long as the field stays set. A themed outline uses the image matrix's
		/// gradient pen, and otherwise a solid pen in appointmentOutLineColor is created.
		/// </summary>
		internal Pen GetAppOutLine()
		{
			if ( this.outLinePen  == null)
			{
				if (this.IsAreaControlByTheme(ThemedArea.AppointmetsOutLine))
				{
                    // imgMatrix is shared with the grid painters, so whichever paint needs it
                    // first loads the two embedded bitmaps. Magenta pixels are made transparent
                    // before the matrix is built, and a bitmap that failed to load is passed on as
                    // null.
                    if (this.imgMatrix == null)
                    {
                        Bitmap img = ScheduleResources.Bitmap(typeof(Schedule),
                        "Janus.Windows.Schedule.Build.Form1.bmp");

                        Bitmap imgMask = ScheduleResources.Bitmap(typeof(Schedule),
                            "Janus.Windows.Schedule.Build.Form1Mask.bmp");
                        if (img != null)
                            img.MakeTransparent(Color.Magenta);
                        if (imgMask != null)
                            imgMask.MakeTransparent(Color.Magenta);
                        
                        this.imgMatrix = new ImageMatrix(img, imgMask, this.IsWindowsXPSupported);
                    }
					

					this.outLinePen = this.imgMatrix.ToGradientPen();
				}
				else
				{
					this.outLinePen = new Pen(this.appointmentOutLineColor);	
				}
			}
			return outLinePen ;
		}

		/// <summary>
		/// Paints the week-style grid. Each column's visible intervals are filled through
		/// DrawColApp, each interval gets a bottom line, and the column gets its left and right
		/// edges.
		/// </summary>
		private void DrawGridWeek(System.Drawing.Graphics grfx, System.Drawing.Rectangle clippingRegion)
		{
			Pen gridPen = null;
			if (!this.IsAreaControlByTheme(ThemedArea.GridLine ))
			{
				gridPen = this.GridLinePen;
			}
			else
			{
                if (this.imgMatrix == null)
                {
                    Bitmap img = ScheduleResources.Bitmap(typeof(Schedule),
                    "Janus.Windows.Schedule.Build.Form1.bmp");

                    Bitmap imgMask = ScheduleResources.Bitmap(typeof(Schedule),
                        "Janus.Windows.Schedule.Build.Form1Mask.bmp");
                    if (img != null)
                        img.MakeTransparent(Color.Magenta);
                    if (imgMask != null)
                        imgMask.MakeTransparent(Color.Magenta);

                    this.imgMatrix = new ImageMatrix(img, imgMask, this.IsWindowsXPSupported);
                }

				gridPen = this.imgMatrix.ToGradientPen();
			}

			// An Office2003 grid line visual style overrides the theme choice, so the plain
			// GridLinePen is used even in a themed area.
			if (this.GetAreaVisualStyle(ScheduleArea.GridLine) == Janus.Windows.Schedule.VisualStyle.Office2003)
			{
				gridPen = this.GridLinePen;
			}

			// Four layered styles are built once per paint and handed to DrawColApp in the order
			// normal, alternate, work time, alternate work time. alternateYellow serves as the
			// work-time style, and printColors is layered on top of it for alternate work-time
			// intervals.
			ScheduleFormatStyle mainItems = new ScheduleFormatStyle(this.appointmentsFormatStyle);
			ScheduleFormatStyle alternateGray = mainItems.Intersect(this.alternateBackColorGray );
			ScheduleFormatStyle alternateYellow = mainItems.Intersect(this.alternateBackColorYellow);
			ScheduleFormatStyle printColors = alternateYellow.Intersect(this.printColors);
			
			int rowTop;
			int i;
			DayHeader colApp;
			Rectangle colBounds;
			Rectangle dirtyRect;
			foreach (DayColumn intervalRow in this.monthAreas)
			{
				rowTop = this.intervalRowsTop + this.ClientRectangle.Top;
				// Rows start at the row scroller's first visible row, so intervals scrolled off
				// the top are not visited.
				for (i = this.rowScroller.FirstVisibleRow; i < intervalRow.GetRows().Count; i++)
				{
					colApp = intervalRow.GetRows().GetAt(i);
					colBounds = colApp.Bounds;
					dirtyRect = Rectangle.Intersect(clippingRegion, colBounds);
					if (!dirtyRect.IsEmpty)
					{
						this.DrawColApp(grfx, colApp, mainItems, alternateGray, alternateYellow, printColors, intervalRow);
					
						grfx.DrawLine(gridPen,colBounds.Left + 1, colBounds.Bottom - 1, colBounds.Right , colBounds.Bottom - 1); 
						colBounds.Height -= 1;
						colBounds.X += 1;
						colBounds.Width -= 1;

						// rowTop advances one dayHeaderHeight per painted interval, and the loop
						// for this column stops once it reaches the client area's bottom.
						rowTop += this.dayHeaderHeight;
						if (rowTop >= this.ClientRectangle.Bottom)
						{
							break;
						}
					}
				}//end for i

				grfx.DrawLine(gridPen,intervalRow.Bounds.Left,intervalRow.Bounds.Top,intervalRow.Bounds.Left, intervalRow.Bounds.Bottom); 
				grfx.DrawLine(gridPen, intervalRow.Bounds.Right, intervalRow.Bounds.Top, intervalRow.Bounds.Right, intervalRow.Bounds.Bottom); 
				

			}

			// The four styles created above are released in the reverse of their creation order.
			printColors.DisposeResources();
			alternateYellow.DisposeResources();
			alternateGray.DisposeResources();
			mainItems.DisposeResources();
		}

		/// <summary>
		/// Accepts dates from midnight of the selection's start day up to, but not including, the
		/// selection end. Example: for a selection from 10 March 14:00 to 12 March 00:00, 10 and 11
		/// March return true and 12 March returns false.
		/// </summary>
		private bool IsValidDateForGradient(DateTime date)
		{
			if (date >= this.selectionRange.Start.Date && date < this.selectionRange.End)
			{
				return true;
			}
			return false;
			
		}

		/// <summary>
		/// Paints the month grid: the wallpaper first, then each dirty day cell with its
		/// background, right and bottom border, optional today gradient, and either a day header or
		/// the day number. Any exception thrown inside the body is caught and discarded, so
		/// painting ends at that point without reaching the caller.
		/// </summary>
		private void DrawGridMonth(System.Drawing.Graphics grfx, System.Drawing.Rectangle clippingRegion)
		{
			try
			{
				Pen gridPen = null;
				if (!this.IsAreaControlByTheme(ThemedArea.GridLine ))
				{
					gridPen = this.GridLinePen;
				}
				else
				{
					// The image matrix is built here when no earlier paint has created it.
					if (this.imgMatrix == null)
					{
						Bitmap img = ScheduleResources.Bitmap(typeof(Schedule),
							"Janus.Windows.Schedule.Build.Form1.bmp");

						Bitmap imgMask = ScheduleResources.Bitmap(typeof(Schedule),
							"Janus.Windows.Schedule.Build.Form1Mask.bmp");
						if (img != null)
							img.MakeTransparent(Color.Magenta);
						if (imgMask != null)
							imgMask.MakeTransparent(Color.Magenta);

						this.imgMatrix = new ImageMatrix(img, imgMask, this.IsWindowsXPSupported);
					}
					gridPen = this.imgMatrix.ToGradientPen();
				}
				// Day numbers are drawn at the top-right corner of the cell without wrapping.
				StringFormat strFormat = new StringFormat();
				strFormat.Alignment = StringAlignment.Far;
				strFormat.LineAlignment = StringAlignment.Near;
				strFormat.FormatFlags = StringFormatFlags.NoWrap;
				
				// The wallpaper is drawn first so that cell backgrounds and text paint over it.
				this.DrawWallPaper(grfx, this.ClientRectangle, this.BackColor, this.BackgroundImage, clippingRegion);

				ScheduleFormatStyle newStyle = null;
				Brush brush, brushForeColor;
				bool paintGradient = false;
				// The today gradient is on when gradientHughLight is True, or when it is Default
				// and the control's visual style is Office2003.
				if ( this.gradientHughLight == TriState.True 
					|| (this.VisualStyle == Janus.Windows.Schedule.VisualStyle.Office2003 && this.gradientHughLight == TriState.Default) )						
				{
					paintGradient = true;
				}
			
				Rectangle monthBounds,dirtyMonthRect,headerRect;
				Brush headerBrush;
				Pen gradientPen;
				Rectangle headerRectangle;
				foreach(DayColumn monthArea in this.monthAreas)
				{
					monthBounds = monthArea.Bounds;
					dirtyMonthRect = System.Drawing.Rectangle.Intersect(clippingRegion, monthBounds);
					if (!dirtyMonthRect.IsEmpty)
					{
						// Style layering: monthDaysFormatStyle is the base, even-numbered months
						// get alternatingMonthDaysFormatStyle on top, and then the cell's own
						// style is added. Example: a February cell (month 2) gets the alternating
						// layer and a March cell does not.
						newStyle = new ScheduleFormatStyle(this.monthDaysFormatStyle);
						if (monthArea.Date.Month %2 == 0)
						{
							newStyle = newStyle.Intersect(this.alternatingMonthDaysFormatStyle );
						}
						if (monthArea.Date != null)
						{
							newStyle = newStyle.Intersect(monthArea.GetFormatStyle());
						}
                        
						brush = newStyle.GetBackgroundBrush(monthBounds);
						
						if (brush != null)
						    grfx.FillRectangle(brush, monthBounds);
							
						// Each cell draws its own right and bottom borders at Right - 1 and Bottom
						// - 1, inside its bounds, so neighbouring cells' lines do not overlap.
						grfx.DrawLine(gridPen,monthBounds.Right - 1,monthBounds.Top, monthBounds.Right - 1, monthBounds.Bottom - 1); 
						grfx.DrawLine(gridPen,monthBounds.Left, monthBounds.Bottom - 1, monthBounds.Right - 1, monthBounds.Bottom - 1); 
						if ( paintGradient == true && monthArea.Date == System.DateTime.Today)
						{
							// The header strip is the top dayHeaderHeight of the cell, inset by
							// one pixel and narrowed by one more pixel so that it sits inside the
							// grid lines. Example: bounds (0,0,100,80) with dayHeaderHeight 20
							// give (0,0,100,20), then (1,1,98,18) after Inflate, then width 97.
							headerRectangle = monthBounds;
							headerRectangle.Height = this.dayHeaderHeight;
							headerRectangle.Inflate(-1,-1);
							headerRectangle.Width -= 1;
							
							// A 90-degree angle gives a vertical gradient from colour A at the top
							// to colour B at the bottom, and a single line in
							// gradientHughLightColor closes the strip.
							headerBrush = new LinearGradientBrush(headerRectangle,
								this.gradientHughLightColorA,this.gradientHughLightColorB,
								90);
							grfx.FillRectangle(headerBrush,headerRectangle);
							headerBrush.Dispose();
							headerBrush = null;

							gradientPen = new Pen(this.gradientHughLightColor);
							grfx.DrawLine(gradientPen,headerRectangle.Left,headerRectangle.Bottom - 1,
								headerRectangle.Right - 1,headerRectangle.Bottom - 1);
							
							gradientPen.Dispose();
							gradientPen = null;

							

							// Clearing the flag limits the today gradient to one cell per paint.
							paintGradient = false;
						}
                        
						// Days inside the selection range get a full day header through
						// DrawDayHeaderItemMonth. Other days get only their day text: in ForeColor
						// when the cell is in range, otherwise in the system gray text colour.
						if (this.IsValidDateForGradient(monthArea.Date))
						{
							headerRect = monthBounds;
							headerRect.Height = this.dayHeaderHeight;
							headerRect.Inflate(-1,-1);
							headerRect.Width -= 1;
							this.DrawDayHeaderItemMonth(grfx,headerRect,monthArea,monthArea.Date,strFormat);
						}
						else
						{
							monthBounds.Inflate(-1,-1);
							monthBounds.Width -=1;
							if (monthArea.IsInRange())
							{
								brushForeColor = new SolidBrush(this.ForeColor);
								if (brushForeColor != null)
									grfx.DrawString(
									monthArea.GetDayText(),
									newStyle.GetFont(this.MonthFont),
									brushForeColor, monthBounds, strFormat);
							}
							else
							{
								brushForeColor = new SolidBrush(SystemColors.GrayText);
								grfx.DrawString(
									monthArea.GetDayText(),
									newStyle.GetFont(this.MonthFont),
									brushForeColor, monthBounds, strFormat);
								brushForeColor.Dispose();
								brushForeColor = null;
							}
							monthBounds = monthArea.Bounds;
							monthBounds.X +=1;
							monthBounds.Y +=1;
						}
						
						newStyle.DisposeResources();
					}
				}

				// Resize bars appear only in DisplayOne mode after a header click. Otherwise their
				// bounds are emptied so that no bar area is left over from an earlier paint.
				if (this.DisplayOne && this.headerWasClicked )
				{
					this.DrawMonthResizeBars(grfx,false);
				}
				else
				{
					this.monthResizeBarsBounds = System.Drawing.Rectangle.Empty;
				}
				
            
			}
			catch
			{
			}
		}

        [DefaultValue(Appearance.Light3D)]
        [Category("Appearance")]        
		[Description("Determines the appearance of the headers in the Schedule")]
		public Appearance HeaderAppearance
		{
			get
			{
				return this.appearance;
			}
			set
			{
				// Values outside the Appearance enum throw InvalidEnumArgumentException before
				// anything changes.
				if (!System.Enum.IsDefined(typeof(Janus.Windows.Schedule.Appearance), value))
				{
					throw new InvalidEnumArgumentException();
				}
				if (this.appearance != value)
				{
					this.appearance = value;
					this.Invalidate();
					// In day view the headers are painted by the separate headerControl, so it has
					// to be invalidated on its own.
					if(this.View == Janus.Windows.Schedule.ScheduleView.DayView
						&&this.headerControl != null)
					{
						this.headerControl.Invalidate();
					}
				}
			}
		}


        [Category("Behavior")]
        [Description("Indicates whether the weekends should be compressed in one day")]
        [DefaultValue(false)]
        [Localizable(true)]		
        public bool CompressWeekEnds
        {
            get
            {
                return this.compressWeekEnds;
            }
            set
            {
                if (this.compressWeekEnds != value)
                {
                    this.compressWeekEnds = value;

                    // Only month view rebuilds its layout immediately; in other views the new
                    // value is just stored.
                    if (this.View == Janus.Windows.Schedule.ScheduleView.MonthView)
                    {
                        this.UpdateLayout();
                    }
                }
            }
        }
        

		/// <summary>
		/// Indicates whether an external or the internal image list should be used.
		/// </summary>
		[DefaultValue(ImageSource.ExternalImageList)]
		[Description("Indicates whether an external or the internal image list should be used.")]
		public ImageSource ImageSource
		{
			get
			{
				return this.imageSource;
			}
			set
			{
				// The value is stored without repainting, unlike the image index properties below.
				this.imageSource = value;
			}
		}

		internal Image[] Images
		{
			get
			{
				return this.images;
			}
		}

		/// <summary>
		/// The ImageList used when the ImageSource property is equal to InternalImageList.
		/// </summary>
		[Description("The ImageList used when the ImageSource property is equal to InternalImageList.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ImageList InternalImageList
		{
			get
			{
				// The internal image list is created on first access and kept afterwards.
				if (this.internalImageList == null)
                {
                    this.internalImageList = new ImageList();
                }
				return this.internalImageList;
			}
			
		}
		[Description("Represents the image list index value of the image displayed in an appointment with reminder.")]
		[DefaultValue(-2)]
		[TypeConverter(typeof(Janus.Windows.Schedule.Design.ImageIndexConverter))]
		[Editor(typeof(Janus.Windows.Schedule.Design.ImageIndexEditor), typeof(UITypeEditor))]
		public int ReminderImageIndex
		{
			get
			{
				return this.reminderImageIndex;
			}
			set
			{
				// Repaints only when the index actually changes.
				if (this.reminderImageIndex != value )
				{
					this.reminderImageIndex = value;
					this.Invalidate();
				}
			}
		}
		[Description("Represents the image list index value of the image displayed in an exception of a recurrence pattern."),
		DefaultValue(-2),
		TypeConverter(typeof(Janus.Windows.Schedule.Design.ImageIndexConverter)),
		Editor(typeof(Janus.Windows.Schedule.Design.ImageIndexEditor), typeof(UITypeEditor))]
		public int RecurrenceExceptionImageIndex
		{
			get
			{
				return this.recurrenceExceptionImageIndex;
			}
			set
			{
				if (this.recurrenceExceptionImageIndex != value )
				{
					this.recurrenceExceptionImageIndex = value;
					this.Invalidate();
				}
			}
		}
		[Description("Represents the image list index value of the image displayed in an occurrence of a recurrence pattern."),
		DefaultValue(-2),
		TypeConverter(typeof(Janus.Windows.Schedule.Design.ImageIndexConverter)),
		Editor(typeof(Janus.Windows.Schedule.Design.ImageIndexEditor), typeof(UITypeEditor))]
		public int RecurrenceImageIndex
		{
			get
			{
				return this.recurrenceImageIndex;
			}
			set
			{
				if (this.recurrenceImageIndex != value )
				{
					this.recurrenceImageIndex = value;
					this.Invalidate();
				}
			}
		}
		
		/// <summary>
		/// The collection of images available to the ScheduleAppointment objects
		/// </summary>
		[Category("Appearance")]
		[DefaultValue(null)]
		[Description("The collection of images available to the ScheduleAppointment objects")]
		public ImageList ImageList
		{
			get
			{
				return this.imageList;
			}
			set
			{
				// optionsChanged is set and a repaint requested only while the external list is
				// the active source, since otherwise the internal list is the one drawn.
				if (this.imageList != value)
				{
					this.imageList = value;
					if (this.imageSource == ImageSource.ExternalImageList )
					{
						this.optionsChanged = true;
						this.Invalidate();
					}
				}
			}
		}

		internal System.Windows.Forms.ImageList ImageListDefined
		{
			get
			{
				// Chooses the list the painters use: imageList for ExternalImageList, and for any
				// other source the lazily created internal list.
				if (this.imageSource == ImageSource.ExternalImageList)
				{
					return this.imageList;
				}
				return this.InternalImageList;
			}
		    
		}
		#endregion

		#region Private Methods

		/// <summary>
		/// Gets the area of the Schedule at the cursor location.
		/// </summary>
		public HitTest HitTest()
		{
			// Cursor.Position is in screen coordinates, so it is converted to client coordinates
			// before testing.
			Point pt = Cursor.Position;
			pt = PointToClient(pt);
			return HitTest(pt.X, pt.Y);
		}

		/// <summary>
		/// Gets the area of the Schedule at the specified location.
		/// </summary>
		public HitTest HitTest(Point pt)
		{
			return HitTest(pt.X, pt.Y);
		}

		/// <summary>
		/// Gets the area of the Schedule at the specified location.
		/// </summary>
		public HitTest HitTest(int x, int y)
		{
			// Precedence: points outside the client area give None, and an appointment wins over
			// everything else. In day view come the header, then the all-day area, then the time
			// navigator strip; other views check only for a header. Anything left is Schedule.
			if (this.ClientRectangle.Contains(x, y))
			{
				if (this.GetAppointmentAt(x, y) != null)
				{
					return Janus.Windows.Schedule.HitTest.Appointment;
				}

				if (this.view == Janus.Windows.Schedule.ScheduleView.DayView )
				{
					if (this.headerControl != null)
					{
						if (this.headerControl.Bounds.Contains(x, y))
						{
							if (this.headerControl.GetHeaderAt(new Point(x, y)) != null )
							{
								return Janus.Windows.Schedule.HitTest.Header;
							}
							foreach(DayColumn monthArea in this.headerControl.MonthAreas)
							{
								if (monthArea.Bounds.Contains(x, y))
								{
									return Janus.Windows.Schedule.HitTest.AllDayArea;
								}
							}

						}
					
						// The time navigator strip runs from the client's left edge and the
						// header's bottom, is dayAreaLeft - 5 wide, and reaches down to
						// TimeNavigatorBottomPos. Example: with dayAreaLeft 60, a header bottom of
						// 40 and TimeNavigatorBottomPos 500, it is 55 wide and 460 high starting
						// at y = 40.
						Rectangle bounds = new Rectangle(this.ClientRectangle.Left,
							this.headerControl.Bottom,
							this.dayAreaLeft - 5,
							this.TimeNavigatorBottomPos - this.headerControl.Bottom);

						if (bounds.Contains(x, y))
						{
							return Janus.Windows.Schedule.HitTest.TimeNavigator;
						}
					}

				}
				else
				{
					if (this.GetHeaderAt(x, y) != null )
					{
						return Janus.Windows.Schedule.HitTest.Header;
					}
				}
				return Janus.Windows.Schedule.HitTest.Schedule;
			}
			return Janus.Windows.Schedule.HitTest.None;
		}

		/// <summary>
		///Gets the appointment at the HitTest location (or null if the location is not over an appointment).
		/// </summary>
		public ScheduleAppointment GetAppointmentAt()
		{
			Point pt = Cursor.Position;
			pt = PointToClient(pt);
			return GetAppointmentAt(pt.X, pt.Y);
		}

		/// <summary>
		///Gets the appointment at the HitTest location (or null if the location is not over an appointment).
		/// </summary>
		public ScheduleAppointment GetAppointmentAt(Point pt)
		{
			return GetAppointmentAt(pt.X, pt.Y);
		}

		/// <summary>
		///Gets the appointment at the HitTest location (or null if the location is not over an appointment).
		/// </summary>
		public ScheduleAppointment GetAppointmentAt(int x, int y)
		{
			// appointmentBoundsDay is searched before appointmentBoundsCommon, and within each
			// list the first renderer containing the point wins, so where bounds overlap the list
			// order decides. The common list is searched only in day view.
			if (this.appointmentBoundsDay != null)
			{
				foreach (AppointmentRenderer app in this.appointmentBoundsDay)
				{
					if (app.Bounds.Contains(x, y))
					{
						return app.Appointment;
					}
				}
			}
            
			if (this.view == Janus.Windows.Schedule.ScheduleView.DayView )
			{
				foreach(AppointmentRenderer app in this.appointmentBoundsCommon)
				{
					if (app.Bounds.Contains(x, y))
					{
						return app.Appointment;
					}
				}

			}
			return null;

		}
        
		public ScheduleAppointmentOwner GetOwnerAt(Point pt)
		{
			return this.GetOwnerAt(pt.X, pt.Y);
		}

		public ScheduleAppointmentOwner GetOwnerAt()
		{
			Point pt = this.PointToClient(Cursor.Position);
			return this.GetOwnerAt(pt);
		}

		public ScheduleAppointmentOwner GetOwnerAt(int x, int y)
		{
			// All overloads end here; the lookup itself is done by FindOwnerAt.
			return this.FindOwnerAt(x,y);
		}


		/// <summary>
		/// Gets the date at the HitTest point.
		/// </summary>
		public DateTime GetDateAt()
		{
			Point pt = Cursor.Position;
			pt = PointToClient(pt);
			return GetDateAt(pt.X, pt.Y);
		}

		/// <summary>
		///Gets the date at the HitTest point.
		/// </summary>
		public DateTime GetDateAt(Point pt)
		{
			return GetDateAt(pt.X, pt.Y);
		}

		/// <summary>
		///Gets the date and time at the HitTest point.
		/// </summary>
		public DateTime GetDateTimeAt()
		{
			Point pt = Cursor.Position;
			pt = PointToClient(pt);
			return GetDateTimeAt(pt.X, pt.Y);
		}

		/// <summary>
		///Gets the date and time at the HitTest point.
		/// </summary>
		public DateTime GetDateTimeAt(Point pt)
		{
			return GetDateTimeAt(pt.X, pt.Y);
		}
        /// <summary>
        /// Gets the time at HitTest point
        /// </summary>
		public TimeSpan GetTimeAt(Point pt)
		{
			return GetTimeAt(pt.X, pt.Y);
		}

		/// <summary>
		/// Gets the time at the HitTest point.
		/// </summary>
		public TimeSpan GetTimeAt()
		{
			Point pt = Cursor.Position;
			pt =PointToClient(pt);
			return GetTimeAt(pt.X, pt.Y);
		}

        /// <summary>
		///Gets the time at the HitTest point.
		/// </summary>
		public TimeSpan GetTimeAt(int x, int y)
		{
			// Simple views take the time from GetSimpleDateTimeAt. Otherwise the time of the
			// interval under the point is returned, or TimeSpan.Zero when there is no interval,
			// which includes every point outside day view because GetIntervalAreaAt returns null
			// there.
			if (this.UsesSimpleView())
				return this.GetSimpleDateTimeAt(x, y).TimeOfDay;
			DayHeader area = this.GetIntervalAreaAt(x, y);
			if (area != null)
			{
                return area.GetDate().TimeOfDay;
			}
			return TimeSpan.Zero;
		}

		/// <summary>
		///Gets the date at the HitTest point.
		/// </summary>
		public DateTime GetDateAt(int x, int y)
		{
			// In day view each column's test rectangle is stretched to start at x = 0 and is
			// tested at the column's own top, so only x decides the match, and the first column in
			// list order whose right edge lies beyond x is chosen. Example: for columns spanning
			// 50–150 and 150–250, x = 20 picks the first column and x = 200 picks the second.
			if (this.UsesSimpleView())
				return this.GetSimpleDateTimeAt(x, y).Date;
			DateTime start;
			if (this.view == Janus.Windows.Schedule.ScheduleView.DayView)
			{
				Rectangle rect = Rectangle.Empty;
                
				foreach(DayColumn colApp in this.monthAreas)
				{
					rect = colApp.Bounds;
					rect.Width += rect.Left;
					rect.X = 0;
					if (rect.Contains(x, colApp.Bounds.Top))
					{
						//hit!!!
						start = colApp.Date;
						return start.Date;
					}
				}

				
			}
			else //month view
			{
				foreach(DayColumn monthArea in this.monthAreas)
				{
					if (monthArea.Bounds.Contains(x,y))
					{
						//hit!!!
						start = monthArea.Date;
						return start.Date;
					}
				}
			}

			// When no cell matches, the first entry of dates is used, or today when dates is
			// empty; the result is always at midnight.
			if (this.Dates.Count > 0)
			{
                start = this.dates[0];
				return start.Date;
			}
			
			start = DateTime.Today;
			return start.Date;

		}

		/// <summary>
		///Gets the date and time at the HitTest point.
		/// </summary>
		public DateTime GetDateTimeAt(int x, int y)
		{
			// Outside day view the result is the date alone at midnight. In day view the time of
			// the interval under the point is added to it.
			if (this.UsesSimpleView())
				return this.GetSimpleDateTimeAt(x, y);
			DateTime date = this.GetDateAt(x, y);
			if (this.view == Janus.Windows.Schedule.ScheduleView.DayView)
			{
				TimeSpan time = this.GetTimeAt(x, y);
				return date.Add(time);
			}
			return date;
		}

		/// <summary>
		/// Uses the same x-only stretching as GetDateAt in day view, but tests the given y; other
		/// views test the cell bounds as they are. Returns null when no cell contains the point.
		/// </summary>
		internal DayColumn GetMonthAreaAt(int x, int y)
		{
			Rectangle rect = Rectangle.Empty;
			foreach (DayColumn monthArea in this.monthAreas)
			{
				rect = monthArea.Bounds;
				if (this.view == Janus.Windows.Schedule.ScheduleView.DayView)
				{
					rect.Width += rect.Left;
					rect.X = 0;
				}
				if (rect.Contains(x, y))
				{
					return monthArea;
				}

			}

			return null;
		}
        
		/// <summary>
		/// Finds the day-view column under the point, then the interval row within it, stretching
		/// both rectangles to start at x = 0. Returns null when nothing matches and in every view
		/// other than day view.
		/// </summary>
		internal DayHeader GetIntervalAreaAt(int x, int y)
		{
			if (this.view == Janus.Windows.Schedule.ScheduleView.DayView)
			{
				Rectangle rect = Rectangle.Empty;

				foreach(DayColumn colApp in this.monthAreas)
				{
					rect = colApp.Bounds;
					rect.Width += rect.Left;
					rect.X = 0;
					if (rect.Contains(x, y))
					{
						//hit!!!
						foreach(DayHeader area in colApp.GetRows())
						{
							rect = area.Bounds;
							rect.Width += rect.Left;
							rect.X = 0;
							if (rect.Contains(x, y))
							{
								//hit!!
								return area;
							}
						}
						return null;
					}
				}

				
			}
			else //month view
			{
				return null;
			}
            return null;
        }

		/// <summary>
		/// The base style is chosen by month parity. Here the even-month style replaces
		/// monthDaysFormatStyle instead of being layered on top of it as DrawGridMonth does; the
		/// cell's own style is then added.
		/// </summary>
		internal ScheduleFormatStyle GetControlStyle(DayColumn monthArea)
		{
			ScheduleFormatStyle newStyle = null;
			if (monthArea.Date.Month %2 == 0)
			{
				newStyle = new ScheduleFormatStyle(this.alternatingMonthDaysFormatStyle);
			}
			else
			{
				newStyle = new ScheduleFormatStyle(this.monthDaysFormatStyle);
			}
			if (monthArea.Date != null)
			{
				newStyle = newStyle.Intersect(monthArea.GetFormatStyle());
			}
			return newStyle;
		}

		/// <summary>
		/// Header style for a column: headersFormatStyle with the column's own style layered on
		/// top.
		/// </summary>
		internal ScheduleFormatStyle GetDayHeaderStyle(DayColumn monthArea)
		{
			ScheduleFormatStyle newStyle = new ScheduleFormatStyle(this.headersFormatStyle);
			if (monthArea.Date != null)
			{
				newStyle = newStyle.Intersect(monthArea.GetFormatStyle());
			}
			return newStyle;
		}

		/// <summary>
		/// Paints the day-view grid. It draws the wallpaper, then fills each dirty column below its
		/// header strip with the header style plus the column's style, then draws the right and
		/// bottom lines. After that it draws the day header area, the optional resize bars and, in
		/// FlatBorderless appearance, a centre line.
		/// </summary>
		private void DrawGridDay(System.Drawing.Graphics grfx, System.Drawing.Rectangle clippingRegion)
		{
			Pen gridPen = null;
			// The image matrix is prepared whenever visual styles are allowed, so it already
			// exists when the themed branch below asks it for a gradient pen.
			if (this.AllowVisualStyles && this.imgMatrix == null)
			{
				Bitmap img = ScheduleResources.Bitmap(typeof(Schedule),
					"Janus.Windows.Schedule.Build.Form1.bmp");

				Bitmap imgMask = ScheduleResources.Bitmap(typeof(Schedule),
					"Janus.Windows.Schedule.Build.Form1Mask.bmp");
				if (img != null)
					img.MakeTransparent(Color.Magenta);
				if (imgMask != null)
					imgMask.MakeTransparent(Color.Magenta);
				
				this.imgMatrix = new ImageMatrix(img, imgMask, this.IsWindowsXPSupported);
			}

			if (!this.IsAreaControlByTheme(ThemedArea.GridLine ))
			{
				gridPen = this.GridLinePen;
			}
			else
			{
				gridPen = this.imgMatrix.ToGradientPen();
			}

		    ScheduleFormatStyle command = null;

			this.DrawWallPaper(grfx, this.ClientRectangle, this.BackColor, this.BackgroundImage, clippingRegion);

			Brush brushItems;
			foreach(DayColumn intervalRow in this.monthAreas)
			{
				Rectangle bounds = intervalRow.Bounds;
				Rectangle dirtyBgRect = System.Drawing.Rectangle.Intersect(clippingRegion, bounds);

				if (!dirtyBgRect.IsEmpty)
				{
					// The fill starts below the day header strip. Example: column bounds
					// (100,0,120,600) with dayHeaderHeight 24 give a fill of (100,24,120,576).
					bounds.Y += this.dayHeaderHeight;
					bounds.Height -= this.dayHeaderHeight;
					command = new ScheduleFormatStyle(this.headersFormatStyle);

					if (intervalRow.Date != null)
					{
						command = command.Intersect(intervalRow.GetFormatStyle());
					}

					brushItems = command.GetBackgroundBrush(bounds);
					
					if (brushItems != null)
					    grfx.FillRectangle(brushItems, bounds);

					grfx.DrawLine(gridPen,bounds.Right -1, bounds.Top,bounds.Right -1 , bounds.Bottom ); 
					grfx.DrawLine(gridPen,bounds.Left, bounds.Bottom -1, bounds.Right,bounds.Bottom -1); 
					
					command.DisposeResources();
				}
			}

			// Day headers are drawn after the column backgrounds so that they sit on top.
			this.DrawDayHeaderArea(grfx);

			if (this.DisplayOne && this.headerWasClicked )
			{
				this.DrawMonthResizeBars(grfx,false);
			}
			else
			{
				this.monthResizeBarsBounds = System.Drawing.Rectangle.Empty;
			}


			int appPos ;
			if (this.appearance == Appearance.FlatBorderless)
			{
				// In FlatBorderless appearance a vertical grid line is drawn at half the client
				// width, across its full height.
				appPos = this.ClientRectangle.Width / 2;
				grfx.DrawLine(gridPen,appPos, this.ClientRectangle.Top,appPos , this.ClientRectangle.Bottom); 
			}
			if (command != null)
				command.DisposeResources();
		}

		/// <summary>
		/// <para>
		/// Attempts to remove a ScheduleAppointment from the underling data source, as the ScheduleAppointment is an occurrence of a recurrence pattern.
		/// </para>
		/// <para>
		/// Raises the RemovingRecurrentAppointment, if the removal of a recurring ScheduleAppointment requires to remove the ScheduleAppointment from the collection, because a single ScheduleAppointment is not allowed to remove itself from its collection.
		/// RemovingRecurrentAppointment enables the user to cancel the removal of a recurrent ScheduleAppointment, if a ScheduleAppointment to be deleted is an occurrence of recurrence.
		/// When an occurrence of a recurrence is deleted, the Schedule create an exception to the master in the underling data source.
		/// </para>
		/// </summary>
		internal void RemoveRecurrentAppointment(ScheduleAppointment app)
		{
			// Handlers of RemovingRecurrentAppointment can cancel, in which case nothing is
			// changed. They can also set DeleteTheSeries to delete the master instead of only this
			// occurrence.
			RemovingRecurrentAppointmentEventArgs evArgs = new RemovingRecurrentAppointmentEventArgs(app);

			this.OnRemovingRecurrentAppointment(evArgs);

			if (evArgs.Cancel == false)
			{
				if (app.Selected)
				{
					this.UnselectAppointment(app);
				}

				if (evArgs.DeleteTheSeries == true)
				{
					app.MasterAppointment.Delete();
				}
				else
				{
					// The flag stays on while CreateException runs. The Add branch of
					// AppointmentCollectionAction reads it to end the row's edit and set
					// IgnoreCollectionChange. It is cleared again whether or not the exception was
					// created.
					app.IsBeingDeletedFromRecurrencePattern = true;
					if (app.CreateException())
					{
						app.IsBeingDeletedFromRecurrencePattern = false;
						app.Exception.Deleted = true;
					}
					else
					{
						app.IsBeingDeletedFromRecurrencePattern = false;
						// When no exception could be created, the method returns early and
						// RecurrentAppointmentRemoved is not raised.
						return;
					}
				}

			
				AppointmentEventArgs args = new AppointmentEventArgs(app);
				OnRecurrentAppointmentRemoved(args);

			}
			
		}

		/// <summary>
		/// Asks for a full layout rebuild on the next paint. It disposes the tooltip's month area
		/// and empties the bounds of the common appointment renderers, so hit tests miss them until
		/// they are laid out again. In day view it also flags the header control, and it repaints
		/// child controls as well.
		/// </summary>
		internal void UpdateLayout()
		{
			this.justUpdateLayout = true;
			if (this.monthAreaForTooltip != null)
			{
				this.monthAreaForTooltip.Dispose();
				this.monthAreaForTooltip = null;
			}
			foreach(AppointmentRenderer app in this.appointmentBoundsCommon)
			{
				app.Bounds = Rectangle.Empty;
			}
			if (this.view == Janus.Windows.Schedule.ScheduleView.DayView && this.headerControl != null)
			{
				this.headerControl.HasLayoutUpdated = true;
			}
			this.Invalidate(true);
		}
		// Refreshes the appointments by an Add or Remove action on the collection
		internal void RefreshAppointments(ScheduleAppointment sender, bool updateLayout)
		{
			// For masters and non-recurring appointments, membership in recurrenceAppointments
			// follows RecurrencePattern: a pattern adds the appointment once, and no pattern
			// removes it. Occurrences and exceptions are not touched here.
			this.needRefreshAppearanceDictionaries = true;
			this.optionsChanged = true;
			// Remove or add the SA from/to the recurrent appiontments list
			if (sender.RecurrenceState == RecurrenceState.Master || sender.RecurrenceState == RecurrenceState.NotRecurring )
			{
				if (sender.RecurrencePattern == null)
				{
                    if (this.recurrenceAppointments.Contains(sender))
                    {
                        this.recurrenceAppointments.Remove(sender);
                    }
				}
				else
				{
					if (!this.recurrenceAppointments.Contains(sender))
					{
						this.recurrenceAppointments.Add(sender);
					}
				}
			}

            
			if (updateLayout)
			{
				this.RefreshOccurrenceLayout(sender);
			}
            // QueryAppointment is raised after the list and layout updates, and only then is a
            // repaint requested.
            this.OnQueryAppointment(EventArgs.Empty);
            this.Invalidate();
			
		}

		/// <exclude />
		internal void AppointmentCollectionAction(ScheduleAppointmentCollection coll, ScheduleAppointment app, EditType type)
		{
			// Central handler for edits of appointment collections, switched on EditType. The main
			// Appointments collection and other collections follow different paths on Add and
			// Remove. Every path except the early return in Remove ends by setting optionsChanged
			// and invalidating.
			int index;
			switch (type)
			{
				case EditType.Add :

					if (coll == this.Appointments)
					{
						if (!this.recurrenceAppointments.Contains(app))
						{
							if (app.RecurrencePattern != null)
							{	
								this.RefreshAppointments(app, false);
							}
							this.recurrenceAppointments.Add(app);
						}


						app.RaiseStateChanged(false, true);

						//verify if the filter conditions is enabled
						if (this.FilterConditionApplied != null )
						{
							// A missing schedule is assigned before Execute so that the filter can
							// read it. Afterwards the field stays set for appointments that fail
							// the filter and are detached, and is set to null for those that pass.
							if (app.Schedule == null)
							{
								app.schedule = this;
							}
							if (!this.FilterConditionApplied.Execute(app))
							{
								// removingByFilter is on only while the appointment is detached,
								// which marks that detach as caused by the filter.
								app.removingByFilter = true;
								this.Appointments.Detach(app);
								app.schedule = this;
								app.removingByFilter = false;
							}
							else
							{
								app.schedule = null;
							}
						}
					}
					else
					{
						this.ValidateMaxInterval(app);
                        
						if (app.RecurrencePattern != null)
						{	
							this.RefreshAppointments(app, false);
						}

						if (app.IsBeingDeletedFromRecurrencePattern)
						{
							if (app.DataRow is IEditableObject)
							{
								((IEditableObject)app.DataRow).EndEdit();
							}
							this.IgnoreCollectionChange = true;
							app.IsBeingDeletedFromRecurrencePattern = false;
							app.schedule = null;
							app.schedule = null;
						}
					
						// A master's exception appointments are also added to
						// recurrenceAppointments.
						if (app.RecurrenceState == RecurrenceState.Master
							&& app.RecurrencePattern != null 
							&& app.RecurrencePattern.Exceptions.Count > 0)
						{
							foreach (RecurrenceException ex in app.RecurrencePattern.Exceptions)
								this.recurrenceAppointments.Add(ex.Appointment);
						}

					}
					break;
				case EditType.Change :
					this.RefreshOccurrenceLayout(app);
					break;
				case EditType.Remove :
					// While this appointment is the recurrence being deleted and no exception has
					// been created yet, the removal is ignored completely, with no repaint.
					if (this.deletingRecAppointment != null && this.deletingRecAppointment.Appointment.Equals(app) && !this.ExceptionHasBeenCreated())
					{
						return;
					}

					if (app.Selected)
					{
						this.UnselectAppointment(app);
					}
					if (app.RecurrencePattern != null && this.recurrenceAppointments.Contains(app) )
					{
						// Clearing the pattern before calling RefreshAppointments makes that call
						// take the appointment out of recurrenceAppointments and refresh its
						// occurrence layout.
						app.RecurrencePattern = null;
                        if (this.recurrenceAppointments.Contains(app))
						{
							this.RefreshAppointments(app, true);
						}
					}

					if (coll == this.Appointments)
					{
						if (this.RecurrentToBeDeleted == app)
						{
							this.UnselectAppointment(app);
						}
						// The index is saved and restored around InternalRemove, so the removed
						// appointment keeps reporting its former position.
						index = app.Index;
						this.InternalRemove (app);
						app.SetIndex(index);

						this.recurrenceAppointments.Remove(app);
						// A bound appointment's row leaves the list with it (the rows after it move up).
						if (this.allAppointments.Contains(app))
						{
							// dataRowIndex is kept across RemoveFromDataSource in the same way
							// before the appointment is detached from allAppointments.
							index = app.dataRowIndex;
							this.RemoveFromDataSource(app);
							app.dataRowIndex = index;
							this.allAppointments.Detach(app);
						}
					}
					else
					{
						// For other collections, an appointment that is still in Appointments is
						// removed through that collection. Otherwise one with a non-negative index
						// is removed internally.
						if (this.Appointments.Contains(app))
						{
							this.Appointments.Remove(app);
						}
						else if (app.Index >= 0)
						{
							this.InternalRemove (app);
						}
					}
					break;
				case EditType.Clear :
					// Clearing resets the item position info and drops every selection.
					this.SetScheduleItemPosInfo(null);
					this.DeselectAll();
					this.SelectedAppointments.Clear();
					break;

			}
			
            // In day view, removing an appointment that lasts a whole day or more also sets
            // justUpdateLayout. Example: 24 hours gives TotalDays 1.0 and sets it; 23 hours gives
            // about 0.96 and does not. Because of the && order, app.Duration is read only for
            // Remove.
            if (this.view == Janus.Windows.Schedule.ScheduleView.DayView && type == EditType.Remove && app.Duration.TotalDays >= 1.0)
			{
				this.justUpdateLayout = true;
			}
			this.optionsChanged = true;
			this.Invalidate (true);
            
		}

		/// <summary>
		/// Marks the appearance dictionaries and options as stale and repaints the control and its
		/// children, so the next paint rebuilds them.
		/// </summary>
		internal void RefreshOptions()
		{
			this.needRefreshAppearanceDictionaries = true;
			this.optionsChanged = true;
			this.Invalidate(true);
		}

        #endregion //Private Methods

        #endregion //Implementation
	}
}
