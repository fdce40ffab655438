using System;
using System.Collections;
namespace Janus.Windows.Schedule
{
	internal class AppointmentDateComparer : IComparer
	{
		internal AppointmentDateComparer() {}

		
		#region IComparer Members

		/// <summary>
		/// Order: start date, start time, longer duration first, text, master index, then original
		/// date, with masters placed after occurrences.
		/// </summary>
		public int Compare(object x, object y)
		{
			// A null on either side counts as equal, so nulls are not ordered consistently against
			// other items.
			if( x == null || y == null)
				return 0;

			if(x == y)
				return 0;

			ScheduleAppointment sah = (ScheduleAppointment)x;
			ScheduleAppointment sab = (ScheduleAppointment)y;

			int result;
			// compare the start date first
			DateTime valA = sah.StartTime.Date, valB = sab.StartTime.Date;
			result = valA.CompareTo(valB);
			if (result == 0)
			{   // comparing the start Time next
				TimeSpan tsA = sah.StartTime.TimeOfDay, tsB = sab.StartTime.TimeOfDay;
				result = tsA.CompareTo(tsB);
				if (result == 0) // Third secondary key: Duration
				{
					tsA = sah.Duration;
					tsB = sab.Duration;
					// Negated so that, at the same start, longer appointments come first, e.g.
					// 2:00 before 1:00.
					result = -tsA.CompareTo(tsB);
				}
				if(result == 0) // Then compare the subject of the appointment
				{
					string a = sah.Text;
					string b = sab.Text;
					// Text is compared with culture rules; a null Text on the left side throws.
					result =  a.CompareTo(b);
				}
				if(result == 0) // Then compare the Main Calendar Appointment Index if not a master
				{
					// Occurrences use their master's index, so occurrences of one series sort
					// together.
					int a = sah.Index;
					int b = sab.Index;
					if(sah.MasterAppointment != null)
						a = sah.MasterAppointment.Index;
					if(sab.MasterAppointment != null)
						b = sab.MasterAppointment.Index;
					
					result = a.CompareTo(b);
				}
				if(result == 0) // Then compare the Main Calendar Appointment Exception
				{
					if(sah.MasterAppointment != null)
					{
						if(sab.MasterAppointment != null)
						{
							System.DateTime a = sah.MasterAppointment.StartTime;
							System.DateTime b = sab.MasterAppointment.StartTime;
							result = a.CompareTo(b);
						}
						else
							return -1;
					}
					else if(sab.MasterAppointment != null)
					{
						return 1;
					}
				}
			}
			return result;
		}

		#endregion
	}
}
