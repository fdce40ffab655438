using System;
using System.Collections;
using System.Drawing;

namespace Janus.Windows.Schedule
{
	/// <summary>Members of the Calendar that its other code calls but no part holds, written from those calls.</summary>
	public partial class Calendar
	{
		/// <summary>
		/// Keeps the first shown month inside MinDate..MaxDate (so that every shown month fits),
		/// makes the grid of months for the rows and columns that fit (again when asked) and fills
		/// their days.
		/// </summary>
		private void ValidateFirstMonth(bool recreateMonths)
		{
			if (this.numRow < 1 || this.numCol < 1)
				return;
			DateTime first = this.firstMonth == DateTime.MinValue ? DateTime.Today : this.firstMonth;
			first = new DateTime(first.Year, first.Month, 1);
			DateTime lowest = new DateTime(this.minDate.Year, this.minDate.Month, 1);
			if (first < lowest)
				first = lowest;
			int shown = this.numRow * this.numCol;
			DateTime highest = new DateTime(this.maxDate.Year, this.maxDate.Month, 1);
			if (first.AddMonths(shown - 1) > highest && highest.AddMonths(-(shown - 1)) >= lowest)
				first = highest.AddMonths(-(shown - 1));
			this.firstMonth = first;

			if (this.monthDimensions == null)
				return;
			if (recreateMonths || this.months == null || this.months.GetLength(0) != this.numRow || this.months.GetLength(1) != this.numCol)
			{
				Size size = this.monthDimensions.GetSize();
				Rectangle header = this.monthDimensions.HeaderBounds;
				this.months = new CalendarMonth[this.numRow, this.numCol];
				for (int i = 0; i < this.numRow; i++)
				{
					for (int j = 0; j < this.numCol; j++)
					{
						CalendarMonth month = new CalendarMonth();
						month.Index = i * this.numCol + j;
						month.SetHeaderBox(new Rectangle(header.X + j * size.Width, header.Y + i * size.Height, header.Width, header.Height));
						month.SetBoldSize(this.boldWidth, this.boldHeight, header.X + j * size.Width, this.weekNumberWidth, Point.Empty);
						this.months[i, j] = month;
					}
				}
			}
			this.SetAppearances(true);
			this.Invalidate();
		}

		/// <summary>The room the border takes on each side, doubled, as the layout keeps free.</summary>
		private void SetControlSize()
		{
			int border;
			switch (this.borderStyle)
			{
				case BorderStyle.None:
					border = 0;
					break;
				case BorderStyle.Raised:
				case BorderStyle.Sunken:
					border = 2;
					break;
				default:
					border = 1;
					break;
			}
			this.controlSize = new Size(border * 2, border * 2);
		}

		/// <summary>
		/// Bolds the days that have appointments in the linked Schedule; without one, the dates
		/// given as bolded (each year for the annual ones).
		/// </summary>
		private void SetBoldedDates(bool invalidate)
		{
			if (this.schedule != null)
			{
				this.UpdateBoldedDates();
			}
			else if (this.months != null)
			{
				foreach (CalendarMonth month in this.months)
				{
					for (int r = 0; r < 6; r++)
					{
						for (int c = 0; c < 7; c++)
						{
							CalendarDay day = month.GetDay(r, c);
							day.SetBolded(this.IsBoldedDate(day.Day));
						}
					}
				}
			}
			if (invalidate)
				this.Invalidate();
		}

		private bool IsBoldedDate(DateTime date)
		{
			if (this.boldedDates != null && this.boldedDates.Contains(date))
				return true;
			if (this.nonRecurringBoldedDates != null)
				foreach (DateTime d in this.nonRecurringBoldedDates)
					if (d.Date == date)
						return true;
			if (this.annuallyBoldedDates != null)
				foreach (DateTime d in this.annuallyBoldedDates)
					if (d.Month == date.Month && d.Day == date.Day)
						return true;
			return false;
		}

		/// <summary>Replaces the selection with the given dates.</summary>
		private void SetSelectedDates(DateTime[] dates)
		{
			if (this.datesSelected == null)
				this.datesSelected = new ArrayList();
			foreach (DateTime dt in this.datesSelected)
			{
				CalendarDay day = this.DayBy(dt);
				if (day != null)
					day.Selected = false;
			}
			this.datesSelected.Clear();
			if (dates != null)
			{
				foreach (DateTime dt in dates)
				{
					if (!this.datesSelected.Contains(dt.Date))
						this.datesSelected.Add(dt.Date);
					CalendarDay day = this.DayBy(dt.Date);
					if (day != null)
						day.Selected = true;
				}
			}
			this.m_DatesSelectedCache = (DateTime[])this.datesSelected.ToArray(typeof(DateTime));
			this.Invalidate();
		}

		/// <summary>Takes the days of a range out of the selection.</summary>
		private void RemoveSelectionRange(DateRange range)
		{
			DateTime start = range.Start < range.End ? range.Start : range.End;
			DateTime end = range.Start < range.End ? range.End : range.Start;
			for (DateTime dt = start.Date; dt <= end; dt = dt.AddDays(1))
			{
				if (this.datesSelected != null)
					this.datesSelected.Remove(dt);
				CalendarDay day = this.DayBy(dt);
				if (day != null)
					day.Selected = false;
			}
		}

		/// <summary>The linked Schedule shows the dates selected in the Calendar.</summary>
		private void SynchronizeSchedule()
		{
			if (this.schedule == null || this.datesSelected == null || this.datesSelected.Count == 0)
				return;
			ArrayList sorted = new ArrayList(this.datesSelected);
			sorted.Sort();
			this.schedule.Dates.Clear();
			foreach (DateTime dt in sorted)
				this.schedule.Dates.Add(dt);
		}
	}
}
