using System;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// This is the event argument for the ValidatingAppointmentEdit event.
	/// This event will be raised when the Edit on an appointment is finished.
	/// You can cancel the operation so the edited text won't be assigned to the appointment.
	/// </summary>
	public class ValidatingAppointmentTextEventArgs : System.EventArgs
	{
		ScheduleAppointment __app;
		/// <summary>
		/// The proposed text is supplied when the object is built and is read-only to handlers.
		/// </summary>
		private string __value=String.Empty;
		/// <summary>
		/// Starts false; a handler sets it to true to keep the new text from being assigned.
		/// </summary>
		private bool __cancel=false;
	
	
		internal ValidatingAppointmentTextEventArgs(ScheduleAppointment app, string newValue)
		{
			__app=app;
			this.__value=newValue;
		}

		/// <summary>
		/// Suggested new edited text.
		/// </summary>
		public string ProposedValue
		{
			get
			{
				return this.__value;
			}
		}
		/// <summary>
		/// The edited appointment object.
		/// </summary>
		public ScheduleAppointment Appointment { get { return this.__app ; } }

		/// <summary>
		/// This value indicated whether the assigning of the new value to the appointment to be cancelled or not.
		/// </summary>
		public bool Cancel
		{
			get
			{
				return __cancel;
			}
			set
			{
				__cancel=value;
			}
		}
	}
}
