/*
 * Models the day grid of one calendar month and provides a pop-up month picker. CalendarMonth
 * keeps seven weekday header cells and a six-by-seven grid of reusable CalendarDay cells.
 * SetBounds gives the cells their rectangles, SetIfFirstOrLast fills them with dates starting from
 * the week that holds the 1st, and AtTime and AtXY map a date or a point back to a cell.
 * MonthScroller is a control hosted in a DropDownForm that lists seven consecutive months. Mouse
 * moves highlight the month under the pointer or scroll while the pointer is above or below the
 * list, and mouse up or form deactivation closes it and hands the highlighted month to the
 * calendar's OnValueUpdated.
 */
namespace Janus.Windows.TimeLine
{
    using System;
    using System.Drawing;
    using System.Windows.Forms;

    /// <summary>
    /// Calls depend on each other in order. The header height must be in Bounds before SetBounds,
    /// and Year and Month must be set before Caption or SetIfFirstOrLast. AtXY divides by the cell
    /// size that SetBounds sets, and AtTime uses the range that SetIfFirstOrLast sets.
    /// </summary>
    internal class CalendarMonth
    {
        /// <summary>
        /// Date in the top-left cell, days[0,0], which can fall in the previous month; AtTime
        /// measures cell offsets from it.
        /// </summary>
        private DateTime firstDay;
        private int index;
        private int month;
        private int year;
        /// <summary>
        /// First and last day of the month, recomputed by SetIfFirstOrLast, which overwrites
        /// anything set through t_startDate and t_endDate.
        /// </summary>
        private DateTime startDate;
        private DateTime endDate;
        private Rectangle bounds;
        /// <summary>
        /// Weekday header row, one cell per column, dated like the first grid week so header and
        /// grid columns line up.
        /// </summary>
        private CalendarDay[] weekDays;
        /// <summary>
        /// Indexed [row, column]: rows 0-5 are weeks and columns 0-6 are days from the first day of
        /// the week.
        /// </summary>
        private CalendarDay[,] days;
        private Size monthSize;
        /// <summary>
        /// Span of dates AtTime accepts, from the first shown day to the last cell with IsValidTime
        /// set.
        /// </summary>
        private DateRange range;
        private Rectangle captionTop;
        private Rectangle captionBottom;
        /// <summary>
        /// Cell size that AtXY divides pixel offsets by.
        /// </summary>
        private Size cellSize;
        private bool isCalculated = false;
        private bool isDirty = false;
        private Rectangle labelBounds;
        /// <summary>
        /// Default to the full DateTime span, so every day counts as valid until SetMinDate or
        /// SetMaxDate narrows it.
        /// </summary>
        private DateTime minDate = DateTime.MinValue;
        private DateTime maxDate = DateTime.MaxValue;
        // Hot and pressed state of the month's header.
        internal bool MouseOver;
        internal bool Pressed;

        /// <summary>
        /// All 49 cells are created once here; later layout and fills only update their fields.
        /// </summary>
        internal CalendarMonth()
        {
            this.weekDays = new CalendarDay[7];
            this.days = new CalendarDay[6, 7];
            for (int i = 0; i < 7; i++)
            {
                this.weekDays[i] = new CalendarDay();
                for (int j = 0; j < 6; j++)
                {
                    this.days[j, i] = new CalendarDay();
                }
            }
        }

        internal int Index
        {
            get
            {
                return this.index;
            }
            set
            {
                this.index = value;
            }
        }

        internal int Month
        {
            get
            {
                return this.month;
            }
            set
            {
                this.month = value;
            }
        }

        public bool IsCalculated
        {
            get
            {
                return this.isCalculated;
            }
            set
            {
                this.isCalculated = value;
            }
        }

        public bool IsDirty
        {
            get
            {
                return this.isDirty;
            }
            set
            {
                this.isDirty = value;
            }
        }

        internal int Year
        {
            get
            {
                return this.year;
            }
            set
            {
                this.year = value;
            }
        }

        internal DateTime t_startDate
        {
            get
            {
                return this.startDate;
            }
            set
            {
                this.startDate = value;
            }
        }

        internal DateTime t_endDate
        {
            get
            {
                return this.endDate;
            }
            set
            {
                this.endDate = value;
            }
        }

        internal string Caption
        {
            get
            {
                // Year and Month start at 0, and DateTime rejects year 0 or month 0, so both must
                // be set before this is read.
                DateTime time = new DateTime(this.year, this.month, 1);
                return time.ToString("Y", Application.CurrentCulture);
            }
        }

