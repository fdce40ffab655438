/*
 * Prints a Schedule control page by page as a PrintDocument. OnBeginPrint cancels the job when no
 * Schedule is set and resets the day counter. OnPrintPage then runs once per page: it clips to the
 * margins, draws a date header band for the current view, and hands the view body to
 * DrawScheduleView or to the control's PrintSimpleView, before adding mini month calendars and the
 * header and footer texts. Week and month views can span a two-page spread tracked by currentPage,
 * while day and work-week views can print one day per page tracked by pageNumber; both counters
 * decide HasMorePages. The helpers share page state through fields such as printBounds, rowHeight,
 * interval, slotMinutes, the time navigator edges, the day column and header collections and the
 * appointment renderer lists, so the preparing methods must run before the drawing methods that
 * read them.
 */
namespace Janus.Windows.Schedule
{
	using System;
	using System.Collections;
	using System.ComponentModel;
	using System.Drawing;
	using System.Drawing.Printing;
	using System.Globalization;
	using System.Resources;
	using System.Windows.Forms;
	
	/// <summary>
	/// Prints a <see cref="Janus.Windows.Schedule.Schedule"/> control.
	/// </summary>
	/// <remarks>
	/// <para>You can control the parts that are printed and the layout of the document by setting the appropriate properties.</para>
	/// <para>You use this class in a similar fashion as the <see cref="PrintDocument"/>.</para>
	/// </remarks>
	/// <example>
	/// <para>The following code example demonstrates how to print a Schedule using this class.</para>
	/// <code>
	/// Janus.Windows.Schedule.SchedulePrintDocument printDoc = new Janus.Windows.Schedule.SchedulePrintDocument();
	/// printDoc.Schedule = schedule1;
	/// // Configure the print document.
	/// 
	/// System.Windows.Forms.PrintPreviewDialog printPreviewDlg = new System.Windows.Forms.PrintPreviewDialog();
	/// printPreviewDlg.Document = printDoc;
	/// printPreviewDlg.ShowDialog();
	/// </code>
	/// <code lang="VB">
	/// Dim printDoc As New Janus.Windows.Schedule.SchedulePrintDocument
	/// printDoc.Schedule = Schedule1
	/// 'Configure the print document
	/// 
	/// Dim printPreviewDlg As System.Windows.Forms.PrintPreviewDialog = New System.Windows.Forms.PrintPreviewDialog
	/// printPreviewDlg.Document = printDoc
	/// printPreviewDlg.ShowDialog()
	/// </code>
	/// </example>
	/// <example>
	/// <para>The following code examples demonstrates how to print a Schedule from a windows form.</para>
	/// <code>
	/// public void PrintSchedule()
	/// {
	///		try
	///		{
	///			if(DesignMode || printDoc == null)
	///				return;
	///			Janus.Windows.Schedule.SchedulePrintDocument document = new Janus.Windows.Schedule.SchedulePrintDocument();
	///
	///			document.Schedule = schedule1;
	///			ConfigPrintDocument(document);
	///
	///			System.Windows.Forms.PrintDialog printDialog = new System.Windows.Forms.PrintDialog();
	///
	///			// PrintDialog Configuration code goes here...
	///
	///			printDoc.Dispose();
	///			printDoc = null;
	///			printDoc = document;
	///
	///
	///			System.Windows.Forms.DialogResult dialogResult = printDialog.ShowDialog(this.FindForm());
	///			if(dialogResult == System.Windows.Forms.DialogResult.OK)
	///			{
	///				try
	///				{
	///					printPreviewDialog.Document.PrinterSettings = printDialog.PrinterSettings;
	///					printDoc.PrinterSettings.FromPage = printPreviewDialog.Document.PrinterSettings.FromPage;
	///					printDoc.PrinterSettings.ToPage = printPreviewDialog.Document.PrinterSettings.ToPage;
	///					printDoc.Print();
	///				}
	///				catch(Exception ex)
	///				{
	///					MessageBox.Show(ex.Message, Application.ProductName);
	///				}
	///			}
	///		}
	///		catch {}
	///	}
	/// </code>
	/// </example>
	public partial class SchedulePrintDocument : PrintDocument
	{
		/// <summary>
		/// Container created by InitializeComponent and disposed in Dispose when disposing is true.
		/// </summary>
		private System.ComponentModel.IContainer components;
		/// <summary>
		/// Control being printed, set only through the Schedule property. Most methods dereference
		/// it without a null check, which is why OnBeginPrint cancels the job when it is null.
		/// </summary>
		private Schedule schedule;
		private Font headerFont;
		private Font footerFont;
		private string headerLeft;
		private string headerCenter;
		private string headerRight;
		private string footerLeft;
		private string footerCenter;
		/// <summary>
		/// Regular and bold small fonts created in the constructor. They are used for the mini
		/// calendars, where the bold one marks bolded dates and sets the day cell width.
		/// </summary>
		private Font scaleFont1;
		private Font scaleFont2;
		/// <summary>
		/// Month grid helper, rebuilt by every CreateCalendar call; DrawCalendars reconfigures it
		/// for each calendar it draws.
		/// </summary>
		private CalendarMonth calendar;
		/// <summary>
		/// Height in pixels of a header row or of one time slot. SetDayViewHeaderHeight and
		/// SetScaleHeight set it, PreparePrintDayView resets it to 0, and most layout math
		/// multiplies slot counts by it.
		/// </summary>
		private int rowHeight;
		/// <summary>
		/// Print-side copies of the day cells and their headers, rebuilt by PrepareWeekView and
		/// (columns only) by PreparePrintDayView before anything draws them.
		/// </summary>
		private DayColumnCollection dayColumns;
		private DayHeaderCollection dayHeaders;
		/// <summary>
		/// Slot granularity copied from the control. Its integer value is used as slots per hour,
		/// so 60 / (int)interval gives minutes per slot. GetWorkDayHeight can coarsen it for the
		/// rest of the page.
		/// </summary>
		private Interval interval;
		/// <summary>
		/// Renderers for timed appointments laid out on the current page. FindFreeTop scans it to
		/// avoid overlaps and DrawAppointments draws every entry.
		/// </summary>
		private ArrayList displayedAppointments;
		private ScheduleAppointment[] appointmentSlots;
		/// <summary>
		/// Layout columns for overlapping timed appointments; each entry is a ScheduleAppointment
		/// array with one element per slot. PlaceAppointment appends a new array when every
		/// existing column is taken, and the array's index becomes the appointment's layoutColumn.
		/// </summary>
		internal ArrayList slotColumns;
		/// <summary>
		/// Area still available for drawing on this page. It starts as the margin bounds, is
		/// doubled in width for two-page spreads and loses 122 pixels from the top whenever a date
		/// header band is drawn.
		/// </summary>
		private Rectangle printBounds;
		private Font pageNumberFont;
		private MonthViewHeaderNaming monthViewHeaderNaming = MonthViewHeaderNaming.Automatic;
		private bool showDateHeader = true;
		/// <summary>
		/// Boxed custom start time, or null meaning "fall back to the control's WorkStartTime" in
		/// the StartTime getter.
		/// </summary>
		private object startTimeOject = null;
		/// <summary>
		/// Custom end time, where TimeSpan.Zero means "not set" and makes EndTime fall back to the
		/// control's working end.
		/// </summary>
		private TimeSpan endTimeOject = TimeSpan.Zero;
		/// <summary>
		/// True until FooterCenter is assigned; while true, OnPrintPage overwrites the centre
		/// footer with the page number on every page.
		/// </summary>
		private bool automaticFooter = true;
		/// <summary>
		/// Backing field of FooterRight. The constructor seeds it with today's short date, so the
		/// right footer shows the date unless replaced.
		/// </summary>
		private string datePrintTitle = "";
		/// <summary>
		/// Font of the large date text in the header band; its setter rejects null.
		/// </summary>
		private Font dateHeadingsFont = new Font(global::b.a("ᒽᓊᓑᓘᓖᓊ"), 24f);
		/// <summary>
		/// Seven one-letter day names for the mini calendars, filled by PrepareCalendarDayHeaders
		/// starting at the control's first day of week.
		/// </summary>
		private string[] calendarDayHeaders = new string[7];
		/// <summary>
		/// Outer bounds of the week or month grid, taken from printBounds in PrepareWeekView and
		/// used for the background and frame.
		/// </summary>
		private Rectangle headerBounds = Rectangle.Empty;
		/// <summary>
		/// When false, the page is printed in black and white: black pens, the white appBrush for
		/// fills and the black appStringBrush for text.
		/// </summary>
		private bool grayShading = true;
		/// <summary>
		/// X coordinate where the day columns start, to the right of the time navigator. It is
		/// printBounds.Left plus the navigator width plus 10; many day-view rectangles start 5
		/// pixels left of it.
		/// </summary>
		private int timeNavigatorLeft = 0;
		private Font timeNavigatorFont = null;
		/// <summary>
		/// Y coordinate of the first time slot row in the day view; OnPrintPage sets it to 0 before
		/// day-view drawing starts.
		/// </summary>
		private int timeNavigatorTop = 0;
		/// <summary>
		/// Running y position while DrawTimeNavigator walks down the hours.
		/// </summary>
		private int currentTimeTop = 0;
		/// <summary>
		/// Set to Monday by CreateDateCollection when weekends are compressed and the control
		/// starts weeks on Sunday.
		/// </summary>
		private ScheduleDayOfWeek firstDayOfWeek = ScheduleDayOfWeek.Sunday;
		/// <summary>
		/// Lower edge of the timed area in the day view, used for clip rectangles and divider
		/// lines.
		/// </summary>
		private int bottomY = 0;
		private int weekDayLeft = 0;
		/// <summary>
		/// Width of one day column, used by LayoutAllDayAppointment to size and advance all-day
		/// boxes.
		/// </summary>
		private int weekDayWidth = 0;
		/// <summary>
		/// Number of queued all-day appointments. PrepareAllDayAppointments and OnPrintPage reset
		/// it; a non-zero value makes PrepareAllDayAppointments run LayoutDay.
		/// </summary>
		private int allDayCount = 0;
		/// <summary>
		/// Cached outline pen created on first use by GetAppointmentOutlinePen; DrawClock reads its
		/// Color directly after that call.
		/// </summary>
		private Pen appointmentOutLinePen = null;
		/// <summary>
		/// Minutes per time slot, set by DrawTimeNavigator. IsSlotFree, AddAppointmentBox and
		/// PlaceAppointment divide by it, so DrawTimeNavigator must run before them on the page.
		/// </summary>
		private int slotMinutes = 0;
		private int appointmentTextLeft = 0;
		/// <summary>
		/// White fill and black text brushes, assigned at the start of page 1 and reused on later
		/// pages; used whenever grayShading is off and for plain text.
		/// </summary>
		private Brush appBrush = null;
		private Brush appStringBrush = null;
		/// <summary>
		/// All-day renderers for the current day or view. CreateAllDayBox appends to it, and
		/// PrepareAllDayAppointments clears it and recreates it.
		/// </summary>
		private ArrayList allDayAppointments = null;
		/// <summary>
		/// Per-view font overrides; null means the matching font of the control is used.
		/// </summary>
		private Font monthFont = null;
		private Font weekFont = null;
		private Font dayFont = null;
		/// <summary>
		/// One-based page within a two-page week or month spread. It moves to 2 after page 1 and
		/// back to 1 after the last page.
		/// </summary>
		private int currentPage = 1;
		/// <summary>
		/// Width and right edge of one physical page's margin box. Content laid out for the second
		/// half of a doubled-width spread is shifted left by pageWidth on page 2.
		/// </summary>
		private int pageWidth = 0;
		private int pageRight = 0;
		/// <summary>
		/// Per-page copy of compressWeekEnds. OnPrintPage refreshes it on each page and forces it
		/// on for two-page layouts.
		/// </summary>
		private bool compressWeekEndsActive = false;
		private bool compressWeekEnds = false;

		/// <summary>
		/// Zero-based index of the day being printed in day and work-week views. -1 means the
		/// day-view preparation has not yet run for this job.
		/// </summary>
		private int pageNumber = -1;
		/// <summary>
		/// Total pages for header and footer page tokens in week and month views: 1, or 2 for a
		/// two-page spread.
		/// </summary>
		private int maxPages = 1; 

		private DayViewPrintMode dayViewPrintMode = DayViewPrintMode.PagePerDay;
		private LayoutPages layoutPages = LayoutPages.OnePage;

		/// <summary>
		/// Create an instance of the <see cref="SchedulePrintDocument"/> class.
		/// </summary>
		public SchedulePrintDocument()
		{
			// Seeds the FooterRight text with today's date, so a new document prints the date in
			// the right footer by default.
			datePrintTitle = System.DateTime.Now.ToShortDateString();
			footerCenter = string.Empty;
			footerLeft = string.Empty;
			headerCenter = string.Empty;
			headerLeft = string.Empty;
			headerRight = string.Empty;
			// Small fonts used by the mini calendars: regular for day letters and ordinary dates,
			// bold for bolded dates and cell sizing.
			scaleFont1 = new Font(global::b.a("ᒪᓛᓒᓊᓕ"), 6f);
			scaleFont2 = new Font(global::b.a("ᒪᓛᓒᓊᓕ"), 6f, FontStyle.Bold);
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			// Only the designer container is disposed here.
			if (disposing && components != null)
			{
				components.Dispose();
			}
			// The Schedule is only dereferenced, not disposed, since the control belongs to the
			// caller.
			if(schedule != null)
				schedule = null;
			base.Dispose(disposing);
		}

		/// <summary>
		/// Expands the fixed tokens of a header or footer string. The first token becomes the
		/// current time, the others become the page number, the total page count, today's short
		/// date and the Windows user name from SystemInformation.UserName. For page 2 of 3 the page
		/// token becomes "2" and the total token "3". Text without tokens is returned unchanged. It
		/// reads schedule.TimeFormat, so a Schedule must be set.
		/// </summary>
		private string FormatHFString(string hf, int page, int totalPages)
		{
			string formattedString = hf;
			// With an automatic time format the culture's short time is used; any other format
			// uses one fixed custom format string.
			if(schedule.TimeFormat == TimeFormat.Automatic)
				formattedString = formattedString.Replace(global::b.a("ᓄᒽᓒᓖᓎᒉᒹᓛᓒᓗᓝᓎᓍᓆ"), System.DateTime.Now.ToShortTimeString());
			else
				formattedString = formattedString.Replace(global::b.a("ᓄᒽᓒᓖᓎᒉᒹᓛᓒᓗᓝᓎᓍᓆ"), System.DateTime.Now.ToString(global::b.a("ᒎᒱᒣᓖᓖ"))); 
		
			formattedString = formattedString.Replace(global::b.a("ᓄᒹᓊᓐᓎᒉᒌᓆ"), page.ToString());
			formattedString = formattedString.Replace(global::b.a("ᓄᒽᓘᓝᓊᓕᒉᒹᓊᓐᓎᓜᓆ"), totalPages.ToString());
			formattedString = formattedString.Replace(global::b.a("ᓄᒭᓊᓝᓎᒉᒹᓛᓒᓗᓝᓎᓍᓆ"), System.DateTime.Today.ToShortDateString());
			formattedString = formattedString.Replace(global::b.a("ᓄᒾᓜᓎᓛᒉᒷᓊᓖᓎᓆ"), SystemInformation.UserName);

			return formattedString;
		}

		#region Public Members
	
		/// <summary>
		/// Specifies the rule for printing the date header when the Schedule control is on MonthView.
		/// </summary>
		[
		DefaultValue(MonthViewHeaderNaming.Automatic),
		Description("Specifies the rule for printing the date header when the Schedule control is on MonthView.")
		]
		public MonthViewHeaderNaming MonthViewHeaderNaming
		{
			// Read only by GetMonthHeaderText, and only when the printed range crosses a month
			// boundary.
			get { return monthViewHeaderNaming;}
			set { monthViewHeaderNaming = value;}
		}

		/// <summary>
		/// Gets or sets a value indicating whether the header displaying the date is printed.
		/// </summary>
		[DefaultValue(true), 
		Description("Specifies whether the header displaying the date is printed.")]
		public bool ShowDateHeader
		{
			get{return showDateHeader;}
			set{showDateHeader = value;}
		}

		/// <summary>
		/// Gets or sets the <see cref="Janus.Windows.Schedule.Schedule"/> control to print.
		/// </summary>
		[DefaultValue(null), 
		Description("The Schedule control to print.")]
		public Schedule Schedule
		{
			get {return schedule;}
			set
			{
				// Null and the current value are both ignored, so the control cannot be cleared
				// through this setter. CompressWeekEnds and Interval are copied once at
				// assignment; later changes on the control are not seen through these fields until
				// reassigned, though PreparePrintDayView re-reads the interval.
				if(value != schedule && value != null)
				{
					schedule = value;
					compressWeekEnds = Schedule.CompressWeekEnds;
					interval = schedule.Interval;
				}
			}
		}
		/// <summary>
		/// Indicates the start time to print for the day view.
		/// </summary>
		[Localizable(true),
		Description("Indicates the start time to print for the day view.")]
		public TimeSpan StartTime
		{
			get
			{
				// An unset start time resolves to the control's WorkStartTime, or to midnight when
				// there is no control.
				if(startTimeOject == null)
				{
					if(schedule != null)
						return schedule.WorkStartTime;
					return TimeSpan.Zero;
				}
				return (TimeSpan)startTimeOject;
			}
			set
			{
				startTimeOject = value;
			}
		}
		/// <summary>
		/// Indicates whether a custom value for the <see cref="Janus.Windows.Schedule.SchedulePrintDocument.StartTime"/> was set.
		/// </summary>
		/// <returns>true if value has been set, false otherwise.</returns>
		public bool ShouldSerializeStartTime()
		{
			// Only an explicitly assigned start time is serialized; the fallback value is not.
			return startTimeOject != null;
		}
		/// <summary>
		/// Resets the value of the <see cref="Janus.Windows.Schedule.SchedulePrintDocument.StartTime"/> property.
		/// </summary>
		public void ResetStartTime()
		{
			startTimeOject = null;
		}

		#endregion

