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

		/// The occurrence's master (recurring exceptions re-attached after a load).
		internal void GetStartTimeOfDay(ScheduleAppointment master) { this.masterAppointment = master; }

		/// Moves the appointment to start with the given duration (all-day areas keep whole days).
		internal void InitializerDate(DateTime start, TimeSpan duration, bool allDay)
		{
			this.startTime = allDay ? start.Date : start;
			this.duration = duration;
			this.endTime = this.startTime.Add(duration);
		}

		/// Values read from a bound row are applied in one call.
		internal void SetRowValues(DateTime start, DateTime end, string text, object owner, string description)
		{
			this.InitializerValues(start, end, text, owner, description);
		}

		// Drag/drop and data-binding bookkeeping of the Schedule.
		internal bool dragChanged;
		internal void SetDragChanged(bool changed) { this.dragChanged = changed; }
		internal bool Editing;
		internal bool bound;
		internal void SetBound(bool value) { this.bound = value; }
		internal object pendingValues;
		internal object pendingChanges;
		private bool modified;
		internal bool HasChanges() { return this.modified || this.pendingChanges != null; }
		internal void SetModified(bool value) { this.modified = value; }
		/// The dragged appointment's saved values are replaced by the current ones.
		internal void UpdateOldRecords() { this.modified = true; }
		/// A bound edit of an occurrence is dropped (occurrences are not stored in the data source).
		internal void CancelRowEdit() { if (this.DataRow is System.ComponentModel.IEditableObject) ((System.ComponentModel.IEditableObject)this.DataRow).CancelEdit(); }
		/// Recurrence state changes need no notification beyond the layout the Schedule redoes.
		internal void RaiseStateChanged(bool before, bool after) { }
	}
}