        internal Rectangle Bounds
        {
            get
            {
                return this.bounds;
            }
            set
            {
                this.bounds = value;
            }
        }

        /// <summary>
        /// The week-number column at the left of the month.
        /// </summary>
        internal Rectangle LabelBounds
        {
            get { return this.labelBounds; }
        }

        /// <summary>
        /// Sets the month's bounds; their height is the header's.
        /// </summary>
        internal void SetShapeBounds(Rectangle shapeBounds)
        {
            this.bounds = shapeBounds;
            // The header takes the whole rectangle until SetBounds moves it and gives it the
            // month's width.
            this.captionTop = shapeBounds;
        }

        /// <summary>
        /// Lays the month out at location: the header keeps the height of the bounds, the
        /// week-number column is sideWidth wide, the weekday row and the six week rows have cells
        /// of dayWidth by dayHeight. The bounds then span the whole month plus the gap.
        /// </summary>
        internal void SetBounds(int dayWidth, int dayHeight, int sideWidth, Point location, Size gap)
        {
            // Read before bounds is replaced below, so the header height must come from an earlier
            // SetShapeBounds or Bounds.
            int headerHeight = this.bounds.Height;
            // The side width is counted twice, once for each side. For example, sideWidth 10 and
            // dayWidth 20 give a header 20 + 140 = 160 pixels wide.
            this.captionTop = new Rectangle(location.X, location.Y, sideWidth * 2 + dayWidth * 7, headerHeight);
            int top = this.captionTop.Bottom;
            // Seven cell heights cover the weekday row plus the six weeks.
            this.labelBounds = new Rectangle(location.X, top, sideWidth, dayHeight * 7);
            this.cellSize = new Size(dayWidth, dayHeight);
            for (int column = 0; column < 7; column++)
            {
                int left = location.X + sideWidth + column * dayWidth;
                this.weekDays[column].Rectangle = new Rectangle(left, top, dayWidth, dayHeight);
                // Week rows are offset by row + 1 because the weekday row occupies the first cell
                // height under the header.
                for (int row = 0; row < 6; row++)
                    this.days[row, column].Rectangle = new Rectangle(left, top + dayHeight * (row + 1), dayWidth, dayHeight);
            }
            // A zero-height strip at the bottom edge of the grid.
            this.captionBottom = new Rectangle(location.X, top + dayHeight * 7, this.captionTop.Width, 0);
            // For example, a 24-pixel header, dayHeight 16 and a 4-by-4 gap give 160 + 4 wide and
            // 24 + 112 + 4 = 140 high.
            this.monthSize = new Size(this.captionTop.Width + gap.Width, headerHeight + dayHeight * 7 + gap.Height);
            this.bounds = new Rectangle(location, this.monthSize);
            this.isCalculated = true;
        }

        internal void SetMinDate(DateTime value)
        {
            this.minDate = value;
        }

        internal void SetMaxDate(DateTime value)
        {
            this.maxDate = value;
        }

