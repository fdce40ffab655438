/*
 * Holds the control's working-hour settings: regular hour ranges and dated exceptions, both bound
 * to one TimeLine and both written through the Janus layout reader and writer. For a given date
 * range, GetCollectionForDateRange builds a new collection of the regular ranges that match it,
 * followed by the exceptions whose dates overlap it and whose hours also match. Inserting or
 * removing an exception sets or clears its back-link to the list and asks the TimeLine to
 * invalidate its items.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;

using Janus.Windows.Common.Layouts;

namespace Janus.Windows.TimeLine
{
	#region WorkingHourExceptionCollection

	/// <summary>
	/// Keeps each exception in at most one list: Add rejects one whose back-link is already set,
	/// and the insert and remove hooks maintain that link.
	/// </summary>
	public class WorkingHourExceptionCollection : CollectionBase, IJanusXmlLayoutsSupport
	{
		#region IJanusXmlLayoutsSupport Members

		string IJanusXmlLayoutsSupport.Identifier { get { return null; } }

		bool IJanusXmlLayoutsSupport.IsCollection { get { return false; } }

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			// Clear goes through Remove, so each old exception loses its back-link and the
			// TimeLine is invalidated once per removal.
			this.Clear();
			int i = 0;
			// Entries are read as WorkingHourException0, WorkingHourException1 and so on, stopping
			// at the first missing number, so a gap drops every later entry.
			PropertyValue value = info["WorkingHourException" + i];
			while (value != null)
			{
				WorkingHourException e = new WorkingHourException();
				// Adding to InnerList skips the insert hooks, so the back-link is set by hand and
				// no invalidation runs while loading.
				this.InnerList.Add(e);
				e.collection = this;
				i++;
				value = info["WorkingHourException" + i];
			}
			// Second pass fills the empty objects in the same key order, so this[i] lines up with
			// the entry just read.
			i = 0;
			value = info["WorkingHourException" + i];
			while (value != null)
			{
				value.DeserializeObject(this[i]);
				i++;
				value = info["WorkingHourException" + i];
			}
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			// Numbering follows list order from 0 with no gaps, matching the names Deserialize
			// looks for.
			int i = 0;
			foreach (WorkingHourException e in this)
			{
				info.AddValue("WorkingHourException" + i, e);
				i++;
			}
		}

		#endregion

		private TimeLine timeLine = null;

		internal WorkingHourExceptionCollection(TimeLine timeLine)
		{
			this.timeLine = timeLine;
		}

		public TimeLine TimeLine
		{
			get { return this.timeLine; }
		}

		public void AddRange(WorkingHourException[] exceptions)
		{
			for (int i = 0; i < exceptions.Length; i++)
			{
				this.Add(exceptions[i]);
			}
		}

		public void Add(WorkingHourException exception)
		{
			if (exception == null)
			{
				throw new ArgumentNullException();
			}
			// A set back-link means the exception already belongs to a list; the message differs
			// when that list's TimeLine is another one, but both cases throw.
			if (exception.collection != null)
			{
				if (exception.TimeLine != this.timeLine)
				{
					throw new InvalidOperationException("The specified excption is associated with another TimeLine.");
				}
				throw new InvalidOperationException("The specified exception is already part of this collection.");
			}
			// Going through List runs OnInsertComplete, which sets the back-link and invalidates.
			this.List.Add(exception);
		}

		public bool Contains(WorkingHourException exception)
		{
			return this.List.Contains(exception);

		}

		public void Remove(WorkingHourException exception)
		{
			this.List.Remove(exception);
		}

		public void Clear()
		{
			// i is decremented and incremented each pass, so it stays 0 and the loop removes the
			// first element until Count reaches 0; an empty list runs no pass.
			for (int i = 0; i < this.List.Count; i--, i++)
			{
				WorkingHourException exception = (WorkingHourException)this[i];
				this.Remove(exception);
			}
		}

		protected override void OnRemoveComplete(int index, object value)
		{
			WorkingHourException exception = (WorkingHourException)value;
			exception.collection = null;
			OnCollectionChanged();
		}

		protected override void OnInsertComplete(int index, object value)
		{
			WorkingHourException exception = (WorkingHourException)value;
			exception.collection = this;
			OnCollectionChanged();
		}

		public WorkingHourException this[int index]
		{
			get
			{
				return (WorkingHourException)this.List[index];
			}
		}

		/// <summary>
		/// Linear search returning the first exception whose Key equals key; no match throws rather
		/// than returning null.
		/// </summary>
		public WorkingHourException this[string key]
		{
			get
			{
				foreach (WorkingHourException e in this.List)
				{
					if (e.Key == key)
					{
						return e;
					}
				}
				throw new ArgumentOutOfRangeException("There is no item in this collection with key " + key + ".");
			}
		}

		internal void OnCollectionChanged()
		{
			// A collection built with a null TimeLine changes without invalidating anything.
			if (this.timeLine != null)
			{
				this.TimeLine.InvalidateItems();
			}
		}
	}
	#endregion

	/// <summary>
	/// Provides support for serialization of working hours.
	/// </summary>
	public class WorkingHoursSchema : IJanusXmlLayoutsSupport
	{
		#region IJanusXmlLayoutsSupport Members

		string IJanusXmlLayoutsSupport.Identifier { get { return null; } }

		bool IJanusXmlLayoutsSupport.IsCollection { get { return false; } }

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			// Both collections are replaced with new ones before reading, so a missing key leaves
			// an empty collection rather than the old contents.
			PropertyValue value = info["WorkingHoursRange"];
			workingHoursRange = new TimeLineHourRangeCollection(timeLine);
			if (value != null)
			{
				value.DeserializeObject(workingHoursRange);
			}
			value = info["Exceptions"];
			exceptions = new WorkingHourExceptionCollection(timeLine);
			if (value != null)
			{
				value.DeserializeObject(exceptions);
			}
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			// Empty collections are not written; Deserialize turns their absence back into empty
			// collections.
			if (this.workingHoursRange.Count > 0)
			{
				info.AddValue("WorkingHoursRange", this.workingHoursRange);
			}
			if (this.exceptions.Count > 0)
			{
				info.AddValue("Exceptions", this.exceptions);
			}
		}

		#endregion IJanusXmlLayoutsSupport Members

		#region Privates

		private TimeLine timeLine = null;
		private TimeLineHourRangeCollection workingHoursRange = null;
		private WorkingHourExceptionCollection exceptions = null;

		#endregion

		#region Constructors

		internal WorkingHoursSchema(TimeLine timeLine)
		{
			this.timeLine = timeLine;
			this.workingHoursRange = new TimeLineHourRangeCollection(timeLine);
			this.exceptions = new WorkingHourExceptionCollection(timeLine);
		}

		#endregion

		#region Public Members

		/// <summary>
		/// Represents the collection of TimeLineHourRange objects used to format the background of the TimeLine control.
		/// </summary>
		[
		Description("Represents the collection of TimeLineHourRange objects used to format the background of the TimeLine control."),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		Editor(typeof(CollectionEditor), typeof(UITypeEditor))
		]
		public TimeLineHourRangeCollection WorkingHoursRange
		{
			get
			{
				return this.workingHoursRange;
			}
		}

		/// <summary>
		/// Represents the collection of TimeLineExceptionDay objects that will follow a different working time.
		/// </summary>
		[
		Description("Represents the collection of TimeLineExceptionDay objects that will follow a different working time."),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		Editor(typeof(CollectionEditor), typeof(UITypeEditor))
		]
		public WorkingHourExceptionCollection Exceptions
		{
			get
			{
				return this.exceptions;
			}
		}

		#endregion

		#region Internal Members

		internal void AddExceptionsToCollection(DateRange dateRange, TimeLineHourRangeCollection loadedCollection)
		{
			foreach (WorkingHourException exceptionDay in this.exceptions)
			{
				// Overlap test on both ends: an exception ending exactly at dateRange.Start, or
				// starting exactly at dateRange.End, is skipped.
				if (exceptionDay.DateRange.Start < dateRange.End)
				{
					if (exceptionDay.DateRange.End > dateRange.Start)
					{ /* The ExceptionDay (dateRange of the exceptionDay) is within or intersect the dateRange given. */
						// Overlapping dates are not enough; the exception's hour range must also
						// pass the same RangeMatches test used for the regular ranges.
						if (Utilities.RangeMatches(dateRange, exceptionDay.HourRange.DayOfWeek, exceptionDay.HourRange.StartTime, exceptionDay.HourRange.EndTime))
						{
							loadedCollection.Add(exceptionDay.HourRange);
						}
					}
				}
			}
		}

		internal TimeLineHourRangeCollection GetCollectionForDateRange(DateRange dateRange)
		{
			// A fresh collection on each call, with regular ranges added first and matching
			// exceptions appended after them.
			TimeLineHourRangeCollection loadedCollection = new TimeLineHourRangeCollection(null);
			Utilities.FromSystemDayOfWeek(dateRange.Start.DayOfWeek);
			foreach (TimeLineHourRange range in this.WorkingHoursRange)
			{
				if (Utilities.RangeMatches(dateRange, range.DayOfWeek, range.StartTime, range.EndTime))
				{
					loadedCollection.Add(range);
				}
			}
			this.AddExceptionsToCollection(dateRange, loadedCollection);
			return loadedCollection;
		}

		internal void Reset()
		{
			this.exceptions.Clear();
			this.workingHoursRange.Clear();
		}

		/// <summary>
		/// True when either collection has at least one entry, the same condition under which
		/// Serialize writes anything.
		/// </summary>
		internal bool ContainsSettings()
		{
			if (this.exceptions.Count > 0)
			{
				return true;
			}
			if (this.workingHoursRange.Count > 0)
			{
				return true;
			}
			return false;
		}

		#endregion
	}
}
