/*
 * Holds one date, an optional owner and the list of appointments that the parent collection
 * reports for that date. The list is fetched when the object is built.
 */
using System;
using System.Collections;

namespace Janus.Windows.Schedule 
{
	internal class DayAppointments
	{ 
		private ScheduleAppointmentCollection parentCollection ;
		public DateTime date;
		private ScheduleAppointmentOwner user= null;
		ArrayList _apps;
	
		internal DayAppointments (ScheduleAppointmentCollection parentCollection, DateTime date, bool AllDay)
		{
			_apps = new ArrayList() ;
			this.parentCollection = parentCollection ;
			this.date = date ;
			this._MatchUpTime();
		}

		internal DayAppointments (ScheduleAppointmentCollection parentCollection, DateTime date, bool AllDay, ScheduleAppointmentOwner user)
		{
			_apps = new ArrayList() ;
			this.parentCollection = parentCollection ;
			this.date = date ;
			this.user = user;
			this._MatchUpTime();
		}

		public ScheduleAppointmentOwner _User	{
			get		{	return this.user;	}
			set		{	this.user = value;	}
	}

		public ArrayList _Apps	{
			get		{	return this._apps;	}
	}

		/// <summary>
		/// Without an owner, all appointments at the date are requested; with one, the owner's
		/// Value narrows the query. The list replaces _apps wholesale. Changing _User later does
		/// not refetch anything until this method runs again.
		/// </summary>
		internal void _MatchUpTime() 
		{
			if (this.user == null)
			{
				this._apps = this.parentCollection.GetAppointmentsAt(this.date) ; return ;
			}
			else 
			{
				this._apps = this.parentCollection.GetAppointmentsAt(this.date, this.user.Value) ; return ;
			}
		}
	}
}
