using System;
using System.Collections;
using System.Drawing;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// A header or hour cell the print document lays out: its rectangle, the date (and time) it
	/// stands for, its caption, the page it is printed on and its row in the day.
	/// </summary>
	internal class DayHeader
	{
		private Rectangle bounds;
		private DateTime date;
		private string text;
		private int page;
		private int row;
		// Set by the layout: the cell lies in working hours.
		internal bool IsWorkTime;

		internal DayHeader(Rectangle bounds, string text)
		{
			this.bounds = bounds;
			this.text = text;
		}

		internal DayHeader(Rectangle bounds, DateTime date, int row)
		{
			this.bounds = bounds;
			this.date = date;
			this.row = row;
			this.text = string.Empty;
		}

		internal Rectangle Bounds
		{
			get { return this.bounds; }
			set { this.bounds = value; }
		}

		internal DateTime GetDate() { return this.date; }
		internal void SetDate(DateTime date) { this.date = date; }
		internal DayOfWeek GetDayOfWeek() { return this.date.DayOfWeek; }
		internal string GetText() { return this.text; }
		internal void SetText(string text) { this.text = text; }
		internal int GetPage() { return this.page; }
		internal void SetPage(int page) { this.page = page; }
		internal int GetRow() { return this.row; }
	}

	/// <summary>A list of DayHeader.</summary>
	internal class DayHeaderCollection : CollectionBase
	{
		internal void Add(DayHeader header)
		{
			this.List.Add(header);
		}

		internal DayHeader GetAt(int index)
		{
			return (DayHeader)this.List[index];
		}
	}

	/// <summary>The date headers and, grouped by owner, the owner headers above the day view's columns.</summary>
	internal class DayViewHeaderArea
	{
		private DayHeaderCollection dateHeaders = new DayHeaderCollection();
		private DayHeaderCollection ownerHeaders = new DayHeaderCollection();

		internal DayHeaderCollection DateHeaders { get { return this.dateHeaders; } }
		internal DayHeaderCollection OwnerHeaders { get { return this.ownerHeaders; } }
	}
}
