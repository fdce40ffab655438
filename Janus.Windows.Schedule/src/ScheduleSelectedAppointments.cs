namespace Janus.Windows.Schedule
{
	using System.Collections;
	/// <summary>
	/// Represents a selection of appointments in the Schedule</summary>
	public class ScheduleSelectedAppointments : ICollection
	{
		#region					Fields

		/// <summary>
		/// The list of selected appointments.
		/// </summary>
		private ArrayList list;

		/// <summary>
		/// The Schedule instance this collection belongs to.
		/// </summary>
		internal Schedule schedule;

		#endregion

		#region  Constructors

		/// <summary>
		/// Created only by the owning Schedule; the schedule reference is required, because every
		/// change to the selection calls back into it.
		/// </summary>
		internal ScheduleSelectedAppointments (Schedule  schedule)
		{
			this.list = new ArrayList ();
			this.schedule = schedule;
		}

		#endregion

		#region  Methods

		/// <summary>
		/// Determines whether an appointment exists in the selection.
		/// </summary>
		/// <param name="appointment">The appointment to locate in the selection.</param>
		/// <returns>true if appointment is found in the selection; otherwise, false.</returns>
		public bool Contains(ScheduleAppointment appointment)
		{
			return this.list.Contains(appointment);
		}		
		/// <summary>
		/// Removes all items from the selection.
		/// </summary>
		public void Clear()
		{
			// An empty selection returns early, so clearing it twice raises no change
			// notification.
			if (this.list.Count > 0)
			{
				// Each appointment's selected flag is reset before the list is emptied, so the
				// flag and the list never disagree.
				foreach(ScheduleAppointment appointment in this.list)
					appointment.selected = false;
				this.list.Clear();
				this.SelectedChanged();
			}
		}

		/// <summary>
		/// Removes all items from the selection without raising events.
		/// </summary>
		internal void RemoveAllSilent()
		{
			// Same as Clear but without calling SelectedChanged, for callers that rebuild the
			// selection themselves and refresh once afterwards.
			if (this.list.Count > 0)
			{
                foreach (ScheduleAppointment appointment in this.list)
                {
                    appointment.selected = false;
                }
				this.list.Clear();
			}
		}

		/// <summary>The Schedule shows the selection again.</summary>
		internal void UpdateActions()
		{
			this.schedule.RefreshSelectedAppointments();
		}

		private void SelectedChanged()
		{
			// Null arguments with EditType.None make the Schedule resynchronise from this list
			// rather than from a new set of appointments.
			this.schedule.SelectAppointments(null, null, EditType.None);
			this.schedule.RefreshSelectedAppointments();
		}

		/// <summary>
		/// Removes the specified appointment from the selection.
		/// </summary>
		/// <param name="appointment">The appointment to be removed from the selection.</param>
		public void Remove(ScheduleAppointment appointment)
		{
			// Removing an appointment that is not selected is a no-op and raises no notification.
			if (this.list.Contains(appointment))
			{
				appointment.selected = false;
				this.list.Remove(appointment);
				this.SelectedChanged();
			}
		}

		/// <summary>
		/// Gets the appointment at a specified position in the selection.
		/// </summary>
		public ScheduleAppointment this[int index]
		{
			get
			{return (ScheduleAppointment)this.list[index];
			}
		}

		/// <summary>
		/// Adds an appointment to the selection.
		/// </summary>
		/// <param name="appointment">The ScheduleAppointment to be added to the selection.</param>
		public void Add(ScheduleAppointment appointment)
		{
			// Duplicates are ignored, so each appointment appears at most once.
			if (!this.list.Contains(appointment))	
			{
				// Only appointments in the Schedule's Appointments collection may be selected;
				// recurring occurrences are let through because they are not stored there.
				if (this.schedule.Appointments.Contains(appointment) || appointment.IsRecurring)
				{
					// The flag is set before the list is updated and the Schedule notified, so the
					// refresh sees the appointment as selected.
					appointment.selected = true;
					this.list.Add(appointment);
					this.SelectedChanged();
				}
			}
		}

		#endregion

		#region  Properties

		/// <summary>
		/// Gets the number of items in the selection.
		/// </summary>
		public int Count
		{
			get
			{
				return this.list.Count;
			}
		}
		/// <summary>
		/// Gets an object that can be used to synchronize access to the <see cref="T:System.Collections.ICollection" />.
		/// </summary>
		public object SyncRoot
		{
			get
			{
				return this.list.SyncRoot;
			}
		}		
		#endregion

		#region  Methods

		/// <summary>
		/// Copies the elements of the <see cref="T:System.Collections.ICollection" /> to an <see cref="T:System.Array" />, starting at a particular <see cref="T:System.Array" /> index.
		/// </summary>
		/// <param name="array">The one-dimensional <see cref="T:System.Array" /> that is the destination of the elements copied from <see cref="T:System.Collections.ICollection" />. The <see cref="T:System.Array" /> must have zero-based indexing.</param>
		/// <param name="index">The zero-based index in <paramref name="array" /> at which copying begins.</param>
		public void CopyTo(System.Array array, int index)
		{
			this.list.CopyTo(array, index);
		}
		/// <summary>
		/// Returns an enumerator that can iterate through the collection.
		/// </summary>
		/// <returns>An <see cref="T:System.Collections.IEnumerator" /> for the entire collection.</returns>
		public IEnumerator GetEnumerator()
		{
			return this.list.GetEnumerator();
		}

		#endregion	

		#region Properties

		/// <summary>
		/// Gets a value indicating whether the selection is read-only.
		/// </summary>
		public bool IsReadOnly
		{
			get
			{
				return this.list.IsReadOnly;
			}
		}
		/// <summary>
		/// Gets a value indicating whether access to the <see cref="T:System.Collections.ICollection" /> is synchronized (thread-safe).
		/// </summary>
		public bool IsSynchronized
		{
			get
			{
				return this.list.IsSynchronized;
			}
		}
		#endregion
	}
}
