/*
 * Describes one changed or deleted occurrence of a recurring appointment, and the ordered list of
 * such changes owned by a pattern. Both types write and read themselves through the Janus layout
 * interfaces. The collection stores each item under a numbered key and, when reading, gives each
 * new item its pattern before the item reads its own Guid, Deleted flag, original date and
 * optional replacement appointment. Removing an item from the collection asks the pattern's
 * schedule to drop that item's appointment.
 */
using System;
using System.Collections.Generic;
using Janus.Windows.Common.Layouts;
using System.Collections;

namespace Janus.Windows.Schedule
{
    public class RecurrenceException : IJanusXmlLayoutsSupport
    {
        string IJanusXmlLayoutsSupport.Identifier
        {
            get { return null; }
        }

        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get { return false; }
        }

        /// <summary>
        /// Absent keys fall back to Guid.Empty, false and DateTime.MinValue, the same values
        /// Serialize leaves out, so a round trip restores the defaults.
        /// </summary>
        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {
            //guid
            guid = (Guid)JanusLayoutReader.GetPropertyValue(info, "Guid", typeof(Guid), Guid.Empty);
            deleted = (bool)JanusLayoutReader.GetPropertyValue(info, "Deleted", typeof(bool), false);
            originalDate = (DateTime)JanusLayoutReader.GetPropertyValue(info, "OriginalDate", typeof(DateTime), DateTime.MinValue);
            // When includeAppointment is false the stored Appointment entry is not read, and the
            // appointment field keeps whatever it already held.
            if (includeAppointment)
            {
                PropertyValue pv = info["Appointment"];

                if (pv != null)
                {
                    // The new appointment is linked to this exception and marked as an exception
                    // before DeserializeObject fills in its stored values.
                    appointment = new ScheduleAppointment();
                    appointment.SetException(this);
                    appointment.recurrenceState = RecurrenceState.Exception;
                    pv.DeserializeObject(appointment);
                }
            }
        }

        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            // Only non-default values are written. The Guid comes from Identifier, so while a
            // pattern is attached the pattern's ID is written instead of the stored guid.
            if (deleted) info.AddValue("Deleted", deleted);
            if (originalDate != DateTime.MinValue) info.AddValue("OriginalDate", originalDate);
            if (!this.Identifier.Equals(Guid.Empty)) info.AddValue("Guid", this.Identifier);
            if (appointment != null)
                info.AddValue("Appointment", appointment);
        }

        /// <summary>
        /// Read only by Deserialize to decide whether the nested appointment is rebuilt; it is true
        /// unless something clears it first.
        /// </summary>
        internal bool includeAppointment = true;

        private Guid guid = Guid.Empty;
        internal RecurrencePattern recurrencePattern = null;

        private ScheduleAppointment appointment = null;
        private DateTime originalDate = DateTime.MinValue;
        internal bool deleted = false;
        // Cleared while the exception's stored values are read from an appointment's recurrence info.
        internal bool refresh = true;
        // The occurrence's reminder was turned off when the exception was made.
        internal bool disableReminder = false;

        /// <summary>The exception written as an XML layout string, as the appointment's RecurrencePatternInfo gives it.</summary>
        internal string ToXmlString()
        {
            PropertyValue value = new PropertyValue("RecurrenceException", this);
            JanusLayoutWriter info = new JanusLayoutWriter(value, true);
            return info.ToString();
        }
        internal RecurrenceException()
        {
        }

        internal RecurrenceException(ScheduleAppointment appointment, RecurrencePattern pattern,
            DateTime originalDate)
        {
            this.originalDate = originalDate;
            this.recurrencePattern = pattern;
            this.appointment = appointment;
        }

        /// <summary>
        /// Prefers the attached pattern's ID. The stored guid, which comes from the setter or from
        /// Deserialize, is used only when no pattern is attached.
        /// </summary>
        internal Guid Identifier
        {
            get
            {
                if (this.RecurrencePattern != null)
                    return this.RecurrencePattern.GetID();
               
                return guid;
            }
            set
            {
                guid = value; 
            }
        }
        public RecurrencePattern RecurrencePattern
        {
            get { return recurrencePattern; }
        }
        
        public ScheduleAppointment Appointment
        {
            get
            {
                return appointment;
            }
            set
            {
                appointment = value;
            }
        }
        public DateTime OriginalDate
        {
            get { return originalDate; }
        }

        public bool Deleted
        {
            get { return deleted; }
            set
            {
                // Only a real change is stored and reported. The report goes through ValuesChanged
                // on the replacement appointment, and is skipped when there is none.
                if (deleted != value)
                {
                    this.deleted = value;
                    if (appointment != null)
                        appointment.ValuesChanged();
                }
            }
        }

        /// <summary>
        /// Produces the same layout string as ToXmlString, with the exception written under the
        /// name RecurrenceException.
        /// </summary>
        internal string GetCustomOverrideValue()
        {
            PropertyValue pv = new PropertyValue("RecurrenceException", this);
            JanusLayoutWriter info = new JanusLayoutWriter(pv,true);
            return info.ToString();
        }
    }



    /// <summary>
    /// Each item gets the collection's pattern while it is read, and removing an item also removes
    /// its appointment from the schedule.
    /// </summary>
    public class RecurrenceExceptionCollection : CollectionBase, IJanusXmlLayoutsSupport
    {
        string IJanusXmlLayoutsSupport.Identifier
        {
            get { return null; }
        }

        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get { return true; }
        }

        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {
            // Keys are read as RecurrenceException0, RecurrenceException1 and so on, stopping at
            // the first missing index, so the numbering must have no gaps; Serialize writes it
            // that way.
            int c = 0;
            PropertyValue rule = info["RecurrenceException" + c];
            while (rule != null)
            {
                // Each item is added to the list and given the collection's pattern before
                // DeserializeObject reads its values.
                RecurrenceException re = new RecurrenceException();
                this.List.Add(re);
                c++;
                re.recurrencePattern = pattern;
                rule.DeserializeObject(re);
                rule = info["RecurrenceException" + c];

            }
        }

        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            // Items are numbered from 0 in list order, the order that Deserialize restores.
            int c = 0;
            foreach (RecurrenceException re in this)
            {
                info.AddValue("RecurrenceException" + c, re);
                c++;
            }
        }


        private RecurrencePattern pattern = null;
        internal RecurrenceExceptionCollection(RecurrencePattern pattern)
        {
            this.pattern = pattern;

        }

        public Schedule Schedule
        {
            get
            {
                return (pattern != null) ? pattern.Schedule : null;
            }
        }

        public RecurrencePattern RecurrencePattern
        {
            get
            {
                return pattern;
            }

        }

        /// <summary>
        /// Marks the exception's appointment as an exception before storing it. Appointment must be
        /// set, because it is used without a null check.
        /// </summary>
        internal void Add(RecurrenceException exception)
        {
            exception.Appointment.recurrenceState = RecurrenceState.Exception;
            this.List.Add(exception);

        }
        /// <summary>
        /// An exception that is not in the list is ignored. A real removal triggers
        /// OnRemoveComplete.
        /// </summary>
        internal void Remove(RecurrenceException exception)
        {
            if (this.List.Contains(exception))
            {
                List.Remove(exception);
            }
        }

        public RecurrenceException this[int index]
        {
            get { return (RecurrenceException)this.List[index]; }
        }

        /// <summary>
        /// Return a RecurrenceException for the specified date.
        /// </summary>
        /// <param name="date">A <see cref="DateTime"/> expression that defines which <see cref="RecurrenceException"/> to return.</param>
        /// <returns>A <see cref="RecurrenceException"/> object if there is an exception at
        /// the time or null if there isn't one.</returns>
        public RecurrenceException this[DateTime date]
        {
            // Compares with exact DateTime equality, time of day included, and returns the first
            // match or null. Example: an exception whose OriginalDate is midnight is not found by
            // the same day at 09:00.
            get
            {
                foreach (RecurrenceException re in List)
                {
                    if (date == re.OriginalDate) 
                        return re;
                }

                return null;
            }
        }

        internal RecurrenceExceptionCollection GetExceptionsInRange(DateRange range)
        {
            // The result has no pattern, so its Schedule is null and removing items from it tells
            // no schedule. Items go straight into List, bypassing Add, so their recurrence state
            // is left untouched.
            RecurrenceExceptionCollection exceptionCollectionList = new RecurrenceExceptionCollection(null);
            foreach (RecurrenceException ex in this.List)
            {
                ScheduleAppointment exceptionAppointment = ex.Appointment;
                // Keeps an exception when its appointment overlaps the range, with both ends
                // inclusive. Example: for a range starting 2 Mar 00:00, an appointment that ends
                // exactly then is kept.
                if (exceptionAppointment.EndTime>=range.Start && exceptionAppointment.StartTime<= range.End)
                    exceptionCollectionList.List.Add(ex);
            }

            return exceptionCollectionList;
        }

        /// <summary>
        /// Remove all RecurrenceException items from the collection.
        /// </summary>
        public new void Clear()
        {
            // Items are removed one at a time through RemoveAt instead of the base Clear, so
            // OnRemoveComplete runs for each one and its appointment leaves the schedule.
            for (int i = 0; i < List.Count; i-- , i++)
            {
                this.RemoveAt(i);
            }
        }

        /// <summary>
        /// Determine whether the collection contains a specified value.
        /// </summary>
        /// <param name="exception">The RecurrenceException to locate.</param>
        /// <returns>true if the specified RecurrenceException is found in
        /// the collection; otherwise false.</returns>
        public bool Contains(RecurrenceException exception)
        {
            return this.List.Contains(exception);
        }

        /// <summary>
        /// Called after an element has been removed from the collection.
        /// </summary>
        /// <param name="index">The index the element was removed from.</param>
        /// <param name="value">The removed RecurrenceException.</param>
        protected override void OnRemoveComplete(int index, object value)
        {
            // Nothing reaches a schedule when the collection has no pattern or the pattern has no
            // schedule, as in a collection built by GetExceptionsInRange.
            RecurrenceException re = (RecurrenceException)value;
            if (Schedule != null)
                Schedule.RemoveRecurrenceAppointment(re.Appointment);
        }


    }

}
