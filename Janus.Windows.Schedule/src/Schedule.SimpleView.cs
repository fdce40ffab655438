using System;
using System.Collections;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
	// A plain rendering of the three views: day view as time rows of the interval with the
	// appointments placed on them, week view as seven day columns, month view as a grid of weeks.
	// Recurring appointments show their occurrences. The Schedule's own grid drawing (DrawGridDay,
	// DrawGridWeek, DrawGridMonth over the layout of day columns and headers) does not draw
	// anything yet in this reconstruction, so the plain rendering paints every view for now.
	public partial class Schedule
	{
		private bool UsesSimpleView()
		{
			return true;
		}

		/// The appointments that overlap a range, recurring masters replaced by their occurrences.
		internal ArrayList GetShownAppointments(DateTime start, DateTime end)
		{
			ArrayList result = new ArrayList();
			if (this.appointments == null)
				return result;
			foreach (ScheduleAppointment a in this.appointments)
			{
				// An exception (an occurrence kept on its own row) shows among its master's occurrences.
				if (a.RecurrenceState == RecurrenceState.Exception)
					continue;
				if (a.RecurrencePattern != null && a.RecurrencePattern.MasterAppointment == a)
				{
					ScheduleAppointment[] occurrences = a.RecurrencePattern.GetOccurrences(new DateRange(start, end));
					if (occurrences != null)
						result.AddRange(occurrences);
				}
				else if (a.StartTime < end && (a.EndTime > start || (a.EndTime == a.StartTime && a.StartTime >= start)))
					result.Add(a);
			}
			result.Sort(new AppointmentStartComparer());
			return result;
		}

		private class AppointmentStartComparer : IComparer
		{
			public int Compare(object x, object y)
			{
				return ((ScheduleAppointment)x).StartTime.CompareTo(((ScheduleAppointment)y).StartTime);
			}
		}

		// What the last plain rendering drew where: appointment boxes and the time/day cells.
		private ArrayList simpleBoxes = new ArrayList();
		private ArrayList simpleCells = new ArrayList();

		private class SimpleItem
		{
			internal Rectangle Bounds;
			internal ScheduleAppointment Appointment;
			internal DateTime Start;
			internal TimeSpan Length;
		}

		/// The appointment drawn under a client point (the last drawn wins), or null.
		internal ScheduleAppointment GetSimpleAppointmentAt(int x, int y)
		{
			for (int i = this.simpleBoxes.Count - 1; i >= 0; i--)
			{
				SimpleItem item = (SimpleItem)this.simpleBoxes[i];
				if (item.Bounds.Contains(x, y))
					return item.Appointment;
			}
			return null;
		}

		/// The time cell (day view, week view) or day cell (month view) under a client point.
		private SimpleItem GetSimpleCellAt(int x, int y)
		{
			foreach (SimpleItem item in this.simpleCells)
				if (item.Bounds.Contains(x, y))
					return item;
			return null;
		}

		/// The date and time of the cell under a client point, or DateTime.MinValue.
		internal DateTime GetSimpleDateTimeAt(int x, int y)
		{
			SimpleItem cell = this.GetSimpleCellAt(x, y);
			return cell != null ? cell.Start : DateTime.MinValue;
		}

		/// Mouse down on the plain rendering: an appointment is selected, or the time cell.
		private void SimpleMouseDown(MouseEventArgs e)
		{
			ScheduleAppointment app = this.GetSimpleAppointmentAt(e.X, e.Y);
			if (app != null)
			{
				if (!this.selectedAppointments.Contains(app))
				{
					this.selectedAppointments.RemoveAllSilent();
					this.selectedAppointments.Add(app);
				}
				this.currentAppointment = app;
			}
			else
			{
				SimpleItem cell = this.GetSimpleCellAt(e.X, e.Y);
				if (cell != null)
				{
					this.selectionRange = new DateRange(cell.Start, cell.Start.Add(cell.Length));
					this.selectedAppointments.Clear();
					this.currentAppointment = null;
				}
			}
			this.Invalidate();
		}

		private void PaintSimpleView(Graphics g)
		{
			this.simpleBoxes.Clear();
			this.simpleCells.Clear();
			// The scroll bar is shown or hidden first, as the area left beside it is drawn.
			int firstRow = this.SimpleFirstRow(this.ClientRectangle.Height);
			Rectangle area = this.ClientRectangle;
			g.FillRectangle(SystemBrushes.Window, area);
			if (area.Width < 20 || area.Height < 20)
				return;
			if (this.view == ScheduleView.MonthView)
				this.PaintSimpleMonth(g, area);
			else
				this.PaintSimpleDays(g, area, this.SimpleFirstDay(), this.SimpleDayCount(), firstRow);
		}

		// The first time row the day, work-week and week views show (-1: the first working hour).
		private int simpleFirstRow = -1;

		/// The first time row shown in a height of the screen: the scroll bar runs through the rows
		/// of the day, and starts at the first working hour (the month view has none).
		private int SimpleFirstRow(int height)
		{
			int slotMinutes = Math.Max(5, this.minuteInterval);
			int dayRows = 24 * 60 / slotMinutes;
			int rows = Math.Max(1, (height - (this.Font.Height + 8)) / Math.Max(this.Font.Height + 4, 18));
			if (this.simpleFirstRow < 0)
				this.simpleFirstRow = (int)this.workingHourStart.TotalMinutes / slotMinutes;
			this.simpleFirstRow = Math.Max(0, Math.Min(this.simpleFirstRow, dayRows - rows));
			this.AllowVerticalScrollbar = rows < dayRows && this.view != ScheduleView.MonthView;
			this.SetVScrollValues(0, dayRows - 1, Math.Min(rows, dayRows), this.simpleFirstRow);
			return this.simpleFirstRow;
		}

		/// The vertical scroll bar of the plain rendering moved: the time rows follow it.
		private void SimpleScroll()
		{
			if (this.view == ScheduleView.MonthView || this.simpleFirstRow == this.verticalScroll.Value)
				return;
			this.simpleFirstRow = this.verticalScroll.Value;
			this.Invalidate();
		}

		/// The first day the day, work-week or week view shows, and how many days it shows.
		private DateTime SimpleFirstDay()
		{
			if (this.View == ScheduleView.WorkWeek)
				return this.WeekStart(this.currentDate).AddDays(this.GetDay(this.firstDayOfWeek) == 0 ? 1 : 0);
			return this.view == ScheduleView.DayView ? this.currentDate.Date : this.GetFirstDayOfWeek(this.currentDate);
		}

		private int SimpleDayCount()
		{
			return this.View == ScheduleView.WorkWeek ? 5 : (this.view == ScheduleView.DayView ? 1 : 7);
		}

		/// A printed page draws the view as the screen does, into an area of the page: the month, or
		/// the given days. What the screen drew where (for clicks) is kept.
		internal void PrintSimpleView(Graphics g, Rectangle area, DateTime first, int days)
		{
			ArrayList boxes = this.simpleBoxes, cells = this.simpleCells;
			this.simpleBoxes = new ArrayList();
			this.simpleCells = new ArrayList();
			if (this.view == ScheduleView.MonthView)
				this.PaintSimpleMonth(g, area);
			else
				this.PaintSimpleDays(g, area, first, days, (int)this.workingHourStart.TotalMinutes / Math.Max(5, this.minuteInterval));
			this.simpleBoxes = boxes;
			this.simpleCells = cells;
		}

		/// The days as time rows from firstRow on, as many as fit and the day holds.
		private void PaintSimpleDays(Graphics g, Rectangle area, DateTime first, int days, int firstRow)
		{
			Font font = this.Font;
			int header = font.Height + 8;
			int navigator = 50;
			int rowHeight = Math.Max(font.Height + 4, 18);
			int slotMinutes = Math.Max(5, this.minuteInterval);
			int rows = Math.Max(1, Math.Min((area.Height - header) / rowHeight, 24 * 60 / slotMinutes - firstRow));
			DateTime firstTime = first.Date.AddMinutes(firstRow * slotMinutes);
			int columnWidth = Math.Max(10, (area.Width - navigator) / days);

			using (Pen grid = new Pen(SystemColors.ControlLight))
			using (Brush headerBrush = new SolidBrush(SystemColors.Control))
			using (Brush text = new SolidBrush(SystemColors.ControlText))
			using (Brush appBrush = new SolidBrush(Color.FromArgb(230, 238, 255)))
			using (Pen appPen = new Pen(Color.SteelBlue))
			{
				StringFormat centre = new StringFormat();
				centre.Alignment = StringAlignment.Center;
				centre.LineAlignment = StringAlignment.Center;
				g.FillRectangle(headerBrush, area.Left, area.Top, area.Width, header);
				g.FillRectangle(headerBrush, area.Left, area.Top, navigator, area.Height);
				for (int r = 0; r < rows; r++)
				{
					int y = area.Top + header + r * rowHeight;
					DateTime t = firstTime.AddMinutes(r * slotMinutes);
					g.DrawLine(grid, area.Left + navigator, y, area.Right, y);
					if (t.Minute == 0)
						g.DrawString(t.ToString("t", CultureInfo.CurrentCulture), font, text, area.Left + 2, y + 1);
				}
				for (int d = 0; d < days; d++)
				{
					int x = area.Left + navigator + d * columnWidth;
					DateTime day = first.AddDays(d);
					g.DrawLine(grid, x, area.Top, x, area.Bottom);
					g.DrawString(day.ToString(days == 1 ? "D" : "ddd d", CultureInfo.CurrentCulture), font, text,
						new RectangleF(x, area.Top, columnWidth, header), centre);
					for (int r = 0; r < rows; r++)
					{
						SimpleItem cell = new SimpleItem();
						cell.Bounds = new Rectangle(x, area.Top + header + r * rowHeight, columnWidth, rowHeight);
						cell.Start = day.Date.Add(firstTime.TimeOfDay).AddMinutes(r * slotMinutes);
						cell.Length = TimeSpan.FromMinutes(slotMinutes);
						this.simpleCells.Add(cell);
					}
					if (this.selectionRange.Start.Date == day.Date && this.selectedAppointments.Count == 0)
					{
						double selTop = (this.selectionRange.Start - day.Date.Add(firstTime.TimeOfDay)).TotalMinutes / slotMinutes;
						double selLength = Math.Max(1.0, (this.selectionRange.End - this.selectionRange.Start).TotalMinutes / slotMinutes);
						if (selTop >= 0 && selTop < rows)
							using (Brush sel = new SolidBrush(Color.FromArgb(80, SystemColors.Highlight)))
								g.FillRectangle(sel, x + 1, area.Top + header + (int)(selTop * rowHeight), columnWidth - 1, (int)(selLength * rowHeight));
					}
					foreach (ScheduleAppointment a in this.GetShownAppointments(day, day.AddDays(1)))
					{
						double top = (a.StartTime - firstTime.AddDays(d)).TotalMinutes / slotMinutes;
						double length = Math.Max(1.0, (a.EndTime - a.StartTime).TotalMinutes / slotMinutes);
						if (a.StartTime.Date < day) { top = 0; }
						if (top + length < 0 || top > rows)
							continue;
						if (top < 0) { length += top; top = 0; }
						Rectangle box = new Rectangle(x + 3, area.Top + header + (int)(top * rowHeight) + 1,
							columnWidth - 6, Math.Max(rowHeight - 2, (int)(length * rowHeight) - 2));
						g.FillRectangle(appBrush, box);
						g.DrawRectangle(appPen, box);
						if (this.selectedAppointments.Contains(a))
							g.DrawRectangle(SystemPens.Highlight, box.X + 1, box.Y + 1, box.Width - 2, box.Height - 2);
						g.DrawString(a.StartTime.ToString("t", CultureInfo.CurrentCulture) + " " + a.Text, font, text, box);
						SimpleItem drawn = new SimpleItem();
						drawn.Bounds = box;
						drawn.Appointment = a;
						this.simpleBoxes.Add(drawn);
					}
				}
				g.DrawRectangle(SystemPens.ControlDark, area.Left, area.Top, area.Width - 1, area.Height - 1);
			}
		}

		private void PaintSimpleMonth(Graphics g, Rectangle area)
		{
			Font font = this.Font;
			int header = font.Height + 8;
			DateTime monthStart = new DateTime(this.currentDate.Year, this.currentDate.Month, 1);
			DateTime first = this.WeekStart(monthStart);
			int weeks = 6;
			int columnWidth = Math.Max(10, area.Width / 7);
			int rowHeight = Math.Max(10, (area.Height - header) / weeks);
			using (Pen grid = new Pen(SystemColors.ControlDark))
			using (Brush headerBrush = new SolidBrush(SystemColors.Control))
			using (Brush text = new SolidBrush(SystemColors.ControlText))
			using (Brush grey = new SolidBrush(SystemColors.GrayText))
			using (Brush appBrush = new SolidBrush(Color.FromArgb(230, 238, 255)))
			{
				StringFormat centre = new StringFormat();
				centre.Alignment = StringAlignment.Center;
				centre.LineAlignment = StringAlignment.Center;
				g.FillRectangle(headerBrush, area.Left, area.Top, area.Width, header);
				for (int d = 0; d < 7; d++)
					g.DrawString(first.AddDays(d).ToString("dddd", CultureInfo.CurrentCulture), font, text,
						new RectangleF(area.Left + d * columnWidth, area.Top, columnWidth, header), centre);
				for (int w = 0; w < weeks; w++)
				{
					for (int d = 0; d < 7; d++)
					{
						DateTime day = first.AddDays(w * 7 + d);
						Rectangle cell = new Rectangle(area.Left + d * columnWidth, area.Top + header + w * rowHeight, columnWidth, rowHeight);
						g.DrawRectangle(grid, cell);
						SimpleItem dayCell = new SimpleItem();
						dayCell.Bounds = cell;
						dayCell.Start = day;
						dayCell.Length = TimeSpan.FromDays(1);
						this.simpleCells.Add(dayCell);
						g.DrawString(day.Day == 1 ? day.ToString("MMM d", CultureInfo.CurrentCulture) : day.Day.ToString(CultureInfo.CurrentCulture),
							font, day.Month == this.currentDate.Month ? text : grey, cell.Left + 2, cell.Top + 1);
						int line = 1;
						foreach (ScheduleAppointment a in this.GetShownAppointments(day, day.AddDays(1)))
						{
							int y = cell.Top + 1 + line * (font.Height + 1);
							if (y + font.Height > cell.Bottom)
								break;
							Rectangle box = new Rectangle(cell.Left + 2, y, cell.Width - 4, font.Height);
							g.FillRectangle(appBrush, box);
							g.DrawString(a.StartTime.ToString("t", CultureInfo.CurrentCulture) + " " + a.Text, font, text, box);
							SimpleItem drawn = new SimpleItem();
							drawn.Bounds = box;
							drawn.Appointment = a;
							this.simpleBoxes.Add(drawn);
							line++;
						}
					}
				}
			}
		}
	}
}
