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
