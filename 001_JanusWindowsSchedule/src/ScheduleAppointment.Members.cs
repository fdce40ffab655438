using System;

namespace Janus.Windows.Schedule
{
	/// <summary>Members of ScheduleAppointment that the Schedule calls but no part holds, written from those calls.</summary>
	public partial class ScheduleAppointment
	{
		// Set while the Schedule takes the appointment out without telling AppointmentRemoved.
		internal bool suppressRemovedEvent;

		/// <summary>True when the appointment has a reminder that is turned on.</summary>
		internal bool HasReminder()
		{
			return this.reminder != null && this.reminder.Enabled;
		}

		/// <summary>
		/// The occurrence or exception of a recurring (master) appointment whose reminder is due
		/// next; null when there is none.
		/// </summary>
		internal ScheduleAppointment GetNextReminderOccurrence()
		{
			if (this.recurrencePattern == null || this.reminder == null)
				return null;
			return new RecurrencePatternManager(this.recurrencePattern).NextReminder();
		}
		// Set while an occurrence is being turned into a deleted exception (Schedule's recurring delete).
		internal bool IsBeingDeletedFromRecurrencePattern;
		internal void SetIndex(int value) { this.index = value; }
	}
}
