/*
 * Paints the TimeLine's group rows and its upper and lower timescale tiers, and holds the
 * timescale, grid and week-numbering properties that these painters read. PaintGroupRow builds a
 * row style in layers: the passed style, then the group's style, then the group row's style, then
 * the selection style. It then fills the indent and the row, draws borders, the image, the caption
 * and the expander glyph. PaintUpperTier and PaintLowerTier each fill the tier background (a
 * themed gradient or the tier format style), overlay the selected range from GetSelectionBounds,
 * then hand off to DrawUpperTierLabels or DrawLowerTierLabels. Those two walk forward in time from
 * a floored start date and place one label per interval. The themed paths read dragHelper;
 * PaintUpperTier is the shown code that creates it when it is null.
 */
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
		internal void PaintGroupRow(Graphics graphics, Rectangle rectangle, int top, RowInfo row, StringFormat stringFormat, RowInfo previousRow, bool isGroupSelected, VisualStyle visualStyle, TimeLineGroup group, TimeLineFormatStyle formatStyle, Rectangle colClipRectangle)
		{
			object value = row.Node.Item;
			int level = group.Index;
			TimeLineGroupRow timeLineGroupRow = row.GroupRow;
			
			int left = rectangle.Left + this.groupIndent * level;
			Rectangle rowBounds = new Rectangle(left, top, rectangle.Width + 1, this.RowHeight);
			// The glyph is centred vertically as well: with RowHeight 20 it sits at top + 3. The
			// extra "+ level" moves deeper glyphs one more pixel right per level.
			Rectangle expandBounds = new Rectangle(left + (this.groupIndent - 14) / 2 + level, top + (this.RowHeight - 14) / 2, 14, 14);
			// Both rectangles are stored on the row during painting. GroupRowRectangle holds only
			// the 14x14 glyph area, not the whole row.
			row.SetBounds(rowBounds);
			row.GroupRowRectangle = expandBounds;
			TimeLineFormatStyle rowStyle = formatStyle;
			// The override is applied only when HasResourceValues returns false. Because the group
			// row's style is applied after the group's style, the group row wins where both set a
			// value.
			if (!group.FormatStyle.HasResourceValues())
			{
				rowStyle = rowStyle.Override(group.FormatStyle);
			}
			if (!timeLineGroupRow.FormatStyle.HasResourceValues())
			{
				rowStyle = rowStyle.Override(timeLineGroupRow.FormatStyle);
			}
			// glyphStyle keeps the style reference from before the selection overrides below.
			// Those overrides reassign rowStyle, so the expander glyph is styled without the
			// selection colours.
			TimeLineFormatStyle glyphStyle = rowStyle;
			if (row.IsSelected)
			{
				// The selection style applies when the control has focus or HideSelection is
				// Highlight. An unfocused control uses selectedInactiveFormatStyle only with HighlightInactive and
				// otherwise shows no highlight.
				if (!base.ContainsFocus && this.hideSelection != HideSelection.Highlight)
				{
					if (this.hideSelection == HideSelection.HighlightInactive)
					{
						rowStyle = rowStyle.Override(this.selectedInactiveFormatStyle);
					}
				}
				else
				{
					rowStyle = rowStyle.Override(this.selectedFormatStyle);
				}
			}
			// The text starts one full groupIndent past the row's left edge, leaving room for the
			// glyph, plus 5 px. With left = 40 and groupIndent = 20, the caption starts at x = 65.
			Rectangle textBounds = new Rectangle(left + this.groupIndent + 5, rowBounds.Top, rowBounds.Width - left + 1, this.RowHeight);
			// imageBounds is copied before textBounds is shifted. The image is drawn at the
			// original text start, and the text then moves right past the image.
			Rectangle imageBounds = textBounds;
			Pen pen = null;
			// One pen is used for every separator and border of this row. A group selected for
			// dragging uses the header painter's tab colour; otherwise the pen is a darkened
			// gradient colour, or the back colour when no gradient is set.
			if (isGroupSelected)
			{
				pen = this.dragHelper.GetTabColorPen(visualStyle);
			}
			else if (!rowStyle.BackColorGradient.IsEmpty)
			{
				pen = new Pen(ControlPaint.Dark(rowStyle.BackColorGradient, 0f));
			}
			else
			{
				pen = new Pen(ControlPaint.Dark(rowStyle.BackColor, 0f));
			}
			// Only nested groups (Index > 0) have an indent area to the left of the row that needs
			// its own background.
			if (level > 0)
			{
				Rectangle indentBounds = new Rectangle(rectangle.Left, rowBounds.Top, left, this.RowHeight);
				if (!isGroupSelected)
				{
					// The brush and background image are laid out over the full control width, but
					// only indentBounds is painted, so the indent uses the same brush geometry as
					// a full-width band.
					Rectangle fillBounds = indentBounds;
					fillBounds.Width = rectangle.Width;
					// The indent takes its style from row.Node.Group layered over the passed
					// formatStyle, not from the group being painted. It also uses IsResourceEmpty
					// as the test, not HasResourceValues.
					TimeLineGroup parentGroup = row.Node.Group;
					TimeLineFormatStyle parentStyle = formatStyle;
					if (!parentGroup.FormatStyle.IsResourceEmpty())
					{
						parentStyle = parentStyle.Override(parentGroup.FormatStyle);
					}
					Brush brush = parentStyle.GetBackColorBrush(fillBounds);
					if (brush != null)
					{
						graphics.FillRectangle(brush, indentBounds);
					}
					if (parentStyle.BackgroundImage != null)
					{
						this.DrawBackgroundImage(graphics, fillBounds, parentStyle.BackgroundImage, parentStyle.BackgroundImageDrawMode, indentBounds);
					}
					parentStyle.ResetCache();
				}
				else
				{
					Rectangle fillBounds = indentBounds;
					fillBounds.Width = rectangle.Width;
					graphics.FillRectangle(this.dragHelper.GetHeaderBackGroundBrush(fillBounds, visualStyle), indentBounds);
				}
				// Separators go between ancestor indent columns only: none at the left edge (i =
				// 0), and the row's own left border is drawn below with the top and bottom borders.
				for (int i = level - 1; i > 0; i--)
				{
					// For level 3 with groupIndent 20, lines are drawn at rectangle.Left + 40 and
					// rectangle.Left + 20, and none at the left edge itself.
					int lineX = rectangle.Left + i * this.groupIndent;
					graphics.DrawLine(pen, lineX, top, lineX, top + this.RowHeight - 1);
				}
			}
			// A group selected for dragging paints its row with the header background unless the
			// row itself is selected. A selected row keeps its selection style fill.
			if (isGroupSelected && !row.IsSelected)
			{
				graphics.FillRectangle(this.dragHelper.GetHeaderBackGroundBrush(rowBounds, visualStyle), rowBounds);
			}
			else
			{
				Brush brush = rowStyle.GetBackColorBrush(rowBounds);
				if (brush != null)
				{
					graphics.FillRectangle(brush, rowBounds);
				}
				if (rowStyle.BackgroundImage != null)
				{
					this.DrawBackgroundImage(graphics, rowBounds, rowStyle.BackgroundImage, rowStyle.BackgroundImageDrawMode, colClipRectangle);
				}
			}
			// The top border is drawn only when previousRow is passed; the bottom border is always
			// drawn.
			if (previousRow != null)
			{
				graphics.DrawLine(pen, rowBounds.Left, rowBounds.Top, rowBounds.Right, rowBounds.Top);
			}
			graphics.DrawLine(pen, rowBounds.Left, rowBounds.Bottom - 1, rowBounds.Right, rowBounds.Bottom - 1);
			// Only nested rows get a left border. A top-level row starts at the control's left
			// edge.
			if (level > 0)
			{
				graphics.DrawLine(pen, rowBounds.Left, rowBounds.Top, rowBounds.Left, rowBounds.Bottom - 1);
			}
			// A negative width leaves the background and borders drawn but skips the image,
			// caption and glyph.
			if (rowBounds.Width < 0)
			{
				return;
			}
			Image image = this.GetImageByGroupRow(timeLineGroupRow);
			if (image != null)
			{
				Size size = image.Size;
				// The image is centred vertically in the text area, and the caption is moved right
				// by the image width plus 2 px of gap.
				graphics.DrawImage(image, imageBounds.X, imageBounds.Y + (imageBounds.Height - size.Height) / 2, size.Width, size.Height);
				textBounds.X += size.Width + 2;
			}
			Font font = rowStyle.GetStyleFont(this.Font);
			Brush textBrush = rowStyle.GetForeColorBrush(this.ForeColor);
			string caption = timeLineGroupRow.GroupCaption;
			// Each doubled ampersand becomes a single one, so a caption stored as "A && B" is
			// drawn as "A & B".
			caption = caption.Replace("&&", "&");
			// Nothing is drawn for an empty caption, or when the style resolves to no foreground
			// brush.
			if (caption.Length > 0 && textBrush != null)
			{
				graphics.DrawString(caption, rowStyle.GetStyleFont(this.Font), textBrush, textBounds, stringFormat);
			}
			// The expander glyph falls back to the control's ForeColor when its style has no
			// foreground colour of its own.
			if (glyphStyle.ForeColor.IsEmpty)
			{
				glyphStyle.ForeColor = this.ForeColor;
			}
			this.DrawExpanderButton(graphics, expandBounds, this.appearance, glyphStyle, visualStyle, row.Expanded, false, isGroupSelected, row.Pressed);
			// Both styles have their caches reset once painting of this row ends, as the tier
			// painters do with their styles.
			rowStyle.ResetCache();
			glyphStyle.ResetCache();
		}
		/// <summary>
		/// Feeds Calendar.GetWeekOfYear in both tier label painters; changing it repaints the
		/// control.
		/// </summary>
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
		/// <summary>
		/// Read by GetWeekStart and, through Utilities.ConvertToSystemDayOfWeek, by the week-number
		/// labels in both tiers.
		/// </summary>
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
		/// Numbers System.DayOfWeek 1 to 7 with Sunday as 1, matching the overload for the TimeLine's
		/// DayOfWeek so the two can be subtracted.
		/// </summary>
		private int GetDayNumber(System.DayOfWeek day)
		{
			System.DayOfWeek dayOfWeek = day;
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
			// Sunday, and any value outside the named days, maps to 1.
			default:
				{
					return 1;
				}
			}
		}
		/// <summary>
		/// Maps each named day of the TimeLine's DayOfWeek to the matching System.DayOfWeek. Any
		/// other value falls back to the current culture's first day of the week.
		/// </summary>
		private System.DayOfWeek ToSystemDayOfWeek(DayOfWeek day)
		{
			DayOfWeek dayOfWeek = day;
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
		private int GetDayNumber(DayOfWeek day)
		{
			DayOfWeek dayOfWeek = day;
			switch (dayOfWeek)
			{
			case DayOfWeek.Sunday:
				{
					// Sunday breaks out of the switch to reach the final return of 1, which any
					// unnamed value also gets.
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
		/// before date. With Sunday as 1, a Wednesday (4) and a Monday week start (2) go back 2 days;
		/// a Sunday (1) with a Monday start goes back 7 - (2 - 1) = 6 days, to the previous Monday.
		/// </summary>
		private System.DateTime GetWeekStart(System.DateTime date)
		{
			int dayNumber = this.GetDayNumber(date.DayOfWeek);
			int weekStartNumber = this.GetDayNumber(this.firstDayOfWeek);
			// The starting value of 7 is always replaced by one of the three branches below.
			int daysBack = 7;
			if (dayNumber > weekStartNumber)
			{
				daysBack = dayNumber - weekStartNumber;
			}
			else if (dayNumber == weekStartNumber)
			{
				daysBack = 0;
			}
			else
			{
				daysBack = 7 - (weekStartNumber - dayNumber);
			}
			// Subtracting whole days keeps the time of day, so .Date is needed to return midnight.
			return date.Subtract(new System.TimeSpan(daysBack, 0, 0, 0)).Date;
		}

		/// <summary>
		/// Draws the labels of one upper tier. The first cell runs from dateTime itself to the next
		/// interval boundary, so it can be partial. Later cells span a full interval. Pixels come
		/// from seconds: a span of s seconds is s / colDurationSeconds * colWidth wide, so
		/// colDurationSeconds acts as the seconds covered by one colWidth.
		/// </summary>
		internal void DrawUpperTierLabels(System.Drawing.Graphics graphics, Timescale timescale, System.DateTime dateTime, System.Drawing.Rectangle rectangle, System.Drawing.StringFormat format, TimeLineFormatStyle formatStyle, bool showWeeks, bool drawNewTimes, float colWidth)
		{
			RectangleF labelBounds;
			float left = (float) rectangle.Left;
			float right = 0.0f;
			System.DateTime startTime = dateTime;
			// baseTime is the interval start at or before dateTime and is what the first label
			// shows, while startTime stays at dateTime to measure the partial first cell.
			System.DateTime baseTime = this.Floor(dateTime, timescale.Interval, timescale.Count);
			System.Drawing.Rectangle markerBounds = System.Drawing.Rectangle.Empty;
			System.DateTime time = baseTime;
			string dateFormat = this.GetUpperTierFormat(timescale);
			Brush brush = formatStyle.GetForeColorBrush(this.ForeColor);
			// Example: with hourly bottom columns (3600 s) and colWidth 40, a Day interval of
			// count 1 gives incrementColWidth = 86400 / 3600 * 40 = 960 px.
			int colDurationSeconds = this.GetBottomTierStepSeconds(dateTime, false);
			float incrementColWidth = 0.0f;
			do
			{
				switch (timescale.Interval)
				{
				case TimeLineInterval.Second:
				{
					time = baseTime.AddSeconds(1 * timescale.Count);
					incrementColWidth = ((float)timescale.Count / (float)colDurationSeconds) * colWidth;
					// Week numbers are kept only for Day, Week and Month intervals; the other
					// intervals clear showWeeks for every label.
					showWeeks = false;
					break;
				}
				case TimeLineInterval.Minute:
				{
					time = baseTime.AddMinutes(1 * timescale.Count);
					incrementColWidth = ((float)(60 * timescale.Count) / (float)colDurationSeconds) * colWidth;
					showWeeks = false;
					break;
				}
				case TimeLineInterval.Hour:
				{
					time = baseTime.AddHours(1 * timescale.Count);
					incrementColWidth = ((float)(3600 * timescale.Count) / (float)colDurationSeconds) * colWidth;
					showWeeks = false;
					break;
				}
				case TimeLineInterval.Day:
				{
					time = baseTime.AddDays(1 * timescale.Count);
					incrementColWidth = ((float)(86400 * timescale.Count) / (float)colDurationSeconds) * colWidth;
					break;
				}
				case TimeLineInterval.Week:
				{
					time = baseTime.AddDays(7 * timescale.Count);
					incrementColWidth = ((float)(604800 * timescale.Count) / (float)colDurationSeconds) * colWidth;
					break;
				}
				case TimeLineInterval.Month:
				{
					time = baseTime.AddMonths(1 * timescale.Count);
					// incrementColWidth uses a fixed 30-day month here and a 365-day year below,
					// but the cell edge is computed from the real elapsed time. With daily columns
					// of 20 px, a 31-day month has incrementColWidth 600 but spans 620 px.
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
				// Example: an Hour tier with dateTime 10:30 floors to 10:00, so time is 11:00 and
				// elapsed is 1800 s. With 60-second columns of 10 px, the first cell is 300 px
				// wide.
				float elapsedSeconds = (float) time.Subtract(startTime).TotalSeconds;
				right = left + (((float) elapsedSeconds) / colDurationSeconds ) * colWidth;
				string text = "";
				if (showWeeks)
				{
					System.Globalization.DateTimeFormatInfo currentInfo = System.Globalization.DateTimeFormatInfo.CurrentInfo;
					System.DayOfWeek dayOfWeek = Utilities.ConvertToSystemDayOfWeek(this.FirstDayOfWeek);
					// The week number is taken from startTime, so for the partial first cell it is
					// the week of dateTime, not of the floored baseTime.
					int weekOfYear = currentInfo.Calendar.GetWeekOfYear(startTime, this.WeekRule, dayOfWeek);
					text = this.weekText + ' ' + weekOfYear + " - ";
				}
				try
				{
					// If formatting throws, the format string itself is shown in place of the date
					// text.
					text = text + baseTime.ToString(dateFormat, System.Windows.Forms.Application.CurrentCulture);
				}
				catch (Exception)
				{
					text = text + dateFormat;
				}
				float width = graphics.MeasureString(text, timescale.Font, 0, format).Width + 1f;
				// A label wider than its cell is clipped to the cell and gets no marker. Otherwise
				// it is moved left when needed so it ends topTierCharWidth pixels before the next boundary.
				if (width > incrementColWidth)
				{
					// A label wider than a full interval cannot fit, so it is clipped to the cell
					// and gets no marker.
					labelBounds = new RectangleF(left, (float) rectangle.Top, right - left, (float) rectangle.Height);
					markerBounds = System.Drawing.Rectangle.Empty;
				}
				else
				{
					// Example: the first cell is partial, with left 0, right 60 and
					// topTierCharWidth 8. A 55 px label (≥ 52) moves to left = -3, so it ends at x
					// = 52, just before the boundary.
					if (width >= ((right - this.topTierCharWidth) - left))
					{
						left = (right - width) - this.topTierCharWidth;
					}
					labelBounds = new RectangleF(left, (float) rectangle.Top, width, (float) rectangle.Height);
					// With a tier 20 px tall, markerSize is 12 and the marker sits right after the
					// label at Bottom - 10.
					int markerSize = (rectangle.Height / 2) + 2;
					markerBounds = new System.Drawing.Rectangle((int) labelBounds.Right, (rectangle.Bottom - (markerSize / 2)) - 4, markerSize, markerSize);
				}
				if (brush != null)
				{
					graphics.DrawString(text, timescale.Font, brush, labelBounds, format);
				}
				// The next cell starts where this one ended, and both times advance to the
				// boundary, so every later cell spans exactly one interval.
				left = right;
				startTime = time;
				baseTime = time;
				// The marker is drawn only when drawNewTimes and dropDownNavigator are both set.
				// For a clipped label markerBounds is empty.
				if (drawNewTimes && this.dropDownNavigator)
				{
					this.ScrollBarStyle.DrawFlatBorder(graphics, markerBounds, formatStyle.GetActualColor(this.ForeColor));
				}
			}
			while (left < rectangle.Right);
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
				// Values outside the enum's defined members are rejected before the comparison.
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
				// Only fully opaque colours are accepted; any alpha other than 255 throws.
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

		/// <summary>
		/// Together with ShouldSerializeGridLineColor, this follows the WinForms designer's
		/// Reset/ShouldSerialize pattern, with SystemColors.ControlDark as the default.
		/// </summary>
		public void ResetGridLineColor()
		{
			this.GridLineColor = System.Drawing.SystemColors.ControlDark;
		}

		public bool ShouldSerializeGridLineColor()
		{
			Color dark = System.Drawing.SystemColors.ControlDark;
			// Color.Equals compares a colour's known-colour state as well as its ARGB value. An
			// ARGB colour with the same value as ControlDark therefore still counts as changed and
			// is serialized.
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
					// Unlike the text properties, which only repaint, this change triggers
					// InvalidateLayout.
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
			// Only r.Y and r.Height are used from r. X and width come from the selected range in
			// control coordinates.
			double x = ((this.DateTimeToPixelX(this.minDate, this.selectedRange.Start) - this.visibleStartPixel) * this.intervalWidth) + this.ClientRectangle.Left;
			double width = 0.0;
			if (this.BottomTier.Interval == TimeLineInterval.Year)
			{
				// Example: from day 10 of one year to day 10 of the next gives exactly one
				// intervalWidth. Matching DayOfYear values add no fraction.
				width = (this.SelectedRange.End.Year - this.SelectedRange.Start.Year) * (float) this.intervalWidth;
				if (this.SelectedRange.End.DayOfYear != this.SelectedRange.Start.DayOfYear)
				{
					width += (((float) ((this.SelectedRange.End.DayOfYear - this.SelectedRange.Start.DayOfYear) + 1)) / (float) DateTimeFormatInfo.CurrentInfo.Calendar.GetDaysInYear(SelectedRange.End.Year)) * (float) this.intervalWidth;				
				}
			}
			else if (this.BottomTier.Interval == TimeLineInterval.Month)
			{
				width = ((this.SelectedRange.End.Year - this.SelectedRange.Start.Year) * 12) * (float) this.intervalWidth;
				width += (this.SelectedRange.End.Month - this.SelectedRange.Start.Month) * (float) this.intervalWidth;
				if (this.SelectedRange.End.Day != this.SelectedRange.Start.Day)
				{
					width += (((this.SelectedRange.End.Day - this.SelectedRange.Start.Day) + 1) / (float) System.DateTime.DaysInMonth(this.SelectedRange.End.Year, this.SelectedRange.End.Month)) * (float) this.intervalWidth;
				}
			}
			else
			{
				// For the other intervals the width is proportional to time: with an Hour bottom
				// tier, secondsPerInterval 3600 and intervalWidth 60, a two-hour selection (7200
				// s) is 120 px wide.
				width = this.GetSelectedRangeSeconds() / this.secondsPerInterval * this.intervalWidth;
			}
			return new RectangleF((float) x, (float) r.Y, (float) width, (float) r.Height);
		}

		internal void PaintUpperTier(Graphics graphics, Timescale timescale, DateTime startDateTime, Rectangle clipRectangle, Rectangle bounds, ThemedArea area, bool drawStartOfTiers, bool drawNewTimes)
		{
			// The labels stay on one line, are centred vertically, and are measured with trailing
			// spaces.
			StringFormat format = new StringFormat();
			format.FormatFlags |= StringFormatFlags.NoWrap;
			format.LineAlignment = StringAlignment.Center;
			format.Alignment = StringAlignment.Near;
			format.FormatFlags |= StringFormatFlags.FitBlackBox;
			format.FormatFlags |= StringFormatFlags.MeasureTrailingSpaces;
			bool themed = this.IsAreaThemed(area);
			TimeLineFormatStyle formatStyle = new TimeLineFormatStyle(upperScaleTiersFormatStyle, ResolvedAlpha, ResolvedBackColorAlphaMode, ResolvedForeColorAlphaMode);
			formatStyle = formatStyle.Override(timescale.FormatStyle);
			Brush brush = null;
			if (themed)
			{
				// Themed painting fills only the visible part of the tier. When it is empty the
				// method returns before drawing labels or the bottom line.
				Rectangle rectangle = Rectangle.Intersect(bounds, System.Drawing.Rectangle.Ceiling(clipRectangle));
				if ((rectangle.Width == 0) || (rectangle.Height == 0))
				{
					return;
				}
				if (this.dragHelper == null)
				{
					// The header painter is created on first use from two bitmaps embedded with
					// the TimeLine type. Magenta becomes transparent in each.
					Bitmap upperImage = new Bitmap(typeof(TimeLine), "upTier.bmp");
					Bitmap lowerImage = new Bitmap(typeof(TimeLine), "lowTier.bmp");
					if (upperImage != null)
					{
						upperImage.MakeTransparent(Color.Magenta);
					}
					if (lowerImage != null)
					{
						lowerImage.MakeTransparent(Color.Magenta);
					}
					this.dragHelper = new HeaderPainter(upperImage, lowerImage, SystemColors.ControlText);
				}
				if (this.GetVisualStyle(area) == VisualStyle.Office2003)
				{
					// A 90-degree gradient runs from top to bottom. Office2003 uses the painter's
					// tab colours; other styles blend its bright, light and dark colours.
					brush = new LinearGradientBrush(clipRectangle, this.dragHelper.tabColor4, this.dragHelper.tabColor5, 90f);
				}
				else
				{
					brush = new LinearGradientBrush(clipRectangle, Utilities.BlendColors(this.dragHelper.brightColor, this.dragHelper.lightColor, 0.75f), Utilities.BlendColors(dragHelper.lightColor, dragHelper.darkColor, .95f), 90f);
				}
				graphics.FillRectangle(brush, rectangle);
				brush.Dispose();
				// The themed gradient is disposed and cleared here, so the selection fill below
				// uses a brush only when the selection style supplies one.
				brush = null;
			}
			else
			{
				brush = formatStyle.GetBackColorBrush(System.Drawing.Rectangle.Ceiling(clipRectangle));
				if (brush != null)
				{
					graphics.FillRectangle(brush, clipRectangle);
				}
				if (formatStyle.BackgroundImage != null)
				{
					this.DrawBackgroundImage(graphics, System.Drawing.Rectangle.Ceiling(clipRectangle), formatStyle.BackgroundImage, formatStyle.BackgroundImageDrawMode, bounds);
				}
			}
			// DateTime.MinValue as the start means there is no selection. Tiers whose NewSchedule
			// is false never show it.
			if (this.selectedRange.Start != DateTime.MinValue)
			{
				if (timescale.NewSchedule)
				{
					TimeLineFormatStyle selectionStyle = null;
					// Same rule as for group rows: the selection style applies when the control
					// has focus or HideSelection is Highlight. An unfocused control uses the
					// inactive style only with HighlightInactive.
					if (!base.ContainsFocus && this.hideSelection != HideSelection.Highlight)
					{
						if (this.hideSelection == HideSelection.HighlightInactive)
						{
							selectionStyle = formatStyle.Override(this.selectedInactiveFormatStyle);
						}
					}
					else
					{
						selectionStyle = formatStyle.Override(this.selectedFormatStyle);
					}
					RectangleF selectionBounds = this.GetSelectionBounds(clipRectangle);
					if (selectionStyle != null)
					{
						brush = selectionStyle.GetBackColorBrush(Rectangle.Ceiling(selectionBounds));
					}
					if (brush != null)
					{
						graphics.FillRectangle(brush, selectionBounds);
					}
					if (selectionStyle != null && selectionStyle.BackgroundImage != null)
					{
						this.DrawBackgroundImage(graphics, Rectangle.Ceiling(selectionBounds), selectionStyle.BackgroundImage, selectionStyle.BackgroundImageDrawMode, bounds);
					}
					if (selectionStyle != null)
					{
						selectionStyle.ResetCache();
					}
				}
			}
			// drawStartOfTiers is passed on as showWeeks, and intervalWidth as the column width
			// used to convert seconds into pixels.
			this.DrawUpperTierLabels(graphics, timescale, startDateTime, clipRectangle, format, formatStyle, drawStartOfTiers, drawNewTimes, this.intervalWidth);
			Pen pen = null;
			if (themed)
			{
				VisualStyle style = this.GetVisualStyle(area);
				pen = this.dragHelper.GetTabColorPen(style);
			}
			else
			{
				pen = new Pen(SystemColors.ControlDark);
			}
			// A closing line is drawn along the bottom edge of the timescale's own bounds after
			// the labels.
			graphics.DrawLine(pen, timescale.Bounds.Left, timescale.Bounds.Bottom, timescale.Bounds.Right - 1, timescale.Bounds.Bottom);
			pen.Dispose();
			pen = null;
			format.Dispose();
			format = null;
			formatStyle.ResetCache();
		}

		/// <summary>
		/// Paints the bottom tier: background, then the selection, then ticks and labels from
		/// DrawLowerTierLabels, then a light top line when themed.
		/// </summary>
		internal void PaintLowerTier(Graphics graphics, DateTime startDateTime, Rectangle rectangle, float colWidth, int intervalWidth, Rectangle clipRectangle, bool drawNewTimes)
		{
			// An empty rectangle returns before any brush or style is used.
			if ((rectangle.Height == 0) || (rectangle.Width == 0))
			{
				return;
			}
			Brush br = null;
			bool themed = this.IsAreaThemed(ThemedArea.LowerTierScale);
			TimeLineFormatStyle formatStyle = new TimeLineFormatStyle(lowerScaleTierFormatStyle, ResolvedAlpha, ResolvedBackColorAlphaMode, ResolvedForeColorAlphaMode);
			formatStyle = formatStyle.Override(this.BottomTier.FormatStyle);
			TimeLineFormatStyle selectionStyle = null;
			VisualStyle style = this.GetVisualStyle(ThemedArea.LowerTierScale);
			if (themed)
			{
				// Office2003 uses a plain window-colour fill. Other themes use a vertical gradient
				// with a 10% blend toward the painter's light colour.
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
			// Unlike the upper tier, the style's background image is drawn here even when the area
			// is themed.
			if (formatStyle.BackgroundImage != null)
			{
				this.DrawBackgroundImage(graphics, rectangle, formatStyle.BackgroundImage, formatStyle.BackgroundImageDrawMode, clipRectangle);
			}
			if (this.selectedRange.Start != DateTime.MinValue)
			{
				// Here the selection is gated by drawNewTimes, not by a tier's NewSchedule flag.
				if (drawNewTimes)
				{
					if (!base.ContainsFocus && this.hideSelection != (HideSelection.Highlight))
					{
						if (this.hideSelection == (HideSelection.HighlightInactive))
						{
							selectionStyle = formatStyle.Override(this.selectedInactiveFormatStyle);
						}
					}
					else
					{
						selectionStyle = formatStyle.Override(this.selectedFormatStyle);
					}
					RectangleF selectionBounds = this.GetSelectionBounds(rectangle);
					if (selectionStyle != null)
					{
						br = selectionStyle.GetBackColorBrush(Rectangle.Ceiling(selectionBounds));
					}
					if (br != null)
					{
						graphics.FillRectangle(br, selectionBounds);
					}
					if (selectionStyle != null && selectionStyle.BackgroundImage != null)
					{
						this.DrawBackgroundImage(graphics, Rectangle.Ceiling(selectionBounds), selectionStyle.BackgroundImage, selectionStyle.BackgroundImageDrawMode, clipRectangle);
					}
					if (selectionStyle != null)
					{
						selectionStyle.ResetCache();
					}
				}
			}
			this.DrawLowerTierLabels(graphics, startDateTime, rectangle, colWidth, intervalWidth, themed, formatStyle);
			// The themed highlight is drawn after the labels so it sits on top along the tier's
			// top edge.
			if (themed)
			{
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
			// The 25 to 1000 check runs only when the value changes. An accepted value recomputes
			// the timeline measures and rebuilds the rows before invalidating layout, so the new
			// slot size affects both.
			set
			{
				if (this.intervalSize != value)
				{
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
		private string GetUpperTierFormat(Timescale timescale)
		{
			// A non-empty CustomFormat replaces the built-in format for every interval.
			if (timescale.CustomFormat.Length > 0)
			{
				return timescale.CustomFormat;
			}
			switch (timescale.Interval)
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
				// DrawLowerTierLabels special-cases the exact string "d" and shows the first
				// letter of the abbreviated day name. A bottom-tier CustomFormat of "d" gets the
				// same treatment.
				return "d";
			}
			case TimeLineInterval.Month:
			{
				return "MMMM";
			}
			case TimeLineInterval.Year:
			{
				// YearText becomes part of the format string passed to DateTime.ToString, so it is
				// formatted along with the year.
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
		/// <summary>
		/// Draws one label and one tick per bottom-tier interval, starting at x = colWidth and
		/// stepping right by intervalWidth until the rectangle's right edge.
		/// </summary>
		internal void DrawLowerTierLabels(Graphics graphics, DateTime startDateTime, Rectangle rectangle, float colWidth, int intervalWidth, bool themed, TimeLineFormatStyle formatStyle)
		{
			Brush brush = formatStyle.GetForeColorBrush(this.ForeColor);
			StringFormat format = new StringFormat();
			format.FormatFlags |= StringFormatFlags.NoWrap;
			format.LineAlignment = StringAlignment.Far;
			format.Alignment = StringAlignment.Near;
			DateTimeFormatInfo info = DateTimeFormatInfo.CurrentInfo;
			// Labels are bottom-aligned in a box that starts 2 px below the top and stops 8 px
			// above the bottom, leaving room for the ticks.
			RectangleF labelBounds = new RectangleF(colWidth, rectangle.Top + 2, (float) intervalWidth, rectangle.Height - 10);
			int x = (int) colWidth;
			System.Drawing.Font font = this.BottomTier.Font;
			int count = this.BottomTier.Count;
			Pen pen = null;
			VisualStyle style = this.GetVisualStyle(ThemedArea.LowerTierScale);
			if (themed)
			{
				pen = this.dragHelper.GetTabColorPen(style);
			}
			else
			{
				pen = new Pen(formatStyle.ForeColor);
			}
			// Example: a tier at top 0 and 30 px tall gives a label bottom of 22 and y = 21, so
			// each tick runs from 23 to 29.
			float y = labelBounds.Bottom - 1;
			string label = "";
			TimeLineInterval timeLineInterval = this.BottomTier.Interval;
			string dateFormat = this.GetBottomTierFormat();
			System.DateTime time = this.Floor(startDateTime, this.BottomTier.Interval, this.BottomTier.Count);
			while (x < rectangle.Right)
			{
				if (dateFormat == "d")
				{
					// A bare "d" would be read by DateTime.ToString as the short-date pattern, so
					// the label is built by hand from the day name.
					label = info.GetAbbreviatedDayName(time.DayOfWeek).Substring(0, 1);
				}
				else
				{
					try
					{
						label = time.ToString(dateFormat, info);
					}
					catch (Exception)
					{
						// When formatting fails, the label shows the interval name in angle
						// brackets.
						label = "<" + this.BottomTier.Interval + ">";
					}
				}
				// Week numbers are prepended only for a Week bottom tier. They use the culture
				// calendar, WeekRule and FirstDayOfWeek.
				if (this.showWeekNumbers && (this.BottomTier.Interval == TimeLineInterval.Week))
				{
					System.DayOfWeek dayOfWeek = Utilities.ConvertToSystemDayOfWeek(this.FirstDayOfWeek);
					int weekOfYear = info.Calendar.GetWeekOfYear(time, this.WeekRule, dayOfWeek);
					label = this.weekText + ' ' + weekOfYear + " - " + label;
				}
				if (brush != null)
				{
					graphics.DrawString(label, font, brush, labelBounds, format);
				}
				graphics.DrawLine(pen, x, y + 2, x, y + 8);
                // Months and years have varying lengths, so they advance by calendar units of
                // Count. Other intervals advance by a fixed secondsPerInterval.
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
                    time = time.AddSeconds(this.secondsPerInterval);
                }
				// intervalWidth is added to the x position, so it is the pixel step between
				// ticks, as colWidth is the first x.
				x = x + intervalWidth;
				labelBounds.X = x;
			}
			// A closing line is drawn along the tier's bottom edge after the last label.
			graphics.DrawLine(pen, rectangle.Left, rectangle.Bottom - 1, rectangle.Right - 1, rectangle.Bottom - 1);
		}
#endregion
	}
	#endregion
}
