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
		private JNSK[] dayHeaders;
		private JNSK[,] days;
		private Size monthSize;

		private DateRange dateRange;
		private Rectangle titleBounds;
		private Rectangle daysBounds;
		private Size cellSize;

		internal MonthLayout()
		{
			// All cells are created up front and reused, so GetDay and GetDayHeader never return
			// null.
			dayHeaders = new JNSK[7];
			days = new JNSK[6, 7];
			for (int a = 0; a < 7; a++) 
			{
				dayHeaders[a] = new JNSK();
				for (int b = 0; b < 6; b++) 
					days[b, a] = new JNSK();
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

		internal JNSK GetDayHeader(int i)
		{
			return dayHeaders[i];
		}

		internal JNSK GetDay(int i, int j) 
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
		internal JNSK GetDayAt(DateTime date)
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
		internal JNSK HitTest(int x, int y, bool snap)
		{
			JNSK first = days[0, 0];
			JNSK last = days[5, 6];

			if (y < first.a().Top || y > last.a().Bottom)
				return null;
			if (x < first.a().Left || x > last.a().Right)
				return null;

			x -= first.a().Left;
			y -= first.a().Top;

			int i = y / (cellSize.Height);
			int j = x / (cellSize.Width);

			JNSK result = days[i, j];

			// With snap set and c() false on the hit cell, the row is scanned: the first row to
			// the right, other rows to the left, until a cell with c() true is found.
			if (result.c() || !snap)
				return result;

			int ic = j;
			if (i == 0) 
				while (!result.c()) 
					result = days[i, ic++];
			else
				while (!result.c())
					result = days[i, ic--];

			return result;
		}
	}
}
