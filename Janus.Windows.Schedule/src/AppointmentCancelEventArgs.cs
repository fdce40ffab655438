using System;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// This is the event argument for the CancellingAppointmentEdit event.
	/// This event will be raised when the Edit on an appointment is being cancelled.
	/// You can cancel the cancelling process so you would not lose your edit on the
	/// appointment.
	/// </summary>
	public class AppointmentCancelEventArgs : System.EventArgs
	{
		/// <summary>
		/// Starts false, so the cancel goes ahead unless a handler sets Cancel.
		/// </summary>
		private bool __cancel=false ;
		internal ScheduleAppointment __app;
	
		internal AppointmentCancelEventArgs(ScheduleAppointment app)
		{
			__app=app;
		}

		/// <summary>
		/// The appointment which the user attempted to cancel the editing.
		/// </summary>
		public ScheduleAppointment Appointment { get { return __app ;  }}

		/// <summary>
		/// If true cancels the user's attemp to finish the editing.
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