        /// <summary>
        /// Fills the six weeks of the month from the week holding its first day. Days of the
        /// neighbouring months show only before the first month and after the last one; days
        /// outside the minimum and maximum dates are not valid. The range runs over the days shown.
        /// </summary>
        internal void SetIfFirstOrLast(bool first, bool last, DayOfWeek firstDayOfWeek)
        {
            // Only the date parts matter here; both dates are at midnight.
            this.startDate = new DateTime(this.year, this.month, 1);
            this.endDate = new DateTime(this.year, this.month, DateTime.DaysInMonth(this.year, this.month));
            System.DayOfWeek weekStart = Utilities.ToSystemDayOfWeek(firstDayOfWeek);
            // Counts the days from the start of the week back to the 1st. A month starting on
            // Wednesday (3) with Monday (1) as the week start gives (3 - 1 + 7) % 7 = 2, so the
            // grid starts on the Monday two days earlier.
            int lead = ((int)this.startDate.DayOfWeek - (int)weekStart + 7) % 7;
            // The step back is capped by the days since DateTime.MinValue, so January of year 1
            // starts its grid on the 1st instead of throwing.
            this.firstDay = this.startDate.AddDays(-Math.Min(lead, (this.startDate - DateTime.MinValue).Days));
            DateTime date = this.firstDay;
            DateTime lastShown = this.endDate;
            for (int column = 0; column < 7; column++)
            {
                // The header cells take the weekday names of the first grid week, so they follow
                // the chosen first day of the week.
                this.weekDays[column].ActualDay = this.firstDay.AddDays(column);
                this.weekDays[column].Display = this.firstDay.AddDays(column).ToString("ddd", Application.CurrentCulture);
            }
            for (int row = 0; row < 6; row++)
            {
                for (int column = 0; column < 7; column++)
                {
                    CalendarDay day = this.days[row, column];
                    // Covers both the lead-in days before the 1st and the days after the month's
                    // end.
                    bool trailing = date < this.startDate || date > this.endDate;
                    day.ActualDay = date;
                    day.Display = date.Day.ToString(Application.CurrentCulture);
                    day.IsOverFlow = trailing;
                    // The minimum is compared without its time part, while the maximum is compared
                    // as given.
                    day.IsValidDay = date >= this.minDate.Date && date <= this.maxDate;
                    // Days of the month always count. Lead-in days count only in the first month
                    // and trailing days only in the last, so neighbouring months on screen do not
                    // show the same date twice.
                    day.IsValidTime = !trailing || (first && date < this.startDate) || (last && date > this.endDate);
                    day.HasEnterTime = false;
                    // The dates increase, so this ends as the last cell marked valid.
                    if (day.IsValidTime)
                        lastShown = date;
                    // The date stops advancing at DateTime.MaxValue.Date, because AddDays past the
                    // maximum throws. Any later cells repeat that date.
                    if (date < DateTime.MaxValue.Date)
                        date = date.AddDays(1);
                }
            }
            // The first month's range also includes its lead-in days. Every other month starts its
            // range at its 1st.
            this.range = new DateRange(first ? this.firstDay : this.startDate, lastShown);
        }

        /// <summary>
        /// Weekday header cell for column i (0-6).
        /// </summary>
        internal CalendarDay AtDay(int i)
        {
            return this.weekDays[i];
        }

        /// <summary>
        /// Grid cell at week row i (0-5) and column j (0-6).
        /// </summary>
        internal CalendarDay AtPosition(int i, int j)
        {
            return this.days[i, j];
        }

        internal Size MonthSize
        {
            get
            {
                return this.monthSize;
            }
            set
            {
                this.monthSize = value;
            }
        }

        internal DateRange t_range
        {
            get
            {
                return this.range;
            }
        }

        internal Rectangle CaptionTop
        {
            get
            {
                return this.captionTop;
            }
        }

        internal Rectangle CaptionBottom
        {
            get
            {
                return this.captionBottom;
            }
        }

        /// <summary>
        /// Returns the grid cell holding date, or null when the date falls outside the current
        /// range.
        /// </summary>
        internal CalendarDay AtTime(DateTime date)
        {
            if ((date >= this.range.Start) && (date <= this.range.End))
            {
                int offset;
                // Within firstDay's month, the offset is a plain day difference. For example, with
                // firstDay on March 1, March 15 gives offset 14, which is row 2, column 0.
                if (date.Month == this.firstDay.Month)
                {
                    offset = date.Day - this.firstDay.Day;
                }
                else
                {
                    DateTime day = date.Date;
                    DateTime firstDate = this.firstDay.Date;
                    // Across months, whole days are counted between midnights. For example, from
                    // February 26 to March 3 in a non-leap year is 5 days, which is row 0, column
                    // 5.
                    offset = day.Subtract(firstDate).Days;
                }
                // Seven columns per row, so the quotient is the week row and the remainder the
                // column.
                int i = offset / 7;
                int j = offset % 7;
                return this.days[i, j];
            }
            return null;
        }

        /// <summary>
        /// Hit-tests a point against the grid. With walkin set, a cell of a neighbouring month that
        /// doesn't count is replaced by the nearest counted cell of this month.
        /// </summary>
        internal CalendarDay AtXY(int iX, int iY, bool walkin)
        {
            CalendarDay first = this.days[0, 0];
            CalendarDay last = this.days[5, 6];
            // Points on the Bottom and Right edges still pass, because those edges are compared
            // inclusively.
            if ((iY < first.Rectangle.Top) || (iY > last.Rectangle.Bottom))
            {
                return null;
            }
            if ((iX < first.Rectangle.Left) || (iX > last.Rectangle.Right))
            {
                return null;
            }
            iX -= first.Rectangle.Left;
            iY -= first.Rectangle.Top;
            // A point exactly on the bottom or right edge divides to row 6 or column 7, so the
            // result is held to the last index.
            int iRow = Math.Min(iY / this.cellSize.Height, 5);
            int iCol = Math.Min(iX / this.cellSize.Width, 6);
            CalendarDay retDate = this.days[iRow, iCol];
            // Without walkin, any cell is returned, including ones that don't count.
            if (retDate.IsValidTime || !walkin)
            {
                return retDate;
            }
            int col = iCol;
            // Invalid cells in the first row can only be lead-in days, so the scan moves right
            // toward the 1st. Its first pass re-reads the starting cell.
            if (iRow == 0)
            {
                while (!retDate.IsValidTime)
                {
                    retDate = this.days[iRow, col];
                    col++;
                }
            }
            else
            {
                // In lower rows, invalid cells are trailing days, so the scan moves left, wrapping
                // to column 6 of the row above, until it reaches the month's last counted day.
                while (!retDate.IsValidTime)
                {
                    if (col < 0)
                    {
                        iRow--;
                        col = 6;
                    }
                    retDate = this.days[iRow, col];
                    col--;
                }
            }
            return retDate;
        }
    }

