using System;
using System.Drawing;
namespace Janus.Windows.CalendarCombo
{
	/// <summary>
	/// State for one day cell of the calendar grid; the fields are set by whoever lays out the
	/// month and read when the cell is drawn.
	/// </summary>
	internal class CalendarDay
	{
		private System.DateTime date;
		private bool isSelected;
		/// <summary>
		/// A new day starts enabled, while every other flag starts false.
		/// </summary>
		private bool isEnabled = true;
		private bool isHot;
		private System.Drawing.Rectangle bounds;
		private string text;
		private bool isToday;
		private bool isTrailing;
		internal CalendarDay()
		{
		}

		internal System.DateTime Date
		{
			get { return this.date; }
			set { this.date = value; }
		}

		internal bool IsSelected
		{
			get { return this.isSelected; }
			set { this.isSelected = value; }
		}

		internal bool IsEnabled
		{
			get { return this.isEnabled; }
			set { this.isEnabled = value; }
		}

		internal bool IsHot
		{
			get { return this.isHot; }
			set { this.isHot = value; }
		}

		internal System.Drawing.Rectangle Bounds
		{
			get { return this.bounds; }
			set { this.bounds = value; }
		}

		internal string Text
		{
			get { return this.text; }
			set { this.text = value; }
		}

		internal bool IsToday
		{
			get { return this.isToday; }
			set { this.isToday = value; }
		}

		internal bool IsTrailing
		{
			get { return this.isTrailing; }
			set { this.isTrailing = value; }
		}
	
		// The members the Calendar calls on a day cell. A cell is shown when it carries a day
		// the month draws (a trailing day shows only in the first and last month), and bolded
		// when BoldedDates or AnnuallyBoldedDates name its date.
		private bool isShown = true;
		private bool isBolded;

		internal bool GetDayShow()
		{
			return this.isShown;
		}

		internal void SetDayShow(bool shown)
		{
			this.isShown = shown;
		}

		internal bool IsBolded()
		{
			return this.isBolded;
		}

		internal void SetIsBolded(bool bolded)
		{
			this.isBolded = bolded;
		}
	}
}
