/*
 * Holds the TimeLineStoredFilter entries of one TimeLine and keeps each entry's Owner and index in
 * step with its membership. CollectionBase hooks do the bookkeeping: OnInsert rejects values that
 * are not stored filters or that already have an owner, OnInsertComplete binds the owner and
 * position, and OnClear and OnRemoveComplete detach entries and reset the TimeLine's
 * FilterCondition to null when a removed default filter matches it. Layouts store the entries as
 * TimeLineStoredFilter0, TimeLineStoredFilter1 and so on, and Deserialize reads them back in that
 * order until a number is missing.
 */
using System;
using System.Collections;

using Janus.Windows.Common.Layouts;

namespace Janus.Windows.TimeLine
{
    /// <summary>
    /// Defines a collection of TimeLineStoredFilter objects.
    /// </summary>
    public class TimeLineStoredFilterCollection : CollectionBase, IJanusXmlLayoutsSupport
    {
        private TimeLine owner;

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
            // Entries are read by consecutive number and the first gap stops the loop, so with
            // entries 0, 1 and 3 only two filters are loaded.
            int i = 0;
            PropertyValue o = info["TimeLineStoredFilter" + i];
            while (o != null)
            {
                TimeLineStoredFilter storedFilter = new TimeLineStoredFilter();
                // The filter is added before it is deserialized, so its owner and index are
                // already set while its own data is read.
                List.Add(storedFilter);
                i++;
                o.DeserializeObject(storedFilter);
                o = info["TimeLineStoredFilter" + i];
            }
        }

        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            int i = 0;
            // Numbering follows collection order, which gives the names Deserialize probes for.
            foreach (TimeLineStoredFilter filter in this)
            {
                info.AddValue("TimeLineStoredFilter" + i, filter);
                i++;
            }
        }

        internal TimeLineStoredFilterCollection(TimeLine TimeLine)
        {
            owner = TimeLine;
        }

        internal TimeLine TimeLine
        {
            get { return owner; }
            set { owner = value; }
        }

        /// <summary>
        /// Index of an existing item at the collection.
        /// </summary>
        /// <param name="storedFilter">Reference to the item.</param>
        public int IndexOf(TimeLineStoredFilter storedFilter)
        {
            return List.IndexOf(storedFilter);
        }

        /// <summary>
        /// Adds an instance of TimeLineSotredFilter at the collection
        /// </summary>
        /// <param name="storedFilter">Stored filter to add.</param>
        public void Add(TimeLineStoredFilter storedFilter)
        {
            List.Add(storedFilter);
        }

        /// <summary>
        /// Adds a range of instances of TimeLineSotredFilter at the collection
        /// </summary>
        /// <param name="storedFilters">Stored filters to insert.</param>
        public void AddRange(TimeLineStoredFilter[] storedFilters)
        {
            foreach (TimeLineStoredFilter storedFilter in storedFilters)
            {
                List.Add(storedFilter);
            }
        }

        /// <summary>
        /// Removes a element from the collection.
        /// </summary>
        /// <param name="storedFilter">Stored filter to remove from this collection.</param>
        public void Remove(TimeLineStoredFilter storedFilter)
        {
            List.Remove(storedFilter);
            // Removal shifts later entries down, so every index field is rewritten; removing
            // position 1 of three filters gives the last one index 1.
            UpdateStoredFiltersIndexes();
        }

        private void UpdateStoredFiltersIndexes()
        {
            for (int i = 0; i < Count; i++)
                this[i].index = i;
        }

        /// <summary>
        /// Gets the element specified by the index.
        /// </summary>
        /// <param name="index"> Position in the collection of the searched item.</param>
        /// <returns> Requested element.</returns>
        public TimeLineStoredFilter this[int index]
        {
            get { return (TimeLineStoredFilter)(List[index]); }
        }

        /// <summary>
        /// Returns the TimeLineStoredFilter instance with the key specified.
        /// </summary>
        public TimeLineStoredFilter this[string key]
        {
            get
            {
                foreach (TimeLineStoredFilter filter in this)
                {
                    // Keys are compared case-insensitively and the first match wins; when nothing
                    // matches, ArgumentOutOfRangeException is thrown.
                    if (string.Compare(filter.Key, key, true) == 0)
                        return filter;
                }
                throw new ArgumentOutOfRangeException("There is not a stored filter with the key=" + key + ".");
            }
        }

        protected override void OnInsert(int index, Object value)
        {
            if (!(value is TimeLineStoredFilter))
                throw new ArgumentException();
            // A filter can belong to only one collection at a time; it has to be removed from its
            // current one before it can be added here.
            if (((TimeLineStoredFilter)value).Owner != null)
                throw new InvalidOperationException("Cannot insert a TimeLineStoredFilter instance in the TimeLineSotredFilters collection because it belongs already to other TimeLineSotredFilter collection");
        }

        /// <summary>
        /// The new entry's index is taken as the last position, which is where Add, AddRange and
        /// Deserialize put it.
        /// </summary>
        protected override void OnInsertComplete(int index, Object value)
        {
            ((TimeLineStoredFilter)value).Owner = this;
            ((TimeLineStoredFilter)value).index = List.Count - 1; ;
        }

        /// <summary>
        /// Runs before the list is emptied, so every entry can still be visited and detached.
        /// </summary>
        protected override void OnClear()
        {
            // The match is only recorded inside the loop, and the TimeLine is reset once, after
            // all entries are detached.
            bool unbindCurrentStoredFilter = false;

            TimeLineStoredFilter filter;
            foreach (TimeLineStoredFilter item in this)
            {
                filter = item;
                if (filter.IsDefault && TimeLine.FilterCondition == filter)
                {
                    unbindCurrentStoredFilter = true;
                }
                filter.Owner = null;
                filter.index = -1;
            }
            if (unbindCurrentStoredFilter)
            {
                TimeLine.FilterCondition = null;
            }
        }

        protected override void OnRemoveComplete(Int32 index, Object value)
        {
            TimeLineStoredFilter removing = (TimeLineStoredFilter)value;
            // Applies the same unbinding rule as OnClear to the single removed filter; Remove then
            // renumbers the entries that remain.
            if (removing.IsDefault && TimeLine.FilterCondition == removing)
            {
                TimeLine.FilterCondition = null;
            }
            // Clearing Owner lets the filter be inserted into a collection again, since OnInsert
            // rejects any filter whose Owner is set.
            removing.Owner = null;
            removing.index = -1;
        }

    }
}
