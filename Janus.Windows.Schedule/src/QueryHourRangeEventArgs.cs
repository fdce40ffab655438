using System;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// This is the event argument for the QueryHourRange event.
	/// This event is raised before a day is displayed to adjust its time view settings.
	/// You can use this event in order to override the default value of the date view.
	/// </summary>
	public class QueryHourRangeEventArgs : System.EventArgs
	{
		
		private DateTime __month ;
		private ScheduleAppointmentOwner __own=null ;
		private ScheduleHourRangeCollection __HourRanges ;
		/// <summary>
		/// The collection is passed by reference and not copied, so handlers change the displayed
		/// ranges by editing it in place.
		/// </summary>
		internal  QueryHourRangeEventArgs (ScheduleHourRangeCollection hourRanges, DateTime date, ScheduleAppointmentOwner owner)
		{
			this.__HourRanges = hourRanges ;
			this.__month = date ;
			this.__own = owner ;
		}

		/// <summary>
		/// The day whos HourRanges need to be determined.
		/// </summary>
		public DateTime Date { get { return this.__month ; } }

		/// <summary>
		/// The owner of the day, if any.
		/// </summary>
		public ScheduleAppointmentOwner Owner { get { return __own ; } }
		
		/// <summary>
		///  The HourRangeCollection containing the time-spans which will be displayed.
		///  You need to directly modify the value to change the HourRanges.
		/// </summary>
		public ScheduleHourRangeCollection HourRanges { get { return __HourRanges ; } }
	}
}
