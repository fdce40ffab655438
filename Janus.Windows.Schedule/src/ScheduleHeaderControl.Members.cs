using System;
using System.Drawing;
using System.Globalization;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// The members of the day-header strip (ScheduleHeaderControl) that the Schedule and its own painting call but
	/// no part holds, written from those calls: the day areas of the strip, their width, the
	/// shown dates and the layout of the headers.
	/// </summary>
	internal partial class ScheduleHeaderControl
	{
		// Set when the Schedule places the strip itself.
		internal bool _useCustomPosition;
		private bool navigationButtons;

		/// <summary>The day areas of the strip, one per shown date.</summary>
		internal DayColumnCollection DayItems { get { return this.headerPainter; } }
		internal DayColumnCollection HeaderColumns { get { return this.headerPainter; } }
		internal DayColumnCollection MonthAreas { get { return this.headerPainter; } }

		/// <summary>Set when the headers have to be laid out again.</summary>
		internal bool HasLayoutUpdated
		{
			get { return this.reset; }
			set
			{
				this.reset = value;
				if (value)
					this.Invalidate();
			}
		}

		/// <summary>The width of one day column.</summary>
		internal int DayWidth
		{
			get { return Math.Max(0, this.ClientRectangle.Width - this.leftDayPanel) / Math.Max(1, this.dayColumns); }
		}

		/// <summary>The strip shows the given dates.</summary>
		internal void SetCollection(DateCollection dates)
		{
			this.Days = dates;
			this.dayColumns = dates == null ? 0 : dates.Count;
			this.HasLayoutUpdated = true;
		}

		/// <summary>Shows or hides the day navigation arrows.</summary>
		internal void SetNavigationStyle(bool showButtons)
		{
			this.navigationButtons = showButtons;
			this.HasLayoutUpdated = true;
		}

		internal HeaderItem GetHeaderAt(Point point)
		{
			return this.GetHeaderFromPoint(point);
		}

		/// <summary>One day area and header per shown date, side by side right of the time navigator.</summary>
		internal void LayoutHeaders(Graphics graphics)
		{
			this.headerPainter._Clear();
			this.headers = new HeaderItemCollection();
			int width = this.DayWidth;
			int count = this.Days == null ? 0 : Math.Min(this.Days.Count, Math.Max(1, this.dayColumns));
			for (int i = 0; i < count; i++)
			{
				DateTime date = this.Days[i];
				Rectangle bounds = new Rectangle(this.leftDayPanel + i * width, 0, width, this.ClientRectangle.Height);
				string text = date.ToString("ddd d", CultureInfo.CurrentCulture);
				this.headerPainter.Add(new DayColumn(date, bounds, text));
				HeaderItem header = new HeaderItem();
				header.Bounds = new Rectangle(bounds.Left, bounds.Top, bounds.Width, Math.Min(bounds.Height, this.rowHeight));
				header.Date = date;
				header.Text = text;
				this.headers.Add(header);
			}
			this.reset = false;
		}
	}
}
