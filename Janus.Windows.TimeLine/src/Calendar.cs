/*
 * Draws one or more months as a drop-down calendar. It tracks the selected date, the month shown
 * first, bolded days and the Today and Clear buttons. Its layout runs as a chain in a fixed order:
 * ComputeButtonSize sets the border size, ComputeSizes measures fonts into sampleMonth,
 * ComputeDroppedControlSize sizes the control, DrawHelper builds and places the dtps grid, and
 * DataInformationChange gives each cell its month and recomputes the display range and bolding.
 * Mouse and key handlers change CurrentDate or DisplayMonth. A header click opens monthDropDown,
 * whose choice comes back through OnValueUpdated. Drop hosts the control in a DropDownForm, and
 * UnDrop/TerminateDrop take it out again and notify the IDropListOwner.
 */
namespace Janus.Windows.TimeLine
{
	using System;
	using System.Collections;
	using System.ComponentModel;
	using System.ComponentModel.Design;
	using System.Drawing;
	using System.Drawing.Drawing2D;
	using System.Drawing.Imaging;
	using System.Globalization;
	using System.Reflection;
	using System.Windows.Forms;
	using Janus.Windows.Common.Layouts;
	using Janus.Windows.Common;

	/// <summary>
	/// TimeLine client control. 
	/// </summary>
	[ToolboxItem(false)]
	public partial class Calendar : Control, ITimeLineOwner, IJanusXmlLayoutsSupport
	{
		#region Private Data

		/// <summary>
		/// Owns the auto-scroll timer, so disposing it in Dispose stops and releases the timer.
		/// </summary>
		IContainer components;
		/// <summary>
		/// Repeats month scrolling while an arrow is held: the first tick waits the system
		/// double-click time, then each later tick waits 200 ms.
		/// </summary>
		internal System.Windows.Forms.Timer autoScrollTimer;
		/// <summary>
		/// The month list opened by pressing a month header; the constructor points its calendar
		/// field back at this control.
		/// </summary>
		internal MonthScroller monthDropDown;
		/// <summary>
		/// Grid of shown months indexed [row, column]; DrawHelper rebuilds it, and its Length (rows
		/// times columns) is used throughout as the count of months shown.
		/// </summary>
		private CalendarMonth[,] dtps;
		/// <summary>
		/// Owning TimeLine; it stays null when only the parameterless constructor runs, and several
		/// members check for that before using it.
		/// </summary>
		protected TimeLine timeLine;
		/// <summary>
		/// Backing field of HeaderFont; null means the header font is inherited from the parent.
		/// </summary>
		internal Font font;
		private Color blendColor = SystemColors.Window;
		/// <summary>
		/// Percentage from 0 to 1, range-checked by the DefaultBlend setter.
		/// </summary>
		private float defaultBlend;
		private Appearance headerAppearance = Appearance.Light3D;
		/// <summary>
		/// Month whose header is under the mouse; tracked only when themed or when HeaderAppearance
		/// is PopUp.
		/// </summary>
		private CalendarMonth hotMonth;
		/// <summary>
		/// Month whose header was pressed to open the month list; tracked only when themed.
		/// </summary>
		private CalendarMonth pressedMonth;
		private Brush backBrush;
		private Brush dayHeaderBrush;
		private Pen gridPen;
		/// <summary>
		/// Painter made on demand during a paint (and by DrawBorder) and released by Clear at the
		/// end of the same paint, so it is normally null between paints.
		/// </summary>
		private HeaderPainter helper;
		/// <summary>
		/// Cached by WeekNumberFont on first use.
		/// </summary>
		private Font weekNumberFont;
		private bool weekNumbers;
		/// <summary>
		/// The four sizes below are set by ComputeSizes from font measurements and then used by
		/// DrawHelper to lay out each month.
		/// </summary>
		private int headerHeight;
		private int dayWidth;
		private int dayHeight;
		private int sideWidth;
		/// <summary>
		/// OnMouseDown hit-tests the first two entries as the back and forward arrows; OnPaint
		/// draws arrows in them.
		/// </summary>
		private Rectangle[] arrowRects = new Rectangle[3];
		private VisualStyle visualStyle = VisualStyle.Standard;
		private bool themeEnabled = true;
		private bool themed;
		private BorderStyle borderStyle = BorderStyle.Flat;
		/// <summary>
		/// Months per row and rows of months; ComputeDroppedControlSize forces both to at least 1.
		/// </summary>
		private int columns;
		private int rows;
		/// <summary>
		/// Template month laid out at the origin: its MonthSize and CaptionTop give every grid cell
		/// its size, and GetDayInfoAt divides by its Bounds to find the cell under a point.
		/// </summary>
		private CalendarMonth sampleMonth = new CalendarMonth();
		/// <summary>
		/// Seven weekday headings starting at FirstDayOfWeek, filled by FillDayHeadings.
		/// </summary>
		private string[] dayNames = new String[7];
		private DayOfWeek firstDayOfWeek = DayOfWeek.Monday;
		private DayOfWeekAbbreviation dayOfWeekAbbreviation = DayOfWeekAbbreviation.UseFirstLetter;
		/// <summary>
		/// Client area less half the border on each side; DrawHelper places the first month at its
		/// top-left corner.
		/// </summary>
		private Rectangle contentRect;
		/// <summary>
		/// Total border thickness over both sides: 2 by 2 pixels, or empty when BorderStyle is
		/// None.
		/// </summary>
		private Size borderSize;
		/// <summary>
		/// First month shown (top-left cell); the DisplayMonth setter always stores the first day
		/// of a month.
		/// </summary>
		private DateTime displayMonth = DateTime.Now;
		/// <summary>
		/// Signed month step of the last arrow press, reused by each timer tick.
		/// </summary>
		private int scrollDelta;
		/// <summary>
		/// Months moved per arrow press; the setter turns 0 into 1.
		/// </summary>
		private int scrollChange = 1;
		private bool boldDatesWithItems = true;
		/// <summary>
		/// Dates bolded because a TimeLine item starts on them, kept so ClearItemBoldedDates can
		/// unbold exactly those days.
		/// </summary>
		private ArrayList boldedItemDates;
		/// <summary>
		/// Row-major index of the month whose header opened the month list; OnValueUpdated
		/// subtracts it so the chosen month lands in that same cell.
		/// </summary>
		private int pressedMonthIndex;
		private Font boldFont;
		private DateTime[] boldedDates = new DateTime[] {};
		private DateTime[] annuallyBoldedDates = new DateTime[] {};
		/// <summary>
		/// Selected date without time; DateTime.MinValue means nothing is selected.
		/// </summary>
		private DateTime currentDate = DateTime.MinValue;
		private TimeLineFormatStyle selectedFormatStyle = new TimeLineFormatStyle(PredefinedStyle.Selected);
		private TimeLineFormatStyle trailingFormatStyle = new TimeLineFormatStyle(PredefinedStyle.Trailing);
		private TimeLineFormatStyle daysFormatStyle = new TimeLineFormatStyle(PredefinedStyle.Days);
		private TimeLineFormatStyle headerFormatStyle = new TimeLineFormatStyle(PredefinedStyle.Header);
		private TimeLineFormatStyle dayHeadersFormatStyle = new TimeLineFormatStyle();
		private TimeLineFormatStyle monthBackgroundStyle = new TimeLineFormatStyle();
		/// <summary>
		/// Span from the first to the last day covered by the grid; lookups of dates outside it
		/// return null.
		/// </summary>
		private DateRange displayRange = new DateRange(DateTime.MinValue, DateTime.MaxValue);
		private Color todayRectColor = Color.DarkRed;
		private bool todayRect = true;
		/// <summary>
		/// Initial upper limit (a year before the largest date) and, next, the initial lower limit
		/// (a month after the smallest date).
		/// </summary>
		private DateTime minDate = DateTime.MaxValue.Date.AddYears(-1);
		private DateTime maxDate = DateTime.MinValue.AddMonths(1);
		private ScrollBarStyle scrollBarStyle;
		/// <summary>
		/// Told through OnDropListHide when the drop-down closes, then forgotten.
		/// </summary>
		private IDropListOwner dropOwner;
		/// <summary>
		/// Borderless host form while dropped; null otherwise.
		/// </summary>
		private DropDownForm dropForm;
		internal bool platformSupported;
		/// <summary>
		/// Set while TerminateDrop runs so a deactivate handler fired by hiding the form cannot
		/// re-enter UnDrop.
		/// </summary>
		private bool terminating;
		private Rectangle savedBounds;
		/// <summary>
		/// Today and Clear buttons; a button with empty bounds is not painted.
		/// </summary>
		private CalendarButton indexTodayText = new CalendarButton();
		private CalendarButton indexClearText = new CalendarButton();
		/// <summary>
		/// Button shown hot under the mouse, then the one held down.
		/// </summary>
		private CalendarButton currentButton;
		private CalendarButton pressedButton;
		internal bool dropped;
		private string todayText;
		private string clearText;
		/// <summary>
		/// Set by the Clear button; while set, no day is painted as selected, until CurrentDate is
		/// assigned again.
		/// </summary>
		private bool dateCleared;
		private bool buttonVisible;
		private bool footerVisible;
		/// <summary>
		/// When the footer or the scroll bar is visible, DayInRect draws a bottom line under the
		/// last row of days.
		/// </summary>
		private bool scrollVisible;

		#endregion

		/// <summary>
		/// The drop-down calendar of a TimeLine (made by its CreateDropDownCalendar, directly or as
		/// the PopupCalendar that drops itself): paints itself, keeps the auto-scroll timer of its month
		/// arrows and the month list it drops.
		/// </summary>
		internal Calendar(TimeLine timeLine) : this()
		{
			// The chained parameterless constructor runs first and builds the timer and month
			// list; the owner is stored afterwards.
			this.timeLine = timeLine;
		}

		internal Calendar()
		{
			// Must come before the timer is created, because the timer is added to the container
			// made here.
			this.InitComponent();
			// Double buffering with all painting in WM_PAINT stops flicker; ResizeRedraw repaints
			// the whole control on resize.
			base.SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.DoubleBuffer | ControlStyles.ResizeRedraw, true);
			this.autoScrollTimer = new System.Windows.Forms.Timer(this.components);
			this.autoScrollTimer.Tick += new EventHandler(this.autoScrollTimer_Tick);
			// The month list gets a back reference so it can report the picked month to this
			// calendar.
			this.monthDropDown = this.CreateStyle();
			this.monthDropDown.calendar = this;
			// Default Today caption, matching the DefaultValue attribute; the Clear caption stays
			// unset until ClearText is assigned.
			this.todayText = "Today";
		}

		#region IJanusXmlLayoutsSupport Members

		/// <summary>
		/// A null identifier and no collection flag make the layout code store the calendar as one
		/// unnamed object.
		/// </summary>
		string IJanusXmlLayoutsSupport.Identifier
		{
			get
			{
				return null;
			}
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// Reads every property with the same default that Serialize leaves out, so a missing entry
		/// resets that property to its default. Several values are written straight to fields
		/// (TodayRectColor, BoldDatesWithItems, BorderStyle and others), so they skip their
		/// setters' relayout and repaint.
		/// </summary>
		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			AnnuallyBoldedDates = (DateTime[])JanusLayoutReader.GetPropertyValue(info, "AnnuallyBoldedDates", typeof(DateTime[]), new DateTime[] { });
			BackColor = (Color)JanusLayoutReader.GetPropertyValue(info, "BackColor", typeof(Color), SystemColors.Window);
			BackgroundImage = (Image)JanusLayoutReader.GetPropertyValue(info, "BackgroundImage", typeof(Image), null);
			BlendColor = (Color)JanusLayoutReader.GetPropertyValue(info, "BlendColor", typeof(Color), SystemColors.Window);
			BoldedDates = (DateTime[])JanusLayoutReader.GetPropertyValue(info, "BoldedDates", typeof(DateTime[]), new DateTime[] { });
			info.DeserializeObject("DayHeadersFormatStyle", dayHeadersFormatStyle);
			info.DeserializeObject("DaysFormatStyle", daysFormatStyle);
			ForeColor = (Color)JanusLayoutReader.GetPropertyValue(info, "ForeColor", typeof(Color), SystemColors.ControlText);
			HeaderFont = (Font)JanusLayoutReader.GetPropertyValue(info, "HeaderFont", typeof(Font), null);
			info.DeserializeObject("HeaderFormatStyle", headerFormatStyle);
			// MinDate holds the upper limit and is restored before MaxDate: each setter rejects a
			// value on the wrong side of the other limit's current value.
			MinDate = (DateTime)JanusLayoutReader.GetPropertyValue(info, "MinDate", typeof(DateTime), DateTime.MaxValue.Date.AddYears(-1));
			MaxDate = (DateTime)JanusLayoutReader.GetPropertyValue(info, "MaxDate", typeof(DateTime), DateTime.MinValue.AddMonths(1));
			info.DeserializeObject("MonthBackgroundStyle", monthBackgroundStyle);
			info.DeserializeObject("SelectedFormatStyle", selectedFormatStyle);
			todayRectColor = (Color)JanusLayoutReader.GetPropertyValue(info, "TodayRectColor", typeof(Color), Color.DarkRed);
			info.DeserializeObject("TrailingFormatStyle", trailingFormatStyle);
			boldDatesWithItems = (bool)JanusLayoutReader.GetPropertyValue(info, "BoldDatesWithItems", typeof(bool), true);
			borderStyle = (BorderStyle)JanusLayoutReader.GetPropertyValue(info, "BorderStyle", typeof(BorderStyle), BorderStyle.Flat);
			dayOfWeekAbbreviation = (DayOfWeekAbbreviation)JanusLayoutReader.GetPropertyValue(info, "DayOfWeekAbbreviation", typeof(DayOfWeekAbbreviation), DayOfWeekAbbreviation.UseFirstLetter);
			defaultBlend = (float)JanusLayoutReader.GetPropertyValue(info, "DefaultBlend", typeof(float), 0.0f);
			// The fallback is the current Font, so an absent entry leaves the font unchanged.
			Font = (Font)JanusLayoutReader.GetPropertyValue(info, "Font", typeof(Font), Font);
			scrollChange = (int)JanusLayoutReader.GetPropertyValue(info, "ScrollChange", typeof(int), 1);
			// Both assignments go directly to the fields, so turning week numbers or the today
			// frame on here does not repaint.
			todayRect = (bool)JanusLayoutReader.GetPropertyValue(info, "TodayRect", typeof(bool), true); weekNumbers = (bool)JanusLayoutReader.GetPropertyValue(info, "WeekNumbers", typeof(bool), false);
		}

