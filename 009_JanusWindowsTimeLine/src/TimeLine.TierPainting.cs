using System.ComponentModel;
using System.Drawing;
using Janus.Windows.TimeLine.Internal;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System;
using Janus.Windows.Common.Layouts;
using System.Globalization;
namespace Janus.Windows.TimeLine
{
	#region TimeLine
	
	/// <summary>
	/// Represents a control that allows its users to view scheduling activity over a period of time.
	/// The component offers extensive appearance, formatting and data-binding capabilities.
	/// </summary>
	public partial class TimeLine : Janus.Windows.TimeLine.ScrollableBase, ITimeLineOwner, IHourRangeOwner, IDropListOwner, ITimeLineFieldOwner, ISupportInitialize, IJanusXmlLayoutsSupport, Janus.Windows.Common.IJanusControl, Janus.Windows.Common.IJanusFieldOwner, Janus.Windows.Common.ITextBoxOwner
	{		
		#region Internal methods
		/// <summary>
		/// Draws one group row. group.Index sets the indent depth: each level moves the row right
		/// by groupIndent pixels. With groupIndent = 20 and Index 2, the row starts 40 px in and the 14x14 glyph
		/// sits at x + 45.
		/// </summary>
		internal void PaintGroupRow(Graphics graphics, Rectangle rectangle, int number, RowInfo jnsq, StringFormat stringFormat, RowInfo jnsq2, bool isGroupSelected, VisualStyle visualStyle, TimeLineGroup group, TimeLineFormatStyle formatStyle, Rectangle colClipRectangle)
		{
			object collection = jnsq.Node.Item;
			int num = group.Index;
			TimeLineGroupRow timeLineGroupRow = jnsq.GroupRow;
			
			int num2 = rectangle.Left + this.groupIndent * num;
			Rectangle rect2 = new Rectangle(num2, number, rectangle.Width + 1, this.RowHeight);
			Rectangle rect3 = new Rectangle(num2 + (this.groupIndent - 14) / 2 + num, number + (this.RowHeight - 14) / 2, 14, 14);
			jnsq.SetBounds(rect2);
			jnsq.GroupRowRectangle = rect3;
			TimeLineFormatStyle formatStyle2 = formatStyle;
			// Style precedence is base, then group, then row, and the selection style last, so
			// later styles override earlier ones.
			if (!group.FormatStyle.HasResourceValues())
			{
				formatStyle2 = formatStyle2.Override(group.FormatStyle);
			}
			if (!timeLineGroupRow.FormatStyle.HasResourceValues())
			{
				formatStyle2 = formatStyle2.Override(timeLineGroupRow.FormatStyle);
			}
			// Taken before the selection styles are merged, so the expand glyph is drawn without
			// selection colours.
			TimeLineFormatStyle timeLineFormatStyle = formatStyle2;
			if (jnsq.IsSelected)
			{
				// The selection style applies when the control has focus or HideSelection is
				// Highlight. An unfocused control uses selectedInactiveFormatStyle only with HighlightInactive and
				// otherwise shows no highlight.
				if (!base.ContainsFocus && this.hideSelection != HideSelection.Highlight)
				{
					if (this.hideSelection == HideSelection.HighlightInactive)
					{
						formatStyle2 = formatStyle2.Override(this.selectedInactiveFormatStyle);
					}
				}
				else
				{
					formatStyle2 = formatStyle2.Override(this.selectedFormatStyle);
				}
			}
			Rectangle rectangle2 = new Rectangle(num2 + this.groupIndent + 5, rect2.Top, rect2.Width - num2 + 1, this.RowHeight);
			Rectangle rectangle3 = rectangle2;
			Pen pen = null;
			if (isGroupSelected)
			{
				pen = this.dragHelper.GetTabColorPen(visualStyle);
			}
			else if (!formatStyle2.BackColorGradient.IsEmpty)
			{
				pen = new Pen(ControlPaint.Dark(formatStyle2.BackColorGradient, 0f));
			}
			else
			{
				pen = new Pen(ControlPaint.Dark(formatStyle2.BackColor, 0f));
			}
			// Nested rows paint the indent strip to their left. The brush rectangle spans the full
			// row width so gradients line up with the row itself.
			if (num > 0)
			{
				Rectangle rectangle4 = new Rectangle(rectangle.Left, rect2.Top, num2, this.RowHeight);
				if (!isGroupSelected)
				{
					Rectangle rectangle5 = rectangle4;
					rectangle5.Width = rectangle.Width;
					TimeLineGroup timescaleCollection = jnsq.Node.Group;
					TimeLineFormatStyle timeLineFormatStyle2 = formatStyle;
					if (!timescaleCollection.FormatStyle.IsResourceEmpty())
					{
						timeLineFormatStyle2 = timeLineFormatStyle2.Override(timescaleCollection.FormatStyle);
					}
					Brush brush = timeLineFormatStyle2.GetBackColorBrush(rectangle5);
					if (brush != null)
					{
						graphics.FillRectangle(brush, rectangle4);
					}
					if (timeLineFormatStyle2.BackgroundImage != null)
					{
						this.DrawBackgroundImage(graphics, rectangle5, timeLineFormatStyle2.BackgroundImage, timeLineFormatStyle2.BackgroundImageDrawMode, rectangle4);
					}
					timeLineFormatStyle2.ResetCache();
				}
				else
				{
					Rectangle rectangle6 = rectangle4;
					rectangle6.Width = rectangle.Width;
					graphics.FillRectangle(this.dragHelper.GetHeaderBackGroundBrush(rectangle6, visualStyle), rectangle4);
				}
				// Separators go between ancestor indent columns only: none at the left edge (i =
				// 0), and the row's own left border is drawn at 133.
				for (int i = num - 1; i > 0; i--)
				{
					int num3 = rectangle.Left + i * this.groupIndent;
					graphics.DrawLine(pen, num3, number, num3, number + this.RowHeight - 1);
				}
			}
			if (isGroupSelected && !jnsq.IsSelected)
			{
				graphics.FillRectangle(this.dragHelper.GetHeaderBackGroundBrush(rect2, visualStyle), rect2);
			}
			else
			{
				Brush brush = formatStyle2.GetBackColorBrush(rect2);
				if (brush != null)
				{
					graphics.FillRectangle(brush, rect2);
				}
				if (formatStyle2.BackgroundImage != null)
				{
					this.DrawBackgroundImage(graphics, rect2, formatStyle2.BackgroundImage, formatStyle2.BackgroundImageDrawMode, colClipRectangle);
				}
			}
			// The top border is drawn only when jnsq2 is passed; the bottom border is always
			// drawn.
			if (jnsq2 != null)
			{
				graphics.DrawLine(pen, rect2.Left, rect2.Top, rect2.Right, rect2.Top);
			}
			graphics.DrawLine(pen, rect2.Left, rect2.Bottom - 1, rect2.Right, rect2.Bottom - 1);
			if (num > 0)
			{
				graphics.DrawLine(pen, rect2.Left, rect2.Top, rect2.Left, rect2.Bottom - 1);
			}
			// A negative width stops here, after background and borders but before image, caption
			// and glyph.
			if (rect2.Width < 0)
			{
				return;
			}
			Image image = this.GetImageByGroupRow(timeLineGroupRow);
			if (image != null)
			{
				Size size = image.Size;
				graphics.DrawImage(image, rectangle3.X, rectangle3.Y + (rectangle3.Height - size.Height) / 2, size.Width, size.Height);
				// The caption moves right by the image width plus a 2 px gap.
				rectangle2.X += size.Width + 2;
			}
			Font font = formatStyle2.GetStyleFont(this.Font);
			Brush brush2 = formatStyle2.GetForeColorBrush(this.ForeColor);
			string text = timeLineGroupRow.GroupCaption;
			text = text.Replace("&&", "&");
			if (text.Length > 0 && brush2 != null)
			{
				graphics.DrawString(text, formatStyle2.GetStyleFont(this.Font), brush2, rectangle2, stringFormat);
			}
			// The glyph needs a fore colour, so the control's ForeColor fills in when the style
			// has none.
			if (timeLineFormatStyle.ForeColor.IsEmpty)
			{
				timeLineFormatStyle.ForeColor = this.ForeColor;
			}
			this.DrawExpanderButton(graphics, rect3, this.appearance, timeLineFormatStyle, visualStyle, jnsq.Expanded, false, isGroupSelected, jnsq.Pressed);
			formatStyle2.ResetCache();
			timeLineFormatStyle.ResetCache();
		}
		[
		Description("Specifies which rule is used to determine the first calendar week of the year."),
		Category("Timescale"),
		DefaultValue(CalendarWeekRule.FirstDay)
		]
		public CalendarWeekRule WeekRule
		{
			get
			{
				return this.calendarWeekRule;
			}
			set
			{
				if (this.calendarWeekRule != value)
				{
					this.calendarWeekRule = value;
					base.Invalidate();
				}
			}
		}
		[
		Description("The first day of the week displayed in the DropDownCalendar."),
		DefaultValue(DayOfWeek.Sunday),
		Category("Working Time")
		]
		public DayOfWeek FirstDayOfWeek
		{
			get
			{
				return this.firstDayOfWeek;
			}
			set
			{
				if (this.firstDayOfWeek != value)
				{
					this.firstDayOfWeek = value;
				}
			}
		}
		/// <summary>
		/// Numbers System.DayOfWeek 1 to 7 with Sunday as 1, matching b so the two can be
		/// subtracted.
		/// </summary>
		private int a(System.DayOfWeek A0)
		{
			System.DayOfWeek dayOfWeek = A0;
			switch (dayOfWeek)
			{
			case System.DayOfWeek.Monday:
				{
					return 2;
				}
			case System.DayOfWeek.Tuesday:
				{
					return 3;
				}
			case System.DayOfWeek.Wednesday:
				{
					return 4;
				}
			case System.DayOfWeek.Thursday:
				{
					return 5;
				}
			case System.DayOfWeek.Friday:
				{
					return 6;
				}
			case System.DayOfWeek.Saturday:
				{
					return 7;
				}
			default:
				{
					return 1;
				}
			}
		}
		/// <summary>
		/// Any value outside the seven days falls back to the current culture's first day of week.
		/// </summary>
		private System.DayOfWeek a(DayOfWeek A0)
		{
			DayOfWeek dayOfWeek = A0;
			switch (dayOfWeek)
			{
			case DayOfWeek.Monday:
				{
					return System.DayOfWeek.Monday;
				}
			case DayOfWeek.Tuesday:
				{
					return System.DayOfWeek.Tuesday;
				}
			case DayOfWeek.Wednesday:
				{
					return System.DayOfWeek.Wednesday;
				}
			case DayOfWeek.Thursday:
				{
					return System.DayOfWeek.Thursday;
				}
			case DayOfWeek.Friday:
				{
					return System.DayOfWeek.Friday;
				}
			case DayOfWeek.Saturday:
				{
					return System.DayOfWeek.Saturday;
				}
			case DayOfWeek.Sunday:
				{
					return System.DayOfWeek.Sunday;
				}
			default:
				{
					return System.Globalization.DateTimeFormatInfo.CurrentInfo.FirstDayOfWeek;
				}
			}
		}
		/// <summary>
		/// Sunday and any undefined value both give 1.
		/// </summary>
		private int b(DayOfWeek A0)
		{
			DayOfWeek dayOfWeek = A0;
			switch (dayOfWeek)
			{
			case DayOfWeek.Sunday:
				{
					break;
				}
			case DayOfWeek.Monday:
				{
					return 2;
				}
			case DayOfWeek.Tuesday:
				{
					return 3;
				}
			case DayOfWeek.Wednesday:
				{
					return 4;
				}
			case DayOfWeek.Thursday:
				{
					return 5;
				}
			case DayOfWeek.Friday:
				{
					return 6;
				}
			case DayOfWeek.Saturday:
				{
					return 7;
				}
			default:
				{
					break;
				}
			}
			return 1;
		}
		/// <summary>
		/// Returns the date, at midnight, of the most recent week start (per FirstDayOfWeek) on or
		/// before A0. With Sunday as 1, a Wednesday (4) and a Monday week start (2) go back 2 days;
		/// a Sunday (1) with a Monday start goes back 7 - (2 - 1) = 6 days, to the previous Monday.
		/// </summary>
		private System.DateTime c(System.DateTime A0)
		{
			int num = this.a(A0.DayOfWeek);
			int num2 = this.b(this.firstDayOfWeek);
			int num3 = 7;
			if (num > num2)
			{
				num3 = num - num2;
			}
			else if (num == num2)
			{
				num3 = 0;
			}
			else
			{
				num3 = 7 - (num2 - num);
			}
			return A0.Subtract(new System.TimeSpan(num3, 0, 0, 0)).Date;
		}

