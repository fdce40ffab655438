using System;
using System.Collections;

namespace Janus.Windows.TimeLine
{
    /// <summary>
    /// A collection of <see cref="TimeLineItem"/>and <see cref="TimeLineGroupRow"/>.
    /// </summary>   
    public class TimeLineSelectedItemCollection : ICollection
    {
        #region Private Members

        /// <summary>
        /// Holds ITimeLineObject wrappers; each entry has either Item or GroupRow set, and the Add,
        /// Remove and Clear branches depend on that.
        /// </summary>
        private ArrayList selectedItems;

        /// <summary>
        /// Parent TimeLine.
        /// </summary>
        internal TimeLine timeLine;

        #endregion

        #region Constructor

        /// <summary>
        /// returns a TimeLineSelectedItemCollection
        /// </summary>
        internal TimeLineSelectedItemCollection(TimeLine TimeLine)
        {
            this.selectedItems = new ArrayList();
            this.timeLine = TimeLine;
        }
        #endregion

        #region Internal Methods

        /// <summary>
        /// Returns the group row of the first selected entry whose row value is the same reference
        /// as owner, or null if none matches or nothing is selected.
        /// </summary>
        internal TimeLineGroupRow FindGroupRow(object owner)
        {
            foreach (ITimeLineObject item in this.selectedItems)
            {
                // Compares with ==, so this is reference equality on object and an equal boxed
                // value will not match.
                if (item.GroupRow != null && item.GroupRow.Value == owner)
                    return item.GroupRow;
            }
            return null;
        }
        #endregion

        #region Public Methods

        /// <summary>
        /// Represents whether the collection contains the items of type TimeLineItem or TimeLineGroup.
        /// </summary>
        public bool Contains(ITimeLineObject item)
        {
            return this.selectedItems.Contains(item);
        }

        /// <summary>
        /// Represents the method to delete all items from the collection.
        /// </summary>
        public void Clear()
        {
            // Skipping an empty collection avoids a repaint and a focus reset when nothing
            // changes.
            if (this.selectedItems.Count > 0)
            {
                foreach (ITimeLineObject item in this.selectedItems)
                {
                    if (item.Item != null)
                    {
                        // The flag is written directly and no repaint happens here; the single
                        // repaint comes after the list is cleared.
                        item.Item.selected = false;
                    }
                    else
                    {
                        // Entries without an Item are taken to be group rows; an entry with
                        // neither set would throw here.
                        item.GroupRow.SelectedInternal();
                    }
                }
                this.selectedItems.Clear();
                InvalidateTimeLine();
            }
        }

        /// <summary>
        /// Each change to the selection repaints the control and raises its SelectedItemsChanged.
        /// </summary>
        private void InvalidateTimeLine()
        {
            timeLine.Invalidate();
            timeLine.RaiseSelectedItemsChanged();
        }

        /// <summary>
        /// Represents the method to delete an existing item from the collection.
        /// </summary>
        public void Remove(ITimeLineObject item)
        {
            // Removing an entry that is not selected does nothing and causes no repaint.
            if (this.selectedItems.Contains(item))
            {
                if (item.Item != null)
                {
                    item.Item.selected = false;
                }
                else
                {
                    item.GroupRow.SelectedInternal();
                }
                this.selectedItems.Remove(item);
                InvalidateTimeLine();
            }
        }
        #endregion

        #region Public Properties

        /// <summary>
        /// Key indexer for the <see cref="TimeLineItem"/> collection. 
        /// </summary>
        public ITimeLineObject this[int index]
        {
            get
            {
                return (ITimeLineObject)this.selectedItems[index];
            }
        }

        /// <summary>
        /// Key indexer for the <see cref="TimeLineItem"/> collection. 
        /// </summary>
        public ITimeLineObject this[string key]
        {
            get
            {
                // Entries without an Item are selected group rows and are skipped when keys are
                // compared.
                foreach (ITimeLineObject item in this.selectedItems)
                {
                    // Key comparison is ordinal and case-sensitive, unlike the stored filter
                    // collection.
                    if (item.Item != null && item.Item.Key == key)
                    {
                        return item;
                    }
                }
                throw new ArgumentOutOfRangeException("There is no TimeLineItem with key= " + key + " in the collection.");
            }
        }

        /// <summary>
        /// Represents the method to add new items of type TimeLineItem or TimeLineGroup from the collection.
        /// </summary>
        public void Add(ITimeLineObject item)
        {
            // Adding an entry twice is ignored, so each object appears in the list at most once.
            if (!this.selectedItems.Contains(item))
            {
                if (item.Item != null)
                {
                    item.Item.selected = true;
                }
                else
                {
                    item.GroupRow.SelectedInternal();
                }
                this.selectedItems.Add(item);
                InvalidateTimeLine();
            }
        }


        #endregion


        #region ICollection Members

        /// <summary>
        /// Indicates the number of items in the collection. 
        /// </summary>
        public int Count
        {
            get { return this.selectedItems.Count; }
        }

        public object SyncRoot
        {
            get { return this.selectedItems.SyncRoot; }
        }

        public void CopyTo(Array array, int index)
        {
            this.selectedItems.CopyTo(array, index);
        }
        #endregion

        #region IEnumerable Members

        public System.Collections.IEnumerator GetEnumerator()
        {
            return this.selectedItems.GetEnumerator();
        }
        #endregion


        public bool IsReadOnly
        {
            get { return this.selectedItems.IsReadOnly; }
        }

        public bool IsSynchronized
        {
            get { return this.selectedItems.IsSynchronized; }
        }
    }
}
