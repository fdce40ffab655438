using System;
using System.Drawing;

namespace Janus.Windows.Schedule 
{
	/// <summary>
	/// Maintains the structure of a month.
	/// Allows to easily find month-to-date relationships.
	/// Allows to easily determine the location of a certain day in the 
	/// schedule-display.
	/// </summary>
	internal partial class CalendarMonth
	{ 
		
		/// <summary>
		/// Allocates the 7 week entries and a 6x7 grid of day entries once; later layout only
		/// updates these objects, so the references stay valid for the life of the month.
		/// </summary>
		internal CalendarMonth()
		{	  
			int w, d ;
			_weeks = new CalendarDay[7] ;
			_days = new CalendarDay[6, 7] ;
			for (w=0;w<7;w++)
			{
				_weeks[w] = new CalendarDay();
				// The inner loop runs over the 6 rows for each of the 7 weekday columns, filling
				// every cell of the 6x7 grid.
				for (d=0;d<6;d++)
				{
					_days[d,w] = new CalendarDay() ;
				}
			}
		}
	
		// ===========	Private Members ==============

		private DateRange _range ;
		private DateTime _monthStart ;
		private int _firstDay ;
		private int _month ;
		private int _year ;
		private DateTime _lastDisplayedDate ;
		private DateTime _firstDisplayedDate ;
		private Rectangle _bounds ;

		private CalendarDay[] _weeks ;
		private CalendarDay[,] _days ;
		private Size _daySize ;
		private Rectangle _daysBounds ;
		private Rectangle _colHeads ;
		private bool _updatingWeeks = false ;
		private bool _updatingDays = false ;
		private Size _cellSize ;
	
		// ===========	Public Interface ==============
	
		/// <summary>
		/// the week number of the week that starts on the first day of the month
		/// </summary>
		internal int _startWeek 
		{	get
			{ return _firstDay ; }
			set
			{ _firstDay = value ;}
	}
		
		/// <summary>
		/// the current month as a number
		/// </summary>
		internal int _displayedMonth 
		{	get
			{ return _month ; }
			set
			{ _month = value ;}
	}

		public bool _WeeksHaveUpdated
	{	get
		{ return _updatingWeeks ; }
		set
		{ _updatingWeeks = value ;}
}

		public bool _DaysHaveUpdated
{	get
{ return _updatingDays ; }
set
{ _updatingDays = value ;}
	}

		internal int _displayedYear 
		{	get
			{ return _year ; }
			set
			{ _year = value ;}
	}
		
		/// <summary>
		/// the last date which is displayed
		/// </summary>
		internal DateTime _lastDate 
		{	get
			{ return _lastDisplayedDate ; }
			set
			{ _lastDisplayedDate = value ;}
	}

		/// <summary>
		/// the first date which is displayed
		/// </summary>
		internal DateTime _firstDate 
		{	get
			{ return _firstDisplayedDate ; }
			set
			{ _firstDisplayedDate = value ;}
	}
		
		/// <summary>
		/// the name of the current month
		/// </summary>
		internal string _monthName
		{
			get 
			{	DateTime dt = new DateTime(_year, _month, 1);
				return dt.ToString("MMMM yyyy", System.Windows.Forms.Application.CurrentCulture) ;
	}
	}
		/// <summary>
		/// the extent of the month, excluding the text-header and column-heads
		/// </summary>
		internal Rectangle _innerBounds
	{ get { return _bounds ; }
		set { _bounds = value ;}
	  }
		
		/// <summary>
		/// the week-entries displayed to the left of the month. They are contiguous and
		/// displayed vertically for each week of the month.
		/// </summary>
		internal CalendarDay _weekAt(int i)
	{
		return _weeks[i] ;
	}
	
		/// <summary>
		/// the list of all days in the month. The list is ordered as rows and columns.
		/// There are 6 rows; the columns are the days of the week.
		/// </summary>
		internal CalendarDay _DayAt(int x, int y)
	{
		return _days[x,y] ;
	}

		/// <summary>
		/// the size of each day-rectangle in the month
		/// </summary>
		internal Size _DaySize 
		{ get { return _daySize; }
			set { _daySize = value; }
			}

		/// <summary>
		/// the total extent of the days in the month
		/// </summary>
		internal Rectangle _DaysBounds
	{ get { return _daysBounds ; }
		}

		/// <summary>
		/// the column heads for the days of a particular week
		/// </summary>
		internal Rectangle _ColHeads
	{ get { return _colHeads ; }
		}
	
