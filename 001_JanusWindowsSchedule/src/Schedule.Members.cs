using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// Members of the Schedule that its other parts and classes call but no part holds, written
	/// from those calls.
	/// </summary>
	public partial class Schedule
	{
		/// <summary>Set when an appointment's reminder time moves; the reminder list is rebuilt.</summary>
		internal bool reminderCollectionChanged;

		/// <summary>The currency manager of the bound list the fields read their values from.</summary>
		internal CurrencyManager DataManager
		{
			get { return this.listManager; }
		}

		/// <summary>True while a layout or the control's initialization is being read.</summary>
		internal bool IsLoading
		{
			get { return this.loadingLayout || this.initializing; }
		}

		/// <summary>The type code of a bound field's property; a field not bound keeps its own.</summary>
		internal TypeCode GetFieldTypeCode(ScheduleField field)
		{
			PropertyDescriptor descriptor = field.GetPropertyDescriptor();
			if (descriptor == null)
				return field.typeCode;
			Type type = Nullable.GetUnderlyingType(descriptor.PropertyType) ?? descriptor.PropertyType;
			return Type.GetTypeCode(type);
		}

		/// <summary>
		/// A bound appointment writes a change back to its list item, whose change notice lays the
		/// Schedule out again; then only the appointment needs repainting.
		/// </summary>
		internal bool AutoSaveOnPropertyChange(AppointmentChange change)
		{
			return this.listManager != null;
		}

		/// <summary>The value of a field in the list item an appointment is bound to.</summary>
		internal object GetValue(ScheduleAppointment appointment, ScheduleField field)
		{
			if (field == null || appointment.DataRow == null)
				return null;
			PropertyDescriptor descriptor = field.GetPropertyDescriptor();
			return descriptor == null ? null : descriptor.GetValue(appointment.DataRow);
		}

		internal object GetValue(ScheduleAppointment appointment, int fieldIndex)
		{
			return this.GetValue(appointment, this.fields[fieldIndex]);
		}

		internal object GetValue(ScheduleAppointment appointment, string fieldKey)
		{
			return this.GetValue(appointment, this.fields[fieldKey]);
		}

		internal object GetDataValue(ScheduleAppointment appointment, ScheduleField field)
		{
			return this.GetValue(appointment, field);
		}

		internal object GetFieldValue(ScheduleAppointment appointment, ScheduleField field)
		{
			return this.GetValue(appointment, field);
		}

		/// <summary>Writes a field's value to the list item an appointment is bound to.</summary>
		internal void SetValue(ScheduleAppointment appointment, ScheduleField field, object value)
		{
			if (field == null || appointment.DataRow == null)
				return;
			PropertyDescriptor descriptor = field.GetPropertyDescriptor();
			if (descriptor != null && !descriptor.IsReadOnly)
				descriptor.SetValue(appointment.DataRow, value);
		}

		internal void SetValue(ScheduleAppointment appointment, int fieldIndex, object value)
		{
			this.SetValue(appointment, this.fields[fieldIndex], value);
		}

		internal void SetValue(ScheduleAppointment appointment, string fieldKey, object value)
		{
			this.SetValue(appointment, this.fields[fieldKey], value);
		}

		/// <summary>An appointment was added, removed or changed: the appointments are laid out again.</summary>
		internal void InvalidateRectangle(ScheduleAppointmentCollection collection, ScheduleAppointment appointment, EditType editType)
		{
			this.appointmentsLayoutDirty = true;
			this.Invalidate();
		}

		/// <summary>The appointments changed: they are laid out again on the next paint.</summary>
		internal void NotifyAppointmentsChanged()
		{
			this.appointmentsLayoutDirty = true;
			this.Invalidate();
		}

		/// <summary>The view's layout changed: it is rebuilt on the next paint.</summary>
		internal void SetLayoutChanged()
		{
			this.layoutDirty = true;
			this.appointmentsLayoutDirty = true;
			this.Invalidate();
		}

		private bool disableReminderOnOccurrenceException;

		/// <summary>When set, an occurrence made an exception by an edit gets its reminder turned off.</summary>
		internal bool DisableReminderOnOccurrenceException
		{
			get { return this.disableReminderOnOccurrenceException; }
			set { this.disableReminderOnOccurrenceException = value; }
		}

		/// <summary>An occurrence became an exception or lost one: the pattern's occurrences are laid out again.</summary>
		internal void RefreshMasterAppointmentLayout(ScheduleAppointment appointment)
		{
			this.NotifyAppointmentsChanged();
		}

		internal void RefreshOccurrenceLayout(ScheduleAppointment appointment)
		{
			this.NotifyAppointmentsChanged();
		}

		/// <summary>An exception's appointment takes the place of its occurrence, which is laid out no more.</summary>
		internal void RemoveOccurrenceInLayout(ScheduleAppointment appointment)
		{
			this.NotifyAppointmentsChanged();
		}

		/// <summary>The occurrences of every recurring appointment are made again.</summary>
		internal void RefreshRecurrences()
		{
			this.recurrenceAppointments.Refresh();
			this.NotifyAppointmentsChanged();
		}

		/// <summary>
		/// Keeps the list of recurring (master) appointments in step with an appointment's
		/// recurrence state.
		/// </summary>
		internal void RefreshOccurrenceState(ScheduleAppointment appointment, bool updateLayout)
		{
			if (appointment.recurrenceState == RecurrenceState.Master)
			{
				if (!this.recurrenceAppointments.Contains(appointment))
					this.recurrenceAppointments.Add(appointment);
			}
			else if (this.recurrenceAppointments.Contains(appointment))
				this.recurrenceAppointments.Remove(appointment);
			if (updateLayout)
				this.NotifyAppointmentsChanged();
		}

		/// <summary>The appointment of a removed exception leaves the Schedule; its occurrence shows again.</summary>
		internal void RemoveRecurrenceAppointment(ScheduleAppointment appointment)
		{
			if (appointment != null && this.appointments.Contains(appointment))
				this.appointments.Remove(appointment);
			this.NotifyAppointmentsChanged();
		}

		/// <summary>
		/// Deleting an occurrence or an exception keeps the series: the date gets a deleted
		/// exception, so no occurrence is made for it any more.
		/// </summary>
		internal void DeleteOccurrence(ScheduleAppointment appointment)
		{
			if (appointment.recurrenceState == RecurrenceState.Occurrence && !appointment.CreateException())
				return;
			if (appointment.Exception != null)
				appointment.Exception.deleted = true;
			if (this.selectedAppointments.Contains(appointment))
				this.selectedAppointments.Remove(appointment);
			this.NotifyAppointmentsChanged();
		}

		/// <summary>
		/// An exception's appointment that is removed from its collection marks its date deleted;
		/// true lets the collection remove it.
		/// </summary>
		internal bool RemoveOccurance(ScheduleAppointment appointment)
		{
			if (appointment.Exception != null)
				appointment.Exception.deleted = true;
			this.NotifyAppointmentsChanged();
			return true;
		}

		internal void SelectAppointment(ScheduleAppointment appointment)
		{
			this.selectedAppointments.Add(appointment);
		}

		internal void UnselectAppointment(ScheduleAppointment appointment)
		{
			this.selectedAppointments.Remove(appointment);
		}

		/// <summary>
		/// The selection changed (null arguments: the selection list itself was edited): the
		/// current appointment follows it.
		/// </summary>
		internal void SelectAppointments(ScheduleAppointment[] added, ScheduleAppointment[] removed, EditType editType)
		{
			if (this.currentAppointment != null && !this.selectedAppointments.Contains(this.currentAppointment))
				this.currentAppointment = null;
			if (this.currentAppointment == null && this.selectedAppointments.Count > 0)
				this.currentAppointment = this.selectedAppointments[this.selectedAppointments.Count - 1];
		}

		/// <summary>Tells the selection change and repaints the selection.</summary>
		internal void RefreshSelectedAppointments()
		{
			this.FireSelectedAppointmentsChanged();
			this.Invalidate();
		}

		/// <summary>The time of day the day view starts at.</summary>
		internal TimeSpan DayStartTime
		{
			get { return TimeSpan.FromHours(this.dayStartHour); }
		}

		/// <summary>The right edge of the area the Schedule draws in.</summary>
		internal int GetClientRight()
		{
			return this.ClientRectangle.Right;
		}

		/// <summary>The bottom edge of the area the Schedule draws in.</summary>
		internal int GetClientBottom()
		{
			return this.ClientRectangle.Bottom;
		}
	}
}
