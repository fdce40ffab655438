/*
 * Works out the occurrences of one recurrence pattern. It computes the last date the pattern can
 * produce, tests single days against the daily, weekly, monthly, nth-weekday-of-month, yearly and
 * nth-weekday-of-year rules, and clones the master appointment for each matching day.
 * GetAppointment is the main entry: it reloads the work week and first day of week from the
 * schedule, widens the range for occurrences that cross midnight, calls the builder for the
 * pattern's type, appends the non-deleted exceptions, and sets the master as parent of every
 * result. FindNext and NextReminder reuse the same day tests and builders.
 */
using System;
using System.Collections;
using System.Windows.Forms;
using System.Drawing.Design;

namespace Janus.Windows.Schedule
{
    /// <summary>
    /// <see cref="RecurrencePattern"/>
    /// </summary>
    internal class RecurrencePatternManager
    {
        /// <summary>
        /// Work days and first day of the week come from the schedule. Without a schedule they are
        /// Monday to Friday and Sunday. GetAppointment reloads them on each call, and
        /// PatternEndDate, GetWeekStart and the daily test read them.
        /// </summary>
        ScheduleDayOfWeek workWeek;
        ScheduleDayOfWeek firstDayOfWeek;
        RecurrencePattern pattern = null;
        internal RecurrencePatternManager(RecurrencePattern pattern)
        {
            if (pattern.Schedule == null)
            {
                workWeek = ScheduleDayOfWeek.Monday | ScheduleDayOfWeek.Tuesday | ScheduleDayOfWeek.Wednesday | ScheduleDayOfWeek.Thursday | ScheduleDayOfWeek.Friday;
                firstDayOfWeek = ScheduleDayOfWeek.Sunday;
            }
            else
            {
                workWeek = pattern.Schedule.WorkWeek;
                firstDayOfWeek = pattern.Schedule.FirstDayOfWeek;
            }

                this.pattern = pattern;
        }

        internal ScheduleAppointment FindConflictingRecurrence(DateTime startDate, DateTime endDate)
        {
            DateTime patternEndDate = PatternEndDate;
            if (startDate > patternEndDate) startDate=patternEndDate;
           
            if (startDate < endDate) return null;
            return null;
        }