		internal void DrawUpperTierLabels(System.Drawing.Graphics graphics, Timescale timescale, System.DateTime dateTime, System.Drawing.Rectangle rectangle, System.Drawing.StringFormat format, TimeLineFormatStyle formatStyle, bool showWeeks, bool drawNewTimes, float colWidth)
		{
			RectangleF empty;
			float num = (float) rectangle.Left;
			float num2 = 0.0f;
			System.DateTime startTime = dateTime;
			System.DateTime baseTime = this.Floor(dateTime, timescale.Interval, timescale.Count);
			System.Drawing.Rectangle zero = System.Drawing.Rectangle.Empty;
			System.DateTime time = baseTime;
			string s = this.GetUpperTierFormat(timescale);
			Brush brush = formatStyle.GetForeColorBrush(this.ForeColor);
			// Seconds covered by one column of width colWidth; this converts time to pixels. Hour,
			// Count 2, 3600 s per column and colWidth 50 give a 100 px label cell.
			int colDurationSeconds = this.GetBottomTierStepSeconds(dateTime, false);
			float incrementColWidth = 0.0f;
			do
			{
				// Week numbers stay possible only for Day, Week and Month; the other intervals
				// switch showWeeks off for this call.
				switch (timescale.Interval)
				{
				case TimeLineInterval.Second:
				{
					time = baseTime.AddSeconds((double) (1 * timescale.Count));
					incrementColWidth = ((float)timescale.Count / (float)colDurationSeconds) * colWidth;
					showWeeks = false;
					break;
				}
				case TimeLineInterval.Minute:
				{
					time = baseTime.AddMinutes((double) (1 * timescale.Count));
					incrementColWidth = ((float)(60 * timescale.Count) / (float)colDurationSeconds) * colWidth;
					showWeeks = false;
					break;
				}
				case TimeLineInterval.Hour:
				{
					time = baseTime.AddHours((double) (1 * timescale.Count));
					incrementColWidth = ((float)(3600 * timescale.Count) / (float)colDurationSeconds) * colWidth;
					showWeeks = false;
					break;
				}
				case TimeLineInterval.Day:
				{
					time = baseTime.AddDays((double) (1 * timescale.Count));
					incrementColWidth = ((float)(86400 * timescale.Count) / (float)colDurationSeconds) * colWidth;
					break;
				}
				case TimeLineInterval.Week:
				{
					time = baseTime.AddDays((double) (7 * timescale.Count));
					incrementColWidth = ((float)(604800 * timescale.Count) / (float)colDurationSeconds) * colWidth;
					break;
				}
				case TimeLineInterval.Month:
				{
					time = baseTime.AddMonths(1 * timescale.Count);
					// The label-fit estimate treats a month as 30 days (2592000 s) and a year as
					// 365 days (31536000 s). The cell edge at 400 uses the real elapsed time
					// instead.
					incrementColWidth = ((float)(2592000 * timescale.Count) / (float)colDurationSeconds) * colWidth;
					break;
				}
				case TimeLineInterval.Year:
				{
					time = baseTime.AddYears(1 * timescale.Count);
					incrementColWidth = ((float)(31536000 * timescale.Count) / (float)colDurationSeconds) * colWidth;
					showWeeks = false;
					break;
				}
				}
				// The first cell is measured from dateTime rather than the aligned baseTime, so it
				// can be shorter than a full interval.
				float num4 = (float) time.Subtract(startTime).TotalSeconds;
				num2 = num + (((float) num4) / colDurationSeconds ) * colWidth;
				string text = "";
				if (showWeeks)
				{
					System.Globalization.DateTimeFormatInfo currentInfo = System.Globalization.DateTimeFormatInfo.CurrentInfo;
					System.DayOfWeek dayOfWeek = Utilities.ConvertToSystemDayOfWeek(this.FirstDayOfWeek);
					int weekOfYear = currentInfo.Calendar.GetWeekOfYear(startTime, this.WeekRule, dayOfWeek);
					text = this.weekText + ' ' + weekOfYear + " - ";
				}
				// A CustomFormat that DateTime.ToString rejects would throw here; the raw format
				// string is shown instead.
				try
				{
					text = text + baseTime.ToString(s, System.Windows.Forms.Application.CurrentCulture);
				}
				catch (Exception)
				{
					text = text + s;
				}
				float width = graphics.MeasureString(text, timescale.Font, 0, format).Width + 1f;
				// A label wider than its cell is clipped to the cell and gets no marker. Otherwise
				// it is moved left when needed so it ends topTierCharWidth pixels before the next boundary.
				if (width > incrementColWidth)
				{
					empty = new RectangleF(num, (float) rectangle.Top, num2 - num, (float) rectangle.Height);
					zero = System.Drawing.Rectangle.Empty;
				}
				else
				{
					if (width >= ((num2 - this.topTierCharWidth) - num))
					{
						num = (num2 - width) - this.topTierCharWidth;
					}
					empty = new RectangleF(num, (float) rectangle.Top, width, (float) rectangle.Height);
					// The marker square is half the tier height plus 2, placed right after the
					// label near the bottom edge.
					int num7 = (rectangle.Height / 2) + 2;
					zero = new System.Drawing.Rectangle((int) empty.Right, (rectangle.Bottom - (num7 / 2)) - 4, num7, num7);
				}
				if (brush != null)
				{
					graphics.DrawString(text, timescale.Font, brush, empty, format);
				}
				num = num2;
				startTime = time;
				baseTime = time;
				if (drawNewTimes && this.dropDownNavigator)
				{
					this.ScrollBarStyle.DrawFlatBorder(graphics, zero, formatStyle.GetActualColor(this.ForeColor));
				}
			}
			while (num < rectangle.Right);
		}