    /// <summary>
    /// State of one grid or header cell: its date, text, rectangle and flags. CalendarMonth sets
    /// all of them and readers use them to draw.
    /// </summary>
    internal class CalendarDay
    {
        private DateTime actualDay;
        private bool hasEnterTime;
        private bool isValidTime;
        private Rectangle rectangle;
        private string display;
        private bool isOverFlow;
        private bool isFocus;
        /// <summary>
        /// A day counts as inside the minimum and maximum until told otherwise. isValidTime starts
        /// false until SetIfFirstOrLast sets it.
        /// </summary>
        private bool isValidDay = true;

        internal CalendarDay()
        {
        }

        internal DateTime ActualDay
        {
            get
            {
                return this.actualDay;
            }
            set
            {
                this.actualDay = value;
            }
        }

        internal bool HasEnterTime
        {
            get
            {
                return this.hasEnterTime;
            }
            set
            {
                this.hasEnterTime = value;
            }
        }

        internal bool IsValidDay
        {
            get
            {
                return this.isValidDay;
            }
            set
            {
                this.isValidDay = value;
            }
        }

        internal bool IsValidTime
        {
            get
            {
                return this.isValidTime;
            }
            set
            {
                this.isValidTime = value;
            }
        }

        internal Rectangle Rectangle
        {
            get
            {
                return this.rectangle;
            }
            set
            {
                this.rectangle = value;
            }
        }

        internal string Display
        {
            get
            {
                return this.display;
            }
            set
            {
                this.display = value;
            }
        }

        internal bool IsOverFlow
        {
            get
            {
                return this.isOverFlow;
            }
            set
            {
                this.isOverFlow = value;
            }
        }

        internal bool IsFocus
        {
            get
            {
                return this.isFocus;
            }
            set
            {
                this.isFocus = value;
            }
        }
    }

    /// <summary>
    /// Pop-up list of seven consecutive months, shown by Drop and closed by UnDrop.
    /// </summary>
    internal class MonthScroller : Control
    {
        protected Timer t_timer;
        /// <summary>
        /// Receives the chosen month on close; a null value skips the callback.
        /// </summary>
        internal Calendar calendar;
        public DateTime monthLimitEnd = DateTime.MaxValue.AddMonths(-1);
        public DateTime monthLimitStart = DateTime.MinValue.AddMonths(1);
        /// <summary>
        /// Scroll step applied on each timer tick: -1 while the pointer is above the list, +1 while
        /// below it, and 0 otherwise.
        /// </summary>
        private int scrollDirection = 0;
        /// <summary>
        /// Set while the host form is being torn down, so calls made meanwhile do nothing.
        /// </summary>
        private bool isClosing;
        /// <summary>
        /// Height of one month row, taken from the size passed to Drop.
        /// </summary>
        protected int rowHeigh;
        internal bool isDragging = false;
        private DropDownForm myFormWin;
        internal Color selectedColor;
        internal TimeLineFormatStyle styles;
        /// <summary>
        /// Month under the pointer, as a boxed DateTime, or null; OnPaint highlights the row whose
        /// month and year match it.
        /// </summary>
        private object draggingObject;
        /// <summary>
        /// Month shown in the top row; the six rows below follow one month apart.
        /// </summary>
        private DateTime shownDate = DateTime.MinValue;

        internal MonthScroller()
        {
            this.InitializeComponent();
            // With Opaque and AllPaintingInWmPaint, background erasing is skipped and OnPaint
            // fills every row itself, while DoubleBuffer prevents flicker.
            base.SetStyle(ControlStyles.Opaque, true);
            base.SetStyle(ControlStyles.UserPaint, true);
            base.SetStyle(ControlStyles.DoubleBuffer, true);
            base.SetStyle(ControlStyles.AllPaintingInWmPaint, true);
        }