        internal DateTime FindNext(DateTime date)
        {
            DateTime patternEndDate = this.PatternEndDate;
            if(date < pattern.PatternStartDate)
                date = pattern.PatternStartDate;
            if (date > pattern.PatternEndDate)
                return pattern.PatternStartDate;  
            
            // This is the number of whole days to the end, truncated. Each loop below runs days +
            // 1 times, so the end day itself is also tested.
            int days = (int)patternEndDate.Subtract(date).TotalDays;
            bool isFound = true;
            int mnDay = -1;

            DateTime tempDate = date;
            switch (pattern.RecurrenceType)
            {
                case RecurrenceType.Daily:
                    for (int i = 0; i <= days; i++)
                    {
                        tempDate = date.AddDays(i);

                        if (this.InDailyRecurrenceRange(tempDate, patternEndDate))
                            return tempDate;
                    }
                    break;

                case RecurrenceType.Weekly:
                    for (int i = 0; i <= days; i++)
                    {
                        tempDate = date.AddDays(i);

                        if (this.InWeeklyRecurrenceRange(tempDate, patternEndDate))
                            return tempDate;
                    }
                    break;

                case RecurrenceType.Monthly:
                    for (int i = 0; i <= days; i++)
                    {
                        tempDate = date.AddDays(i);

                        if (this.InMonthlyRecurrenceRange(tempDate, patternEndDate))
                            return tempDate;
                    }
                    break;

                case RecurrenceType.MontNth:

                    for (int i = 0; i <= days; i++)
                    {
                        tempDate = date.AddDays(i);
                        // isFound starts true and turns true again on the 1st of each month. The
                        // nth-weekday day number mnDay is therefore computed again from the first
                        // scanned day of each month, and is reused for the rest of that month.
                        if (tempDate.Day == 1) isFound = true;
                        if (isFound)
                        {
                            mnDay = Utilities.GetOccurrenceInMonth(tempDate, pattern.DayOfWeek,
                                pattern.OccurrenceInMonth, firstDayOfWeek).Day;
                            isFound = false;
                        }

                        if (this.InMthNthRecurrenceRange(tempDate, patternEndDate, mnDay))
                            return tempDate;
                    }
                    break;
                case RecurrenceType.Yearly:
                    for (int i = 0; i <= days; i++)
                    {
                        tempDate = date.AddDays(i);
                        if (this.InYearlyRecurrenceRange(tempDate, patternEndDate))
                            return tempDate;
                    }
                    break;

                case RecurrenceType.YearNth:
                    for (int i = 0; i <= days; i++)
                    {
                        tempDate = date.AddDays(i);
                        if (tempDate.Day == 1) isFound = true;
                        // Here mnDay is computed only once the scan reaches MonthOfYear. A day
                        // matches when both its day number and its month agree.
                        if (tempDate >= pattern.PatternStartDate)
                            if (tempDate <= patternEndDate)
                            {
                                if (isFound && tempDate.Month == pattern.MonthOfYear)
                                {
                                    mnDay = Utilities.GetOccurrenceInMonth(tempDate, pattern.DayOfWeek,
                                        pattern.OccurrenceInMonth, firstDayOfWeek).Day;
                                    isFound = false;
                                }


                                if (tempDate.Day == mnDay && tempDate.Month == pattern.MonthOfYear)
                                    return tempDate;
                            }
                    }
                    break;
            }

            return pattern.PatternStartDate;
        }
        internal DateTime GetWeekStart(DateTime date)
        {
            // Counts forward to the next date on firstDayOfWeek, a full week ahead when date is
            // already on it, then skips Interval - 1 more weeks. Example: with a Sunday first day,
            // a Wednesday gives dateVal 4 and firstDay 1, so addDays = 7 - 3 = 4 and the result is
            // the next Sunday. With Interval 2, another 7 days are added.
            int dateVal = ((int)date.DayOfWeek) + 1;
            int firstDay = (int)Utilities.ToDayOfWeek(firstDayOfWeek) + 1;
            int addDays = 0;
            if (dateVal > firstDay)
                addDays =7- (dateVal - firstDay);
            else if (dateVal == firstDay)
                addDays = 7;
            else
                addDays = 7- (7 - (firstDay - dateVal));

            date = date.AddDays(addDays);
            if(pattern.Interval>1)
                date = date.AddDays(7 * (pattern.Interval - 1));
            
            
            return date;
        }
        /// <summary>
        /// With no end date the result is DateTime.MaxValue. In OccuranceEnd mode it is the stored
        /// end date plus the end time. In any other mode it is the date of the last counted
        /// occurrence, worked out from Occurrences for the pattern's recurrence type.
        /// </summary>
        internal DateTime PatternEndDate
        {
            get
            {
                if (pattern.RecurrenceEndMode == RecurrenceEndMode.NoEndDate)
                    return DateTime.MaxValue;
                    
                if (pattern.RecurrenceEndMode ==  RecurrenceEndMode.OccuranceEnd)
                {
                    DateTime endD = pattern.PatternEndDate.Add(pattern.EndTime);
                    // Example: a stored end of 10 Mar 00:00 with end time 11:00 gives 10 Mar
                    // 11:00. An end time of 25 hours would cross into 11 Mar, so the bare 10 Mar
                    // is returned instead.
                    if (endD.Date > pattern.PatternEndDate.Date)
                        return pattern.PatternEndDate;
                    else
                        return endD;
                }
                else
                {
                    // Counting starts at the pattern start date plus the start time, and this
                    // first date is occurrence 1.
                    DateTime result = pattern.PatternStartDate.Add(pattern.StartTime);
                    switch (pattern.RecurrenceType)
                    {
                        case RecurrenceType.Daily:
                            if (pattern.DailyRecurrenceMode == DailyRecurrenceMode.EveryDay || pattern.DailyRecurrenceMode == DailyRecurrenceMode.UseInterval)
                            {
                                // The start is occurrence 1, so Occurrences - 1 steps of Interval
                                // days are added. Example: a start of 1 Mar 09:00 with Interval 2
                                // and Occurrences 3 gives 5 Mar 09:00.
                                for (int o = 1; o < pattern.Occurrences; o++)
                                {
                                    result = result.AddDays(pattern.Interval);
                                }
                            }
                            else
                            {
                                // Days are walked from the start, counting work days in WeekDays
                                // mode and non-work days in the other mode, until Occurrences days
                                // have been counted; tDate is the last counted day. Example: a
                                // Friday start, WeekDays mode, a Monday-to-Friday work week and 3
                                // occurrences counts Friday, Monday and Tuesday, and returns the
                                // Tuesday.
                                bool isWorkDays = pattern.DailyRecurrenceMode == DailyRecurrenceMode.WeekDays;
                                int countOccurr = 0;
                                DateTime tDate = result;
                                int c = 0;
                                while (countOccurr < pattern.Occurrences)
                                {
                                    tDate = result.AddDays(c);
                                    c++;
                                    ScheduleDayOfWeek weekDay= (ScheduleDayOfWeek) (Utilities.ToScheduleDayOfWeek(tDate.DayOfWeek));
                                    bool isWorkDay = (workWeek & weekDay)==ScheduleDayOfWeek.None ? false: true;
                                    if (isWorkDays)
                                    {
                                        if (isWorkDay)
                                            countOccurr++;
                                    }
                                    else
                                    {
                                        if (!isWorkDay)
                                            countOccurr++;
                                    }
                                }
                                result = tDate;
                            }
                            return result;
                        case RecurrenceType.MontNth:
                            // When the start month's nth weekday falls on or after the start day,
                            // that month holds occurrence 1, and Occurrences - 1 intervals are
                            // added to its 1st. Otherwise counting begins one interval later.
                            // Example: if the start is the 20th and the nth weekday is the 19th,
                            // then with Interval 1 and Occurrences 2 the month two months on is
                            // used.
                            if (Utilities.GetOccurrenceInMonth(result, pattern.DayOfWeek,
                                pattern.OccurrenceInMonth, firstDayOfWeek).Day >= result.Day)
                            {
                                result = new DateTime(result.Year, result.Month, 1).
                                    AddMonths((pattern.Occurrences - 1) * pattern.Interval);
                            }
                            else
                            {
                                result = new DateTime(result.Year, result.Month, 1).
                                AddMonths(pattern.Occurrences * pattern.Interval);
                            }
                            return Utilities.GetOccurrenceInMonth(result, pattern.DayOfWeek,
                                pattern.OccurrenceInMonth, firstDayOfWeek);

                        case RecurrenceType.Monthly:
                            // A start day past DayOfMonth pushes occurrence 1 to the next
                            // interval. Occurrences - 1 further intervals follow, and the day is
                            // clamped to the month's length. Example: a start of 31 Jan with
                            // DayOfMonth 31, Interval 1 and Occurrences 2 moves to 28 Feb in a
                            // non-leap year, and 28 Feb is returned.
                            if (result.Day > pattern.DayOfMonth)
                                result = result.AddMonths(pattern.Interval);
                            for (int o = 1; o < pattern.Occurrences; o++)
                            {
                                result = result.AddMonths(pattern.Interval);
                            }
                            if(DateTime.DaysInMonth(result.Year, result.Month)<pattern.DayOfMonth)
                                return new DateTime(result.Year, result.Month,
                                    DateTime.DaysInMonth(result.Year, result.Month));
                            else
                                return new DateTime(result.Year, result.Month, pattern.DayOfMonth);
                        case RecurrenceType.YearNth:
                            // As in the MontNth branch above, counting starts one interval later
                            // when that year's occurrence falls before the start.
                            result = new DateTime(result.Year, pattern.MonthOfYear, 1);
                            if (Utilities.GetOccurrenceInMonth(result, pattern.DayOfWeek,
                                pattern.OccurrenceInMonth, firstDayOfWeek) >= pattern.PatternStartDate)
                                result = result.AddYears((pattern.Occurrences - 1) * pattern.Interval);
                            else
                                result = result.AddYears(pattern.Occurrences * pattern.Interval);
                            return Utilities.GetOccurrenceInMonth(result, pattern.DayOfWeek,
                                pattern.OccurrenceInMonth, firstDayOfWeek);
                        case RecurrenceType.Yearly:
                            // A start past MonthOfYear and DayOfMonth within its year pushes
                            // occurrence 1 to the next interval. The final day is clamped, so a
                            // DayOfMonth of 29 in February gives 28 Feb in a non-leap year.
                            if (result.Month > pattern.MonthOfYear ||
                                (result.Month == pattern.MonthOfYear && result.Day > pattern.DayOfMonth))
                                result = result.AddYears(pattern.Interval);
                            for (int o = 1; o < pattern.Occurrences; o++)
                            {
                                result = result.AddYears(pattern.Interval);
                            }
                            if (DateTime.DaysInMonth(result.Year, pattern.MonthOfYear) < pattern.DayOfMonth)
                                return new DateTime(result.Year, pattern.MonthOfYear,
                                    DateTime.DaysInMonth(result.Year, pattern.MonthOfYear));
                            else
                            return new DateTime(result.Year, pattern.MonthOfYear, pattern.DayOfMonth);
                        case RecurrenceType.Weekly:
                            // addVal is how many days after the start remain in the start's own
                            // week. Example: with a Sunday first day (fd 0) and a Wednesday start
                            // (dp 3), addVal = 6 - 3 = 3, checking Wednesday to Saturday. With a
                            // Monday first day (fd 1) and a Sunday start (dp 0), addVal = 0 and
                            // only that Sunday is checked.
                            int countD = 0;
                            int dp = (int)result.DayOfWeek;
                            int fd = (int)Utilities.ToDayOfWeek(firstDayOfWeek);
                            int addVal=6;
                            if (dp < fd)
                                addVal = fd - dp - 1;
                            else if (dp > fd)
                                addVal = 6 - (dp - fd);
                            
                            int val = dp;

                            // Counts matching weekdays in the start's own week. val wraps back
                            // to Sunday after Saturday.
                            for (int i = 0; i <= addVal; i++)
                            {
                                if ((pattern.DayOfWeek & Utilities.ToScheduleDayOfWeek((DayOfWeek)val)) != 0)
                                {
                                    countD++;
                                    if (countD == pattern.Occurrences)
                                        return result.AddDays(i);
                                }
                                val++;
                                if (val > 6) val = 0;
                            }
                            // Later weeks are reached through GetWeekStart, which skips Interval -
                            // 1 weeks each time. Every selected weekday in those weeks counts
                            // until Occurrences is reached.
                            DateTime tempDate = result;
                            while (countD < pattern.Occurrences)
                            {
                                tempDate = GetWeekStart(tempDate);
                                for (int d = 0; d < 7; d++)
                                {
                                    DateTime wDate = tempDate.AddDays(d);
                                    if ((pattern.DayOfWeek & Utilities.ToScheduleDayOfWeek(wDate.DayOfWeek)) != 0)
                                    {
                                        result = wDate;
                                        countD++;
                                        if (countD == pattern.Occurrences)
                                            return result;
                                    }
                                }
                            }
                            return result;
                    }
                }
                // Reached only when RecurrenceType matches none of the count-based cases above.
                return DateTime.MaxValue;
            }
        }
        internal ScheduleAppointment NextReminder()
        {
            // The master appointment's Reminder must be set, because its interval is read here
            // without a null check.
            DateTime currentDate = DateTime.Now.Subtract
                (pattern.MasterAppointment.Reminder.ReminderInterval);
            DateTime startDate = pattern.PatternStartDate;
            // Occurrences before the later of the pattern start and ModifiedDate are left out, and
            // a reminder must fall after that date to be chosen.
            if(pattern.ModifiedDate > startDate)
                startDate = pattern.ModifiedDate;
            // Exceptions are excluded here, and days that carry an exception are still skipped by
            // the builders. Exception appointments are checked in the loop below instead, and only
            // when their own reminder is enabled.
            ScheduleAppointment[] appointments = this.GetAppointment(new DateRange(
                startDate.Date, currentDate.Date.AddDays(1)), false);

            DateTime nextDate = DateTime.MaxValue;
            ScheduleAppointment nextAppointment = null;
            if (appointments != null)
            {
                for (int i = appointments.Length - 1; i >= 0; i-- )
                {
                    ScheduleAppointment appointment = appointments[appointments.Length - 1];
                    DateTime reminderDate = appointment.Reminder.GetReminderDateTime();
                   
                    if (reminderDate < nextDate && reminderDate>startDate)
                    {
                        nextDate = reminderDate;
                        nextAppointment = appointment;
                        break;
                    }
                }
            }

            foreach (RecurrenceException exception in pattern.Exceptions)
            {
                ScheduleAppointment appointment = exception.Appointment;
                if (appointment.Reminder != null && appointment.Reminder.Enabled &&
                    appointment.Reminder.IsReminderEnabled)
                {
                    DateTime reminderDate = appointment.Reminder.GetReminderDateTime();

                    // An exception replaces the candidate only when its reminder time falls
                    // earlier than the one found so far.
                    if (reminderDate < nextDate && reminderDate>startDate)
                    {
                        nextDate = reminderDate;
                        nextAppointment = appointment;
                    }
                }
            }

            return nextAppointment;
        }