		[
		Category("Appearance"),
		Description("Indicates whether lines lines between intervals and rows are drawn."),
		DefaultValue(GridLines.None)
		]
		public GridLines GridLines
		{
			get
			{
				return this.gridLines;
			}
			set
			{
				if (this.gridLines != value)
				{
					this.gridLines = value;
					base.Invalidate();
				}
			}
		}
		[
		Category("Appearance"),
		Description("Determines how grid lines are drawn."),
		DefaultValue(GridLineStyle.SmallDots)
		]
		public GridLineStyle GridLineStyle
		{
			get
			{
				return this.gridLineStyle;
			}
			set
			{
				// Values not defined in GridLineStyle throw before the field changes.
				if (!Enum.IsDefined(typeof(GridLineStyle), value))
				{
                    throw new InvalidEnumArgumentException();
				}
				if (this.gridLineStyle != value)
				{
					this.gridLineStyle = value;
					base.Invalidate();
				}
			}
		}
		[
		Category("Appearance"),
		Description("The color used to draw grid lines.")
		]
		public Color GridLineColor
		{
			get
			{
				return this.gridLineColor;
			}
			set
			{
				// Only fully opaque colours (alpha 255) are accepted; any other alpha throws.
				if (value.A != 0xff)
				{
					throw new System.ArgumentException();
				}
				if (!this.gridLineColor.Equals(value))
				{
					this.gridLineColor = value;
					base.Invalidate();
				}
			}
		}

