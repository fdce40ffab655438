/*
 * Keeps a schedule's appointments in two lists: items in insertion order, whose positions each
 * appointment records in index or dataRowIndex, and sortedItems, the same appointments ordered by
 * AppointmentDateComparer through binary insertion. Add, Insert, Remove, Clear and their internal
 * variants update both lists and shift the stored positions of later entries. In Add and Remove,
 * with notifySchedule on, the schedule is asked to accept or allow the change and its added or
 * removed events fire. The GetAppointments family scans sortedItems for appointments in a range or
 * at a moment, merges occurrences expanded from the schedule's recurring appointments, and filters
 * by owner and visibility. Some of these queries always sort the combined list; others sort it
 * only when occurrences were found. Layout persistence writes appointments under numbered keys and
 * reads them back in the same order.
 */
using System;
using System.Collections;

namespace Janus.Windows.Schedule
{
	
	public class ScheduleAppointmentCollection : IList, Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport
	{
		/// <summary>
		/// Appointments in insertion order. With notifySchedule on, each appointment's index
		/// mirrors its position here; with it off, dataRowIndex does, and every insert or removal
		/// shifts that field on later entries.
		/// </summary>
		internal ArrayList items;
		// Set while Clear takes the appointments out, so an appointment does not remove itself again.
		internal bool isClearing;
		/// <summary>
		/// The same appointments ordered by AppointmentDateComparer. Every add path places each
		/// entry by binary search rather than re-sorting, and the range queries scan this list.
		/// </summary>
		internal ArrayList sortedItems;
		/// <summary>
		/// Used by Deserialize; the other insertion paths build a new AppointmentDateComparer on
		/// each call.
		/// </summary>
		private AppointmentDateComparer sortComparer;
		/// <summary>
		/// Given to appointments that arrive with no length: in Insert when Duration is zero, and
		/// in Add when Duration is zero and EndTime is unset.
		/// </summary>
		private TimeSpan defaultDuration;
		private Schedule schedule;
	/// <summary>
	/// Chooses which position field, index or dataRowIndex, the list operations maintain, and
	/// whether Add, Remove and AddInternal consult the schedule and raise its events.
	/// </summary>
	internal bool notifySchedule;
	string Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Identifier
	{get{return null;}}
		/// <summary>
		/// A collection of the schedule's appointments; notifySchedule tells the schedule about
		/// every add, removal and change (off for the schedule's internal lists).
		/// </summary>
		internal ScheduleAppointmentCollection(Schedule schedule, int capacity, bool notifySchedule)
		{
			this.schedule = schedule;
			this.notifySchedule = notifySchedule;
			// Capacity only sets the initial ArrayList size, not a limit; zero or a negative value
			// gives 16, so capacity 0 starts both lists with room for 16 entries.
			this.items = new ArrayList(capacity > 0 ? capacity : 16);
			this.sortedItems = new ArrayList(capacity > 0 ? capacity : 16);
			this.sortComparer = new AppointmentDateComparer();
			this.defaultDuration = TimeSpan.FromMinutes(30);
		}

