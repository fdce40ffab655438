/*
 * Holds the appearance, date and layout members of the Schedule control: arranging all-day
 * appointments, alpha and font defaults, background and watermark drawing, building the displayed
 * week, hour and working-time ranges, scrolling a date into view, and finishing a drag. Most
 * setters store the new value only when it differs, then call Invalidate or UpdateLayout. Font
 * changes go through UpdateFonts, which derives ownerItemHeight, rowHeight and, in DayView,
 * headerHeight; ArrangeAppointments can grow headerHeight later. SetDate rebuilds the dates list
 * from a date, FirstDayOfWeek and WorkWeek, and dates then drives DateRange, IsValidRange and
 * EnsureVisible. The flag appointmentsLayoutDirty is shared: setters and FinishDragOperation raise
 * it so the next arrangement fetches appointments again instead of re-sorting the cached list.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.ComponentModel;
using Janus.Windows.Common;

namespace Janus.Windows.Schedule
{   
    public partial class Schedule : ScrollableBase,IJanusControl
    {        
        /// <summary>
        /// This returns true only when the all-day area had to grow and headerControl exists, in which case
        /// the layout was already redone with g.
        /// </summary>
        private bool ArrangeAppointments(Graphics g)
        {           
           // The header's custom-position flag is cleared at the start of every arrangement pass,
           // before the all-day check, so it is reset even when the all-day area is hidden.
           if(headerControl != null)
           	headerControl._useCustomPosition = false;
           // Every month item is deselected, given empty bounds and has its hit test refreshed, so
           // its hit area matches the emptied bounds whatever the current view.
           foreach(AppointmentRenderer app in monthItems)
           {
           	app.IsSelected = false;
           	app.Bounds = Rectangle.Empty;
           	app.UpdateHitTest();           			           	
           }
           
           // With the all-day area hidden, allDayAppointments is left empty and nothing is arranged.
           if(!ShowAllDayArea)
           {
           	// allDayAppointments can still be null if no arrangement has run yet, so it is created
           	// here rather than cleared.
           	if(allDayAppointments == null)
           		allDayAppointments = new ArrayList();
            else
           		allDayAppointments.Clear();
           	return false;
           }
           
           // eapp holds the renderer of the all-day appointment currently being placed.
           AppointmentRenderer eapp = null;
           
           
           // When appointmentsLayoutDirty is set, the list is queried again from appointments;
           // otherwise the cached list is only re-sorted. The flag is not cleared in this method.
           if(appointmentsLayoutDirty)
           {           	
           	// The range runs from the start of the first item to the start of the last item in
           	// dayColumns.
           	DateRange range = new DateRange(dayColumns[0].GetDate(), dayColumns[dayColumns.Count - 1].GetDate());
           	// For a control that is not resource-aware but has CurrentOwner set, the lookup also
           	// passes selectedOwner.
           	if(!IsResourceAware && CurrentOwner != null)
           		allDayAppointments = appointments.GetAppointments(range, false, selectedOwner);
           	else
           		allDayAppointments = appointments.GetAppointments(range, false);
           }
           else
           {
           	// AppointmentDateComparer orders the cached list by date, so a list that came from an
           	// earlier query is arranged in date order.
           	AppointmentDateComparer comparer = new AppointmentDateComparer();
           	allDayAppointments.Sort(comparer);
           }

           // allDayAppointments can also hold appointments shorter than a day; the loop walks all
           // of them and places only those that qualify.
           foreach(ScheduleAppointment app in allDayAppointments)
           {
           	// Only appointments lasting at least 24 hours are placed: one from 9:00 to 9:00 the
           	// next day is arranged, but a 23-hour one is skipped even though it stays in
           	// allDayAppointments.
           	if(app.Duration.TotalHours >= 24)
           	{           		           		
	           	// GetAppointmentElement can return null, and then the appointment gets no bounds
	           	// and the header is not invalidated for it.
	           	eapp = GetAppointmentElement(app);
	           	if(eapp != null)
	           	{
	           		// Arrange sets eapp.Bounds, which the visibility test below reads.
	           		Arrange(eapp);
	           		// Appointments whose left edge lies before dayAreaLeft or past the client area are
	           		// hidden.
	           		if(eapp.Bounds.Left < dayAreaLeft || eapp.Bounds.Left > ClientRectangle.Right)
           				eapp.Bounds = Rectangle.Empty;
	           		
           			// The header is invalidated for every arranged appointment, including one
           			// whose bounds were just emptied.
           			if(headerControl != null)	           		
   						headerControl.Invalidate();
	           	}
           	}
           }
           // AssignAppointmentRows runs only after every qualifying all-day renderer has been
           // arranged.
           AssignAppointmentRows();
           monthItemIndex = 0;
           // The 2 pixels add a margin below the all-day rows. headerHeight only grows here and never
           // shrinks.
           int auxArea = AreaForAllDayAppointments + 2;
           // For example, a headerHeight of 44 with AreaForAllDayAppointments of 60 gives an
           // auxArea of 62, so the header grows to 62. An area of 40 gives 42 and leaves 44 as it
           // is.
           if(headerHeight < auxArea)
           {
           	headerHeight = auxArea;
           	// Without headerControl, headerHeight still grows, but the layout is not redone and
           	// false is returned.
           	if(headerControl != null)
           	{
           		headerControl.Height = headerHeight;
           		// The layout is rebuilt with the same Graphics, so the caller can tell from the
           		// true result that this has already happened.
           		UpdateLayout(g);
           		return true;
           	}
           }
           return false;
        }       
                           
        /// <summary>
        /// This is the fallback for format styles whose AlphaMode is Empty, so Empty itself is
        /// rejected here, unlike the back and fore color defaults below.
        /// </summary>
        [ DefaultValue(AlphaMode.Opaque)]
	    [Description("Determines the default AlphaMode used in format styles with AlphaMode empty.")]
	    public AlphaMode DefaultAlphaMode
	    {
		    get
		    {
			    return this.defaultAlphaMode;
		    }

		    set
		    {
                // The value is cast to int before Enum.IsDefined, so any number that is not a
                // named member, such as (AlphaMode)99, throws InvalidEnumArgumentException.
                if (!Enum.IsDefined(typeof(AlphaMode), (int)value))
                {
                    throw new InvalidEnumArgumentException();
                }
                if (AlphaMode.Empty == value)
                {
                    throw new InvalidOperationException(ScheduleStrings.GetString("DefaultAlphaMode_NotEmpty"));
                }

                // Only an actual change repaints the control; assigning the current value does
                // nothing.
                if (this.defaultAlphaMode != value)
                {
                    this.defaultAlphaMode = value;
                    this.Invalidate();
                }
            }
	    }
        
        /// <summary>
        /// Unlike DefaultAlphaMode, Empty is an accepted value here and is also the default.
        /// </summary>
        [ DefaultValue(AlphaMode.Empty)]
	    [Description("Represents the default BackColorAlphaMode used in format styles with BackColorAlphaMode empty.")]
        [Category("Format Styles")]
	    public AlphaMode DefaultBackColorAlphaMode
	    {
		    get
		    {
			    return this.defaultBackColorAlphaMode;
		    }

		    set
		    {
                // Undefined enum values are rejected in the same way as in DefaultAlphaMode.
                if (!Enum.IsDefined(typeof(AlphaMode), (int)value))
                {
                    throw new InvalidEnumArgumentException();
                }

                if (value != this.defaultBackColorAlphaMode)
                {
                    this.defaultBackColorAlphaMode = value;
                    this.Invalidate();
                }


            }
	    }
        
        /// <summary>
        /// Works like DefaultBackColorAlphaMode: Empty is allowed, undefined values throw, and only
        /// a change repaints.
        /// </summary>
        [ DefaultValue(AlphaMode.Empty)]
	    [Description("Represents the default ForeColorAlphaMode used in format styles with ForeColorAlphaMode empty.")]
        [Category("Format Styles")]
	    public AlphaMode DefaultForeColorAlphaMode
	    {
		    get
		    {
			    return this.defaultForeColorAlphaMode;
		    }

		    set
		    {
                if (!Enum.IsDefined(typeof(AlphaMode), (int)value))
                {
                    throw new InvalidEnumArgumentException();
                }

                if (value != this.defaultForeColorAlphaMode)
                {
                    this.defaultForeColorAlphaMode = value;
                    this.Invalidate();
                }

            }
	    }
        
        /// <summary>
        /// The default 0xff is 255, the top of the accepted range.
        /// </summary>
        [ Description("Determines the default alpha level used in format styles with Alpha property empty.")]
        [ DefaultValue(0xff)]
	    public int DefaultAlpha
	    {
		    get
		    {
			    return this.defaultAlpha;
		    }

		    set
		    {
                // The range is 0 to 255 inclusive, so -1 and 256 both throw
                // ArgumentOutOfRangeException before anything is stored.
                if (value < 0 || value > 255)
                    throw new ArgumentOutOfRangeException();
                
			    if(this.defaultAlpha != value)
			    {
				    this.defaultAlpha = value;
				    this.Invalidate();
			    }
		    }
	    }
        /// <summary>
        /// The flag is only stored; the setter does not repaint or relayout.
        /// </summary>
        [ DefaultValue(true)]
	    [Description("Indicates whether the Tab key is handled by the control to select items.")]
	    public bool AcceptsTab
        { 
            get{ return acceptsTab;}
            set { acceptsTab = value;}
        }        
                                               
        /// <summary>
        /// Fills with BackColor the part of destRect that lies inside bounds, then draws the image
        /// and the watermark using the part that lies inside clipRectangle. If destRect does not
        /// overlap bounds at all, for example destRect 0,0,100,100 with bounds 200,0,50,50, nothing
        /// is drawn, not even the watermark.
        /// </summary>
        internal void DrawBackgroundImage(Graphics g,Rectangle bounds, Rectangle clipRectangle,Image image,Rectangle destRect)
        {
            Rectangle rect1 = Rectangle.Intersect(destRect, bounds);
            if ((rect1.Width == 0) || (rect1.Height == 0))
                return;

            // The brush is disposed right after the fill, so each call creates its own brush.
            Brush backBrush = new SolidBrush(this.BackColor);
            g.FillRectangle(backBrush, rect1);
            backBrush.Dispose();
            backBrush = null;
            // rect1 is reused for the overlap with the clip; once the back color fill has run, a
            // zero overlap here stops only the image and watermark drawing.
            rect1 = Rectangle.Intersect(destRect, clipRectangle);
            if ((rect1.Width == 0) || (rect1.Height == 0))
                return;
           
            // With a null image, only the fill and the watermark are drawn. A
            // backgroundImageDrawMode other than the three handled cases draws no image.
            if(image != null)
            {
                switch (this.backgroundImageDrawMode)
                {
                    case ImageDrawMode.Tiled:
                        {
                            Utilities.DrawImageTiled(g, image, rect1, clipRectangle);
                            break;
                        }
                    case ImageDrawMode.Stretched:
                        {
                            Utilities.DrawImageStretched(g, image, rect1, clipRectangle);
                            break;
                        }
                    case ImageDrawMode.Centered:
                        {
                            Utilities.DrawImageCentered(g, image, rect1, clipRectangle);
                            break;
                        }
                }
            }
            // Going through the WatermarkImage property creates the watermark object if it is
            // missing, so the field used on the next line is set by then.
            if(this.WatermarkImage.Image != null)
            {
            	this.watermarkImage.DrawWatermark(g,clipRectangle);
            }
        }

        [Description("Indicates how to draw a watermark image in the background.")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [TypeConverter(typeof(ExpandableObjectConverter))]
        public ScheduleWatermarkImage WatermarkImage
        {
            get
            {
                // Created lazily and bound to this control, so the getter never returns null.
                if (watermarkImage == null)
                    watermarkImage = new ScheduleWatermarkImage(this);
                return watermarkImage;
            }
        }

        public bool ShouldSerializeWatermarkImage()
        {
            // The field is checked rather than the property, so a designer serialization check
            // does not create a watermark object.
            if (watermarkImage == null)
                return false;
            return watermarkImage.ShouldSerialize();
        }

        public void ResetWatermarkImage()
        {
            // Goes through the property, so resetting creates the watermark object if none exists
            // yet.
            WatermarkImage.Reset();
        }
        
         [Category("Appearance")]
         [DefaultValue(typeof(ImageDrawMode),"Stretched")]				         
         [Description("Specifies how the background image of the Schedule is drawn")]
        public ImageDrawMode BackgroundImageDrawMode
        {
        	get { return backgroundImageDrawMode;}
        	set
        	{
	            // Undefined ImageDrawMode values are rejected the same way as the alpha modes.
	            if(!Enum.IsDefined(typeof(ImageDrawMode),(int)value))
                {
                    throw new InvalidEnumArgumentException();
                }
                
                if (value != this.backgroundImageDrawMode)
                {
                    this.backgroundImageDrawMode = value;
                    // Only the ClientRectangle region is repainted.
                    this.Invalidate(ClientRectangle);                 
                }        	    
            }
        }        
        
        /// <summary>
        /// BackColor is redeclared only to pair it with ShouldSerializeBackColor and
        /// ResetBackColor, which treat SystemColors.Window as the default.
        /// </summary>
        new public Color BackColor
        {
        	get{return base.BackColor;}
        	set{base.BackColor = value;}
        }
        
        public bool ShouldSerializeBackColor()
        {
        	// Any color other than SystemColors.Window is serialized.
        	return !BackColor.Equals(System.Drawing.SystemColors.Window);
        }
        
        public void ResetBackColor()
        {
        	BackColor = System.Drawing.SystemColors.Window;
        }
        
		/// <summary>
		/// Fills dates with the week that contains d, starting on FirstDayOfWeek and keeping only
		/// WorkWeek days, then sets currentDate and raises DatesChanged. The two early branches
		/// assign Date and return without touching dates here.
		/// </summary>
		private void SetDate(DateTime d)
        {
        	// Near the end of the allowed range the week is not built here; Date is moved back
        	// instead. With a span longer than 7 days it moves to seven days before EndDay(maxDate),
        	// otherwise to FirstDay(minDate).
        	if(d.AddDays(7) > EndDay(maxDate))
        	{
        		if((EndDay(maxDate)).Subtract(FirstDay(minDate)).TotalDays > 7)
        		{
        			Date = EndDay(maxDate.AddDays(-7));
        			return;
        		}
        		else if(Date != FirstDay(minDate))
        		{
        			Date = FirstDay(minDate);
        			return;
        		}
        	}            
            
            // firstDay is decremented and then compared with DayOfWeek values, which run from
            // Sunday as 0 to Saturday as 6.
            int firstDay = GetDay(FirstDayOfWeek);
            firstDay--;
            int val = (int)d.DayOfWeek;
            // diff is the number of days from the week start back to d; each branch replaces the
            // initial 6. With firstDay 1 (Monday), a Wednesday (3) gives 3 - 1 = 2, and a Sunday
            // (0) gives 7 - (1 - 0) = 6.
            int diff = 6;
            if(val > firstDay)
            {
                diff = val - firstDay ;
            }
            else if(val == firstDay)
            {
                diff = 0;
            }
            else
            {
                diff = 7 - (firstDay - val);
            }
            // The time of day is dropped, so dates holds midnight values that match
            // Contains(date.Date) elsewhere.
            d = d.Date.AddDays(-diff);
            
            // end is exclusive, so the loop visits exactly seven consecutive days from the week
            // start.
            DateTime end = d.AddDays(7);           
            dates.Clear();
            for(;d < end;d = d.AddDays(1))
            {                
                // Only days in WorkWeek are kept, so dates can have gaps and can hold fewer than
                // seven days. The Contains check prevents duplicates.
                if ((ToWorkWeekFlag(d.DayOfWeek) & WorkWeek) == 0
                    || dates.Contains(d.Date))
                    continue;
                dates.Add(d);
            }            
            // currentDate becomes the first kept working day of the week, which can differ from d.
            // dates[0] needs at least one day to pass the WorkWeek filter.
            currentDate = dates[0];
            hourLayoutInvalid = true;
            OnDatesChanged(EventArgs.Empty);
        }
                
        private bool HasInvalidWorkWeek()
        {
        	if(view == ScheduleView.DayView)
	            foreach(DateTime d in dates)            
	                if ((ToWorkWeekFlag(d.DayOfWeek) & WorkWeek) == 0)                    
	                    return false;            
            return false;
        }
        
		public bool IsValidRange()
		{
			// dates must hold at least one date. This returns true only for consecutive days, such as
			// Monday to Friday; Monday and Wednesday alone return false.
			DateTime d = this.dates[0];
			for(int i = 1;i<this.dates.Count;i++)
			{
				DateTime d1 = this.dates[i];
				// Each date must be exactly one day after the one before, including the time of
				// day; SetDate stores midnight values, so only gaps make this fail.
				if(d1 != d.AddDays(1))
					return false;
				d = d.AddDays(1);
			}
			return true;
		}   
        
		[Browsable(false)]
	    [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public DateRange DateRange
		{
			get
			{
				// The range runs from the first to the last entry even when dates has gaps, so a
				// Monday and Wednesday list covers Tuesday too. An empty list gives
				// DateTime.MinValue for both ends.
				if(dates.Count > 0)
					return new DateRange(dates[0],dates[dates.Count - 1]);
				return new DateRange(DateTime.MinValue,DateTime.MinValue);
			}
		}        

        /// <summary>
        /// Unlike DayFont, this setter does not call UpdateFonts; it only relays out, and only in
        /// DayView.
        /// </summary>
        internal Font DayViewFont
        {
            get { return dayViewFont; }
            set
            {
                if (dayViewFont != value)
                {
                    dayViewFont = value;
                    if (view == ScheduleView.DayView)
                        UpdateLayout();
                }
            }
        }
        
		[Category("Fonts")]
        [Description("The font of the text displayed by the Schedule and the appointments on month view")]
        [Localizable(true)]
        public Font MonthFont
        {
            // The font is resolved in order: the explicit monthFont, then the font of the control
            // returned by Utilities.GetParent, then DefaultFont. A null field therefore means the
            // font is inherited.
            get
            {
                if (this.monthFont == null)
                {
                    Control control = Utilities.GetParent(this);
                    if (control == null)
                    {
                        return DefaultFont;
                    }
                    return control.Font;
                }
                return this.monthFont;
            }
            set
            {
                // Font does not overload ==, so this is a reference comparison: assigning a new
                // but equal Font still counts as a change.
                if (this.monthFont != value)
                {
                    this.monthFont = value;                    
                    // UpdateFonts reads the font of the current view, so it runs on every change,
                    // while the layout is redone only when MonthView is showing.
                    UpdateFonts();
                    if (view == ScheduleView.MonthView)
                        UpdateLayout();
                }
            }
        }  
        
        public bool ShouldSerializeMonthFont()
        {
        	// Only an explicit font is serialized; an inherited font leaves the field null.
        	return (this.monthFont != null);
        }
        
        public void ResetMonthFont()
        {
        	// Setting null brings back the inherited font described in the getter.
        	MonthFont = null;
        }
        
		[Localizable(true)]
        [Category("Dates/Times")]
        [Description("Indicates the working days of the week")]
        [TypeConverter(typeof(FlagsEnumConverter))]
        [Editor(typeof(FlagsEnumEditor),typeof(UITypeEditor))]        
        [DefaultValue(ScheduleDayOfWeek.Monday|ScheduleDayOfWeek.Tuesday|ScheduleDayOfWeek.Wednesday|ScheduleDayOfWeek.Thursday|ScheduleDayOfWeek.Friday)]
        public ScheduleDayOfWeek WorkWeek
        {
            get
            {
                return this.workWeek;
            }
            set
            {
            	// An unchanged value returns at once, so even None is accepted silently if it is
            	// already the current value; any new value of None throws before it is stored.
            	if(this.workWeek != value)
            	{
	                if (value == ScheduleDayOfWeek.None)
	                    throw new ArgumentException();
	                this.workWeek = value;
	                // When datesChanged is set, the displayed dates are rebuilt from currentDate and marked for
	                // re-arranging.
	                if(datesChanged)
	                {
		                // SetDate rebuilds dates with the new working days, for example dropping
		                // Friday from a Monday to Friday week leaves four dates.
		                SetDate(currentDate);
		                appointmentsLayoutDirty = true;
		            }
		            // The layout is redone whether or not the dates were rebuilt.
		            UpdateLayout();
	            }
            }
        }
		        
        /// <summary>
        /// Clears fields, owners, format conditions, the filter and the stored filters, then resets
        /// each listed format style, with one UpdateLayout at the end. Fonts, dates, hour ranges
        /// and working times are left as they are.
        /// </summary>
        public void Reset()
        {            
            fields.Clear();
            owners.Clear();            
            formatConditions.Clear();
            FilterCondition = null;
            storedFilters.Clear();
            
            hourBackgroundStyle.Reset();
            alternatingHourBackgroundStyle.Reset();
            alternatingWorkingHourBackgroundStyle.Reset();
            workingHourBackgroundStyle.Reset();
            selectedFormatStyle.Reset();
            selectedInactiveFormatStyle.Reset();
            allDayAreaBackgroundStyle.Reset();
            appointmentsFormatStyle.Reset();
            timeNavigatorFormatStyle.Reset();
            headersFormatStyle.Reset();
            weekDaysBackgroundStyle.Reset();
            monthDaysFormatStyle.Reset();
            alternatingMonthDaysFormatStyle.Reset();
            UpdateLayout();
        }
        
        /// <summary>
        /// Week layout starts from this day in SetDate.
        /// </summary>
        [Category("Dates/Times")]
        [ DefaultValue(ScheduleDayOfWeek.Sunday)]
        [Localizable(true)]
        [Description("The first day of the week as displayed in the Schedule")]
        public ScheduleDayOfWeek FirstDayOfWeek
        {
            get { return firstDayOfWeek; }
            set
            {
               if(this.firstDayOfWeek != value)
               {
               	firstDayOfWeek = value;
               	// Both firstDayOfWeek and actualFirstDayOfWeek take the new value.
               	actualFirstDayOfWeek = value;
                // The setter does not call SetDate, so dates keeps its current days until SetDate
                // runs again.
                UpdateLayout();
               }
            }
        }
                     
        [Category("Fonts")]
        [Description("The font of the text displayed by the Schedule and the appointments on week view.")]
        [Localizable(true)]
        public Font WeekFont
        {
            get
            {
                if (this.weekFont == null)
                {
                    Control control = Utilities.GetParent(this);
                    if (control == null)
                    {
                        return DefaultFont;
                    }
                    // Uses the same fallback chain as MonthFont: explicit font, parent font, then
                    // DefaultFont.
                    return control.Font;
                }
                return this.weekFont;
            }
            set
            {
                if (this.weekFont != value)
                {
                    this.weekFont = value;                    
                    UpdateFonts();
                    // The layout is redone only when WeekView is showing; UpdateFonts runs either
                    // way.
                    if (view == ScheduleView.WeekView)
                        UpdateLayout();
                }
            }
        }
        
        public bool ShouldSerializeWeekFont()
        {
        	return (this.weekFont != null);
        }
        
        public void ResetWeekFont()
        {
        	WeekFont = null;
        }
        
        /// <summary>
        /// Copies the ArrayList from GetAppointmentsAt into a typed array in the same order; no
        /// match gives an empty array, not null.
        /// </summary>
        public ScheduleAppointment[] GetAppointmentsFromDate(DateTime date)
        {
            ArrayList el = appointments.GetAppointmentsAt(date);
            ScheduleAppointment[] Array = new ScheduleAppointment[el.Count];
            
            int i = 0;
            foreach(ScheduleAppointment app in el)
            {
                Array.SetValue(app,i);
                i++;
            }
            return Array;
        }
                
        public ScheduleAppointment[] GetAppointmentsFromRange(DateRange range)
        {
            // Same copy as above, over every appointment returned for the range.
            ArrayList el = appointments.GetAppointments(range);
            ScheduleAppointment[] Array = new ScheduleAppointment[el.Count];
            int i = 0;
            foreach (ScheduleAppointment app in el)
            {
                Array.SetValue(app,i);
                i++;
            }
            return Array;
        }
        
        public ScheduleAppointment[] GetAppointmentsFromRange(DateRange range, ScheduleAppointmentOwner owner)
        {
        	// owner.Value is read only when the control is resource-aware; otherwise the owner is
        	// ignored and the range overload is used, so a null owner is not dereferenced on that
        	// path.
        	if(IsResourceAware)
	        {
	            ArrayList el = appointments.GetAppointments(range, owner.Value);                       
	            ScheduleAppointment[] Array = new ScheduleAppointment[el.Count];
	            int i = 0;
	            foreach (ScheduleAppointment app in el)
	            {
	                Array.SetValue(app,i);
	                i++;
	            }
	            return Array;
	        }
	        else
	        {
	        	return GetAppointmentsFromRange(range);
	        }
        }
        
        [ Localizable(true)]
        [ Category("Fonts")]
        [Description("The font of the text displayed by the Schedule and the appointments on day view")]
        public Font DayFont
        {
            get
            {
                // Same fallback chain as MonthFont and WeekFont.
                if (this.dayFont == null)
                {
                    Control control = Utilities.GetParent(this);
                    if (control == null)
                    {
                        return DefaultFont;
                    }
                    return control.Font;
                }
                return this.dayFont;
            }
            set
            {
                if (this.dayFont != value)
                {
                    this.dayFont = value;                    
                    UpdateFonts();
                    // The layout is redone only when DayView is showing.
                    if (view == ScheduleView.DayView)
                        UpdateLayout();
                }
            }
        }  
        
        public bool ShouldSerializeDayFont()
        {
        	return (this.dayFont != null);
        }
        
        public void ResetDayFont()
        {
        	DayFont = null;
        }
        
        protected override void OnParentFontChanged(EventArgs e)
        {
            base.OnParentFontChanged(e);
            // Only the current view is considered, and only when that view has no font of its own,
            // because only then does its font come from the parent. At most one branch runs.
            if(this.dayFont == null && this.view == ScheduleView.DayView)
            {
                UpdateFonts();
                UpdateLayout();
            }
            else if(this.weekFont == null && this.view == ScheduleView.WeekView)
            {
                UpdateFonts();
                UpdateLayout();
            }
            else if(this.monthFont == null && this.view == ScheduleView.MonthView)
            {
                UpdateFonts();
                UpdateLayout();
            }
        }
        
        [Category("Behavior")]
        [DefaultValue(false)]
        [Description("Indicates wheter the day-navigation buttons are displayed")]
        public bool DayNavigationButtons
        {
            get { return dayNavigationButtons; }
            set
            {
                if(this.dayNavigationButtons != value)
                {
                	// The value is stored even before headerControl exists; this setter does not
                	// forward it to a header control created later.
                	dayNavigationButtons = value;
	                // The setting is stored even before headerControl exists.
	                if(headerControl != null)
	                    headerControl.SetNavigationStyle(value);
                }
            }
        }
        
        [Description("Specifies whether the all-day area is displayed")]
        [DefaultValue(true)]
        public bool ShowAllDayArea
        {
            get
            {
                return showAllDayArea;
            }
            set
            {
                if (this.showAllDayArea != value)
                {
                    // The new value is stored before headerHeight is cleared, so the next
                    // UpdateFonts computes the height for the new setting.
                    this.showAllDayArea = value;
                	
                    // headerHeight is reset so UpdateFonts recomputes the header height for the new setting.
                    headerHeight = 0;

                    // In other views only the flag and headerHeight change; the layout is not
                    // redone here.
                    if(view == ScheduleView.DayView)
                    {
                        appointmentsLayoutDirty = true;
                        UpdateLayout();
                    }
                }
            }
        }
        
        
        /// <summary>
        /// The visible hour range for DayView is DayStartHour up to DayEndHour, stored as whole
        /// hours.
        /// </summary>
        [DefaultValue(0)]
        [Description("Indicates the start of the hour range displayed by the Schedule on DayView.")]
        public int DayStartHour
        {
            get
            {
                return dayStartHour;
            }
            set
            {
                // The order check runs before the range check, so 25 with DayEndHour 24 throws the
                // ValidHourRange message. To move a range of 8 to 17 up to 18 to 22, set
                // DayEndHour to 22 first; setting DayStartHour to 18 first throws because 18 >=
                // 17.
                if (value >= this.DayEndHour)
                    throw new ArgumentException(ScheduleStrings.GetString("ValidHourRange"));
                if (value < 0 || value > 23)
                    throw new ArgumentException(ScheduleStrings.GetString("HourValidRange"));
                if(dayStartHour != value)
                {
                	dayStartHour = value;
	                // FirstVisibleTime is passed through AdjustVisibleTime again, because it may
	                // now fall outside the new hour range.
	                this.FirstVisibleTime = this.AdjustVisibleTime(FirstVisibleTime);                
	                if(view == ScheduleView.DayView)
	                    UpdateLayout();
                }
            }
        }
        
        [DefaultValue(24)]
        [Description("Indicates the end of the hour range displayed by the Schedule on DayView.")]
        public int DayEndHour
        {
            get
            {
                return dayEndHour;
            }
            set
            {
                // DayEndHour must stay above DayStartHour and within 1 to 24, so 24 means the view
                // runs to midnight.
                if (value <= DayStartHour)
                    throw new ArgumentException(ScheduleStrings.GetString("ValidHourRange"));
                if (value < 1 || value > 24)
                    throw new ArgumentException(ScheduleStrings.GetString("HourValidRangeEnd"));
                if(dayEndHour != value)
                {
                	dayEndHour = value;
	                // Adjusted for the same reason as in DayStartHour.
	                this.FirstVisibleTime = this.AdjustVisibleTime(FirstVisibleTime);                
	                if(this.view == ScheduleView.DayView)
	                    UpdateLayout();
                }
            }
        }
        
        [ Localizable(true)]
        [Description("Indicates the start time of the day for the working hours.")]
        [Category("Dates/Times")]        
        public TimeSpan WorkStartTime
        {
            get { return workingHourStart; }
            set
            {
            	if(value != workingHourStart)
            	{
		            workingHourStart = value;
		            
		            // For example, with minuteInterval 30 and a new work start of 9:00, a
		            // selection from 9:00 to 9:30 is set again through SetTimeInterval as 9:00 to
		            // 9:30 on the same day.
		            DateTime app = selectionRange.Start;
		            
		            // SetTimeInterval is called again only when selectionRange spans exactly one minuteInterval-minute
		            // slot starting at the new work start time.
		            if(app.TimeOfDay == workingHourStart)
		            {
		            	app = selectionRange.End;
		            	if(app.TimeOfDay == this.workingHourStart.Add(new TimeSpan(0,minuteInterval,0)))
		            	{
		            		app = selectionRange.Start;
		            		app = app.Date;
		            		DateTime start = app.Add(workingHourStart);
		            		app = selectionRange.Start;
		            		SetTimeInterval(start,app.AddMinutes(minuteInterval));
		            	}
		            }
		            
		            // The layout is redone on every change, whatever the view and whether or not
		            // the selection matched.
		            UpdateLayout();
            	}
            }
        }
        
        public bool ShouldSerializeWorkStartTime()
        {
        	// Any value other than 8:00 is serialized; ResetWorkStartTime restores 8:00.
        	return !WorkStartTime.Equals(new TimeSpan(8,0, 0));
        }
        
        public void ResetWorkStartTime()
        {
        	WorkStartTime = new TimeSpan(8,0, 0);
        }

        [ Localizable(true)]
        [Description("Indicates the end time of the day for the working hours.")]
        [Category("Dates/Times")]        
        public TimeSpan WorkEndTime
        {
            get { return workingHourEnd; }
            set
            {
                // Stored without checking it against WorkStartTime.
                if(workingHourEnd!=value)
                {
                	workingHourEnd = value;
                	UpdateLayout(); 
                }
            }
        }
        
        public bool ShouldSerializeWorkEndTime()
        {
        	// Any value other than 17:00 is serialized; ResetWorkEndTime restores 17:00.
        	return !WorkEndTime.Equals(new TimeSpan(17,0, 0));
        }
        
        public void ResetWorkEndTime()
        {
        	WorkEndTime = new TimeSpan(17,0, 0);
        }
        
        /// <summary>
        /// Derives item and row heights from the current view's font and the image list. For a font
        /// whose GetHeight is 11.3, the height is 11 + 6 = 17, which is at most 18, so 3 is added
        /// to give 20. A 16-pixel image list then raises it to 21.
        /// </summary>
        private void UpdateFonts()
        {
            Font f = null;
            
            if(this.view == ScheduleView.DayView)
                f = DayFont;
            else if (this.view == ScheduleView.WeekView)
                f = WeekFont;
            else
                f = MonthFont;

            if (f != null)
            {
                this.ownerItemHeight = (int)f.GetHeight() + 6;
                if(this.ownerItemHeight<=18)
                	this.ownerItemHeight = this.ownerItemHeight + 3;
            }
            else
                this.ownerItemHeight = 21;

            ImageList il = GetImageList();
            if(il != null)
            {
            	if (this.ownerItemHeight < il.ImageSize.Height + 5)
                this.ownerItemHeight = il.ImageSize.Height + 5;
            }            
            
            // rowHeight starts equal to ownerItemHeight; DayView can stretch it below.
            this.rowHeight = this.ownerItemHeight;

            if(this.view == ScheduleView.DayView)
            {
                // visibleGroupsCount is the number of time rows, for example interval 2 with hours
                // 8 to 18 gives 2 * 10 = 20 rows.
                int visibleGroupsCount = (int)this.interval * (this.DayEndHour - this.DayStartHour);
                // headerHeight is only computed while it is 0; the ShowAllDayArea setter resets it to 0.
                // Without the all-day area it is one row; with it, it is two rows plus 2.
                // Resource-aware display with showOwnersHeader adds one more row.
                if(this.headerHeight == 0)
                {
                    if(!this.showAllDayArea)
                    {
                        this.headerHeight = this.ownerItemHeight;
                        if(IsResourceAware && showOwnersHeader)
                        	this.headerHeight += this.ownerItemHeight;                        
                    }
                    else
                    {
                        this.headerHeight = this.rowHeight * 2 + 2;
                        if(IsResourceAware && showOwnersHeader)
                        	this.headerHeight+=this.rowHeight;                        
                    }                    
                }

                // Rows are stretched to fill the client height below headerHeight. For example, with rowHeight 21,
                // interval 2 and a 24-hour range there are 48 groups, so 1200 free pixels give a rowHeight
                // of 1200 / 48 = 25.
                if ((this.rowHeight * visibleGroupsCount) < ClientRectangle.Height - headerHeight)
                    this.rowHeight = (ClientRectangle.Height - headerHeight)/visibleGroupsCount;
            }            
        }
        
        /// <summary>
        /// Brings date into view, moving to another week if dates does not hold that day, then
        /// scrolls DayView rows to the time and, when columns are scrolled, the owner or day
        /// column. In other views only CurrentOwner can change.
        /// </summary>
        public void EnsureVisible(DateTime date, ScheduleAppointmentOwner owner)
        {            
            // Date changes only when the day is not displayed and differs from the current Date's
            // day, and DrawControl(null) runs before the scroll math below.
            if (!dates.Contains(date.Date))
            {
                if (Date.Date != date.Date)
                {
                    Date = date;
                    DrawControl(null);
                }
            }            
            
            if(view == ScheduleView.DayView)
            {
                // This is the row index from the visible start hour in minuteInterval-minute slots. For
                // example, at 10:30 with a start hour of 8 and minuteInterval 30, (630 - 480) / 30 = 5.
                int hour = ((int)date.TimeOfDay.TotalMinutes - this.dayStartHour * 60)/minuteInterval;
                // vcount is how many whole rows fit below the header: 500 client pixels,
                // headerHeight 44 and rowHeight 21 give 456 / 21 = 21 rows.
                int vcount = (ClientRectangle.Height - headerHeight)/rowHeight;
                if(timeRowScroll != null)
                {
                    int last = timeRowScroll.Value + vcount;
                    // The control scrolls only when that row lies outside the visible rows
                    // timeRowScroll.Value to timeRowScroll.Value + vcount - 1. Without timeRowScroll, the row is stored in hourScrollPosition.
                    if(hour < timeRowScroll.Value || hour >= last)
                        verticalScroll.Value = hour; 
                }
                else
                    hourScrollPosition = hour;

                // Horizontal scrolling is done only when firstColumn is above 0.
                if(firstColumn > 0)
                {
                    DayColumn element = null;
                    // A resource-aware control with an owner looks up that owner's column for the
                    // date; otherwise the column is found from the date alone.
                    if(IsResourceAware && owner!=null)
                        element = GetOwnerAppointmentElement(date, owner);                        
                    else
                        element = GetAppointmentElementForSeconds(date);    

                    // The control scrolls horizontally only when the element lies outside the firstColumn
                    // columns starting at firstColumn.
                    if(element != null && (element.GetIndex() < firstColumn || element.GetIndex() > firstColumn + firstColumn - 1))
                    {                        
                        horizontalScroll.Value = element.GetIndex();
                    }
                    
                }
            }
            else
            {
                // Outside DayView no scrolling is done; a resource-aware control just switches
                // CurrentOwner to the given owner.
                if(IsResourceAware && owner != null)
                    CurrentOwner = owner;
            }            
        }

        public void EnsureVisible(ScheduleAppointment appointment)
        {
        	// A null appointment is ignored; otherwise its start time and the owner found from its
        	// customObject are used.
        	if(appointment == null)
        		return;

            EnsureVisible(appointment.StartTime, GetOwner(appointment.customObject));
        }

        public void EnsureVisible(System.DateTime date)
        {
            // With firstColumn above 0, this delegates to the owner overload using selectedOwner.
            if(firstColumn > 0)
            {
                EnsureVisible(date, selectedOwner);
                return;
            }            				
            // When the day is not displayed, Date moves to it and appointmentsLayoutDirty is set;
            // no repaint call is made here.
            if (!dates.Contains(date.Date))
            {
                Date = date;
                appointmentsLayoutDirty = true;
            }
            
            if(view == ScheduleView.DayView)
            {
                // Same row index as in the owner overload: with dayStartHour 8 and minuteInterval
                // 30, 10:30 gives (630 - 480) / 30 = 5.
                int hour = ((int)date.TimeOfDay.TotalMinutes - this.dayStartHour * 60)/minuteInterval;
                int vcount = (ClientRectangle.Height - headerHeight)/rowHeight;                               
                if(timeRowScroll != null)
                {
                    int last = timeRowScroll.Value + vcount;
                    if(hour < timeRowScroll.Value || hour > last)
                    {
                        verticalScroll.Value = hour;                        
                        return;
                    }
                }
                else
                    hourScrollPosition = hour;
            }
        }

        public void EnsureVisible(TimeSpan time)
        {
            // Only DayView with at least one displayed date does anything; the time is added to
            // the first displayed day, so 13:00 becomes 13:00 on dates[0].
            if(view == ScheduleView.DayView && dates.Count > 0)
            {
            	EnsureVisible(dates[0].Add(time));
            }
        }

        /// <summary>
        /// Ends a drag in one of two ways: a resize when dragType is not None, which raises
        /// AppointmentChanging for the changed edge, or a move of the selection, which restores
        /// pre-drag times and moves the selection once through MoveSelected.
        /// </summary>
        private void FinishDragOperation()
        {
            if(dragType != DragType.None)
            { 
              AppointmentChange type = AppointmentChange.EndTime;
              draggedAppointment.Editing = false;
              // Only a left-edge resize is reported as a StartTime change; every other drag type
              // is reported as EndTime.
              if(dragType == DragType.ResizeLeft)
              {
                  type = AppointmentChange.StartTime;
              }
              
              // When neither time changed, no event is raised and no data is written.
              if(draggedAppointment.StartTime != dragStartTime || draggedAppointment.EndTime != dragEndTime)
              {
                  // The dropped times are saved, then the appointment is put back to its pre-drag
                  // times, so AppointmentChanging handlers see the old values with the new one as
                  // ProposedValue.
                  DateTime newStart = draggedAppointment.startTime;
                  DateTime newEnd = draggedAppointment.endTime;
                  draggedAppointment.startTime = dragStartTime;
                  draggedAppointment.endTime = dragEndTime;
                  draggedAppointment.duration = dragEndTime.Subtract(dragStartTime);
                  bool cancel = false;
                  if(type == AppointmentChange.StartTime)
                  {
                      AppointmentChangeCancelEventArgs args = new AppointmentChangeCancelEventArgs(draggedAppointment, AppointmentChange.StartTime, newStart);
                      OnAppointmentChanging(args);
                      // A handler can replace ProposedValue, and the replaced value is what gets
                      // applied below.
                      newStart = (DateTime)args.ProposedValue;
                      cancel = args.Cancel;
                  }
                  else if(type == AppointmentChange.EndTime)
                  {
                      AppointmentChangeCancelEventArgs args = new AppointmentChangeCancelEventArgs(draggedAppointment, AppointmentChange.EndTime, newEnd);
                      OnAppointmentChanging(args);
                      newEnd = (DateTime)args.ProposedValue;
                      cancel = args.Cancel;
                  }                  
                  if (cancel)
                  {
                      // On cancel, the data row is written from the appointment as restored to its
                      // pre-drag times, and the layout is rebuilt.
                      SetAppointmentData(draggedAppointment.dataRow, draggedAppointment, EditType.Change);
                      appointmentsLayoutDirty = true;                      
                      UpdateLayout();
                  }
                  else
                  {
                      draggedAppointment.startTime = newStart;
                      draggedAppointment.endTime = newEnd;                      
                      appointmentsLayoutDirty = true;                      
                      SetAppointmentData(draggedAppointment.dataRow, draggedAppointment, EditType.Change);
                      // UpdateAppointment gets the change kind, StartTime or EndTime, after the
                      // data row has been written.
                      UpdateAppointment(draggedAppointment , type);
                  }
              }
            }
            else
            {
                // ss is a copy of the selection taken while Editing is cleared on each item; the
                // loops below iterate this copy.
                ArrayList ss = new ArrayList();
                foreach(ScheduleAppointment s in selectedAppointments)
                {
                    s.Editing = false;
                    ss.Add(s);
                }
                if(this.dragMoved)
                {
                    // fireAddingEvents is false while the appointments are removed from appointments and allAppointments, and true
                    // again while they are re-added to appointments only.
                    fireAddingEvents = false;
                    foreach(ScheduleAppointment app in this.draggedAppointments)
                    {
                        // Each dragged appointment is removed from both appointments and
                        // allAppointments, but is re-added only to appointments.
                        appointments.Remove(app);
                        allAppointments.Remove(app);
                    }
                    
                    fireAddingEvents = true;
                    
                    foreach(ScheduleAppointment app in this.draggedAppointments)
                    {
                        appointments.Add(app);
                    }                
                }
                else if(draggedAppointments != null)
                    foreach(ScheduleAppointment app in draggedAppointments)
                        app.UpdateOldRecords();

                // For a resource-aware control, when the drop target does not contain the dragged
                // appointment's owner, every selected appointment is written back. Any exception
                // in this block, for instance from a null dropTarget, is caught and ignored.
                if(IsResourceAware)
                {
                    try
                    {
                        if(!dropTarget.Contains(draggedAppointment.customObject))
                        {
                            foreach(ScheduleAppointment app in ss)
                            {
                                appointmentsLayoutDirty = true;
                                SetAppointmentData(app.dataRow, app, EditType.Change);
                            }
                        }
                    }
                    catch 
                    {
                    }
                }                
                // The selection is first shifted back by the drag distance, which restores each
                // appointment to its pre-drag time with its duration kept. MoveSelected then
                // applies the move once. For example, with dragStartTime at 9:00 and a drop at 11:00, durat
                // is -2h here and +2h at MoveSelected.
                if (draggedAppointment.StartTime != dragStartTime)
                {
                    // st keeps the dropped start before the selection is shifted back.
                    DateTime st = draggedAppointment.startTime;
                    TimeSpan durat = this.dragStartTime.Subtract(draggedAppointment.startTime);
                    ScheduleAppointmentOwner owner = GetOwner(draggedAppointment.Owner);

                    foreach (ScheduleAppointment app in ss)
                    {                            
                        DateTime start = app.StartTime.Add(durat);
                        DateTime end = start.Add(app.Duration);
                        app.startTime = start;                            
                        app.endTime = end;
                        
                        if (dropTarget != null)
                        {
                           // With a drop target, each appointment's owner is set to the target's
                           // Value before MoveSelected runs.
                           app.customObject = dropTarget.Value;
                        } 
                    }

                    // This is the opposite offset to the one above (st - dragStartTime), so the net move
                    // equals the drag distance.
                    durat = st.Subtract(this.dragStartTime);

                    // Outside DayView the move uses CurrentOwner; in DayView it uses the owner
                    // looked up from the dragged appointment before the loop.
                    if (view != ScheduleView.DayView)
                    {
                        MoveSelected(durat, CurrentOwner);
                    }
                    else
                    {
                        MoveSelected(durat, owner);
                    }
                }                
                else if(IsResourceAware && dropTarget != null && !dropTarget.Contains(draggedAppointment.customObject))
                {
                    // This branch is reached when the start time did not change but a
                    // resource-aware drop landed on an owner the target does not already contain.
                    // previousOwner comes from the dragged appointment and is passed in the event
                    // for every selected item.
                    object previousOwner = draggedAppointment.Owner;
                    foreach(ScheduleAppointment app in ss)
                    {
                        object lastOwner = app.customObject;
                        // The owner is switched before DroppingAppointment is raised, so handlers
                        // see the new owner on the appointment and the old one in the arguments.
                        app.customObject = dropTarget.Value;
                        DroppingAppointmentEventArgs args = new DroppingAppointmentEventArgs(app, app.StartTime, app.EndTime, previousOwner);
                        OnDroppingAppointment(args);
                        if(!args.Cancel)
                        {
                            // The owner is only changed on appointments bound to a data row, and
                            // is only written back when dropTarget contains the new owner.
                            if(app.DataRow != null)
                            {
                                // Restored first, so that setting Owner is a change that reaches the data.
                                app.customObject = lastOwner;
                                app.Owner = dropTarget.Value;
                                if (dropTarget.Contains(app.Owner))
                                {
                                    appointmentsLayoutDirty = true;
                                    SetAppointmentData(app.dataRow, app, EditType.Change);
                                }
                            }
                        }
                        else
                        {
                            // A cancelled drop still marks the layout dirty and writes app back
                            // through SetAppointmentData.
                            appointmentsLayoutDirty = true;
                            SetAppointmentData(app.dataRow, app, EditType.Change);                                
                        }
                    }                    
                }
            }            
        }
                              
        internal bool HasDataSource(AppointmentChange type)
        {
            // This returns false when listManager is null or the change kind is not listed; otherwise it
            // reports whether the member for that kind is set.
            if(listManager != null)
            {
                // For example, with listManager set and textProperty present, Text returns true,
                // while StartTime with a null startTimeProperty returns false.
                switch(type)
                {
                    case AppointmentChange.EndTime:                       
                        return endTimeProperty != null;
                    case AppointmentChange.StartTime:
                        return startTimeProperty != null;
                    case AppointmentChange.Owner:
                        return ownerProperty != null;
                    case AppointmentChange.Text:
                        return textProperty != null;
                    case AppointmentChange.Description:
                        return descriptionProperty != null;
                    case AppointmentChange.RecurrencePattern:
                        return recurrenceInfoProperty != null;
                }
            }
            return false;
        }
    }    
}
