/*
 * Wraps an ArrayList of DayAppointments entries and finds them by date, or by date and owner. Both
 * lookups scan linearly and return the first match or null.
 */
using System;
using System.Collections;

namespace Janus.Windows.Schedule 
{ 
	internal class DayAppointmentsCollection : ICollection
	{
		private ArrayList __days ;

		internal DayAppointmentsCollection()
		{	this.__days = new ArrayList() ;}

	
		public int Count { get { return __days.Count ; } }

		public void _Clear() { __days.Clear() ; }

		public void _Add(DayAppointments p) { __days.Add(p) ; }

		public void _Remove(DayAppointments p) { __days.Remove(p) ; }

		public DayAppointments this[DateTime dt]
		{
			get { 
				foreach (DayAppointments tl in __days)
				{
					if (tl.date == dt) { return tl ; }
				}
				return null ;
			}
		}

		/// <summary>
		/// The date must match exactly, time of day included. The owner matches when both
		/// references are the same, including both being null, or when the stored owner equals the
		/// requested one.
		/// </summary>
		public DayAppointments this[DateTime dt, ScheduleAppointmentOwner owner]
		{
			get { 
			
				foreach (DayAppointments tl in __days){	
					if ( tl.date == dt) {	
						if ( tl._User == owner || (tl._User != null && tl._User.Equals(owner)) )
						{ return tl ; }
					}
				}
				return null ;
			}
		}

		public void CopyTo(Array array,int index) { __days.CopyTo(array, index) ; }
		public bool IsSynchronized { get { return __days.IsSynchronized ; } }
		public Object SyncRoot { get { return __days.SyncRoot ; } }
		public System.Collections.IEnumerator GetEnumerator() { return __days.GetEnumerator(); }
	}
}