		public void ResetGridLineColor()
		{
			this.GridLineColor = System.Drawing.SystemColors.ControlDark;
		}

		/// <summary>
		/// Serialized only when the colour differs from ControlDark, the value ResetGridLineColor
		/// restores.
		/// </summary>
		public bool ShouldSerializeGridLineColor()
		{
			Color dark = System.Drawing.SystemColors.ControlDark;
			return !this.gridLineColor.Equals(dark);
		}


		[
		Description("The text used before the year in the upper header when the Interval property is set to Year."),
		Category("Timescale"),
		DefaultValue("Year"),
		Localizable(true)
		]
		public string YearText
		{
			get
			{
				return this.yearText;
			}
			set
			{
				if (this.yearText != value)
				{
					this.yearText = value;
					base.Invalidate();
				}
			}
		}
		[
		Description("Indicates whether week numbers should be displayed in the upper header."),
		DefaultValue(false)
		]
		public bool ShowWeekNumbers
		{
			get
			{
				return this.showWeekNumbers;
			}
			set
			{
				if (this.showWeekNumbers != value)
				{
					this.showWeekNumbers = value;
					this.InvalidateLayout();
				}
			}
		}
		[
		Description("The text used before the week number in the upper header when the ShowWeekNumbers property is set to true."),
		Localizable(true),
		DefaultValue("Week")
		]
		public string WeekText
		{
			get
			{
				return this.weekText;
			}
			set
			{
				if (this.weekText != value)
				{
					this.weekText = value;
					base.Invalidate();
				}
			}
		}
		/// <summary>
		/// Computes the selected range's rectangle. X is the selection start's offset from visibleStartPixel,
		/// scaled by intervalWidth and shifted by the client left edge. Width counts whole years or months as
		/// intervalWidth each and adds the day fraction. For example, 10 to 20 March with intervalWidth = 60 adds (20 -
		/// 10 + 1) / 31 * 60, about 21.3 px.
		/// </summary>
		private RectangleF GetSelectionBounds(Rectangle r)
		{
			double num = ((this.DateTimeToPixelX(this.minDate, this.selectedRange.Start) - this.visibleStartPixel) * this.intervalWidth) + this.ClientRectangle.Left;
			double num2 = 0.0;
			if (this.BottomTier.Interval == TimeLineInterval.Year)
			{
				num2 = (this.SelectedRange.End.Year - this.SelectedRange.Start.Year) * (float) this.intervalWidth;
				if (this.SelectedRange.End.DayOfYear != this.SelectedRange.Start.DayOfYear)
				{
					num2 += (((float) ((this.SelectedRange.End.DayOfYear - this.SelectedRange.Start.DayOfYear) + 1)) / (float) DateTimeFormatInfo.CurrentInfo.Calendar.GetDaysInYear(SelectedRange.End.Year)) * (float) this.intervalWidth;				
				}
			}
			else if (this.BottomTier.Interval == TimeLineInterval.Month)
			{
				num2 = ((this.SelectedRange.End.Year - this.SelectedRange.Start.Year) * 12) * (float) this.intervalWidth;
				num2 += (this.SelectedRange.End.Month - this.SelectedRange.Start.Month) * (float) this.intervalWidth;
				// When the start and end fall on the same day of the month, only whole months
				// count, with no day fraction.
				if (this.SelectedRange.End.Day != this.SelectedRange.Start.Day)
				{
					num2 += (((this.SelectedRange.End.Day - this.SelectedRange.Start.Day) + 1) / (float) System.DateTime.DaysInMonth(this.SelectedRange.End.Year, this.SelectedRange.End.Month)) * (float) this.intervalWidth;
				}
			}
			else
			{
				num2 = this.GetSelectedRangeSeconds() / this.secondsPerPixel * this.intervalWidth;
			}
			return new RectangleF((float) num, (float) r.Y, (float) num2, (float) r.Height);
		}

