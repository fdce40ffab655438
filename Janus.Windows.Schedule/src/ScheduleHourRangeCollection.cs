using System;
using System.Collections;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// Represents a collection of <see cref="ScheduleHourRange"/> objects: the working hours of a
	/// Schedule or of one of its owners.
	/// </summary>
	public class ScheduleHourRangeCollection : CollectionBase, IJanusXmlLayoutsSupport
	{
		private IHourLayoutOwner owner = null;

		string IJanusXmlLayoutsSupport.Identifier { get { return null; } }

		bool IJanusXmlLayoutsSupport.IsCollection { get { return true; } }

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			// All ranges are created first under consecutive keys, then filled; the first missing
			// key ends the list.
			this.InnerList.Clear();
			int i = 0;
			while (info["HourRange" + i] != null)
			{
				ScheduleHourRange hourRange = new ScheduleHourRange();
				this.InnerList.Add(hourRange);
				hourRange.owner = this.owner;
				hourRange.opIndex = i;
				i++;
			}
			for (i = 0; i < this.InnerList.Count; i++)
				info["HourRange" + i].DeserializeObject(this[i]);
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			int i = 0;
			foreach (ScheduleHourRange hourRange in this)
			{
				info.AddValue("HourRange" + i, hourRange);
				i++;
			}
		}

		internal ScheduleHourRangeCollection(IHourLayoutOwner owner)
		{
			this.owner = owner;
		}

		/// <summary>Gets the Schedule that owns the collection.</summary>
		public Schedule Schedule
		{
			get { return this.owner == null ? null : this.owner.Schedule; }
		}

		public void Add(ScheduleHourRange hourRange)
		{
			hourRange.owner = this.owner;
			this.List.Add(hourRange);
		}

		public void AddRange(ScheduleHourRange[] hourRanges)
		{
			foreach (ScheduleHourRange hourRange in hourRanges)
				this.Add(hourRange);
		}

		public void Remove(ScheduleHourRange hourRange)
		{
			this.List.Remove(hourRange);
		}

		public bool Contains(ScheduleHourRange hourRange)
		{
			return this.List.Contains(hourRange);
		}

		public ScheduleHourRange this[int index]
		{
			get { return (ScheduleHourRange)this.List[index]; }
		}

		public ScheduleHourRange this[string key]
		{
			get
			{
				foreach (ScheduleHourRange hourRange in this.List)
					if (hourRange.Key == key)
						return hourRange;
				throw new ArgumentOutOfRangeException("'" + key + "' isn't present in the collection.");
			}
		}

		/// <summary>The enabled ranges that hold the given day of the week.</summary>
		internal ScheduleHourRangeCollection this[DayOfWeek day]
		{
			get
			{
				ScheduleHourRangeCollection result = new ScheduleHourRangeCollection(this.owner);
				ScheduleDayOfWeek flag = (ScheduleDayOfWeek)(1 << (int)day);
				foreach (ScheduleHourRange hourRange in this.List)
					if (hourRange.Enabled && (hourRange.DayOfWeek & flag) != 0)
						result.InnerList.Add(hourRange);
				return result;
			}
		}

		/// <summary>
		/// The style of the range that holds a time of a day (its alternating style on alternate
		/// rows) laid over the given style; null when no enabled range holds it.
		/// </summary>
		internal ScheduleFormatStyle GetStyle(ScheduleDayOfWeek day, TimeSpan time, bool alternate, ScheduleFormatStyle style)
		{
			foreach (ScheduleHourRange hourRange in this.List)
			{
				if (hourRange.Enabled && (hourRange.DayOfWeek & day) != 0 && hourRange.StartTime <= time && time < hourRange.EndTime)
				{
					ScheduleFormatStyle rangeStyle = alternate && hourRange.AlternatingFormatStyle != null ? hourRange.AlternatingFormatStyle : hourRange.FormatStyle;
					return style == null ? rangeStyle : style.Intersect(rangeStyle);
				}
			}
			return null;
		}

		protected override void OnInsertComplete(int index, object value)
		{
			this.Refresh();
		}

		protected override void OnRemoveComplete(int index, object value)
		{
			((ScheduleHourRange)value).owner = null;
			this.Refresh();
		}

		protected override void OnClearComplete()
		{
			this.Refresh();
		}

		internal void Refresh()
		{
			if (this.owner != null)
				this.owner.InvalidateHour();
		}
	}
}