		bool Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.IsCollection
		{
			get
			{
				return true;
			}
		}
		void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Deserialize(Janus.Windows.Common.Layouts.JanusLayoutReader info)
		{
			// Both lists start over empty, and keys are read from ScheduleAppointment0 upward
			// until the reader returns null for the next number.
			items = new ArrayList();
			sortedItems = new ArrayList();
			int i = 0;
			Janus.Windows.Common.Layouts.PropertyValue propertyValue = info[ "ScheduleAppointment" + i];
			while (propertyValue != null)
			{
				ScheduleAppointment scheduleappointment = new ScheduleAppointment();
				scheduleappointment.appointmentCollection = this;
				// dataRowIndex takes the position the appointment is about to occupy in items;
				// index is not set on this path.
				scheduleappointment.dataRowIndex = items.Count;
				items.Add(scheduleappointment);
				i++;
				// The schedule is told of the add before DeserializeObject fills in the
				// appointment's values.
				schedule.AppointmentCollectionAction(this, scheduleappointment, EditType.Add);
				propertyValue.DeserializeObject(scheduleappointment);
				// The appointment's own values were read by DeserializeObject above.
				// The binary search runs over the entries sorted so far, so each restored
				// appointment goes straight to its sorted place and the list never needs a full
				// sort.
				sortedItems.Insert(this.FindInsertIndex(scheduleappointment, 0, sortedItems.Count - 1, sortComparer, 0), scheduleappointment);
				propertyValue = info[ "ScheduleAppointment" + i];
				AppointmentEventArgs appointmenteventargs = new AppointmentEventArgs(scheduleappointment);
				// FireAppointmentAdded runs once per restored appointment, after it sits in both
				// lists.
				schedule.FireAppointmentAdded(appointmenteventargs.Appointment);
			}
		}
		int IList.IndexOf(object obj)
		{
			// The position reported is the one in items, not in sortedItems.
			return items.IndexOf(obj);
		}
		bool IList.IsFixedSize
		{
			get
			{
				return items.IsFixedSize;
			}
		}
		object IList.this[int index]
		{
			get
			{
				return items[index];
			}
			set
			{
				// Elements cannot be replaced through the IList indexer; every set throws.
				throw new InvalidOperationException();
			}
		}
		/// <summary>
		/// Removal through IList goes through Remove, so sortedItems, the stored indexes and the
		/// schedule follow.
		/// </summary>
		void IList.Remove(object obj)
		{
			if (items.Contains(obj))
			{
				this.Remove((ScheduleAppointment)obj);
			}
		}
		void IList.Insert(int index, object obj)
		{
			if (obj == null)
			{
				throw new ArgumentNullException();
			}
			// GetType is compared rather than using is, so only objects whose runtime type is
			// exactly ScheduleAppointment pass; a derived type also gets InvalidCastException.
			if (obj.GetType() != typeof(ScheduleAppointment))
			{
				throw new InvalidCastException();
			}
			this.Insert(index, (ScheduleAppointment)obj);
		}
		void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Serialize(Janus.Windows.Common.Layouts.JanusLayoutWriter info)
		{
			// Keys are numbered only over the appointments actually written, so skipped exceptions
			// leave no gaps. For example, items A, B (exception) and C are written as
			// ScheduleAppointment0 = A and ScheduleAppointment1 = C, and Deserialize stops at the
			// missing ScheduleAppointment2.
			int i = 0;
			foreach (ScheduleAppointment scheduleappointment in items)
			{
				if (scheduleappointment.recurrenceState != RecurrenceState.Exception)
				{
					info.AddValue("ScheduleAppointment" + i, scheduleappointment);
					i++;
				}
			}
		}
		/// <summary>
		/// Takes an appointment out of both lists and unlinks it from this collection and the
		/// schedule. It does not ask the schedule, invalidate the layout or raise events, and an
		/// appointment not in items is ignored.
		/// </summary>
		internal void Detach(ScheduleAppointment scheduleappointment)
		{
			if (items.Contains(scheduleappointment))
			{
				// The start position comes from index or dataRowIndex, whichever notifySchedule
				// keeps, and the stored positions of later entries drop by one. For example,
				// detaching the entry at 1 of four moves the entries at 2 and 3 to 1 and 2.
				int i = scheduleappointment.index;
				if (!notifySchedule)
				{
					i = scheduleappointment.dataRowIndex;
				}
				for (int j = i + 1; j < items.Count; j++)
				{
					if (notifySchedule)
					{
						((ScheduleAppointment)items[j]).index--;
					}
					else
					{
						((ScheduleAppointment)items[j]).dataRowIndex--;
					}
				}
				scheduleappointment.appointmentCollection = null;
				scheduleappointment.schedule = null;
				items.Remove(scheduleappointment);
				sortedItems.Remove(scheduleappointment);
				if (notifySchedule)
				{
					scheduleappointment.index = -1;
				}
				else
				{
					scheduleappointment.dataRowIndex = -1;
				}
			}
		}
		internal void DetachAll()
		{
			// The i--, i++ pair leaves i at 0, so each pass takes out the first remaining entry,
			// and the loop ends once items is empty.
			for (int i = 0; i < items.Count; i--, i++)
			{
				ScheduleAppointment scheduleappointment = (ScheduleAppointment)items[i];
				scheduleappointment.appointmentCollection = null;
				scheduleappointment.schedule = null;
				if (notifySchedule)
				{
					scheduleappointment.index = -1;
				}
				else
				{
					scheduleappointment.dataRowIndex = -1;
				}
				items.Remove(scheduleappointment);
			}
			// sortedItems is emptied in a single step once items has been drained, rather than
			// entry by entry.
			sortedItems.Clear();
		}
		/// <summary>
		/// The key match ignores case and scans in items order. string.Compare treats two nulls as
		/// equal, so a null key matches an appointment whose Key is null.
		/// </summary>
		public bool Contains(string key)
		{
			foreach (ScheduleAppointment scheduleappointment in this)
			{
				if (string.Compare(scheduleappointment.Key, key, true) == 0)
				{
					return true;
				}
			}
			return false;
		}
		public bool Contains(ScheduleAppointment appointment)
		{
			return items.Contains(appointment);
		}
		bool IList.Contains(object obj)
		{
			return items.Contains(obj);
		}
		public void Remove(ScheduleAppointment appointment)
		{
			// With notifySchedule on, CanRemoveAppointment can veto the removal and is asked
			// before membership is checked, and an appointment not in items is ignored. With it
			// off, the removal goes ahead without either test.
			if (!notifySchedule || (schedule.CanRemoveAppointment(appointment) && items.Contains(appointment)))
			{
				int i = appointment.index;
				if (!notifySchedule)
				{
					i = appointment.dataRowIndex;
				}
				// Later entries' stored positions drop by one, the same bookkeeping as Detach,
				// before the appointment leaves items.
				for (int j = i + 1; j < items.Count; j++)
				{
					if (notifySchedule)
					{
						((ScheduleAppointment)items[j]).index--;
					}
					else
					{
						((ScheduleAppointment)items[j]).dataRowIndex--;
					}
				}
				items.Remove(appointment);
				sortedItems.Remove(appointment);
				appointment.appointmentCollection = null;
				appointment.schedule = null;
				// Only index is reset to -1 here. With notifySchedule off, the removed appointment
				// keeps its old dataRowIndex.
				if (notifySchedule)
				{
					appointment.index = -1;
				}
				// The layout is marked dirty and the schedule gets an EditType.Remove notice in
				// both modes; the removed event is raised only with notifySchedule on.
				this.InvalidateSchedule();
				this.NotifyEdit(appointment, EditType.Remove);
				if (notifySchedule)
				{
					schedule.FireAppointmentRemoved(appointment);
				}
			}
		}
		public void RemoveAt(int index)
		{
			// An out-of-range index throws from the ArrayList before anything changes. A valid one
			// goes through Remove, so the schedule can still veto it.
			ScheduleAppointment scheduleappointment = (ScheduleAppointment)items[index];
			this.Remove(scheduleappointment);
		}
		public TimeSpan DefaultDuration
		{
			set
			{
				defaultDuration = value;
			}
			get
			{
				return defaultDuration;
			}
		}
		public Schedule Schedule
		{
			get
			{
				return schedule;
			}
		}
		public int Count
		{
			get
			{
				return items.Count;
			}
		}
		public void Insert(int index, ScheduleAppointment appointment)
		{
			// AcceptAppointment is consulted whatever notifySchedule is, unlike Add, which skips
			// it when notifySchedule is off.
			if (schedule.AcceptAppointment(appointment))
			{
				appointment.appointmentCollection = this;
				int j;
				// Entries at the target position and after it move up by one. For example,
				// inserting at 1 into entries 0, 1 and 2 makes the old 1 and 2 become 2 and 3, and
				// the new entry takes 1.
				for (j = index; j < items.Count; j++)
				{
					if (notifySchedule)
					{
						((ScheduleAppointment)items[j]).index++;
					}
					else
					{
						((ScheduleAppointment)items[j]).dataRowIndex++;
					}
				}
				// Only Duration is checked here, whereas Add applies the default only when EndTime
				// is also unset.
				if (appointment.Duration == TimeSpan.Zero)
				{
					appointment.Duration = defaultDuration;
				}
				items.Insert(index, appointment);
				if (notifySchedule)
				{
					appointment.index = index;
				}
				else
				{
					appointment.dataRowIndex = index;
				}
				// The added event fires before the sortedItems insertion, so a handler sees the
				// appointment in items but not yet in sortedItems.
				schedule.FireAppointmentAdded(appointment);
				AppointmentDateComparer comparer = new AppointmentDateComparer();
				sortedItems.Insert(this.FindInsertIndex(appointment, 0, sortedItems.Count - 1, comparer, 0), appointment);
			}
		}
		/// <summary>
		/// Does the same position bookkeeping and sorted insertion as Insert, but without
		/// acceptance, the default duration or the added event.
		/// </summary>
		internal void InsertInternal(int i, ScheduleAppointment scheduleappointment)
		{
			scheduleappointment.appointmentCollection = this;
			int j;
			for (j = i; j < items.Count; j++)
			{
				if (notifySchedule)
				{
					((ScheduleAppointment)items[j]).index++;
				}
				else
				{
					((ScheduleAppointment)items[j]).dataRowIndex++;
				}
			}
			items.Insert(i, scheduleappointment);
			if (notifySchedule)
			{
				scheduleappointment.index = i;
			}
			else
			{
				scheduleappointment.dataRowIndex = i;
			}
			AppointmentDateComparer comparer = new AppointmentDateComparer();
			sortedItems.Insert(this.FindInsertIndex(scheduleappointment, 0, sortedItems.Count - 1, comparer, 0), scheduleappointment);
		}
		/// <summary>
		/// Reorders items only; sortedItems and the index and dataRowIndex values stored in the
		/// appointments stay as they were.
		/// </summary>
		internal void Move(int i, int j)
		{
			ScheduleAppointment scheduleappointment = (ScheduleAppointment)items[i];
			items.RemoveAt(i);
			items.Insert(j, scheduleappointment);
		}
		public object SyncRoot
		{
			get
			{
				return items.SyncRoot;
			}
		}
		public void CopyTo(Array array, int index)
		{
			items.CopyTo(array, index);
		}
		/// <summary>
		/// Enumerates in items order, not date order; the foreach in Contains(string) goes through
		/// this.
		/// </summary>
		public IEnumerator GetEnumerator()
		{
			return items.GetEnumerator();
		}
		public bool IsReadOnly
		{
			get
			{
				return items.IsReadOnly;
			}
		}
		public bool IsSynchronized
		{
			get
			{
				return items.IsSynchronized;
			}
		}
		internal ArrayList GetAppointments(DateRange daterange, bool sortByTime)
		{
			// Each query creates the control first if it does not exist yet, before any owner or
			// visibility lookup.
			if (!schedule.Created)
			{
				schedule.CreateControl();
			}
			ArrayList arraylist = new ArrayList();
			ScheduleAppointmentOwner scheduleappointmentowner = null;
			foreach (ScheduleAppointment scheduleappointment in sortedItems)
			{
				if (!scheduleappointment.IsRecurring)
				{
					// The start side uses StartTime.Date against End. With a range from Mon 00:00
					// to Wed 00:00, an appointment from Wed 14:00 to 15:00 is included. One from
					// Sun 23:00 to Mon 00:00 is excluded, because it ends exactly at Start with a
					// non-zero length, while a zero-length one at Mon 00:00 is kept.
					if (scheduleappointment.StartTime.Date <= daterange.End && ((scheduleappointment.EndTime > daterange.Start || (scheduleappointment.EndTime == daterange.Start && scheduleappointment.Duration == TimeSpan.Zero))))
					{
						// With several owners, an appointment whose owner the schedule cannot find
						// is kept, and one whose owner is hidden is dropped.
						if (schedule.multiOwner)
						{
							scheduleappointmentowner = schedule.GetOwner(scheduleappointment.Owner);
							if (scheduleappointmentowner == null || scheduleappointmentowner.Visible)
							{
								arraylist.Add(scheduleappointment);
							}
						}
						else
						{
							arraylist.Add(scheduleappointment);
						}
					}
				}
			}
			foreach (ScheduleAppointment scheduleappointment2 in schedule.RecurrenceAppointments)
			{
				RecurrencePattern recurrencepattern = scheduleappointment2.RecurrencePattern;
				// The pattern is asked for one extra day past End. The next test then applies the
				// original bounds to each occurrence's full start and end times.
				ScheduleAppointment[] occurrences = recurrencepattern.GetOccurrences(new DateRange(daterange.Start, daterange.End.AddDays(1D)));
				if (occurrences != null)
				{
					foreach (ScheduleAppointment occurrence in occurrences)
					{
						if (occurrence.EndTime >= daterange.Start && occurrence.StartTime <= daterange.End)
						{
							if (schedule.multiOwner)
							{
								scheduleappointmentowner = schedule.GetOwner(occurrence.Owner);
								if ((scheduleappointmentowner == null || scheduleappointmentowner.Visible) && this.Schedule.IsAppointmentVisible(occurrence))
								{
									arraylist.Add(occurrence);
								}
							}
							else if (schedule != null && this.Schedule.IsAppointmentVisible(occurrence))
							{
								arraylist.Add(occurrence);
							}
						}
					}
				}
			}
			// sortByTime selects AppointmentTimeComparer; otherwise AppointmentDateComparer is used.
			if (sortByTime)
			{
				AppointmentTimeComparer comparer = new AppointmentTimeComparer();
				arraylist.Sort(comparer);
			}
			else
			{
				AppointmentDateComparer comparer = new AppointmentDateComparer();
				arraylist.Sort(comparer);
			}
			return arraylist;
		}
		/// <summary>
		/// scheduleappointmentowner must not be null, since its Value is read for each candidate.
		/// </summary>
		internal ArrayList GetAppointments(DateRange daterange, bool sortByTime, ScheduleAppointmentOwner scheduleappointmentowner)
		{
			if (!schedule.Created)
			{
				schedule.CreateControl();
			}
			ArrayList arraylist = new ArrayList();
			foreach (ScheduleAppointment scheduleappointment in sortedItems)
			{
				if (!scheduleappointment.IsRecurring)
				{
					if (scheduleappointment.StartTime.Date <= daterange.End && ((scheduleappointment.EndTime > daterange.Start || (scheduleappointment.EndTime == daterange.Start && scheduleappointment.Duration == TimeSpan.Zero))))
					{
						// The owner matches by reference or through the owner Value's Equals, so a
						// null Value matches only appointments with a null Owner. Owner visibility
						// is not checked in this overload.
						if ((scheduleappointment.Owner == scheduleappointmentowner.Value || (scheduleappointmentowner.Value != null && scheduleappointmentowner.Value.Equals(scheduleappointment.Owner))))
						{
							arraylist.Add(scheduleappointment);
						}
					}
				}
			}
			foreach (ScheduleAppointment scheduleappointment2 in schedule.RecurrenceAppointments)
			{
				RecurrencePattern recurrencepattern = scheduleappointment2.RecurrencePattern;
				ScheduleAppointment[] occurrences = recurrencepattern.GetOccurrences(new DateRange(daterange.Start, daterange.End.AddDays(1D)));
				if (occurrences != null)
				{
					foreach (ScheduleAppointment occurrence in occurrences)
					{
						// An occurrence is kept only when its owner matches, it overlaps the range
						// inclusively, and the schedule reports it visible.
						if ((occurrence.Owner == scheduleappointmentowner.Value || (scheduleappointmentowner.Value != null && scheduleappointmentowner.Value.Equals(occurrence.Owner))) && occurrence.EndTime >= daterange.Start && occurrence.StartTime <= daterange.End && schedule != null && this.Schedule.IsAppointmentVisible(occurrence))
						{
							arraylist.Add(occurrence);
						}
					}
				}
			}
			if (sortByTime)
			{
				AppointmentTimeComparer comparer = new AppointmentTimeComparer();
				arraylist.Sort(comparer);
			}
			else
			{
				AppointmentDateComparer comparer = new AppointmentDateComparer();
				arraylist.Sort(comparer);
			}
			return arraylist;
		}
		/// <summary>
		/// Collects the run of sortedItems from whichever of the two appointments comes first
		/// through the other, inclusive, so argument order does not matter.
		/// </summary>
		internal ArrayList GetAppointmentsBetween(ScheduleAppointment scheduleappointment, ScheduleAppointment scheduleappointment2)
		{
			ArrayList arraylist = new ArrayList();
			if (scheduleappointment == scheduleappointment2)
			{
				arraylist.Add(scheduleappointment);
				return arraylist;
			}
			// The count tracks how many endpoints have been met. For example, with sorted A, B, C,
			// D and the endpoints C and B, meeting B sets the count to 1 and B is added; meeting C
			// sets it to 2 and C is added; at D the count of 2 ends the loop, giving B and C.
			int i = 0;
			foreach (ScheduleAppointment scheduleappointment3 in sortedItems)
			{
				// The stop test runs at the top of the next pass, so the second endpoint is added
				// before the loop ends. If only one endpoint is found, the run continues to the
				// end of the list; if neither is found, the result is empty.
				if (i >= 2)
				{
					break;
				}
				if (scheduleappointment == scheduleappointment3 || scheduleappointment2 == scheduleappointment3)
				{
					i++;
				}
				if (i > 0)
				{
					arraylist.Add(scheduleappointment3);
				}
			}
			return arraylist;
		}
		/// <summary>
		/// Uses the same span walk as the overload above, with an owner filter on each entry.
		/// </summary>
		internal ArrayList GetAppointmentsBetween(ScheduleAppointment scheduleappointment, ScheduleAppointment scheduleappointment2, object ownerValue)
		{
			ArrayList arraylist = new ArrayList();
			if (scheduleappointment == scheduleappointment2)
			{
				arraylist.Add(scheduleappointment);
				return arraylist;
			}
			int i = 0;
			foreach (ScheduleAppointment scheduleappointment3 in sortedItems)
			{
				if (i >= 2)
				{
					break;
				}
				if (scheduleappointment == scheduleappointment3 || scheduleappointment2 == scheduleappointment3)
				{
					i++;
				}
				if (i > 0)
				{
					// Only entries within the span whose owner equals ownerValue are kept. The boundary
					// appointments themselves are also filtered.
					if ((scheduleappointment3.Owner == ownerValue || (scheduleappointment3.Owner != null && scheduleappointment3.Owner.Equals(ownerValue))))
					{
						arraylist.Add(scheduleappointment3);
					}
				}
			}
			return arraylist;
		}
		internal ArrayList GetAppointments(DateRange daterange, object ownerValue)
		{
			if (!schedule.Created)
			{
				schedule.CreateControl();
			}
			ArrayList arraylist = new ArrayList();
			ScheduleAppointmentOwner scheduleappointmentowner = null;
			foreach (ScheduleAppointment scheduleappointment in sortedItems)
			{
				// Both bounds are inclusive on full times, so an appointment ending exactly at
				// Start is included here, unlike in the sortByTime overloads.
				if (!scheduleappointment.IsRecurring && scheduleappointment.EndTime >= daterange.Start && scheduleappointment.StartTime <= daterange.End)
				{
					scheduleappointmentowner = schedule.GetOwner(scheduleappointment.Owner);
					// An appointment is kept only when the schedule finds its owner and that
					// owner's value equals ownerValue; an owner the schedule cannot find excludes
					// it.
					if (scheduleappointmentowner != null && scheduleappointmentowner.IsValueEqual(ownerValue))
					{
						arraylist.Add(scheduleappointment);
					}
				}
				// This test sits outside the non-recurring check, so a recurring entry that starts
				// past the range also ends the scan. The early exit depends on every later entry
				// in sortedItems starting no earlier.
				if (scheduleappointment.StartTime > daterange.End)
				{
					break;
				}
			}
			bool occurrenceFound = false;
			foreach (ScheduleAppointment scheduleappointment2 in schedule.RecurrenceAppointments)
			{
				ScheduleAppointment[] occurrences = scheduleappointment2.RecurrencePattern.GetOccurrences(daterange);
				if (occurrences != null)
				{
					foreach (ScheduleAppointment occurrence in occurrences)
					{
						// Occurrences are collected only when multiOwner is set. The pattern gets
						// the range as given, without the extra day that the sortByTime overloads
						// add.
						if (schedule.multiOwner && occurrence.EndTime >= daterange.Start && occurrence.StartTime <= daterange.End)
						{
							scheduleappointmentowner = schedule.GetOwner(occurrence.Owner);
							if (scheduleappointmentowner != null && scheduleappointmentowner.IsValueEqual(ownerValue))
							{
								// occurrenceFound is set on an owner match even when
								// IsAppointmentVisible then drops the occurrence.
								occurrenceFound = true;
								if (schedule != null && this.Schedule.IsAppointmentVisible(occurrence))
								{
									arraylist.Add(occurrence);
								}
							}
						}
					}
				}
			}
			// Without a matching occurrence, the list stays in sortedItems order. Otherwise the
			// Day and WorkWeek views sort with AppointmentDateComparer and every other view with
			// AppointmentTimeComparer.
			if (occurrenceFound)
			{
				if (schedule.View == ScheduleView.Day || schedule.View == ScheduleView.WorkWeek)
				{
					AppointmentDateComparer comparer = new AppointmentDateComparer();
					arraylist.Sort(comparer);
				}
				else
				{
					AppointmentTimeComparer comparer = new AppointmentTimeComparer();
					arraylist.Sort(comparer);
				}
			}
			return arraylist;
		}
		/// <summary>
		/// Applies the same inclusive range test and early exit as the owner overload, without any
		/// owner filtering. Occurrences are gathered whatever multiOwner is.
		/// </summary>
		internal ArrayList GetAppointments(DateRange daterange)
		{
			if (!schedule.Created)
			{
				schedule.CreateControl();
			}
			ArrayList arraylist = new ArrayList();
			foreach (ScheduleAppointment scheduleappointment in sortedItems)
			{
				if (!scheduleappointment.IsRecurring && scheduleappointment.EndTime >= daterange.Start && scheduleappointment.StartTime <= daterange.End)
				{
					arraylist.Add(scheduleappointment);
				}
				if (scheduleappointment.StartTime > daterange.End)
				{
					break;
				}
			}
			bool occurrenceFound = false;
			foreach (ScheduleAppointment scheduleappointment2 in schedule.RecurrenceAppointments)
			{
				// When no pattern yields occurrences, the result keeps AppointmentDateComparer
				// order from sortedItems, whatever the view.
				ScheduleAppointment[] occurrences = scheduleappointment2.RecurrencePattern.GetOccurrences(daterange);
				if (occurrences != null)
				{
					occurrenceFound = true;
					foreach (ScheduleAppointment occurrence in occurrences)
					{
						if (occurrence.EndTime >= daterange.Start && occurrence.StartTime <= daterange.End && schedule != null && this.Schedule.IsAppointmentVisible(occurrence))
						{
							arraylist.Add(occurrence);
						}
					}
				}
			}
			// occurrenceFound is set as soon as any pattern returns occurrences, even if none of them falls
			// inside the range.
			if (occurrenceFound)
			{
				if (schedule.View == ScheduleView.Day || schedule.View == ScheduleView.WorkWeek)
				{
					AppointmentDateComparer comparer = new AppointmentDateComparer();
					arraylist.Sort(comparer);
				}
				else
				{
					AppointmentTimeComparer comparer = new AppointmentTimeComparer();
					arraylist.Sort(comparer);
				}
			}
			return arraylist;
		}
		internal ArrayList GetAppointmentsByDate(DateRange daterange)
		{
			if (!schedule.Created)
			{
				schedule.CreateControl();
			}
			ArrayList arraylist = new ArrayList();
			ScheduleAppointmentOwner scheduleappointmentowner = null;
			foreach (ScheduleAppointment scheduleappointment in sortedItems)
			{
				// Compared with GetAppointments(daterange), the start side uses StartTime.Date.
				// For example, an End of Wed 00:00 admits an appointment starting at Wed 09:00.
				if (!scheduleappointment.IsRecurring && scheduleappointment.EndTime >= daterange.Start && scheduleappointment.StartTime.Date <= daterange.End)
				{
					// With several owners, only appointments whose owner is found and hidden are
					// skipped; an unknown owner is kept.
					if (schedule.multiOwner)
					{
						scheduleappointmentowner = schedule.GetOwner(scheduleappointment.Owner);
						if (scheduleappointmentowner != null && !scheduleappointmentowner.Visible)
						{
							continue;
						}
						arraylist.Add(scheduleappointment);
						continue;
					}
					arraylist.Add(scheduleappointment);
				}
				// The scan stops at the first entry whose start date falls past the range.
				if (scheduleappointment.StartTime.Date > daterange.End)
				{
					break;
				}
			}
			bool occurrenceFound = false;
			foreach (ScheduleAppointment scheduleappointment2 in schedule.RecurrenceAppointments)
			{
				// Series without a pattern are skipped here, and the pattern is asked for one
				// extra day past End.
				if (scheduleappointment2.RecurrencePattern != null)
				{
					ScheduleAppointment[] occurrences = scheduleappointment2.RecurrencePattern.GetOccurrences(new DateRange(daterange.Start, daterange.End.AddDays(1D)));
					if (occurrences != null)
					{
						foreach (ScheduleAppointment occurrence in occurrences)
						{
							if (scheduleappointment2.EndTime >= daterange.Start && scheduleappointment2.StartTime.Date <= daterange.End && schedule.multiOwner)
							{
								scheduleappointmentowner = schedule.GetOwner(occurrence.Owner);
								if (scheduleappointmentowner != null && !scheduleappointmentowner.Visible)
								{
									continue;
								}
								// occurrenceFound is set before the visibility check, so a hidden
								// occurrence still triggers the final sort.
								occurrenceFound = true;
								if (!this.Schedule.IsAppointmentVisible(occurrence))
								{
									continue;
								}
								arraylist.Add(occurrence);
								continue;
							}
							occurrenceFound = true;
							if (schedule != null && this.Schedule.IsAppointmentVisible(occurrence))
							{
								arraylist.Add(occurrence);
							}
						}
					}
				}
			}
			if (occurrenceFound)
			{
				if (schedule.View == ScheduleView.Day || schedule.View == ScheduleView.WorkWeek)
				{
					AppointmentDateComparer comparer = new AppointmentDateComparer();
					arraylist.Sort(comparer);
				}
				else
				{
					AppointmentTimeComparer comparer = new AppointmentTimeComparer();
					arraylist.Sort(comparer);
				}
			}
			return arraylist;
		}
		/// <summary>
		/// Moves a changed appointment to its new sorted place; an appointment not in sortedItems
		/// is ignored.
		/// </summary>
		private void OnAppointmentChanged(object sender, AppointmentChangeEventArgs e)
		{
			if (sortedItems.Contains(e.Appointment))
			{
				// The entry is removed before the search because FindInsertIndex assumes the rest
				// of sortedItems is ordered, and the stale entry at its old place would break
				// that.
				sortedItems.Remove(e.Appointment);
				AppointmentDateComparer comparer = new AppointmentDateComparer();
				sortedItems.Insert(this.FindInsertIndex(e.Appointment, 0, sortedItems.Count - 1, comparer, 0), e.Appointment);
			}
		}
		internal ArrayList GetAppointmentsAt(DateTime datetime, object ownerValue)
		{
			if (!schedule.Created)
			{
				schedule.CreateControl();
			}
			ArrayList arraylist = new ArrayList();
			foreach (ScheduleAppointment scheduleappointment in sortedItems)
			{
				// An appointment starting before or on the given time's date and ending at or
				// after it counts, except when endTime equals the time and EndTime differs from startTime.
				if (!scheduleappointment.IsRecurring && scheduleappointment.StartTime.Date <= datetime && scheduleappointment.EndTime >= datetime && ((scheduleappointment.Owner == ownerValue || (scheduleappointment.Owner != null && scheduleappointment.Owner.Equals(ownerValue)))) && !(scheduleappointment.endTime == datetime && scheduleappointment.EndTime != scheduleappointment.startTime))
				{
					arraylist.Add(scheduleappointment);
				}
			}
			// Occurrences are drawn from the whole calendar day containing datetime, from its
			// midnight to the next midnight.
			DateRange daterange = new DateRange(datetime.Date, datetime.Date.AddDays(1D));
			foreach (ScheduleAppointment scheduleappointment2 in schedule.RecurrenceAppointments)
			{
				ScheduleAppointment[] occurrences = scheduleappointment2.RecurrencePattern.GetOccurrences(daterange);
				if (occurrences != null)
				{
					foreach (ScheduleAppointment occurrence in occurrences)
					{
						// Among its other tests, this keeps an occurrence only when its owner
						// matches ownerValue, it does not end exactly at datetime unless it has
						// zero length, and the schedule reports it visible. Its own start and end
						// are not otherwise tested against datetime.
						if (!(scheduleappointment2.StartTime.Date <= datetime && scheduleappointment2.EndTime >= datetime && scheduleappointment2.endTime == datetime && scheduleappointment2.EndTime != scheduleappointment2.startTime) && ((occurrence.Owner == ownerValue || (occurrence.Owner != null && occurrence.Owner.Equals(ownerValue)))) && !(occurrence.endTime == datetime && occurrence.EndTime != occurrence.startTime) && schedule != null && schedule.IsAppointmentVisible(occurrence))
						{
							arraylist.Add(occurrence);
						}
					}
				}
			}
			AppointmentDateComparer comparer = new AppointmentDateComparer();
			arraylist.Sort(comparer);
			return arraylist;
		}
		internal ArrayList GetAppointmentsAt(DateTime datetime)
		{
			if (!schedule.Created)
			{
				schedule.CreateControl();
			}
			ArrayList arraylist = new ArrayList();
			ScheduleAppointmentOwner scheduleappointmentowner = null;
			foreach (ScheduleAppointment scheduleappointment in sortedItems)
			{
				// Applies the same covering rule as the owner overload. With several owners,
				// hidden owners are dropped and unknown owners kept.
				if (!scheduleappointment.IsRecurring && scheduleappointment.StartTime.Date <= datetime && scheduleappointment.EndTime >= datetime && !(scheduleappointment.endTime == datetime && scheduleappointment.EndTime != scheduleappointment.startTime))
				{
					if (schedule.multiOwner)
					{
						scheduleappointmentowner = schedule.GetOwner(scheduleappointment.Owner);
						if (scheduleappointmentowner == null || scheduleappointmentowner.Visible)
						{
							arraylist.Add(scheduleappointment);
						}
					}
					else
					{
						arraylist.Add(scheduleappointment);
					}
				}
			}
			DateRange daterange = new DateRange(datetime.Date, datetime.Date.AddDays(1D));
			foreach (ScheduleAppointment scheduleappointment2 in this.Schedule.RecurrenceAppointments)
			{
				ScheduleAppointment[] occurrences = scheduleappointment2.RecurrencePattern.GetOccurrences(daterange);
				if (occurrences != null)
				{
					foreach (ScheduleAppointment occurrence in occurrences)
					{
						if (!(scheduleappointment2.StartTime.Date <= datetime && scheduleappointment2.EndTime >= datetime && scheduleappointment2.endTime == datetime && scheduleappointment2.EndTime != scheduleappointment2.startTime))
						{
							if (schedule.multiOwner)
							{
								scheduleappointmentowner = schedule.GetOwner(occurrence.Owner);
								if ((scheduleappointmentowner == null || scheduleappointmentowner.Visible) && this.Schedule.IsAppointmentVisible(occurrence))
								{
									arraylist.Add(occurrence);
								}
							}
							else if (schedule != null && schedule.IsAppointmentVisible(occurrence))
							{
								arraylist.Add(occurrence);
							}
						}
					}
				}
			}
			// Both GetAppointmentsAt overloads always sort with AppointmentDateComparer, whatever
			// the view.
			AppointmentDateComparer comparer = new AppointmentDateComparer();
			arraylist.Sort(comparer);
			return arraylist;
		}
		/// <summary>
		/// Forwards each edit to the schedule's AppointmentCollectionAction; Clear passes a null
		/// appointment with EditType.Clear.
		/// </summary>
		internal void NotifyEdit(ScheduleAppointment scheduleappointment, EditType edittype)
		{
			schedule.AppointmentCollectionAction(this, scheduleappointment, edittype);
		}
		/// <summary>
		/// Asks the schedule to redo its appointment layout without touching either list.
		/// </summary>
		internal void RefreshSchedule()
		{
			schedule.InvalidateAppointmentsLayout();
		}
		internal void NotifyAppointmentChanged(ScheduleAppointment scheduleappointment)
		{
			schedule.RefreshOccurrenceLayout(scheduleappointment);
		}
		public void Clear()
		{
			// Each Remove call takes the entry at i out of items; i moves on only past an entry that
			// a RemovingAppointment handler kept, which stays in both lists.
			this.isClearing = true;
			for (int i = 0; i < items.Count; i--, i++)
			{
				ScheduleAppointment scheduleappointment = (ScheduleAppointment)items[i];
				this.Remove(scheduleappointment);
				// The kept-entry test compares references at position i. For example, with A, B
				// and C where B is kept: A is removed and i stays 0; B is kept, so i becomes 1; C
				// is removed, leaving only B, and the loop ends.
				if (i < items.Count && items[i] == scheduleappointment)
					i++;
			}
			this.isClearing = false;
			if (items.Count == 0)
				sortedItems.Clear();
			this.InvalidateSchedule();
			// The schedule gets one Remove notice per appointment actually removed, then this
			// final Clear notice, even when some appointments were kept.
			this.NotifyEdit((ScheduleAppointment)null, EditType.Clear);
		}
		/// <summary>
		/// With notifySchedule off, a dataRowIndex value that is already set (zero or more) is kept rather
		/// than replaced by the end position.
		/// </summary>
		internal void AddInternal(ScheduleAppointment scheduleappointment)
		{
			// Unlike Add, there is no existing-collection check, no default duration, and no
			// InvalidateSchedule or NotifyEdit. The added event fires before the sortedItems
			// insertion.
			if (!notifySchedule || schedule.AcceptAppointment(scheduleappointment))
			{
				scheduleappointment.appointmentCollection = this;
				if (notifySchedule)
				{
					scheduleappointment.index = items.Count;
				}
				else if (scheduleappointment.dataRowIndex < 0)
				{
					scheduleappointment.dataRowIndex = items.Count;
				}
				AppointmentDateComparer comparer = new AppointmentDateComparer();
				items.Add(scheduleappointment);
				if (notifySchedule)
				{
					schedule.FireAppointmentAdded(scheduleappointment);
				}
				sortedItems.Insert(this.FindInsertIndex(scheduleappointment, 0, sortedItems.Count - 1, comparer, 0), scheduleappointment);
			}
		}
		/// <summary>
		/// Appends with the same position rules as AddInternal but never asks the schedule and
		/// raises no event, so the appointment only enters both lists.
		/// </summary>
		internal void AddWithoutValidation(ScheduleAppointment scheduleappointment)
		{
			scheduleappointment.appointmentCollection = this;
			if (notifySchedule)
			{
				scheduleappointment.index = items.Count;
			}
			else if (scheduleappointment.dataRowIndex < 0)
			{
				scheduleappointment.dataRowIndex = items.Count;
			}
			items.Add(scheduleappointment);
			AppointmentDateComparer comparer = new AppointmentDateComparer();
			sortedItems.Insert(this.FindInsertIndex(scheduleappointment, 0, sortedItems.Count - 1, comparer, 0), scheduleappointment);
		}
		/// <summary>
		/// Binary search on sortedItems between positions low and high inclusive. It returns the
		/// position where the appointment belongs under the comparer. On an empty range it returns
		/// low. On an equal element it returns that element's position, so the new entry goes before
		/// it. Example: with starts 9:00, 10:00, 11:00 and a new 10:30, the middle (10:00) compares
		/// lower, the search narrows to position 2, 11:00 compares higher, and the result is 2.
		/// </summary>
		private int FindInsertIndex(ScheduleAppointment scheduleappointment, int low, int high, AppointmentDateComparer comparer, int middle)
		{
			// Callers pass low 0 and high Count - 1, so an empty sortedItems gives high -1 and the
			// result 0.
			if (low > high)
			{
				return low;
			}
			// (high + low) / 2 cannot overflow here, because both bounds lie within an ArrayList's
			// count.
			middle = (high + low) / 2;
			ScheduleAppointment scheduleappointment2 = (ScheduleAppointment)sortedItems[middle];
			// The existing middle entry is the first argument, so a positive result means it sorts
			// after the new one and the search moves to the lower half; a negative result moves it
			// to the upper half.
			int comparison = comparer.Compare(scheduleappointment2, scheduleappointment);
			if (comparison == 0)
			{
				return middle;
			}
			if (comparison > 0)
			{
				return this.FindInsertIndex(scheduleappointment, low, middle - 1, comparer, middle);
			}
			return this.FindInsertIndex(scheduleappointment, middle + 1, high, comparer, middle);
		}
		/// <summary>
		/// Each convenience overload builds the appointment from its arguments and hands it to
		/// Add(ScheduleAppointment), so the same checks and events apply.
		/// </summary>
		public void Add(DateTime appointmentStart)
		{
			ScheduleAppointment scheduleappointment = new ScheduleAppointment(appointmentStart);
			this.Add(scheduleappointment);
		}
		public void Add(DateTime appointmentStart, DateTime appointmentEnd)
		{
			ScheduleAppointment scheduleappointment = new ScheduleAppointment(appointmentStart, appointmentEnd);
			this.Add(scheduleappointment);
		}
		public void Add(DateTime appointmentStart, DateTime appointmentEnd, string text)
		{
			ScheduleAppointment scheduleappointment = new ScheduleAppointment(appointmentStart, appointmentEnd, text);
			this.Add(scheduleappointment);
		}
		public void Add(DateTime appointmentStart, string text)
		{
			ScheduleAppointment scheduleappointment = new ScheduleAppointment(appointmentStart, text);
			this.Add(scheduleappointment);
		}
		public void Add(ScheduleAppointment appointment)
		{
			// An appointment that already belongs to any collection is refused with
			// InvalidOperationException before the schedule is asked; the message says whether
			// that collection is this one.
			if (appointment.appointmentCollection != null)
			{
				string shrt = "";
				if (appointment.appointmentCollection == this)
				{
					shrt = "Appointment is already in the same ScheduleAppointmentCollection.";
				}
				else
				{
					shrt = "Appointment is already in a ScheduleAppointmentCollection. Please remove that one before trying to add it to another collection.";
				}
				throw new InvalidOperationException(shrt);
			}
			if (!notifySchedule || schedule.AcceptAppointment(appointment))
			{
				// When AcceptAppointment holds, the pending row edit is committed here on acceptance and
				// cancelled in the else branch on rejection. In both cases the links to schedule and
				// dataRow are cleared.
				if (appointment.IsEditing)
				{
					if (appointment.DataRow is System.ComponentModel.IEditableObject)
					{
						((System.ComponentModel.IEditableObject)appointment.DataRow).EndEdit();
					}
					appointment.schedule.bindingListChanged = true;
										appointment.schedule = null;
					appointment.dataRow = null;
				}
				// An appointment with an explicit EndTime and a zero Duration keeps its zero
				// length; only one with neither a duration nor an end gets the default.
				if (appointment.Duration == TimeSpan.Zero && appointment.EndTime == DateTime.MinValue)
				{
					appointment.Duration = defaultDuration;
				}
				appointment.appointmentCollection = this;
				// Setting the position to Count just before items.Add makes it equal the
				// appointment's place in items.
				if (notifySchedule)
				{
					appointment.index = items.Count;
				}
				else
				{
					appointment.dataRowIndex = items.Count;
				}
				AppointmentDateComparer comparer = new AppointmentDateComparer();
				items.Add(appointment);
				sortedItems.Insert(this.FindInsertIndex(appointment, 0, sortedItems.Count - 1, comparer, 0), appointment);
				// Layout invalidation, NotifyEdit and the added event come only after both lists
				// are updated, so handlers see the appointment in both.
				this.InvalidateSchedule();
				this.NotifyEdit(appointment, EditType.Add);
				if (notifySchedule)
				{
					schedule.FireAppointmentAdded(appointment);
				}
			}
			else if (appointment.IsEditing)
			{
				if (appointment.DataRow is System.ComponentModel.IEditableObject)
				{
					((System.ComponentModel.IEditableObject)appointment.DataRow).CancelEdit();
				}
				appointment.schedule.bindingListChanged = true;
								appointment.schedule = null;
				appointment.dataRow = null;
			}
		}
		/// <summary>
		/// appointmentsLayoutDirty is set before Invalidate so that the repaint sees it.
		/// </summary>
		internal void InvalidateSchedule()
		{
			schedule.appointmentsLayoutDirty = true;
			schedule.Invalidate();
		}
		public ScheduleAppointment this[int index]
		{
			get
			{
				return (ScheduleAppointment)items[index];
			}
		}
		public ScheduleAppointment this[string key]
		{
			get
			{
				// The key lookup ignores case and returns the first match in items order.
				foreach (ScheduleAppointment scheduleappointment2 in items)
				{
					if (string.Compare(scheduleappointment2.Key, key, true) == 0)
					{
						return scheduleappointment2;
					}
				}
				// A key with no match throws ArgumentOutOfRangeException instead of returning
				// null.
				throw new ArgumentOutOfRangeException("Appointment " + key + " is not in ScheduleAppointmentCollection.");
			}
		}
		int IList.Add(object obj)
		{
			if (!(obj is ScheduleAppointment))
			{
				throw new ArgumentException();
			}
			this.Add((ScheduleAppointment)obj);
			// Add appends to items, so when it accepts the appointment that appointment sits at
			// Count - 1, which is reported as IList.Add requires.
			return this.Count - 1;
		}
	}
}
