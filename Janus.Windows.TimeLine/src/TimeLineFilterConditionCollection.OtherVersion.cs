using System;
using System.Collections;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.TimeLine
{

    /// <summary>
    /// Represents a collection of <see cref="TimeLineFilterCondition"/> objects.
    /// </summary>
    public class TimeLineFilterConditionCollection : ICollection, ICloneable, IJanusXmlLayoutsSupport
    {
        string IJanusXmlLayoutsSupport.Identifier { get { return null; } }

        bool IJanusXmlLayoutsSupport.IsCollection { get { return true; } }

        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {
            // Conditions are read as "Condition0", "Condition1" and so on until the first missing
            // index, so a gap in the numbering silently drops every later entry.
            int i = 0;
            PropertyValue pValue = info["Condition" + i];
            while (pValue != null)
            {
                TimeLineFilterCondition tc = new TimeLineFilterCondition();
                // The condition is added before its properties are read so that it is already
                // attached to this collection while it deserializes; Add also turns a Not operator
                // into And, and the operator read afterwards can still overwrite that.
                this.Add(tc);
                pValue.DeserializeObject(tc);
                i++;
                pValue = info["Condition" + i];
            }
        }

        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            // Keys are numbered from zero in enumeration order, matching the sequence Deserialize
            // expects, so the order of the list is kept on a round trip.
            int i = 0;
            foreach (TimeLineFilterCondition c in this)
            {
                info.AddValue("Condition" + i, c);
                i++;
            }
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="TimeLineFilterConditionCollection"/> class.
        /// </summary>
        /// <param name="owner">The owner <see cref="TimeLineFilterCondition"/> that represents the owner of this collection  or <b>null</b> if no owner exists.</param>
        internal TimeLineFilterConditionCollection(TimeLineFilterCondition owner)
        {
            // The owner may be null, as for a clone; the ownership checks in OnValidate, OnRemove
            // and ValidateBeforeClear are then skipped.
            this.innerOwner = owner;
            this.innerList = new ArrayList();
        }

        private ArrayList innerList;

        /// <summary>
        /// Represents the owner <see cref="TimeLineFilterCondition"/> that contains this collection.
        /// </summary>
        private TimeLineFilterCondition innerOwner;
        internal TimeLineFilterCondition Owner { get { return innerOwner; } set { innerOwner = value; } }

        internal void Remove(TimeLineFilterCondition condition)
        {
            // The remove check runs before the list changes, so when it throws the condition stays
            // in the list and keeps its back reference.
            this.OnRemove(condition);
            innerList.Remove(condition);
            this.OnRemoveComplete(condition);
        }

        /// <summary>
        /// Gets a <see cref="TimeLineFilterCondition"/> from the collection.
        /// </summary>
        public TimeLineFilterCondition this[int index]
        {
            get
            {
                return (TimeLineFilterCondition)innerList[index];
            }
            set
            {
                // Assigning the same instance back to its own slot skips the reuse check; any
                // other value must not already belong to a collection or owner. The replaced item
                // loses its back reference and the new item is linked to this collection.
                this.OnValidate(innerList[index], value);
                if (innerList[index] != value)
                {
                    this.OnValidate(index, value);
                    this.OnRemoveComplete(innerList[index]);
                    innerList[index] = value;
                    this.OnInsertComplete(index, value);
                }
            }
        }

        /// <summary>
        /// Gets a <see cref="TimeLineFilterCondition"/> from the collection.
        /// </summary>
        /// <param name="key">Sets the key used to identify the item.</param>
        /// <returns>Gets a <see cref="TimeLineFilterCondition"/> from the collection.</returns>
        public TimeLineFilterCondition this[string key]
        {
            get
            {
                foreach (TimeLineFilterCondition condition in this)
                {
                    // Keys are compared without regard to case, and the first match in list order
                    // wins when keys repeat.
                    if (string.Compare(condition.Key, key, true) == 0)
                    {
                        return condition;
                    }
                }
                // A missing key throws instead of returning null, so callers that only probe for a
                // key must catch the exception.
                throw new ArgumentOutOfRangeException("The key '" + key + "' doesn't exist in the current collection");
            }
        }

        internal void Add(TimeLineFilterCondition condition)
        {
            if (condition == null)
            {
                throw new ArgumentNullException();
            }
            // A Not operator is rewritten to And on every add; a condition inside a collection
            // never keeps Not as its operator.
            if (condition.LogicalOperator == LogicalOperator.Not)
            {
                condition.LogicalOperator = LogicalOperator.And;
            }
            // Index -1 is passed only to satisfy the signature; the check does not use it.
            this.OnValidate(-1, condition);
            this.innerList.Add(condition);
            // The back reference is set only after the list holds the item, so a failed validation
            // leaves the condition unattached and free to be added elsewhere.
            this.OnInsertComplete(this.Count - 1, condition);
        }

        internal void Add(LogicalOperator logicalOperator, TimeLineFilterCondition condition)
        {
            // The operator is written straight to the field and Add then runs, so a Not passed
            // here is still changed to And.
            condition.innerLogicalOperator = logicalOperator;
            Add(condition);
        }

        #region ICloneable Members

        /// <summary>
        /// Creates a new object that is a copy of the current instance.
        /// </summary>
        /// <returns>
        /// A new object that is a copy of this instance.
        /// </returns>
        object ICloneable.Clone()
        {
            // The copy has no owner and every item is cloned, so the clones pass the reuse check
            // in Add and the copy can be changed freely.
            TimeLineFilterConditionCollection col = new TimeLineFilterConditionCollection(null);
            foreach (TimeLineFilterCondition condition in this)
            {
                col.Add((TimeLineFilterCondition)condition.Clone());
            }
            return col;
        }

        #endregion

        #region ICollection Members

        /// <summary>
        /// Returns the number of <see cref="TimeLineFilterCondition"/> objects in the collection.
        /// </summary>
        public int Count
        {
            get { return innerList.Count; }
        }

        private void ValidateBeforeClear()
        {
            // Clearing is refused once the owning condition is itself attached to an owner.
            if (innerOwner != null && innerOwner.innerOwner != null)
            {
                throw new InvalidOperationException(TimeLineFilterCondition.FilterConditionNotChangeableException);
            }
            // Back references are dropped before the list is emptied so that the removed
            // conditions can be added to another collection.
            foreach (TimeLineFilterCondition condition in this)
            {
                condition.innerCollection = null;
            }
        }

        internal void Clear()
        {
            ValidateBeforeClear();
            innerList.Clear();
        }

        private void OnValidate(int index, object value)
        {
            // Changes are refused when the chain leads up to a TimeLine, except while that
            // TimeLine is deserializing, which is how layouts can rebuild the conditions.
            if (innerOwner != null && innerOwner.innerOwner != null && innerOwner.innerOwner is TimeLine && innerOwner.Owner != null && !innerOwner.Owner.IsDeserializing)
            {
                throw new InvalidOperationException(TimeLineFilterCondition.FilterConditionNotChangeableException);
            }

            TimeLineFilterCondition condition = (TimeLineFilterCondition)value;
            // This stops a condition from being added to its own child collection; only the direct
            // owner is checked, not conditions further up.
            if (condition == innerOwner)
            {
                throw new InvalidOperationException("A TimeLineFilterCondition cannot contains itself.");
            }
            // A condition can sit in one place only, either in a collection or owned directly, and
            // is never shared between them.
            if (condition.innerCollection != null || condition.innerOwner != null)
            {
                throw new InvalidOperationException("The TimeLineFilterCondition specified is already included in a TimeLine and cannot be reused.");
            }
        }

        private void OnInsertComplete(int index, object value)
        {
            ((TimeLineFilterCondition)value).innerCollection = this;
        }

        private void OnRemove(object value)
        {
            if (innerOwner != null && innerOwner.innerOwner != null)
            {
                throw new InvalidOperationException(TimeLineFilterCondition.FilterConditionNotChangeableException);
            }
        }

        private void OnRemoveComplete(object value)
        {
            ((TimeLineFilterCondition)value).innerCollection = null;
        }

        private void OnValidate(object oldValue, object newValue)
        {
            if (newValue == null)
            {
                throw new ArgumentNullException();
            }

            // Putting the same instance back into its own slot is allowed without the reuse check.
            if (oldValue != newValue)
            {
                TimeLineFilterCondition c = (TimeLineFilterCondition)newValue;
                if (c.innerOwner != null || c.innerCollection != null)
                {
                    throw new InvalidOperationException("The TimeLineFilterCondition specified is already included in a TimeLine and cannot be reused.");
                }
            }
        }

        /// <summary>
        /// Returns the index in the collection of the specified <see cref="TimeLineFilterCondition"/>.
        /// </summary>
        /// <param name="condition">The <see cref="TimeLineFilterCondition"/> to search for.</param>
        /// <returns>The index in the collection of the specified object, or -1 if not found.</returns>
        public int IndexOf(TimeLineFilterCondition condition)
        {
            return innerList.IndexOf(condition);
        }

        void ICollection.CopyTo(Array array, int arrayIndex)
        {
            innerList.CopyTo(array, arrayIndex);
        }

        bool ICollection.IsSynchronized
        {
            get { return innerList.IsSynchronized; }
        }

        object ICollection.SyncRoot
        {
            get { return innerList.SyncRoot; }
        }

        #endregion

        #region IEnumerable Members

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return innerList.GetEnumerator();
        }

        #endregion
    }
}
