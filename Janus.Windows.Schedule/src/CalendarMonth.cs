using System;
using System.Drawing;
using System.Globalization;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// The members the Calendar calls on a month (CalendarMonth.Grid.cs holds the rest): its header box, the
	/// weekday header row, six weeks of day cells laid out from the cell size the Calendar measures
	/// (a week-number column at the left), the month and year it shows and its range of dates.
	/// </summary>
	internal partial class CalendarMonth
	{
		private int month = 1;
		private int year = 2000;
		private DateTime minDate = DateTime.MinValue;
		private DateTime maxDate = DateTime.MaxValue;
		private Rectangle headerBox;
		private int cellWidth;
		private int cellHeight;
		private int weekNumberWidth;
		private bool flatMode = true;
		private bool hotMode;
		internal int Index;
		private CalendarDay[,] grid;
		private CalendarDay[] weekdayHeaders;

		internal void SetHeaderBox(Rectangle box) { this.headerBox = box; this.Layout(); }

		/// <summary>The size of a day cell and of the week-number column.</summary>
		internal void SetBoldSize(int width, int height, int left, int weekNumberWidth, Point offset)
		{
			this.cellWidth = width;
			this.cellHeight = height;
			this.weekNumberWidth = weekNumberWidth;
			this.headerBox.Offset(offset);
			this.Layout();
		}

		internal Size GetSize()
		{
			return new Size(this.headerBox.Width, this.headerBox.Height + 1 + this.cellHeight * 7);
		}

		internal Rectangle HeaderBounds { get { return this.headerBox; } }

		internal Rectangle WeekNumbersBounds
		{
			get { return new Rectangle(this.headerBox.Left, this.headerBox.Bottom + 1 + this.cellHeight, this.weekNumberWidth, this.cellHeight * 6); }
		}

		internal void SetMonth(int month) { this.month = month; }
		internal void SetYear(int year) { this.year = year; }
		internal int Year { get { return this.year; } }
		internal void SetMinDate(DateTime date) { this.minDate = date; }
		internal void SetMaxDate(DateTime date) { this.maxDate = date; }

		/// <summary>The month's name and year, as the header shows them.</summary>
		internal string Text
		{
			get { return new DateTime(this.year, this.month, 1).ToString("MMMM yyyy", CultureInfo.CurrentCulture); }
		}

		internal bool FlatMode { get { return this.flatMode; } }
		internal void SetFlatMode(bool flat) { this.flatMode = flat; }
		internal void SetHotMode(bool hot) { this.hotMode = hot; }

		/// <summary>The header cell of the i-th day of the week as the month shows them.</summary>
		internal CalendarDay DayHeader(int column)
		{
			this.EnsureCells();
			return this.weekdayHeaders[column];
		}

		internal CalendarDay GetDay(int row, int column)
		{
			this.EnsureCells();
			return this.grid[row, column];
		}

		/// <summary>
		/// Fills the six weeks from the week that holds the first of the month. Days of the
		/// months before and after are trailing days, shown only in the first (before) or last
		/// (after) month of the Calendar; days outside MinDate..MaxDate are not enabled.
		/// </summary>
		internal void SetDaysOfCalendar(bool firstRow, bool lastRow, CalendarDayOfWeek firstDayOfWeek)
		{
			this.EnsureCells();
			DateTime first = new DateTime(this.year, this.month, 1);
			int weekStart = firstDayOfWeek == CalendarDayOfWeek.Default
				? (int)CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek
				: (int)firstDayOfWeek - 1;
			DateTime date = first.AddDays(-(((int)first.DayOfWeek - weekStart + 7) % 7));
			for (int c = 0; c < 7; c++)
				this.weekdayHeaders[c].Text = CultureInfo.CurrentCulture.DateTimeFormat.GetAbbreviatedDayName((DayOfWeek)((weekStart + c) % 7));
			for (int r = 0; r < 6; r++)
			{
				for (int c = 0; c < 7; c++)
				{
					CalendarDay day = this.grid[r, c];
					day.Day = date;
					day.Text = date.Day.ToString(CultureInfo.CurrentCulture);
					day.IsTrailing = date.Month != this.month;
					day.Visible = !day.IsTrailing || (firstRow && date < first) || (lastRow && date > first);
					day.Enabled = date >= this.minDate.Date && date <= this.maxDate.Date;
					date = date.AddDays(1);
				}
			}
		}

		/// <summary>The dates of the month's six weeks.</summary>
		internal DateRange Days
		{
			get
			{
				this.EnsureCells();
				return new DateRange(this.grid[0, 0].Day, this.grid[5, 6].Day.AddDays(1));
			}
		}

		internal CalendarDay DayAt(int x, int y, bool onlyVisible)
		{
			this.EnsureCells();
			foreach (CalendarDay day in this.grid)
				if (day.Bounds.Contains(x, y) && (day.Visible || !onlyVisible))
					return day;
			return null;
		}

		/// <summary>The cell of a date in the month (not a trailing one), or null.</summary>
		internal CalendarDay DayOf(DateTime date)
		{
			this.EnsureCells();
			foreach (CalendarDay day in this.grid)
				if (day.Day == date.Date && !day.IsTrailing)
					return day;
			return null;
		}

		private void EnsureCells()
		{
			if (this.grid != null)
				return;
			this.grid = new CalendarDay[6, 7];
			this.weekdayHeaders = new CalendarDay[7];
			for (int c = 0; c < 7; c++)
			{
				this.weekdayHeaders[c] = new CalendarDay();
				for (int r = 0; r < 6; r++)
					this.grid[r, c] = new CalendarDay();
			}
			this.Layout();
		}

		private void Layout()
		{
			if (this.grid == null)
				return;
			int left = this.headerBox.Left + this.weekNumberWidth;
			int top = this.headerBox.Bottom + 1;
			for (int c = 0; c < 7; c++)
			{
				this.weekdayHeaders[c].Bounds = new Rectangle(left + c * this.cellWidth, top, this.cellWidth, this.cellHeight);
				for (int r = 0; r < 6; r++)
					this.grid[r, c].Bounds = new Rectangle(left + c * this.cellWidth, top + (r + 1) * this.cellHeight, this.cellWidth, this.cellHeight);
			}
		}
	}

	/// <summary>The members the Calendar calls on a day cell (CalendarDay.cs holds the rest).</summary>
	internal partial class CalendarDay
	{
		private bool visible = true;
		private bool bolded;
		internal bool IsTrailing;
		internal bool Selected;

		internal Rectangle Bounds { get { return this._bounds; } set { this._bounds = value; } }
		internal DateTime Day { get { return this._dt; } set { this._dt = value; } }
		internal string Text { get { return this._text; } set { this._text = value; } }
		internal bool Visible { get { return this.visible; } set { this.visible = value; } }
		internal bool Enabled { get { return !this._unavailable; } set { this._unavailable = !value; } }
		internal bool IsBolded { get { return this.bolded; } }
		internal void SetBolded(bool bolded) { this.bolded = bolded; }
		internal bool IsSelected { get { return this.Selected; } }
		internal void SetSelected(bool selected) { this.Selected = selected; }
	}
}