        internal ScheduleAppointment[] GetAppointment(DateRange range)
        {
            return GetAppointment(range, true);
        }
        internal ScheduleAppointment[] GetAppointment(DateRange range, bool includeExceptions)
        {
            // Reloaded on every call, because PatternEndDate and the day tests read these fields
            // and the schedule's settings may have changed since construction.
            if (pattern.Schedule == null)
            {
                workWeek = ScheduleDayOfWeek.Monday | ScheduleDayOfWeek.Tuesday | ScheduleDayOfWeek.Wednesday | ScheduleDayOfWeek.Thursday | ScheduleDayOfWeek.Friday;
                firstDayOfWeek = ScheduleDayOfWeek.Sunday;
            }
            else
            {
                workWeek = pattern.Schedule.WorkWeek;
                firstDayOfWeek = pattern.Schedule.FirstDayOfWeek;
            }
            
            DateTime patternRecurrenceEndDate = PatternEndDate;
            RecurrenceExceptionCollection exceptions = null;
            ArrayList appointments = null;
            // Exceptions are chosen by their appointment's own times, so a moved occurrence is
            // returned wherever it now lies, not on its original date.
            if (includeExceptions)
                exceptions = pattern.Exceptions.GetExceptionsInRange(range);




            // When the range lies wholly before the pattern or after its end, only exceptions can
            // be returned, and with none the result is null.
            if (patternRecurrenceEndDate < range.Start ||
                range.End<=pattern.PatternStartDate)
            {
                if(exceptions==null || exceptions.Count<=0)
                    return null;
                else
                    appointments = new ArrayList();
            }
            else
            {
                // When an occurrence starting on the range's first day would end on a later date,
                // the range is widened. The start moves back by the duration, but not before the
                // pattern start, so earlier occurrences running into the range are found. The end
                // moves forward by the duration plus a day, guarded against overflow near
                // DateTime.MaxValue, and is then capped at the pattern's end.
                if (range.Start.Add(pattern.StartTime).Date !=
                    range.Start.Add(pattern.EndTime).Date)
                {
                    range.Start = range.Start.Subtract(pattern.Duration).Date;
                    if (range.Start < pattern.PatternStartDate) range.Start = pattern.PatternStartDate;
                    if (range.End <= DateTime.MaxValue.Subtract(pattern.Duration).AddDays(-1))
                        range.End = range.End.Add(pattern.Duration).Date.AddDays(1);
                    if (range.End > patternRecurrenceEndDate)
                    {
                        range.End = patternRecurrenceEndDate;
                        // After capping, a midnight start gets one more day, so the pattern's last
                        // day is still scanned in full.
                        if (range.Start.TimeOfDay == TimeSpan.Zero)
                            range.End = range.End.AddDays(1);
                    }
                }
                // A partial day is rounded up, and an empty range still gives one day. Example: 1
                // Mar 00:00 to 3 Mar 12:00 is 2.5 days, so 3 days are scanned from 1 Mar. A range
                // from 09:00 to 09:00 on the same day gives 0, which is raised to 1.
                double dbl = range.End.Subtract(range.Start).TotalDays;
                if (dbl > (int)dbl) dbl += 1.0;
                
                int days = (int)dbl;
                if (days == 0 && range.End >= range.Start) days++;
                
                switch (pattern.RecurrenceType)
                {
                    case RecurrenceType.Daily:
                        appointments = DailyAppointment(range.Start.Date, patternRecurrenceEndDate,
                            days, includeExceptions);
                        break;
                    case RecurrenceType.Weekly:
                        appointments = WeeklyAppointment(range.Start.Date, patternRecurrenceEndDate,
                            days, includeExceptions);
                        break;
                    case RecurrenceType.Monthly:
                        appointments = MonthlyAppointment(range.Start.Date,patternRecurrenceEndDate,
                            days, includeExceptions);
                        break;
                    case RecurrenceType.MontNth:
                        appointments = MonthlyNthAppointment(range.Start.Date,
                            patternRecurrenceEndDate, days, includeExceptions);
                        break;
                    case RecurrenceType.Yearly:
                        appointments = YearlyAppointment(range.Start.Date,
                            patternRecurrenceEndDate, days, includeExceptions);
                        break;
                    case RecurrenceType.YearNth:
                        appointments = YearlyNthAppointment(range.Start.Date,
                            patternRecurrenceEndDate, days, includeExceptions);
                        break;
                }
            }
            

            // Non-deleted exceptions are appended after the generated occurrences. A deleted one
            // leaves its day empty, because the builders skip any day that has an exception.
            if(exceptions!=null && exceptions.Count>0)
                foreach (RecurrenceException e in exceptions)
                {
                    if(!e.Deleted)
                    appointments.Add(e.Appointment);
                }
            


            // Every returned appointment, generated clone or exception alike, gets the master as
            // parent. An empty list gives null rather than an empty array.
            if (appointments.Count > 0)
            {
                ScheduleAppointment[] retAppointment = new ScheduleAppointment[appointments.Count];

                for (int i = 0; i < appointments.Count; i++)
                {
                    ScheduleAppointment occurrence = (ScheduleAppointment)appointments[i];
                    occurrence.SetParentAppointment(pattern.MasterAppointment);
                    retAppointment.SetValue(occurrence, i);
                }

                return retAppointment;
            }

            return null;
        }
        internal ArrayList DailyAppointment(DateTime date, DateTime patternEndDate,
            int days , bool includeExceptions)
        {
            DateTime tempDate;
            ArrayList appointments = new ArrayList();

            // Tests days consecutive dates starting at date. Each accepted day that has no
            // exception with that exact OriginalDate gets a clone of the master running from
            // StartTime to EndTime on that day.
            for (int i = 0; i < days; i++)
            {
                tempDate = date.AddDays(i);
                if (InDailyRecurrenceRange(tempDate, patternEndDate))
                {
                    RecurrenceException e = pattern.Exceptions[tempDate];
                    if (e == null)
                    {
                        ScheduleAppointment occurrence = pattern.MasterAppointment.Clone(tempDate.Add(pattern.StartTime), tempDate.Add(pattern.EndTime));
                        appointments.Add(occurrence);
                    }
                }
            }

            return appointments;
        }
        internal ArrayList MonthlyAppointment(DateTime date, DateTime patternEndDate,
            int days, bool includeExceptions)
        {
            DateTime tempDate;
            ArrayList appointments = new ArrayList();
            // Same scan as DailyAppointment, but using the monthly day test, which also takes the
            // last day of months shorter than DayOfMonth.
            for (int i = 0; i < days; i++)
            {
                tempDate = date.AddDays(i);
                if (InMonthlyRecurrenceRange(tempDate, patternEndDate))
                {
                    RecurrenceException e = pattern.Exceptions[tempDate];
                    if (e == null)
                    {
                        ScheduleAppointment occurrence = pattern.MasterAppointment.Clone(tempDate.Add(pattern.StartTime), tempDate.Add(pattern.EndTime));
                        appointments.Add(occurrence);
                    }
                }
            }

            return appointments;
        }
        internal ArrayList MonthlyNthAppointment(DateTime date, DateTime patternEndDate,
            int days, bool includeExceptions)
        {
            DateTime tempDate;
            ArrayList appointments = new ArrayList();
            bool isFound = true;
            int mnDay = -1;
            // The nth weekday day number is refreshed once per month, as in FindNext. Days outside
            // the pattern's dates are skipped before it is computed, so the first in-range day of
            // each month sets it.
            for (int i = 0; i < days; i++)
            {
                tempDate = date.AddDays(i);
                if (tempDate.Day == 1) isFound = true;
                if (tempDate >= pattern.PatternStartDate)
                    if (tempDate <= patternEndDate)
                    {
                        if (isFound)
                        {
                            mnDay = Utilities.GetOccurrenceInMonth(tempDate, pattern.DayOfWeek,
                                pattern.OccurrenceInMonth, firstDayOfWeek).Day;
                            isFound = false;
                        }


                        if (InMthNthRecurrenceRange(tempDate, patternEndDate, mnDay))
                        {
                            RecurrenceException e = pattern.Exceptions[tempDate];
                            if (e == null)
                            {
                                ScheduleAppointment occurrence = pattern.MasterAppointment.Clone(tempDate.Add(pattern.StartTime), tempDate.Add(pattern.EndTime));
                                appointments.Add(occurrence);
                            }
                        }
                    }
            }
            return appointments;
        }
        internal bool InMthNthRecurrenceRange(DateTime tempDate, DateTime patternEndDate, int mnDay)
        {

            // Accepts the day only when it is the month's nth-weekday day and its month lies a
            // whole number of Interval steps from the pattern start. The loop adds c months to the
            // start until it passes the day. Example: a January start with Interval 2 accepts
            // January, March and May, but not February. The start and end limits are applied by
            // the callers.
            if (tempDate.Day == mnDay)
            {
                DateTime firstDate = pattern.PatternStartDate;
                int c = 0;
                do
                {
                    firstDate = pattern.PatternStartDate.AddMonths(c);
                    if (firstDate.Month == tempDate.Month && firstDate.Year == tempDate.Year)
                        return true;
                    c += pattern.Interval;
                } while (firstDate < tempDate);
            }
            return false;
        }
        internal bool InMonthlyRecurrenceRange(DateTime tempDate, DateTime patternEndDate)
        {
            // Also accepts the last day of a month shorter than DayOfMonth, when DayOfMonth is
            // past 28.
            if (tempDate >= pattern.PatternStartDate && tempDate <= patternEndDate)
                if (tempDate.Day == pattern.DayOfMonth ||
                    (pattern.DayOfMonth > 28 &&
                    DateTime.DaysInMonth(tempDate.Year, tempDate.Month) == tempDate.Day
                    && DateTime.DaysInMonth(tempDate.Year,tempDate.Month)<pattern.DayOfMonth)
                    )
                {
                    // Months are stepped from PatternStartDate exactly as in
                    // InMthNthRecurrenceRange. Example: with DayOfMonth 31, a start of 31 Jan and
                    // Interval 1, 30 Apr passes as April's last day, and the start plus 3 months
                    // lands in April.
                    DateTime firstDate = pattern.PatternStartDate;
                    int c = 0;
                    do
                    {
                        firstDate = pattern.PatternStartDate.AddMonths(c);
                        if (firstDate.Month == tempDate.Month && firstDate.Year == tempDate.Year)
                            return true;
                        c += pattern.Interval;
                    } while (firstDate < tempDate);
                }
            return false;
        }
     
