using System;
using System.Collections;
using System.Drawing;

namespace Janus.Windows.Schedule
{
	// The print document's layout steps its drawing code calls: all-day boxes queued and placed per
	// day, the week appointments, and the view drawn into the page by the Schedule's own rendering.
	public partial class SchedulePrintDocument
	{
		private const int AllDayBoxHeight = 18;

		/// An all-day box that overlaps the day goes to the list LayoutDay places.
		private void QueueAllDayAppointment(AppointmentRenderer box, DayColumn day)
		{
			if (this.allDayAppointments == null)
				this.allDayAppointments = new ArrayList();
			this.allDayAppointments.Add(box);
			this.allDayCount++;
		}

		/// Places the queued all-day boxes, one row each, starting at the day (or the box's start).
		private void LayoutDay(Graphics g, DayColumn day)
		{
			if (this.allDayAppointments == null)
				return;
			int row = 0;
			foreach (AppointmentRenderer box in (ArrayList)this.allDayAppointments.Clone())
			{
				DateTime start = day != null ? day.GetDate() : box.Appointment.StartTime.Date;
				Rectangle r = box.Bounds;
				box.Bounds = new Rectangle(r.Left, this.printBounds.Top + row * AllDayBoxHeight, r.Width, AllDayBoxHeight);
				this.LayoutAllDayAppointment(box, start, day);
				row++;
			}
		}

		/// The width and left edge of an all-day box on its row.
		private void SetAllDayBounds(AppointmentRenderer box, int width, bool startsHere, bool endsHere, int left)
		{
			Rectangle r = box.Bounds;
			int height = r.Height > 0 ? r.Height : AllDayBoxHeight;
			box.Bounds = new Rectangle(left, r.Top, Math.Max(0, width), height);
		}

		/// Week appointments are placed when each day cell is drawn.
		private void PrepareWeekAppointments()
		{
		}

		/// The view is drawn into the print area by the Schedule's own rendering, with the days it
		/// shows. A two-page week or month is drawn across twice the page width (printBounds), and
		/// the second page shows its right half.
		private void DrawScheduleView(Graphics g)
		{
			Rectangle area = this.printBounds;
			if (this.currentPage > 1)
				area.X -= this.pageWidth;
			this.schedule.PrintSimpleView(g, area, this.schedule.Days[0].GetDate(), this.schedule.Days.Count);
		}
	}
}
