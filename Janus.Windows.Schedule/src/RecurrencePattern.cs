using System;
using Janus.Windows.Common.Layouts;
using System.ComponentModel;
namespace Janus.Windows.Schedule
{
	/// <summary>
	/// The pattern of a <see cref="ScheduleAppointment"/> recurring object.
	/// </summary>
	public partial class RecurrencePattern : IJanusXmlLayoutsSupport
	{		
		#region instance fields
		// IJanusXmlLayoutsSupport interface
		string IJanusXmlLayoutsSupport.Identifier
		{
			get{ return null;}
		}
		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get{ return false;}
		}
		
		/// <summary>
		/// Every field falls back to the same default its declaration and Serialize use, so a value
		/// left out when saving comes back unchanged on load.
		/// </summary>
		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			instanceId = (Guid)JanusLayoutReader.GetPropertyValue(info, LayoutKeys.instanceId, typeof(Guid), Guid.Empty);
			dailyRecurrenceMode = (DailyRecurrenceMode)JanusLayoutReader.GetPropertyValue(info, LayoutKeys.dailyRecurrenceMode, typeof(DailyRecurrenceMode), DailyRecurrenceMode.UseInterval);
			dayOfMonth = (int)JanusLayoutReader.GetPropertyValue(info, LayoutKeys.dayOfMonth, typeof(int), 1);
			dayOfWeek = (ScheduleDayOfWeek)JanusLayoutReader.GetPropertyValue(info, LayoutKeys.dayOfWeek, typeof(ScheduleDayOfWeek), ScheduleDayOfWeek.Monday);
			modifiedDate = (System.DateTime)JanusLayoutReader.GetPropertyValue(info, LayoutKeys.modifiedDate, typeof(System.DateTime), System.DateTime.MinValue);
			duration = (TimeSpan)JanusLayoutReader.GetPropertyValue(info, LayoutKeys.duration, typeof(TimeSpan), TimeSpan.Zero);
			recurrenceEndMode = (RecurrenceEndMode)JanusLayoutReader.GetPropertyValue(info, LayoutKeys.recurrenceEndMode, typeof(RecurrenceEndMode), RecurrenceEndMode.Occurrences);
			endTime = (TimeSpan)JanusLayoutReader.GetPropertyValue(info, LayoutKeys.endTime, typeof(TimeSpan), TimeSpan.Zero);
			// The collection is rebuilt before reading, so a layout with no exceptions entry still
			// leaves an empty, non-null collection owned by this pattern.
			PropertyValue pv = info[LayoutKeys.exceptions];
			exceptions = new RecurrenceExceptionCollection(this);
			if(pv != null)
				pv.DeserializeObject(exceptions);
			interval = (int)JanusLayoutReader.GetPropertyValue(info, LayoutKeys.interval, typeof(int), 1);
			monthOfYear = (int)JanusLayoutReader.GetPropertyValue(info, LayoutKeys.monthOfYear, typeof(int), 1);
			occurrenceInMonth = (OccurrenceInMonth)JanusLayoutReader.GetPropertyValue(info, LayoutKeys.occurrenceInMonth, typeof(OccurrenceInMonth), OccurrenceInMonth.First);
			occurrences = (int)JanusLayoutReader.GetPropertyValue(info, LayoutKeys.occurrences, typeof(int), 10);
			patternEndDate = (System.DateTime)JanusLayoutReader.GetPropertyValue(info, LayoutKeys.patternEndDate, typeof(System.DateTime), System.DateTime.MaxValue);
			patternStartDate = (System.DateTime)JanusLayoutReader.GetPropertyValue(info, LayoutKeys.patternStartDate, typeof(System.DateTime), System.DateTime.MinValue);
			recurrenceType = (RecurrenceType)JanusLayoutReader.GetPropertyValue(info, LayoutKeys.recurrenceType, typeof(RecurrenceType), RecurrenceType.Daily);
			startTime = (TimeSpan)JanusLayoutReader.GetPropertyValue(info, LayoutKeys.startTime, typeof(TimeSpan), TimeSpan.Zero);
		}
		/// <summary>
		/// Each value is written only when it differs from its field default; changing a default
		/// here without changing Deserialize and the field initializer would alter loaded patterns.
		/// </summary>
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			if(dailyRecurrenceMode != DailyRecurrenceMode.UseInterval)
				info.AddValue(LayoutKeys.dailyRecurrenceMode, dailyRecurrenceMode);
			if(dayOfMonth != 1)
				info.AddValue(LayoutKeys.dayOfMonth, dayOfMonth);
			if(dayOfWeek != ScheduleDayOfWeek.Monday)
				info.AddValue(LayoutKeys.dayOfWeek, dayOfWeek);
			if(modifiedDate != System.DateTime.MinValue)
				info.AddValue(LayoutKeys.modifiedDate, modifiedDate);
			if(duration != TimeSpan.Zero)
				info.AddValue(LayoutKeys.duration, duration);
			if(endTime != TimeSpan.Zero)
				info.AddValue(LayoutKeys.endTime, endTime);
			if(!instanceId.Equals(Guid.Empty))
				info.AddValue(LayoutKeys.instanceId, instanceId);
			// Exceptions are written only while ExceptionsEnabled is set, so with it cleared a
			// save and reload drops them.
			if(ExceptionsEnabled && exceptions.Count > 0)
				info.AddValue(LayoutKeys.exceptions, exceptions);
			if(interval != 1)
				info.AddValue(LayoutKeys.interval, interval);
			if(monthOfYear != 1)
				info.AddValue(LayoutKeys.monthOfYear, monthOfYear);
			if(occurrenceInMonth != OccurrenceInMonth.First)
				info.AddValue(LayoutKeys.occurrenceInMonth, occurrenceInMonth);
			if(occurrences != 10)
				info.AddValue(LayoutKeys.occurrences, occurrences);
			if(patternEndDate != System.DateTime.MaxValue)
				info.AddValue(LayoutKeys.patternEndDate, patternEndDate);
			if(patternStartDate != System.DateTime.MinValue)
				info.AddValue(LayoutKeys.patternStartDate, patternStartDate);
			if(recurrenceEndMode != RecurrenceEndMode.Occurrences)
				info.AddValue(LayoutKeys.recurrenceEndMode, recurrenceEndMode);
			if(recurrenceType != RecurrenceType.Daily)
				info.AddValue(LayoutKeys.recurrenceType, recurrenceType);
			if(startTime != TimeSpan.Zero)
				info.AddValue(LayoutKeys.startTime, startTime);
		}

		bool isBeginEdit = false;
		internal bool ExceptionsEnabled = true;
		Guid instanceId = Guid.Empty;
		RecurrenceExceptionCollection exceptions = null;
		/// <summary>
		/// Represents the recurrence type.
		/// </summary>
		RecurrenceType recurrenceType = RecurrenceType.Daily;		
		internal ScheduleAppointment masterAppointment = null;
		OccurrenceInMonth occurrenceInMonth = OccurrenceInMonth.First;
		/// <summary>
		/// Represents the daily recurrence mode.
		/// </summary>
		DailyRecurrenceMode dailyRecurrenceMode = DailyRecurrenceMode.UseInterval;
		int dayOfMonth = 1;
		TimeSpan duration = TimeSpan.Zero;
		TimeSpan startTime = TimeSpan.Zero;
		TimeSpan endTime = TimeSpan.Zero;
		int monthOfYear = 1;
		int occurrences = 10;
		int interval = 1;
		RecurrenceEndMode recurrenceEndMode = RecurrenceEndMode.Occurrences;
		System.DateTime patternStartDate = System.DateTime.MinValue;
		System.DateTime patternEndDate = System.DateTime.MaxValue;
		System.DateTime modifiedDate = System.DateTime.MinValue;
		
		ScheduleDayOfWeek dayOfWeek = ScheduleDayOfWeek.Monday;
		#endregion

		#region constructors
		/// <summary>
		/// Creates a new recurrence pattern.
		/// </summary>
		public RecurrencePattern()
		{
			exceptions = new RecurrenceExceptionCollection(this);
			instanceId = Guid.NewGuid();
		}

		/// <summary>
		/// Creates a new recurrence pattern with the specified identifier.
		/// </summary>
		internal RecurrencePattern(Guid id)
		{
			instanceId = id;
		}
		#endregion

		/// <summary>
		/// The copy gets a new instance id from the parameterless constructor, and each exception
		/// is rebuilt against the new master and pattern, keeping only its original date and
		/// deleted flag.
		/// </summary>
		internal RecurrencePattern Clone(ScheduleAppointment newMasterAppointment)
		{
			RecurrencePattern rp = new RecurrencePattern();
			rp.masterAppointment = newMasterAppointment;

			rp.dailyRecurrenceMode = dailyRecurrenceMode;
			rp.dayOfMonth = dayOfMonth;
			rp.dayOfWeek = dayOfWeek;
			rp.duration = duration;
			rp.endTime = endTime;
			rp.interval = interval;
			rp.monthOfYear = monthOfYear;
			rp.occurrenceInMonth = occurrenceInMonth;
			rp.occurrences = occurrences;
			rp.patternEndDate = patternEndDate;
			rp.patternStartDate = patternStartDate;
			rp.recurrenceEndMode = recurrenceEndMode;
			rp.recurrenceType = recurrenceType;
			// modifiedDate goes straight to the field, so the copy skips the schedule notification
			// the ModifiedDate setter makes.
			rp.modifiedDate = modifiedDate;
			rp.startTime = startTime;

			// the exceptions
			if(exceptions.Count > 0)
			{
				foreach(RecurrenceException re in exceptions)
				{
					RecurrenceException r = new RecurrenceException(newMasterAppointment, rp, re.OriginalDate);
					r.Deleted = re.Deleted;
					rp.exceptions.Add(r);
				}
			}

			return rp;
		}

		internal Guid GetID()
		{
			return instanceId;
		}

		/// <summary>
		/// Gets the schedule that raises the <see cref="Appointment"/> events.
		/// </summary>
		public Schedule Schedule
		{
			get
			{
				if(masterAppointment != null)
					return masterAppointment.Schedule;
				else
					return null;
			}
		}
		
		/// <summary>
		/// Gets the collection of exceptions of this pattern.
		/// </summary>
		public RecurrenceExceptionCollection Exceptions
		{
			get	{	return exceptions;	}
		}
		
		/// <summary>
		/// Gets or sets a member of the <see cref="RecurrenceType" />
		///  enumeration that specifies how often an appointment occurs.
		/// </summary>
		public RecurrenceType RecurrenceType
		{
			get
			{
				return recurrenceType;
			}
			set
			{
				if(!Enum.IsDefined(typeof(RecurrenceType), value))
				{
					throw new System.ComponentModel.InvalidEnumArgumentException();
				}
				if(recurrenceType != value)
				{
					recurrenceType = value;
					RefreshPattern();
				}
			}
		}
		
		/// <summary>
		/// Gets the appointment master for this pattern.
		/// </summary>
		public ScheduleAppointment MasterAppointment
		{
			get
			{
				return masterAppointment;
			}
		}
		
		/// <summary>
		/// Gets or sets a member of the <see cref="Janus.Windows.Schedule.OccurrenceInMonth" />
		///  enumeration, which specifies when each occurrence occurs in each month.		
		/// </summary>
		public OccurrenceInMonth OccurrenceInMonth
		{
			get	
			{
				return occurrenceInMonth;		
			}
			set
			{
				if(occurrenceInMonth != value)
				{
					if(!Enum.IsDefined(typeof(OccurrenceInMonth), value))
					{
						throw new System.ComponentModel.InvalidEnumArgumentException();
					}
					occurrenceInMonth = value;
					RefreshPattern();
				}
			}
		}

		/// <summary>
		/// Gets a collection of <see cref="ScheduleAppointment"/> objects 
		/// that represents the scheduled instances of the pattern. The appointments 
		/// are generated on the day of the specified <see cref="DateTime"/>.
		/// </summary>
		/// <param name="date">A <see cref="DateTime"/> that represents the day used to generate the occurrence collection.</param>
		/// <returns>A collection of <see cref="ScheduleAppointment"/> objects 
		/// that represents the scheduled instances of the pattern.</returns>
		public ScheduleAppointment[] GetOccurrence(System.DateTime date)
		{	
			DateRange range = new DateRange(date.Date, date.Date.AddDays(1));
			return GetOccurrences(range);
		}
		/// <summary>
		/// Gets a collection of <see cref="ScheduleAppointment"/> objects 
		/// that represents the scheduled instances of the pattern. The appointments 
		/// are generated in the specified <see cref="DateRange"/>.
		/// </summary>
		/// <param name="range">A <see cref="DateRange"/> that represents the period used to generate the occurrence collection.</param>
		/// <returns>A collection of <see cref="ScheduleAppointment"/> objects 
		/// that represents the scheduled instances of the pattern.</returns>
		public ScheduleAppointment[] GetOccurrences(DateRange range)
		{
			RecurrencePatternManager appointmentOccurrenceprovider = new RecurrencePatternManager(this);
			return appointmentOccurrenceprovider.GetAppointment(range);
		}
		
		/// <summary>
		/// The day of the week when the recurrence pattern should occur.
		/// </summary>
		public ScheduleDayOfWeek DayOfWeek
		{
			get	{ return dayOfWeek; }
			set
			{
				// Only values below Sunday are rejected; any larger value passes, including
				// combined flags.
				if(value < ScheduleDayOfWeek.Sunday )
					throw new InvalidEnumArgumentException();
				if(dayOfWeek != value)
				{
					dayOfWeek = value;
					RefreshPattern();
				}
			}
		}

		/// <summary>
		/// Gets or sets how each daily occurrence interval repeats.
		/// </summary>
		public DailyRecurrenceMode DailyRecurrenceMode
		{
			get
			{
				return dailyRecurrenceMode;
			}
			set
			{
				if(dailyRecurrenceMode != value)
				{
					dailyRecurrenceMode = value;
					if(RecurrenceType == RecurrenceType.Daily)
					{
						RefreshPattern();
					}
				}
			}
		}
		
		/// <summary>
		/// Gets or sets the day of the month repeat this calendar appointment recursion
		/// </summary>
		public int DayOfMonth
		{
			get
			{
				return dayOfMonth;
			}
			set
			{
				if(dayOfMonth != value)
				{
					// The range 1 to 31 is checked only when the value changes, so the current
					// value is never rechecked.
					if(value < 1 || value > 31)
					{
						throw new System.InvalidOperationException(DayOfMonthException);
					}
					dayOfMonth = value;
					RefreshPattern();
				}
			}
		}
		
		/// <summary>
		/// Gets or sets the amount of time each occurrence takes.
		/// </summary>
		public TimeSpan Duration
		{
			get
			{
				// A zero stored duration falls back to EndTime minus StartTime, e.g. 09:00 to
				// 10:30 gives 1:30.
				if(duration == TimeSpan.Zero)
					return EndTime.Subtract(StartTime);
				else			
					return duration;
			}
			set
			{
				if(duration != value)
				{
					duration = value;
					// The end time follows start plus the new duration, e.g. start 09:00 with 2:00
					// gives 11:00.
					endTime = startTime.Add(duration);
					RefreshPattern();
				}
			}
		}
		
		/// <summary>
		/// Gets or sets the time when recurring occurrences begin.
		/// </summary>
		public TimeSpan StartTime
		{
			get
			{
				return startTime;
			}
			set
			{
				if(startTime != value)
				{
					// With a duration already set (TalneVio sets Duration, then StartTime) the end
					// follows the start. Otherwise, outside BeginEdit the start may not pass the
					// end; inside it the check is skipped and EndEdit settles the times.
					if(!isBeginEdit && duration > TimeSpan.Zero)
						endTime = value.Add(duration);
					else if(!isBeginEdit && endTime < value)
					{
						// An end never set (zero) moves with the start.
						if(endTime != TimeSpan.Zero)
							throw new System.ArgumentException(TimeException);
						endTime = value;
					}
					startTime = value;
					// With an end at or before the start the stored duration keeps its old value,
					// which EndEdit uses to rebuild the end.
					if(endTime > startTime)
						duration = endTime.Subtract(startTime);
					RefreshPattern();
				}
			}
		}
		
		/// <summary>
		/// Gets or sets the time when recurring occurrences end.
		/// </summary>
		public TimeSpan EndTime
		{
			get
			{
				return endTime;
			}
			set
			{
				if(endTime != value)
				{
					if(!isBeginEdit && value < startTime)
						throw new System.ArgumentException(TimeException);
					endTime = value;
					if(endTime > startTime)
						duration = endTime.Subtract(startTime);
					RefreshPattern();
				}
			}
		}

		/// <summary>
		/// Gets or sets the month of the recurring appointments.
		/// </summary>
		public int MonthOfYear
		{
			get
			{
				return monthOfYear;
			}
			set
			{
				if(monthOfYear != value)
				{
					if(value <= 0 || value > 12)
						throw new System.InvalidOperationException(MonthException);
					monthOfYear = value;
					RefreshPattern();
				}
			}
		}
		
		/// <summary>
		/// Gets or sets a value that represents how many times the recurring appointment occur.
		/// </summary>
		public int Occurrences
		{
			get	{	return occurrences; }
			set
			{
				if(occurrences != value)
				{
					if(value <= 0)
						throw new System.InvalidOperationException();
					occurrences = value;
					RefreshPattern();
				}
			}
		}

		/// <summary>
		/// Gets or sets the spacing between occurrences.
		/// </summary>
		public int Interval
		{
			get
			{
				return interval;
			}
			set
			{
				// No range check is made here, so zero or negative intervals reach the occurrence
				// provider unchanged.
				if(interval != value)
				{
					interval = value;
					RefreshPattern();
				}
			}
		}
		
		/// <summary>
		/// Gets or sets a member of the <see cref="RecurrenceEndMode" /> enumeration that specifies how the repetition end is designated.
		/// </summary>
		public RecurrenceEndMode RecurrenceEndMode
		{
			get
			{
				return recurrenceEndMode;
			}
			set
			{
				if(recurrenceEndMode != value)
				{
					recurrenceEndMode = value;
					RefreshPattern();
				}
			}
		}
		
		/// <summary>
		/// Gets or sets the start date of the recurring pattern.
		/// </summary>
		public System.DateTime PatternStartDate
		{
			get	{	return patternStartDate;	}
			set
			{
				// Only the date part is kept, so times of day never change the pattern bounds or
				// trigger a refresh.
				value = value.Date;
				if(patternStartDate != value)
				{
					// The start may equal the end date but never follow it; the default end of
					// MaxValue lets any start through.
					if(patternEndDate < value)
						throw new ArgumentException(ArgumentTimeException);
					patternStartDate = value;
					RefreshPattern();
				}
			}
		}

		/// <summary>
		/// Gets or sets the end date of the recurring pattern.
		/// </summary>
		public System.DateTime PatternEndDate
		{
			get	{	return patternEndDate;}
			set
			{
				value = value.Date;
				if(patternEndDate != value)
				{
					if(value < patternStartDate)
						throw new ArgumentException(ArgumentTimeException);
					patternEndDate = value;
					RefreshPattern();
				}
			}
		}

		internal System.DateTime ModifiedDate
		{
			get
			{
				return modifiedDate;
			}
			set
			{
				if(modifiedDate	!= value)
				{
					modifiedDate = value;
					// The schedule is told to recompute the master appointment's next occurrence
					// whenever the date changes.
					if(Schedule != null)
						Schedule.TriggerReminder(MasterAppointment );
				}
			}
		}
		
		/// <summary>
		/// Begins updates to the <see cref="RecurrencePattern"/>.
		/// </summary>
		public void BeginEdit()
		{
			// While editing, time checks and RefreshPattern are suspended, so several linked
			// values can be set in any order.
			isBeginEdit = true;
		}
		
		
		/// <summary>
		/// Ends updates to the <see cref="RecurrencePattern"/> and re-creates all the 
		/// recurring appointments that are generated by this <see cref="RecurrencePattern"/>.
		/// </summary>
		public void EndEdit()
		{
			isBeginEdit = false;
			// An end before the start is replaced by start plus the old duration, e.g. start
			// 14:00, end 13:00, duration 1:00 gives 15:00; the duration is then recomputed from
			// the final times.
			if(endTime < startTime)
				endTime = startTime.Add(duration);
			duration = endTime.Subtract(startTime);

			RefreshPattern();
		}
		
		/// <summary>
		/// Any change clears all exceptions first, because they refer to occurrence dates the old
		/// pattern produced.
		/// </summary>
		internal void RefreshPattern()
		{
			if(!isBeginEdit)
			{
				Exceptions.Clear();
				if(Schedule != null)
				{
					if(MasterAppointment != null)
					{
						// update the start date and end date according to the current occurrence day
						RecurrencePatternManager appointmentOccurrenceprovider = new RecurrencePatternManager(this);
						// The master's start date may not be a valid occurrence day for the new
						// pattern, so it is moved to the day the provider returns, keeping the
						// pattern's start and end times.
						System.DateTime occurrenceStartDate = appointmentOccurrenceprovider.FindNext(MasterAppointment.StartTime.Date);
						if(MasterAppointment.StartTime.Date != occurrenceStartDate)
						{
							MasterAppointment.Move(occurrenceStartDate.Add(StartTime), occurrenceStartDate.Add(EndTime));
						}						
						MasterAppointment.NotifyAppointmentChanges(AppointmentChange.RecurrencePattern);
					}					
					// Appointments are refreshed even with no master, as long as a schedule is
					// reachable.
					Schedule.RefreshAppointments(MasterAppointment, true);
				}
			}
		}

		/// <summary>
		/// Sets the default values of recurrence pattern if not set from the specified date.
		/// </summary>
		/// <param name="date">A DateTime that represents the day to be used to set the date</param>
		public void SetDefaultValuesForDate(System.DateTime date)
		{
			// Calc default values for monthly patterns
			dayOfMonth = date.Day;
			dayOfWeek = Utilities.ToScheduleDayOfWeek(date.DayOfWeek);
			monthOfYear = date.Month;
			occurrenceInMonth = Utilities.CountOccurrenceInMonth(date, dayOfWeek);
		}
		
		internal string RecurrencePatternSerialized()
		{
			// Begin Serialization
			// Create a PropertyValue to serialize value as a xml string.
			PropertyValue pp = new PropertyValue(LayoutKeys.recurrencePattern, this);

            JanusLayoutWriter info = new JanusLayoutWriter(pp, true);

            // The pattern is written as an XML layout string through
            // IJanusXmlLayoutsSupport.Serialize, so only non-default values appear.
            return info.ToString();
		}

	}
}