		/// <summary>
		/// Writes only values that differ from the defaults Deserialize falls back to, so saving
		/// and loading restores the same state with the smallest layout.
		/// </summary>
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			if (ShouldSerializeAnnuallyBoldedDates())
			{
				info.AddValue("AnnuallyBoldedDates", AnnuallyBoldedDates);
			}
			if (ShouldSerializeBackColor())
			{
				info.AddValue("BackColor", BackColor);
			}
			if (ShouldSerializeBlendColor())
			{
				info.AddValue("BlendColor", this.blendColor);
			}
			if (ShouldSerializeBoldedDates())
			{
				info.AddValue("BoldedDates", BoldedDates);
			}
			if (ShouldSerializeDayHeadersFormatStyle())
			{
				info.AddValue("DayHeadersFormatStyle", this.dayHeadersFormatStyle);
			}
			if (ShouldSerializeDaysFormatStyle())
			{
				info.AddValue("DaysFormatStyle", this.daysFormatStyle);
			}
			if (ShouldSerializeForeColor())
			{
				info.AddValue("ForeColor", ForeColor);
			}
			if (ShouldSerializeHeaderFont())
			{
				// Writes the field, not the HeaderFont getter, so an inherited parent font is
				// never saved; ShouldSerializeHeaderFont is false in that case.
				info.AddValue("HeaderFont", this.font);
			}
			if (ShouldSerializeHeaderFormatStyle())
			{
				info.AddValue("HeaderFormatStyle", this.headerFormatStyle);
			}
			if (ShouldSerializeMinDate())
			{
				info.AddValue("MinDate", this.minDate);
			}
			if (ShouldSerializeMaxDate())
			{
				info.AddValue("MaxDate", this.maxDate);
			}
			if (ShouldSerializeMonthBackgroundStyle())
			{
				info.AddValue("MonthBackgroundStyle", this.monthBackgroundStyle);
			}
			if (ShouldSerializeSelectedFormatStyle())
			{
				info.AddValue("SelectedFormatStyle", this.selectedFormatStyle);
			}
			if (ShouldSerializeTodayRectColor())
			{
				info.AddValue("TodayRectColor", TodayRectColor);
			}
			if (ShouldSerializeTrailingFormatStyle())
			{
				info.AddValue("TrailingFormatStyle", this.trailingFormatStyle);
			}
			if (BackgroundImage != null)
			{
				info.AddValue("BackgroundImage", BackgroundImage);
			}
			if (!BoldDatesWithItems)
			{
				info.AddValue("BoldDatesWithItems", this.boldDatesWithItems);
			}
			if (this.borderStyle != BorderStyle.Flat)
			{
				info.AddValue("BorderStyle", this.borderStyle);
			}
			if (DayOfWeekAbbreviation != DayOfWeekAbbreviation.UseFirstLetter)
			{
				info.AddValue("DayOfWeekAbbreviation", DayOfWeekAbbreviation);
			}
			if  (defaultBlend != 0)
			{
				info.AddValue("DefaultBlend", this.defaultBlend);
			}
			// Compares by reference, so Font is written whenever it is not the very
			// Control.DefaultFont object.
			if (Font!=Control.DefaultFont )
			{
				info.AddValue("Font", Font);
			}
			if  (ScrollChange != 1)
			{
				info.AddValue("ScrollChange", ScrollChange);
			}
			if (!TodayRect )
			{
				info.AddValue("TodayRect", TodayRect);
			}
			if  (WeekNumbers != false)
			{
				info.AddValue("WeekNumbers", WeekNumbers);
			}
		}

		#endregion

		/// <summary>
		/// Releases the resources used by the control.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			// Disposing the container also disposes the auto-scroll timer it owns.
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		TimeLine ITimeLineOwner.TimeLine
		{
			get
			{
				// Can be null when the calendar was built without an owner.
				return timeLine;
			}
		}

		/// <summary>
		/// Sets up the component container and the starting colors, which match the defaults tested
		/// by ShouldSerializeBackColor and ShouldSerializeForeColor.
		/// </summary>
		private void InitComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Calendar));

			this.BackColor = SystemColors.Window;
			this.ForeColor = SystemColors.ControlText;
			this.Text = ManagerStrings.None;
		}

		/// <summary>
		/// Each tick moves by the stored scrollDelta, and the DisplayMonth setter clamps it to the
		/// limits. The interval then drops to 200 ms, so after the first longer wait the scroll
		/// repeats quickly.
		/// </summary>
		private void autoScrollTimer_Tick(object sender, System.EventArgs e)
		{
			this.DisplayMonth = displayMonth.AddMonths(scrollDelta);
			autoScrollTimer.Interval = 200;
		}

		/// <summary>
		/// Builds the month list that a header click opens; the constructor then links it back to
		/// this calendar.
		/// </summary>
		private MonthScroller CreateStyle()
		{
			// Asserts unmanaged-code permission while building the Office 2007 style. If that is
			// refused, a plain MonthScroller is returned. RevertAssert in finally always removes the
			// assertion.
			System.Security.Permissions.SecurityPermission perm = new System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode);
			perm.Assert();
			try
			{
				return this.CreateOffice12Style();
			}
			catch (System.Security.SecurityException)
			{
				return new MonthScroller();
			}
			finally
			{
				System.Security.CodeAccessPermission.RevertAssert();
			}
		}

		/// <summary>
		/// Returns the PopupMonthList used as the month list.
		/// </summary>
		private MonthScroller CreateOffice12Style()
		{
			return new PopupMonthList();
		}

		#region Override Font
		/// <summary>
		/// The font of the text displayed in the header by the Calendar.
		/// </summary>
		[Description("The font of the text displayed in the header by the Calendar.")]
		public Font HeaderFont
		{
			get
			{
				// With no explicit font, the getter returns the parent's font, or
				// Control.DefaultFont when there is no parent, so it does not return null from the
				// field.
				if (font == null)
				{
					System.Security.Permissions.UIPermission perm = new System.Security.Permissions.UIPermission(System.Security.Permissions.UIPermissionWindow.AllWindows);
					perm.Assert();
					try
					{

						if (this.Parent != null)
						{
							return this.Parent.Font;
						}
						else
						{
							return Control.DefaultFont;
						}
					}
					finally
					{
						System.Security.CodeAccessPermission.RevertAssert();
					}
				}
				else
				{
					return font;
				}
			}
			// A change re-runs the layout chain in its required order: measure, resize, rebuild
			// the months, refill them with dates, and repaint.
			set
			{
				if (font != value)
				{
					font = value;
					ComputeSizes();
					ComputeDroppedControlSize();
					DrawHelper(true);
					DataInformationChange(true);
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Used to allow to inherit value from parent
		/// </summary>
		/// <param name="e"></param>
		protected override void OnParentFontChanged(EventArgs e)
		{
			// Relayout happens only while the header font is inherited; an explicit HeaderFont is
			// unaffected by the parent.
			base.OnParentFontChanged(e);
			
			if (font==null)
			{
				ComputeSizes();
				ComputeDroppedControlSize();
				DrawHelper(true);
				DataInformationChange(true);
				Invalidate();
			}
		}

		/// <summary>
		/// Indicates whether one of the properties has its default value
		/// </summary>
		/// <returns>Returns true if the property has not the default value</returns>
		public bool ShouldSerializeHeaderFont() 
		{ 
			// True only for an explicitly set font; an inherited one is not saved.
			return (font != null);
		}

		/// <summary>
		/// Prepare one of the properties of the object for serialization.
		/// When it's reset, it gets its default value.
		/// </summary>
		public void ResetHeaderFont()
		{
			// Returns to the inherited font; the setter relays out only when the field actually
			// changes.
			HeaderFont = null;
		}

		#endregion

		#region ---
		/// <summary>
		/// Clears the hot header and the hot button so no highlight stays after the mouse leaves.
		/// </summary>
		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave (e);
			SetCurrent( (CalendarMonth)null );
			CurrentButton = null;
		}
		#endregion

		#region BlendColor

		/// <summary>
		/// The color that blends with the BackColor and BackColorGradient properties 
		/// of the TimeLineFormatStyle and CalendarBackgroundStyle when its Blend property is not zero.
		/// </summary>
		[Description("The color that blends with the BackColor and BackColorGradient properties of the TimeLineFormatStyle and CalendarBackgroundStyle when its Blend property is not zero.")]
		public Color BlendColor
		{
			get
			{
				return this.blendColor;
			}
			set
			{
				// Only repaints, and only on a real change.
				if (!blendColor.Equals(value))
				{
					this.blendColor = value;
					Invalidate();
				}
			}
		}

		/// Prepare the property of the object for serialization.
		public void ResetBlendColor()
		{
			// Window is the same default that ShouldSerializeBlendColor and Deserialize use.
			this.BlendColor = System.Drawing.SystemColors.Window;
		}

		/// Indicates whether the property has its default value
		/// <returns>Returns true if the property has not the default value</returns>
		public bool ShouldSerializeBlendColor()
		{
			return !blendColor.Equals(System.Drawing.SystemColors.Window);
		}

		#endregion

		#region DefaulBlend

		/// <summary>
		/// Indicates the default percentage of the BlendColor to use.
		/// </summary>
		[Description("Indicates the default percentage of the BlendColor to use.")]
		[DefaultValue((float)0)]
		public float DefaultBlend
		{
			get
			{
				return this.defaultBlend;
			}
			set
			{
				// The range check runs only when the value changes; 0 and 1 are both allowed, so
				// 0.5 is stored and 1.2 throws ArgumentOutOfRangeException.
				if (defaultBlend != value)
				{
					if (value < 0 || value > 1)
					{
						throw new ArgumentOutOfRangeException("DefaultBlend", "The value for the DefaultBlend property must contain a number between 0 and 1 that represents a percent or be NULL.");
					}
					this.defaultBlend = value;
					Invalidate();
				}
			}
		}

		#endregion

		#region Mouse Event handlers

		/// <summary>
		/// Stops auto-scrolling on release. A pressed Today or Clear button acts only if the mouse
		/// is released inside it, as a normal button does, and its pressed state is then cleared.
		/// </summary>
		protected override void OnMouseUp( MouseEventArgs e )
		{
			base.OnMouseUp (e);

			this.autoScrollTimer.Enabled = false;
			this.autoScrollTimer.Interval = 200;

			if ( this.pressedButton == this.indexTodayText )
			{
				if (this.indexTodayText.Bounds.Contains(e.X,e.Y) )
				{
					this.SetToday();
				}
				this.PressedButton = null;
			}
			else
			if ( this.pressedButton == this.indexClearText )
			{
				if (this.indexClearText.Bounds.Contains(e.X,e.Y) )
				{
					this.ClearDate();
				}
				this.PressedButton = null;
			}

			this.autoScrollTimer.Enabled = false;
			this.autoScrollTimer.Interval = 200;

			// Releasing over a day closes the drop-down without cancelling, so the date chosen in
			// OnMouseDown is kept.
			if ( ClientRectangle.Contains( e.X, e.Y ) )
			{
				CalendarDay dayInfo = GetDayInfoAt( e.X, e.Y, false );
				if ( dayInfo != null )
				{
					this.UnDrop( false );
				}
			}
		}

		/// <summary>
		/// Returns the first day of the week holding day, counting weeks from FirstDayOfWeek. With
		/// Monday first, a Wednesday gives a difference of 3-1=2, which is the Monday before it; a
		/// Sunday gives 7-(1-0)=6, the Monday six days earlier.
		/// </summary>
		private DateTime GetPreviousSunday( DateTime day )
		{
			int firstDayOfWeek = (int)this.GetFirstDayOfWeek( FirstDayOfWeek );

			int dayOfWeek = (int)day.DayOfWeek;

			int dayOfWeekDiff = 6;

			if (dayOfWeek > firstDayOfWeek )
				dayOfWeekDiff = (dayOfWeek - firstDayOfWeek );
			else if (dayOfWeek == firstDayOfWeek )
				dayOfWeekDiff = 0;
			else
				dayOfWeekDiff = 7 - (firstDayOfWeek - dayOfWeek );


			return day.AddDays(-dayOfWeekDiff);
		}

		/// <summary>
		/// Returns the last day of the week holding day, counting from FirstDayOfWeek. With Monday
		/// first, a Wednesday gives 6-(3-1)=4, the following Sunday; a Sunday gives 1-0-1=0, the
		/// day itself.
		/// </summary>
		private DateTime GetNextSaturday( DateTime day )
		{
			int firstDayOfWeek = (int)this.GetFirstDayOfWeek( FirstDayOfWeek );

			int dayOfWeek = (int)day.DayOfWeek;

			int dayOfWeekDiff = 6;

			if (dayOfWeek > firstDayOfWeek )
				dayOfWeekDiff = 6 - (dayOfWeek - firstDayOfWeek );
			else if (dayOfWeek == firstDayOfWeek )
				dayOfWeekDiff = 6;
			else
				dayOfWeekDiff = firstDayOfWeek - dayOfWeek - 1;

			return day.AddDays(dayOfWeekDiff);
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			// While a button is held, only its pressed look follows whether the mouse is over it,
			// and hover tracking is skipped until release.
			if (this.pressedButton != null)
			{
				if ( GetButtonAt( e.X, e.Y ) != this.pressedButton )
				{
					this.pressedButton.SetPressed(false);
				}
				else
				{
					this.pressedButton.SetPressed(true);
				}
				return;
			}
			else
			{
				// Hot tracking of buttons happens only with no mouse button down.
				if (e.Button == MouseButtons.None)
				{
					CurrentButton = GetButtonAt( e.X, e.Y );
				}
			}

			CalendarMonth day;
			// Any exception here, for example before the month grid exists, ends the move handling
			// quietly.
			try 
			{
				this.GetRowInfoAt(e.X, e.Y); 
				// Uses the full header bounds (inner is false), so hover covers the whole header.
				day = GetDateAtHeader(e.X, e.Y, false);
			}
			catch
			{
				return;
			}

			if (day != null)
			{
				// SetCurrent runs only when the hovered month changes, which avoids repainting the
				// header on every move.
				if (day != this.hotMonth)
				{
					SetCurrent( day );
				}
			}
			else
			{
				this.SetCurrent( (CalendarMonth)null );
			}

		}

		protected override void OnMouseDown( MouseEventArgs e )
		{
			try
			{
				base.OnMouseDown( e );

				// A click outside the dropped calendar releases the capture and closes the
				// drop-down as cancelled.
				if ( this.dropped )
				{
					if ( !ClientRectangle.Contains( e.X, e.Y ) )
					{
						Utilities.SetCapture( this, false );

						this.UnDrop( true );
						return;
					}
				}


				// Only the first two arrow rectangles are hit-tested: index 0 scrolls back, index
				// 1 forward.
				for ( int ik = 0; ik < 2; ik++ )
				{
					if ( arrowRects[ ik ].Contains( e.X, e.Y ) )
					{
						// With ScrollChange 3, the back arrow sets scrollDelta to -3, so a
						// calendar showing March moves to December of the year before.
						int mult = this.scrollChange;
						if ( ik == 0 )
							this.scrollDelta = -mult;
						else
							this.scrollDelta = mult;
						this.DisplayMonth = this.displayMonth.AddMonths( this.scrollDelta );
						// The first repeat waits the double-click time, so a single click scrolls
						// once; the tick handler then shortens the interval.
						this.autoScrollTimer.Interval = SystemInformation.DoubleClickTime;
						this.autoScrollTimer.Enabled = true;
						return;
					}
				}

				Rectangle rrt;

				// The header test uses the inner rectangle, so the 12-pixel edges next to the
				// arrows do not open the month list.
				CalendarMonth day = this.GetDateAtHeader( e.X, e.Y, true );
				Point ptVar;
				if ( day!=null )
				{
					this.SetPressed( day );
					// Paints the pressed header at once, before the month list appears over it.
					this.Update();

					this.pressedMonthIndex = day.Index;

					// The popup rectangle matches the inner hit area: the header less half the
					// border width, shrunk 12 pixels left and right and 1 pixel top and bottom,
					// with its corner converted to screen coordinates.
					rrt = day.Bounds;
					rrt.Width -= this.borderSize.Width / 2;
					rrt.Inflate(-12,-1);

					ptVar = rrt.Location;

					ptVar = PointToScreen( ptVar );

					monthDropDown.BackColor = this.BackColor;
					monthDropDown.ForeColor = this.ForeColor;
					monthDropDown.Font = this.Font;
					
					// The month list starts on the first day of the clicked month.
					monthDropDown.t_draggingObject = new DateTime(day.Year, day.Month,1);

					monthDropDown.styles = this.selectedFormatStyle;
					// The list's highlight color follows the style: in Office2003 the themed
					// painter's border color (from a painter built and released here) or
					// ControlDark, otherwise the selected style's back color.
					if ( this.CurrentVisualStyle == VisualStyle.Office2003 )
					{
						if (IsThemed)
						{
							this.helper = new HeaderPainter(null, null, HeaderFormatStyle.ForeColor);	
							monthDropDown.selectedColor = this.helper.borderColor;		
							this.helper.ReleaseResources();	
							this.helper = null;		
						}
						else
						{
							monthDropDown.selectedColor = SystemColors.ControlDark;
						}
					}
					else
					{
						monthDropDown.selectedColor= this.selectedFormatStyle.BackColor;
					}
					monthDropDown.Drop( ptVar, rrt.Size, (DateTime) monthDropDown.t_draggingObject );
					return;
				}

				CalendarDay dayInfo = this.GetDayInfoAt( e.X, e.Y, true );
				// Days marked invalid do not change the selection.
				if  ( dayInfo != null && dayInfo.IsValidDay )
				{
					this.CurrentDate = dayInfo.ActualDay;
				}
				// Setting this even to null clears any earlier pressed state.
				this.PressedButton = GetButtonAt( e.X, e.Y );

			}
			catch
			{
			}
		}

		/// <summary>
		/// Today is tested before Clear, so if the two overlapped, Today would win.
		/// </summary>
		private CalendarButton GetButtonAt( int x, int y )
		{
			if ( this.indexTodayText.Contains( x, y ) )
			{
				return indexTodayText;
			}
			else
			if ( this.indexClearText.Contains( x, y ) )
			{
				return indexClearText;
			}

			return null;
		}

		/// <summary>
		/// Finds the cell by dividing the point by the sample month's Bounds size, then asks that
		/// month for the day at the point. For example, with Bounds of 160 by 20 pixels, point
		/// (330, 45) gives column 2 and row 2. A cell past the grid returns null, and so does any
		/// exception.
		/// </summary>
		internal CalendarDay GetDayInfoAt( int x, int y, bool inner )
		{
			int row, col;
			CalendarMonth italicInfo;
			CalendarDay t;

			try
			{

				row = y / this.sampleMonth.Bounds.Height;
				col = x / this.sampleMonth.Bounds.Width;

				if ((row > this.rows-1) || (col > this.columns-1))
					return null;

				italicInfo = this.dtps[row, col];

				t = italicInfo.AtXY( x, y, inner );
			}
			catch( Exception )
			{
				t = null;
			}

			return t;
		}

		#endregion

		#region HeaderAppearance

		/// <summary>
		/// Used by DrawDataText to draw unthemed headers, and PopUp also turns on header hot
		/// tracking in SetCurrent.
		/// </summary>
		[DefaultValue(Appearance.Light3D)]
		[Description("Determines the appearance of the headers in the Calendar")]
		public Appearance HeaderAppearance
		{
			get
			{
				return headerAppearance;
			}
			set
			{
				if (headerAppearance != value)
				{
					headerAppearance = value;
					Invalidate();
				}

			}
		}

		#endregion

		#region --- painting ---

		///<summary>
		///Internal use only
		///</summary>
		internal void DrawBorder(Graphics g)
		{
			// Themed with a border: Office2003 draws one line in the painter's border color, other
			// styles draw the painter's border pen and then a light inner line. Unthemed, a
			// temporary ScrollBarStyle tinted with BackColor draws ActualBorderStyle.
			Rectangle clientRectangle = base.ClientRectangle;

			if(this.IsThemed && this.BorderStyle != BorderStyle.None)
			{
				// The painter may not exist yet, because only some paint paths create it.
				if (this.helper == null) 
				{
					this.helper = new HeaderPainter(null, null, HeaderFormatStyle.ForeColor);	
				}


				if (CurrentVisualStyle == VisualStyle.Office2003)
				{

					Pen pen = new Pen(helper.borderColor);

					clientRectangle = Utilities.DrawRectangleBorder( g, pen, clientRectangle );

					pen.Dispose();
					pen = null;
				}
				else
				{
					clientRectangle = Utilities.DrawRectangleBorder(g, helper.HeaderBorderPen, clientRectangle );
					Utilities.DrawRectangleBorder(g, SystemPens.ControlLightLight, clientRectangle );
				}
			}
			else
			{
				ScrollBarStyle scrollBarStyle = new ScrollBarStyle( (ScrollableBase)null );
				scrollBarStyle.ControlColor = this.BackColor;
				
				Utilities.DrawBorder(g, 
					scrollBarStyle, 
					clientRectangle, 
					ActualBorderStyle );
				scrollBarStyle.ResetState2();
				scrollBarStyle = null;
			
			}
		}

		/// <summary>
		/// Moves the hover highlight: unmarks and repaints the old header, then marks and repaints
		/// the new one. Does nothing unless themed or PopUp.
		/// </summary>
		private void SetCurrent( CalendarMonth day )
		{
			if ( this.IsThemed || this.headerAppearance == Appearance.PopUp)
			{
				if ( hotMonth != null )
				{
					hotMonth.MouseOver = false;
					Invalidate( hotMonth.Bounds );
				}

				hotMonth = day;

				if ( hotMonth != null )
				{
					hotMonth.MouseOver = true;
					Invalidate( hotMonth.Bounds );
				}
			}
		}

		/// <summary>
		/// Same swap as SetCurrent for the pressed header, but only when themed.
		/// </summary>
		private void SetPressed( CalendarMonth day )
		{
			if ( this.IsThemed  )
			{
				if ( pressedMonth != null )
				{
					pressedMonth.Pressed = false;
					Invalidate( pressedMonth.Bounds );
				}

				pressedMonth = day;

				if ( pressedMonth != null )
				{
					pressedMonth.Pressed = true;
					Invalidate( pressedMonth.Bounds );
				}
			}
		}

		/// <summary>
		/// Performs the work of actually rendering the Calendar.
		/// </summary>
		/// <param name="e">Provides data for the PaintEventArgs event.</param>
		protected override void OnPaint(PaintEventArgs e) 
		{
			// Paints in layers: background, month backgrounds, headers and arrows, captions, days,
			// the Today and Clear buttons, then the border on top. Any exception is shown in a
			// message box and ends that paint.
			try
			{
				Rectangle rect;
				int row, col, left;

				Graphics g = e.Graphics;

				// IsThemed is re-evaluated on every paint, and a change re-runs the whole layout
				// chain.
				if (this.ThemeEnabled && ThemeRenderer.IsThemed(CurrentVisualStyle == VisualStyle.Office2003))
				{
					this.IsThemed = true;
				}
				else
				{
					this.IsThemed = false;
				}

				// Repositions the months without rebuilding them, so later fills use current
				// bounds.
				this.DrawHelper(false);

				backBrush = new SolidBrush(BackColor);
				g.FillRectangle(backBrush, ClientRectangle);


				TimeLineFormatStyle daysBackStyle = TimeLineFormatStyle.GetVersion1Style(monthBackgroundStyle);
				TimeLineFormatStyle headingStyle = TimeLineFormatStyle.GetVersion1Style(headerFormatStyle);

				Brush bgBrush = daysBackStyle.GetBackColorBrush(ClientRectangle);
				if (bgBrush != null)
				{
					g.FillRectangle(bgBrush, e.ClipRectangle);
				}

				// Checked after the background fills, so an empty grid still shows the control's
				// colors.
				if (this.columns == 0 || this.rows == 0)
				{
					return;
				}

				for (row = 0; row < this.rows; row++)
				{

					// Unthemed, each row first gets one header strip from the left of its first
					// month to the right of its last.
					CalendarMonth italicInfo = dtps[row, 0];

					left = italicInfo.Bounds.Left;

					italicInfo = dtps[row, this.columns - 1];

					rect = new Rectangle(left, italicInfo.Bounds.Top, italicInfo.Bounds.Right - left, italicInfo.Bounds.Height);

					if (!this.IsThemed)
					{
						this.DrawDataText(g, rect, italicInfo, headingStyle, italicInfo.Pressed);

						if (row == 0)
						{
							this.DrawHeaderArrow(g, -1, arrowRects[0], headingStyle);
							this.DrawHeaderArrow(g, 1, arrowRects[1], headingStyle);
						}
					}
					else
					{
						if (helper == null)
						{
							helper = new HeaderPainter(null, null, HeaderFormatStyle.ForeColor);
						}
					}

					for (col = 0; col < this.columns; col++)
					{
						italicInfo = dtps[row, col];

						// Background for the area just below the header: a rectangle the size of
						// the month's Bounds, starting at LabelBounds.Left, widened one pixel each
						// side by GetBackBrush.
						Rectangle dayRect = new Rectangle(italicInfo.LabelBounds.Left, italicInfo.Bounds.Bottom, italicInfo.Bounds.Width, italicInfo.Bounds.Height);

						bgBrush = this.GetBackBrush(italicInfo, dayRect, daysBackStyle);

						if (bgBrush != null)
						{
							g.FillRectangle(bgBrush, dayRect);
						}

						// With the owner's drop-down calendar in Office2003 style, headers are
						// plain fills. With several columns, each header loses one pixel of width
						// and later columns shift right one pixel: two 160-pixel columns at x 1
						// and 161 fill x 1 to 159 and 162 to 320, leaving a gap between them.
						if ((timeLine != null) && (timeLine.GetVisualStyle(ThemedArea.DropDownCalendar) == VisualStyle.Office2003))
						{
							if (this.IsThemed)
							{

								System.Drawing.SolidBrush headerBrush = new System.Drawing.SolidBrush(this.helper.tabColor1);
								Rectangle headerRect = italicInfo.Bounds;
								if (this.columns > 1)
								{
									headerRect.Width -= 1;
									if (col > 0)
									{
										headerRect.X += 1;
									}
								}
								g.FillRectangle(headerBrush, headerRect);

								headerBrush.Dispose();
								headerBrush = null;
							}
							else
							{
								Rectangle headerRect = italicInfo.Bounds;
								// The brush is built for a rectangle one pixel taller, so a
								// gradient spans one extra pixel, but the fill keeps the original
								// height.
								headerRect.Height += 1;
								Brush solidBrushV = HeaderFormatStyle.GetBackColorBrush(headerRect);
								headerRect.Height -= 1;
								if (this.columns > 1)
								{
									headerRect.Width -= 1;
									if (col > 0)
									{
										headerRect.X += 1;
									}
								}
								g.FillRectangle(solidBrushV, headerRect);
							}
						}
						else
						if (this.IsThemed)
						{
							// Other themed styles let the painter draw the caption area with its
							// hover and pressed looks.
							helper.DrawTextInTheRectangle(g, italicInfo.CaptionTop, (Font)null, italicInfo.Caption, italicInfo.MouseOver, italicInfo.Pressed, (StringFormat)null, false, (Brush)null, VisualStyle.Standard);
						}
						else
						{
							this.DrawDataText(g, italicInfo.Bounds, italicInfo, headingStyle, italicInfo.Pressed);
						}

						// Arrows are drawn again after each first-row header fill so the fill does
						// not cover them.
						if (row == 0)
						{
							this.DrawHeaderArrow(g, -1, arrowRects[0], headingStyle);
							this.DrawHeaderArrow(g, 1, arrowRects[1], headingStyle);
						}

						// Caption text goes on after the header fill, then the day headings and
						// days.
						this.DataInRect(g, italicInfo, italicInfo.Bounds, headingStyle);
						this.DayInRect(g, italicInfo);

					}
				}

				if (!this.indexTodayText.Bounds.IsEmpty)
				{
					// The themed renderer draws the Today button. Unthemed Office2003 uses the
					// selected style when hot or pressed and the header style otherwise, centers
					// the caption, and outlines it in the highlight color while hot or pressed.
					// Other styles let the button draw itself.
					if (this.ThemeEnabled && ThemeRenderer.IsThemed(CurrentVisualStyle == VisualStyle.Office2003))
					{
						ThemeRenderer.DrawThemedTextBox(g, indexTodayText.Bounds, this.HeaderFont, todayText, indexTodayText.IsHot(), indexTodayText.IsPressed());
					}
					else
					{

						if (CurrentVisualStyle == VisualStyle.Office2003)
						{
							Rectangle rec;
							rec = indexTodayText.Bounds;


							Brush brush = null;
							if (indexTodayText.IsPressed() || indexTodayText.IsHot())
							{
								brush = SelectedFormatStyle.GetBackColorBrush(rec);
							}
							else
							{
								brush = HeaderFormatStyle.GetBackColorBrush(rec);
							}

							if (brush != null)
							{
								g.FillRectangle(brush, rec);
							}

							StringFormat drawFormat = new StringFormat();
							drawFormat.Alignment = StringAlignment.Center;
							drawFormat.LineAlignment = StringAlignment.Center;
							drawFormat.FormatFlags = StringFormatFlags.NoWrap;
							if (this.RightToLeft == RightToLeft.Yes)
							{
								drawFormat.FormatFlags |= StringFormatFlags.DirectionRightToLeft;
							}

							g.DrawString(TodayText, HeaderFormatStyle.GetStyleFont(this.Font), HeaderFormatStyle.GetForeColorBrush(ForeColor), rec, drawFormat);

							if (indexTodayText.IsHot() || indexTodayText.IsPressed())
							{
								Utilities.DrawRectangleBorder(g, System.Drawing.SystemPens.Highlight, rec);
							}
						}
						else
						{
							indexTodayText.Draw(g, todayText, HeaderFont, ScrollStyle, this.RightToLeft == RightToLeft.Yes);
						}
					}
				}

				if (!indexClearText.Bounds.IsEmpty)
				{
					if (ThemeEnabled && ThemeRenderer.IsThemed(CurrentVisualStyle == VisualStyle.Office2003))
					{
						// If the themed renderer reports it did not draw, the Clear button falls
						// back to its own drawing.
						if (!ThemeRenderer.DrawThemedTextBox(g, this.indexClearText.Bounds, this.HeaderFont, this.clearText, indexClearText.IsHot(), indexClearText.IsPressed()))
						{
							indexClearText.Draw(g, clearText, HeaderFont, ScrollStyle, this.RightToLeft == RightToLeft.Yes);
						}
					}
					else
					{
						indexClearText.Draw(g, clearText, HeaderFont, ScrollStyle, this.RightToLeft == RightToLeft.Yes);
					}
				}
				// The border is drawn last so no fill paints over it.
				this.DrawBorder(e.Graphics);
				// Releases the painter and background brush made during this paint.
				this.Clear();

				// Style caches are reset after every paint, so the next paint builds fresh brushes
				// and fonts.
				this.HeaderFormatStyle.ResetCache();

				if (scrollBarStyle != null)
				{
					scrollBarStyle.ResetState2();
				}

				daysBackStyle.ResetCache();
				headingStyle.ResetCache();
			}
			catch (Exception exc)
			{
				MessageBox.Show("calOnPaint\n" + exc.Message + "\n" + exc);
			}
		}

		private Brush GetBackBrush(CalendarMonth italicInfo, Rectangle rect, TimeLineFormatStyle backStyle)
		{
			// Widens the area by one pixel on each side horizontally before asking the style for
			// its brush.
			rect.Inflate(1, 0);
			return backStyle.GetBackColorBrush(rect);
		}

		/// <summary>
		/// Frees the per-paint painter and background brush; both checks allow a repeated call.
		/// </summary>
		private void Clear()
		{
			if (this.helper != null)
			{
				helper.ReleaseResources();
				helper = null;
			}

			if (backBrush != null)
			{
				backBrush.Dispose();
				backBrush = null;
			}
		}

		/// <summary>
		/// Returns the first month, in row-major order, whose header contains the point. With inner
		/// set, the header shrinks 12 pixels horizontally and 1 vertically: a 160 by 20 header at
		/// the origin then hits only x 12 to 147 and y 1 to 18.
		/// </summary>
		private CalendarMonth GetDateAtHeader( int x, int y, bool inner )
		{
			for (int row = 0; row < this.rows; row++)
			{
				for (int col = 0; col < this.columns; col++)
				{
					CalendarMonth italicInfo = this.dtps[row, col];
					Rectangle headerRect = italicInfo.Bounds;
					if ( inner )
					{
						headerRect.Inflate(-12, -1);
					}
					if (headerRect.Contains(x, y))
					{
						return italicInfo;
					}
				}
			}

			return null;
		}

		/// <summary>
		/// Like GetDateAtHeader but tests CaptionTop, and returns null instead of throwing.
		/// </summary>
		private CalendarMonth GetRowInfoAt( int x, int y )
		{
			try
			{

				for (int row = 0; row < this.rows; row++)
				{
					for (int col = 0; col < this.columns; col++)
					{
						CalendarMonth italicInfo = this.dtps[row, col];
						Rectangle headerRect = italicInfo.CaptionTop;
						if (headerRect.Contains(x, y))
						{
							return italicInfo;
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

		private Font WeekNumberFont
		{
			get
			{
				if (this.weekNumberFont == null)
				{
					// Two points smaller than Font; an 8.25-point font gives 6.25 points. It is
					// built once and then reused.
					this.weekNumberFont = new Font(Font.FontFamily, Font.SizeInPoints - 2);
				}

				return weekNumberFont;
			}
		}

		internal CalendarWeekRule WeekRule
		{
			get
			{
				// Read from the owning TimeLine and used for week numbers.
				return timeLine.WeekRule;
			}
		}

		/// <summary>
		/// Order of priority: selected beats trailing (IsOverFlow), which beats the normal day
		/// style; each is asked for a brush over the cell.
		/// </summary>
		private Brush GetDayBrush(CalendarDay info, TimeLineFormatStyle weekDay, TimeLineFormatStyle selectdStyle, TimeLineFormatStyle trailingStyle, bool isSelected )
		{
			if ( isSelected )
			{
				return selectdStyle.GetBackColorBrush(info.Rectangle);
			}
			if (info.IsOverFlow)
			{
				return trailingStyle.GetBackColorBrush(info.Rectangle);
			}
				return	weekDay.GetBackColorBrush(info.Rectangle);
		}

		/// <summary>
		/// Same priority as GetDayBrush, each style resolving its font against the control's base
		/// font.
		/// </summary>
		private Font GetDayFont(CalendarDay info, TimeLineFormatStyle weekDay, TimeLineFormatStyle selectdStyle, TimeLineFormatStyle trailingStyle, bool isSelected )
		{
			Font font = null;
			if (isSelected)
			{
				font = selectdStyle.GetStyleFont(base.Font);
			}
			else if (info.IsOverFlow)
			{
				font = trailingStyle.GetStyleFont(base.Font);
			}
			else
			{
				font = weekDay.GetStyleFont(base.Font);
			}
			return font;
		}

		private Brush GetTextBrush( CalendarDay info, TimeLineFormatStyle weekDay, TimeLineFormatStyle selectdStyle, TimeLineFormatStyle trailingStyle, bool isSelected )
		{
			// Invalid days are gray before any other check, even when selected.
			if (!info.IsValidDay)
			{
				return new SolidBrush(SystemColors.GrayText);

			}
			if (isSelected)
			{
				return selectdStyle.GetForeColorBrush(ForeColor);
			}
			if (info.IsOverFlow)
			{
				return trailingStyle.GetForeColorBrush(ForeColor);
			}
			return weekDay.GetForeColorBrush(ForeColor);
		}

		/// <summary>
		/// Draws one month's weekday headings and its 6 by 7 day cells, plus week numbers when on.
		/// The selected, trailing and heading styles are overrides on top of the days style, so
		/// unset values come from it. The grid pen is a darkened header color: the gradient end
		/// when set, else the back color.
		/// </summary>
		private void DayInRect(Graphics g, CalendarMonth info) 
		{
			System.DayOfWeek day = this.GetFirstDayOfWeek( FirstDayOfWeek );
			StringFormat drawFormat = new StringFormat();
			drawFormat.Alignment = StringAlignment.Far;
			drawFormat.LineAlignment = StringAlignment.Center;
			drawFormat.FormatFlags = StringFormatFlags.NoWrap;
			TimeLineFormatStyle dayStyle = TimeLineFormatStyle.GetVersion1Style(daysFormatStyle);
			TimeLineFormatStyle selectedStyle = dayStyle.Override(this.selectedFormatStyle);
			TimeLineFormatStyle trailingStyle = dayStyle.Override(this.trailingFormatStyle);
			TimeLineFormatStyle dayHeaderStyle = dayStyle.Override(this.dayHeadersFormatStyle);
			if (this.headerFormatStyle.BackColorGradient.IsEmpty)
			{
				this.gridPen = new Pen(ControlPaint.Dark(this.headerFormatStyle.BackColor, 0f));
			}
			else
			{
				this.gridPen = new Pen(ControlPaint.Dark(this.headerFormatStyle.BackColorGradient, 0f));
			}
			DateTimeFormatInfo currentInfo = DateTimeFormatInfo.CurrentInfo;
			this.dayHeaderBrush = dayHeaderStyle.GetForeColorBrush(ForeColor);
			Font font = dayHeaderStyle.GetStyleFont(base.Font);
			int lastWeekBottom = 0;
			int firstWeekTop = 0;
			int dayIndex = 0;
			while (dayIndex < 7)
			{
				CalendarDay headerDay = info.AtDay(dayIndex);
				Rectangle headerRect = headerDay.Rectangle;
				// One pixel shorter, so the line drawn at Bottom is left outside the fill, which
				// stops just above Bottom.
				headerRect.Height = headerRect.Height-1;
				g.DrawLine(gridPen, headerRect.Left, headerRect.Bottom, headerRect.Right, headerRect.Bottom);
				Brush headerBrush = dayHeaderStyle.GetBackColorBrush(headerRect);
				if (headerBrush != null)
				{
					g.FillRectangle(headerBrush, headerRect);
				}
				RectangleF ef = headerRect;
				if (this.dayHeaderBrush != null)
				{
					g.DrawString(this.dayNames[dayIndex], font, this.dayHeaderBrush, ef, drawFormat);
				}
				dayIndex++;
			}
			bool isSelected = false;
			for (int row = 0; row < 6; row++)
			{
				for (int index = 0; index < 7; index++)
				{
					CalendarDay dayInfo = info.AtPosition(row, index);
					// currentDate holds no time, so this matches only a midnight ActualDay; a
					// cleared date shows no selection.
					if (dayInfo.ActualDay == this.currentDate && !this.dateCleared)
					{
						isSelected = true;
					}
					else
					{
						isSelected = false;
					}
					
					Brush brush = null;
					Brush textBrush = null;
					// In Office2003, with a painter alive, the selected day gets the painter's
					// highlight color behind unselected text colors.
					if (isSelected && CurrentVisualStyle == VisualStyle.Office2003 && this.helper != null)
					{
						brush = new SolidBrush(helper.highlightColor);
						textBrush = this.GetTextBrush(dayInfo, dayStyle, selectedStyle, trailingStyle, false);
					}
					else
					{
						brush = this.GetDayBrush(dayInfo, dayStyle, selectedStyle, trailingStyle, isSelected);
						textBrush = this.GetTextBrush(dayInfo, dayStyle, selectedStyle, trailingStyle, isSelected);
					}
					Rectangle bounds = dayInfo.Rectangle;
					if (brush != null)
					{
						g.FillRectangle(brush, bounds);
					}
					RectangleF textRect = bounds;
					if (dayInfo.IsValidTime)
					{
						Font dayFont;
						if (dayInfo.HasEnterTime)
						{
							dayFont = this.GetDayFont(dayInfo, dayStyle, selectedStyle, trailingStyle, isSelected);
							// Days flagged by bolding get a bold copy of their font; only that
							// copy is disposed below, so the style's own font is never disposed.
							dayFont = new Font(dayFont, dayFont.Style | FontStyle.Bold);
						}
						else
						{
							dayFont = this.GetDayFont(dayInfo, dayStyle, selectedStyle, trailingStyle, isSelected);
						}
						if (textBrush != null)
						{
							g.DrawString(dayInfo.Display, dayFont, textBrush, textRect, drawFormat);
						}
						if (dayInfo.HasEnterTime)
						{
							dayFont.Dispose();
							dayFont = null;
						}
						// The today frame is one pixel narrower and shorter than the cell, so its
						// right and bottom edges stay inside the cell.
						if (this.todayRect && dayInfo.ActualDay == DateTime.Today)
						{
							Pen pen = new Pen(this.todayRectColor);
							g.DrawRectangle(pen, bounds.Left, bounds.Top, bounds.Width - 1, bounds.Height-1);
							pen.Dispose();
							pen = null;
						}
					}
					// After the sixth row, a closing line separates the days from a visible footer
					// or scroll bar.
					if (row == 5)
					{
						if (this.footerVisible || this.scrollVisible)
						{
							g.DrawLine(gridPen, bounds.Left, bounds.Bottom, bounds.Right, bounds.Bottom);
						}
					}
				}
				if (this.weekNumbers)
				{
					// Week numbers are drawn left-aligned, then the format goes back to
					// right-aligned for the next row's days.
					drawFormat.Alignment = StringAlignment.Near;
					CalendarDay weekCell = info.AtPosition(row, 6);
					// The number comes from the row's last cell, or from its first when the last
					// lies outside the valid range, using the current culture's calendar, WeekRule
					// and the first day of the week.
					if (!weekCell.IsValidTime)
					{
						weekCell = info.AtPosition(row, 0);
					}
					if (weekCell.IsValidTime)
					{
						int weekOfYear = currentInfo.Calendar.GetWeekOfYear(weekCell.ActualDay, this.WeekRule, day);
						RectangleF weekRect = weekCell.Rectangle;
						weekRect.X = info.LabelBounds.X;
						if (this.dayHeaderBrush != null)
						{
							g.DrawString(weekOfYear.ToString(Application.CurrentCulture), this.WeekNumberFont, this.dayHeaderBrush, weekRect, drawFormat);
						}
						// Remembers where the vertical separator should end: 3 pixels above the
						// last valid week row, or the top of an invalid row.
						lastWeekBottom = weekCell.Rectangle.Bottom - 3;
					}
					else
					{
						lastWeekBottom = weekCell.Rectangle.Top;
					}
					drawFormat.Alignment = StringAlignment.Far;
				}
			}
			if (this.weekNumbers)
			{
				// The separator runs down the right edge of the label column, from under the
				// headings to the last week row.
				firstWeekTop = info.AtDay(0).Rectangle.Bottom;
				g.DrawLine(this.gridPen, info.LabelBounds.Right, firstWeekTop, info.LabelBounds.Right, lastWeekBottom);
			}
			dayStyle.ResetCache();
			selectedStyle.ResetCache();
			trailingStyle.ResetCache();
			this.gridPen.Dispose();
			this.gridPen = null;
			drawFormat.Dispose();
			drawFormat = null;
		}

		/// <summary>
		/// Only repaints; the numbers are drawn into the month's label column by DayInRect.
		/// </summary>
		[DefaultValue(false)]
		[Description("Indicates whether the Calendar control displays week numbers (1-52) to the left of each row of days.")]
		public bool WeekNumbers
		{
			get
			{
				 return this.weekNumbers;
			}
			set
			{
				if (this.weekNumbers != value)
				{
					this.weekNumbers = value;
					Invalidate();
				}
			}
		}

		/// <summary>
		/// i is -1 for the back arrow and 1 for the forward arrow. Themed non-Office2003 styles
		/// draw an embedded icon with magenta made transparent. Otherwise a small triangle is drawn
		/// with lines: for the back arrow with its tip at (left+6, middle), lines grow one pixel
		/// each side per step, ending at x left+10, spanning middle-4 to middle+4.
		/// </summary>
		private void DrawHeaderArrow(Graphics g, int i, Rectangle rect, TimeLineFormatStyle style)
		{
			Color foreColor = style.ForeColor;
			// An empty style color falls back to the control's ForeColor.
			if (foreColor == Color.Empty)
			{
				foreColor = this.ForeColor;
			}
			if (this.IsThemed && CurrentVisualStyle != VisualStyle.Office2003)
			{
				if (i == -1)
				{
					Bitmap bitmap = new Bitmap(typeof(TimeLine), "GotoPrevBackArrow.ico");
					if (bitmap != null)
					{
						bitmap.MakeTransparent(Color.Magenta);
						helper.DrawIconImage(g, bitmap, rect, foreColor, i, this.borderSize.Width / 2);
					}
				}
				else
				{
					Bitmap bitmap = new Bitmap(typeof(TimeLine), "GotoNextArrow.ico");
					if (bitmap != null)
					{
						bitmap.MakeTransparent(Color.Magenta);
						helper.DrawIconImage(g, bitmap, rect, foreColor, i, this.borderSize.Width / 2);
					}
				}
			}
			else
			{
				Point point;
				int line;

				Pen penBrush = new Pen(foreColor);
				
				if (i == -1)
				{
					point = new Point( (rect.Left + 6), (rect.Top + rect.Height / 2) );
				}
				else
				{
					point = new Point( (rect.Right - 6), (rect.Top + rect.Height / 2) );
				}
				
				Point lowerPoint = point;
				g.DrawLine(penBrush, point.X, point.Y, point.X - i, point.Y);
				for (line = 0; line < 4; line++)
				{
					point.Offset(-i, -1);
					lowerPoint.Offset(-i, 1);
					g.DrawLine(penBrush, point, lowerPoint);
				}

				penBrush.Dispose();
				penBrush = null;

			}
		}

		internal VisualStyle CurrentVisualStyle
		{
			get
			{
				// Default defers to the owner's visual style when there is an owner.
				if (this.visualStyle == VisualStyle.Default && this.timeLine != null)
				{
					return this.timeLine.VisualStyle;
				}
				return this.visualStyle;
			}
			set
			{
				// Undefined enum values throw before anything changes.
				if (!Enum.IsDefined(typeof(VisualStyle), value))
				{
					throw new InvalidEnumArgumentException();
				}
				if (this.visualStyle != value)
				{
					this.visualStyle = value;
					// Pushes the new style into the header, selected and trailing styles before
					// relayout.
					UpdateHeading();
					
					Size size = this.borderSize;
					
					ComputeButtonSize();

					base.ClientRectangle.Inflate(new Size(this.borderSize.Width - size.Width, this.borderSize.Height - size.Height));
					ComputeDroppedControlSize();
					ComputeSizes();
					DrawHelper(true);
					DataInformationChange(true);
					
					Invalidate();
				}
			}
		}

		internal bool ThemeEnabled
		{
			get
			{
				return this.themeEnabled;
			}
			// A change re-runs the border and layout chain, because themed drawing changes the
			// header look.
			set
			{
				if ( themeEnabled != value )
				{
					themeEnabled = value;
									
					Size size = this.borderSize;
					
					ComputeButtonSize();

					base.ClientRectangle.Inflate(new Size(this.borderSize.Width - size.Width, this.borderSize.Height - size.Height));
					ComputeDroppedControlSize();
					ComputeSizes();
					DrawHelper(true);
					DataInformationChange(true);
					
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Set by OnPaint on every paint; only a change triggers relayout, and its ComputeSizes
		/// invalidates, so another paint follows.
		/// </summary>
		private bool IsThemed
		{
			get
			{
				return this.themed;
			}
			set
			{
				if ( themed != value )
				{
					themed = value;
					
					Size size = this.borderSize;
					
					ComputeButtonSize();

					base.ClientRectangle.Inflate(new Size(this.borderSize.Width - size.Width, this.borderSize.Height - size.Height));
					ComputeDroppedControlSize();
					ComputeSizes();
					DrawHelper(true);
					DataInformationChange(true);
					
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Draws a header as a button through a temporary ScrollBarStyle, in HeaderAppearance; the
		/// edge color is the gradient end when set, else the back color, and deflate shows the
		/// pressed state.
		/// </summary>
		private void DrawDataText(Graphics g, Rectangle rect, CalendarMonth italicInfo, TimeLineFormatStyle style, bool deflate )
		{
			ScrollBarStyle scrollButtons = new ScrollBarStyle();
			scrollButtons.ControlColor = style.BackColor;
			scrollButtons.ButtonAppearance = this.headerAppearance;
			Color backColor = style.BackColor;
			if (!style.BackColorGradient.IsEmpty)
			{
				backColor = style.BackColorGradient;
			}
			scrollButtons.DrawButton(g, rect, deflate, false, this.headerAppearance, backColor, style.GetBackColorBrush(rect));
			scrollButtons.ResetState2();
			scrollButtons = null;
		}

		/// <summary>
		/// Centers the month caption in rect in the header style's font (derived from HeaderFont);
		/// wrapping stays allowed.
		/// </summary>
		private void DataInRect(Graphics g, CalendarMonth italicInfo, Rectangle rect, TimeLineFormatStyle style)
		{

			this.DrawStringFromLeft(g, 
				italicInfo.Caption, 
				style.GetStyleFont(this.HeaderFont), 
				style.GetForeColorBrush(ForeColor), 
				rect, 
				StringAlignment.Center, 
				StringAlignment.Center, 
				false);
			
		}
		#endregion

		/// <summary>
		/// Internal use only
		/// </summary>
		/// <param name="e"></param>
		protected override void OnFontChanged(EventArgs e)
		{
			base.OnFontChanged (e);

			// The bold font is created only here, and ComputeSizes measures with it, so sizes are
			// not measured until the font has changed at least once.
			this.boldFont = new Font(base.Font, FontStyle.Bold);

			ComputeSizes();
			ComputeDroppedControlSize();
			DrawHelper(true);
			DataInformationChange(true);
			Invalidate();
		}

		#region BorderStyle

		private BorderStyle ActualBorderStyle
		{
			get
			{
				// None always stays None. Office2003 forces Flat for any other value, and other
				// styles keep the set value.
				if (this.BorderStyle == BorderStyle.None)
				{
					return this.BorderStyle;
				}
				else
				{
					if (CurrentVisualStyle == VisualStyle.Office2003)
					{
						return BorderStyle.Flat;
					}
					else
					{
						return this.BorderStyle;
					}
				}
			}
		}

		/// <summary>
		/// The Calendar´s border style.
		/// </summary>
		[DefaultValue(BorderStyle.Flat)]
		[Description("The Calendar´s border style.")]
		public BorderStyle BorderStyle
		{
			get
			{
				return this.borderStyle;
			}

			set
			{
				// Recomputes the border size first, because the layout chain after it depends on
				// borderSize.
				if (this.borderStyle != value)
				{
					this.borderStyle = value;
															
					Size size = this.borderSize;
					
					ComputeButtonSize();

					base.ClientRectangle.Inflate(new Size(this.borderSize.Width - size.Width, this.borderSize.Height - size.Height));
					ComputeDroppedControlSize();
					ComputeSizes();
					DrawHelper(true);
					DataInformationChange(true);
					
					Invalidate();
				}
			}
		}
		#endregion

		#region Compute Sizes

		/// <summary>
		/// Sizes the control to hold its grid of months (one by one unless set) laid out like
		/// the sample month, plus the border.
		/// </summary>
		/// <summary>
		/// The drop-down designer's setting for showing the licence message; the licence check
		/// itself does not read it.
		/// </summary>
		internal bool LicenseMessageShown;

		/// <summary>
		/// Example: a 170 by 150 pixel month, two columns, one row and a 2 by 2 border give 342 by
		/// 152. The size is assigned only on change, avoiding a needless resize.
		/// </summary>
		internal void ComputeDroppedControlSize()
		{
			this.columns = Math.Max(this.columns, 1);
			this.rows = Math.Max(this.rows, 1);
			Size month = this.sampleMonth.MonthSize;
			Size size = new Size(month.Width * this.columns + this.borderSize.Width, month.Height * this.rows + this.borderSize.Height);
			if (base.Size != size)
			{
				base.Size = size;
			}
		}

		/// <summary>
		/// Builds the grid of months (again when recreate is set or the grid changed) and lays
		/// every month out in its cell like the sample month.
		/// </summary>
		internal void DrawHelper(bool recreate)
		{
			// Months are rebuilt when asked, or when the grid shape no longer matches rows and
			// columns. New months lose per-day flags such as bolding, so callers follow with
			// DataInformationChange.
			int rowCount = Math.Max(this.rows, 1);
			int columnCount = Math.Max(this.columns, 1);
			if (recreate || this.dtps == null || this.dtps.GetLength(0) != rowCount || this.dtps.GetLength(1) != columnCount)
			{
				this.dtps = new CalendarMonth[rowCount, columnCount];
				for (int row = 0; row < rowCount; row++)
				{
					for (int column = 0; column < columnCount; column++)
					{
						this.dtps[row, column] = new CalendarMonth();
						// Row-major index: in a 2 by 3 grid, row 1 column 2 gets index 5.
						this.dtps[row, column].Index = row * columnCount + column;
					}
				}
			}
			Size month = this.sampleMonth.MonthSize;
			for (int row = 0; row < rowCount; row++)
			{
				for (int column = 0; column < columnCount; column++)
				{
					// Cells are placed by month size from contentRect: with contentRect at (1,1)
					// and 170 by 150 months, row 1 column 1 starts at (171, 151).
					Point location = new Point(this.contentRect.Left + column * month.Width, this.contentRect.Top + row * month.Height);
					Rectangle header = new Rectangle(location.X, location.Y, this.sampleMonth.CaptionTop.Width, this.headerHeight);
					this.dtps[row, column].SetShapeBounds(header);
					this.dtps[row, column].SetBounds(this.dayWidth, this.dayHeight, this.sideWidth, location, this.borderSize);
					// A shown month's bounds are its header, which it is drawn and hit under.
					this.dtps[row, column].SetShapeBounds(header);
				}
			}
		}

		/// <summary>
		/// The border takes one pixel on each side, none when there is no border.
		/// </summary>
		private void ComputeButtonSize()
		{
			this.borderSize = this.borderStyle == BorderStyle.None ? Size.Empty : new Size(2, 2);
		}

		internal void ComputeSizes() 
		{		
			// With a 2-pixel border, the content starts 1 pixel in on each side.
			contentRect = ClientRectangle;
			contentRect.Inflate( -(borderSize.Width / 2), -(borderSize.Height / 2)  );

			StringFormat drawFormat = new StringFormat();
			drawFormat.FormatFlags |= StringFormatFlags.NoWrap;

			try 
			{
				// Returns before measuring while the bold font is still missing; this skips the
				// Invalidate at the end as well.
				if (this.HeaderFont == null || this.boldFont == null)
				{
					return;
				}
				this.sampleMonth = new CalendarMonth();

				Graphics g = CreateGraphics();
				g.PageUnit = GraphicsUnit.Pixel;
				// Width 0 means no layout width limit. The header is the text height plus 6
				// pixels.
				SizeF sizeText = g.MeasureString(" FG ", this.HeaderFont, 0, drawFormat);
				Size size = new Size((int) sizeText.Width,(int) sizeText.Height);
				headerHeight = size.Height + 6;

				sizeText = g.MeasureString(" FG ", this.boldFont, 0, drawFormat);
				size = new Size((int) sizeText.Width, (int) sizeText.Height);
				// A day cell is the bold " FG " width plus 2, and its height plus 3: a 30 by 14
				// measurement gives 32 by 17.
				dayWidth = size.Width + 2;
				dayHeight = size.Height + 3;

				for (int index = 0; index < 7; index++)
				{
					sizeText = g.MeasureString( dayNames[ index ], base.Font);
					size = new Size((int)sizeText.Width,(int)sizeText.Height);
					// A wider weekday name widens the cells: a 40-pixel name passes 44 > 32, so
					// dayWidth becomes 42.
					if ((size.Width + 4) > dayWidth)
					{
						dayWidth = size.Width +2;
					}
				}
				sideWidth = dayWidth;
				// Side columns are one day wide, so the header spans 9 day widths: 378 pixels for
				// 42-pixel days.
				Rectangle rect = new Rectangle(0, 0, (sideWidth * 2) + (dayWidth * 7), headerHeight);
				this.sampleMonth.SetShapeBounds(rect);

				this.sampleMonth.SetBounds(this.dayWidth,this.dayHeight,this.sideWidth,new Point(0,0),borderSize);

				g.Dispose();
				g = null;

				// Resizes the control once the sample month is known.
				ComputeDroppedControlSize();
			}
			catch (Exception exception)
			{
				// Measurement errors are reported in a message box instead of escaping.
				MessageBox.Show( "ComputeSizes calendar\n"+exception );
			}
			
			drawFormat.Dispose();
			drawFormat = null;

			Invalidate();
		}

		#endregion

		#region FirstWeekOfYear

		/// <summary>
		/// Passes each defined weekday through unchanged; any value outside Sunday to Saturday
		/// falls back to the current culture's first day of the week.
		/// </summary>
		private System.DayOfWeek GetFirstDayOfWeek( DayOfWeek day )
		{
			DayOfWeek sdwRet = day;
			switch ( sdwRet )
			{
				case DayOfWeek.Sunday:
					return System.DayOfWeek.Sunday;
				
				case DayOfWeek.Monday:
					return System.DayOfWeek.Monday;

				case DayOfWeek.Tuesday:
					return System.DayOfWeek.Tuesday;

				case DayOfWeek.Wednesday:
					return System.DayOfWeek.Wednesday;

				case DayOfWeek.Thursday:
					return System.DayOfWeek.Thursday;

				case DayOfWeek.Friday:
					return System.DayOfWeek.Friday;

				case DayOfWeek.Saturday:
					return System.DayOfWeek.Saturday;

				default:
					return DateTimeFormatInfo.CurrentInfo.FirstDayOfWeek;
			}
		}
		

		/// <summary>
		/// True for five German- and Danish-speaking culture names, compared case-insensitively;
		/// FillDayHeadings then takes the last character of each abbreviation instead of the first.
		/// </summary>
		private bool NeedSpace()
		{
			string lang = CultureInfo.CurrentCulture.Name;

			if (string.Compare(lang,"de-DE", true) == 0 ||
				string.Compare(lang,"da-DK", true) == 0)
			{
				return true;
			}
			if (string.Compare(lang,"de-AT", true) == 0 ||
				string.Compare(lang,"de-LI", true) == 0)
			{
				return true;
			}
			if (string.Compare(lang,"de-LU", true) == 0)
			{
				return true;
			}
			return false;
		}

		#endregion

		#region DayOftheWeek
		/// <summary>
		/// Fills the seven headings from the first day of the week, wrapping 7 back to 0: with
		/// Monday first, the order runs Monday to Sunday. With UseFirstLetter each heading keeps
		/// one character. Only the two setters below call it.
		/// </summary>
		void FillDayHeadings()
		{
			bool needSpace = this.NeedSpace();

			int iDay = (int)GetFirstDayOfWeek(FirstDayOfWeek);
			for (int i=0;i < 7;i++)
			{
				if (iDay == 7)
				{
					iDay = 0;
				}

				string s = DateTimeFormatInfo.CurrentInfo.GetAbbreviatedDayName((System.DayOfWeek)iDay);

				if (dayOfWeekAbbreviation == DayOfWeekAbbreviation.UseFirstLetter)
				{
					if (!needSpace)
					{						
						s = s.Substring(0,1);
					}
					else
					{
						s = s.Substring(s.Length-1,1);
					}
				}

				this.dayNames[i] = s;

				iDay++;
			}
		}

		internal DayOfWeek FirstDayOfWeek
		{
			get
			{
				return firstDayOfWeek;
			}
			set
			{
				// Only refills the headings; it does not relay out or repaint.
				if (firstDayOfWeek != value)
				{
					firstDayOfWeek = value;
					this.FillDayHeadings();
				}
			}
		}

		[DefaultValue(DayOfWeekAbbreviation.UseFirstLetter)]
		[Description("Indicates the format for the days of the week.")]
		public DayOfWeekAbbreviation DayOfWeekAbbreviation
		{
			// Headings are refilled before ComputeSizes, because ComputeSizes measures them to
			// size the day cells.
			set
			{
				if (dayOfWeekAbbreviation != value)
				{
					dayOfWeekAbbreviation = value;
					this.FillDayHeadings();
					this.ComputeSizes();
					ComputeDroppedControlSize();
					DrawHelper(true);
					DataInformationChange(true);
					Invalidate();
				}
			}
			
			get
			{
				return dayOfWeekAbbreviation;
			}
		}


		/// <summary>
		/// Uses a temporary StringFormat for one call; a null brush draws nothing.
		/// </summary>
		void DrawStringFromLeft(Graphics g, string s, Font font, Brush brush, RectangleF rect, StringAlignment hAlign, StringAlignment vAlign, bool noWrap)
		{
			StringFormat drawFormat = new StringFormat();
			drawFormat.Alignment = hAlign;
			drawFormat.LineAlignment = vAlign;
			if (noWrap)
				drawFormat.FormatFlags = StringFormatFlags.NoWrap;
			if (brush != null)
				g.DrawString(s, font, brush, rect, drawFormat);
			drawFormat.Dispose();
			drawFormat = null;
		}

		#endregion

		#region DateTime Display Range

		/// <summary>
		/// diff is the month count from the lower limit (maxDate) up to the upper one (minDate).
		/// When the limits span fewer months than the grid minus one, the result is the lower
		/// limit's month start plus the number of shown months; otherwise it is a month after the
		/// upper limit.
		/// </summary>
		private DateTime GetLastDisplayableMonth()
		{
			int diff = ((this.minDate.Year - this.maxDate.Year) * 12) + this.minDate.Month - this.maxDate.Month;
			if (diff < dtps.Length-1)
			{
				return GetFirstDayOfMonth( this.maxDate ).AddMonths( dtps.Length );
			}

			return this.minDate.AddMonths(1);
		}

		DateTime GetFirstDayOfMonth( DateTime day )
		{
			return new DateTime( day.Year, day.Month, 1 );
		}

		internal DateTime DisplayMonth
		{
			get
			{
				return this.displayMonth;
			}
			set
			{
				DateTime day = value;
				try
				{
					if (displayMonth != day)
					{
						// Any day is moved to the first of its month; a value of the 17th stores
						// the 1st.
						if (day.Day != 1)
						{
							day = new DateTime( day.Year, day.Month, 1);
						}
						int diffMonths = day.Month - displayMonth.Month;
						int diffYears = day.Year - displayMonth.Year;

						diffMonths += (diffYears * 12);

						DateTime lastDay = day;

						// A month before the lower limit re-enters with the limit itself, which
						// the next call moves to the first of its month.
						if (GetFirstDayOfMonth( this.maxDate )  > day)
						{
							this.DisplayMonth = this.maxDate;
							return;
						}


						if (dtps.Length > 1)
						{
							// lastDay becomes the last month the grid will show. For example, two
							// months shown from 1 Apr give May, and the next line makes it 31 May.
							lastDay = day.AddMonths(dtps.Length - 1);
						}
						// Ends lastDay on the last day of its month.
						lastDay = new DateTime(lastDay.Year, lastDay.Month, DateTime.DaysInMonth(lastDay.Year,lastDay.Month));

						if (GetLastDisplayableMonth() <= lastDay)
						{
							// Moves back by the number of months shown: if the last displayable
							// month is July and two months are shown, the grid starts in May.
							this.DisplayMonth = GetLastDisplayableMonth().AddMonths(-dtps.Length);
							return;
						}

						// Once stored, the month cells are repositioned and refilled, and bolding
						// is applied once here, so DataInformationChange is called without its own
						// rebolding.
						this.displayMonth = day;
						this.DrawHelper(false);
						DataInformationChange(false);						
						this.UpdateBoldedDates(true);			
					}
				}
				catch {}
			}
		}

		/// <summary>
		/// Gives each cell, in row-major order, the month after the previous one, starting from
		/// displayMonth: a 1 by 3 grid starting in November shows November, December and January.
		/// Each cell also gets the limits and its first or last flag. The display range then runs
		/// from the first cell's range start to the last cell's range end.
		/// </summary>
		private void DataInformationChange(bool partChange)
		{
			CalendarMonth cs;
			bool isBeforeRowFirst;
			bool isAfterRowLast;

			DateTime day = this.displayMonth;

			for (int Row=0;Row < this.rows;Row++)
			{
				for (int Column=0;Column < this.columns;Column++)
				{
					cs = dtps[Row,Column];
					cs.Month = day.Month;
					cs.Year = day.Year;							
					// The calendar keeps its lower limit in maxDate and its upper one in minDate.
					cs.SetMinDate(maxDate);
					cs.SetMaxDate(minDate);
					
					// Only the top-left cell counts as first and only the bottom-right cell as
					// last.
					isBeforeRowFirst = ((Row == 0) & (Column == 0));
					isAfterRowLast = (Row == this.rows-1 & Column == this.columns-1);
										
					cs.SetIfFirstOrLast(isBeforeRowFirst,isAfterRowLast,this.FirstDayOfWeek);
					day = day.AddMonths(1);
				}
			}

			if (dtps.Length > 0)
			{
				this.SetDisplayRange(new DateRange( dtps[0,0].t_range.Start,  dtps[rows-1,columns-1].t_range.End));
			}

			// With partChange set, bolding is reapplied here to the refreshed months.
			if (partChange)
			{
				this.UpdateBoldedDates(true);
			}
			Invalidate();
		}

		private void SetDisplayRange(DateRange range)
		{
			// The range is replaced only when its start or end differs.
			if (displayRange.Start != range.Start || displayRange.End != range.End)
			{
				displayRange = range;
			}
		}

		/// <summary>
		/// The scroll rate for Calendar control.
		/// </summary>
		[Description("The scroll rate for Calendar control.")]
		[DefaultValue(1)]
		public int ScrollChange
		{
			get
			{
				return scrollChange;
			}
			set
			{
				// Zero becomes 1 so the arrows always move. A negative value is kept, and it
				// reverses the arrows' directions.
				if (value == 0)
				{
					value = 1;
				}
				scrollChange = value;
			}
		}

		#endregion

		#region Bolded Dates

		/// <summary>
		/// Indicates if the days with items should be displayed in bold.
		/// </summary>
		[DefaultValue(true)]
		[Description("Indicates if the days with items should be displayed in bold.")]
		public bool BoldDatesWithItems
		{
			get
			{
				return boldDatesWithItems;
			}
			set
			{
				// Turning bolding on needs the owner's items; turning it off, or having no owner,
				// unbolds the days marked for items.
				if (boldDatesWithItems != value)
				{
					boldDatesWithItems = value;
					if (value && timeLine != null)
					{
						BoldItemDates();
					}
					else
					{
						ClearItemBoldedDates();
					}
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Unflags each remembered item date that is still shown, then drops the list so a later
		/// call does nothing.
		/// </summary>
		private void ClearItemBoldedDates()
		{
			CalendarDay dayInfo = null;
			if (boldedItemDates != null)
			{
				foreach (DateTime date in boldedItemDates)
				{
					dayInfo = GetDayInfoOf(date);
					if (dayInfo != null)
					{
						dayInfo.HasEnterTime = false;
					}
				}
				boldedItemDates.Clear();
				boldedItemDates = null;
			}
		}

		/// <summary>
		/// Unbolds earlier item dates, then flags the day of every item whose StartTime lies inside
		/// the display range, remembering each date so it can be unbolded later. Two items on the
		/// same day add that date twice.
		/// </summary>
		private void BoldItemDates()
		{
			ClearItemBoldedDates();
			boldedItemDates = new ArrayList();
			new ArrayList((ICollection)timeLine.Items);
			DateTime date = displayRange.Start;
			CalendarDay dayInfo;
			foreach (TimeLineItem item in timeLine.Items)
			{
				if (item.StartTime >= date && item.StartTime <= displayRange.End)
				{
					dayInfo = GetDayInfoOf(item.StartTime.Date);
					if (dayInfo != null)
					{
						dayInfo.HasEnterTime = true;
						boldedItemDates.Add(item.StartTime.Date);
					}
				}
				if (date > displayRange.End)
				{
					break;
				}
			}
			Invalidate();
		}

		/// <summary>
		/// The array of DateTime objects that determines which nonrecurring dates are displayed in bold.
		/// </summary>
		[Description("The array of DateTime objects that determines which nonrecurring dates are displayed in bold.")]
		public DateTime[] BoldedDates
		{
			get
			{
				return boldedDates;
			}
			set
			{
				// Marks the new dates on the shown months and repaints.
				boldedDates = value;
				UpdateBoldedDates(false);
				Invalidate();
			}
		}

		/// <summary>
		/// Used to reset the property to its default value
		/// </summary>
		public void ResetBoldedDates()
		{
			BoldedDates = new DateTime[] {};
		}

		/// <summary>
		/// Indicates whether the property has not its default value
		/// </summary>
		public bool ShouldSerializeBoldedDates()
		{
			// Only a non-empty array is saved.
			return boldedDates.Length > 0;
		}

		/// <summary>
		/// The array of DateTime objects that determines which annual days are displayed in bold.
		/// </summary>
		[Description("The array of DateTime objects that determines which annual days are displayed in bold.")]
		public DateTime[] AnnuallyBoldedDates
		{
			get
			{
				return annuallyBoldedDates;
			}
			set
			{
				// Each entry's year is ignored: its month and day are projected into every shown
				// month's year by UpdateBoldedDates.
				annuallyBoldedDates = value;
				UpdateBoldedDates(false);
				Invalidate();
			}
		}

		/// <summary>
		/// Indicates whether the property has not its default value
		/// </summary>
		public bool ShouldSerializeAnnuallyBoldedDates()
		{
			return annuallyBoldedDates.Length > 0;
		}

		/// <summary>
		/// Used to reset the property to its default value
		/// </summary>
		public void ResetAnnuallyBoldedDates()
		{
			AnnuallyBoldedDates = new DateTime[] {};
		}

		/// <summary>
		/// Flags days in three passes: fixed bolded dates in the month that holds them, annual
		/// dates projected into each shown month's year, and then item dates when that feature is
		/// on. Errors show in a message box.
		/// </summary>
		private void UpdateBoldedDates(bool refresh)
		{
			try
			{
				CalendarMonth month;
				CalendarDay dayInfo;
				for (int index = 0; index < boldedDates.Length; index++)
				{
					DateTime date = boldedDates[index];
					month = GetDateInfo(date);
					if (month != null)
					{
						dayInfo = month.AtTime(date);
						if (dayInfo != null)
						{
							dayInfo.HasEnterTime = true;
						}
					}
				}
				for (int index = 0; index < annuallyBoldedDates.Length; index++)
				{
					DateTime date = annuallyBoldedDates[index];
					for (int row = 0; row <= dtps.GetUpperBound(0); row++)
					{
						for (int col = 0; col <= dtps.GetUpperBound(1); col++)
						{
							month = dtps[row, col];
							// A day that does not exist in that year is skipped: an annual 29
							// February is ignored for years where DaysInMonth gives 28.
							if (date.Day > DateTime.DaysInMonth(month.Year, date.Month))
							{
								continue;
							}
							DateTime yearDate = new DateTime(month.Year, date.Month, date.Day);
							// The projected date must fall inside the month's own range, so each
							// annual date is flagged only in the months that show it.
							if (yearDate >= month.t_range.Start && yearDate <= month.t_range.End)
							{
								dayInfo = month.AtTime(yearDate);
								if (dayInfo != null)
								{
									dayInfo.HasEnterTime = true;
								}
							}
						}
					}
				}
				if (timeLine != null && boldDatesWithItems)
				{
					BoldItemDates();
				}
			}
			catch (Exception exc)
			{
				MessageBox.Show("UpdateBoldedDates\n" + exc);
			}
		}

		/// <summary>
		/// Returns null for MinValue or a date outside the display range. Otherwise it returns the
		/// first month in row-major order whose range contains the date, so where two months'
		/// ranges overlap, the earlier month wins.
		/// </summary>
		private CalendarMonth GetDateInfo(DateTime day)
		{
			if (day == DateTime.MinValue)
			{
				return null;
			}
			if (day < displayRange.Start || day > displayRange.End)
			{
				return null;
			}
			for (int row = 0; row < rows; row++)
			{
				for (int col = 0; col < columns; col++)
				{
					CalendarMonth month = dtps[row, col];
					if (day >= month.t_range.Start)
					{
						if (day <= month.t_range.End)
						{
							return month;
						}
					}
				}
			}
			return null;
		}

		#endregion

		#region DisplayMonth

		internal DateTime CurrentDate
		{
			get
			{
				return this.currentDate;
			}
			set
			{
				// Assigning any date ends a cleared state so the selection shows again.
				this.dateCleared = false;

				// Repaints the old cell and then the new one; the time part is dropped before
				// storing.
				this.InvalidateDate(this.currentDate);
				this.currentDate = value.Date;
				this.InvalidateDate(this.currentDate);

				// The selected month becomes the first one shown: with three months Jan to Mar
				// displayed, selecting a day in February shifts the grid to start at February,
				// within the limits.
				this.DisplayMonth = this.currentDate;
			}
		}

		#endregion

		#region GetDateAt
		/// <summary>
		/// Determines and returns the date that exists at the point in the 
		/// <see cref="Calendar"/> with the specified coordinates.
		/// </summary>
		/// <param name="x">The x-coordinate to evaluate.</param>
		/// <param name="y">The y-coordinate to evaluate.</param>
		/// <returns>A <see cref="DateTime"/> containing the date that exists at the x- 
		/// and y-coordinates given. DateTime.MinValue if no date exists at the given coordinates.</returns>
		public DateTime GetDateAt(int x, int y) 
		{
			// Uses the inner hit test and drops the time. MinValue means no day is at that point.
			CalendarDay info = this.GetDayInfoAt( x, y, true );

			if ( info!=null )
			{
				return info.ActualDay.Date;
			}
			
			return DateTime.MinValue;
		}

		/// <summary>
		/// Determines and returns the date that exists at the given point.
		/// </summary>
		/// <param name="pt">The position to evaluate.</param>
		/// <returns>A <see cref="DateTime"/> containing the date that exists at the 
		/// given point. DateTime.MinValue if no date exists at the given coordinates.</returns>
		public DateTime GetDateAt(Point pt) 
		{
			return GetDateAt(pt.X, pt.Y);
		}

		/// <summary>
		/// Determines and returns the date that exists at the current mouse position.
		/// </summary>
		/// <returns>A <see cref="DateTime"/> containing the date that exists at the 
		/// current mouse position. DateTime.MinValue if no date exists at the given coordinates.</returns>
		public DateTime GetDateAt()
		{
			// Converts the screen cursor position to client coordinates first.
			Point p = this.PointToClient(Cursor.Position);
			return this.GetDateAt(p.X, p.Y);
		}
		#endregion

		#region GetDateInfOf
		/// <summary>
		/// Returns null for MinValue or dates not shown; otherwise asks the month holding the date
		/// for its day.
		/// </summary>
		private CalendarDay GetDayInfoOf(DateTime day)
		{
			if (day == DateTime.MinValue)
			{
				return null;
			}

			if (day < this.displayRange.Start || day > this.displayRange.End)
			{
				return null;
			}

			CalendarMonth info = this.GetDateInfo(day);

			if (info!=null)
			{
				return info.AtTime(day);
			}
			return null;
		}
		#endregion

		#region Invalidate

		/// <summary>
		/// Repaints only that one cell, and nothing when the date is not shown.
		/// </summary>
		private void InvalidateDate( DateTime dt )
		{
			CalendarDay info = this.GetDayInfoOf( dt );

			if ( info != null )
			{
				Invalidate( info.Rectangle );
			}
		}
		#endregion

		#region Overriden
		/// <summary>
		/// Determines whether the specified key is a regular input key.
		/// </summary>
		/// <param name="keyData"></param>
		/// <returns></returns>
		protected override bool IsInputKey(Keys keyData)
		{
			// Claiming the arrow keys as input keys sends them to OnKeyDown instead of focus
			// navigation.
			if (keyData == Keys.Down || keyData == Keys.Up || keyData == Keys.Left || keyData == Keys.Right)
			{
				return true;
			}

			return base.IsInputKey(keyData);
		}
		#endregion

		#region SelectedFormatStyle
		/// <summary>
		/// The TimeLineFormatStyle object used to draw the selected days in the Calendar.
		/// </summary>
		[Description("The TimeLineFormatStyle object used to draw the selected days in the Calendar.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		public TimeLineFormatStyle SelectedFormatStyle
		{
			get
			{
				return selectedFormatStyle;
			}
		}

		/// Prepare one of the property of the object for serialization.
		public bool ShouldSerializeSelectedFormatStyle()
		{
			// The style decides whether it differs from its defaults.
			return this.selectedFormatStyle.ShouldSerialize(); 
		}

		/// <summary>
		/// Prepare one of the property of the object for serialization.
		/// When it's reset, it gets its default value.
		/// </summary>
		public void ResetSelectedFormatStyle()
		{
			// Resets the style in place, since the property is read-only, then repaints.
			this.selectedFormatStyle.Reset();
			this.Invalidate();			
		}

		#endregion
		#region TrailingFormatStyle
		/// <summary>
		/// The TimeLineFormatStyle used to draw the trailing days.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("The TimeLineFormatStyle used to draw the trailing days.")]
		public TimeLineFormatStyle TrailingFormatStyle
		{
			get
			{
				return trailingFormatStyle;
			}
		}

		/// Prepare one of the property of the object for serialization.
		public bool ShouldSerializeTrailingFormatStyle()
		{
			return this.trailingFormatStyle.ShouldSerialize();
		}

		/// <summary>
		/// Prepare one of the property of the object for serialization.
		/// When it's reset, it gets its default value.
		/// </summary>
		public void ResetTrailingFormatStyle()
		{
			// Same in-place reset and repaint as ResetSelectedFormatStyle.
			this.trailingFormatStyle.Reset();
			this.Invalidate();
		}
		#endregion

		/// <summary>
		/// Indicates the background image for the control.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public new Image BackgroundImage
		{
			get
			{
				return base.BackgroundImage;
			}
			set
			{
				base.BackgroundImage = value;
			}
		}

		/// <summary>
		/// Indicates the caption of the control.
		/// </summary>
		[Browsable(false)]
		[DefaultValue("")]
		public new string Text
		{
			get
			{
				return base.Text;
			}
			set
			{
				base.Text = value;
			}
		}
		/// <summary>
		/// Indicates the dock property of the control.
		/// </summary>
		[DefaultValue(DockStyle.None)]
		[Browsable(false),EditorBrowsable(EditorBrowsableState.Never)]
		public new DockStyle Dock
		{
			get
			{
				return base.Dock;
			}
			set
			{
				base.Dock = value;
			}
		}

		#region Location
		/// <summary>
		/// Indicates the location of the control.
		/// </summary>
		[Browsable(false),EditorBrowsable(EditorBrowsableState.Never)]
		public new Point Location
		{
			get
			{
				return base.Location;
			}
			set
			{
				base.Location = value;
			}
		}
		#endregion
		#region Size
		/// <summary>
		/// Indicates the size of the calendar control.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public new Size Size
		{
			get
			{
				return base.Size;
			}
			set
			{
				base.Size = value;
			}
		}
		#endregion
		#region DaysFormatStyle
		/// <summary>
		/// The TimeLineFormatStyle object used to draw the days of the months.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("The TimeLineFormatStyle object used to draw the days of the months.")]
		public TimeLineFormatStyle DaysFormatStyle
		{
			get
			{
				return daysFormatStyle;
			}
		}

		/// Prepare one of the property of the object for serialization.
		public bool ShouldSerializeDaysFormatStyle()
		{
			return this.daysFormatStyle.ShouldSerialize();
		}

		/// <summary>
		/// Prepare one of the property of the object for serialization.
		/// When it's reset, it gets its default value.
		/// </summary>
		public void ResetDaysFormatStyle()
		{
			// Same in-place reset and repaint as ResetSelectedFormatStyle.
			this.daysFormatStyle.Reset();
			this.Invalidate();
		}

		#endregion
		#region HeaderFormatStyle
		/// <summary>
		/// The TimeLineFormatStyle used to draw the header in the Calendar control.
		/// </summary>
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("The TimeLineFormatStyle used to draw the header in the Calendar control.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TimeLineFormatStyle HeaderFormatStyle
		{
			get
			{
				return headerFormatStyle;
			}
		}

		/// Prepare one of the property of the object for serialization.
		public bool ShouldSerializeHeaderFormatStyle()
		{
			return this.headerFormatStyle.ShouldSerialize();
		}

		/// <summary>
		/// Prepare one of the property of the object for serialization.
		/// When it's reset, it gets its default value.
		/// </summary>
		public void ResetHeaderFormatStyle()
		{
			// Same in-place reset and repaint as ResetSelectedFormatStyle.
			this.headerFormatStyle.Reset();
			this.Invalidate();
		}
		#endregion
		#region DayHeadersFormatStyle
		/// <summary>
		/// The TimeLineFormatStyle object used to draw the section that displays the day of the week.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("The TimeLineFormatStyle object used to draw the section that displays the day of the week.")]
		public TimeLineFormatStyle DayHeadersFormatStyle
		{
			get
			{
				return dayHeadersFormatStyle;
			}
		}

		/// Prepare one of the property of the object for serialization.
		public bool ShouldSerializeDayHeadersFormatStyle()
		{
			return this.dayHeadersFormatStyle.ShouldSerialize();
		}

		/// <summary>
		/// Prepare one of the property of the object for serialization.
		/// When it's reset, it gets its default value.
		/// </summary>
		public void ResetDayHeadersFormatStyle()
		{
			// Same in-place reset and repaint as ResetSelectedFormatStyle.
			this.dayHeadersFormatStyle.Reset();
			this.Invalidate();
		}
		#endregion
		#region CalendarBackgroundStyle
		/// <summary>
		/// The CalendarBackgroundStyle object used to draw the background of the month in the Calendar.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("The CalendarBackgroundStyle object used to draw the background of the month in the Calendar.")]
		public TimeLineFormatStyle MonthBackgroundStyle
		{
			get
			{
				return monthBackgroundStyle;
			}
		}

		/// Prepare one of the property of the object for serialization.
		public bool ShouldSerializeMonthBackgroundStyle()
		{
			return this.monthBackgroundStyle.ShouldSerialize();
		}

		/// <summary>
		/// Prepare one of the property of the object for serialization.
		/// When it's reset, it gets its default value.
		/// </summary>
		public void ResetMonthBackgroundStyle()
		{
			// Same in-place reset and repaint as ResetSelectedFormatStyle.
			this.monthBackgroundStyle.Reset();
			this.Invalidate();
		}
		#endregion
		#region OnKeyDown

		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown (e);
			
			// A handler that already handled the key stops the calendar's own navigation.
			if (e.Handled)
			{
				return;
			}

			switch (e.KeyData)
			{
				case Keys.Left: // go back one day
					// Backward moves are skipped with no selection, because subtracting from
					// DateTime.MinValue would throw; forward moves from no selection start at the
					// first representable days.
					if (this.currentDate != DateTime.MinValue)
						this.CurrentDate = this.currentDate.AddDays(-1);
					break;
				case Keys.Right: // go ahead one day
					this.CurrentDate = this.currentDate.AddDays(1);
					break;
				case Keys.Up: // go back one week 
					if (this.currentDate != DateTime.MinValue)
						this.CurrentDate = this.currentDate.AddDays(-7);
					break;
				case Keys.Down: // go ahead one week
					this.CurrentDate = this.currentDate.AddDays(7);
					break;
			}
		}		
		#endregion

		#region HighlightedDates

		/// <summary>
		/// Passes the current visual style to the header, selected and trailing styles, so their
		/// defaults follow it.
		/// </summary>
		internal void UpdateHeading()
		{
			if (headerFormatStyle != null)
			{
				HeaderFormatStyle.SetVisualStyle(CurrentVisualStyle);
			}
			if (selectedFormatStyle != null)
			{
				SelectedFormatStyle.SetVisualStyle(CurrentVisualStyle);
			}
			if (trailingFormatStyle != null)
			{
				TrailingFormatStyle.SetVisualStyle(CurrentVisualStyle);
			}
		}
		#endregion

		#region Today Rect
		/// <summary>
		/// Indicates the color of the frame in today´s date.
		/// </summary>
		[Description("Indicates the color of the frame in today´s date.")]
		public Color TodayRectColor
		{
			get
			{
				return this.todayRectColor;
			}
			set
			{
				// Only repaints, and only on a change.
				if (this.todayRectColor != value)
				{
					this.todayRectColor = value;
					this.Invalidate();
				}
			}
		}

		/// <summary>
		///  Determines whether to show the change within the property window or not
		/// </summary>
		/// <returns></returns>
		public bool ShouldSerializeTodayRectColor()
		{
			// DarkRed is the same default used by the field, ResetTodayRectColor and Deserialize.
			return !todayRectColor.Equals(Color.DarkRed);
		}

		/// <summary>
		/// Used to reset the properties to its default values
		/// </summary>
		public void ResetTodayRectColor()
		{
			TodayRectColor = Color.DarkRed;
		}

		/// <summary>
		/// Indicates whether today's date its framed.
		/// </summary>
		[Description("Indicates whether today's date its framed.")]
		[DefaultValue(true)]
		public bool TodayRect
		{
			get
			{
				return todayRect;
			}
			set
			{
				// Only repaints, and only on a change.
				if (this.todayRect != value)
				{
					this.todayRect = value;
					this.Invalidate();
				}
			}
		}
		#endregion

		#region MinDate

		internal DateTime MinDate
		{
			get
			{
				return minDate;
			}
			set
			{
				// Compares date parts only; a value on the same day as the current limit changes
				// nothing.
				if (minDate != value.Date)
				{
					// The upper limit may not fall below the lower limit held in maxDate, nor pass
					// the fixed end bound checked next.
					if (value.Date < maxDate)
					{
						throw new ArgumentOutOfRangeException("the MinDate cannot be a lower date as MaxDate");
					}
					if (value.Date > new DateTime(9998, 12, 31))
					{
						throw new ArgumentOutOfRangeException(value.ToShortDateString() + " is not a valid value for MinDate. \n'MinDate' must be between " + (new DateTime(1, 2, 1)).ToShortDateString() + " and " + (new DateTime(9998, 12, 31)).ToShortDateString() + ".");
					}
					minDate = value.Date;
					
					// Keeps the month list's range in step with the calendar.
					this.monthDropDown.monthLimitStart = minDate;
					
					// The end of the last shown month; with one month shown, the end of the month
					// after it is used.
					DateTime lastMonth = DisplayMonth.AddMonths(1);

					if (dtps.Length > 1)
					{
						lastMonth = DisplayMonth.AddMonths(dtps.Length-1);
					}

					lastMonth = new DateTime( lastMonth.Year, lastMonth.Month, DateTime.DaysInMonth( lastMonth.Year, lastMonth.Month ) );

					// When the new upper limit falls inside the shown span, the grid moves back so
					// the limit's month becomes the last one shown: with three months and a June
					// limit, the grid starts in April.
					if ((minDate < lastMonth))
					{
						this.DisplayMonth = minDate.AddMonths(-(dtps.Length-1));
					}				
				}
			}
		}

		internal void ResetMinDate()
		{
			// Restores the default upper limit: one year before the largest date.
			System.DateTime resetDate = DateTime.MaxValue;
			resetDate = resetDate.Date;
			this.MinDate = resetDate.AddYears(-1);
		}
		
		internal bool ShouldSerializeMinDate()
		{
			// Saved only when it differs from the default set by ResetMinDate.
			return !(minDate.Equals(DateTime.MaxValue.Date.AddYears(-1)));
		}

		#endregion
		#region MaxDate

		internal DateTime MaxDate
		{
			get
			{
				return maxDate;
			}
			set
			{
				// Compares date parts only, like MinDate.
				if (maxDate != value.Date)
				{
					// The lower limit may not rise above the upper limit held in minDate, nor fall
					// before the fixed start bound.
					if (value.Date > minDate)
					{
						throw new ArgumentOutOfRangeException("The MaxDate cannot be a lower date as MinDate");
					}
					if (value.Date < new DateTime(1, 2, 1))
					{
						throw new ArgumentOutOfRangeException(value.ToShortDateString() + " is not a valid value for MaxDate. \n'MaxDate' must be between " + (new DateTime(1, 2, 1)).ToShortDateString() + " and " + (new DateTime(9998, 12, 31)).ToShortDateString() + ".");
					}
					maxDate = value.Date;

					// Keeps the month list's range in step.
					this.monthDropDown.monthLimitEnd = maxDate;
					// When the lower limit lies after the first shown month, the grid moves
					// forward to the limit's month.
					if (maxDate > DisplayMonth)
					{
						this.DisplayMonth = maxDate;
					}
				}
			}
		}

		internal bool ShouldSerializeMaxDate()
		{
			// Saved only when it differs from the default: one month after the smallest date.
			return !(maxDate.Equals(DateTime.MinValue.AddMonths(1)));
		}
	   
		internal void ResetMaxDate()
		{
			System.DateTime resetDate = DateTime.MinValue;
			this.MaxDate = resetDate.AddMonths(1);
		}

		/// <summary>
		/// Counts days inclusively, ignoring order and time of day: the same day gives 1, and two
		/// days apart gives 3.
		/// </summary>
		private int GetDaysCount(DateTime dt1, DateTime dt2)
		{
			DateTime dtDate1 = dt1.Date;
			DateTime dtDate2 = dt2.Date;

			TimeSpan tsDiff = dtDate1.Subtract(dtDate2);

			int days = tsDiff.Days;

			if (days < 0)
			{
				days = -days;
			}

			return (days + 1);
		}

		#endregion

		/// <summary>
		/// Indicates the background color of the control.
		/// </summary>
		public new Color BackColor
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
		/// Indicates whether the BackColor property has not its default value.
		/// </summary>
		public bool ShouldSerializeBackColor()
		{
			// Window is the default, matching InitComponent and Deserialize.
			return !BackColor.Equals( SystemColors.Window );
		}

		/// <summary>
		/// Resets the BackColor property to its default value.
		/// </summary>
		public void ResetBackColor()
		{
			this.BackColor = SystemColors.Window;
		}

		/// <summary>
		/// Indicates the foreground color of the control.
		/// </summary>
		public new Color ForeColor
		{
			get
			{
				return base.ForeColor;
			}
			set
			{
				base.ForeColor = value;
			}
		}

		/// <summary>
		/// Indicates whether the ForeColor property has not its default value.
		/// </summary>
		public bool ShouldSerializeForeColor()
		{
			// ControlText is the default, matching InitComponent and Deserialize.
			return !ForeColor.Equals( SystemColors.ControlText );
		}

		/// <summary>
		/// Resets the ForeColor property to its default value.
		/// </summary>
		public void ResetForeColor()
		{
			// Writes the base property directly, which has the same effect as the hidden ForeColor
			// setter.
			base.ForeColor = SystemColors.ControlText;
		}

		internal ScrollBarStyle ScrollStyle
		{
			get
			{
				// Created on first use; OnPaint resets its state after each paint once it exists.
				if (scrollBarStyle == null)
				{
					scrollBarStyle = new ScrollBarStyle( (ScrollableBase)null );
				}

				return scrollBarStyle;
			}
			set
			{
				scrollBarStyle = value;
			}
		}

		/// <summary>
		/// Indicates whether the control is displayed.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public new bool Visible
		{
			get
			{
				return base.Visible;
			}
			set
			{
				base.Visible = value;
			}
		}

		/// This method must not be used explicitily
		/// <summary>
		/// This methods is used internally to show the control as a drop down. 
		/// It's not intented to be called outside the class.
		/// </summary>
		/// <param name="rect"></param>
		/// <param name="owner"></param>
		protected internal virtual void Drop(Rectangle rect, object owner )
		{
			// Casts the owner to IDropListOwner; another type throws InvalidCastException here.
			Drop(rect, (IDropListOwner)owner);
		}

		private void Drop(Rectangle rect, IDropListOwner owner)
		{
			// Hidden while it is moved into a new host form, sized, and placed.
			this.Cursor = Cursors.Arrow;

			this.Visible = false;

			this.dropForm = new DropDownForm();

			// The host form calls UnDrop through this handler when it is deactivated.
			this.dropForm.DeactivateHandler = new DropDownDeactivateHandler(UnDrop);
			this.dropOwner = owner;
			// Measures and resizes before the form is sized, since the form takes the control's
			// final size.
			this.ComputeSizes();
			this.ComputeDroppedControlSize();
			this.dropForm.Controls.Add( this );
			this.Location = new Point(0,0);
			// Opens at the target rectangle's top-left, one pixel to the left.
			Point pt = new Point(rect.X-1,rect.Top);


			// Kept on the virtual screen horizontally: with the right edge at 1920 and a 200-pixel
			// width, x 1800 becomes 1720.
			if (pt.X + this.Width > SystemInformation.VirtualScreen.Right)
				pt.X = SystemInformation.VirtualScreen.Right - this.Width;

			if (pt.X < SystemInformation.VirtualScreen.Left)
				pt.X = SystemInformation.VirtualScreen.Left;

			// When the bottom would pass the virtual screen's Height, the calendar opens above the
			// rectangle instead.
			if (pt.Y + this.Height > SystemInformation.VirtualScreen.Height)
				pt.Y = rect.Y - this.Height;

			this.dropForm.Location = pt;
			this.dropForm.Size = new Size(this.Width, this.Height);

			// Rebuilds the months for the final size before the form is shown.
			this.DrawHelper(true);

			this.Show();
			this.dropForm.Show();

			this.dropped = true;

			Utilities.FocusControl( this ); 
		}


		internal void CheckPlatform()
		{
			System.Security.Permissions.SecurityPermission perm = new System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode);
			perm.Assert();
			try
			{
				try
				{
					this.platformSupported = true;
				}
				catch
				{
					this.platformSupported = false;
				}
			}
			finally
			{
				System.Security.CodeAccessPermission.RevertAssert();
			}
		}

		/// <summary>
		/// This methods is used internally to cancel the dropping. 
		/// It's not intented to be called outside the class.
		/// </summary>
		protected internal virtual void UnDrop(bool cancel)
		{
			// if the control is not dropped down then return
			if (!this.dropped || terminating)
			{
				return;
			}

			// A close request is ignored while the month list is dragging, so that popup stays in
			// use.
			if (this.monthDropDown != null && this.monthDropDown.isDragging)
			{
				return;
			}

			// Releases the mouse capture before hiding, so later clicks go to other windows.
			Utilities.SetCapture( this, false );

			this.TerminateDrop(cancel);
			this.dropped = false;

			// The owner is told once, with the cancel flag, and then forgotten.
			if (this.dropOwner != null)
			{
				this.dropOwner.OnDropListHide(cancel);
				this.dropOwner = null;
			}
		}


		internal void TerminateDrop( bool cancel )
		{
			// Hiding the form can trigger its deactivate handler; the flag blocks a nested run,
			// and UnDrop checks it too.
			if (terminating)
			{
				 return;
			}
			
			terminating = true;

			this.dropForm.Hide();
			this.Hide();
			// The calendar is taken out of the form before the form is disposed, because disposing
			// a form disposes its child controls.
			this.dropForm.Controls.Remove( this );
			this.dropForm.Dispose();
			this.dropForm = null;

			terminating = false;
		}
	
		/// <summary>
		/// This methods is used internally to evaluate dialog key. 
		/// It's not intented to be called outside the class.
		/// </summary>
		/// <param name="keyData"></param>
		/// <returns></returns>
		internal bool ProcessKey(Keys keyData)
		{
			// Lets the owner pass its keys through the calendar's dialog-key handling.
			return this.ProcessDialogKey(keyData);
		}

		/// <summary>
		/// Internal use only
		/// </summary>
		/// <param name="keyData"></param>
		/// <returns></returns>
		protected override bool ProcessDialogKey(Keys keyData)
		{
			switch (keyData)
			{
				// Enter, F4, Alt+Up and Alt+Down close the month list and the calendar, keeping
				// the choice.
				case Keys.Enter:
				case Keys.F4:
				case Keys.Alt | Keys.Up:
				case Keys.Alt | Keys.Down:
				{
					if (this.monthDropDown != null)
					{
						monthDropDown.UnDrop(false);
					}
					
					UnDrop(false);
					break;
				}
				// Escape closes the month list and then closes the calendar as cancelled.
				case Keys.Escape:
				{
					if (this.monthDropDown != null)
					{
						monthDropDown.UnDrop(false);
					}
					UnDrop(true);
					break;
				}
				case Keys.PageUp:
				{
					// PageUp is skipped with no selection, since going back a month from
					// DateTime.MinValue would throw.
					if (this.currentDate != DateTime.MinValue)
						CurrentDate = this.currentDate.AddMonths(-1);
					break;
				}
				case Keys.PageDown:
				{
					CurrentDate = this.currentDate.AddMonths(1);
					break;
				}
				case Keys.Down:
				{
					CurrentDate = this.currentDate.AddDays(7);
					break;
				}
				case Keys.Up:
				{
					CurrentDate = this.currentDate.AddDays(-7);
					break;
				}
				case Keys.Right:
				{
					CurrentDate = this.currentDate.AddDays(1);
					break;
				}
				case Keys.Left:
				{
					CurrentDate = this.currentDate.AddDays(-1);
					break;
				}
				default:
				{
					// Unhandled keys go to the base class; every key handled here returns true.
					return base.ProcessDialogKey( keyData );
				}
			}

			return true;
		}

		
		private CalendarButton CurrentButton
		{
			get
			{
				return currentButton;
			}
			set
			{
				// Swaps the hot state from the old button to the new one; setting the same button
				// does nothing.
				if (currentButton != value)
				{
					if (currentButton != null)
					{
						currentButton.SetHot(false);
					}
					currentButton = value;
					if (currentButton != null)
					{
						currentButton.SetHot(true);
					}
				}
			}
		}
		

		#region PressedButton
		private CalendarButton PressedButton
		{
			get
			{
				return pressedButton;
			}
			set
			{
				// Same swap as CurrentButton, for the pressed state.
				if ( pressedButton != value )
				{
					if ( pressedButton!=null )
					{
						pressedButton.SetPressed(false);
					}
					pressedButton = value;
					if ( pressedButton!=null )
					{
						pressedButton.SetPressed(true);
					}
				}
			}
		}
		#endregion
		#region TodayText
		/// <summary>
		/// Represents the text for the Today button
		/// </summary>
		[ DefaultValue("Today"), Localizable(true)]
		[Description("Represents the text for the Today button")]
		public string TodayText
		{
			get
			{
				return this.todayText;
			}
			set
			{
				// Stores the caption only; it appears on the next paint.
				this.todayText = value;
			}
		}
		#endregion
		#region ClearText
		
		internal string ClearText
		{
			get
			{
				return this.clearText;
			}
			set
			{
				// Stores the caption only; it appears on the next paint.
				this.clearText = value;
			}
		}
		#endregion
		#region Browse Date Selection
		/// <summary>
		/// This method must not be used explicitily
		/// </summary>
		/// <param name="value">New date to be selected</param>
		internal void OnValueUpdated(object value)
		{
			// Called with the month chosen in the month list. The pressed header is cleared first.
			this.SetPressed( null );

			if ( value != null )
			{
				if ((DateTime)value != DateTime.MinValue)
				{
					// Moves back by the pressed header's index so the chosen month lands in the
					// clicked cell: in a three-month grid, choosing August from the third header
					// starts the grid at June.
					this.DisplayMonth = ((DateTime)value).AddMonths( -this.pressedMonthIndex );
				}
			}

			// Stops any auto-scroll left running from the arrows.
			this.autoScrollTimer.Enabled = false;
			this.autoScrollTimer.Interval = 200;

			// While still dropped, mouse capture is taken back so a click outside can close the
			// calendar.
			if ( this.dropped )
			{
				Utilities.SetCapture( this, true );
			}
		}

		private void SetToday()
		{
			// Selects today and closes without cancelling.
			this.CurrentDate = DateTime.Today;
			UnDrop( false );
		}

		private void ClearDate()
		{
			// Flags the date as cleared and closes without cancelling; the flag stays set until
			// CurrentDate is assigned again.
			this.dateCleared = true;
			this.UnDrop( false );

		}

		internal bool DateCleared
		{
			get
			{
				return this.dateCleared;
			}
			set
			{
				this.dateCleared = value;
			}
		}

		internal bool ButtonVisible
		{
			get
			{
				return this.buttonVisible;
			}
			set
			{
				this.buttonVisible = value;
			}
		}

		internal bool FooterVisible
		{
			get
			{
				return this.footerVisible;
			}
			set
			{
				this.footerVisible = value;
			}
		}

		internal bool ScrollVisible
		{
			get
			{
				return this.scrollVisible;
			}
			set
			{
				this.scrollVisible = value;
			}
		}
		#endregion

		internal delegate void SelectedDateHandler(DateTime SelDate);
	}
}