		/// <summary>
		/// Paints one upper tier: background, then the selection, then labels, then the bottom
		/// separator, so each layer sits on top of the one before.
		/// </summary>
		internal void PaintUpperTier(Graphics graphics, Timescale timescale, DateTime startDateTime, Rectangle clipRectangle, Rectangle bounds, ThemedArea area, bool drawStartOfTiers, bool drawNewTimes)
		{
			StringFormat f = new StringFormat();
			f.FormatFlags |= StringFormatFlags.NoWrap;
			f.LineAlignment = StringAlignment.Center;
			f.Alignment = StringAlignment.Near;
			f.FormatFlags |= StringFormatFlags.FitBlackBox;
			f.FormatFlags |= StringFormatFlags.MeasureTrailingSpaces;
			bool flag = this.IsAreaThemed(area);
			TimeLineFormatStyle formatStyle = new TimeLineFormatStyle(upperScaleTiersFormatStyle, ResolvedAlpha, ResolvedBackColorAlphaMode, ResolvedForeColorAlphaMode);
			formatStyle = formatStyle.Override(timescale.FormatStyle);
			Brush ab = null;
			if (flag)
			{
				// In themed mode only the overlap of bounds and clip is filled, and nothing is
				// drawn when they do not overlap.
				Rectangle rectangle = Rectangle.Intersect(bounds, System.Drawing.Rectangle.Ceiling(clipRectangle));
				if ((rectangle.Width == 0) || (rectangle.Height == 0))
				{
					return;
				}
				// The theme painter is built once from the embedded tier bitmaps with magenta as
				// the transparent colour, then reused by later calls.
				if (this.dragHelper == null)
				{
					Bitmap image = new Bitmap(typeof(TimeLine), "upTier.bmp");
					Bitmap bitmap2 = new Bitmap(typeof(TimeLine), "lowTier.bmp");
					if (image != null)
					{
						image.MakeTransparent(Color.Magenta);
					}
					if (bitmap2 != null)
					{
						bitmap2.MakeTransparent(Color.Magenta);
					}
					this.dragHelper = new HeaderPainter(image, bitmap2, SystemColors.ControlText);
				}
				if (this.GetVisualStyle(area) == VisualStyle.Office2003)
				{
					ab = new LinearGradientBrush(clipRectangle, this.dragHelper.tabColor4, this.dragHelper.tabColor5, 90f);
				}
				else
				{
					ab = new LinearGradientBrush(clipRectangle, Utilities.BlendColors(this.dragHelper.brightColor, this.dragHelper.lightColor, 0.75f), Utilities.BlendColors(dragHelper.lightColor, dragHelper.darkColor, .95f), 90f);
				}
				graphics.FillRectangle(ab, rectangle);
				ab.Dispose();
				ab = null;
			}
			else
			{
				ab = formatStyle.GetBackColorBrush(System.Drawing.Rectangle.Ceiling(clipRectangle));
				if (ab != null)
				{
					graphics.FillRectangle(ab, clipRectangle);
				}
				if (formatStyle.BackgroundImage != null)
				{
					this.DrawBackgroundImage(graphics, System.Drawing.Rectangle.Ceiling(clipRectangle), formatStyle.BackgroundImage, formatStyle.BackgroundImageDrawMode, bounds);
				}
			}
			// A selection start of DateTime.MinValue means nothing is selected, so no highlight is
			// drawn.
			if (this.selectedRange.Start != DateTime.MinValue)
			{
				if (timescale.NewSchedule)
				{
					TimeLineFormatStyle formatStyle2 = null;
					if (!base.ContainsFocus && this.hideSelection != HideSelection.Highlight)
					{
						if (this.hideSelection == HideSelection.HighlightInactive)
						{
							formatStyle2 = formatStyle.Override(this.selectedInactiveFormatStyle);
						}
					}
					else
					{
						formatStyle2 = formatStyle.Override(this.selectedFormatStyle);
					}
					RectangleF a = this.GetSelectionBounds(clipRectangle);
					if (formatStyle2 != null)
					{
						ab = formatStyle2.GetBackColorBrush(Rectangle.Ceiling(a));
					}
					if (ab != null)
					{
						graphics.FillRectangle(ab, a);
					}
					if (formatStyle2 != null && formatStyle2.BackgroundImage != null)
					{
						this.DrawBackgroundImage(graphics, Rectangle.Ceiling(a), formatStyle2.BackgroundImage, formatStyle2.BackgroundImageDrawMode, bounds);
					}
					if (formatStyle2 != null)
					{
						formatStyle2.ResetCache();
					}
				}
			}
			this.DrawUpperTierLabels(graphics, timescale, startDateTime, clipRectangle, f, formatStyle, drawStartOfTiers, drawNewTimes, (float) this.intervalWidth);
			Pen pen = null;
			if (flag)
			{
				VisualStyle style = this.GetVisualStyle(area);
				pen = this.dragHelper.GetTabColorPen(style);
			}
			else
			{
				pen = new Pen(SystemColors.ControlDark);
			}
			graphics.DrawLine(pen, timescale.Bounds.Left, timescale.Bounds.Bottom, timescale.Bounds.Right - 1, timescale.Bounds.Bottom);
			pen.Dispose();
			pen = null;
			f.Dispose();
			f = null;
			formatStyle.ResetCache();
		}