		#region Component Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			ResourceManager resources = new ResourceManager(typeof(SchedulePrintDocument));
		}
		#endregion
		#region EndTime Property
		/// <summary>
		/// Gets or sets a value indicating the end time to print for the day view.
		/// </summary>
		[Localizable(true),
		Description("Gets or sets a value indicating the end time to print for the day view.")]
		public TimeSpan EndTime
		{
			get	
			{
				// An unset end time resolves to the control's WorkEndTime, or to 24:00 when that
				// is zero. Without a control the getter returns TimeSpan.Zero.
				if(endTimeOject.Equals(TimeSpan.Zero) && schedule != null)
				{
					if(schedule.WorkEndTime != TimeSpan.Zero)
						return schedule.WorkEndTime;
					else
						return new TimeSpan(24,0,0);
				}
				return endTimeOject;
			}
			set
			{
				// Assigning TimeSpan.Zero is the same as ResetEndTime, because Zero is the "unset"
				// marker.
				if(endTimeOject != value)
				{
					endTimeOject = value;
				}
			}
		}
		/// <summary>
		/// Indicates whether a custom value for the <see cref="Janus.Windows.Schedule.SchedulePrintDocument.EndTime"/> property was set.
		/// </summary>
		/// <returns>true if value has been set, false otherwise.</returns>
		public bool ShouldSerializeEndTime()
		{
			// Any end time other than Zero counts as custom, including one written by
			// PreparePrintDayView when it rounds the end time.
			return !(endTimeOject.Equals(TimeSpan.Zero));
		}
		/// <summary>
		/// Resets the value of the <see cref="Janus.Windows.Schedule.SchedulePrintDocument.EndTime"/> property.
		/// </summary>
		public void ResetEndTime()
		{
			endTimeOject = TimeSpan.Zero;
		}
		#endregion

		#region HeaderFont Property
		/// <summary>
		/// Gets or sets the <see cref="Font"/> object to apply to the text displayed on the
		/// header section.
		/// </summary>
		[Localizable(true),
		Description("The Font object to apply to the text displayed on the header section.")]
		public Font HeaderFont
		{
			get
			{
				// A null font falls back to Control.DefaultFont, so header drawing never receives
				// a null font from this getter.
				if(headerFont == null)
				{
					return Control.DefaultFont;
				}
				return headerFont;
			}
			set
			{
				headerFont = value;
			}
		}
		/// <summary>
		/// Indicates whether a custom value for the <see cref="Janus.Windows.Schedule.SchedulePrintDocument.HeaderFont"/> property was set through
		/// code.
		/// </summary>
		/// <returns>true if value has been set, false otherwise.</returns>
		public bool ShouldSerializeHeaderFont()
		{
			return headerFont != null;
		}
		/// <summary>
		/// Resets the value of the <see cref="Janus.Windows.Schedule.SchedulePrintDocument.HeaderFont"/> property.
		/// </summary>
		public void ResetHeaderFont()
		{
			headerFont = null;
		}
		#endregion
		#region FooterFont Property
		/// <summary>
		/// Gets or sets the <see cref="Font"/> object to apply to the text displayed on the
		/// footer section.
		/// </summary>
		[Localizable(true),
		Description("The Font object to apply to the text displayed on the footer section.")]
		public Font FooterFont
		{
			get
			{
				// Same fallback as HeaderFont: a null footer font resolves to Control.DefaultFont.
				if(footerFont == null)
				{
					return Control.DefaultFont;
				}
				return footerFont;
			}
			set
			{
				footerFont = value;
			}
		}
		/// <summary>
		/// Indicates whether a custom value for the <see cref="Janus.Windows.Schedule.SchedulePrintDocument.FooterFont"/> property was set through
		/// code.
		/// </summary>
		/// <returns>true if value has been set, false otherwise.</returns>
		public bool ShouldSerializeFooterFont()
		{
			return footerFont != null;
		}
		/// <summary>
		/// Resets the value of the <see cref="Janus.Windows.Schedule.SchedulePrintDocument.FooterFont"/> property.
		/// </summary>
		public void ResetFooterFont()
		{
			footerFont = null;
		}
		#endregion
		#region HeaderLeft Property

		/// <summary>
		/// The text displayed in the header section on the left corner of the page.
		/// </summary>
		[DefaultValue(""), 
		Localizable(true),
		Description("The text displayed in the header section on the left corner of the page.")]
		public string HeaderLeft
		{
			get {return headerLeft;}
			set {headerLeft = value;}
		}
		#endregion
		#region HeaderCenter Property
		/// <summary>
		/// The text displayed in the header section on the center of the page.
		/// </summary>
		[DefaultValue(""),
		Localizable(true),
		Description("The text displayed in the header section on the center of the page.")]
		public string HeaderCenter
		{
			get {return headerCenter;}
			set {headerCenter = value;}
		}
		#endregion
		#region HeaderRight Property
		/// <summary>
		/// The text displayed in the header section on the right corner of the page.
		/// </summary>
		[DefaultValue(""), 
		Description("The text displayed in the header section on the right corner of the page."),
		Localizable(true)]
		public string HeaderRight
		{
			get {return headerRight;}
			set {headerRight = value;}
		}
		#endregion
		#region FooterLeft Property
		/// <summary>
		/// The text displayed in the footer section on the left corner of the page.
		/// </summary>
		[Description("The text displayed in the footer section on the left corner of the page."),
		DefaultValue(""), 
		Localizable(true)]
		public string FooterLeft
		{
			get {return footerLeft;}
			set {footerLeft = value;}
		}
		#endregion
		#region FooterCenter Property
		/// <summary>
		/// The text displayed in the footer section on the center of the page.
		/// </summary>
		[DefaultValue(""),
		Description("The text displayed in the footer section on the center of the page."), 
		Localizable(true)]
		public string FooterCenter
		{
			get {return footerCenter;}
			// Any assignment, even an empty string, clears automaticFooter, so OnPrintPage stops
			// writing page numbers into the centre footer for the life of this object.
			set {footerCenter = value;automaticFooter = false;}
		}
		#endregion
		#region FooterRight Property
		/// <summary>
		/// The text displayed in the footer section on the right corner of the page.
		/// </summary>
		[DefaultValue(""),
		Description("The text displayed in the footer section on the right corner of the page."),
		Localizable(true)]
		public string FooterRight
		{
			// FooterRight is stored in datePrintTitle, the field the constructor seeds with
			// today's date.
			get {return datePrintTitle;}
			set {datePrintTitle = value;}
		}
		#endregion
		#region Draw Header
		/// <summary>
		/// Draws the six header and footer texts around the margin box. Headers end at
		/// topLeftPointY, which is the top margin, and footers start at topLeftPointY plus
		/// footerHeight, which OnPrintPage passes as the margin height, so the footers sit just
		/// below the bottom margin. Left items start at the left edge, centre items are centred in
		/// headerWidth and right items end at the right edge.
		/// </summary>
		private void DrawHeader(Graphics g, int topLeftPointX, int topLeftPointY, int headerWidth, int footerHeight)
		{
			Size size = Size.Empty;
			StringFormat format = new StringFormat();
			format.LineAlignment = StringAlignment.Center;
			format.FormatFlags = StringFormatFlags.NoWrap;
			Rectangle r = Rectangle.Empty;
	
			// Week and month views number pages from currentPage over maxPages.
			int totalPages = maxPages;
			int page = currentPage;
	
			// Day and work-week views number pages by day instead. In PagePerDay mode with 5 days
			// and pageNumber 2 the tokens read page 3 of 5; PagePerView always reports a total of
			// 1.
			if(schedule.View == ScheduleView.DayView || schedule.View == ScheduleView.WorkWeek)
			{
				if(dayViewPrintMode == DayViewPrintMode.PagePerView)
					totalPages = 1;
				else
					totalPages = schedule.Days.Count;
				page = pageNumber+1;
			}
			if(HeaderLeft.Length > 0)
			{
				string headerLeftFormatString = this.FormatHFString(headerLeft, page, totalPages);
				// A layout width of 0 measures without wrapping; the extra pixel on each side
				// keeps rounding from clipping the text.
				size = g.MeasureString(headerLeftFormatString, this.HeaderFont, 0, format).ToSize();
				r = new Rectangle( topLeftPointX, topLeftPointY - size.Height, size.Width + 1, size.Height + 1);
				g.DrawString(headerLeftFormatString, this.HeaderFont, appStringBrush, r, format);
			}
			if(HeaderCenter.Length > 0)
			{
				string headerCenterFormatString = this.FormatHFString(headerCenter, page, totalPages);
				size = g.MeasureString(headerCenterFormatString, this.HeaderFont, 0, format).ToSize();
				r = new Rectangle(topLeftPointX + (headerWidth - size.Width)/2,
					topLeftPointY - size.Height, size.Width + 1, size.Height + 1);
				g.DrawString(headerCenterFormatString, this.HeaderFont, appStringBrush, r, format);
			}
			if(FooterLeft.Length > 0)
			{
				string footerLeftFormatString = this.FormatHFString(footerLeft, page, totalPages);
				size = g.MeasureString(footerLeftFormatString, this.FooterFont, 0, format).ToSize();
				r = new Rectangle(topLeftPointX, topLeftPointY + footerHeight, size.Width + 1, size.Height + 1);
				g.DrawString(footerLeftFormatString, this.FooterFont, appStringBrush, r, format);
			}
			if(FooterCenter.Length > 0)
			{
				string footerCenterFormatString = this.FormatHFString(footerCenter, page, totalPages);
				size = g.MeasureString(footerCenterFormatString, this.FooterFont, 0, format).ToSize();
				r = new Rectangle(topLeftPointX  + (headerWidth - size.Width)/2,
					topLeftPointY + footerHeight, size.Width + 1, size.Height + 1);
				g.DrawString(footerCenterFormatString, this.FooterFont, appStringBrush, r, format);
			}
			// The right-hand items are drawn with the right-to-left flag in the same NoWrap format
			// as the others.
			format.FormatFlags |= StringFormatFlags.DirectionRightToLeft;
			if(HeaderRight.Length > 0)
			{
				string headerRightFormatString = this.FormatHFString(headerRight, page, totalPages);
				size = g.MeasureString(headerRightFormatString, this.HeaderFont, 0, format).ToSize();
				r = new Rectangle(topLeftPointX + headerWidth - size.Width,
					topLeftPointY - size.Height, size.Width + 1, size.Height + 1);
				g.DrawString(headerRightFormatString, this.HeaderFont, appStringBrush, r, format);
			}
			if(FooterRight.Length > 0)
			{
				// The right footer text comes from datePrintTitle, the same field the FooterRight
				// property uses.
				string footerRightFormatString = this.FormatHFString(datePrintTitle, page, totalPages);
				size = g.MeasureString(footerRightFormatString, this.FooterFont, 0, format).ToSize();
				r = new Rectangle(topLeftPointX + headerWidth - size.Width,
					topLeftPointY + footerHeight, size.Width + 1, size.Height + 1);
				g.DrawString(footerRightFormatString, this.FooterFont, appStringBrush, r, format);
			}
			// The StringFormat is created per call and disposed here.
			format.Dispose();
			format = null;
		}
		#endregion
		#region DateHeadingsFont
		/// <summary>
		/// Gets or sets the <see cref="Font"/> object to apply to the text displayed on the
		/// date header section.
		/// </summary>
		[Localizable(true),
		Description("The Font object to apply to the text displayed on the date header section.")]
		public Font DateHeadingsFont
		{
			get
			{
				return dateHeadingsFont;
			}
			set
			{
				// Null is rejected only when it differs from the current font, which is never
				// null, so the throw covers every null assignment.
				if(dateHeadingsFont != value)
				{
					if(value == null)
						throw new ArgumentNullException();
					dateHeadingsFont = value;
				}
			}
		}
		/// <summary>
		/// Indicates whether a custom value for the <see cref="SchedulePrintDocument.DateHeadingsFont"/> property was set through
		/// code.
		/// </summary>
		/// <returns>true if value has been set, false otherwise.</returns>
		public bool ShouldSerializeDateHeadingsFont()
		{
			// A new font with the default family and 24-point size is built for each comparison.
			return !(dateHeadingsFont.Equals(new Font(global::b.a("ᒽᓊᓑᓘᓖᓊ"), 24f)));
		}
		/// <summary>
		/// Resets the value of the <see cref="SchedulePrintDocument.DateHeadingsFont"/> property.
		/// </summary>
		public void ResetDateHeadingsFont()
		{
			dateHeadingsFont = new Font(global::b.a("ᒽᓊᓑᓘᓖᓊ"), 24f);
		}
		#endregion
		/// <summary>
		/// Maps the schedule's day enum to DayOfWeek; Sunday and any unmatched value return Sunday.
		/// </summary>
		private DayOfWeek GetDayOfWeek(ScheduleDayOfWeek scheduledDayOfWeek)
		{
			switch(scheduledDayOfWeek)
			{
				case ScheduleDayOfWeek.Monday:
					return DayOfWeek.Monday;
				case ScheduleDayOfWeek.Tuesday:
					return DayOfWeek.Tuesday;
				case ScheduleDayOfWeek.Wednesday:
					return DayOfWeek.Wednesday;
				case ScheduleDayOfWeek.Thursday:
					return DayOfWeek.Thursday;
				case ScheduleDayOfWeek.Friday:
					return DayOfWeek.Friday;
				case ScheduleDayOfWeek.Saturday:
					return DayOfWeek.Saturday;
			}
			return DayOfWeek.Sunday;
		}
		#region Draw Calendars
		/// <summary>
		/// Fills calendarDayHeaders with the first letter of each abbreviated day name, starting at
		/// the control's first day of week and wrapping from Saturday to Sunday. With Monday first
		/// in an English culture the result is M, T, W, T, F, S, S.
		/// </summary>
		private void PrepareCalendarDayHeaders()
		{
			int i;
			string shortDayName;
			System.Globalization.DateTimeFormatInfo formatInfo = System.Globalization.DateTimeFormatInfo.CurrentInfo;

			DayOfWeek dayOfWeek = this.GetDayOfWeek(schedule.FirstDayOfWeek);
			for(i = 0; i< 7; i++)
			{
				shortDayName = formatInfo.GetAbbreviatedDayName(dayOfWeek);
				shortDayName = shortDayName.Substring(0,1);
				calendarDayHeaders[i] = shortDayName;
				if(dayOfWeek == DayOfWeek.Saturday)
					dayOfWeek = DayOfWeek.Sunday;
				else
					dayOfWeek++;
			}
		}

		/// <summary>
		/// Sizes a fresh CalendarMonth at point p by measuring a fixed two-character sample. The
		/// day cell is the bold sample width plus 2, widened when a day letter needs it. The side
		/// header column is 66% of a day cell and the title row is the regular sample height plus
		/// 6. With a bold width of 12 the day cell is 14, the header column 9 and the title box 9*2
		/// + 14*7 = 116 pixels wide. Any exception is swallowed, leaving the calendar as
		/// constructed.
		/// </summary>
		private void CreateCalendar(Graphics g, Point p)
		{
			try
			{
				calendar = new CalendarMonth();

				SizeF size = g.MeasureString(global::b.a("ᒡᒡ"), this.scaleFont1);
				Size daySize = new Size((int)size.Width, (int)size.Height);
				int i;
				int columnHeaderHeight = daySize.Height + 6;
				size = g.MeasureString(global::b.a("ᒡᒡ"), this.scaleFont2);
				daySize = new Size((int)size.Width, (int)size.Height);
				int dayWidth = daySize.Width + 2; //2 pixel internal border - 1 on each side.
				int headerHeight = daySize.Height + 3;
				for(i = 0; i < 7; i++)
				{
					size = g.MeasureString(calendarDayHeaders[i], scaleFont1);
					daySize = new Size((int)size.Width, (int)size.Height);
					// When a day letter plus 4 pixels is wider than the current cell, the cell
					// becomes that letter's width plus 2.
					if(daySize.Width + 4 > dayWidth)
						dayWidth = daySize.Width + 2;
				}
			
				int headerWidth = (int)(dayWidth * 0.66);

				// The title box spans both side header columns and the seven day cells.
				Rectangle r = new Rectangle(p.X, p.Y, (headerWidth*2) + (dayWidth*7), columnHeaderHeight);
				calendar.SetHeaderBox(r);
				calendar.SetBoldSize(dayWidth, headerHeight, r.Left, headerWidth, new Point(0,0));
			}
			catch
			{}
		}

		/// <summary>
		/// Draws text with the given alignments, optionally without wrapping; nothing is drawn when
		/// brush is null.
		/// </summary>
		private void DrawString(Graphics g,
			string s,
			Font f,
			Brush brush,
			RectangleF r,
			StringAlignment strAlign, 
			StringAlignment vertAlign,
			bool noWrap)
		{
			StringFormat format = new StringFormat();
			format.Alignment = strAlign;
			format.LineAlignment = vertAlign;
			if(noWrap)
			{
				format.FormatFlags = StringFormatFlags.NoWrap;
			}
			if(brush != null)
				g.DrawString(s, f, brush, r, format);

			format.Dispose();
			format = null;
		}

		/// <summary>
		/// Draws one calendar: a row of seven underlined day letters, then a 6 by 7 grid of dates,
		/// all right-aligned. Trailing dates from neighbouring months use the dark system brush,
		/// and bolded dates use the bold scale font.
		/// </summary>
		private void DrawCalendar(Graphics g, CalendarMonth calControl)
		{

			Rectangle calendarRect;
			int j, i;
			CalendarDay dateInfo;
			RectangleF cr;

			StringFormat format = new StringFormat();
			format.Alignment = StringAlignment.Far;
			format.LineAlignment = StringAlignment.Center;
			format.FormatFlags = StringFormatFlags.NoWrap;

			Pen calenderLines = null;
			// Grid lines follow grayShading: the system dark colour when shading, black otherwise.
			if(grayShading)
				calenderLines = SystemPens.ControlDark;
			else
				calenderLines = Pens.Black;

			for(i = 0; i < 7;i++)
			{
				dateInfo = calControl.DayHeader(i);
				calendarRect = dateInfo.Bounds;
				// The cell is shortened by one pixel so the underline falls inside the header
				// cell.
				calendarRect.Height = calendarRect.Height - 1;
				g.DrawLine(calenderLines, calendarRect.Left, calendarRect.Bottom, calendarRect.Right, calendarRect.Bottom);
				cr = calendarRect;
				g.DrawString(calendarDayHeaders[i], scaleFont1, appStringBrush, cr, format);
			}

			for(j = 0; j < 6; j++)
			{
				for(i = 0; i < 7; i++)
				{
					dateInfo = calControl.GetDay(j, i);
					Font dateFont;
					Brush s;
					if(dateInfo.IsTrailing)
						s = SystemBrushes.ControlDark;
					else
						s = appStringBrush;
					calendarRect = dateInfo.Bounds;
					cr = calendarRect;
					if(dateInfo.IsBolded)
						dateFont=scaleFont2;
					else
						dateFont=scaleFont1;
					g.DrawString(dateInfo.Text, dateFont, s, cr, format);
				}
			}
			format.Dispose();
			format = null;
		}