        /// <summary>
        /// The timer is created disabled and only runs while OnMouseMove has set a scroll
        /// direction; each 150 ms tick moves the list one month.
        /// </summary>
        private void InitializeComponent()
        {
            this.t_timer = new Timer();
            this.t_timer.Interval = 150;
            this.t_timer.Tick += new EventHandler(this.OnShowCurrentMonth);
            base.TabIndex = 0;
            base.Size = new Size(0, 0);
        }

        protected void OnShowCurrentMonth(object sender, EventArgs e)
        {
            // Repeats the scroll step while the pointer stays outside, so holding it above or
            // below keeps scrolling.
            this.t_showingDate = this.shownDate.AddMonths(this.scrollDirection);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            Rectangle rec = base.ClientRectangle;
            this.scrollDirection = 0;
            if (rec.Contains(e.X, e.Y))
            {
                // Row index from the pointer's height. For example, with 20-pixel rows, y = 45
                // gives row 2, which is the top month plus two.
                int y = e.Y - rec.Top;
                int month = y / this.rowHeigh;
                this.t_draggingObject = this.shownDate.AddMonths(month);
            }
            else
            {
                // Outside the list, no row is highlighted; a point exactly on the bottom edge
                // neither highlights nor scrolls.
                this.t_draggingObject = DateTime.MinValue;
                // AddMonths throws near the DateTime limits, and the catch resets the direction
                // and leaves the list where it is.
                try
                {
                    if (e.Y < rec.Top)
                    {
                        this.scrollDirection = -1;
                        this.t_showingDate = this.shownDate.AddMonths(-1);
                    }
                    else if (e.Y > rec.Bottom)
                    {
                        this.scrollDirection = 1;
                        this.t_showingDate = this.shownDate.AddMonths(1);
                    }
                }
                catch
                {
                    this.scrollDirection = 0;
                    this.t_showingDate = this.shownDate;
                }
            }
            // The timer runs only while the pointer is above or below the list.
            this.t_timer.Enabled = this.scrollDirection != 0;
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            this.UnDrop(false);
        }

        /// <summary>
        /// Also the deactivate handler of the host form, so clicking elsewhere closes the list the
        /// same way a mouse up does.
        /// </summary>
        internal virtual void UnDrop(bool cancel)
        {
            if (!this.isClosing)
            {
                // The timer is stopped and capture released before the form is disposed, so no
                // tick or mouse message reaches a closed list.
                this.t_timer.Enabled = false;
                Utilities.SetCapture(this, false);
                this.CatchNotDropped(cancel);
                this.isDragging = false;
                if (this.calendar != null)
                {
                    // Passes the last highlighted month, which is DateTime.MinValue if the pointer
                    // last left the list.
                    this.calendar.OnValueUpdated(this.draggingObject);
                }
            }
        }

        /// <summary>
        /// Hides and disposes the host form, detaching this control first so it is not disposed
        /// along with the form.
        /// </summary>
        internal void CatchNotDropped(bool cancel)
        {
            if (!this.isClosing)
            {
                // Hiding or disposing the form can deactivate it and call UnDrop again; this flag
                // turns that nested call into a no-op.
                this.isClosing = true;
                this.myFormWin.Hide();
                base.Hide();
                this.myFormWin.Controls.Remove(this);
                this.myFormWin.Dispose();
                this.myFormWin = null;
                this.isClosing = false;
            }
        }

        /// <summary>
        /// calendarSize.Height is taken as one row height. The list becomes seven rows plus two
        /// pixels tall, and defaultDate lands in the middle row.
        /// </summary>
        internal virtual void Drop(Point dropPoint, Size calendarSize, DateTime defaultDate)
        {
            this.isDragging = true;
            this.rowHeigh = calendarSize.Height;
            // Shifts the form up three rows plus the one-pixel top offset used by painting. For
            // example, with 20-pixel rows it moves 61 pixels, so row 3, the default month, lines
            // up with the drop point.
            dropPoint.Y -= (this.rowHeigh * 3) + 1;
            calendarSize.Height = (calendarSize.Height * 7) + 2;
            base.Size = calendarSize;
            this.shownDate = defaultDate.AddMonths(-3);
            this.myFormWin = new DropDownForm();
            // Deactivation of the form closes the list through UnDrop.
            this.myFormWin.DeactivateHandler = new DropDownDeactivateHandler(this.UnDrop);
            this.myFormWin.Controls.Add(this);
            base.Dock = DockStyle.Fill;
            base.Location = new Point(0, 0);
            this.myFormWin.Location = dropPoint;
            this.myFormWin.Size = new Size(base.Width, base.Height);
            base.Show();
            this.myFormWin.Show();
            base.Visible = true;
            // Mouse capture keeps moves and the release coming here even while the pointer is
            // outside the list, which scrolling needs.
            Utilities.SetCapture(this, true);
        }

