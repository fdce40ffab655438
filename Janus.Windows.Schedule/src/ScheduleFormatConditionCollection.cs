using System;
using System.Collections;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Schedule
{
    #region ScheduleFormatConditionCollection

	/// <summary>
	/// Represents a collection of ScheduleFormatCondition objects.
	/// </summary>
    public class ScheduleFormatConditionCollection : System.Collections.CollectionBase, IJanusXmlLayoutsSupport
	{
		/// <summary>
		/// Owning control; every change to the collection ends by invalidating it, so this must be
		/// set before any Add, Remove or Clear runs.
		/// </summary>
		internal Schedule schedule = null;

        #region IJanusXmlLayoutsSupport Members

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

            int i = 0;
            // Entries are read as FormatCondition0, FormatCondition1, ... and reading stops at the
            // first missing number, so a gap in the sequence drops every entry after it.
            PropertyValue properyValue = info["FormatCondition" + i.ToString()];
            while (properyValue != null)
            {
                ScheduleFormatCondition formatCondition = new ScheduleFormatCondition();
                // Items go into InnerList directly, so the CollectionBase insert hooks do not fire
                // per item; one repaint is requested after the loop instead.
                base.InnerList.Add(formatCondition);

                formatCondition.m_owner = this;
                // The index is assigned before the properties are read, so it reflects the
                // position in the layout rather than any stored value.
                formatCondition.m_index = i;
                i++;

                properyValue.DeserializeObject(formatCondition);
                properyValue = info["FormatCondition" + i.ToString()];
            }

            // Called once, after all items are loaded, to repaint the control even when nothing
            // was read.
            this.OnInsertComplete(0, 0);
        }

        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            int i = 0;
            foreach (ScheduleFormatCondition scheduleFormatCondition in this)
            {
                // Names are numbered by position in the list, matching the sequence Deserialize
                // expects, so saving and loading keep the order.
                info.AddValue("FormatCondition" + i.ToString(), scheduleFormatCondition);
                i++;
            }

        }

        #endregion

        #region Constructors

        /// <summary>
        /// Gets the Schedule control to which this collection belongs.
        /// </summary>
        public Schedule Schedule
        {
            get { return this.schedule; }
        }

        internal ScheduleFormatConditionCollection(Schedule schedule)
        {
            this.schedule = schedule;
        }
        #endregion

	    #region Methods

        /// <summary>
        /// Adds the specified ScheduleFormatCondition object to the collection.
        /// </summary>
        /// <param name="formatCondition">The ScheduleFormatCondition to add to the collection.</param>

		public void Add(ScheduleFormatCondition formatCondition)
		{
            formatCondition.m_owner = this;
            // The index is taken before the item is added, so it equals the new item's position
            // (the count before adding, for example 3 when three items exist).
            formatCondition.m_index = ((ICollection)List).Count;
            List.Add(formatCondition);
            // The insert hook already fires through List.Add; this extra call requests one more
            // repaint.
            this.OnInsertComplete(0, 0);
        }
 
        /// <summary>
        /// Determines whether the collection contains the specified ScheduleFormatCondition object.
        /// </summary>
        /// <param name="condition">The ScheduleFormatCondition to for which to search.</param>
        /// <returns>true if the specified ScheduleFormatCondition object is found within 
        /// the collection; otherwise, false.</returns>
        public bool Contains(ScheduleFormatCondition condition)
        {
            return (this.List.Contains(condition));
        }

        /// <summary>
        /// Determines whether the collection contains the ScheduleFormatCondition with the specified key.
        /// </summary>
        /// <param name="conditionKey">The key of the ScheduleFormatCondition to for which to search.</param>
        /// <returns>true if a ScheduleFormatCondition object with the specified key is found within 
        /// the collection; otherwise, false.</returns>
        public bool Contains(string conditionKey)
        {
            foreach (ScheduleFormatCondition c in this)
            {
                // Keys are compared ignoring case, so "Late" and "late" count as the same key.
                if (string.Compare(c.Key, conditionKey, true) == 0)
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Retrieves the index of the specified ScheduleFormatCondition object.
        /// </summary>
        /// <param name="condition">The ScheduleFormatCondition for which to search.</param>
        /// <returns>The zero-based index of the ScheduleFormatCondition object, if 
        /// found within the collection; otherwise, -1.</returns>
        public int IndexOf(ScheduleFormatCondition condition)
        {
            return this.List.IndexOf(condition);
        }

        /// <summary>
        /// Removes the specified ScheduleFormatCondition object from the collection.
        /// </summary>
        /// <param name="condition">The ScheduleFormatCondition to remove from the collection.</param>
        public void Remove(ScheduleFormatCondition condition)
        {
            this.List.Remove(condition);
        }

        /// <summary>
        /// Adds elements from the specified array of ScheduleFormatCondition objects to the end of the collection.
        /// </summary>
        /// <param name="conditions">The array of ScheduleFormatCondition objects to add to the collection.</param>
        public void AddRange(ScheduleFormatCondition[] conditions)
        {
            for (int i = 0; i < conditions.Length; i++)
            {
                // Null entries are skipped, so they take no position and later items keep
                // consecutive indexes.
                if (conditions[i] != null)
                {
                    conditions[i].m_index = ((ICollection)List).Count;
                    conditions[i].m_owner = this;
                    List.Add(conditions[i]);
                }
            }
            this.OnInsertComplete(0, 0);
        }

        /// <summary>
        /// Gets the <see cref="ScheduleFormatCondition"/> at the specified index.
        /// </summary>
        public ScheduleFormatCondition this[int index]
        {
            get { return ((ScheduleFormatCondition)(List[index])); }
        }

        /// <summary>
        /// Gets the <see cref="ScheduleFormatCondition"/> with the specified key.
        /// </summary>
        public ScheduleFormatCondition this[string key]
        {
            get
            {
                foreach (ScheduleFormatCondition c in this)
                {
                    if (string.Compare(c.Key, key, true) == 0)
                        return c;
                }
                // A missing key throws instead of returning null.
                throw new ArgumentOutOfRangeException("The gicen time range type " + key + " was not found!");
            }
        }


        protected override void OnClear()
        {
            // Before the list is emptied, each item is detached from this collection and marked
            // with index -1.
            foreach (ScheduleFormatCondition c in List)
            {
                c.m_index = -1;
                c.m_owner = null;
            }
        }

        protected override void OnClearComplete()
        {
            this.Invalidate();

        }
        protected override void OnRemoveComplete(int index, object value)
        {
            // After a removal every later item moves down one place, so all stored indexes are
            // rewritten to match their positions.
            this.UpdateIndexses();
            this.Invalidate();
        }

        internal void Invalidate()
        {
            this.Schedule.Invalidate();
        }

        private void UpdateIndexses()
        {
            for (int i = 0; i < this.Count; i++)
            {
                // Index must stay equal to the item's position in the list.
                this[i].m_index = i;
            }
        }
        protected override void OnInsertComplete(int index, object value)
        {
            this.Invalidate();
        }

        #endregion
    }


    #endregion
}