		/// <summary>
		/// Paints the lower tier; a zero-sized rectangle draws nothing.
		/// </summary>
		internal void PaintLowerTier(Graphics graphics, DateTime startDateTime, Rectangle rectangle, float colWidth, int intervalSeconds, Rectangle clipRectangle, bool drawNewTimes)
		{
			if ((rectangle.Height == 0) || (rectangle.Width == 0))
			{
				return;
			}
			Brush br = null;
			bool flag = this.IsAreaThemed(ThemedArea.LowerTierScale);
			TimeLineFormatStyle formatStyle = new TimeLineFormatStyle(lowerScaleTierFormatStyle, ResolvedAlpha, ResolvedBackColorAlphaMode, ResolvedForeColorAlphaMode);
			formatStyle = formatStyle.Override(this.BottomTier.FormatStyle);
			TimeLineFormatStyle formatStyle2 = null;
			VisualStyle style = this.GetVisualStyle(ThemedArea.LowerTierScale);
			if (flag)
			{
				if (style == VisualStyle.Office2003)
				{
					br = new SolidBrush(SystemColors.Window);
				}
				else
				{
					br = new LinearGradientBrush(rectangle, Utilities.BlendColors(SystemColors.Window, dragHelper.lightColor, .1f), SystemColors.Window, 90f);
				}
			}
			else
			{
				br = formatStyle.GetBackColorBrush(rectangle);
			}
			if (br != null)
			{
				graphics.FillRectangle(br, rectangle);
			}
			if (formatStyle.BackgroundImage != null)
			{
				this.DrawBackgroundImage(graphics, rectangle, formatStyle.BackgroundImage, formatStyle.BackgroundImageDrawMode, clipRectangle);
			}
			if (this.selectedRange.Start != DateTime.MinValue)
			{
				if (drawNewTimes)
				{
					if (!base.ContainsFocus && this.hideSelection != (HideSelection.Highlight))
					{
						if (this.hideSelection == (HideSelection.HighlightInactive))
						{
							formatStyle2 = formatStyle.Override(this.selectedInactiveFormatStyle);
						}
					}
					else
					{
						formatStyle2 = formatStyle.Override(this.selectedFormatStyle);
					}
					RectangleF a = this.GetSelectionBounds(rectangle);
					if (formatStyle2 != null)
					{
						br = formatStyle2.GetBackColorBrush(Rectangle.Ceiling(a));
					}
					if (br != null)
					{
						graphics.FillRectangle(br, a);
					}
					if (formatStyle2 != null && formatStyle2.BackgroundImage != null)
					{
						this.DrawBackgroundImage(graphics, Rectangle.Ceiling(a), formatStyle2.BackgroundImage, formatStyle2.BackgroundImageDrawMode, clipRectangle);
					}
					if (formatStyle2 != null)
					{
						formatStyle2.ResetCache();
					}
				}
			}
			// Labels and ticks come after the fills so they are not covered.
			this.DrawLowerTierLabels(graphics, startDateTime, rectangle, colWidth, intervalSeconds, flag, formatStyle);
			if (flag)
			{
				// Themed mode adds a light line along the top edge.
				graphics.DrawLine(SystemPens.ControlLightLight, rectangle.Left, rectangle.Top, rectangle.Right - 1, rectangle.Top);
			}
			formatStyle.ResetCache();
		}
		/// <summary>
		/// Specifies the size of the time slot in the TimeScale.
		/// </summary>
		[
		DefaultValue(100),
		Description("Specifies the size (in percentage) of the time slot in the TimeScale. Valid values: 25-1000 (%)"),
		Category("Timescale")
		]
		public int IntervalSize
		{
			get
			{
				return this.intervalSize;
			}
			set
			{
				if (this.intervalSize != value)
				{
					// Accepts 25 to 1000 inclusive; an out-of-range value throws and leaves the
					// old size in place. Setting the same value returns early, before any layout
					// is recomputed.
					if (value < 25 | value > 1000)
					{
						throw new ArgumentOutOfRangeException("IntervalSize can only be a value between 25 and 1000.");
					}
					this.intervalSize = value;
					this.CalculateInitialTimeLineMeasures(null);
					this.RebuildRows();
					this.InvalidateLayout();
				}
			}
		}
		/// <summary>
		/// CustomFormat, when not empty, overrides the built-in format for every interval.
		/// </summary>
		private string GetUpperTierFormat(Timescale A0)
		{
			if (A0.CustomFormat.Length > 0)
			{
				return A0.CustomFormat;
			}
			switch (A0.Interval)
			{
			case TimeLineInterval.Second:
			{
				if (this.timeFormat == TimeFormat.TwelveHours)
				{
					return "hh:mm:ss tt";
				}
				return "HH:mm:ss";
			}
			case TimeLineInterval.Minute:
			{
				if (this.timeFormat == TimeFormat.TwelveHours)
				{
					return "hh:mm tt";
				}
				return "HH:mm";
			}
			case TimeLineInterval.Hour:
			{
				if (this.timeFormat == TimeFormat.TwelveHours)
				{
					return "h tt";
				}
				return "HH tt";
			}
			case TimeLineInterval.Day:
			{
				return "ddd d";
			}
			case TimeLineInterval.Week:
			{
				return "d";
			}
			case TimeLineInterval.Month:
			{
				return "MMMM";
			}
			case TimeLineInterval.Year:
			{
				// YearText becomes part of the format pattern, so any format letters in it are
				// expanded like the other specifiers.
				return this.YearText + " yyyy";
			}
			default:
			{
				return "";
			}
			}
		}
		private string GetBottomTierFormat()
		{
			if (this.BottomTier.CustomFormat.Length > 0)
			{
				return this.BottomTier.CustomFormat;
			}
			switch (this.BottomTier.Interval)
			{
			case TimeLineInterval.Second:
				{
					return "ss";
				}
			case TimeLineInterval.Minute:
				{
					return "mm";
				}
			case TimeLineInterval.Hour:
				{
					if (this.timeFormat == TimeFormat.TwelveHours)
					{
						return "h tt";
					}
					return "HH tt";
				}
			case TimeLineInterval.Day:
				{
					return "ddd d";
				}
			case TimeLineInterval.Week:
				{
					return "d";
				}
			case TimeLineInterval.Month:
				{
					return "MMMM";
				}
			case TimeLineInterval.Year:
				{
					return "yyyy";
				}
			default:
				{
					return "";
				}
			}
		}
		internal void DrawLowerTierLabels(Graphics graphics, DateTime startDateTime, Rectangle rectangle, float colWidth, int intervalSeconds, bool drawNewTimes, TimeLineFormatStyle formatStyle)
		{
			Brush brush1 = formatStyle.GetForeColorBrush(this.ForeColor);
			StringFormat format1 = new StringFormat();
			format1.FormatFlags |= StringFormatFlags.NoWrap;
			format1.LineAlignment = StringAlignment.Far;
			format1.Alignment = StringAlignment.Near;
			DateTimeFormatInfo info1 = DateTimeFormatInfo.CurrentInfo;
			RectangleF ef1 = new RectangleF(colWidth, rectangle.Top + 2, (float) intervalSeconds, rectangle.Height - 10);
			int num1 = (int) colWidth;
			System.Drawing.Font font1 = this.BottomTier.Font;
			int num2 = this.BottomTier.Count;
			Pen pen = null;
			VisualStyle style = this.GetVisualStyle(ThemedArea.LowerTierScale);
			if (drawNewTimes)
			{
				pen = this.dragHelper.GetTabColorPen(style);
			}
			else
			{
				pen = new Pen(formatStyle.ForeColor);
			}
			float y = ef1.Bottom - 1;
			string text2 = "";
			TimeLineInterval timeLineInterval = this.BottomTier.Interval;
			string text3 = this.GetBottomTierFormat();
			System.DateTime time = this.Floor(startDateTime, this.BottomTier.Interval, this.BottomTier.Count);
			while (num1 < rectangle.Right)
			{
				// A bare "d" format shows only the first letter of the abbreviated day name.
				if (text3 == "d")
				{
					text2 = info1.GetAbbreviatedDayName(time.DayOfWeek).Substring(0, 1);
				}
				else
				{
					try
					{
						text2 = time.ToString(text3, info1);
					}
					catch (Exception)
					{
						text2 = "<" + this.BottomTier.Interval + ">";
					}
				}
				if (this.showWeekNumbers && (this.BottomTier.Interval == TimeLineInterval.Week))
				{
					System.DayOfWeek dayOfWeek = Utilities.ConvertToSystemDayOfWeek(this.FirstDayOfWeek);
					int weekOfYear = info1.Calendar.GetWeekOfYear(time, this.WeekRule, dayOfWeek);
					text2 = this.weekText + ' ' + weekOfYear + " - " + text2;
				}
				if (brush1 != null)
				{
					graphics.DrawString(text2, font1, brush1, ef1, format1);
				}
				// Each tick runs from 2 to 8 px below the bottom of the label rectangle.
				graphics.DrawLine(pen, num1, y + 2, num1, y + 8);
                // Month and Year advance by calendar units, so ticks follow the real month and
                // year lengths rather than a fixed number of seconds.
                if (this.BottomTier.Interval == TimeLineInterval.Month)
                {
                    time = time.AddMonths(this.BottomTier.Count);
                }
                else if (this.BottomTier.Interval == TimeLineInterval.Year)
                {
                    time = time.AddYears(this.BottomTier.Count);
                }
                else
                {
                    time = time.AddSeconds(this.secondsPerPixel);
                }
				// intervalSeconds is added to the x position, so it is the pixel step between
				// ticks, as is colWidth at 940 for the first x.
				num1 = num1 + intervalSeconds;
				ef1.X = num1;
			}
			graphics.DrawLine(pen, rectangle.Left, rectangle.Bottom - 1, rectangle.Right - 1, rectangle.Bottom - 1);
		}
#endregion
	}
	#endregion
}
