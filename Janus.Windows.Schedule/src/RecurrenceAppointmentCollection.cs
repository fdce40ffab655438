/*
 * Holds the recurring master appointments of one schedule. Add accepts only an appointment whose
 * RecurrencePattern is set, so every stored item has a pattern, and the Guid lookup relies on that
 * when it calls GetID on each item without a null check. Remove and Refresh take items out, and
 * the indexer and both Contains overloads give read access.
 */
using Janus.Windows.Common.Layouts;
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using System.Collections;
using System.Windows.Forms;
using System.Drawing.Design;

namespace Janus.Windows.Schedule
{
    public class RecurrenceAppointmentCollection : CollectionBase
    {
        Schedule schedule = null;

        internal RecurrenceAppointmentCollection(Schedule schedule)
        {
            this.schedule = schedule;
        }

        public Schedule Schedule
        {
            get { return schedule; }
        }

        /// <summary>
        /// Removes the appointment when the collection holds it (a removed recurring master);
        /// any other appointment is ignored, as Add ignores it.
        /// </summary>
        internal void Remove(ScheduleAppointment appointment)
        {
            if (this.List.Contains(appointment))
                this.List.Remove(appointment);
        }

        internal void Add(ScheduleAppointment appointment)
        {
            if (appointment.RecurrencePattern != null)
                this.List.Add(appointment);
        }

        internal void Refresh()
        {
            // Walks from the end so that removing the current item never shifts an index still to
            // be visited. Each item is present, so each Remove call succeeds and the collection
            // ends up empty.
            for (int i = List.Count - 1; i >= 0; i--)
            {
                ScheduleAppointment appointment = (ScheduleAppointment)List[i];
                this.Remove(appointment);
            }
        }

        public bool Contains(ScheduleAppointment appointment)
        {
            return List.Contains(appointment);
        }

        internal ScheduleAppointment Contains(Guid appointment)
        {
            // Returns the first appointment whose pattern ID equals the given Guid, or null when
            // none matches.
            foreach (ScheduleAppointment candidate in this)
            {
                if (candidate.RecurrencePattern.GetID().Equals(appointment))
                    return candidate;
            }

            return null;
        }

        public ScheduleAppointment this[int index]
        {
            get
            {
                return (ScheduleAppointment)this.List[index];
            }
        }
    }
}
