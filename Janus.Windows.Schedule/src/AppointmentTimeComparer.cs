/*
 * Orders schedule appointments for sorting: first by start time, then with the longer duration
 * first, then by text and by index. Exceptions to a recurring series break any remaining tie.
 */
using System;
using System.Collections;

namespace Janus.Windows.Schedule
{
	internal class AppointmentTimeComparer : IComparer
	{
		#region Constrctors
		internal AppointmentTimeComparer()
		{
		}
		#endregion
		#region IComparer Members

		public int Compare(object x, object y)
		{
			// A null on either side counts as equal rather than throwing. Any non-null argument
			// must be a ScheduleAppointment, or the casts below throw.
			if (x == null || y == null)
				return 0;

			if (x == y)
				return 0;
			
			ScheduleAppointment appointment1 = (ScheduleAppointment) x;
			ScheduleAppointment appointment2 = (ScheduleAppointment) y;
			int result;
            result = appointment1.StartTime.CompareTo(appointment2.StartTime);
            if (result == 0)
            {
                // The result is negated so that, at equal start, longer comes first: durations of
                // 2h versus 1h give CompareTo = 1, negated to -1, placing the 2h appointment
                // ahead.
                result = -appointment1.Duration.CompareTo(appointment2.Duration);
                if (result == 0)
                    result = appointment1.StartTime.CompareTo(appointment2.StartTime);
                if (result == 0)
                    result = appointment1.Text.CompareTo(appointment2.Text);
                if(result == 0)
                {
                    // Occurrences use their master's Index, so occurrences of one series tie here
                    // and reach the exception check.
                    int index1 = appointment1.Index;
                    int index2 = appointment2.Index;
                    if (appointment1.MasterAppointment != null)
                        index1 = appointment1.MasterAppointment.Index;
                    if(appointment2.MasterAppointment != null)
                        index2 = appointment2.MasterAppointment.Index;
                    result = index1.CompareTo(index2);
                }
                if (result == 0)
                {
					// An occurrence with an Exception sorts before one without; two with
					// Exceptions sort by OriginalDate.
					if (appointment1.Exception != null)
					{
						if (appointment2.Exception != null)
						{
							result = appointment1.Exception.OriginalDate.CompareTo(appointment2.Exception.OriginalDate);							
						}
						else
							return -1;
					}
					else if (appointment2.Exception != null)
						return 1;
                }
            }
			return result;
		}
		#endregion
	}
}