		/// <summary>
		/// Tests whether a date belongs to the month
		/// </summary>
		/// <param name="dt">the date to be tested</param>
		/// <returns>true or false to indicate whether the date belongs to the month</returns>
		internal bool _DateInRange(DateTime dt)
	{
		if (dt == DateTime.MinValue) { return false ; }
	
		// Both ends are exclusive here, unlike _DayContainingDate, so a date equal to _range.Start
		// or _range.End reports false.
		if ((dt > _range.Start) && (dt < _range.End))
		{ return true ;
		}
		return false ;
	}

		/// <summary>
		/// the actual range of days between which appointments can be created. All other dates
		/// are pretty much disabled.
		/// </summary>
		internal DateRange _Range
	{ get { return _range ; }
	}

		/// <summary>
		/// Finds the Day entry in the display which contains the given date.
		/// </summary>
		/// <param name="dt">the date to look for</param>
		/// <returns>either a valid DayEntry or null in case the entry can't be found</returns>
		internal CalendarDay _DayContainingDate(DateTime dt)
	{
		// Inclusive bounds; dates outside the range return null instead of indexing the grid.
		if ((dt >= _range.Start) && (dt <= _range.End))
		{
			int day ; 
			int weekOfMonth ;
			int wd ;
					
			// Within the same month the cell offset is a plain day difference, e.g. the 10th
			// against a start on the 3rd gives 7, which is row 1, column 0.
			if (dt.Month == _monthStart.Month)
			{	day = dt.Day - _monthStart.Day ;}
			else
			{
				// Across a month boundary the offset comes from subtracting the dates with time
				// stripped, so a time of day never shortens the count.
				DateTime d1 = dt.Date ;
				DateTime d2 = _monthStart.Date ;
				day = (d1.Subtract(d2)).Days ; 
			}

			// Rows are 7 cells wide: offset 16 gives row 2, column 2. An offset of 42 or more
			// would index past the 6 rows.
			weekOfMonth = day / 7 ;
			wd = day % 7 ;

			return _days[weekOfMonth,wd] ;
		}
		else
		{
			return null ;
		}
	}

		/// <summary>
		/// Pinpoint the left-top position of a Days-entry. Not exact, but close.
		/// </summary>
		/// <param name="x">the distance from the left</param>
		/// <param name="y">the distance from the top</param>
		/// <param name="needsEmptyCell">indicates that non-empty or unavailable cells should not qualify.</param>
		/// <returns>either null, or a closest-guess DaysEntry</returns>
		internal CalendarDay _ClosestDayAt(int x, int y, bool needsEmptyCell)
	{
		// Any exception restarts the search with the already shifted x and y, so a repeated
		// failure recurses again.
		try {
		

			int do_row ;
			int do_col ;
			CalendarDay left_top, right_bottom, test ;
			int col ;
	
			left_top = _days[0,0] ;
			right_bottom = _days[5,6] ;
	
			// Points outside the rectangle spanned by the first and last cell return null rather
			// than a cell.
			if (y < left_top._Bounds.Top)
			{ return null ; }
			if (y > right_bottom._Bounds.Bottom)
			{ return null ; }
			
			if (x < left_top._Bounds.Left)
			{ return null ; }
			if (x > right_bottom._Bounds.Right)
			{ return null ; }
			
			// adjust for top-left of week display
			x = x - left_top._Bounds.Left ;
			y = y - left_top._Bounds.Top ;
			
			// Cells are assumed to be of equal size _cellSize; a zero width or height throws here
			// and lands in the catch.
			do_row = y / _cellSize.Height ;
			do_col = x / _cellSize.Width ;
			
			// A point on the last pixel of the grid can divide to row 6 or column 7, so it is
			// clamped to the last row and column.
			if (do_row > 5) { do_row = 5; }
			if (do_col > 6) { do_col = 6 ; }

			test = _days[do_row, do_col] ;
			// Without needsEmptyCell the cell under the point is returned as is; an unavailable
			// cell is always an acceptable answer.
			if (test._Unavailable || !needsEmptyCell) { return test ;}
	
			col = do_col ;
			// In the first row the search walks right toward the later cells; in the other rows it
			// walks left. It stops at the first unavailable cell and returns null when it runs off
			// the row.
			if (do_row == 0)
			{
				while (!test._Unavailable)
				{
					if (col > 6)
					{
						return null ;
					}
					test = _days[do_row, col] ;
					col++ ;
				}
			}
			else
			{
				while (!test._Unavailable)
				{
					if (col < 0)
					{
						return null ;
					}
					test = _days[do_row, col] ;
					col-- ;
				}
			} 
			return test ;
			
		}
		catch
		{ return _ClosestDayAt(x, y, needsEmptyCell) ; }
	}
	}
}