        /// <summary>
        /// Draws seven month rows from shownDate, the hovered one with the style's brushes and the
        /// rest in ForeColor on BackColor, then the border.
        /// </summary>
        protected override void OnPaint(PaintEventArgs pe)
        {
            StringFormat centerFormat = new StringFormat();
            centerFormat.Alignment = StringAlignment.Center;
            centerFormat.LineAlignment = StringAlignment.Center;
            centerFormat.FormatFlags = StringFormatFlags.NoWrap | StringFormatFlags.NoClip;
            Brush foreBrush = new SolidBrush(this.ForeColor);
            Brush foreBrushSelected = new SolidBrush(this.BackColor);
            Rectangle clientRect = base.ClientRectangle;
            // Rows start one pixel down, below the top border line.
            int top = clientRect.Top + 1;
            DateTime currAddMonth = this.shownDate;
            for (int row = 0; row < 7; row++)
            {
                Rectangle rect = new Rectangle(clientRect.Left, top, clientRect.Width, this.rowHeigh);
                // The highlight matches on month and year only, ignoring the day.
                if ((this.draggingObject != null)
                    && (currAddMonth.Month == ((DateTime)this.draggingObject).Month)
                    && (currAddMonth.Year == ((DateTime)this.draggingObject).Year))
                {
                    Brush brush3 = this.styles.GetBackColorBrush(rect);
                    if (brush3 != null)
                    {
                        pe.Graphics.FillRectangle(brush3, rect);
                    }
                    Brush brush4 = this.styles.GetForeColorBrush(SystemColors.HighlightText);
                    if (brush4 != null)
                    {
                        pe.Graphics.DrawString(currAddMonth.ToString("Y", Application.CurrentCulture), this.Font, brush4, (RectangleF)rect, centerFormat);
                    }
                }
                else
                {
                    // Despite its name, this brush paints BackColor behind rows that aren't
                    // highlighted.
                    pe.Graphics.FillRectangle(foreBrushSelected, rect);
                    if (foreBrush != null)
                    {
                        pe.Graphics.DrawString(currAddMonth.ToString("Y", Application.CurrentCulture), this.Font, foreBrush, (RectangleF)rect, centerFormat);
                    }
                }
                top += this.rowHeigh;
                currAddMonth = currAddMonth.AddMonths(1);
            }
            foreBrush.Dispose();
            foreBrush = null;
            foreBrushSelected.Dispose();
            foreBrushSelected = null;
            // The border is drawn last so row fills cannot cover it.
            Pen borderPen = new Pen(this.selectedColor);
            Utilities.DrawRectangleBorder(pe.Graphics, borderPen, base.ClientRectangle);
            borderPen.Dispose();
            borderPen = null;
            this.styles.ResetCache();
        }

        /// <summary>
        /// Accepts only null or a DateTime; anything else throws ArgumentException.
        /// </summary>
        internal object t_draggingObject
        {
            get
            {
                return this.draggingObject;
            }
            set
            {
                if ((value != null) && !(value is DateTime))
                {
                    throw new ArgumentException();
                }
                if (this.draggingObject != value)
                {
                    this.draggingObject = value;
                    // Update repaints right away instead of waiting for the next idle paint, so
                    // the highlight follows the pointer.
                    base.Invalidate();
                    base.Update();
                }
            }
        }

        internal DateTime t_showingDate
        {
            get
            {
                return this.shownDate;
            }
            set
            {
                // The list moves only if the new top month plus six stays at or before
                // monthLimitEnd, one month below DateTime.MaxValue. This way the seven AddMonths
                // calls in OnPaint never go past the maximum.
                if (((this.shownDate != value) && (value.AddMonths(6) <= this.monthLimitEnd)) && (value.AddMonths(3) >= this.monthLimitStart))
                {
                    this.shownDate = value;
                    base.Invalidate();
                    base.Update();
                }
            }
        }
    }
}
