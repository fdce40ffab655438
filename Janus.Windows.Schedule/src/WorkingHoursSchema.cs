using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// The working hours of a Schedule or of one of its owners: the weekly hour ranges and the
	/// dated exceptions to them.
	/// </summary>
	public class WorkingHoursSchema : IJanusXmlLayoutsSupport
	{
		private IHourLayoutOwner owner;
		private ScheduleHourRangeCollection workingHoursRange;
		private WorkingHourExceptionCollection exceptions;

		string IJanusXmlLayoutsSupport.Identifier { get { return null; } }

		bool IJanusXmlLayoutsSupport.IsCollection { get { return false; } }

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			// A section missing from the layout restores as empty.
			this.workingHoursRange.Clear();
			PropertyValue value = info["WorkingHoursRange"];
			if (value != null)
				value.DeserializeObject(this.workingHoursRange);
			this.exceptions.Clear();
			value = info["Exceptions"];
			if (value != null)
				value.DeserializeObject(this.exceptions);
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			if (this.workingHoursRange.Count > 0)
				info.AddValue("WorkingHoursRange", this.workingHoursRange);
			if (this.exceptions.Count > 0)
				info.AddValue("Exceptions", this.exceptions);
		}

		/// <summary>The schema keeps the hour ranges it is given (the owner's DayViewHourRanges).</summary>
		internal WorkingHoursSchema(IHourLayoutOwner owner, ScheduleHourRangeCollection workingHoursRange)
		{
			this.owner = owner;
			this.workingHoursRange = workingHoursRange;
			this.exceptions = new WorkingHourExceptionCollection(owner);
		}

		[Description("Represents the collection of ScheduleHourRange objects that give the working hours of each day of the week."),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		Editor(typeof(CollectionEditor), typeof(UITypeEditor))]
		public ScheduleHourRangeCollection WorkingHoursRange
		{
			get { return this.workingHoursRange; }
		}

		[Description("Represents the collection of WorkingHourException objects: dates that follow other working hours."),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		Editor(typeof(CollectionEditor), typeof(UITypeEditor))]
		public WorkingHourExceptionCollection Exceptions
		{
			get { return this.exceptions; }
		}

		internal bool ShouldSerialize()
		{
			return this.workingHoursRange.Count > 0 || this.exceptions.Count > 0;
		}

		internal bool IsModified()
		{
			return this.ShouldSerialize();
		}

		/// <summary>
		/// The hour ranges of the weekdays the date range covers, then the exceptions whose dates
		/// overlap it.
		/// </summary>
		internal ScheduleHourRangeCollection GetHourRanges(DateRange dateRange)
		{
			ScheduleHourRangeCollection result = new ScheduleHourRangeCollection(null);
			for (DateTime day = dateRange.Start.Date; day < dateRange.End; day = day.AddDays(1))
			{
				foreach (ScheduleHourRange range in this.workingHoursRange[day.DayOfWeek])
					if (!result.Contains(range))
						result.Add(range);
			}
			foreach (WorkingHourException exception in this.exceptions)
			{
				if (exception.DateRange.Start < dateRange.End && exception.DateRange.End > dateRange.Start)
					result.Add(exception.HourRange);
			}
			return result;
		}

		/// <summary>An owner's own working hours, where it has any, stand before the Schedule's.</summary>
		internal ScheduleHourRangeCollection GetHourRanges(DateRange dateRange, WorkingHoursSchema ownerSchema)
		{
			if (ownerSchema != null && ownerSchema.ShouldSerialize())
				return ownerSchema.GetHourRanges(dateRange);
			return this.GetHourRanges(dateRange);
		}
	}
}