        internal ArrayList YearlyAppointment(DateTime date, DateTime patternEndDate,
            int days, bool includeExceptions)
        {
            DateTime tempDate;
            ArrayList appointments = new ArrayList();
            // Same scan as DailyAppointment, using the yearly day test against DayOfMonth and
            // MonthOfYear.
            for (int i = 0; i < days; i++)
            {
                tempDate = date.AddDays(i);
                if (this.InYearlyRecurrenceRange(tempDate, patternEndDate))
                {
                    RecurrenceException e = pattern.Exceptions[tempDate];
                    if (e == null)
                    {
                        ScheduleAppointment occurrence = pattern.MasterAppointment.Clone(tempDate.Add(pattern.StartTime), tempDate.Add(pattern.EndTime));
                        appointments.Add(occurrence);
                    }
                }
            }

            return appointments;
        }
        internal ArrayList YearlyNthAppointment(DateTime date, DateTime patternEndDate,
            int days, bool includeExceptions)
        {
            DateTime tempDate;
            ArrayList appointments = new ArrayList();
            bool isFound = true;
            int mnDay = -1;
            {
                // mnDay is computed only on reaching MonthOfYear, after the 1st of a month has
                // re-armed isFound or on the first in-range day, so only one day per year can
                // match.
                for (int i = 0; i < days; i++)
                {
                    tempDate = date.AddDays(i);
                    if (tempDate.Day == 1) isFound = true;
                    if (tempDate >= pattern.PatternStartDate)
                        if (tempDate <= patternEndDate)
                        {
                            if (isFound && tempDate.Month==pattern.MonthOfYear)
                            {
                                mnDay = Utilities.GetOccurrenceInMonth(tempDate, pattern.DayOfWeek,
                                    pattern.OccurrenceInMonth, firstDayOfWeek).Day;
                                isFound = false;
                            }


                            if (tempDate.Day == mnDay && tempDate.Month == pattern.MonthOfYear)
                            {
                                RecurrenceException e = pattern.Exceptions[tempDate];
                                if (e == null)
                                {
                                    ScheduleAppointment occurrence = pattern.MasterAppointment.Clone(tempDate.Add(pattern.StartTime), tempDate.Add(pattern.EndTime));
                                    appointments.Add(occurrence);
                                }
                            }
                        }
                }
            }

            return appointments;
        }
        internal bool InYearlyRecurrenceRange(DateTime tempDate, DateTime patternEndDate)
        {
            // tempDate is compared with its time included, and the builders and FindNext pass
            // dates at midnight.
            if (tempDate >= pattern.PatternStartDate && tempDate <= patternEndDate)
                if (tempDate.Day == pattern.DayOfMonth && pattern.MonthOfYear == tempDate.Month)
                    return true;
            return false;
        }
        internal bool InDailyRecurrenceRange(DateTime tempDate, DateTime patternEndDate)
        {
            if (tempDate >= pattern.PatternStartDate && tempDate <= patternEndDate)
                if (pattern.DailyRecurrenceMode == DailyRecurrenceMode.EveryDay || pattern.DailyRecurrenceMode == DailyRecurrenceMode.UseInterval)
                {
                    // The distance in whole days from the start must be a multiple of Interval.
                    // Example: with a midnight start on 1 Mar and Interval 3, the 1st, 4th and 7th
                    // are accepted.
                    if ((int)tempDate.Subtract(pattern.PatternStartDate).TotalDays % pattern.Interval == 0)
                        return true;
                }
                else
                {
                    // In the other daily modes, WeekDays accepts days inside workWeek, and the
                    // remaining mode accepts days outside it.
                    ScheduleDayOfWeek tWeekDay = (ScheduleDayOfWeek) (Utilities.ToScheduleDayOfWeek(tempDate.DayOfWeek));
                    bool isWorkDay =  (workWeek & tWeekDay)==ScheduleDayOfWeek.None?false:true;
                    if(pattern.DailyRecurrenceMode==DailyRecurrenceMode.WeekDays)
                        return isWorkDay;
                    else
                        return !isWorkDay;
                }
            return false;
        }
        internal bool InWeeklyRecurrenceRange(DateTime tempDate, DateTime patternEndDate)
        {
            if (tempDate >= pattern.PatternStartDate && tempDate <= patternEndDate
                && (Utilities.ToScheduleDayOfWeek(tempDate.DayOfWeek) & pattern.DayOfWeek) != 0)
            {
                // With Interval 1, any selected weekday inside the pattern's dates is an
                // occurrence.
                if (pattern.Interval == 1) return true;
                int T= 0;
                // The day is accepted only when a whole number of Interval-week steps from
                // NextAllowedDay's result lands on it exactly. Example: if that result is a Monday
                // and Interval is 2, the Monday one week later fails and the Monday two weeks
                // later passes.
                DateTime weekStart = Utilities.NextAllowedDay(pattern.PatternStartDate,pattern.DayOfWeek, tempDate);
                DateTime tempEndDate;
                do
                {
                    tempEndDate = weekStart.AddDays((T * 7));
                    if (tempEndDate == tempDate) return true;
                    T += pattern.Interval;
                } while (tempEndDate < tempDate);
            }
            return false;
        }
        #region WeekAppointment
        /// <summary>
        /// Return the weekly occurrences of the pattern for the given time range.
        /// </summary>
        /// <param name="date">The start date of the range search.</param>
        /// <param name="patternEndDate">The end date of the pattern.</param>
        /// <param name="days">The number of days to search.</param>
        /// <returns>An <see cref="ArrayList"/> of <see cref="ScheduleAppointment"/>.</returns>
        internal ArrayList WeeklyAppointment(DateTime date, DateTime patternEndDate,
            int days, bool includeExceptions)
        {
            DateTime tempDate;
            ArrayList appointments = new ArrayList();
            for (int i = 0; i < days; i++)
            {
                tempDate = date.AddDays(i);
                if (this.InWeeklyRecurrenceRange(tempDate, patternEndDate))
                {
                    RecurrenceException e = pattern.Exceptions[tempDate];
                    if (e == null)
                    {
                        // Unlike the other builders, the clone's end is the start time plus
                        // pattern.Duration, not the day plus EndTime.
                        DateTime stTime = tempDate.Add(pattern.StartTime);
                        ScheduleAppointment occurrence = pattern.MasterAppointment.Clone(
                            stTime, stTime.Add(pattern.Duration));

                        appointments.Add(occurrence);
                    }
                }
            }

                return appointments;
        }
 
        #endregion


    }
}