		/// <summary>
		/// Maps the schedule's day enum to the calendar's enum; Sunday and any unmatched value
		/// return Sunday.
		/// </summary>
		private CalendarDayOfWeek GetCalendarDayOfWeek(ScheduleDayOfWeek scheduledDayOfWeek)
		{
			switch(scheduledDayOfWeek)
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
			}
			return CalendarDayOfWeek.Sunday;
		}

		/// <summary>
		/// Draws the calendar for the month of the last day the view shows near the top right. If
		/// its first day is in an earlier month, a second calendar is placed 110 units to its left.
		/// </summary>
		private void DrawCalendars(Graphics g, Rectangle r)
		{
			Point calendarPoint = new Point(r.Right - 110, r.Top + 5);
			this.PrepareCalendarDayHeaders();
			this.CreateCalendar(g, calendarPoint);

			// The range comes from the first and last entries of schedule.Days, so Days must not
			// be empty here.
			DateTime fromDate = schedule.Days[0].GetDate(), toDate = schedule.Days[schedule.Days.Count - 1].GetDate();

			calendar.SetYear(toDate.Year);
			calendar.SetMonth(toDate.Month);
			calendar.SetDaysOfCalendar(false, false, this.GetCalendarDayOfWeek(schedule.FirstDayOfWeek));

			this.DrawString(g, calendar.Text, scaleFont1, appStringBrush, calendar.HeaderBounds, StringAlignment.Center, StringAlignment.Center,  false);
			this.DrawCalendar(g, calendar);

			// A second calendar is drawn only when the range crosses into another month; it takes
			// the earlier month and sits 110 pixels further left.
			if(fromDate != DateTime.MinValue && fromDate.Month != toDate.Month)
			{
				calendarPoint.Offset(-110, 0);
				this.CreateCalendar(g, calendarPoint);

				calendar.SetYear(fromDate.Year);
				calendar.SetMonth(fromDate.Month);
				calendar.SetDaysOfCalendar(false, false, this.GetCalendarDayOfWeek(schedule.FirstDayOfWeek));

				this.DrawString(g, calendar.Text, scaleFont1, appStringBrush, calendar.HeaderBounds, StringAlignment.Center, StringAlignment.Center,  false);
				this.DrawCalendar(g, calendar);
			}
		}
		#endregion
		/// <summary>
		/// Sets rowHeight to the line height of the current view's font plus 3 pixels, for example
		/// 13 + 3 = 16.
		/// </summary>
		private void SetDayViewHeaderHeight(Graphics g)
		{
			Font f = ResolveDayFont();
			this.rowHeight = (int)(f.GetHeight(g)) + 3;
		}
		/// <summary>
		/// Copies the format style of the control's matching day, if there is one, onto the
		/// print-side day column.
		/// </summary>
		private void ColorHeaderRect(DayColumn calDay, DateTime forDate)
		{
			DayColumn schldDay = this.schedule.GetScheduleDay(forDate);
			if(schldDay != null)
				calDay.SetFormatStyle(schldDay.GetFormatStyle());
		}
		#region Week View
		/// <summary>
		/// Lays out the week view as two columns of three rows across printBounds, with Saturday
		/// and Sunday sharing one row as two half-height cells. Days flow down a column. When the
		/// next cell of the same height would pass the bottom, the current cell absorbs the
		/// leftover height and layout moves to the next column, except after Saturday so that
		/// Sunday stays beneath it. With 600 pixels available, weekdays get 200 and weekend days
		/// 100 each.
		/// </summary>
		private void PrepareWeekView(Graphics g)
		{
			this.SetDayViewHeaderHeight(g);
			int top = printBounds.Top;
			int availableHeight = printBounds.Height;
			// An owner banner takes one row at the top when the control groups by owner and shows
			// owner headers.
			if(schedule.GroupsByOwner() && schedule.ShowOwnersHeader)
			{
				top += rowHeight;
				availableHeight -= rowHeight;
			}
			int dayHeight = availableHeight / 3;
			int columnWidth = printBounds.Width / 2;
			int widthRemainder = printBounds.Width % 2;
			int heightRemainder = availableHeight % 3;
			// Both remainders are incremented by one before use, so the last cell in a column and
			// the second column get one extra pixel beyond the exact remainder.
			widthRemainder++;
			heightRemainder++;
			Rectangle cellBounds = Rectangle.Empty;
			int weekendHeight = dayHeight / 2;
			int weekendRemainder = dayHeight % 2;
			int column = 1;
			int left = printBounds.Left;
			headerBounds = printBounds;
			dayColumns = new DayColumnCollection();
			dayHeaders = new DayHeaderCollection();
			int cellHeight;
			int page = 1;
			DayColumn printDay;
			foreach(DayColumn day in schedule.Days)
			{
				// Once layout has moved into the second column, its width grows by the width
				// remainder. Resetting column to 0 keeps this from happening again.
				if(column == 2)
				{
					columnWidth += widthRemainder;
					weekendRemainder += widthRemainder;
					column = 0;
				}
				printDay = new DayColumn(day.GetDate());
				printDay.SetPage(page);
				this.ColorHeaderRect(printDay, day.GetDate());
				cellHeight = dayHeight;
				if(printDay.GetDate().DayOfWeek == DayOfWeek.Saturday)
				{
					cellBounds = new Rectangle(left, top, columnWidth, weekendHeight);
					printDay.CellBounds = cellBounds;
					cellHeight = weekendHeight;
				}
				else if(printDay.GetDate().DayOfWeek == DayOfWeek.Sunday)
				{
					// Sunday takes the odd pixel of the weekend split, so the two weekend cells
					// fill the whole row.
					cellBounds = new Rectangle(left, top, columnWidth, weekendHeight + weekendRemainder);
					printDay.CellBounds = cellBounds;
					cellHeight = weekendHeight + weekendRemainder;
				}
				else
				{
					cellBounds = new Rectangle(left, top, columnWidth, dayHeight);
					printDay.CellBounds = cellBounds;
				}
				// Tests whether a further cell of the same height would still fit below this one.
				if(cellBounds.Bottom + cellHeight > printBounds.Bottom)
				{
					{ Rectangle cb = printDay.CellBounds; cb.Height += heightRemainder; printDay.CellBounds = cb; }
					if(printDay.GetDate().DayOfWeek != DayOfWeek.Saturday)
					{
						left += columnWidth;
						top = printBounds.Top;
						if(schedule.GroupsByOwner() && schedule.ShowOwnersHeader)
							top += rowHeight;
						column++;
						// In a one-page layout every day stays on page 1; otherwise each column
						// switch starts a new page number.
						if(layoutPages != LayoutPages.OnePage)
							page++;
					}
				}
				else
					top += cellHeight;
				dayColumns.Add(printDay);
			}
			// Headers are built from the finished cells, and appointments are prepared last
			// because they depend on both.
			PrepareWeekHeaders(g);
			PrepareWeekAppointments();
		}

		/// <summary>
		/// Builds one header per day cell, rowHeight tall, with the long date as text. If any long
		/// date is at least as wide as its header, every header falls back to the short date. A
		/// non-empty CustomDateFormat on the control overrides both, and a format that throws
		/// leaves that header empty.
		/// </summary>
		private void PrepareWeekHeaders(Graphics g)
		{
			bool longDatesFit = true;
			string text;
			ScheduleFormatStyle headerStyle = new ScheduleFormatStyle(PredefinedStyle.Header);
			headerStyle = headerStyle.Intersect(schedule.HeadersFormatStyle);
			Rectangle headerRect;
			DayHeader header;
			int textWidth;
			DateTime date;
			foreach(DayColumn day in dayColumns)
			{
				date = day.GetDate();
				text = date.ToLongDateString();
				headerRect = day.CellBounds;
				headerRect.Height = rowHeight;
				// Page-2 headers are one pixel narrower than their cells.
				if(day.GetPage() == 2)
					headerRect.Width -= 1;
				header = new DayHeader(headerRect, text);
				header.SetPage(day.GetPage());
				header.SetDate(day.GetDate());
				SizeF textSize = g.MeasureString(text, this.ResolveHeaderFont(headerStyle), 0);
				textWidth = (int)textSize.Width;
				if(textWidth >= header.Bounds.Width)
					longDatesFit = false;
				dayHeaders.Add(header);
			}
			// An empty CustomDateFormat means the long or short date fallback applies.
			if(schedule.CustomDateFormat != "")
			{
				foreach(DayHeader customHeader in dayHeaders)
				{
					try
					{
						date = customHeader.GetDate();
						date = date.Date;
						text = date.ToString(schedule.CustomDateFormat, Application.CurrentCulture);
					}
					catch
					{
						text = "";
					}
					customHeader.SetText(text);
				}
			}
			else if(!longDatesFit)
			{
				foreach(DayHeader shortHeader in dayHeaders)
				{
					date = shortHeader.GetDate();
					date = date.Date;
					text = date.ToShortDateString();
					shortHeader.SetText(text);
				}
			}
			headerStyle.DisposeResources();
		}
		#endregion
		#region Month View
		/// <summary>
		/// Draws month cells whose page is between firstPage and lastPage. On later pages each cell
		/// is shifted left by pageWidth. The style is merged from the month style, then the
		/// alternating style for even-numbered months, then the day's own style, with later styles
		/// overriding earlier ones. Each cell draws only its right and bottom lines, and the
		/// headers and outer frame follow the cells.
		/// </summary>
		private void DrawMonthView(Graphics g, int firstPage, int lastPage)
		{
			Pen linePen = schedule.GetBasicLinePen();
			if(!grayShading)
				linePen = Pens.Black;
			StringFormat format = new StringFormat();
			format.Alignment = StringAlignment.Far;
			format.LineAlignment = StringAlignment.Near;
			format.FormatFlags = StringFormatFlags.NoWrap;
			ScheduleFormatStyle dayStyle = null;
			schedule.DrawBackground(g, printBounds, headerBounds, schedule.BackgroundImage, headerBounds);
			Brush backBrush;
			Rectangle cellRect;
			Brush foreBrush;
			foreach(DayColumn day in dayColumns)
			{
				cellRect = day.CellBounds;
				if(day.GetPage() <= lastPage && day.GetPage() >= firstPage)
				{
					if(currentPage > 1)
						cellRect.X -= pageWidth;
					dayStyle = new ScheduleFormatStyle(schedule.MonthDaysFormatStyle);
					// Months are alternated by number, so February, April and so on use
					// AlternatingMonthDaysFormatStyle.
					if(day.GetDate().Month % 2 == 0)
						dayStyle = dayStyle.Intersect(schedule.AlternatingMonthDaysFormatStyle);
					if(day.GetFormatStyle() != null)
						dayStyle = dayStyle.Intersect(day.GetFormatStyle());
					if(grayShading)
					{
						backBrush = dayStyle.GetBackgroundBrush(cellRect);
						if(backBrush != null)
							g.FillRectangle(backBrush, cellRect);
					}
					g.DrawLine(linePen, cellRect.Right, cellRect.Top, cellRect.Right, cellRect.Bottom - 1);
					g.DrawLine(linePen, cellRect.Left, cellRect.Bottom - 1, cellRect.Right - 1, cellRect.Bottom - 1);
					// The day number is right-aligned inside the cell, inset one pixel from the
					// drawn lines.
					cellRect.Inflate(-1, -1);
					cellRect.Width -= 1;
					if(grayShading)
					{
						foreBrush = new SolidBrush(schedule.ForeColor);
						if(foreBrush != null)
							g.DrawString(day.GetDayText(), dayStyle.GetFont(MonthFont), foreBrush, cellRect, format);
					}
					else
						g.DrawString(day.GetDayText(), dayStyle.GetFont(MonthFont), appStringBrush, cellRect, format);
					dayStyle.DisposeResources();
				}
			}
			this.DrawDayHeaders(g, firstPage, lastPage);
			g.DrawRectangle(linePen, headerBounds.Left, printBounds.Top, pageWidth, printBounds.Bottom);
		}
		#endregion
		/// <summary>
		/// Fills the week view day backgrounds below each header row, then draws headers, the outer
		/// frame and the cell borders. Cells whose left edge lies past pageRight belong to the
		/// second physical page: they are skipped on page 1 and shifted left by pageWidth on later
		/// pages.
		/// </summary>
		private void DrawWeekView(Graphics g)
		{
			Pen linePen = schedule.GetBasicLinePen();
			if(!grayShading)
				linePen = new Pen(Color.Black);
			ScheduleFormatStyle dayStyle = null;
			schedule.DrawBackground(g, printBounds, headerBounds, schedule.BackgroundImage, headerBounds);
			Brush backBrush;
			Rectangle cellRect;
			foreach(DayColumn day in dayColumns)
			{
				cellRect = day.CellBounds;
				// In a two-page layout only the current page's cells are filled; in other layouts
				// every cell is.
				if(day.GetPage() == currentPage || layoutPages != LayoutPages.TwoPages)
				{
					if(cellRect.Left >= pageRight)
					{
						if(currentPage <= 1)
							continue;
						cellRect.X -= pageWidth;
					}
					cellRect.Y += rowHeight;
					cellRect.Height -= rowHeight;
					dayStyle = new ScheduleFormatStyle(schedule.WeekDaysBackgroundStyle);
					if(day.GetFormatStyle() != null)
						dayStyle = dayStyle.Intersect(day.GetFormatStyle());
					if(grayShading)
					{
						backBrush = dayStyle.GetBackgroundBrush(cellRect);
						if(backBrush != null)
							g.FillRectangle(backBrush, cellRect);
					}
					dayStyle.DisposeResources();
				}
			}
			// In a two-page layout only the current page's headers are drawn; otherwise pages 1
			// and 2 are drawn together.
			if(layoutPages == LayoutPages.TwoPages)
			{
				if(currentPage > 1)
					this.DrawDayHeaders(g, 2, 2);
				else
					this.DrawDayHeaders(g, 1, 1);
			}
			else
				this.DrawDayHeaders(g, 1, 2);
			g.DrawRectangle(linePen, headerBounds.Left, headerBounds.Top, pageWidth, headerBounds.Height);
			Rectangle lineRect;
			foreach(DayColumn pageDay in dayColumns)
			{
				// Borders are drawn only for cells whose page matches currentPage.
				if(pageDay.GetPage() == currentPage)
				{
					lineRect = pageDay.CellBounds;
					if(lineRect.Left >= pageRight)
					{
						if(currentPage <= 1)
							continue;
						lineRect.X -= pageWidth;
					}
					g.DrawLine(linePen, lineRect.Right - 1, lineRect.Top, lineRect.Right - 1, lineRect.Bottom);
					g.DrawLine(linePen, lineRect.Left, lineRect.Top, lineRect.Left, lineRect.Bottom);
					g.DrawLine(linePen, lineRect.Left, lineRect.Bottom - 1, lineRect.Right, lineRect.Bottom - 1);
				}
			}
		}

		/// <summary>
		/// Draws the owner banner, when grouping by owner with owner headers shown, and then every
		/// day header whose page lies in the given range.
		/// </summary>
		private void DrawDayHeaders(Graphics g, int firstPage, int lastPage)
		{
			Rectangle ownerRect;
			if(schedule.GroupsByOwner() && schedule.ShowOwnersHeader)
			{
				ownerRect = new Rectangle(printBounds.Left, printBounds.Top, printBounds.Width, rowHeight);
				this.DrawStringRect(g, ownerRect, schedule.CurrentOwner.Text);
			}
			Rectangle headerRect;
			foreach(DayHeader header in dayHeaders)
			{
				if(header.GetPage() <= lastPage && header.GetPage() >= firstPage)
				{
					headerRect = header.Bounds;
					if(currentPage > 1)
						headerRect.X -= pageWidth;
					// The shifted bounds are written back into the header object, so the shift
					// persists in header.Bounds after this call.
					header.Bounds = headerRect;
					this.DrawStringRect(g, header.Bounds, header.GetText());
				}
			}
		}

		/// <summary>
		/// Draws one header cell centred and trimmed with an ellipsis. Without shading it is a
		/// black border with black text. With shading it is a button drawn by the control's
		/// ScrollBarStyle using the header style's background, with text in the control's
		/// ForeColor.
		/// </summary>
		private void DrawStringRect(Graphics g, Rectangle headerPlacement, string text)
		{
			Color windowStart = Color.Empty;
			ScheduleFormatStyle headerStyle = new ScheduleFormatStyle(PredefinedStyle.Header);
			headerStyle = headerStyle.Intersect(schedule.HeadersFormatStyle);
			StringFormat format = new StringFormat();
			format.Alignment = StringAlignment.Center;
			format.FormatFlags = StringFormatFlags.NoWrap;
			format.LineAlignment = StringAlignment.Center;
			format.Trimming = StringTrimming.EllipsisCharacter;
			// The header style is the predefined header style overlaid with the control's
			// HeadersFormatStyle.
			if(grayShading == false)
				Utilities.DrawBorder(g, Pens.Black, headerPlacement);
			else
			{
				Brush b = headerStyle.GetBackgroundBrush(headerPlacement);
				windowStart = headerStyle.BackColor;

				schedule.ScrollBarStyle.DrawButton(g, headerPlacement, false, false,
					schedule.HeaderAppearance, windowStart, b);
			}
			if(grayShading)
			{
				Brush foreBrush = new SolidBrush(schedule.ForeColor);
				if(foreBrush != null)
					g.DrawString(text, this.ResolveHeaderFont(headerStyle), foreBrush, headerPlacement, format);
			}
			else
				g.DrawString(text, this.ResolveHeaderFont(headerStyle), appStringBrush, headerPlacement, format);

			format.Dispose();
			format = null;
			headerStyle.DisposeResources();
		}

		#region Date Headers
		/// <summary>
		/// Draws a 120-pixel band at the top of the page, filled grey when shading. Only page 1
		/// gets the date text: the first date with a separator on one line and the last date on the
		/// next, or the day name on the second line for a single date. Every page then loses 122
		/// pixels from the top of printBounds.
		/// </summary>
		private void DrawWeekDateHeader(Graphics g)
		{
			Rectangle headerRect = printBounds;
			headerRect.Width = pageWidth;
			headerRect.Height = 120;
			StringFormat format = new StringFormat();
			format.FormatFlags = StringFormatFlags.NoWrap;
			format.FormatFlags |= StringFormatFlags.FitBlackBox;
			if(grayShading)
				g.FillRectangle(SystemBrushes.Control, headerRect);
			g.DrawRectangle(Pens.Black, headerRect.Left, headerRect.Top, headerRect.Width, headerRect.Height);
			if(currentPage == 1)
			{
				// The text area stops 250 pixels short of the right edge, which keeps it clear of
				// the mini calendars placed from Right - 220 onward.
				headerRect.Width = printBounds.Width - 250;
				string firstLine = schedule.Dates[0].ToString(global::b.a("ᒶᒶᒶᒶᒉᓍᓍ"), Application.CurrentCulture);
				string secondLine;
				CultureInfo cultureInfo = CultureInfo.CurrentCulture;
				if(schedule.Dates.Count > 1)
				{
					firstLine += global::b.a("ᒉᒖ");
					secondLine = schedule.Dates[schedule.Dates.Count - 1].ToString(global::b.a("ᒶᒶᒶᒶᒉᓍᓍ"), Application.CurrentCulture);
				}
				else
					secondLine = cultureInfo.DateTimeFormat.GetDayName(schedule.Dates[0].DayOfWeek);
				Rectangle textRect = headerRect;
				// The second line starts one measured line height below the first.
				int lineHeight = (int)g.MeasureString(firstLine, dateHeadingsFont, 0, format).Height;
				g.DrawString(firstLine, dateHeadingsFont, appStringBrush, textRect, format);
				textRect.Y += lineHeight;
				textRect.Height -= lineHeight;
				g.DrawString(secondLine, dateHeadingsFont, appStringBrush, textRect, format);
			}
			// The band plus a 2-pixel gap is removed from the area left for the view.
			printBounds.Height -= 122;
			printBounds.Y += 122;
		}

		/// <summary>
		/// Picks the month title for a month print. A range within one month returns that month's
		/// formatted date. Otherwise MonthViewHeaderNaming decides: Range joins the first and last
		/// months; MainMonth picks the month holding more of the days; any other value follows the
		/// rules in the default branch below.
		/// </summary>
		private string GetMonthHeaderText()
		{
			string headerText = "";
			DateTime firstDate = schedule.Dates[0];
			DateTime lastDate = schedule.Dates[schedule.Dates.Count - 1];
			if(lastDate.Month == firstDate.Month)
				return firstDate.ToString(global::b.a("ᒶᒶᒶᒶᒉᓢᓢᓢᓢ"), Application.CurrentCulture);
			switch(monthViewHeaderNaming)
			{
				case MonthViewHeaderNaming.Range:
					if(lastDate.Month != firstDate.Month)
						headerText = firstDate.ToString(global::b.a("ᒶᒶᒶᒶ"), Application.CurrentCulture) + global::b.a("ᒖ") + lastDate.ToString(global::b.a("ᒶᒶᒶᒶᒉᓢᓢᓢᓢ"), Application.CurrentCulture);
					else
						headerText = firstDate.ToString(global::b.a("ᒶᒶᒶᒶᒉᓢᓢᓢᓢ"), Application.CurrentCulture);
					break;
				// The first month's share is the days after the first date, so a 35-day range
				// starting on January 29 gives 31 - 29 = 2, and 35 - 2 = 33 > 2 selects the last
				// date's month.
				case MonthViewHeaderNaming.MainMonth:
					int dayCount = schedule.Dates.Count;
					int daysInFirstMonth = DateTime.DaysInMonth(firstDate.Year, firstDate.Month) - schedule.Dates[0].Day;
					if(dayCount - daysInFirstMonth > daysInFirstMonth)
						headerText = lastDate.ToString(global::b.a("ᒶᒶᒶᒶᒉᓢᓢᓢᓢ"), Application.CurrentCulture);
					else
						headerText = firstDate.ToString(global::b.a("ᒶᒶᒶᒶᒉᓢᓢᓢᓢ"), Application.CurrentCulture);
					break;
				// The last date is moved one day on, so a range ending on a month's last day is
				// treated as reaching the next month. A range starting on the 1st names its first
				// month. Otherwise the month after the first date wins when it differs from the
				// shifted end: December 28 through January 31 shifts to February 1, and January
				// differs from February, so January is named.
				default:
					lastDate = lastDate.AddDays(1);
					if(firstDate.Day == 1)
						return firstDate.ToString(global::b.a("ᒶᒶᒶᒶᒉᓢᓢᓢᓢ"), Application.CurrentCulture);
					DateTime nextMonth = firstDate.AddMonths(1);
					if(nextMonth.Month != lastDate.Month)
						return nextMonth.ToString(global::b.a("ᒶᒶᒶᒶᒉᓢᓢᓢᓢ"), Application.CurrentCulture);
					// For December 28 through January 30 the shifted end is January 31, the same
					// month as a month after December 28, so the range text joining December and
					// January is returned.
					if(lastDate.Month != firstDate.Month)
						headerText = firstDate.ToString(global::b.a("ᒶᒶᒶᒶ"), Application.CurrentCulture) + global::b.a("ᒖ") + lastDate.ToString(global::b.a("ᒶᒶᒶᒶᒉᓢᓢᓢᓢ"), Application.CurrentCulture);
					else
						headerText = firstDate.ToString(global::b.a("ᒶᒶᒶᒶᒉᓢᓢᓢᓢ"), Application.CurrentCulture);
					break;
			}
			return headerText;
		}

		/// <summary>
		/// Same band as the week header, with the month title from GetMonthHeaderText drawn only on
		/// page 1. Every page still loses 122 pixels from printBounds.
		/// </summary>
		private void DrawMonthDateHeader(Graphics g)
		{
			Rectangle headerRect = printBounds;
			headerRect.Width = pageWidth;
			headerRect.Height = 120;
			StringFormat format = new StringFormat();
			format.FormatFlags = StringFormatFlags.NoWrap;
			format.FormatFlags |= StringFormatFlags.FitBlackBox;
			if(grayShading)
				g.FillRectangle(SystemBrushes.Control, headerRect);
			g.DrawRectangle(Pens.Black, headerRect.Left, headerRect.Top, headerRect.Width, headerRect.Height);
			headerRect.Width = printBounds.Width - 250;
			if(currentPage == 1)
			{
				string text = GetMonthHeaderText();
				Rectangle textRect = headerRect;
				g.DrawString(text, dateHeadingsFont, appStringBrush, textRect, format);
			}
			printBounds.Height -= 122;
			printBounds.Y += 122;
		}
		#endregion

		/// <summary>
		/// Draws the day view's upper frame from printBounds.Top down to timeNavigatorTop. With
		/// shading it first fills the time navigator column and the all-day area with their styles.
		/// The all-day area starts one rowHeight down, below the date headers, or two rows down
		/// when owner headers are shown.
		/// </summary>
		private void DrawDayViewFrame(Graphics g)
		{
			Rectangle frame = new Rectangle(printBounds.Left, printBounds.Top, printBounds.Width, timeNavigatorTop - printBounds.Top + 1);
			if(grayShading)
			{
				Brush b;
				ScheduleFormatStyle tnStyle = new ScheduleFormatStyle(PredefinedStyle.TimeNavigator);
				tnStyle = tnStyle.Intersect(schedule.TimeNavigatorFormatStyle);
				Rectangle tnRect = frame;
				// The navigator fill stops 5 pixels short of timeNavigatorLeft, where the day
				// columns' colour strip begins.
				tnRect.Width = timeNavigatorLeft - frame.Left - 5;
				tnRect.Height = printBounds.Height;
				Rectangle fillRect = tnRect;
				fillRect.Height = frame.Height;
				b = tnStyle.GetBackgroundBrush(tnRect);
				if(b != null)
					g.FillRectangle(b, fillRect);
				tnStyle.DisposeResources();
				Rectangle allDayRect = new Rectangle(timeNavigatorLeft - 5, printBounds.Top + rowHeight, printBounds.Right - timeNavigatorLeft + 5, frame.Height - rowHeight);
				if(schedule.GroupsByOwner() && schedule.ShowOwnersHeader)
				{
					allDayRect.Y += rowHeight;
					allDayRect.Height -= rowHeight;
				}
				ScheduleFormatStyle allDayStyle = new ScheduleFormatStyle(PredefinedStyle.AllDay);
				allDayStyle = allDayStyle.Intersect(schedule.AllDayAreaBackgroundStyle);
				b = allDayStyle.GetBackgroundBrush(allDayRect);
				if(b != null)
					g.FillRectangle(b, allDayRect);
				allDayStyle.DisposeResources();
			}
			if(grayShading)
				Utilities.DrawBorder(g, SystemPens.ControlDark, frame);
			else
				Utilities.DrawBorder(g, Pens.Black, frame);
		}

		/// <summary>
		/// Returns the first date header whose date matches, or null when none does.
		/// </summary>
		private DayHeader GetDateHeader(DayViewHeaderArea headers, DateTime date)
		{
			foreach(DayHeader header in headers.DateHeaders)
			{
				if(header.GetDate().Date == date)
					return header;
			}
			return null;
		}

		/// <summary>
		/// A header matches only when its date equals the given date and its position in
		/// OwnerHeaders equals pageNumber, so each printed day page uses one owner header by
		/// position.
		/// </summary>
		private DayHeader GetOwnerHeader(DayViewHeaderArea headers, DateTime date)
		{
			int index = 0;
			foreach(DayHeader header in headers.OwnerHeaders)
			{
				if(header.GetDate().Date == date && index == pageNumber)
					return header;
				index++;
			}
			return null;
		}

		/// <summary>
		/// Draws the date headers, and owner headers when grouping, across the width from
		/// timeNavigatorLeft - 5 to printBounds.Right. The width is split evenly and the last
		/// header takes the remainder. With 700 pixels and 3 days each header is 233 wide and the
		/// last gets 700 - 699 + 1 = 2 more.
		/// </summary>
		private void DrawHeaderAppointmentDay(Graphics g, int top)
		{
			int dayCount = schedule.Dates.Count;
			int eachWidth = (printBounds.Right - timeNavigatorLeft + 5)/dayCount;
			int hackRemainder = (printBounds.Right - (eachWidth*dayCount + timeNavigatorLeft - 5))+1;
			int tPos = timeNavigatorLeft - 5;
			int count = 1;
			Rectangle r;
			//Print the Header
			foreach(DayHeader header in schedule.DayViewHeaders.DateHeaders)
			{
				if(count == dayCount)
					eachWidth += hackRemainder;
				r = new Rectangle(tPos, top, eachWidth, this.rowHeight);
				DrawStringRect(g, r, header.GetText());
				tPos += eachWidth;
				// Separator lines between headers run down to the time area only for non-Normal
				// header appearances and not between the last header and the edge.
				if(!schedule.GroupsByOwner() && (schedule.HeaderAppearance != Appearance.Normal) && (count != dayCount))
					g.DrawLine(Pens.Black, r.Right, r.Bottom + 1, r.Right, this.timeNavigatorTop - 2);

				count ++;
			}
			//Draw Owner Header if necessary
			if(schedule.GroupsByOwner())
			{
				count = 1;
				// The owner row is split by the number of print day columns rather than by the
				// number of dates.
				dayCount = dayColumns.Count;
				eachWidth = (printBounds.Right - timeNavigatorLeft + 5)/dayCount;
				hackRemainder = (printBounds.Right - (eachWidth*dayCount + timeNavigatorLeft - 5))+1;
				tPos = timeNavigatorLeft - 5;
				top += rowHeight;
				foreach(DayHeader header in schedule.DayViewHeaders.OwnerHeaders)
				{
					if(count == dayCount)
						eachWidth += hackRemainder;
					r = new Rectangle(tPos, top, eachWidth, rowHeight);
					DrawStringRect(g, r, header.GetText());
					tPos += eachWidth;
					if((schedule.HeaderAppearance != Appearance.Normal) && (count != dayCount))
						g.DrawLine(Pens.Black, r.Right, r.Bottom + 1, r.Right, this.timeNavigatorTop - 2);
					count ++;
				}
			}
			// Without shading a black line marks the left edge of the header area down to the time
			// area.
			if(!grayShading)
				g.DrawLine(Pens.Black, timeNavigatorLeft - 5, top, timeNavigatorLeft-5, this.timeNavigatorTop);
		}
		/// <summary>
		/// Single-day header across the full width. header is used without a null check, so
		/// schedule.DayViewHeaders must contain a header for day.
		/// </summary>
		private void DrawHeaderAppointmentDay(Graphics g, int top, DateTime day)
		{
			int fullWidth = this.printBounds.Right - timeNavigatorLeft + 5;
			int fullLeft = timeNavigatorLeft - 5;
			DayViewHeaderArea headers = this.schedule.DayViewHeaders;
			DayHeader header = this.GetDateHeader(headers, day.Date);
			Rectangle r = new Rectangle(fullLeft, top, fullWidth, rowHeight);
			this.DrawStringRect(g, r, header.GetDate().Date.ToLongDateString());
			// The owner header comes from GetOwnerHeader, which matches by date and by position
			// equal to pageNumber.
			if(schedule.GroupsByOwner() && schedule.ShowOwnersHeader)
			{
				fullWidth = this.printBounds.Right - timeNavigatorLeft + 5;
				fullLeft = timeNavigatorLeft - 5;
				top += rowHeight;
				header = this.GetOwnerHeader(headers, day.Date);
				r = new Rectangle(fullLeft, top, fullWidth, rowHeight);
				DrawStringRect(g, r, header.GetText());
			}
			if(!grayShading)
				g.DrawLine(Pens.Black, timeNavigatorLeft - 5, top, timeNavigatorLeft-5, this.timeNavigatorTop);
		}

		/// <summary>
		/// Draws the day view's 120-pixel date band across the full printBounds width, not
		/// pageWidth, with the long date of the given day. The text stops 150 pixels short of the
		/// right edge. printBounds then loses 122 pixels from the top.
		/// </summary>
		private void DrawDayDateHeader(Graphics g, DateTime date)
		{
			Rectangle headerRect = printBounds;
			headerRect.Height = 120;
			StringFormat format = new StringFormat();
			format.Trimming = StringTrimming.EllipsisCharacter;
			format.FormatFlags |= StringFormatFlags.FitBlackBox;
			if(grayShading)
				g.FillRectangle(SystemBrushes.Control, headerRect);
			g.DrawRectangle(Pens.Black, headerRect.Left, headerRect.Top, headerRect.Width - 1, headerRect.Height - 1);
			headerRect.Width = printBounds.Width - 150;
			string text = date.ToLongDateString();
			Rectangle textRect = headerRect;
			g.DrawString(text, dateHeadingsFont, appStringBrush, textRect, format);
			printBounds.Height -= 122;
			printBounds.Y += 122;
		}

		#region GrayShading Property
		/// <summary>
		/// Gets or sets a value indicating whether background and foreground colors should be printed.
		/// </summary>
		[Description("Indicates whether background and foreground colors should be printed."),
		DefaultValue(true)]
		public bool GrayShading
		{
			get {return grayShading;}
			set
			{
				// The value only changes how later pages are drawn; GetAppointmentOutlinePen keeps
				// the colour chosen on its first call.
				if(grayShading != value)
					grayShading = value;
			}
		}
		#endregion

		/// <summary>
		/// Returns a slot height of at least 13 pixels. Before measuring it coarsens the given
		/// interval one step (for example thirty to sixty minutes, fifteen to thirty) and writes
		/// the result into the interval field, so later drawing on the page uses the coarser slots.
		/// It then divides available by the number of slots between StartTime and EndTime. With 400
		/// pixels and 20 slots the result is 20. With 40 slots the result 10 is too small, so it
		/// coarsens again, until the hourly interval is reached, where 13 is the floor.
		/// </summary>
		private int GetWorkDayHeight(int pageBreak, int available, Interval currentInterval)
		{
			switch(currentInterval)
			{
				case Interval.ThirtyMinutes:
					interval = Interval.SixtyMinutes;
					break;
				case Interval.TwentyMinutes:
					interval = Interval.ThirtyMinutes;
					break;
				case Interval.FifteenMinutes:
					interval = Interval.ThirtyMinutes;
					break;
				case Interval.TenMinutes:
					interval = Interval.FifteenMinutes;
					break;
				case Interval.SixMinutes:
					interval = Interval.TenMinutes;
					break;
				case Interval.FiveMinutes:
					interval = Interval.SixMinutes;
					break;
				case Interval.FourMinutes:
					interval = Interval.FiveMinutes;
					break;
				case Interval.ThreeMinutes:
					interval = Interval.FourMinutes;
					break;
				case Interval.TwoMinutes:
					interval = Interval.ThreeMinutes;
					break;
				case Interval.OneMinute:
					interval = Interval.TwoMinutes;
					break;
			}
			double d1 = EndTime.TotalHours - StartTime.TotalHours;
			// The slot count is hours times slots per hour; a zero range is treated as one slot so
			// the division below is defined.
			int workday = (int)(d1 * (int)interval);
			if(workday == 0)
				workday++;

			if((available/workday) < 13 && interval != Interval.SixtyMinutes)
				return GetWorkDayHeight(pageBreak, available, interval);
			// A result of exactly 13 falls through to the final return, which gives the same
			// value.
			if((available/workday) > 13)
				return (available/workday);

			return 13;
		}

		/// <summary>
		/// Sets rowHeight from the available height per slot, falling back to GetWorkDayHeight when
		/// that is under 13 pixels. If the day font is taller than the row minus 2, a smaller copy
		/// is written into dayFont, which then overrides DayFont. For a 12-pixel row and a
		/// 15-pixel, 9-point font, d = 10/15 and the new size is 9 - 9 * (1/3) = 6 points.
		/// </summary>
		private void SetScaleHeight(int pageBreak, Graphics g, int available)
		{
			int workDayHeight = available / pageBreak;
			Font appFont = this.DayFont;
			int scaleHeight = (int)appFont.GetHeight(g);
			if(workDayHeight < 13)
			{
				workDayHeight = this.GetWorkDayHeight(pageBreak, available, schedule.Interval);
			}
			if(scaleHeight > (workDayHeight - 2))
			{
				double d = (double)(workDayHeight-2)/(double)scaleHeight;
				float fontSize = appFont.SizeInPoints - appFont.SizeInPoints*(float)(1 - d);
				this.dayFont = new Font(appFont.FontFamily, fontSize, appFont.Style, appFont.Unit);
			}
			this.rowHeight = workDayHeight;
		}

		/// <summary>
		/// Sets timeNavigatorLeft from the width of the time column: a fixed sample hour string in
		/// the navigator font plus the AM designator width plus 2, then 10 more pixels of gap.
		/// </summary>
		private void PrepareTimeNavigator(Graphics g)
		{
			StringFormat format = new StringFormat();
			format.LineAlignment = StringAlignment.Center;

			this.PrepTimeNavigatorFont();

			CultureInfo cultureInfo = CultureInfo.CurrentCulture;
			string am = cultureInfo.DateTimeFormat.AMDesignator;
			// A culture without an AM designator is measured with a fixed string instead, so the
			// column is never sized for empty text.
			if(am == "")
				am = global::b.a("ᒙᒙ");

			int amWidth = (int)g.MeasureString(am, this.DayFont, 0).Width + 2;
			int timeNavigatorWidth = 0;
			// Non-hourly intervals measure one fixed sample and the hourly interval another,
			// matching the two label forms DrawTimeNavigator draws.
			if(interval != Interval.SixtyMinutes)
				timeNavigatorWidth = (int)g.MeasureString(global::b.a("ᒚᒛ"), timeNavigatorFont, 0, format).Width + amWidth;
			else
				timeNavigatorWidth = (int)g.MeasureString(global::b.a("ᒚᒛᒣ"), timeNavigatorFont, 0, format).Width + amWidth;
			format.Dispose();
			format = null;
			timeNavigatorLeft = printBounds.Left + timeNavigatorWidth + 10;
		}

		/// <summary>
		/// Resets the day-view state for a new print: the interval from the control, the time
		/// navigator width, rowHeight back to 0 and an empty day column collection. EndTime is
		/// rounded up to the next half hour, so 17:10 becomes 17:30 and 17:45 becomes 18:00; ends
		/// already on a half hour are left alone.
		/// </summary>
		private void PreparePrintDayView(Graphics g)
		{
			interval = schedule.Interval;

			PrepareTimeNavigator(g);
			this.rowHeight = 0;

			int endMinutes = EndTime.Minutes;
			if((EndTime.TotalMinutes % 30) != 0)
			{
				if(endMinutes > 30)
					endMinutes = 60 - EndTime.Minutes;
				else if(endMinutes < 30)
					endMinutes = 30 - EndTime.Minutes;
				// This writes the EndTime property, so the rounded value is stored as a custom end
				// time for later pages and later prints.
				EndTime = EndTime.Add(new TimeSpan(0, endMinutes, 0));
			}
			dayColumns = new DayColumnCollection();
		}

		/// <summary>
		/// Places a box for app in a day cell at the first free top at or below top. If a row no
		/// longer fits above the cell bottom, the day is flagged as having more appointments and
		/// null is returned. For a box that is not single-day, following columns are also flagged
		/// until the appointment's end or the last column; an exception during that flagging also
		/// yields null.
		/// </summary>
		private AppointmentRenderer CreateAppointmentBox(int left, int top, DayColumn day, ScheduleAppointment app, Font font, bool singleDay)
		{
			top = this.FindFreeTop(left + 5, top);
			AppointmentRenderer box = null;
			DateTime date = day.GetDate();
			int index;
			if(top + rowHeight > day.CellBounds.Bottom - 1)
			{
				try
				{
					if(!singleDay)
					{
						day.SetHasMoreAppointments(true);
						index = day.GetIndex();
						date = day.GetDate().AddDays(1);
						while(date < app.EndTime)
						{
							if(index >= dayColumns.Count - 1)
								break;
							index++;
							date = date.AddDays(1);
							dayColumns[index].SetHasMoreAppointments(true);
						}
					}
					else
						day.SetHasMoreAppointments(true);
				}
				catch
				{
					return null;
				}
				return box;
			}
			box = new AppointmentRenderer(app, rowHeight, (int)interval, false, schedule.View, day.GetDate(), schedule);
			box.TextFont = font;
			box.Bounds.Y = top;
			box.ShowClock = schedule.ShowTimeAsClocks;
			// Appointments lasting a whole day or more are marked AllDay.
			if((int)app.Duration.TotalDays >= 1)
				box.AllDay = true;
			else
				box.AllDay = false;
			displayedAppointments.Add(box);
			return box;
		}

		/// <summary>
		/// Returns the first y at or below the given one where no placed box covers (x, y + 1).
		/// Each hit moves y down by rowHeight + 4 and checks again.
		/// </summary>
		private int FindFreeTop(int x, int y)
		{
			foreach(AppointmentRenderer box in displayedAppointments)
			{
				if(box.Bounds.Contains(x, y + 1))
				{
					y += rowHeight + 4;
					return this.FindFreeTop(x, y);
				}
			}
			return y;
		}

		/// <summary>
		/// Builds the dates for weeks * 7 days from start. For month view it first steps back to
		/// the first day of the week: with startDay 4 and firstDay 2 the offset is 2; with startDay
		/// 1 and firstDay 2 it is 7 - 1 = 6. When compressing weekends on a Sunday-first control,
		/// Monday is treated as first.
		/// </summary>
		private DateCollection CreateDateCollection(DateTime start)
		{
			DateCollection dates = new DateCollection(schedule);
			DateTime current = start;
			int firstDay, startDay, offset;
			if(schedule.View == ScheduleView.MonthView)
			{
				startDay = schedule.GetDayNumber(start.DayOfWeek);
				if(compressWeekEndsActive && schedule.FirstDayOfWeek == ScheduleDayOfWeek.Sunday)
				{
					firstDayOfWeek = ScheduleDayOfWeek.Monday;
					startDay = schedule.GetDayNumber(start.DayOfWeek);
					firstDay = 2;
				}
				else
					firstDay = schedule.GetDay(schedule.FirstDayOfWeek);
				if(startDay > firstDay)
					offset = startDay - firstDay;
				else if(startDay == firstDay)
					offset = 0;
				else
					offset = 7 - (firstDay - startDay);
				current = start.Subtract(new TimeSpan(offset, 0, 0, 0));
			}
			int dayCount = schedule.Weeks * 7;
			for(int i = 0; i < dayCount; i++)
			{
				dates.Add(current);
				current = current.AddDays(1);
			}
			return dates;
		}

		/// <summary>
		/// Sets each day header to the full day name, or to Saturday joined with Sunday by a fixed
		/// separator when weekends are compressed. As soon as one name is at least as wide as its
		/// header, the loop stops and every header is rewritten with abbreviated names in the same
		/// pattern.
		/// </summary>
		private void PrepareDayNames(Graphics g)
		{
			DateTimeFormatInfo formatInfo = DateTimeFormatInfo.CurrentInfo;
			bool fullNamesFit = true;
			string dayName;
			int width;
			foreach(DayHeader header in dayHeaders)
			{
				if(compressWeekEndsActive && header.GetDayOfWeek() == DayOfWeek.Saturday)
					dayName = string.Concat(formatInfo.GetDayName(header.GetDayOfWeek()), global::b.a("ᒘ"), formatInfo.GetDayName(DayOfWeek.Sunday));
				else
					dayName = formatInfo.GetDayName(header.GetDayOfWeek());
				SizeF size = g.MeasureString(dayName, ResolveDayFont(), 0);
				width = (int)size.Width;
				if(width >= header.Bounds.Width)
				{
					fullNamesFit = false;
					break;
				}
				header.SetText(dayName);
			}
			if(!fullNamesFit)
			{
				foreach(DayHeader shortHeader in dayHeaders)
				{
					if(compressWeekEndsActive && shortHeader.GetDayOfWeek() == DayOfWeek.Saturday)
						dayName = string.Concat(formatInfo.GetAbbreviatedDayName(shortHeader.GetDayOfWeek()), global::b.a("ᒘ"), formatInfo.GetAbbreviatedDayName(DayOfWeek.Sunday));
					else
						dayName = formatInfo.GetAbbreviatedDayName(shortHeader.GetDayOfWeek());
					shortHeader.SetText(dayName);
				}
			}
		}

		/// <summary>
		/// Rebuilds timeNavigatorFont from DayFont's family and the control's time navigator flags.
		/// If the family supports the combined style, Regular is used; otherwise the first
		/// supported of Bold, Italic, Strikeout and Underline is used. If none of those is
		/// supported, the font is a clone of DayFont. Non-hourly intervals use twice DayFont's size
		/// truncated to a whole number, so 8.25 becomes 16.
		/// </summary>
		private void PrepTimeNavigatorFont()
		{
			FontStyle style = FontStyle.Regular;
			string familyName = DayFont.FontFamily.Name;
			if(schedule.TimeNavigatorFormatStyle.FontUnderline == TriState.True)
				style |= FontStyle.Underline;
			if(schedule.TimeNavigatorFormatStyle.FontBold == TriState.True)
				style |= FontStyle.Bold;
			if(schedule.TimeNavigatorFormatStyle.FontItalic == TriState.True)
				style |= FontStyle.Italic;
			if(schedule.TimeNavigatorFormatStyle.FontStrikeout == TriState.True)
				style |= FontStyle.Strikeout;
			FontFamily family = new FontFamily(familyName);
			if(family.IsStyleAvailable(style))
				style = FontStyle.Regular;
			else if(family.IsStyleAvailable(FontStyle.Bold))
				style = FontStyle.Bold;
			else if(family.IsStyleAvailable(FontStyle.Italic))
				style = FontStyle.Italic;
			else if(family.IsStyleAvailable(FontStyle.Strikeout))
				style = FontStyle.Strikeout;
			else if(family.IsStyleAvailable(FontStyle.Underline))
				style = FontStyle.Underline;
			else
			{
				// The previous navigator font is disposed before replacement, since this runs on
				// every day-view page.
				if(timeNavigatorFont != null)
				{
					timeNavigatorFont.Dispose();
					timeNavigatorFont = null;
				}
				timeNavigatorFont = (Font)DayFont.Clone();
				return;
			}
			if(timeNavigatorFont != null)
			{
				timeNavigatorFont.Dispose();
				timeNavigatorFont = null;
			}
			if(interval != Interval.SixtyMinutes)
				timeNavigatorFont = new Font(familyName, (float)((int)DayFont.Size * 2), style);
			else
				timeNavigatorFont = new Font(familyName, DayFont.SizeInPoints, style);
		}

		/// <summary>
		/// Draws the time column from timeNavigatorTop until past bottomY, clipped to its own
		/// rectangle. Each hour gets a label right-aligned in a box two rows tall, or one row for
		/// hourly slots, with an am/pm marker beside it and a line at every slot boundary. It also
		/// sets slotMinutes, which the slot placement methods need.
		/// </summary>
		private void DrawTimeNavigator(Graphics g)
		{
			StringFormat sf = new StringFormat();
			sf.LineAlignment = StringAlignment.Center;
			sf.Alignment = StringAlignment.Center;
			sf.FormatFlags = StringFormatFlags.NoWrap | StringFormatFlags.MeasureTrailingSpaces | StringFormatFlags.FitBlackBox;
			currentTimeTop = timeNavigatorTop;
			int totalHours = this.StartTime.Hours;
			this.PrepTimeNavigatorFont();
			slotMinutes = 60/(int)interval;
			int ticks;
			// A start time with minutes moves the first hour label up by the slots before the
			// start. For 8:30 with 30-minute slots that is one row, and the marker is shown beside
			// the first full hour.
			if(StartTime.Minutes != 0)
			{
				ticks = StartTime.Minutes/(60/(int)interval);
				currentTimeTop -= ticks * rowHeight;
				totalHours ++;
			}
	
			Pen appPen = null;
			Brush b;
			ScheduleFormatStyle tnStyle = new ScheduleFormatStyle(PredefinedStyle.TimeNavigator);
			tnStyle = tnStyle.Intersect(schedule.TimeNavigatorFormatStyle);
			CultureInfo cultureInfo = CultureInfo.CurrentCulture;
			string am = cultureInfo.DateTimeFormat.AMDesignator;
			if(am == "")
				am = global::b.a("ᒙᒙ");
			// The line colour is the darkened navigator background when shading with a set back
			// colour, black otherwise.
			if(grayShading && !tnStyle.BackColor.IsEmpty)
				appPen = new Pen(ControlPaint.Dark(tnStyle.BackColor, 0));
			else
				appPen = new Pen(Color.Black);
			int amWidth = (int)g.MeasureString(am, DayFont, 0).Width + 2;
			int timeNavigatorWidth;
			if(interval == Interval.SixtyMinutes)
				timeNavigatorWidth = (int)g.MeasureString(global::b.a("ᒚᒛᒣ"), timeNavigatorFont, 0, sf).Width + amWidth;
			else
				timeNavigatorWidth = (int)g.MeasureString(global::b.a("ᒚᒛ"), timeNavigatorFont, 0, sf).Width + amWidth;

			Rectangle tnRect = new Rectangle(printBounds.Left, timeNavigatorTop-1, timeNavigatorWidth + 5, bottomY-timeNavigatorTop+1);
			int tnBoxHeight = rowHeight;
			if(interval != Interval.SixtyMinutes)
				tnBoxHeight *=2;
			Font tnRectFont = tnStyle.GetFont(DayFont);

			timeNavigatorLeft = printBounds.Left + timeNavigatorWidth + 10;

			Point p1, p2;
			int initialX = (int)g.MeasureString(global::b.a("ᒚᒛ"), timeNavigatorFont, tnRect.Width, sf).Width + printBounds.Left;
			string tnAM;
			string tnPM;
			string tnTimeFormat = global::b.a("ᒎᓑ");
			// With the 24-hour format both designators become the same fixed string; otherwise the
			// culture's designators are used, lower-cased.
			if(schedule.TimeFormat == TimeFormat.TwentyFourHours)
			{
				tnTimeFormat = global::b.a("ᒎᒱ");
				tnAM = global::b.a("ᒙᒙ");
				tnPM = global::b.a("ᒙᒙ");
			}
			else
			{
				tnAM = am;
				tnPM = cultureInfo.DateTimeFormat.PMDesignator;
			}
			if(tnAM == string.Empty)
				tnAM = global::b.a("ᒙᒙ");
			if(tnPM == string.Empty)
				tnPM = global::b.a("ᒙᒙ");
			tnAM = tnAM.ToLower(cultureInfo);
			tnPM = tnPM.ToLower(cultureInfo);
			DateTime dispDate = schedule.Dates[0].Date.Add(StartTime);
			if(grayShading)
			{
				b = tnStyle.GetBackgroundBrush(tnRect);
				if(b != null)
					g.FillRectangle(b, tnRect);
			}
			Region rgn = new Region(tnRect);
			Region rgnOld = g.Clip;
			g.Clip = rgn;

			if(grayShading)
				g.DrawRectangle(SystemPens.ControlDark, tnRect);
			else
				g.DrawRectangle(Pens.Black, tnRect);
			Brush s;
			Rectangle m, m1;
			string headerText;
			string timeString;
			int mintick;
			do
			{
				headerText = global::b.a("ᒙᒙ");
				// Markers appear at midnight, at noon, and beside the first full hour drawn.
				if(dispDate.TimeOfDay.Hours == 0)
					headerText = tnAM;
				else if(dispDate.TimeOfDay.Hours == 12)
					headerText = tnPM;
				else if(dispDate.TimeOfDay.Hours == totalHours)
				{
					if(dispDate.TimeOfDay.Hours < 12)
						headerText = tnAM;
					else
						headerText = tnPM;
				}
				timeString = dispDate.ToString(tnTimeFormat, cultureInfo);
				// Hourly labels get one of two fixed suffixes depending on whether this hour has a
				// marker.
				if(interval == Interval.SixtyMinutes)
				{
					if(headerText == global::b.a("ᒙᒙ"))
						timeString += global::b.a("ᒣ");
					else
						timeString += global::b.a("ᒉ");
				}
				s = schedule.GetForeBrush(tnStyle);
				sf.Alignment = StringAlignment.Far;

				m = new Rectangle(printBounds.Left, currentTimeTop, timeNavigatorWidth - amWidth + 1, tnBoxHeight);
				if(grayShading)
				{
					if(s != null)
						g.DrawString(timeString, timeNavigatorFont, s, m, sf);
				}
				else
					g.DrawString(timeString, timeNavigatorFont, appStringBrush, m, sf);
					
				p1 = new Point(printBounds.Left + 5, currentTimeTop);
				p2 = new Point(printBounds.Left + timeNavigatorWidth, currentTimeTop);
				g.DrawLine(appPen, p1, p2);
				m1 = new Rectangle(initialX + 1, currentTimeTop, printBounds.Left + timeNavigatorWidth - initialX, rowHeight);
				sf.Alignment = StringAlignment.Center;
				if(grayShading)
				{
					if(s != null)
						g.DrawString(headerText, tnRectFont, s, m1, sf);
				}
				else
					g.DrawString(headerText, tnRectFont, appStringBrush, m1, sf);

				mintick=0;
				// Draws the remaining slot lines of the hour. With ShowMinutesInTimeNavigator on
				// and 15-minute slots, rows 2 to 4 are labelled 15, 30 and 45; the first row has
				// no minute label.
				for(int j = 1; j < (int)interval; j++)
				{
					if(schedule.ShowMinutesInTimeNavigator)
					{
						if(mintick > 0)
						{
							m1 = new Rectangle(initialX + 1, currentTimeTop, timeNavigatorWidth-initialX + printBounds.Left + 1, rowHeight);
							if(s != null)
								g.DrawString(mintick.ToString(), tnRectFont, s, m1, sf);
						}
						mintick += slotMinutes;
					}
					currentTimeTop += rowHeight;
					p1 = new Point(initialX, currentTimeTop);
					p2 = new Point(printBounds.Left + timeNavigatorWidth, currentTimeTop);
					g.DrawLine(appPen, p1, p2);
				}
					
				if(schedule.ShowMinutesInTimeNavigator)
				{
					if(mintick > 0)
					{
						m1 = new Rectangle(initialX + 1, currentTimeTop, timeNavigatorWidth-initialX + printBounds.Left + 1, rowHeight);
						if(s != null)
							g.DrawString(mintick.ToString(), tnRectFont, s, m1, sf);
					}
					mintick += slotMinutes;
				}
					
				currentTimeTop += rowHeight;
				dispDate = dispDate.AddHours(1);
			}
			while(currentTimeTop <= tnRect.Bottom);
				
			// The previous clip is restored before the region and formats are disposed.
			g.Clip = rgnOld;
			rgn.Dispose();
			rgn = null;
			sf.Dispose();
			sf = null;
			tnStyle.DisposeResources();
			if(appPen != null)
			{
				appPen.Dispose();
				appPen = null;
			}
		}

		/// <summary>
		/// Returns the column for the date and owner; columns without an owner never match, and
		/// null is returned when none does.
		/// </summary>
		internal DayColumn GetColumnFromDate(DateTime atMin, ScheduleAppointmentOwner wOwner)
		{
			foreach(DayColumn day in dayColumns)
			{
				if(day.GetDate() == atMin.Date && day.GetOwner() != null && day.GetOwner().Equals(wOwner))
					return day;
			}
			return null;
		}

		/// <summary>
		/// Draws the 5-pixel busy strip left of an owner's day column, clipped to the timed area.
		/// Appointments are walked in list order. currentEnd tracks the end of the last bar drawn,
		/// and each appointment ending after it gets a bar from its start, or from currentEnd when
		/// it began earlier. Heights are minutes divided by slot minutes times rowHeight.
		/// </summary>
		private void DrawAppointmentBuffersOwner(Graphics g, DayColumn day)
		{
			ArrayList appsList;
			float startHeight;
			int intervalMinutes = 60 / (int)interval;

			Rectangle r = this.printBounds;
			r.Y = this.timeNavigatorTop + 1;
			r.Height = this.bottomY - r.Y;

			Region region = new Region(r);
			Region oldRegion = g.Clip;
			g.Clip = region;

			Brush colorCodeBrush = schedule.GetColorCodeBrush();

			if(day != null)
			{
				Brush b;
				Rectangle cRect = new Rectangle(day.CellBounds.Left - 5, day.CellBounds.Top, 5, day.CellBounds.Height);
				startHeight = day.CellBounds.Top;
				if(grayShading)
				{
					if(colorCodeBrush != null)
						g.FillRectangle(colorCodeBrush, cRect.Left, cRect.Top, cRect.Width, cRect.Height);
				}
				else
					g.FillRectangle(appBrush, cRect);

				DateTime currentTime = day.GetDate();
				DateTime currentEnd = currentTime.Add(StartTime);
				TimeSpan ts;
				foreach(ScheduleAppointment app in schedule.VisibleAppointments)
				{
					// The walk stops at the first appointment of another owner or one past this
					// day, so the lists are expected to be ordered by owner and date.
					if(day.GetOwner().IsValueEqual(app.Owner) == false)
						break;
					currentTime = app.StartTime;
					if(currentTime.Date > day.GetDate() || currentEnd.Date > day.GetDate())
						break;
					if(app.EndTime > currentEnd)
					{
						//verify that the appointment is not all above the considered cells.
						ts = app.Duration;
						float height = (float)((float)ts.TotalMinutes/(float)intervalMinutes);
						if(app.StartTime < currentEnd)
						{
							float h = height;
							ts = currentEnd.Subtract(app.StartTime);
							height= h- (float)((float)ts.TotalMinutes/(float)intervalMinutes);
						}
						float appBoxHeight = height*rowHeight;
						// A gap before the appointment moves the bar down. With 30-minute slots,
						// rowHeight 20 and StartTime 8:00, a 9:00 to 10:00 appointment starts 60 /
						// 30 * 20 = 40 pixels down and is 40 pixels tall.
						if(app.StartTime > currentEnd)
						{
							float fM = startHeight;
							currentTime = app.StartTime;
							ts = currentTime.Subtract(currentEnd);
							startHeight = fM+(float)((float)ts.TotalMinutes/(float)intervalMinutes)*this.rowHeight;
						}
						RectangleF appRect = new RectangleF(cRect.Left, startHeight, cRect.Width, appBoxHeight);
						//avoid overlap
						if(appRect.Bottom > this.printBounds.Bottom)
							appRect.Height = this.printBounds.Bottom - appRect.Top;
						if(grayShading)
						{
							b = schedule.GetBrush(app);
							if(b != null)
								g.FillRectangle(b, appRect);
						}
						else
							g.FillRectangle(appBrush, appRect);

						// The next bar starts below this appointment's end, measured from
						// StartTime: for a 10:00 end that is 120 / 30 * 20 = 80 pixels below
						// timeNavigatorTop.
						currentTime = app.EndTime;
						ts = currentTime.TimeOfDay;
						ts = ts.Subtract(this.StartTime);
						startHeight = (float)((float)ts.TotalMinutes/(float)intervalMinutes)*this.rowHeight + this.timeNavigatorTop;
						currentEnd = app.EndTime;
					}
				}

				// Entries stored on the control for this date are walked the same way; a missing
				// entry becomes an empty list.
				DayAppointments sdp = schedule.AppointmentEntries[day.GetDate()];
				if(sdp != null)
					appsList = sdp._Apps;
				else
					appsList = new ArrayList();

				foreach(ScheduleAppointment app in appsList)
				{
					if(day.GetOwner().IsValueEqual(app.Owner) == false)
						break;
					currentTime = app.StartTime;
					if(currentTime.Date > day.GetDate() || currentEnd.Date > day.GetDate())
						break;
					if(app.EndTime > currentEnd)
					{
						//verify that the appointment is not all above the considered cells.
						ts = app.Duration;
						float height = (float)((float)ts.TotalMinutes/(float)intervalMinutes);
						if(app.StartTime < currentEnd)
						{
							float h = height;
							ts = currentEnd.Subtract(app.StartTime);
							height= h- (float)((float)ts.TotalMinutes/(float)intervalMinutes);
						}
						float appBoxHeight = height*rowHeight;
						if(app.StartTime > currentEnd)
						{
							float fM = startHeight;
							currentTime = app.StartTime;
							ts = currentTime.Subtract(currentEnd);
							startHeight = fM+(float)((float)ts.TotalMinutes/(float)intervalMinutes)*this.rowHeight;
						}
						RectangleF appRect = new RectangleF(cRect.Left, startHeight, cRect.Width, appBoxHeight);
						if(grayShading)
						{
							b = schedule.GetBrush(app);
							if(b != null)
								g.FillRectangle(b, appRect);
						}
						else
							g.FillRectangle(appBrush, appRect);
					
						currentTime = app.EndTime;
						ts = currentTime.TimeOfDay;
						ts = ts.Subtract(this.StartTime);
						startHeight = (float)((float)ts.TotalMinutes/(float)intervalMinutes)*this.rowHeight + this.timeNavigatorTop;
						currentEnd = app.EndTime;
					}
				}
			}

			//Drawing the Day divider for the next day.
			ScheduleFormatStyle tnStyle;
			Color lineColor;
			if(grayShading)
			{
				tnStyle = new ScheduleFormatStyle(PredefinedStyle.TimeNavigator);
				tnStyle = tnStyle.Intersect(schedule.TimeNavigatorFormatStyle);
				lineColor = tnStyle.BackColor;
				lineColor = ControlPaint.Dark(lineColor, 0);
				// The divider at timeNavigatorLeft - 5 uses the darkened navigator background when
				// shading, black otherwise.
				g.DrawLine(schedule.GetPen(lineColor), timeNavigatorLeft - 5, this.timeNavigatorTop - 1, this.timeNavigatorLeft - 5, this.bottomY);
			}
			else
				g.DrawLine(Pens.Black, timeNavigatorLeft - 5, this.timeNavigatorTop - 1, this.timeNavigatorLeft - 5, this.bottomY);
			region.Dispose();
			region = null;
			g.Clip = oldRegion;
		}

		/// <summary>
		/// Busy strip for the non-owner case; with owner headers shown it delegates to
		/// DrawAppointmentBuffersOwner. It walks VisibleAppointments and then VisibleOccurrences
		/// with the same rules, and currentEnd carries from the first walk into the second.
		/// </summary>
		private void DrawAppointmentBuffers(Graphics g, DayColumn day)
		{
			if(schedule.GroupsByOwner() && schedule.ShowOwnersHeader)
			{
				DrawAppointmentBuffersOwner(g, day);
				return;
			}
			float startHeight;
			int intervalMinutes = 60 / (int)interval;

			Rectangle r = this.printBounds;
			r.Y = this.timeNavigatorTop + 1;
			r.Height = this.bottomY - r.Y;

			Region region = new Region(r);
			Region oldRegion = g.Clip;
			g.Clip = region;

			Brush colorCodeBrush = schedule.GetColorCodeBrush();
			Brush b;
			Rectangle cRect = new Rectangle(day.CellBounds.Left - 5, day.CellBounds.Top, 5, day.CellBounds.Height);
			startHeight = day.CellBounds.Top;
			if(grayShading)
			{
				if(colorCodeBrush != null)
					g.FillRectangle(colorCodeBrush, cRect.Left, cRect.Top, cRect.Width, cRect.Height);
			}
			else
				g.FillRectangle(appBrush, cRect);

			DateTime currentTime = day.GetDate();
			DateTime currentEnd = currentTime.Add(StartTime);
			TimeSpan ts;
			foreach(ScheduleAppointment app in schedule.VisibleAppointments)
			{
				currentTime = app.StartTime;
				// The walk stops at the first appointment starting after this day, or once a drawn
				// bar has run past it.
				if(currentTime.Date > day.GetDate() || currentEnd.Date > day.GetDate())
					break;
				if(app.EndTime > currentEnd)
				{
					//verify that the appointment is not all above the considered cells.
					ts = app.Duration;
					float height = (float)((float)ts.TotalMinutes/(float)intervalMinutes);
					if(app.StartTime < currentEnd)
					{
						float h = height;
						ts = currentEnd.Subtract(app.StartTime);
						height= h- (float)((float)ts.TotalMinutes/(float)intervalMinutes);
					}
					float appBoxHeight = height*rowHeight;
					if(app.StartTime > currentEnd)
					{
						float fM = startHeight;
						currentTime = app.StartTime;
						ts = currentTime.Subtract(currentEnd);
						startHeight = fM+(float)((float)ts.TotalMinutes/(float)intervalMinutes)*this.rowHeight;
					}
					RectangleF appRect = new RectangleF(cRect.Left, startHeight, cRect.Width, appBoxHeight);
					//avoid overlap
					if(appRect.Bottom > this.printBounds.Bottom)
						appRect.Height = this.printBounds.Bottom - appRect.Top;
					if(grayShading)
					{
						b = schedule.GetBrush(app);
						if(b != null)
							g.FillRectangle(b, appRect);
					}
					else
						g.FillRectangle(appBrush, appRect);

					currentTime = app.EndTime;
					ts = currentTime.TimeOfDay;
					ts = ts.Subtract(this.StartTime);
					startHeight = (float)((float)ts.TotalMinutes/(float)intervalMinutes)*this.rowHeight + this.timeNavigatorTop;
					currentEnd = app.EndTime;
				}
			}

			foreach(ScheduleAppointment app in schedule.VisibleOccurrences)
			{
				currentTime = app.StartTime;
				if(currentTime.Date > day.GetDate() || currentEnd.Date > day.GetDate())
					break;
				if(app.EndTime > currentEnd)
				{
					//verify that the appointment is not all above the considered cells.
					ts = app.Duration;
					float height = (float)((float)ts.TotalMinutes/(float)intervalMinutes);
					if(app.StartTime < currentEnd)
					{
						float h = height;
						ts = currentEnd.Subtract(app.StartTime);
						height= h- (float)((float)ts.TotalMinutes/(float)intervalMinutes);
					}
					float appBoxHeight = height*rowHeight;
					if(app.StartTime > currentEnd)
					{
						float fM = startHeight;
						currentTime = app.StartTime;
						ts = currentTime.Subtract(currentEnd);
						startHeight = fM+(float)((float)ts.TotalMinutes/(float)intervalMinutes)*this.rowHeight;
					}
					RectangleF appRect = new RectangleF(cRect.Left, startHeight, cRect.Width, appBoxHeight);
					if(grayShading)
					{
						b = schedule.GetBrush(app);
						if(b != null)
							g.FillRectangle(b, appRect);
					}
					else
						g.FillRectangle(appBrush, appRect);
				
					currentTime = app.EndTime;
					ts = currentTime.TimeOfDay;
					ts = ts.Subtract(this.StartTime);
					startHeight = (float)((float)ts.TotalMinutes/(float)intervalMinutes)*this.rowHeight + this.timeNavigatorTop;
					currentEnd = app.EndTime;
				}
			}

			//Drawing the Day divider for the next day.
			ScheduleFormatStyle tnStyle;
			Color lineColor;
			if(grayShading)
			{
				tnStyle = new ScheduleFormatStyle(PredefinedStyle.TimeNavigator);
				tnStyle = tnStyle.Intersect(schedule.TimeNavigatorFormatStyle);
				lineColor = tnStyle.BackColor;
				lineColor = ControlPaint.Dark(lineColor, 0);
				g.DrawLine(schedule.GetPen(lineColor), timeNavigatorLeft - 5, this.timeNavigatorTop - 1, this.timeNavigatorLeft - 5, this.bottomY);
			}
			else
				g.DrawLine(Pens.Black, timeNavigatorLeft - 5, this.timeNavigatorTop - 1, this.timeNavigatorLeft - 5, this.bottomY);
			region.Dispose();
			region = null;
			g.Clip = oldRegion;
		}

		/// <summary>
		/// Returns the first y at or below the given one not covered by an all-day box at x,
		/// stepping down one rowHeight per hit.
		/// </summary>
		private int FindFreeAllDayTop(int x, int y)
		{
			foreach(AppointmentRenderer box in allDayAppointments)
			{
				if(box.Bounds.Contains(x, y))
				{
					y += rowHeight;
					return this.FindFreeAllDayTop(x, y);
				}
			}
			return y;
		}

		/// <summary>
		/// Places an all-day box in the first day column, from start on, that the appointment
		/// covers for its owner. Columns advance by weekDayWidth + 5 whether the owner matches or
		/// not. The box is one column wide, and a new box is created and laid out for the following
		/// day while the appointment and the printed range continue, giving one box per day. In
		/// PagePerDay mode with a limitDay, only that column is considered.
		/// </summary>
		private void LayoutAllDayAppointment(AppointmentRenderer box, DateTime start, DayColumn limitDay)
		{
			int columnWidth = weekDayWidth;
			int width = 0;
			int left = timeNavigatorLeft + 5;
			ScheduleAppointment app = box.Appointment;
			DateTime end = app.EndTime;
			bool startsHere = false;
			bool endsHere = false;
			DateTime date;
			AppointmentRenderer nextBox;
			foreach(DayColumn day in schedule.Days)
			{
				if(this.DayViewPrintMode != DayViewPrintMode.PagePerDay || limitDay == null || day == limitDay)
				{
					if(day.GetOwner().IsValueEqual(app.Owner))
					{
						date = day.GetDate();
						if(date == app.StartTime.Date)
							startsHere = true;
						else
							startsHere = false;
						// endsHere is set when the appointment ends on this date or by the end of
						// the next midnight, which decides the right border and end clock.
						if(date <= end && date.AddDays(1) >= end)
							endsHere = true;
						else
							endsHere = false;
						if(start <= date && end > date)
						{
							width += columnWidth;
							// A non-positive column width skips the day without placing the box.
							if(width <= 0)
								continue;
							this.SetAllDayBounds(box, width, startsHere, endsHere, left);
							nextBox = this.CreateAllDayBox(app);
							if(nextBox != null)
							{
								if(day.GetDate() < schedule.Dates[schedule.Dates.Count - 1].Date && day.GetDate() < app.EndTime.Date)
									this.LayoutAllDayAppointment(nextBox, day.GetDate().AddDays(1), limitDay);
							}
							return;
						}
						left += columnWidth + 5;
					}
					else
						left += columnWidth + 5;
				}
			}
		}

		#region Clocks
		/// <summary>
		/// Draws a segment along a ray from the clock centre, from innerRadius to outerRadius.
		/// Because the y axis points down, 0 degrees points to 3 o'clock and angles grow clockwise.
		/// </summary>
		private void DrawClockLine(Graphics g, Pen pen, PointF center, int angle, float innerRadius, float outerRadius)
		{
			float x = center.X + outerRadius * (float)Math.Cos(angle * Math.PI / 180);
			float y = center.Y + outerRadius * (float)Math.Sin(angle * Math.PI / 180);
			PointF start = new PointF(x, y);
			x = center.X + innerRadius * (float)Math.Cos(angle * Math.PI / 180);
			y = center.Y + innerRadius * (float)Math.Sin(angle * Math.PI / 180);
			PointF end = new PointF(x, y);
			g.DrawLine(pen, start, end);
		}

		/// <summary>
		/// Creates the outline pen once, from the control's outline colour when shading or black
		/// otherwise, and reuses it afterwards.
		/// </summary>
		internal Pen GetAppointmentOutlinePen()
		{
			if(appointmentOutLinePen == null)
			{
				if(grayShading)
					appointmentOutLinePen = new Pen(schedule.AppointmentOutLineColor);
				else
					appointmentOutLinePen = new Pen(Color.Black);
			}
			return appointmentOutLinePen;
		}

		/// <summary>
		/// Draws a 14-pixel clock for the start time at the left of bounds or the end time at the
		/// right. Times at or after noon get a filled face with white hands. Hours fold into 12 and
		/// both hands are rotated back a quarter turn, so angle 0 lines up with 3 o'clock. At 9:40
		/// the hour value is 6, 180 degrees, and the minute value 25 is 150 degrees.
		/// </summary>
		private void DrawClock(Graphics g, bool endClock, ScheduleAppointment app, Rectangle bounds)
		{
			float left = bounds.Left + 1;
			Pen pen = GetAppointmentOutlinePen();
			Brush fillBrush = null;
			float size = 14f;
			float top = bounds.Top + (bounds.Height - size) / 2f;
			float hours, hourAngle;
			int minutes, minuteAngle;
			bool afternoon = false;
			if(endClock)
			{
				left = bounds.Right - size - 2f;
				// The end clock uses fractional hours, so its hour hand sits between marks; the
				// start clock uses the whole hour.
				hours = (float)app.EndTime.TimeOfDay.TotalHours;
				minutes = app.EndTime.TimeOfDay.Minutes;
				if(app.EndTime.TimeOfDay.TotalHours >= 12)
				{
					pen = Pens.White;
					fillBrush = new SolidBrush(appointmentOutLinePen.Color);
					afternoon = true;
				}
			}
			else
			{
				hours = app.StartTime.TimeOfDay.Hours;
				minutes = app.StartTime.TimeOfDay.Minutes;
				if(app.StartTime.TimeOfDay.TotalHours >= 12)
				{
					pen = Pens.White;
					fillBrush = new SolidBrush(appointmentOutLinePen.Color);
					afternoon = true;
				}
			}
			if(hours > 12f)
				hours -= 12f;
			hours -= 3f;
			minutes -= 15;
			RectangleF clockRect = new RectangleF(left, top, size, size);
			float radius = clockRect.Width / 2f;
			PointF center = new PointF(clockRect.Left + clockRect.Width / 2f, clockRect.Top + clockRect.Height / 2f);
			// The standard face, or any black-and-white print, is drawn as a circle with 30-degree
			// tick marks; other styles use the control's clock bitmap with magenta made
			// transparent, drawn only when it fits inside bounds.
			if(schedule.ClockStyle == ClockStyle.Standard || !grayShading)
			{
				g.DrawEllipse(appointmentOutLinePen, clockRect);
				if(fillBrush != null)
					g.FillEllipse(fillBrush, clockRect);
				for(int angle = 0; angle <= 360; angle += 30)
					this.DrawClockLine(g, pen, center, angle, radius - 1f, radius);
			}
			else
			{
				pen = Pens.Black;
				Bitmap clockImage = null;
				if(afternoon)
					clockImage = ScheduleResources.Bitmap(typeof(Schedule), global::b.a("ᓌᓕᓘᓌᓔᓗᓒᓐᓑᓝᒗᓋᓖᓙ"));
				else
					clockImage = ScheduleResources.Bitmap(typeof(Schedule), global::b.a("ᓌᓕᓘᓌᓔᓍᓊᓢᒗᓋᓖᓙ"));
				clockImage.MakeTransparent(Color.Magenta);
				if(bounds.Right > clockRect.Right && bounds.Left <= clockRect.Left)
					g.DrawImageUnscaled(clockImage, (int)clockRect.X, (int)clockRect.Y);
			}
			// Negative angles after the quarter-turn shift wrap by adding 360: 2:05 gives hour
			// value -1, 330 degrees, and minute value -10, 300 degrees.
			if(hours < 0f)
				hourAngle = 360f + hours * 30f;
			else
				hourAngle = hours * 30f;
			if(minutes < 0)
				minuteAngle = 360 + minutes * 6;
			else
				minuteAngle = minutes * 6;
			this.DrawClockLine(g, pen, center, (int)hourAngle, 0f, radius / 2f - 1f);
			this.DrawClockLine(g, pen, center, minuteAngle, 0f, radius - 2f);
			// The fill brush exists only for afternoon times and is disposed here.
			if(afternoon)
			{
				fillBrush.Dispose();
				fillBrush = null;
			}
		}
		#endregion

		/// <summary>
		/// Draws a week, month or all-day appointment box. The style is the control's appointment
		/// style overlaid with the appointment's own, then with each enabled condition that
		/// matches, in order, so later conditions win. Image indexes of -1 in a condition keep the
		/// earlier index. Clocks, a start time or icons take space from the left of the text area
		/// before the text is drawn.
		/// </summary>
		private void DrawAppointmentBox(Graphics g, AppointmentRenderer box, Rectangle bounds)
		{
			Rectangle textRect = bounds;
			// All-day boxes first get their continuation borders, and the text area shrinks inside
			// them.
			if(box.AllDay)
				textRect = this.DrawContinuationBorders(g, box.HasLeftBound, box.HasRightBound, bounds);
			Region clipRegion = null;
			ScheduleFormatStyle baseStyle = null;
			ScheduleFormatStyle appStyle = null;
			StringFormat format = new StringFormat();
			format.Alignment = StringAlignment.Near;
			format.LineAlignment = StringAlignment.Center;
			format.FormatFlags = StringFormatFlags.NoWrap;
			format.Trimming = StringTrimming.EllipsisCharacter;
			baseStyle = new ScheduleFormatStyle(schedule.AppointmentsFormatStyle);
			appStyle = baseStyle.Intersect(box.Appointment.FormatStyle);
			int imageIndex1 = box.Appointment.ImageIndex1;
			int imageIndex2 = box.Appointment.ImageIndex2;
			int imageIndex3 = box.Appointment.ImageIndex3;
			int imageIndex4 = box.Appointment.ImageIndex4;
			Brush backBrush;
			foreach(ScheduleFormatCondition condition in schedule.FormatConditions)
			{
				if(condition.Enabled && condition.Evaluate(box.Appointment))
				{
					appStyle = appStyle.Intersect(condition.FormatStyle);
					if(condition.ImageIndex1 != -1)
						imageIndex1 = condition.ImageIndex1;
					if(condition.ImageIndex2 != -1)
						imageIndex2 = condition.ImageIndex2;
					if(condition.ImageIndex3 != -1)
						imageIndex3 = condition.ImageIndex3;
					if(condition.ImageIndex4 != -1)
						imageIndex4 = condition.ImageIndex4;
				}
			}
			if(grayShading)
			{
				backBrush = box.GetBackgroundBrush(appStyle, textRect);
				if(backBrush != null)
					g.FillRectangle(backBrush, textRect);
			}
			else
				g.FillRectangle(appBrush, textRect);

			Rectangle clockRect;
			if(box.AllDay)
			{
				if(schedule.ClockStyle != ClockStyle.None)
				{
					// All-day boxes show a start clock only where the appointment begins in this
					// box and an end clock only where it ends, each taking 15 pixels from the
					// text.
					if(box.HasLeftBound)
					{
						this.DrawClock(g, false, box.Appointment, bounds);
						textRect.X += 15;
						textRect.Width -= 15;
					}
					if(box.HasRightBound)
					{
						this.DrawClock(g, true, box.Appointment, bounds);
						textRect.Width -= 15;
					}
				}
			}
			else if(box.ShowClock)
			{
				if(schedule.ClockStyle != ClockStyle.None)
				{
					clockRect = this.DrawClocks(g, box.Appointment, bounds);
					textRect.X = clockRect.Right + 2;
					textRect.Width -= clockRect.Width + 5;
					format.Alignment = StringAlignment.Near;
				}
			}
			else
			{
				// Boxes without clocks draw their start time and continue with the text area
				// DrawStartTime returns.
				textRect = box.DrawStartTime(g, textRect, appStyle);
				format.Alignment = StringAlignment.Near;
			}
			Region oldClip = g.Clip;
			int imagesLeft;
			// Icons are drawn clipped to the text area, and the text then starts at the renderer's
			// textLeft.
			if(box.HasIcons(imageIndex1, imageIndex2, imageIndex3, imageIndex4))
			{
				imagesLeft = textRect.Left;
				clipRegion = new Region(textRect);
				g.Clip = clipRegion;
				box.DrawIcons(g, textRect.Width, textRect.Left, textRect.Top, textRect.Height, box.Appointment, imageIndex1, imageIndex2, imageIndex3, imageIndex4, false);
				textRect.X = box.textLeft;
				textRect.Width -= textRect.X - imagesLeft;
				format.Alignment = StringAlignment.Near;
			}
			string text = "";
			// The appointment's own prefix wins over the control's AppointmentsPrefix; either is
			// joined to the text with a fixed separator.
			if(box.Appointment.Prefix != "")
				text = string.Concat(box.Appointment.Prefix, global::b.a("ᒉ"), box.Appointment.Text);
			else if(schedule.AppointmentsPrefix != "")
				text = string.Concat(schedule.AppointmentsPrefix, global::b.a("ᒉ"), box.Appointment.Text);
			else
				text = box.Appointment.Text;
			Brush textBrush;
			if(text.Length > 0)
			{
				// Appointments of a day or more use the control's AllDayEventsAlignment.
				if(box.Appointment.Duration.TotalDays >= 1)
					format.Alignment = schedule.AllDayEventsAlignment;
				if(grayShading)
				{
					textBrush = box.GetForeBrush(appStyle);
					if(textBrush != null)
						g.DrawString(text, appStyle.GetFont(ResolveDayFont()), textBrush, textRect, format);
				}
				else
					g.DrawString(text, appStyle.GetFont(ResolveDayFont()), appStringBrush, textRect, format);
			}
			if(appStyle != null)
				appStyle.DisposeResources();
			if(baseStyle != null)
				baseStyle.DisposeResources();
			format.Dispose();
			format = null;
			// The original clip is restored only when icons set a clip.
			if(clipRegion != null)
			{
				clipRegion.Dispose();
				clipRegion = null;
				g.Clip = oldClip;
			}
		}

		/// <summary>
		/// Draws start and end clocks in a 33-pixel strip when bounds are at least 86 pixels wide,
		/// only the start clock in 18 pixels when at least 68, and nothing otherwise. For an
		/// 80-pixel box, 80 - 36 = 44 fails and 80 - 18 = 62 passes, so one clock is drawn. The
		/// rectangle used is returned, Empty when none was drawn.
		/// </summary>
		internal Rectangle DrawClocks(Graphics g, ScheduleAppointment app, Rectangle bounds)
		{
			Rectangle clockRect = Rectangle.Empty;
			if(bounds.Width - 36 >= 50)
			{
				clockRect = new Rectangle(bounds.Left + 3, bounds.Top, 33, bounds.Height);
				this.DrawClock(g, false, app, clockRect);
				this.DrawClock(g, true, app, clockRect);
			}
			else if(bounds.Width - 18 >= 50)
			{
				clockRect = new Rectangle(bounds.Left + 3, bounds.Top, 18, bounds.Height);
				this.DrawClock(g, false, app, clockRect);
			}
			return clockRect;
		}

		/// <summary>
		/// Tests whether every slot the appointment needs on date is empty in one layout column.
		/// The count is the duration in slots, plus one when the start or duration is not on a slot
		/// boundary, at least one, and clamped to the array end. With 30-minute slots, 9:15 to
		/// 10:00 gives 45 / 30 = 1, plus 1, checking slots 18 and 19.
		/// </summary>
		internal bool IsSlotFree(ScheduleAppointment[] slots, ScheduleAppointment app, DateTime date)
		{
			int duration = (int)app.GetDurationOnDay(date).TotalMinutes;
			int startMinutes = (int)app.GetStartTimeOfDay(date).TotalMinutes;
			int slotCount = duration / slotMinutes;
			if(duration % slotMinutes != 0 || startMinutes % slotMinutes != 0)
				slotCount++;
			else if(slotCount == 0)
				slotCount++;
			int firstSlot = startMinutes / slotMinutes;
			if(slotCount + firstSlot > slots.Length)
				slotCount = slots.Length - firstSlot;
			for(int i = firstSlot; i < firstSlot + slotCount; i++)
			{
				if(slots[i] != null)
					return false;
			}
			return true;
		}

		/// <summary>
		/// Records a day-view renderer for the slots chosen by PlaceAppointment; DayStart and
		/// DayEnd are the slot edges. First slot 18 and two 30-minute slots give 9:00 to 10:00. A
		/// null day adds nothing.
		/// </summary>
		internal void AddAppointmentBox(ScheduleAppointment app, DateTime date, int firstSlot, int slotCount, DayColumn day)
		{
			if(day != null)
			{
				AppointmentRenderer box = new AppointmentRenderer(app, rowHeight, (int)interval, false, ScheduleView.DayView, date, schedule);
				box.TextFont = DayFont;
				box.DayStart = new TimeSpan(0, firstSlot * slotMinutes, 0);
				box.DayEnd = new TimeSpan(0, (firstSlot + slotCount) * slotMinutes, 0);
				if(schedule.GroupsByOwner())
					box.Owner = day.GetOwner();
				else
					box.Owner = null;
				displayedAppointments.Add(box);
			}
		}

		/// <summary>
		/// Puts app into the first layout column, from slots onward, whose slots are free. When the
		/// last column is taken a new column is appended. slots must already be in slotColumns,
		/// because its index becomes the appointment's layoutColumn.
		/// </summary>
		private void PlaceAppointment(ScheduleAppointment[] slots, ScheduleAppointment app, DateTime date, DayColumn day)
		{
			int duration = (int)app.GetDurationOnDay(date).TotalMinutes;
			int startMinutes = (int)app.GetStartTimeOfDay(date).TotalMinutes;
			int firstSlot = startMinutes / slotMinutes;
			int startOffset = (int)StartTime.TotalMinutes / slotMinutes * rowHeight;
			// The count spans from the start of the first slot, so 9:15 for 45 minutes in
			// 30-minute slots covers (15 + 45) / 30 = 2 slots.
			int slotCount = (startMinutes % slotMinutes + duration) / slotMinutes;
			if((startMinutes % slotMinutes + duration) % slotMinutes != 0)
				slotCount++;
			if(slotCount == 0)
				slotCount++;
			int top = timeNavigatorTop;
			if(this.IsSlotFree(slots, app, date))
			{
				for(int i = firstSlot; i < firstSlot + slotCount; i++)
					slots[i] = app;
				app.layoutColumn = slotColumns.IndexOf(slots);
				// The row is measured from StartTime: with rowHeight 20 and StartTime 8:00 (16
				// slots, 320 pixels), slot 18 lands 40 pixels below timeNavigatorTop.
				app.layoutRow = firstSlot * rowHeight - startOffset + top;
				app.layoutRowCount = slotCount * rowHeight;
				this.AddAppointmentBox(app, date, firstSlot, slotCount, day);
				return;
			}
			int index = slotColumns.IndexOf(slots);
			if(index == slotColumns.Count - 1)
			{
				ScheduleAppointment[] nextSlots = new ScheduleAppointment[slots.Length];
				slotColumns.Add(nextSlots);
				this.PlaceAppointment(nextSlots, app, date, day);
				return;
			}
			this.PlaceAppointment((ScheduleAppointment[])slotColumns[index + 1], app, date, day);
		}

		/// <summary>
		/// Stops each renderer's tooltip before the list is emptied.
		/// </summary>
		private void ClearDisplayedAppointments()
		{
			if(displayedAppointments != null)
			{
				foreach(AppointmentRenderer box in displayedAppointments)
					box.StopToolTip();
				displayedAppointments.Clear();
			}
		}

		/// <summary>
		/// Draws the top and bottom lines of an all-day box, plus a left or right line only where
		/// the appointment starts or ends inside it. Returns the bounds shrunk past whichever lines
		/// were drawn.
		/// </summary>
		private Rectangle DrawContinuationBorders(Graphics g, bool leftBorder, bool rightBorder, Rectangle bounds)
		{
			Pen pen = GetAppointmentOutlinePen();
			g.DrawLine(pen, bounds.Left, bounds.Top, bounds.Right, bounds.Top);
			g.DrawLine(pen, bounds.Left, bounds.Bottom - 1, bounds.Right, bounds.Bottom - 1);
			if(leftBorder)
			{
				g.DrawLine(pen, bounds.Left, bounds.Top, bounds.Left, bounds.Bottom);
				bounds.X += 1;
				bounds.Width -= 1;
			}
			if(rightBorder)
			{
				g.DrawLine(pen, bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom);
				bounds.Width -= 1;
			}
			bounds.Y += 1;
			bounds.Height -= 2;
			return bounds;
		}

		/// <summary>
		/// Decides whether a timed box shows its time hint: Never and Always are applied directly,
		/// and otherwise the hint shows when the box starts at a different time than the
		/// appointment or ends after the printed EndTime.
		/// </summary>
		private bool ShouldDrawTimeHint(AppointmentRenderer box)
		{
			if(schedule.ShowTimeHintOnAppointments == TimeHintOnAppointments.Never)
				return false;
			if(schedule.ShowTimeHintOnAppointments == TimeHintOnAppointments.Always)
				return true;
			if(box.DayStart != box.Appointment.StartTime.TimeOfDay)
				return true;
			if(box.DayEnd > EndTime)
				return true;
			return false;
		}

		/// <summary>
		/// Draws a day-view appointment box inset 5 pixels from its left edge with the outline pen.
		/// The style is merged as in the other overload, and conditions can also replace the border
		/// colour. Icons and text are clipped to clipBounds intersected with the inner area.
		/// </summary>
		private void DrawAppointmentBox(Graphics g, AppointmentRenderer box, Rectangle bounds, Rectangle clipBounds)
		{
			Rectangle innerRect;
			Region clipRegion = null;
			Region oldClip = g.Clip;
			Rectangle boxRect = new Rectangle(bounds.Left + 5, bounds.Top, bounds.Width - 5, bounds.Height);
			g.DrawRectangle(GetAppointmentOutlinePen(), boxRect.Left, boxRect.Top, boxRect.Width - 1, boxRect.Height - 1);
			innerRect = boxRect;
			innerRect.Inflate(-1, -1);
			ScheduleFormatStyle baseStyle = null;
			ScheduleFormatStyle appStyle = null;
			baseStyle = new ScheduleFormatStyle(schedule.AppointmentsFormatStyle);
			appStyle = baseStyle.Intersect(box.Appointment.FormatStyle);
			int imageIndex1 = box.Appointment.ImageIndex1;
			int imageIndex2 = box.Appointment.ImageIndex2;
			int imageIndex3 = box.Appointment.ImageIndex3;
			int imageIndex4 = box.Appointment.ImageIndex4;
			Brush backBrush;
			Color borderColor = box.Appointment.BorderColor;
			foreach(ScheduleFormatCondition condition in schedule.FormatConditions)
			{
				if(condition.Enabled && condition.Evaluate(box.Appointment))
				{
					appStyle = appStyle.Intersect(condition.FormatStyle);
					if(condition.ImageIndex1 != -1)
						imageIndex1 = condition.ImageIndex1;
					if(condition.ImageIndex2 != -1)
						imageIndex2 = condition.ImageIndex2;
					if(condition.ImageIndex3 != -1)
						imageIndex3 = condition.ImageIndex3;
					if(condition.ImageIndex4 != -1)
						imageIndex4 = condition.ImageIndex4;
					if(!condition.BorderColor.IsEmpty)
						borderColor = condition.BorderColor;
				}
			}
			box.DrawBorder(g, box.Bounds, borderColor, grayShading, GetAppointmentOutlinePen());
			if(grayShading)
			{
				backBrush = box.GetBackgroundBrush(appStyle, innerRect);
				if(backBrush != null)
					g.FillRectangle(backBrush, innerRect);
			}
			else
				g.FillRectangle(appBrush, innerRect);
			clipBounds.Intersect(innerRect);
			clipRegion = new Region(clipBounds);
			g.Clip = clipRegion;
			if(box.HasIcons(imageIndex1, imageIndex2, imageIndex3, imageIndex4))
			{
				box.DrawIcons(g, innerRect.Width, innerRect.Left, innerRect.Top, innerRect.Height, box.Appointment, imageIndex1, imageIndex2, imageIndex3, imageIndex4, false);
				appointmentTextLeft = box.textLeft;
			}
			else
				appointmentTextLeft = innerRect.Left;
			Rectangle textRect = new Rectangle(appointmentTextLeft, innerRect.Top, innerRect.Right - appointmentTextLeft, bounds.Height);
			int hiddenHeight;
			// When the box starts above the timed area, the text moves down to the visible part
			// and DayStart becomes StartTime, which also makes ShouldDrawTimeHint compare against
			// the printed start.
			if(innerRect.Top < timeNavigatorTop)
			{
				hiddenHeight = timeNavigatorTop - innerRect.Top;
				textRect.Y += hiddenHeight;
				textRect.Height -= hiddenHeight;
				box.DayStart = StartTime;
			}
			string text = "";
			if(box.Appointment.Prefix != "")
				text = string.Concat(box.Appointment.Prefix, global::b.a("ᒉ"), box.Appointment.Text);
			else if(schedule.AppointmentsPrefix != "")
				text = string.Concat(schedule.AppointmentsPrefix, global::b.a("ᒉ"), box.Appointment.Text);
			else
				text = box.Appointment.Text;
			if(grayShading)
				box.DrawText(g, text, textRect, this.ResolveHeaderFont(appStyle), box.GetForeBrush(appStyle), this.ShouldDrawTimeHint(box));
			else
				box.DrawText(g, text, textRect, this.ResolveHeaderFont(appStyle), appStringBrush, this.ShouldDrawTimeHint(box));
			if(appStyle != null)
				appStyle.DisposeResources();
			if(baseStyle != null)
				baseStyle.DisposeResources();
			if(clipRegion != null)
			{
				clipRegion.Dispose();
				clipRegion = null;
				g.Clip = oldClip;
			}
		}

		/// <summary>
		/// Draws the laid-out appointments. Day and work-week views draw the all-day boxes first,
		/// then the timed boxes clipped to the timed area. Week and month views draw
		/// displayedAppointments, filtering and shifting them for two-page spreads.
		/// </summary>
		private void DrawAppointments(Graphics g, int firstPage, int lastPage, int maxWidth)
		{
			Rectangle boxRect;
			if(schedule.View == ScheduleView.DayView || schedule.View == ScheduleView.WorkWeek)
			{
				foreach(AppointmentRenderer allDayBox in allDayAppointments)
				{
					boxRect = allDayBox.Bounds;
					// All-day boxes wider than maxWidth are cut to maxWidth - 10; a maxWidth of 0
					// disables the cut.
					if(maxWidth > 0 && boxRect.Width > maxWidth)
						boxRect.Width = maxWidth - 10;
					this.DrawAppointmentBox(g, allDayBox, boxRect);
				}
				Region oldClip = g.Clip;
				Rectangle clipRect = printBounds;
				clipRect.Y = timeNavigatorTop;
				clipRect.Height = bottomY - clipRect.Y;
				Region clipRegion = new Region(clipRect);
				g.Clip = clipRegion;
				foreach(AppointmentRenderer timedBox in displayedAppointments)
				{
					this.DrawAppointmentBox(g, timedBox, timedBox.Bounds, clipRect);
				}
				clipRegion.Dispose();
				clipRegion = null;
				g.Clip = oldClip;
			}
			else
			{
				DayColumn day;
				foreach(AppointmentRenderer box in displayedAppointments)
				{
					boxRect = box.Bounds;
					day = dayColumns[box.DayIndex];
					// In a two-page spread page 1 skips boxes of later pages. Month view on later
					// pages shifts every box left by pageWidth. Week view on page 2 skips earlier
					// pages and shifts the rest.
					if(layoutPages == LayoutPages.TwoPages)
					{
						if(currentPage == 1)
						{
							if(day.GetPage() > lastPage)
								continue;
						}
						else if(schedule.View == ScheduleView.MonthView)
							boxRect.X -= pageWidth;
						else if(currentPage == 2)
						{
							if(day.GetPage() < firstPage)
								continue;
							boxRect.X -= pageWidth;
						}
					}
					this.DrawAppointmentBox(g, box, boxRect);
				}
			}
		}

		/// <summary>
		/// Rebuilds allDayAppointments from the control's visible appointments lasting 24 hours or
		/// more. When a day is given, only appointments covering it, and when grouping by owner
		/// only that day's owner, are kept. Returns true after LayoutDay when any were queued.
		/// </summary>
		private bool PrepareAllDayAppointments(Graphics g, DayColumn day)
		{
			allDayCount = 0;
			AppointmentRenderer oldBox;
			// Old boxes have their tooltips stopped before the list is replaced.
			if(allDayAppointments != null && allDayAppointments.Count > 0)
			{
				while(allDayAppointments.Count > 0)
				{
					oldBox = (AppointmentRenderer)allDayAppointments[0];
					allDayAppointments.Remove(oldBox);
					oldBox.StopToolTip();
				}
			}
			allDayAppointments = new ArrayList();

			AppointmentRenderer box;
			foreach(ScheduleAppointment app in schedule.VisibleAppointments)
			{
				if(app.Duration.TotalHours >= 24)
				{
					if(!schedule.GroupsByOwner() || day == null || day.GetOwner().IsValueEqual(app.Owner))
					{
						if(day != null)
						{
							if(!(app.StartTime.Date <= day.GetDate()) || !(app.EndTime > day.GetDate()))
								continue;
						}
						box = this.CreateAllDayBox(app);
						if(box != null)
							QueueAllDayAppointment(box, day);
					}
				}
			}
			if(allDayCount > 0)
			{
				this.LayoutDay(g, day);
				return true;
			}
			return false;
		}

		/// <summary>
		/// Creates a month-style all-day renderer for the appointment and appends it to
		/// allDayAppointments. Callers must not add it again. Selected appointments are drawn in
		/// the Focus state.
		/// </summary>
		internal AppointmentRenderer CreateAllDayBox(ScheduleAppointment forApp)
		{
			AppointmentRenderer box = null;
			box = new AppointmentRenderer(forApp, this.rowHeight, (int)interval, true, ScheduleView.MonthView,
				forApp.StartTime, schedule);
			box.TextFont = this.DayFont;

			if(forApp.Selected == true)
				box.State = AppointmentState.Focus;
			else
				box.State = AppointmentState.Normal;
			box.IsContinued = false;
			box.Bounds = Rectangle.Empty;
			box.AllDay = true;
			box.ShowClock = true;

			allDayAppointments.Add(box);
			return box;
		}

		/// <summary>
		/// Returns the lowest bottom among the control's displayed appointments, but at least one
		/// row plus 5 pixels below printBounds.Top.
		/// </summary>
		private int GetMaxHeight()
		{
			int maxHeight = this.printBounds.Top + this.rowHeight + 5;
			ArrayList ar = schedule.DisplayedAppointments;
			foreach(AppointmentRenderer box in ar)
			{
				if(box.Appointment.ChildRectangle.Bottom > maxHeight)
					maxHeight = box.Appointment.ChildRectangle.Bottom;
			}
			return maxHeight;
		}

		/// <summary>
		/// Fills one time slot cell. With HourEvenOdd set to Interval, odd row indexes use the
		/// alternating styles, so row 3 alternates. Any other non-None setting alternates odd
		/// hours, so the 9:00 rows alternate. The control's ConditionedRowFormat returns the final
		/// style.
		/// </summary>
		private void DrawHourCell(Graphics g, DayHeader c, ScheduleFormatStyle pFormatStyle, ScheduleFormatStyle aFormatStyle,
			ScheduleFormatStyle pHFormatStyle, ScheduleFormatStyle aHFormatStyle, DayColumn day)
		{
			ScheduleAppointmentOwner owner = day.GetOwner();
			Brush b = null;
			ScheduleFormatStyle fInfo = null;
			bool useAltStyle = false;
			if(schedule.HourEvenOdd != HourEvenOdd.None)
			{
				if(schedule.HourEvenOdd == HourEvenOdd.Interval)
				{
					if(c.GetRow()%2 != 0)
						useAltStyle = true;
				}
				else if(c.GetDate().Hour%2 != 0)
					useAltStyle = true;
			}
			if(useAltStyle)
				fInfo = schedule.ConditionedRowFormat(day, c, aFormatStyle, aHFormatStyle, owner, true);
			else
				fInfo = schedule.ConditionedRowFormat(day, c, pFormatStyle, pHFormatStyle, owner, false);

			b = fInfo.GetBackgroundBrush(c.Bounds);
			if(b != null)
				g.FillRectangle(b, c.Bounds);
			fInfo.DisposeResources();
		}
		
		/// <summary>
		/// Draws a day column's slot cells and lines. Four styles are built: the hour style, its
		/// alternating form, the working-hour form and the alternating working-hour form. They are
		/// passed to DrawHourCell in that order, and each cell gets a bottom line, with the
		/// column's left and right borders last.
		/// </summary>
		private void DrawDayViewContent(Graphics g, DayColumn day)
		{
			Pen appPen;
			appPen = schedule.GetBasicLinePen();
			if(grayShading == false)
				appPen = Pens.Black;

			ScheduleFormatStyle p = new ScheduleFormatStyle(schedule.HourBackgroundStyle);
			ScheduleFormatStyle p2 = p.Intersect(schedule.AlternatingHourBackgroundStyle);
			ScheduleFormatStyle p1 = p.Intersect(schedule.WorkingHourBackgroundStyle);
			ScheduleFormatStyle pH1 = p1.Intersect(schedule.AlternatingWorkingHourBackgroundStyle);

			DayHeader c;
			Rectangle r;
			for(int i = 0; i < day.GetRows().Count; i++)
			{
				c = day.GetRows().GetAt(i);
				r = c.Bounds;
				if(grayShading)
				{
					this.DrawHourCell(g, c, p, p2, p1, pH1, day);
				}
				g.DrawLine(appPen, r.Left+1, r.Bottom-1, r.Right, r.Bottom-1);
			}
			
			g.DrawLine(appPen, day.CellBounds.Left, day.CellBounds.Top, day.CellBounds.Left, day.CellBounds.Bottom);
			g.DrawLine(appPen, day.CellBounds.Right, day.CellBounds.Top, day.CellBounds.Right, day.CellBounds.Bottom);
			
			pH1.DisposeResources();
			p1.DisposeResources();
			p2.DisposeResources();
			p.DisposeResources();
		}

		#region MonthFont Property
		/// <summary>
		/// Gets or sets the <see cref="Font"/> object.
		/// </summary>
		/// <remarks>
		/// Default is taken from the <see cref="Schedule"/> control.
		/// </remarks>
		[Localizable(true),
		Description("The Font object used by this print document when the Schedule is on month view.")]
		public Font MonthFont
		{
			get
			{
				// Without an override this returns the control's MonthFont, or null when no
				// control is set.
				if(monthFont != null)
					return monthFont;
				if(schedule == null)
					return monthFont;
				return this.Schedule.MonthFont;
			}
			set
			{
				monthFont = value;
			}
		}
		/// <summary>
		/// Indicates whether a custom value for the <see cref="Janus.Windows.Schedule.SchedulePrintDocument.MonthFont"/> property was set through
		/// code.
		/// </summary>
		/// <returns>true if value has been set, false otherwise.</returns>
		public bool ShouldSerializeMonthFont()
		{
			return monthFont != null;
		}
		/// <summary>
		/// Resets the value of the <see cref="Janus.Windows.Schedule.SchedulePrintDocument.MonthFont"/> property.
		/// </summary>
		public void ResetMonthFont()
		{
			monthFont = null;
		}
		#endregion
		#region WeekFont Property
		/// <summary>
		/// Gets or sets the <see cref="Font"/> object.
		/// </summary>
		/// <remarks>
		/// Default is taken from the <see cref="Schedule"/> control.
		/// </remarks>
		[Localizable(true),
		Description("The Font object used by this print document when the Schedule is on week view.")]
		public Font WeekFont
		{
			get
			{
				// Without an override this returns the control's WeekFont, or null when no control
				// is set.
				if(weekFont != null)
					return weekFont;
				if(schedule == null)
					return weekFont;
				return this.Schedule.WeekFont;
			}
			set
			{
				weekFont = value;
			}
		}
		/// <summary>
		/// Indicates whether a custom value for the <see cref="Janus.Windows.Schedule.SchedulePrintDocument.WeekFont"/> property was set through
		/// code.
		/// </summary>
		/// <returns>true if value has been set, false otherwise.</returns>
		public bool ShouldSerializeWeekFont()
		{
			return weekFont != null;
		}
		/// <summary>
		/// Resets the value of the <see cref="Janus.Windows.Schedule.SchedulePrintDocument.WeekFont"/> property.
		/// </summary>
		public void ResetWeekFont()
		{
			weekFont = null;
		}
		#endregion
		#region DayFont Property
		/// <summary>
		/// Gets or sets the <see cref="Font"/> object.
		/// </summary>
		/// <remarks>
		/// Default is taken from the <see cref="Schedule"/> control.
		/// </remarks>
		[Localizable(true),
		Description("The Font object used by this print document when the Schedule is on day or work-week view.")]
		public Font DayFont
		{
			get
			{
				// Without an override this returns the control's DayFont, or null when no control
				// is set. SetScaleHeight can write a shrunken font into dayFont during a day
				// print.
				if(dayFont != null)
					return dayFont;
				if(schedule == null)
					return dayFont;
				return this.Schedule.DayFont;
			}
			set
			{
				dayFont = value;
			}
		}
		/// <summary>
		/// Indicates whether a custom value for the <see cref="Janus.Windows.Schedule.SchedulePrintDocument.DayFont"/> property was set through
		/// code.
		/// </summary>
		/// <returns>true if value has been set, false otherwise.</returns>
		public bool ShouldSerializeDayFont()
		{
			return dayFont != null;
		}
		/// <summary>
		/// Resets the value of the <see cref="Janus.Windows.Schedule.SchedulePrintDocument.DayFont"/> property.
		/// </summary>
		public void ResetDayFont()
		{
			dayFont = null;
		}
		#endregion
		/// <summary>
		/// Returns the font of the given style for the current view.
		/// </summary>
		private Font ResolveHeaderFont(ScheduleFormatStyle style)
		{
			// Any view other than month and week, including day and work week, uses DayFont.
			if(this.schedule.View == ScheduleView.MonthView)
				return style.GetFont(MonthFont);
			else if(this.schedule.View == ScheduleView.WeekView)
				return style.GetFont(WeekFont);
			else
				return style.GetFont(DayFont);
		}
		/// <summary>
		/// Returns the font for the current view.
		/// </summary>
		private Font ResolveDayFont()
		{
			if(schedule.View == ScheduleView.MonthView)
				return MonthFont;
			else if(schedule.View == ScheduleView.WeekView)
				return WeekFont;
			else
				return DayFont;
		}
		#region CompressWeekEnds Property
		/// <summary>
		/// Indicates whether the weekends should be compressed in one day when printing the MonthView of the Schedule.
		/// </summary>
		/// <remarks>
		/// <para>Set this member to true to allow printing a MonthView Schedule in 6 columns, one for each compressed week end.  The week end column will have 
		/// the size of one week day. The appointment will span multiple days.</para>
		/// </remarks>
		[Description("Indicates whether the weekends should be compressed in one day when printing the MonthView of the Schedule."),
		DefaultValue(false), 
		Localizable(true)]
		public bool CompressWeekEnds
		{
			// Read at the start of every page into compressWeekEndsActive; two-page layouts turn
			// compression on regardless of this value.
			get {return compressWeekEnds;}
			set {compressWeekEnds = value;}
		}
		#endregion
		protected override void OnBeginPrint(PrintEventArgs e)
		{
			base.OnBeginPrint (e);
			// Without a control the job is cancelled; pageNumber returns to -1 so the first day
			// page runs the day-view preparation.
			if(schedule == null)
			{
				e.Cancel = true;
			}
			pageNumber = -1;
		}
		#region DayViewPrintMode Property
		/// <summary>
		/// Specifies how the Schedule will be printed when the Schedule is on DayView.
		/// </summary>
		[DefaultValue(DayViewPrintMode.PagePerDay), 
		Description("Specifies how the Schedule will be printed when the Schedule is on DayView.")]
		public DayViewPrintMode DayViewPrintMode
		{
			get
			{
				return this.dayViewPrintMode;
			}
			set
			{
				dayViewPrintMode = value;
			}
		}
		#endregion
		protected override void OnPrintPage(PrintPageEventArgs e)
		{
			base.OnPrintPage (e);
			try
			{
				// The control is updated before its layout is read for printing.
				schedule.Update();
				compressWeekEndsActive = compressWeekEnds;
				// Drawing is clipped to the margin bounds until the header and footer step, which
				// draws outside them after the clip is restored.
				Region mainRegion = new Region(e.MarginBounds);
				Region oldRegion = e.Graphics.Clip;
				e.Graphics.Clip = mainRegion;
				printBounds = e.MarginBounds;
				pageWidth = e.MarginBounds.Width;
				pageRight = e.MarginBounds.Right;
				this.maxPages = 1;
				// Week and month spreads double printBounds, so layout covers two pages side by
				// side and page 2 shifts content left by pageWidth. Day and work-week views ignore
				// LayoutPages here.
				if(layoutPages == LayoutPages.TwoPages && schedule.View != ScheduleView.DayView && schedule.View != ScheduleView.WorkWeek)
				{
					printBounds.Width = printBounds.Width *2;
					compressWeekEndsActive = true;
					maxPages = 2;
				}

				// The view under the date header is drawn by the Schedule's own rendering (see
				// DrawScheduleView); the second page of a two-page week or month draws its right half.
				if(currentPage == 1)
				{
					appBrush = Brushes.White;
					appStringBrush = Brushes.Black;

					// Week and month views draw their date band, which shrinks printBounds, and
					// then the view below it.
					if(schedule.View == ScheduleView.WeekView)
					{
						if(showDateHeader)
							this.DrawWeekDateHeader(e.Graphics);
						this.DrawScheduleView(e.Graphics);
					}
					else if(schedule.View == ScheduleView.DayView || schedule.View == ScheduleView.WorkWeek)
					{
						this.timeNavigatorTop = 0;
						// The first day-view page draws the first day's band and prepares the
						// view; later pages draw the band of the day at pageNumber.
						if(pageNumber < 0)
						{
							if(showDateHeader)
								this.DrawDayDateHeader(e.Graphics, schedule.Days[0].GetDate());
							this.PreparePrintDayView(e.Graphics);
							this.pageNumber = 0;
						}
						else
						{
							if(showDateHeader)
								this.DrawDayDateHeader(e.Graphics, schedule.Days.GetAt(pageNumber).GetDate());
							this.allDayCount = 0;
						}
						// One day per page, or all the view's days on one page.
						if(this.DayViewPrintMode == DayViewPrintMode.PagePerDay)
							schedule.PrintSimpleView(e.Graphics, printBounds, schedule.Days.GetAt(pageNumber).GetDate(), 1);
						else
							this.DrawScheduleView(e.Graphics);
					}
					else
					{
						if(showDateHeader)
							this.DrawMonthDateHeader(e.Graphics);
						this.DrawScheduleView(e.Graphics);
					}
				}
				else if(schedule.View == ScheduleView.WeekView)
				{
					if(showDateHeader)
						this.DrawWeekDateHeader(e.Graphics);
					this.DrawScheduleView(e.Graphics);
				}
				else if(schedule.View == ScheduleView.MonthView)
				{
					if(showDateHeader)
						this.DrawMonthDateHeader(e.Graphics);
					this.DrawScheduleView(e.Graphics);
				}

				// The mini calendars appear on every page of one-page and day prints, but only on
				// page 2 of a two-page spread.
				if(showDateHeader)
				{
					if(this.LayoutPages == LayoutPages.OnePage || this.schedule.View == ScheduleView.DayView || this.schedule.View == ScheduleView.WorkWeek)
					{
						this.DrawCalendars(e.Graphics, e.MarginBounds);
					}
					else if(currentPage == 2)
						this.DrawCalendars(e.Graphics, e.MarginBounds);
				}
				mainRegion.Dispose();
				mainRegion = null;
				e.Graphics.Clip = oldRegion;

				// While automatic, the centre footer becomes pageNumber + 1 for day views and
				// currentPage otherwise.
				if(automaticFooter)
				{
					if(this.schedule.View == ScheduleView.DayView || this.schedule.View == ScheduleView.WorkWeek)
						footerCenter = (pageNumber + 1).ToString();
					else
						footerCenter = currentPage.ToString();
				}
				// The margin height is passed as the footer offset, so footers sit just below the
				// bottom margin.
				DrawHeader(e.Graphics, e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height);
				// Week and month spreads print page 1, set HasMorePages and move to page 2, then
				// reset currentPage to 1 after the last page.
				if(this.schedule.View != ScheduleView.DayView && this.schedule.View != ScheduleView.WorkWeek)
				{
					if(this.layoutPages == LayoutPages.TwoPages && currentPage == 1)
					{
						e.HasMorePages = true;
						currentPage ++;
					}
					else
					{
						e.HasMorePages = false;
						currentPage = 1;
					}
				}
				else if(this.DayViewPrintMode == DayViewPrintMode.PagePerDay && schedule.Days.Count - 1 > pageNumber)
				{
					pageNumber ++;
					e.HasMorePages = true;
				}
				else
				{
					pageNumber = -1;
				}
			}
			catch
			{
				// Any exception ends the job after this page; currentPage and pageNumber keep
				// their current values.
				e.HasMorePages = false;
			}
		}
		/// <summary>
		/// Creates the page number font on first use and reuses it afterwards.
		/// </summary>
		private Font ResolvePageNumberFont()
		{
			if(pageNumberFont == null)
			{
				pageNumberFont = new Font(global::b.a("ᒽᓊᓑᓘᓖᓊ"), 8f);
			}
			return pageNumberFont;
		}
		/// <summary>
		/// Indicates the number of pages printed by the document.
		/// </summary>
		[Description("Indicates the number of pages printed by the document."),
		DefaultValue(LayoutPages.OnePage)]
		public LayoutPages LayoutPages
		{
			// TwoPages affects only week and month views; OnPrintPage prints day and work-week
			// views by their DayViewPrintMode instead.
			get
			{
				return layoutPages;
			}
			set
			{
				layoutPages = value;
			}
		}
	}
}
