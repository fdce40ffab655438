/*
 * Prints a TimeLine control over as many pages as its date range and rows need. Paginate measures
 * the printable area, stretches the interval width so the dates fill whole page widths, flattens
 * groups and items into printed rows and lane-placed item clones, and multiplies horizontal by
 * vertical page counts. Each OnPrintPage call paints one band of rows for one date window:
 * background, grid lines, group rows and row headers, timescale, clipped items, border and page
 * texts. Pages advance down the rows first; then currentRow returns to zero and the window moves
 * to the next date span, so pagination must run before any page is painted.
 */
using System;
using System.ComponentModel;
using System.Collections;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using Janus.Windows.TimeLine.Internal;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Represents a printer of a <see cref="TimeLine">TimeLine</see> control.
	/// </summary>
	public partial class TimeLinePrintDocument : PrintDocument
	{
        /// <summary>
        /// Printable rectangle of the page, the paper bounds inset by the margins; Paginate sets
        /// it, and it is the origin and right edge for rows, grid lines and items.
        /// </summary>
        private System.Drawing.Rectangle printBounds;
        /// <summary>
        /// Start of the date window shown on the current page; SetPageStartDate may move it earlier
        /// than the requested date to leave room for group indents and the row header column.
        /// </summary>
        private System.DateTime pageStartDate;
        /// <summary>
        /// End of the current page's date window; CalculatePageEndDate sets it and callers clamp it
        /// to EndDate, and comparing it with EndDate decides whether another horizontal page
        /// follows.
        /// </summary>
        private System.DateTime pageEndDate;
        /// <summary>
        /// A null font makes the PageHeaderFont getter fall back to Control.DefaultFont, and the
        /// designer then skips serializing it.
        /// </summary>
        private System.Drawing.Font pageHeaderFont;
        /// <summary>
        /// Same null fallback as the header font, for the footer.
        /// </summary>
        private System.Drawing.Font pageFooterFont;
        private System.Drawing.Rectangle pageBounds = System.Drawing.Rectangle.Empty;
        /// <summary>
        /// Page count from the last Paginate run; it stays 0 until then and feeds the total-pages
        /// token and the printer's page range.
        /// </summary>
        private int totalPages = 0;
        /// <summary>
        /// Every row built by BuildRows in display order: a group row for each group node followed
        /// by its descendants, and one record row per item lane.
        /// </summary>
        private Janus.Windows.TimeLine.Internal.RowInfoCollection rows = null;
        private int rowHeight = 0;
        /// <summary>
        /// Rows that are actually printed, after BuildPrintedRows drops rows under collapsed groups
        /// and last-level groups shown as row headers; currentRow and rowsPerPage index into this
        /// list.
        /// </summary>
        private System.Collections.ArrayList printedRows = null;
        /// <summary>
        /// Clones of the printed items, each carrying FirstRow, the printed-row index where its
        /// group's lanes begin.
        /// </summary>
        private System.Collections.ArrayList printedItems = null;
        /// <summary>
        /// Subset of printedItems whose span meets the current date window, with layout rectangles
        /// set by CollectPageItems; it is rebuilt whenever the window moves.
        /// </summary>
        private System.Collections.ArrayList items = null;
        /// <summary>
        /// Value of DateTimeToPixelX from the control's MinDate to pageStartDate; item Position and
        /// LaneEnd values are compared with it and have it subtracted to get page x.
        /// </summary>
        private double firstPosition = 0d;
        /// <summary>
        /// Same measure for pageEndDate; with firstPosition it forms the window that
        /// IsVisibleOnPage tests against.
        /// </summary>
        private double lastPosition = 0d;
        /// <summary>
        /// Pixel width of one bottom-tier interval on paper. The initial 84 is replaced first by
        /// the control's IntervalWidth and then by the stretched width computed in
        /// CalculateHorizontalPages.
        /// </summary>
        private int intervalWidth = 84;
        /// <summary>
        /// X coordinate where the bottom-tier interval containing pageStartDate begins:
        /// printBounds.Left minus the part of that interval lying before pageStartDate.
        /// </summary>
        private float scaleOffset = 0f;
        /// <summary>
        /// Index in printedRows of the first row for the next vertical page; PaintRows advances it
        /// as it paints, and it returns to zero when the date window moves.
        /// </summary>
        private int currentRow = 0;
        /// <summary>
        /// Number of the page being printed, counted from 1; 0 means pagination has not run yet, so
        /// the next OnPrintPage call paginates first.
        /// </summary>
        private int currentPage = 0;
        /// <summary>
        /// How many rows fit under the timescale header on one page, computed by Paginate.
        /// </summary>
        private int rowsPerPage = 0;
        /// <summary>
        /// Bottom-tier intervals per page width, fractional once CalculateHorizontalPages stretches
        /// the interval width; it steps pageEndDate from one date window to the next.
        /// </summary>
        private float intervalsPerPage = 0f;
        /// <summary>
        /// DateTime.MinValue means no explicit start: StartDate then reads the control's FirstDate,
        /// and SetPageStartDate and CalculateHorizontalPages skip their indent and row-header
        /// adjustments.
        /// </summary>
        private System.DateTime startDate = System.DateTime.MinValue;
        private string pageFooterCenter = global::b.a("");
        private string pageFooterLeft = global::b.a("");
        private string pageFooterRight = global::b.a("");
        private string pageHeaderCenter = global::b.a("");
        private string pageHeaderLeft = global::b.a("");
        private string pageHeaderRight = global::b.a("");
        private TimeLineFormatStyle pageHeaderFormatStyle = new TimeLineFormatStyle();
        private TimeLineFormatStyle pageFooterFormatStyle = new TimeLineFormatStyle();
        /// <summary>
        /// DateTime.MinValue means no explicit end; EndDate then reads the control's LastDate.
        /// </summary>
        private System.DateTime endDate = System.DateTime.MinValue;
        private bool printCollapsedRows = true;
        /// <summary>
        /// When false, pages print black on white: the painting methods use white fills, black pens
        /// and black text instead of the control's colors and images.
        /// </summary>
        private bool grayShading = true;
        private bool printExpandBox = true;
        /// <summary>
        /// Control whose layout, styles, groups and items are read; printing cancels when it is
        /// null.
        /// </summary>
        private TimeLine timeLine = null;

		#region Contructor
		/// <summary>
		/// Represents a printer of a <see cref="TimeLine">TimeLine</see> control.
		/// </summary>
		public TimeLinePrintDocument()
		{

		}
		#endregion

        /// <summary>
        /// Paints the bottom timescale tier from date across bounds; offset and width place its
        /// labels so they line up with the scaleOffset and intervalWidth used for grid lines and
        /// items.
        /// </summary>
        internal void PaintLowerScale(System.Drawing.Graphics g, System.DateTime date, System.Drawing.Rectangle bounds, float offset, int width, System.Drawing.Rectangle clipBounds, bool flag)
        {
            // An empty band has nothing to paint, so the method returns before building a style.
            if (bounds.Height == 0 || bounds.Width == 0)
            {
                return;
            }
            System.Drawing.Brush brush = null;
            // The style is layered: predefined lower-scale defaults, then the control's
            // lower-scale style, then the bottom tier's own style, applied in that order.
            TimeLineFormatStyle style = new TimeLineFormatStyle(PredefinedStyle.LowerScale);
            style = style.FullOverride(this.TimeLine.LowerScaleTierFormatStyle);
            style = style.Override(this.TimeLine.BottomTier.FormatStyle);
            // Shaded printing uses the style's background brush and image; a null brush leaves the
            // band unfilled.
            if (grayShading)
            {
                brush = style.GetBackColorBrush(bounds);
                if (brush != null)
                {
                    g.FillRectangle(brush, bounds);
                }
                if (style.BackgroundImage != null)
                {
                    timeLine.DrawBackgroundImage(g, bounds, style.BackgroundImage, style.BackgroundImageDrawMode, clipBounds);
                }
            }
            else
            {
                // Black-and-white printing ignores the style's colors and image: a white fill and
                // black label text.
                g.FillRectangle(System.Drawing.Brushes.White, bounds);
                style.ForeColor = System.Drawing.Color.Black;
            }
            this.TimeLine.DrawLowerTierLabels(g, date, bounds, offset, width, false, style);
            style.ResetCache();
        }
		#region Methods
        /// <summary>
        /// Paints one upper tier, top or middle, across bounds, with labels from date spaced by
        /// intervalWidth, then a separator along the tier's bottom edge.
        /// </summary>
        internal void PaintUpperScale(System.Drawing.Graphics g, Timescale tier, System.DateTime date, System.Drawing.Rectangle bounds, System.Drawing.Rectangle clipBounds, ThemedArea area, bool showWeekNumbers, bool isTopTier)
        {
            // The label format keeps each label on one line, centred vertically and aligned to the
            // start of its cell.
            System.Drawing.StringFormat format = new System.Drawing.StringFormat();
            format.FormatFlags |= System.Drawing.StringFormatFlags.NoWrap;
            format.LineAlignment = System.Drawing.StringAlignment.Center;
            format.Alignment = System.Drawing.StringAlignment.Near;
            format.FormatFlags |= System.Drawing.StringFormatFlags.FitBlackBox;
            format.FormatFlags |= System.Drawing.StringFormatFlags.MeasureTrailingSpaces;
            TimeLineFormatStyle style = new TimeLineFormatStyle(PredefinedStyle.UpperScale);
            style = style.FullOverride(this.TimeLine.UpperScaleTiersFormatStyle);
            style = style.Override(tier.FormatStyle);
            System.Drawing.Brush brush = null;
            if (grayShading)
            {
                brush = style.GetBackColorBrush(System.Drawing.Rectangle.Ceiling(bounds));
                if (brush != null)
                {
                    g.FillRectangle(brush, bounds);
                }
                if (style.BackgroundImage != null)
                {
                    this.TimeLine.DrawBackgroundImage(g, System.Drawing.Rectangle.Ceiling(bounds), style.BackgroundImage, style.BackgroundImageDrawMode, clipBounds);
                }
            }
            else
            {
                g.FillRectangle(System.Drawing.Brushes.White, bounds);
            }
            // The separator is the system dark control color when shaded, black otherwise.
            System.Drawing.Pen pen = null;
            if (grayShading)
            {
                pen = System.Drawing.SystemPens.ControlDark;
            }
            else
            {
                pen = System.Drawing.Pens.Black;
                style.BackColor = System.Drawing.Color.Black;
            }
            this.TimeLine.DrawUpperTierLabels(g, tier, date, bounds, format, style, showWeekNumbers, isTopTier, intervalWidth);
            // Drawn after the labels so it lies over them, ending one pixel short of Right so it
            // stays inside the band.
            g.DrawLine(pen, bounds.Left, bounds.Bottom, bounds.Right - 1, bounds.Bottom);
            // The format is created per call and disposed here, and the per-call style's cache is
            // reset.
            format.Dispose();
            format = null;
            style.ResetCache();
        }
        /// <summary>
        /// Paints the timescale header for the current page: the band is Margin + 1 pixels high at
        /// the top of bounds, and the tiers stack inside it as top, middle and bottom, depending on
        /// TimescaleTiers.
        /// </summary>
        private void PaintTimescale(System.Drawing.Graphics g, System.Drawing.Rectangle bounds)
        {
            System.Drawing.Rectangle headerBounds = bounds;
            headerBounds.Height = timeLine.Margin + 1;
            // The clip is limited to the header band plus one pixel so tier fills cannot spill
            // into the rows; the previous clip is restored at the end.
            System.Drawing.Region oldClip = g.Clip;
            System.Drawing.Region clip = new System.Drawing.Region(new System.Drawing.Rectangle(headerBounds.Left, headerBounds.Top, headerBounds.Width, headerBounds.Height + 1));
            g.Clip = clip;
            // Tiers start one pixel lower, below the page border line; the shifted bounds are also
            // passed as the clip rectangle for background images.
            bounds.Y += 1;
            System.Drawing.Rectangle tierBounds = bounds;
            bool showWeekNumbers;
            // The top tier exists only with three tiers; its week numbers are suppressed when the
            // middle tier already shows months, weeks or days.
            if (timeLine.TimescaleTiers == TimescaleTiers.ThreeTiers)
            {
                tierBounds.Height = timeLine.TopTier.Bounds.Height;
                showWeekNumbers = timeLine.ShowWeekNumbers;
                if (showWeekNumbers)
                {
                    if (timeLine.MiddleTier.Interval == TimeLineInterval.Month || timeLine.MiddleTier.Interval == TimeLineInterval.Week || timeLine.MiddleTier.Interval == TimeLineInterval.Day)
                    {
                        showWeekNumbers = false;
                    }
                }
                this.PaintUpperScale(g, this.TimeLine.TopTier, pageStartDate, tierBounds, bounds, ThemedArea.UpperTierScale, showWeekNumbers, true);
                tierBounds.Y += tierBounds.Height;
            }
            // The middle tier is drawn for two or three tiers and is treated as the top tier when
            // there are only two; its week numbers are dropped when the bottom tier is weekly.
            if (timeLine.TimescaleTiers != TimescaleTiers.OneTier)
            {
                tierBounds.Height = timeLine.MiddleTier.Height;
                showWeekNumbers = timeLine.ShowWeekNumbers;
                if (showWeekNumbers && this.TimeLine.BottomTier.Interval == TimeLineInterval.Week)
                {
                    showWeekNumbers = false;
                }
                this.PaintUpperScale(g, timeLine.MiddleTier, pageStartDate, tierBounds, bounds, ThemedArea.UpperTierScale, showWeekNumbers, timeLine.TimescaleTiers == TimescaleTiers.TwoTiers);
                // In shaded three-tier mode a light line along the middle tier's top separates it
                // from the top tier.
                if (timeLine.TimescaleTiers == TimescaleTiers.ThreeTiers && GrayShading)
                {
                    g.DrawLine(System.Drawing.SystemPens.ControlLightLight, tierBounds.Left, tierBounds.Top, tierBounds.Right, tierBounds.Top);
                }
                tierBounds.Y += tierBounds.Height;
            }
            tierBounds.Height = timeLine.BottomTier.Bounds.Height;
            // The bottom tier uses scaleOffset and intervalWidth, the same values as grid lines
            // and items, so all three align on paper.
            this.PaintLowerScale(g, pageStartDate, tierBounds, scaleOffset, intervalWidth, bounds, false);
            clip.Dispose();
            clip = null;
            g.Clip = oldClip;
        }
        /// <summary>
        /// Runs when printing starts: cancels the job when no control is set, refreshes the
        /// control, makes the date range non-empty and resets the page counter so the first
        /// PrintPage call paginates.
        /// </summary>
        protected override void OnBeginPrint(System.Drawing.Printing.PrintEventArgs e)
        {
            base.OnBeginPrint(e);
            // PrintEventArgs derives from CancelEventArgs, so setting Cancel here stops the print
            // job before any page is printed.
            if (timeLine == null)
            {
                ((System.ComponentModel.CancelEventArgs)e).Cancel = true;
                return;
            }
            timeLine.Update();
            // An empty range is widened to one interval: with secondsPerInterval of 3600, a range
            // from 9:00 to 9:00 becomes 9:00 to 10:00. The new end is stored through the EndDate
            // setter, so it stays set after printing.
            if (StartDate == EndDate)
            {
                EndDate = StartDate.AddSeconds(timeLine.secondsPerInterval);
            }
            currentPage = 0;
        }
        #endregion

        #region Properties

        /// <summary>
        /// Get or sets a value indicating the first date to print.
        /// </summary>
        [LocalizableAttribute(true), Description("Indicates the first date to print.")]
		public DateTime StartDate
		{
            // Returns the explicit start, or the control's FirstDate while none is set; with no
            // control and no explicit start it returns DateTime.MinValue.
            get
            {
                if (startDate == System.DateTime.MinValue && timeLine != null)
                {
                    return timeLine.FirstDate;
                }
                return startDate;
            }
            set
            {
                startDate = value;
            }
		}

        /// <summary>
        /// ShouldSerialize and Reset methods follow the designer's naming convention: the start
        /// date is serialized only when set explicitly, and resetting restores the fallback to
        /// FirstDate.
        /// </summary>
        public bool ShouldSerializeStartDate()
        {
            return startDate != System.DateTime.MinValue;
        }

        public void ResetStartDate()
        {
            startDate = System.DateTime.MinValue;
        }

        /// <summary>
        /// Gets the total pages required to print the TimeLine control.
        /// </summary>
        [Browsable(false)]
		public int TotalPages
		{
			// Valid only after Paginate has run, through PrepareDocument or the first printed
			// page.
			get
			{
				return totalPages; 
			}
		}

		/// <summary>
		/// Gets the number of the page to be printed.
		/// </summary>
		[Browsable(false)] 
		public int Page
		{
			// OnPrintPage increments the counter before raising PrintPage, so a PrintPage handler
			// reads the number of the page being printed.
			get
			{
                return currentPage;
			}
		}

        /// <summary>
        /// Tokens in this and the other five page texts are replaced by ReplaceTokens each time a
        /// page is printed.
        /// </summary>
        [Description("The text displayed in the footer section on the center of the page."), DefaultValue("")]
        public string PageFooterCenter
        {
            get
            {
                return pageFooterCenter;
            }
            set
            {
                pageFooterCenter = value;
            }
        }

        [Description("The text displayed in the footer section on the left of the page."), DefaultValue("")]
        public string PageFooterLeft
        {
            get
            {
                return pageFooterLeft;
            }
            set
            {
                pageFooterLeft = value;
            }
        }

        [Description("The text displayed in the footer section on the right of the page."), DefaultValue("")]
        public string PageFooterRight
        {
            get
            {
                return pageFooterRight;
            }
            set
            {
                pageFooterRight = value;
            }
        }

        [Description("The text displayed in the header section on the center of the page."), DefaultValue("")]
        public string PageHeaderCenter
        {
            get
            {
                return pageHeaderCenter;
            }
            set
            {
                pageHeaderCenter = value;
            }
        }

        [Description("The text displayed in the header section on the left of the page."), DefaultValue("")]
        public string PageHeaderLeft
        {
            get
            {
                return pageHeaderLeft;
            }
            set
            {
                pageHeaderLeft = value;
            }
        }

        [Description("The text displayed in the header section on the right of the page."), DefaultValue("")]
        public string PageHeaderRight
        {
            get
            {
                return pageHeaderRight;
            }
            set
            {
                pageHeaderRight = value;
            }
        }

        /// <summary>
        /// Gets the visual settings used to draw the page header.
        /// </summary>
        [TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("The format settings used to draw page headers."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public TimeLineFormatStyle PageHeaderFormatStyle
		{
			get
			{
				return pageHeaderFormatStyle;
			}
		}
		/// <summary>
		/// Gets the visual settings used to draw the page footer.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Description("Format settings used to draw page footers."), TypeConverter(typeof(ExpandableObjectConverter))]
        public TimeLineFormatStyle PageFooterFormatStyle
		{
			get
			{
                return pageFooterFormatStyle;
			}
		}

        /// <summary>
        /// Gets or sets the <see cref="Font"/> object to apply to the header section.
        /// </summary>
        [LocalizableAttribute(true), Description("The Font object to apply to the text displayed on the header section.")]
        public Font PageHeaderFont
        {
            // Falls back to Control.DefaultFont when no font is set; the page header style can
            // still change it through GetStyleFont when painting.
            get
            {
                if (pageHeaderFont == null)
                {
                    return System.Windows.Forms.Control.DefaultFont;
                }
                return pageHeaderFont;
            }
            set
            {
                pageHeaderFont = value;
            }
        }

        /// <summary>
        /// The header font is serialized only when set, and resetting returns it to the default
        /// font.
        /// </summary>
        public bool ShouldSerializePageHeaderFont()
        {
            return !(pageHeaderFont == null);
        }

        public void ResetPageHeaderFont()
        {
            pageHeaderFont = null;
        }

        /// <summary>
        /// Gets or sets the <see cref="Font"/> object to apply to the footer section.
        /// </summary>
        [LocalizableAttribute(true), Description("The Font object to apply to the text displayed on the footer section.")]
        public Font PageFooterFont
        {
            get
            {
                if (pageFooterFont == null)
                {
                    return System.Windows.Forms.Control.DefaultFont;
                }
                return pageFooterFont;
            }
            set
            {
                pageFooterFont = value;
            }
        }

        public bool ShouldSerializePageFooterFont()
        {
            return !(pageFooterFont == null);
        }

        public void ResetPageFooterFont()
        {
            pageFooterFont = null;
        }


        /// <summary>
        /// Gets or sets a value indicating the last date to print.
        /// </summary>
        [Description("Gets or sets a value indicating the last date to print.")] 
        public DateTime EndDate
		{
            // Returns the explicit end, or the control's LastDate while none is set.
            get
            {
                if (endDate == System.DateTime.MinValue && timeLine != null)
                {
                    return timeLine.LastDate;
                }
                return endDate;
            }
            set
            {
                endDate = value;
            }
		}

        /// <summary>
        /// EndDate is serialized only when set; ResetEndTime clears it so the getter falls back to
        /// LastDate again.
        /// </summary>
        public bool ShouldSerializeEndDate()
        {
            return endDate != System.DateTime.MinValue;
        }

        public void ResetEndTime()
        {
            endDate = System.DateTime.MinValue;
        }

        /// <summary>
        /// Determines whether collapsed rows should be printed.
        /// </summary>
        [DefaultValue(true)] 
        [Description("Determines whether collapsed rows should be printed.")]
        public bool PrintCollapsedRows
		{
            get
            {
                // When true, rows under collapsed groups are printed as if expanded, and a
                // collapsed parent's items keep one row per lane instead of sharing one.
                return printCollapsedRows; 
            }
            set
            {
                printCollapsedRows = value;
            }
		}

        /// <summary>
        /// Indicates whether background and foreground colors should be printed.
        /// </summary>
        [DefaultValue(true)] 
        [Description("Indicates whether background and foreground colors should be printed.")]
        public bool GrayShading
		{
            get
            {
                return grayShading;
            }
            set
            {
                if (grayShading != value)
                {
                    grayShading = value;
                }
            }
		}

        /// <summary>
        /// Specifies whether the expand box of the groups should be printed
        /// </summary>
        [DefaultValue(true)] 
        [Description("Specifies whether the expand box of the groups should be printed")]
        public bool PrintExpandBox
		{
            get
            {
                // Governs the plus/minus boxes on group rows and, when the control allows
                // expanding row headers, on row headers.
                return printExpandBox;
            }
            set
            {
                printExpandBox = value;
            }
		}

        #region TimeLine
        /// <summary>
        /// Gets or sets the <see cref="TimeLine"/> control to print.
        /// </summary>
        [DefaultValue((string)null)] 
        [Description("The TimeLine control to print.")]
        public TimeLine TimeLine
		{
            get
            {
                return timeLine;
            }
            set
            {
                // Must be set before printing: OnBeginPrint cancels and PrepareDocument returns
                // when it is null.
                timeLine = value;
            }
		}
		#endregion
		
        /// <summary>
        /// Occurs when computes the client area of the TimeLine where to print.
        /// </summary>
        /// <returns>The area where to print.</returns>
        private System.Drawing.Rectangle GetPrintBounds()
        {
            // A QueryPageSettings event is raised on the default page settings so a handler can
            // change paper or margins before they are measured; the bounds are in hundredths of an
            // inch.
            System.Drawing.Printing.QueryPageSettingsEventArgs args = new QueryPageSettingsEventArgs(base.DefaultPageSettings);
            OnQueryPageSettings(args);
            System.Drawing.Rectangle paperBounds = args.PageSettings.Bounds;
            System.Drawing.Printing.Margins margins = args.PageSettings.Margins;
            // The result is the paper rectangle shrunk by the four margins: paper 850 by 1100 with
            // margins of 100 all round gives (100, 100, 650, 900).
            System.Drawing.Rectangle bounds = new Rectangle(paperBounds.Left + margins.Left, paperBounds.Top + margins.Top, paperBounds.Width, paperBounds.Height);
            bounds.Width -= margins.Left + margins.Right;
            bounds.Height -= margins.Top + margins.Bottom;
            return bounds;
        }

        /// <summary>
        /// Occurs when replaces the magic characters on the text to display.
        /// </summary>
        /// <param name="text">The text to evaluate.</param>
        /// <returns>The computed text.</returns>
        private string ReplaceTokens(string text)
        {
            // Each token is replaced, in order, by the current time, the page number, the total
            // page count, today's short date and the user name; text with no token comes back
            // unchanged.
            string result = text;
            // Twelve-hour controls use the culture's short time pattern; otherwise the time uses a
            // fixed custom format string.
            if (timeLine.TimeFormat == TimeFormat.TwelveHours)
            {
                result = result.Replace(global::b.a("ᓄᒽᓒᓖᓎᒉᒹᓛᓒᓗᓝᓎᓍᓆ"), System.DateTime.Now.ToShortTimeString());
            }
            else
            {
                result = result.Replace(global::b.a("ᓄᒽᓒᓖᓎᒉᒹᓛᓒᓗᓝᓎᓍᓆ"), System.DateTime.Now.ToString(global::b.a("ᒎᒱᒣᓖᓖ")));
            }
            // currentPage here is the page being printed, as OnPrintPage increments it before
            // painting headers and footers.
            result = result.Replace(global::b.a("ᓄᒹᓊᓐᓎᒉᒌᓆ"), currentPage.ToString());
            result = result.Replace(global::b.a("ᓄᒽᓘᓝᓊᓕᒉᒹᓊᓐᓎᓜᓆ"), totalPages.ToString());
            result = result.Replace(global::b.a("ᓄᒭᓊᓝᓎᒉᒹᓛᓒᓗᓝᓎᓍᓆ"), System.DateTime.Today.ToShortDateString());
            result = result.Replace(global::b.a("ᓄᒾᓜᓎᓛᒉᒷᓊᓖᓎᓆ"), System.Windows.Forms.SystemInformation.UserName);
            return result;
        }

        /// <summary>
        /// Occurs when computes the last date of the page.
        /// </summary>
        /// <param name="from">The starting date.</param>
        /// <param name="intervals">The number of intervals on the page.</param>
        private void CalculatePageEndDate(System.DateTime from, float intervals)
        {
            // Year and month intervals use calendar arithmetic and truncate to whole units: 7.5
            // intervals with a Count of 2 months add 15 months, and 7.5 with a Count of 1 add 7.
            if (timeLine.BottomTier.Interval == TimeLineInterval.Year)
            {
                int years = (int)(intervals * timeLine.BottomTier.Count);
                pageEndDate = from.AddYears(years);
            }
            else if (timeLine.BottomTier.Interval == TimeLineInterval.Month)
            {
                int months = (int)(intervals * timeLine.BottomTier.Count);
                pageEndDate = from.AddMonths(months);
            }
            else
            {
                // Other intervals add exact seconds, keeping fractions: 6.7 intervals of 3600
                // seconds add 24120 seconds, 6 h 42 min.
                pageEndDate = from.AddSeconds(timeLine.secondsPerInterval * intervals);
            }
        }

        /// <summary>
        /// Works out how many page widths the date range needs and stretches intervalWidth so the
        /// range fills exactly that many widths, leaving intervalsPerPage and pageEndDate set for
        /// the first page.
        /// </summary>
        private int CalculateHorizontalPages()
        {
            intervalWidth = timeLine.IntervalWidth;
            long totalTicks = EndDate.Subtract(StartDate).Ticks;
            int availableWidth = printBounds.Width;
            // With an explicit StartDate, the group indents and any row header column are taken
            // out of the width available for intervals; with the fallback start the full width is
            // used.
            if (!startDate.Equals(System.DateTime.MinValue))
            {
                availableWidth = printBounds.Width;
                if (timeLine.Groups.Count > 0)
                {
                    availableWidth -= timeLine.GroupIndent * (timeLine.Groups.Count - 1);
                    if (timeLine.ShowLastGroupAsRowHeader)
                    {
                        availableWidth -= timeLine.RowHeaderWidth;
                    }
                }
            }
            // Both operands are int, so this counts whole intervals only: 650 pixels at 84 per
            // interval gives 7, not 7.74.
            intervalsPerPage = availableWidth / intervalWidth;
            CalculatePageEndDate(StartDate, intervalsPerPage); 
            // Duration of one page at the unstretched width, used to count pages for second-based
            // intervals.
            long pageTicks = pageEndDate.Subtract(StartDate).Ticks;
            int intervals = 0;
            int pages = 0;
            // Year intervals count calendar years between the dates, whatever the tier's Count.
            if (timeLine.BottomTier.Interval == TimeLineInterval.Year)
            {
                intervals = EndDate.Year - StartDate.Year;
                pages = (int)(intervals / intervalsPerPage);
                if (pages % intervalsPerPage != 0 || pages == 0)
                {
                    pages++;
                }
            }
            else if (timeLine.BottomTier.Interval == TimeLineInterval.Month)
            {
                // Month intervals count calendar months: March 2020 to February 2021 gives 12 + (2
                // - 3) = 11.
                int years = EndDate.Year - StartDate.Year;
                intervals = years * 12 + (EndDate.Month - StartDate.Month);
                pages = (int)(intervals / intervalsPerPage);
                if (pages % intervalsPerPage != 0 || pages == 0)
                {
                    pages++;
                }
            }
            else
            {
                // For second-based intervals a trailing partial interval counts as a whole one,
                // and an empty range still counts as one.
                intervals = (int)(totalTicks / (timeLine.secondsPerInterval * 10000000L));
                if (intervals == 0 || totalTicks % (timeLine.secondsPerInterval * 10000000L) != 0)
                {
                    intervals++;
                }
                // Traced for hours from 0:00 to 20:00 with 650 pixels and 84 per interval:
                // intervalsPerPage is 7, pageTicks is 7 hours, intervals is 20, 20 / 7 gives 2
                // pages, and the following test raises that to 3.
                pages = (int)(totalTicks / pageTicks);
                if (pages % pageTicks != 0 || pages == 0)
                {
                    pages++;
                }
            }
            // Keeps the division below defined when a year or month range holds no whole interval.
            if (intervals == 0)
            {
                intervals = 1;
            }
            // The stretched width makes all intervals fill all pages: 3 pages times 650 over 20
            // intervals gives 97 pixels, and intervalsPerPage becomes 650 / 97, about 6.70.
            intervalWidth = (pages * availableWidth) / intervals;
            intervalsPerPage = (float)availableWidth / intervalWidth;
            CalculatePageEndDate(StartDate, intervalsPerPage);
            // The first page's window never runs past EndDate.
            if (pageEndDate > EndDate)
            {
                pageEndDate = EndDate;
            }
            return pages;
        }

        /// <summary>
        /// Sets the current page's start date, pulling it earlier for an explicit StartDate so the
        /// requested date lands just right of the group indents and the row header column.
        /// </summary>
        private void SetPageStartDate(System.DateTime date)
        {
            pageStartDate = date;
            if (!startDate.Equals(System.DateTime.MinValue))
            {
                int seconds = 0;
                if (timeLine.Groups.Count > 0)
                {
                    // Converts the pixel width of the group indents into time. secondsPerInterval is used here as
                    // seconds per interval, and 1 is added to round up. For example, 40 px at 84
                    // px per 3600 s gives 1714 + 1 s.
                    seconds = (int)(((float)(timeLine.GroupIndent * (timeLine.Groups.Count - 1)) / (float)intervalWidth) * timeLine.secondsPerInterval) + 1;
                    if (timeLine.ShowLastGroupAsRowHeader)
                    {
                        // The row header column width is turned into seconds the same way and also
                        // rounded up by one.
                        seconds += (int)(((float)timeLine.RowHeaderWidth / (float)intervalWidth) * timeLine.secondsPerInterval) + 1;
                    }
                }
                // With no groups, seconds stays 0 and the page starts at the date passed in.
                pageStartDate = pageStartDate.AddSeconds(-seconds);
            }
        }

        /// <summary>
        /// Order matters: print bounds feed the horizontal page count, which sets intervalWidth and
        /// pageEndDate; SetPageStartDate needs intervalWidth; BuildRows lays items out with it;
        /// CalculateScaleOffset then places the first page's items in the built rows.
        /// </summary>
        private void Paginate(System.Drawing.Graphics g)
        {
            try
            {
                totalPages = 0;
                printBounds = GetPrintBounds();
                totalPages = 0;
                pageBounds = printBounds;
                rowHeight = timeLine.RowHeight;
                int horizontalPages = CalculateHorizontalPages();
                SetPageStartDate(StartDate);
                BuildRows(g);
                CalculateScaleOffset(g);
                totalPages = 1;
                // Rows area under the timescale header. With a height of 900, Margin 50 and rows
                // 20 high, 851 / 20 fits 42 rows; 100 printed rows then need 3 vertical pages, and
                // the total is 3 times the horizontal pages.
                int rowsHeight = printBounds.Height - timeLine.Margin + 1;
                rowsPerPage = rowsHeight / rowHeight;
                int verticalPages = printedRows.Count / rowsPerPage;
                if (printedRows.Count % rowsPerPage != 0)
                {
                    verticalPages++;
                }
                totalPages = verticalPages * horizontalPages;
                // The printer settings' page limits are set to the computed range, so a print
                // dialog offers only existing pages.
                PrinterSettings.MinimumPage = 1;
                PrinterSettings.MaximumPage = totalPages;
            }
            catch (System.Exception ex)
            {
                // Any exception, such as a division by zero when no whole row fits on the page, is
                // shown in a message box and leaves totalPages at the value reached so far.
                System.Windows.Forms.MessageBox.Show(ex.ToString());
            }
        }

        /// <summary>
        /// Rebuilds rows from the control's group tree. The root node wraps the whole tree but is
        /// not itself added; with no tree, rows stays empty and printedRows keeps its previous
        /// contents.
        /// </summary>
        internal void BuildRows(System.Drawing.Graphics g)
        {
            rows = new Janus.Windows.TimeLine.Internal.RowInfoCollection();
            if (timeLine.groupBuilder != null)
            {
                Janus.Windows.TimeLine.Internal.RowInfo root = new Janus.Windows.TimeLine.Internal.RowInfo(RowType.SourceRow, timeLine.groupBuilder, (Janus.Windows.TimeLine.Internal.RowInfo)null);
                AddGroupRows(g, timeLine.groupBuilder.Children, root);
                BuildPrintedRows();
            }
        }

        /// <summary>
        /// Filters rows into printedRows and collects cloned items. expanded and lastLevel track
        /// the latest group row: a group is kept when that group was expanded, when collapsed rows
        /// are printed, or when its level index is the same or lower, so it belongs to a sibling or
        /// outer branch.
        /// </summary>
        private void BuildPrintedRows()
        {
            printedRows = new System.Collections.ArrayList();
            printedItems = new System.Collections.ArrayList();
            if (rows.Count == 0)
            {
                return;
            }
            bool expanded = true;
            int lastLevel = 0;
            foreach (Janus.Windows.TimeLine.Internal.RowInfo row in rows)
            {
                if (row.RowType == RowType.Group)
                {
                    if (expanded || PrintCollapsedRows || row.Node.Group.Index <= lastLevel)
                    {
                        // NodeIndex is the printed-row position the group takes, set even for a
                        // last-level group that is drawn as a row header instead of a row.
                        row.NodeIndex = printedRows.Count;
                        // A last-level group becomes a row header when ShowLastGroupAsRowHeader is
                        // on, so it takes no row and its lanes are treated as expanded.
                        if (row.Node.Group.Index != TimeLine.Groups.Count - 1 || !TimeLine.ShowLastGroupAsRowHeader)
                        {
                            printedRows.Add(row);
                            expanded = row.Node.Expanded;
                        }
                        else
                        {
                            expanded = true;
                        }
                        lastLevel = row.Node.Group.Index;
                        // Children without a group are item nodes; each item is cloned with
                        // FirstRow at the next printed row, the first lane row that follows this
                        // group.
                        if (row.Node.Children.Group == null && (expanded || printCollapsedRows))
                        {
                            foreach (Janus.Windows.TimeLine.Internal.RowNode item in row.Node.Children)
                            {
                                item.Record.FirstRow = printedRows.Count;
                                printedItems.Add(item.Record.CloneTimeLineItem());
                            }
                        }
                    }
                }
                else if (expanded || PrintCollapsedRows)
                {
                    // Record rows follow the expanded state of the last group row seen; only
                    // Record rows reach printedRows here.
                    if (row.RowType == RowType.Record)
                    {
                        row.NodeIndex = printedRows.Count;
                        printedRows.Add(row);
                    }
                }
            }
            // Without groups, every item lives under the root and starts at printed row 0.
            if (TimeLine.Groups.Count == 0)
            {
                foreach (Janus.Windows.TimeLine.Internal.RowNode item in timeLine.groupBuilder.Children)
                {
                    item.Record.FirstRow = 0;
                    printedItems.Add(item.Record.CloneTimeLineItem());
                }
            }
        }

        /// <summary>
        /// Walks the group tree recursively, adding a group row per node at each grouped level;
        /// when a level holds item nodes instead, AddItemRows lays them out into lanes at the
        /// parent's group level, or level 0 at the root.
        /// </summary>
        private void AddGroupRows(System.Drawing.Graphics g, Janus.Windows.TimeLine.Internal.RowNodeCollection nodes, Janus.Windows.TimeLine.Internal.RowInfo parent)
        {
            if (nodes.Group == null)
            {
                if (parent.Node.Group != null)
                {
                    AddItemRows(nodes, g, parent, parent.Node.Group.Index);
                    return;
                }
                AddItemRows(nodes, g, parent, 0);
                return;
            }
            foreach (Janus.Windows.TimeLine.Internal.RowNode node in nodes)
            {
                Janus.Windows.TimeLine.Internal.RowInfo groupRow;
                groupRow = new Janus.Windows.TimeLine.Internal.RowInfo(RowType.Group, node, parent);
                groupRow.GroupIndex = nodes.Group.Index;
                rows.Add(groupRow);
                // Only nodes with a record are descended into.
                if (node.Record != null)
                {
                    AddGroupRows(g, node.Children, groupRow);
                }
            }
        }

        /// <summary>
        /// True when an item's start lies in the window or its span overlaps it. With a window from
        /// 10 to 17, a span from 8 to 12 overlaps, a start of exactly 17 counts, and a span from 5
        /// to 10 that only touches the start does not.
        /// </summary>
        private bool IsVisibleOnPage(double start, double end)
        {
            if (start >= firstPosition && start <= lastPosition)
            {
                return true;
            }
            else if (end > firstPosition && start < lastPosition)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Works out where the current page's scale begins and then rebuilds the page's item list.
        /// scaleOffset starts at the left edge and moves left by the part of the bottom-tier
        /// interval already passed at pageStartDate, so labels drawn from the interval start line
        /// up.
        /// </summary>
        private void CalculateScaleOffset(System.Drawing.Graphics g)
        {
            firstPosition = timeLine.DateTimeToPixelX(timeLine.MinDate, pageStartDate);
            scaleOffset = printBounds.Left;
            System.DateTime intervalStart;
            // When the floored date differs from the page start, the gap between them, as a share
            // of one interval, sets the shift.
            intervalStart = timeLine.Floor(pageStartDate, TimeLine.BottomTier.Interval, TimeLine.BottomTier.Count);
            int seconds = timeLine.secondsPerInterval;
            switch (TimeLine.BottomTier.Interval)
            {
                case TimeLineInterval.Second:
                    if (intervalStart != pageStartDate)
                    {
                        // A page starting at 9:30 with one-hour intervals of 84 pixels floors to
                        // 9:00 and moves the scale 1800 / 3600 × 84 = 42 pixels left.
                        scaleOffset -= (float)(pageStartDate.Subtract(intervalStart).TotalSeconds / seconds) * intervalWidth;
                    }
                    break;
                case TimeLineInterval.Minute:
                    if (intervalStart != pageStartDate)
                    {
                        scaleOffset -= (float)(pageStartDate.Subtract(intervalStart).TotalSeconds / seconds) * intervalWidth;
                    }
                    else
                    {
                        // When the page start is already on an interval boundary, only its seconds
                        // within the minute are taken into account.
                        scaleOffset -= (float)(pageStartDate.TimeOfDay.Seconds / (float)seconds) * intervalWidth;
                    }
                    break;
                case TimeLineInterval.Hour:
                    if (intervalStart != pageStartDate)
                    {
                        scaleOffset -= (float)(pageStartDate.Subtract(intervalStart).TotalSeconds / seconds) * intervalWidth;
                    }
                    else
                    {
                        // Likewise for hours, using the minutes and seconds past the hour.
                        scaleOffset -= (float)(pageStartDate.TimeOfDay.Minutes * 60 + pageStartDate.TimeOfDay.Seconds) / (float)seconds * intervalWidth;
                    }
                    break;
                case TimeLineInterval.Month:
                    // Month intervals move by the whole months between the floored and actual
                    // month, divided by Count, plus a share of the month by day: a page starting
                    // on 15 March with a Count of 1 moves 14 × 84 / 31, about 37.9 pixels.
                    int daysInMonth = System.DateTime.DaysInMonth(pageStartDate.Year, pageStartDate.Month);
                    if (intervalStart.Month != pageStartDate.Month || intervalStart.Year != pageStartDate.Year)
                    {
                        scaleOffset -= (float)((pageStartDate.Year - intervalStart.Year) * 12 * intervalWidth) / TimeLine.BottomTier.Count;
                        scaleOffset -= (float)((pageStartDate.Month - intervalStart.Month) * intervalWidth) / TimeLine.BottomTier.Count;
                    }
                    scaleOffset -= (pageStartDate.Day - 1) * (intervalWidth / (float)daysInMonth) / TimeLine.BottomTier.Count;
                    break;
                case TimeLineInterval.Week:
                    scaleOffset -= (float)(pageStartDate.Subtract(intervalStart).TotalSeconds / seconds) * intervalWidth;
                    break;
                case TimeLineInterval.Year:
                    // Year intervals move by whole years divided by Count plus the elapsed days,
                    // counting 366 days in leap years.
                    if (intervalStart.Year != pageStartDate.Year)
                    {
                        scaleOffset -= (float)((pageStartDate.Year - intervalStart.Year) * intervalWidth) / TimeLine.BottomTier.Count;
                    }
                    if (System.DateTime.IsLeapYear(pageStartDate.Year))
                    {
                        scaleOffset -= (pageStartDate.DayOfYear - 1) * (intervalWidth / 366f);
                    }
                    else
                    {
                        scaleOffset -= (pageStartDate.DayOfYear - 1) * (intervalWidth / 365f);
                    }
                    break;
                case TimeLineInterval.Day:
                    if (intervalStart != pageStartDate)
                    {
                        scaleOffset -= (float)(pageStartDate.Subtract(intervalStart).TotalSeconds / seconds) * intervalWidth;
                    }
                    else
                    {
                        // On an interval boundary, the time of day sets the shift.
                        scaleOffset -= (float)(pageStartDate.TimeOfDay.TotalSeconds / seconds) * intervalWidth;
                    }
                    break;
            }
            // An interval not handled by the switch leaves scaleOffset at printBounds.Left.
            // lastPosition closes the window and CollectPageItems places items in it, so this
            // method must follow any change of the page dates.
            lastPosition = timeLine.DateTimeToPixelX(timeLine.MinDate, pageEndDate);
            CollectPageItems();
        }

        /// <summary>
        /// Packs one level's items into lanes, first fit: each item joins the first lane whose end
        /// is at or before its start, or else opens a new lane, and each new lane is a new record
        /// row under parent.
        /// </summary>
        private void AddItemRows(Janus.Windows.TimeLine.Internal.RowNodeCollection nodes, System.Drawing.Graphics g, Janus.Windows.TimeLine.Internal.RowInfo parent, int level)
        {
            int rowCount = 0;
            Janus.Windows.TimeLine.Internal.ItemLaneCollection lanes = new ItemLaneCollection();
            // Positions and lane ends are in interval units, since CollectPageItems multiplies
            // them by intervalWidth; label widths are divided by width to match.
            float width = intervalWidth;
            StringFormat format = new StringFormat();
            format.LineAlignment = StringAlignment.Center;
            format.FormatFlags |= StringFormatFlags.NoWrap;
            format.FormatFlags |= StringFormatFlags.MeasureTrailingSpaces;
            TimeLineItem item;
            object startValue;
            System.DateTime endTime;
            double position;
            double duration;
            string label = global::b.a("");
            RowInfo newRow;
            TimeLineFormatStyle style = new TimeLineFormatStyle(timeLine.ItemsFormatStyle);
            // A collapsed parent with row headers puts all its items in its first lane, unless
            // collapsed rows are printed.
            bool singleRow = timeLine.ShowLastGroupAsRowHeader && timeLine.Groups.Count > 0 && !parent.Expanded;
            bool hasRowHeaders = timeLine.ShowLastGroupAsRowHeader && timeLine.Groups.Count > 0;
            if (PrintCollapsedRows)
            {
                singleRow = false;
            }
            int firstRowIndex = rows.Count;
            foreach (Janus.Windows.TimeLine.Internal.RowNode node in nodes)
            {
                item = node.Record;
                item.GroupIndex = level;
                startValue = item.StartTime;
                endTime = item.EndTime;
                // Items with a DBNull start get no lane or position.
                if (startValue != System.DBNull.Value)
                {
                    System.DateTime startTime = DateTime.MinValue;
                    // A start value that is not a DateTime leaves startTime at DateTime.MinValue.
                    try
                    {
                        startTime = (System.DateTime)startValue;
                    }
                    catch
                    {

                    }
                    position = timeLine.DateTimeToPixelX(timeLine.MinDate, startTime);
                    if (timeLine.ShowLabel)
                    {
                        label = timeLine.GenerateItemText(item);
                    }
                    // With lane 0 ending at 3.0, an item at 2.5 opens lane 1, while an item at 3.0
                    // joins lane 0.
                    bool needsNewRow = true;
                    foreach (Janus.Windows.TimeLine.Internal.ItemLane lane in lanes)
                    {
                        if (singleRow || lane.GetEnd() <= position)
                        {
                            needsNewRow = false;
                            duration = timeLine.DateTimeToPixelX(startTime, endTime);
                            // The lane end is the later of the label's end and the item's own end,
                            // so a long label keeps the next item off that lane.
                            lane.SetEnd(position + timeLine.MeasureString(g, label, item, format, style) / width);
                            item.RealDuration = duration;
                            if (duration + position > lane.GetEnd())
                            {
                                lane.SetEnd(duration + position);
                            }
                            item.LaneEnd = lane.GetEnd();
                            item.Position = position;
                            item.Lane = lane.GetIndex();
                            break;
                        }
                    }
                    if (needsNewRow)
                    {
                        rowCount++;
                        newRow = new Janus.Windows.TimeLine.Internal.RowInfo(RowType.Record, level, parent);
                        // With row headers, the new record row keeps the group row its header
                        // belongs to.
                        if (hasRowHeaders && parent != null)
                        {
                            TimeLineGroupRow groupRow = timeLine.GetGroupRow(parent.Node.Item, level, parent.Parent);
                            newRow.GroupRow = groupRow;
                        }
                        ItemLane newLane = lanes.AddLane();
                        duration = timeLine.DateTimeToPixelX(startTime, endTime);
                        newLane.SetEnd(position + timeLine.MeasureString(g, label, item, format, style) / width);
                        item.RealDuration = duration;
                        if (duration + position > newLane.GetEnd())
                        {
                            newLane.SetEnd(duration + position);
                        }
                        item.LaneEnd = newLane.GetEnd();
                        item.Position = position;
                        item.Lane = newLane.GetIndex();
                        rows.Add(newRow);
                    }
                }
            }
            RowInfo headerRow;
            // Only the first record row of this level gets the header rectangle; it spans every
            // row added here, minus one pixel per shared border, so three lanes of 20-pixel rows
            // give 60 - 2 = 58. The other rows get an empty rectangle, so the header is painted
            // once.
            if (hasRowHeaders)
            {
                headerRow = rows[firstRowIndex];
                int headerWidth = timeLine.RowHeaderWidth;
                // The header sits at its level's indent, one pixel to the left to overlap the
                // border.
                int headerLeft = printBounds.Left + timeLine.GroupIndent * level - 1;
                System.Drawing.Rectangle headerBounds = new Rectangle(headerLeft, 0, headerWidth, rowHeight * (rows.Count - firstRowIndex) - (rows.Count - (firstRowIndex + 1)));
                headerRow.GroupRowHeaderRectangle = headerBounds;
                for (int index = firstRowIndex + 1; index < rows.Count; index++)
                {
                    Janus.Windows.TimeLine.Internal.RowInfo row;
                    row = rows[index];
                    row.GroupRowHeaderRectangle = System.Drawing.Rectangle.Empty;
                }
            }
            // RowCount is the number of record rows opened here, one per lane.
            parent.RowCount = rowCount;
            style.ResetCache();
        }
        /// <summary>
        /// Page numbers are checked against the printer's From and To pages only when SomePages is
        /// selected; otherwise every page is in range. With From 2 and To 3, page 1 is out of
        /// range.
        /// </summary>
        private bool IsPageInRange(int page)
        {
            if (PrinterSettings.PrintRange == PrintRange.SomePages)
            {
                if (page >= PrinterSettings.FromPage && page <= PrinterSettings.ToPage)
                {
                    return true;
                }
                return false;
            }
            return true;
        }

        /// <summary>
        /// Initiates the processing of the printing document.
        /// </summary>
        public void PrepareDocument()
        {
            // Paginates ahead of printing so TotalPages is known, for example for a preview or
            // page range. It uses the printer's measurement graphics and raises BeginPrint and
            // EndPrint through the base class, so this class's OnBeginPrint steps do not run here.
            if (timeLine == null)
            {
                return;
            }

            System.Drawing.Graphics g = PrinterSettings.CreateMeasurementGraphics();
            System.Drawing.Printing.PrintEventArgs args = new PrintEventArgs();
            base.OnBeginPrint(args);
            // A BeginPrint handler that cancels stops preparation before pagination.
            if (args.Cancel)
            {
                return;
            }
            Paginate(g);
            // The print range is reset to every computed page.
            PrinterSettings.FromPage = 1;
            PrinterSettings.ToPage = totalPages;
            g.Dispose();
            g = null;
            base.OnEndPrint(args);
        }

        /// <summary>
        /// Occurs when adjusts the items on the TimeLine's client area.
        /// </summary>
        /// <summary>
        /// Collects the printed items that fall in the page's window (IsVisibleOnPage) and places
        /// them: across from their position against the page's first position, down from their
        /// printed row.
        /// </summary>
        private void CollectPageItems()
        {
            items = new System.Collections.ArrayList();
            // With no printed items, the page keeps an empty list.
            if (printedItems == null)
            {
                return;
            }
            // Items start just below the timescale header.
            int top = timeLine.Margin + printBounds.Top + 1;
            foreach (TimeLineItem item in printedItems)
            {
                if (!IsVisibleOnPage(item.Position, item.LaneEnd))
                {
                    continue;
                }
                // Position 12.5 with firstPosition 10, intervalWidth 84 and scaleOffset 100 puts
                // the left edge at 100 + 2.5 × 84 = 310.
                float left = scaleOffset + (float)((item.Position - firstPosition) * intervalWidth);
                float width = (float)((item.LaneEnd - item.Position) * intervalWidth);
                // The row is the lane's printed row relative to the current band; rows share a
                // one-pixel border, so each row steps rowHeight - 1.
                int row = item.FirstRow + item.Lane - currentRow;
                item.proposedLayoutRectangle = new System.Drawing.RectangleF(left, top + row * (rowHeight - 1), width, rowHeight - 1);
                // RowItemWidth is the item's own duration in pixels, without the label room kept
                // in its lane.
                item.RowItemWidth = (int)(item.RealDuration * intervalWidth);
                items.Add(item);
            }
        }

        /// <summary>
        /// Moves every item on the page up by one page of rows for the next vertical page in the
        /// same date window.
        /// </summary>
        private void MoveItemsUp()
        {
            foreach (TimeLineItem item in items)
            {
                item.proposedLayoutRectangle.Y -= rowsPerPage * rowHeight;
            }
        }

        /// <summary>
        /// Intercepts the print event.
        /// </summary>
        /// <param name="e">The arguments for this event.</param>
        protected override void OnPrintPage(System.Drawing.Printing.PrintPageEventArgs e)
        {
            // The first call paginates and starts at the top row; later calls move the item layout
            // up for the next band.
            if (currentPage == 0)
            {
                Paginate(e.Graphics);
                currentRow = 0;
            }
            else
            {
                this.MoveItemsUp();
            }

            // Counted before PrintPage is raised, so handlers and ReplaceTokens see the current
            // page number; pages out of range do not raise PrintPage.
            this.currentPage++;
            if (this.IsPageInRange(this.currentPage))
            {
                base.OnPrintPage(e);
            }
            Region oldClip = e.Graphics.Clip;
            System.Drawing.Rectangle bounds = printBounds;

            // The painted width is the page window's length in intervals times intervalWidth, so
            // the last page may be narrower; month intervals from March to September give 6 ×
            // intervalWidth.
            if (timeLine.BottomTier.Interval == TimeLineInterval.Year)
            {
                int years = pageEndDate.Year - pageStartDate.Year;
                bounds.Width = years * intervalWidth;
            }
            else if (timeLine.BottomTier.Interval == TimeLineInterval.Month)
            {
                int years = pageEndDate.Year - pageStartDate.Year;
                int months = years * 12 + (pageEndDate.Month - pageStartDate.Month);
                bounds.Width = months * intervalWidth;
            }
            else
            {
                long ticks = pageEndDate.Subtract(pageStartDate).Ticks;
                // A tick is 100 ns, so 10,000,000 ticks make one second. secondsPerInterval is multiplied to
                // match the tick count.
                float intervals = (float)ticks / (float)(timeLine.secondsPerInterval * 10000000L);
                // Second-based intervals allow a fractional count, truncated to whole pixels.
                bounds.Width = (int)(intervals * intervalWidth);
            }
            // The last band may hold fewer rows than rowsPerPage.
            int rowCount = rowsPerPage;
            if (currentRow + rowsPerPage > printedRows.Count)
            {
                rowCount = printedRows.Count - currentRow;
            }
            if (this.IsPageInRange(this.currentPage))
            {
                // The height covers the header and the rows, which share one-pixel borders: Margin
                // 50 and 10 rows of 20 give 51 + 200 - 9 = 242.
                bounds.Height = timeLine.Margin + 1 + rowCount * rowHeight - (rowCount - 1);
                System.Drawing.Region clip = new Region(bounds);
                e.Graphics.Clip = clip;
                StringFormat format = new StringFormat();
                format.FormatFlags |= StringFormatFlags.NoWrap;
                format.FormatFlags |= StringFormatFlags.FitBlackBox;
                format.LineAlignment = StringAlignment.Center;
                format.Trimming = StringTrimming.EllipsisCharacter;
                // A themed control without its header painter gets one built here from two bitmaps
                // stored with the TimeLine type, with magenta made transparent.
                if (timeLine.IsThemed && timeLine.dragHelper == null)
                {
                    System.Drawing.Bitmap firstBitmap = new Bitmap(typeof(TimeLine), global::b.a("ᒵᓎᓏᓝᓁᒹᒗᓋᓖᓙ"));
                    System.Drawing.Bitmap secondBitmap = new Bitmap(typeof(TimeLine), global::b.a("ᒻᓒᓐᓑᓝᓁᒹᒗᓋᓖᓙ"));
                    firstBitmap.MakeTransparent(Color.Magenta);
                    secondBitmap.MakeTransparent(Color.Magenta);
                    timeLine.dragHelper = new HeaderPainter(firstBitmap, secondBitmap, SystemColors.ControlText);
                }
                if (grayShading)
                {
                    timeLine.PaintBackground(e.Graphics, printBounds, timeLine.BackgroundImage, bounds, pageStartDate, intervalWidth, (int)scaleOffset - printBounds.Left);
                }
                // Grid lines go first, then rows, which advance currentRow, then the timescale,
                // all clipped to the page's drawn area.
                PaintGridLines(e.Graphics, printBounds);
                PaintRows(e.Graphics, printBounds, bounds, format);
                PaintTimescale(e.Graphics, bounds);
                clip.Dispose();
                clip = null;
                // Items are clipped to the area right of the group indents and row headers and
                // below the timescale, so a bar starting earlier cannot cover them.
                int itemsLeft = timeLine.GetItemsAreaLeft(printBounds.Left);
                clip = new Region(new Rectangle(itemsLeft, timeLine.Margin + bounds.Top + 1, bounds.Right - itemsLeft, bounds.Height - timeLine.Margin));
                e.Graphics.Clip = clip;
                PaintItems(e.Graphics, format, printBounds);
                clip.Dispose();
                clip = null;
                e.Graphics.Clip = oldClip;
                // The border is drawn after the clip is restored, so it stays whole.
                if (!grayShading)
                {
                    Utilities.DrawRectangleBorder(e.Graphics, Pens.Black, bounds);
                }
                else
                {
                    timeLine.DrawBorder(e.Graphics, bounds, null, BorderStyle.Flat);
                }
                // Headers and footers go in the margins around the page's margin bounds.
                PaintHeadersAndFooters(e.Graphics, e.MarginBounds, format);
                format.Dispose();
                format = null;
            }
            else
            {
                // A skipped page paints nothing but still advances currentRow, keeping the page
                // numbering in step with the printed pages.
                currentRow += rowCount;
            }

            // More rows left means another band in the same date window; otherwise rows restart
            // and, if the window has not reached EndDate, the next window begins where this one
            // ended.
            if (currentRow < printedRows.Count)
            {
                e.HasMorePages = true;
            }
            else
            {
                currentRow = 0;
                if (pageEndDate < EndDate)
                {
                    SetPageStartDate(pageEndDate);
                    // The new end is measured from the previous end, not from the shifted start,
                    // and is clamped to EndDate.
                    CalculatePageEndDate(pageEndDate, intervalsPerPage);
                    if (pageEndDate > EndDate)
                    {
                        pageEndDate = EndDate;
                    }
                    // Recomputing the scale offset also rebuilds the item list for the new window.
                    CalculateScaleOffset(e.Graphics);
                    e.HasMorePages = true;
                }
            }

            // Printing stops once the last requested page is done, even when more pages exist.
            if (PrinterSettings.PrintRange == PrintRange.SomePages && this.currentPage == PrinterSettings.ToPage)
            {
                e.HasMorePages = false;
            }
        }

        /// <summary>
        /// Occurs when paints the items of the TimeLine's client area.
        /// </summary>
        /// <param name="g">The graphics to draw on.</param>
        /// <param name="stringFormat">The format used to draw the text.</param>
        /// <param name="bounds">The bounds where to draw.</param>
        private void PaintItems(System.Drawing.Graphics g, System.Drawing.StringFormat stringFormat, System.Drawing.Rectangle bounds)
        {
            // Item text is drawn against the bottom of its bounds here; the shared format is set
            // back to centred alignment at the end.
            stringFormat.LineAlignment = StringAlignment.Far;
            // The base item and bar styles carry the control's resolved alpha settings.
            TimeLineFormatStyle itemStyle = new TimeLineFormatStyle(timeLine.ItemsFormatStyle, timeLine.ResolvedAlpha, timeLine.ResolvedBackColorAlphaMode, timeLine.ResolvedForeColorAlphaMode);
            TimeLineFormatStyle barStyle = new TimeLineFormatStyle(timeLine.ItemsBarFormatStyle, timeLine.ResolvedAlpha, timeLine.ResolvedBackColorAlphaMode, timeLine.ResolvedForeColorAlphaMode);
            int itemsLeft = timeLine.GetItemsAreaLeft(printBounds.Left);
            TimeLineFormatStyle plainStyle = new TimeLineFormatStyle();
            plainStyle.ForeColor = System.Drawing.Color.Black;
            plainStyle.BackColor = System.Drawing.Color.White;
            foreach (TimeLineItem item in items)
            {
                if (item.Visible_)
                {
                    // Only visible items that intersect the print bounds are drawn.
                    System.Drawing.Rectangle visibleBounds = System.Drawing.Rectangle.Intersect(bounds, Utilities.ToRectangle(item.proposedLayoutRectangle));
                    if (!visibleBounds.IsEmpty)
                    {
                        TimeLineFormatStyle style = itemStyle;
                        TimeLineFormatStyle itemBarStyle = barStyle;
                        TimeLineFormatStyle mergedStyle = style;
                        TimeLineFormatStyle mergedBarStyle = itemBarStyle;
                        int imageIndex = -1;
                        // Enabled conditions that match are applied in order. A merging condition
                        // layers on everything matched so far; a non-merging one restarts from the
                        // base style, dropping earlier matches. The last matching image index
                        // wins.
                        foreach (TimeLineFormatCondition condition in TimeLine.FormatConditions)
                        {
                            if (condition.Enabled && condition.IsValid(item))
                            {
                                if (condition.ImageIndex != -1)
                                {
                                    imageIndex = condition.ImageIndex;
                                }
                                if (condition.AllowMerge)
                                {
                                    mergedStyle = mergedStyle.Override(condition.FormatStyle);
                                    mergedBarStyle = mergedBarStyle.Override(condition.ItemsBarFormatStyle);
                                }
                                else
                                {
                                    mergedStyle = style.Override(condition.FormatStyle);
                                    mergedBarStyle = itemBarStyle.Override(condition.ItemsBarFormatStyle);
                                }
                            }
                        }
                        style = mergedStyle;
                        itemBarStyle = mergedBarStyle;
                        // The item's own styles are applied last, unless they hold resource
                        // values.
                        if (item.FormatStyle != null && !item.FormatStyle.HasResourceValues())
                        {
                            style = style.Override(item.FormatStyle);
                        }
                        if (item.ItemBarFomatStyle != null && !item.ItemBarFomatStyle.HasResourceValues())
                        {
                            itemBarStyle = itemBarStyle.Override(item.ItemBarFomatStyle);
                        }
                        // In black and white, the text style becomes plain black on white while
                        // the bar style is kept, and a black border is drawn around the item.
                        if (!grayShading)
                        {
                            style = plainStyle;
                        }
                        // An item's own image index overrides any from conditions.
                        if (item.ImageIndex != -1)
                        {
                            imageIndex = item.ImageIndex;
                        }
                        timeLine.CreateExtraBuffer(g, stringFormat, item, imageIndex, itemsLeft, style, itemBarStyle, bounds);
                        if (!grayShading)
                        {
                            Utilities.DrawRectangleBorder(g, Pens.Black, Utilities.ToRectangle(item.proposedLayoutRectangle));
                        }
                        style.ResetCache();
                        itemBarStyle.ResetCache();
                    }
                }
            }
            stringFormat.LineAlignment = StringAlignment.Center;
            itemStyle.ResetCache();
            barStyle.ResetCache();
        }

        /// <summary>
        /// Occurs when paints the headers and the footers of the page.
        /// </summary>
        /// <param name="g">Graphics object.</param>
        /// <param name="area">The area of the page.</param>
        private void PaintHeadersAndFooters(System.Drawing.Graphics g, System.Drawing.Rectangle area, System.Drawing.StringFormat stringFormat)
        {
            // Draws the six page texts in the margins: headers end at area.Top and footers start
            // at its bottom; left texts align to the left edge, centre texts are centred and right
            // texts end at the right edge.
            Size size = Size.Empty;
            System.Drawing.Rectangle bounds = System.Drawing.Rectangle.Empty;
            // Fonts and brushes come from the header and footer format styles, with black as the
            // fallback text color.
            Font headerFont = PageHeaderFormatStyle.GetStyleFont(PageHeaderFont);
            Font footerFont = PageFooterFormatStyle.GetStyleFont(PageFooterFont);
            System.Drawing.Brush headerBrush = PageHeaderFormatStyle.GetForeColorBrush(System.Drawing.Color.Black);
            System.Drawing.Brush footerBrush = PageFooterFormatStyle.GetForeColorBrush(System.Drawing.Color.Black);
            if (PageHeaderLeft.Length > 0)
            {
                string headerLeftText = ReplaceTokens(pageHeaderLeft);
                size = g.MeasureString(headerLeftText, headerFont, 0, stringFormat).ToSize();
                bounds = new System.Drawing.Rectangle(area.Left, area.Top - size.Height, size.Width + 1, size.Height + 1);
                g.DrawString(headerLeftText, headerFont, headerBrush, bounds, stringFormat);
            }
            if (PageHeaderCenter.Length > 0)
            {
                string headerCenterText = ReplaceTokens(pageHeaderCenter);
                size = g.MeasureString(headerCenterText, headerFont, 0, stringFormat).ToSize();
                // With area.Left 100, area.Width 650 and a text 200 wide, the centred text starts
                // at 100 + 225 = 325.
                bounds = new System.Drawing.Rectangle(area.Left + (area.Width - size.Width) / 2, area.Top - size.Height, size.Width + 1, size.Height + 1);
                g.DrawString(headerCenterText, headerFont, headerBrush, bounds, stringFormat);
            }
            if (PageFooterLeft.Length > 0)
            {
                string footerLeftText = ReplaceTokens(pageFooterLeft);
                size = g.MeasureString(footerLeftText, footerFont, 0, stringFormat).ToSize();
                bounds = new System.Drawing.Rectangle(area.Left, area.Top + area.Height, size.Width + 1, size.Height + 1);
                g.DrawString(footerLeftText, footerFont, footerBrush, bounds, stringFormat);
            }
            if (PageFooterCenter.Length > 0)
            {
                string footerCenterText = ReplaceTokens(pageFooterCenter);
                size = g.MeasureString(footerCenterText, footerFont, 0, stringFormat).ToSize();
                bounds = new System.Drawing.Rectangle(area.Left + (area.Width - size.Width) / 2, area.Top + area.Height, size.Width + 1, size.Height + 1);
                g.DrawString(footerCenterText, footerFont, footerBrush, bounds, stringFormat);
            }
            // The right-to-left flag makes near alignment the right side of each box; the flag
            // stays on the shared format, which OnPrintPage disposes right after this call.
            stringFormat.FormatFlags |= StringFormatFlags.DirectionRightToLeft;
            if (PageHeaderRight.Length > 0)
            {
                string headerRightText = ReplaceTokens(pageHeaderRight);
                size = g.MeasureString(headerRightText, headerFont, 0, stringFormat).ToSize();
                bounds = new System.Drawing.Rectangle(area.Left + area.Width - size.Width, area.Top - size.Height, size.Width + 1, size.Height + 1);
                g.DrawString(headerRightText, headerFont, headerBrush, bounds, stringFormat);
            }
            if (PageFooterRight.Length > 0)
            {
                string footerRightText = ReplaceTokens(pageFooterRight);
                size = g.MeasureString(footerRightText, footerFont, 0, stringFormat).ToSize();
                bounds = new System.Drawing.Rectangle(area.Left + area.Width - size.Width, area.Top + area.Height, size.Width + 1, size.Height + 1);
                g.DrawString(footerRightText, footerFont, footerBrush, bounds, stringFormat);
            }
            PageHeaderFormatStyle.ResetCache();
            PageFooterFormatStyle.ResetCache();
        }

        /// <summary>
        /// Occurs when paints the grid lines.
        /// </summary>
        /// <param name="g">Graphics object.</param>
        private void PaintGridLines(System.Drawing.Graphics g, System.Drawing.Rectangle bounds)
        {
            // Draws vertical lines at each interval from scaleOffset and horizontal lines at each
            // row border from the header's bottom, in the control's grid color, or black in black
            // and white.
            if (TimeLine.GridLines == GridLines.None)
            {
                return;
            }
            System.Drawing.Pen pen = null;
            if (grayShading)
            {
                pen = new Pen(timeLine.GridLineColor);
            }
            else
            {
                pen = new Pen(Color.Black);
            }

            if (TimeLine.GridLineStyle == GridLineStyle.SmallDots)
            {
                pen.DashStyle = DashStyle.Dot;
            }
            if (TimeLine.GridLines == GridLines.Vertical || TimeLine.GridLines == GridLines.Both)
            {
                // Starting at scaleOffset keeps lines on interval boundaries: with scaleOffset 58
                // and 84 per interval, lines fall at 58, 142, 226 and on; the page clip hides the
                // part outside the page.
                int x = (int)scaleOffset;
                int top = bounds.Top + TimeLine.Margin + 1;
                int bottom = bounds.Bottom;
                for (; x <= bounds.Right; x += intervalWidth)
                {
                    g.DrawLine(pen, x, top, x, bottom);
                }
            }
            if (TimeLine.GridLines == GridLines.Horizontal || timeLine.GridLines == GridLines.Both)
            {
                int left = bounds.Left;
                int y = timeLine.Margin + 1 + bounds.Top;
                int right = bounds.Right;
                // Stepping by rowHeight - 1 follows the rows, which share a one-pixel border.
                for (; y <= bounds.Bottom; y += rowHeight - 1)
                {
                    g.DrawLine(pen, left, y, right, y);
                }
            }
            pen.Dispose();
            pen = null;
        }

        /// <summary>
        /// Occurs when paints the headers items area.
        /// </summary>
        /// <param name="g">Graphics object.</param>
        /// <param name="area">Page to draw in.</param>
        /// <param name="bounds">The bounds where to draw.</param>
        /// <param name="stringFormat">The format used to draw the text.</param>
        private void PaintRows(System.Drawing.Graphics g, System.Drawing.Rectangle area, System.Drawing.Rectangle bounds, System.Drawing.StringFormat stringFormat)
        {
            // Paints the current band from currentRow down until the next row would pass
            // bounds.Bottom, and leaves currentRow at the first row not painted.
            if (printedRows == null || printedRows.Count == 0)
            {
                return;
            }
            // rowsTop is the top of the rows area; row headers carried over from an earlier page
            // are clamped to it.
            int top = timeLine.Margin + area.Top + 1;
            int rowsTop = top;
            RowInfo previousRow = null;
            TimeLineFormatStyle groupStyle = new TimeLineFormatStyle(PredefinedStyle.GroupRow);
            groupStyle = groupStyle.FullOverride(timeLine.GroupRowsFormatStyle);
            TimeLineFormatStyle headerStyle = new TimeLineFormatStyle(PredefinedStyle.RowHeader);
            headerStyle = headerStyle.FullOverride(timeLine.RowHeadersFormatStyle);
            TimeLineGroup group = null;
            // In black and white, group rows and row headers are black on white with no gradient.
            if (!grayShading)
            {
                groupStyle.ForeColor = System.Drawing.Color.Black;
                headerStyle.ForeColor = System.Drawing.Color.Black;
                groupStyle.BackColor = System.Drawing.Color.White;
                groupStyle.BackColorGradient = System.Drawing.Color.White;
                headerStyle.BackColor = System.Drawing.Color.White;
                headerStyle.BackColorGradient = System.Drawing.Color.White;
            }

            try
            {
                for (int index = 0; index < printedRows.Count; index++)
                {
                    Janus.Windows.TimeLine.Internal.RowInfo row = (Janus.Windows.TimeLine.Internal.RowInfo)printedRows[index];
                    // The row that would overflow is where the next page starts.
                    if (top + rowHeight > bounds.Bottom)
                    {
                        currentRow = index;
                        break;
                    }
                    // Rows before currentRow belong to earlier pages and take no space here.
                    if (index >= currentRow)
                    {
                        if (row.RowType == RowType.Group)
                        {
                            group = TimeLine.Groups[row.Node.Group.Index];
                            PaintGroupRow(g, area, top, row, stringFormat, previousRow, group, groupStyle, bounds);
                        }
                        else
                        {
                            if (row.GroupRow != null)
                            {
                                // Only the first row of a header block has a header rectangle, so
                                // each header is painted once.
                                if (row.GroupRowHeaderRectangle != System.Drawing.Rectangle.Empty)
                                {
                                    PaintRowHeader(g, top, rowsTop, row, row.GroupRow, previousRow, stringFormat, headerStyle, bounds);
                                }
                            }
                            // Record rows get their background from the control.
                            timeLine.PaintRowBackground(g, area, row, top, row.GroupIndex, false, groupStyle, !grayShading);
                        }
                        top += rowHeight - 1;
                        previousRow = row;
                    }
                    else
                    {
                        // A row header that starts on an earlier page but spans rows on this one
                        // is drawn with top moved up by the rows already printed; PaintRowHeader
                        // clamps its content to rowsTop.
                        if (row.GroupRow != null)
                        {
                            // A three-lane header at index 40 with 20-pixel rows is 58 pixels
                            // high; 58 / 19 is 3 and 40 + 3 > 42, so with currentRow 42 it is
                            // drawn 38 pixels higher.
                            if (index + row.GroupRowHeaderRectangle.Height / (rowHeight - 1) > currentRow)
                            {
                                top -= (currentRow - index) * (rowHeight - 1);
                                if (row.GroupRowHeaderRectangle != System.Drawing.Rectangle.Empty)
                                {
                                    PaintRowHeader(g, top, rowsTop, row, row.GroupRow, previousRow, stringFormat, headerStyle, bounds);
                                }
                                top += (currentRow - index) * (rowHeight - 1);
                            }
                        }
                    }
                    // Each painted row moves currentRow past itself, so a full pass leaves it at
                    // the row count.
                    if (index == currentRow)
                    {
                        currentRow = index + 1;
                    }
                }
                // With groups, a closing line is drawn under the last row when it is a record row.
                if (previousRow != null)
                {
                    if (TimeLine.Groups.Count > 0)
                    {
                        if (previousRow.RowType == RowType.Record)
                        {
                            if (grayShading)
                            {
                                g.DrawLine(SystemPens.ControlDark, area.Left, top + 1, area.Width, top + 1);
                            }
                            else
                            {
                                g.DrawLine(Pens.Black, area.Left, top + 1, area.Width, top + 1);
                            }
                        }
                    }
                }
            }
            catch (System.Exception ex)
            {
                // An exception while painting is shown in a message box and the rest of the band
                // stays unpainted.
                System.Windows.Forms.MessageBox.Show(ex.ToString());
            }

            groupStyle.ResetCache();
        }

        /// <summary>
        /// Occurs when paints a single row.
        /// </summary>
        /// <param name="g">Graphics object.</param>
        /// <param name="area">Page to draw in.</param>
        private void PaintGroupRow(System.Drawing.Graphics g, System.Drawing.Rectangle area, int top, Janus.Windows.TimeLine.Internal.RowInfo row, System.Drawing.StringFormat stringFormat, Janus.Windows.TimeLine.Internal.RowInfo previousRow, TimeLineGroup group, TimeLineFormatStyle groupStyle, System.Drawing.Rectangle bounds)
        {
            // Paints a group row indented by its level, with the indent area filled, borders,
            // image, caption and expand box, and stores its bounds on the row.
            object value = row.Node.Item;
            int level = group.Index;
            TimeLineGroupRow groupRow = timeLine.GetGroupRow(value, level, row.Parent);
            int left = area.Left + timeLine.GroupIndent * level;
            System.Drawing.Rectangle rowBounds = new Rectangle(left, top, area.Width + 1, rowHeight);
            // The 14-pixel expand box is centred in the indent column: GroupIndent 20 at level 1
            // on a left edge of 100 puts it at x 124, and 20-pixel rows put it 3 pixels down.
            System.Drawing.Rectangle expandBounds = new Rectangle(left + (timeLine.GroupIndent - 14) / 2 + level, top + (rowHeight - 14) / 2, 14, 14);
            row.SetBounds(rowBounds);
            row.GroupRowRectangle = expandBounds;
            // Styles layer from the shared group style, then the group's, then the group row's
            // own, each skipped when it holds resource values.
            TimeLineFormatStyle style = groupStyle;
            if (!group.FormatStyle.HasResourceValues())
            {
                style = style.Override(group.FormatStyle);
            }
            if (!groupRow.FormatStyle.HasResourceValues())
            {
                style = style.Override(groupRow.FormatStyle);
            }
            System.Drawing.Rectangle textBounds = new Rectangle(left + timeLine.GroupIndent + 5, rowBounds.Top, rowBounds.Width - left + 1, rowHeight);
            System.Drawing.Rectangle imageBounds = textBounds;
            // Borders are black in black and white, otherwise a darker shade of the gradient
            // color, or of the back color when there is no gradient.
            System.Drawing.Pen pen = null;
            if (!grayShading)
            {
                pen = new Pen(Color.Black);
            }
            else
            {
                if (!style.BackColorGradient.IsEmpty)
                {
                    pen = new Pen(ControlPaint.Dark(style.BackColorGradient, 0f));
                }
                else
                {
                    pen = new Pen(ControlPaint.Dark(style.BackColor, 0f));
                }
            }
            // Indented rows fill the area left of the indent with the style of the children's
            // group; the brush is sized to the full width so its gradient matches the row's.
            // Vertical lines mark each ancestor indent except the outermost.
            if (level > 0)
            {
                System.Drawing.Rectangle indentBounds = new Rectangle(area.Left, rowBounds.Top, left, rowHeight);
                System.Drawing.Rectangle fillBounds = indentBounds;
                fillBounds.Width = area.Width;
                TimeLineGroup parentGroup = row.Node.Children.Group;
                TimeLineFormatStyle parentStyle = groupStyle;
                if (!parentGroup.FormatStyle.HasResourceValues())
                {
                    parentStyle = parentStyle.Override(parentGroup.FormatStyle);
                }
                System.Drawing.Brush brush = parentStyle.GetBackColorBrush(fillBounds);
                if (brush != null)
                {
                    g.FillRectangle(brush, indentBounds);
                }
                if (parentStyle.BackgroundImage != null)
                {
                    timeLine.DrawBackgroundImage(g, fillBounds, parentStyle.BackgroundImage, parentStyle.BackgroundImageDrawMode, indentBounds);
                }
                parentStyle.ResetCache();
                for (int lineIndex = level - 1; lineIndex > 0; lineIndex--)
                {
                    int lineX = area.Left + lineIndex * timeLine.GroupIndent;
                    g.DrawLine(pen, lineX, top, lineX, top + rowHeight - 1);
                }
            }
            System.Drawing.Brush rowBrush = style.GetBackColorBrush(rowBounds);
            if (rowBrush != null)
            {
                g.FillRectangle(rowBrush, rowBounds);
            }
            if (style.BackgroundImage != null)
            {
                timeLine.DrawBackgroundImage(g, rowBounds, style.BackgroundImage, style.BackgroundImageDrawMode, bounds);
            }
            // The top border is drawn only when another row precedes this one on the page.
            if (previousRow != null)
            {
                g.DrawLine(pen, rowBounds.Left, rowBounds.Top, rowBounds.Right, rowBounds.Top);
            }
            g.DrawLine(pen, rowBounds.Left, rowBounds.Bottom - 1, rowBounds.Right, rowBounds.Bottom - 1);
            if (level > 0)
            {
                g.DrawLine(pen, rowBounds.Left, rowBounds.Top, rowBounds.Left, rowBounds.Bottom - 1);
            }
            if (rowBounds.Width < 0)
            {
                return;
            }
            System.Drawing.Image image = timeLine.GetImageByGroupRow(groupRow);
            if (image != null)
            {
                // Text starts after the image plus a two-pixel gap.
                System.Drawing.Size imageSize = image.Size;
                g.DrawImage(image, imageBounds.X, imageBounds.Y + (imageBounds.Height - imageSize.Height) / 2, imageSize.Width, imageSize.Height);
                textBounds.X += imageSize.Width + 2;
            }

            System.Drawing.Brush textBrush = style.GetForeColorBrush(TimeLine.ForeColor);
            string caption = groupRow.GroupCaption;
            // A two-character sequence in the caption is replaced by another string before
            // drawing.
            caption = caption.Replace(global::b.a("ᑶᑳ"), global::b.a("ᒉ"));
            if (caption.Length > 0 && textBrush != null)
            {
                g.DrawString(caption, style.GetStyleFont(timeLine.Font), textBrush, textBounds, stringFormat);
            }
            // An empty fore color is filled with the control's before the expand box is drawn with
            // this style.
            if (style.ForeColor.IsEmpty)
            {
                style.ForeColor = TimeLine.ForeColor;
            }
            if (PrintExpandBox)
            {
                PaintExpandBox(g, expandBounds, style, row.Expanded, false);
            }
            style.ResetCache();
        }

        /// <summary>
        /// Occurs when paints a single row header.
        /// </summary>
        /// <param name="g">Graphics object.</param>
        /// <param name="groupRow">The group row shown in the header.</param>
        private void PaintRowHeader(System.Drawing.Graphics g, int top, int rowsTop, Janus.Windows.TimeLine.Internal.RowInfo row, TimeLineGroupRow groupRow, Janus.Windows.TimeLine.Internal.RowInfo previousRow, System.Drawing.StringFormat stringFormat, TimeLineFormatStyle headerStyle, System.Drawing.Rectangle bounds)
        {
            // Paints the row header of a block of record rows. Its rectangle comes from
            // AddItemRows; only its Y is set here, from top, and stored back on the row.
            int level = groupRow.Group.Index;
            TimeLineGroup group = groupRow.Group;
            System.Drawing.Rectangle headerBounds = row.GroupRowHeaderRectangle;
            headerBounds.Y = top;
            row.GroupRowHeaderRectangle = headerBounds;
            // A header continued from an earlier page may start above the rows area; its text and
            // box are drawn from rowsTop so they stay visible.
            if (top < rowsTop)
            {
                top = rowsTop;
            }
            System.Drawing.Rectangle expandBounds = System.Drawing.Rectangle.Empty;
            int expandWidth = 0;
            // The expand box takes 16 pixels at the header's left when both header expanding and
            // expand boxes are allowed.
            if (timeLine.AllowExpandRowHeader && PrintExpandBox)
            {
                expandBounds = new Rectangle(headerBounds.Left + (timeLine.GroupIndent - 14) / 2 + level, top + (rowHeight - 14) / 2, 14, 14);
                expandWidth = 16;
            }
            row.GroupRowRectangle = expandBounds;
            TimeLineFormatStyle style = headerStyle;
            if (!group.FormatStyle.HasResourceValues())
            {
                style = style.Override(group.FormatStyle);
            }
            if (!groupRow.FormatStyle.HasResourceValues())
            {
                style = style.Override(groupRow.FormatStyle);
            }
            System.Drawing.Rectangle contentBounds = new Rectangle(headerBounds.Left + expandWidth, top, headerBounds.Width - expandWidth, rowHeight);
            System.Drawing.Rectangle textBounds = contentBounds;
            System.Drawing.Pen pen = null;
            if (!grayShading)
            {
                pen = new Pen(Color.Black);
            }
            else
            {
                if (!style.BackColorGradient.IsEmpty)
                {
                    pen = new Pen(ControlPaint.Dark(style.BackColorGradient, 0f));
                }
                else
                {
                    pen = new Pen(ControlPaint.Dark(style.BackColor, 0f));
                }
            }
            System.Drawing.Brush brush;
            System.Drawing.Color backColor;
            // Shaded headers are drawn as buttons using the gradient color when set, else the back
            // color; in black and white they are a white box with a black border.
            if (grayShading)
            {
                brush = style.GetBackColorBrush(headerBounds);
                backColor = style.BackColor;
                if (!style.BackColorGradient.IsEmpty)
                {
                    backColor = style.BackColorGradient;
                }
                timeLine.ScrollBarStyle.DrawButton(g, headerBounds, false, false, timeLine.HeaderAppearance, backColor, brush);
            }
            else
            {
                g.FillRectangle(Brushes.White, headerBounds);
                Utilities.DrawRectangleBorder(g, pen, headerBounds);
            }
            if (previousRow != null)
            {
                g.DrawLine(pen, headerBounds.Left, headerBounds.Top, headerBounds.Right - 1, headerBounds.Top);
            }
            if (headerBounds.Width < 0)
            {
                return;
            }
            System.Drawing.Image image = timeLine.GetImageByGroupRow(groupRow);
            if (image != null)
            {
                // An image is inset 4 pixels, and the text moves past it by the image width plus
                // 8.
                System.Drawing.Size imageSize = image.Size;
                contentBounds.Inflate(-4, 0);
                g.DrawImage(image, contentBounds.X, contentBounds.Y + (contentBounds.Height - imageSize.Height) / 2, imageSize.Width, imageSize.Height);
                textBounds.X += imageSize.Width + 8;
                textBounds.Width -= (imageSize.Width + 8);
            }

            System.Drawing.Brush textBrush = style.GetForeColorBrush(timeLine.ForeColor);
            string caption = groupRow.GroupCaption;
            caption = caption.Replace(global::b.a("ᑶᑳ"), global::b.a("ᒉ"));
            if (caption.Length > 0 && textBrush != null)
            {
                g.DrawString(caption, style.GetStyleFont(timeLine.Font), textBrush, textBounds, stringFormat);
            }

            if (timeLine.AllowExpandRowHeader && PrintExpandBox)
            {
                PaintExpandBox(g, expandBounds, style, row.Node.Expanded, true);
            }
        }

        /// <summary>
        /// Occurs when draws a plus/minus box area.
        /// </summary>
        /// <param name="g">Graphics object.</param>
        /// <param name="area">Area to draw plus/minus box in.</param>
        /// <param name="style">Visual settings.</param>
        /// <param name="expanded">True to display a minus sign; false to display a plus sign.</param>
        /// <param name="isHeader">True if the current area is a row header one.</param>
        private void PaintExpandBox(System.Drawing.Graphics g, System.Drawing.Rectangle area, TimeLineFormatStyle style, bool expanded, bool isHeader)
        {
            // Shaded printing uses the control's expander drawing. In black and white, a border
            // goes around area, and a centred 11-pixel box shrunk by 2 on each side holds the
            // sign.
            if (grayShading)
            {
                timeLine.DrawExpanderButton(g, area, timeLine.HeaderAppearance, style, VisualStyle.Standard, expanded, isHeader, false, false);
                return;
            }
            System.Drawing.Rectangle box = new Rectangle(0, 0, 10, 10);
            box.X = area.X + (area.Width - box.Width) / 2;
            box.Y = area.Y + (area.Height - box.Height) / 2;
            box.Width += 1;
            box.Height += 1;
            Utilities.DrawRectangleBorder(g, Pens.Black, area);
            box.Inflate(-2, -2);
            // Header boxes use a bitmap for the expanded or collapsed state; when LoadBitmap
            // returns null, nothing more is drawn.
            if (isHeader)
            {
                System.Drawing.Image image = null;
                if (expanded)
                {
                    image = Utilities.LoadBitmap(global::b.a("ᓎᓡᓙᓊᓗᓍᓎᓍᒗᓋᓖᓙ"));
                }
                else
                {
                    image = Utilities.LoadBitmap(global::b.a("ᓌᓘᓕᓕᓊᓙᓜᓎᓍᒗᓋᓖᓙ"));
                }
                if (image != null)
                {
                    box.Offset(-1, -1);
                    g.DrawImageUnscaled(image, box);
                    return;
                }
            }
            else
            {
                // A minus line, plus a vertical line when collapsed. For an area of (124, 103, 14,
                // 14) the inner box is (128, 107, 7, 7): the horizontal line runs at y 110 from
                // 128 to 134, and the vertical line at x 131 from 107 to 113.
                g.DrawLine(Pens.Black, box.Left, box.Top + box.Height / 2, box.Right - 1, box.Top + box.Height / 2);
                if (!expanded)
                {
                    g.DrawLine(Pens.Black, box.Left + box.Width / 2, box.Top, box.Left + box.Width / 2, box.Bottom - 1);
                }
            }
        }
		#endregion
    }
}
