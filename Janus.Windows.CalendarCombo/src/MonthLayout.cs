using System;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.CalendarCombo
{
	/// <summary>
	/// One month in the calendar: six week rows of seven day cells, with a header per weekday.
	/// </summary>
	internal class MonthLayout
	{
		private DateTime firstDate;
		private int index;
		private int month;
		private bool isFirstMonth = false;
		private bool isLastMonth = false;
		private int year;
		private DateTime startDate;
		private DateTime endDate;

		private Rectangle bounds;
		private CalendarDay[] dayHeaders;
		private CalendarDay[,] days;
		private Size monthSize;

		private DateRange dateRange;
		private Rectangle titleBounds;
		private Rectangle daysBounds;
		private Size cellSize;

		internal MonthLayout()
		{
			// All cells are created up front and reused, so GetDay and GetDayHeader never return
			// null.
			dayHeaders = new CalendarDay[7];
			days = new CalendarDay[6, 7];
			for (int a = 0; a < 7; a++) 
			{
				dayHeaders[a] = new CalendarDay();
				for (int b = 0; b < 6; b++) 
					days[b, a] = new CalendarDay();
			}
		}

		internal int Index
		{
			get
			{
				return index;
			}
			set
			{
				index = value;
			}
		}

		internal int Month
		{
			get
			{
				return month;
			}
			set
			{
				month = value;
			}
		}

		public bool IsFirstMonth
		{
			get
			{
				return isFirstMonth;
			}
			set
			{
				isFirstMonth = value;
			}
		}

		public bool IsLastMonth
		{
			get
			{
				return isLastMonth;
			}
			set
			{
				isLastMonth = value;
			}
		}

		internal int Year
		{
			get
			{
				return year;
			}
			set
			{
				year = value;
			}
		}

		internal DateTime StartDate
		{
			get
			{
				return startDate;
			}
			set
			{
				startDate = value;
			}
		}

		internal DateTime EndDate
		{
			get
			{
				return endDate;
			}
			set
			{
				endDate = value;
			}
		}

		internal string Caption
		{
			get
			{
				DateTime dateTime = new DateTime(year, month, 1);
				return dateTime.ToString(b.a("ᒶᒶᒶᒶᒉᓢᓢᓢᓢ"), Application.CurrentCulture);
			}
		}

		internal Rectangle Bounds
		{
			get
			{
				return bounds;
			}
			set
			{
				bounds = value;
			}
		}

		internal CalendarDay GetDayHeader(int i)
		{
			return dayHeaders[i];
		}

		internal CalendarDay GetDay(int i, int j) 
		{
			return days[i, j];
		}

		internal Size MonthSize
		{
			get
			{
				return monthSize;
			}
			set
			{
				monthSize = value;
			}
		}

		internal DateRange DateRange
		{
			get
			{
				return dateRange;
			}
		}

		internal Rectangle TitleBounds
		{
			get
			{
				return titleBounds;
			}
		}

		internal Rectangle DaysBounds
		{
			get
			{
				return daysBounds;
			}
		}

		/// <summary>
		/// Returns null for dates outside dateRange. The offset counts whole days from firstDate:
		/// for example, the 3rd day after it is row 0, column 3, and the 9th is row 1, column 2.
		/// </summary>
		internal CalendarDay GetDayAt(DateTime date)
		{
			if (date >= dateRange.lowerDate && date <= dateRange.upperDate) 
			{
				int dayCount;
				if (date.Month == firstDate.Month)
					dayCount = date.Day - firstDate.Day;
				else
					dayCount = date.Date.Subtract(firstDate.Date).Days;

				int week = dayCount / 7;
				int day = dayCount % 7;

				return days[week, day];
			}
			return null;
		}

		/// <summary>
		/// Points outside the span of the first and last cells return null. Otherwise the cell is
		/// found by dividing the offset by cellSize.
		/// </summary>
		internal CalendarDay HitTest(int x, int y, bool snap)
		{
			CalendarDay first = days[0, 0];
			CalendarDay last = days[5, 6];

			if (y < first.Bounds.Top || y > last.Bounds.Bottom)
				return null;
			if (x < first.Bounds.Left || x > last.Bounds.Right)
				return null;

			x -= first.Bounds.Left;
			y -= first.Bounds.Top;

			int i = y / (cellSize.Height);
			int j = x / (cellSize.Width);

			CalendarDay result = days[i, j];

			// With snap set and c() false on the hit cell, the row is scanned: the first row to
			// the right, other rows to the left, until a cell with c() true is found.
			if (result.GetDayShow() || !snap)
				return result;

			int ic = j;
			if (i == 0) 
				while (!result.GetDayShow()) 
					result = days[i, ic++];
			else
				while (!result.GetDayShow())
					result = days[i, ic--];

			return result;
		}
	
		// The members the Calendar calls on a month shape: the header rectangle (the shape
		// bounds), the week-number column (the label bounds), the day cells laid out under the
		// header, and the dates of the month.
		private Rectangle labelBounds;
		private DateTime minDate = DateTime.MinValue;
		private DateTime maxDate = DateTime.MaxValue;
		private bool mouseOver;
		private bool pressed;

		internal void SetShapeBounds(Rectangle shapeBounds)
		{
			bounds = shapeBounds;
			titleBounds = shapeBounds;
		}

		internal Rectangle GetLabelBounds()
		{
			return labelBounds;
		}

		/// <summary>
		/// Lays the month out at location: the header keeps the height of the shape bounds, the
		/// week-number column is margin wide, the weekday row and six week rows have cells of
		/// cellWidth by cellHeight. The shape bounds then span the whole month plus the gap.
		/// </summary>
		internal void SetBounds(int cellWidth, int cellHeight, int margin, Point location, Size gap)
		{
			int headerHeight = bounds.Height;
			titleBounds = new Rectangle(location.X, location.Y, margin * 2 + cellWidth * 7, headerHeight);
			int top = titleBounds.Bottom;
			labelBounds = new Rectangle(location.X, top, margin, cellHeight * 7);
			cellSize = new Size(cellWidth, cellHeight);
			for (int column = 0; column < 7; column++)
			{
				int left = location.X + margin + column * cellWidth;
				dayHeaders[column].Bounds = new Rectangle(left, top, cellWidth, cellHeight);
				for (int row = 0; row < 6; row++)
					days[row, column].Bounds = new Rectangle(left, top + cellHeight * (row + 1), cellWidth, cellHeight);
			}
			daysBounds = new Rectangle(location.X + margin, top + cellHeight, cellWidth * 7, cellHeight * 6);
			monthSize = new Size(titleBounds.Width + gap.Width, headerHeight + cellHeight * 7 + gap.Height);
			bounds = new Rectangle(location, monthSize);
		}

		internal void SetMinDate(DateTime value)
		{
			minDate = value;
		}

		internal void SetMaxDate(DateTime value)
		{
			maxDate = value;
		}

		internal void SetMouseOverState(bool value)
		{
			mouseOver = value;
		}

		internal void SetPressedState(bool value)
		{
			pressed = value;
		}

		/// <summary>
		/// Fills the six weeks of the month from the week holding its first day. Days of the
		/// neighbouring months show only before the first month and after the last one; days
		/// outside MinDate..MaxDate are not available. The date range runs over the days shown.
		/// </summary>
		internal void SetIfFirstOrLast(bool first, bool last, CalendarDayOfWeek firstDayOfWeek, System.Globalization.DateTimeFormatInfo format)
		{
			isFirstMonth = first;
			isLastMonth = last;
			startDate = new DateTime(year, month, 1);
			endDate = new DateTime(year, month, DateTime.DaysInMonth(year, month));
			DayOfWeek weekStart = firstDayOfWeek == CalendarDayOfWeek.Default ? format.FirstDayOfWeek : (DayOfWeek)((int)firstDayOfWeek - 1);
			int lead = ((int)startDate.DayOfWeek - (int)weekStart + 7) % 7;
			// A month starting a year or so after DateTime.MinValue has no room for the week before.
			firstDate = startDate.AddDays(-Math.Min(lead, (startDate - DateTime.MinValue).Days));
			DateTime date = firstDate;
			DateTime lastShown = endDate;
			for (int row = 0; row < 6; row++)
			{
				for (int column = 0; column < 7; column++)
				{
					CalendarDay day = days[row, column];
					bool trailing = date < startDate || date > endDate;
					day.Date = date;
					day.Text = date.Day.ToString(format);
					day.IsTrailing = trailing;
					day.IsToday = date == DateTime.Today;
					day.IsEnabled = date >= minDate.Date && date <= maxDate;
					day.SetDayShow(!trailing || (first && date < startDate) || (last && date > endDate));
					day.SetIsBolded(false);
					if (day.GetDayShow())
						lastShown = date;
					if (date < DateTime.MaxValue.Date)
						date = date.AddDays(1);
				}
			}
			dateRange = new DateRange(first ? firstDate : startDate, lastShown);
		}
	}
}
