/*
 * Holds an ordered list of child filter conditions that belong to one owner condition, and keeps
 * each child's parentCollection link in step with membership. Every add, replace, remove and clear
 * first checks the owner condition: once it has an owner (for adds, a Schedule that is not
 * initializing), changes throw the shared immutable-property error. A condition may sit in only
 * one collection and must have no owner of its own. Layout serialization writes children under
 * indexed keys, and deserialization reads them back in the same order.
 */
using System;
using System.Collections;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Schedule
{
    public class ScheduleFilterConditionCollection : ICollection, ICloneable, IJanusXmlLayoutsSupport
    {
        ArrayList m_conditions;
        internal Schedule m_schedule = null;
        internal ScheduleFilterCondition m_ownerCondition;
        string IJanusXmlLayoutsSupport.Identifier { get { return null; } }
        bool IJanusXmlLayoutsSupport.IsCollection { get { return true; } }
        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {
            // Keys are a fixed prefix plus a zero-based index (0, 1, 2…), and reading stops at the
            // first missing index, so entries after a gap are never read.
            for (int i = 0; ; i++)
            {
                PropertyValue propertyValue = info[global::b.a("ᒯᓒᓕᓝᓎᓛᒬᓘᓗᓍᓒᓝᓒᓘᓗ") + i];
                if (propertyValue == null)
                    break;

                ScheduleFilterCondition condition = new ScheduleFilterCondition();
                // The owner condition's owner is lent to the new condition only while it
                // deserializes. It is cleared afterwards, so the condition passes the later
                // ownership checks and stays linked only through parentCollection.
                condition.owner = m_ownerCondition.owner;
                propertyValue.DeserializeObject(condition);
                condition.owner = null;
                m_conditions.Add(condition);
                condition.parentCollection = this;
            }
        }
        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            int index = 0;
            foreach (ScheduleFilterCondition condition in this)
            {
                info.AddValue(global::b.a("ᒯᓒᓕᓝᓎᓛᒬᓘᓗᓍᓒᓝᓒᓘᓗ") + index, condition);
                index++;
            }
        }
        /// <summary>
        /// The condition passes through the modify check and becomes the owner condition, through
        /// which the children find their schedule.
        /// </summary>
        internal ScheduleFilterConditionCollection(ScheduleFilterCondition condition)
        {
            ValidateConditionForAdd(condition);
            m_conditions = new ArrayList();
            m_ownerCondition = condition;
        }
        /// <summary>
        /// The immutability check runs before the removal. The child is then detached even if it
        /// was not in the list.
        /// </summary>
        public void Remove(ScheduleFilterCondition condition)
        {
            ValidateConditionForAdd(condition);
            m_conditions.Remove(condition);
            ValidateConditionForRemove(condition);
        }
        public ScheduleFilterCondition this[int index]
        {
            get
            {
                return ((ScheduleFilterCondition)(m_conditions[index]));
            }
            // The order is: reject null or an already-owned replacement, check immutability,
            // detach the old child, store the new one, then attach it. Assigning the same object
            // skips the ownership test, because that object's parentCollection is already this
            // collection.
            set
            {
                ValidateConditionForCollectionValueChange(m_conditions[index], value);
                ValidateConditionForAdd(value);

                ValidateConditionForRemove(m_conditions[index]);
                m_conditions[index] = value;
                ValidateConditionForAdded(index, value);
            }
        }
        public ScheduleFilterCondition this[string key]
        {
            get
            {
                // The key match ignores case and returns the first match in list order. If no key
                // matches, an exception is thrown instead of returning null.
                foreach (ScheduleFilterCondition s in this)
                    if (string.Compare(s.Key, key, true) == 0)
                        return s;

                throw new ArgumentOutOfRangeException(global::b.a("ᒽᓑᓎᓛᓎᒉᓒᓜᒉᓗᓘᒉᓘᓋᓓᓎᓌᓝᒉᓠᓒᓝᓑᒉᒐ") + key + global::b.a("ᒐᒉᓒᓗᒉᓝᓑᓒᓜᒉᓌᓘᓕᓕᓎᓌᓝᓒᓘᓗᒗ"));
            }
        }
        void ValidateConditionForCollectionValueChange(object oldValue, object newValue)
        {
            if (newValue == null)
                throw new ArgumentNullException();
            if (oldValue != newValue)
            {
                ScheduleFilterCondition c = (ScheduleFilterCondition)newValue;

                if (c.owner != null || c.parentCollection != null)
                    throw new InvalidOperationException(global::b.a("ᒽᓑᓎᒉᒯᓒᓕᓝᓎᓛᒬᓘᓗᓍᓒᓝᓒᓘᓗᒉᓊᓕᓛᓎᓊᓍᓢᒉᓋᓎᓕᓘᓗᓐᓜᒉᓝᓘᒉᓊᓗᓘᓝᓑᓎᓛᒉᓘᓋᓓᓎᓌᓝᒗ"));
            }
        }
        /// <summary>
        /// The given operator overwrites whatever the condition already carried, but None still
        /// ends up as And inside Add.
        /// </summary>
        internal void Add(LogicalOperator logicalOperator, ScheduleFilterCondition condition)
        {
            condition.LogicalOperator = logicalOperator;
            Add(condition);
        }
        public void Add(ScheduleFilterCondition condition)
        {
            if (condition == null)
                throw new ArgumentNullException();

            // Conditions added with None default to And, so every stored child has a real
            // operator.
            if (condition.LogicalOperator == LogicalOperator.None)
                condition.LogicalOperator = LogicalOperator.And;

            ValidateConditionForAdd(-1, condition);
            m_conditions.Add(condition);
            ValidateConditionForAdded(Count - 1, condition);
        }
        public int IndexOf(ScheduleFilterCondition condition)
        {
            return m_conditions.IndexOf(condition);
        }
        object ICloneable.Clone()
        {
            // The copy has no owner condition, so none of its checks can throw. Each cloned child
            // passes through Add and is attached to the new collection.
            ScheduleFilterConditionCollection col = new ScheduleFilterConditionCollection(null);
            foreach (ScheduleFilterCondition c in this)
                col.Add((ScheduleFilterCondition)c.Clone());

            return col;
        }
        public int Count { get { return m_conditions.Count; } }
        
        /// <summary>
        /// Throws if the owner condition has any owner at all. Otherwise it detaches every child,
        /// so that after Clear they can be added to another collection.
        /// </summary>
        void ValidateAddRemoveScheduleApply()
        {
            if (m_ownerCondition != null && m_ownerCondition.owner != null)
                throw new InvalidOperationException(ScheduleFilterCondition.immutableProperty);

            foreach (ScheduleFilterCondition condition in this)
                condition.parentCollection = null;
        }
        internal void Clear()
        {
            ValidateAddRemoveScheduleApply();
            m_conditions.Clear();
        }
        void ValidateConditionForAdd(int index, object value)
        {
            // This block only applies to an owner condition whose owner is a Schedule and which
            // reaches a schedule outside initialization.
            if (m_ownerCondition != null && m_ownerCondition.owner != null && m_ownerCondition.owner is Schedule && m_ownerCondition.Schedule != null &&
                !m_ownerCondition.Schedule.IsInitializing)
                throw new InvalidOperationException(ScheduleFilterCondition.immutableProperty);

            ScheduleFilterCondition c = (ScheduleFilterCondition)value;
            // This stops the owner condition from becoming its own child.
            if (c == m_ownerCondition)
                throw new InvalidOperationException(global::b.a("ᒪᒉᒯᓒᓕᓝᓎᓛᒉᒬᓘᓗᓍᓒᓝᓒᓘᓗᒉᓌᓊᓗᒉᓋᓎᒉᓒᓝᓜᒉᓘᓠᓗᒉᓙᓊᓛᓎᓗᓝᒗ"));
            if (c.parentCollection != null || c.owner != null)
                throw new InvalidOperationException(global::b.a("ᒽᓑᓎᒉᒯᓒᓕᓝᓎᓛᒬᓘᓗᓍᓒᓝᓒᓘᓗᒉᓊᓕᓛᓎᓊᓍᓢᒉᓋᓎᓕᓘᓗᓐᓜᒉᓝᓘᒉᓊᓗᓘᓝᓑᓎᓛᒉᓘᓋᓓᓎᓌᓝᒗ"));
        }
        /// <summary>
        /// Sets the back link only after the list has changed, so a failed check never leaves a
        /// half-attached condition.
        /// </summary>
        void ValidateConditionForAdded(int index, object value)
        {
            ((ScheduleFilterCondition)value).parentCollection = this;
        }
        /// <summary>
        /// This stricter check throws for any owner, not just a Schedule, and whether or not it is
        /// initializing.
        /// </summary>
        void ValidateConditionForAdd(object c)
        {
            if (m_ownerCondition != null && m_ownerCondition.owner != null)
                throw new InvalidOperationException(ScheduleFilterCondition.immutableProperty);
        }
        void ValidateConditionForRemove(object c)
        {
             ((ScheduleFilterCondition)c).parentCollection = null;
        }

        #region ICollection Members

        void ICollection.CopyTo(Array array, int arrayIndex)
        {
            m_conditions.CopyTo(array, arrayIndex);
        }

        bool ICollection.IsSynchronized
        {
            get { return m_conditions.IsSynchronized; }
        }

        object ICollection.SyncRoot
        {
            get { return m_conditions.SyncRoot; }
        }

        #endregion


        #region IEnumerable Members

        IEnumerator IEnumerable.GetEnumerator()
        {
            // This uses ArrayList's enumerator, so changing the list while a foreach is running
            // throws.
            return m_conditions.GetEnumerator();
        }

        #endregion

        /// <summary>
        /// Replacing the owner condition changes which owner the immutability checks consult from
        /// then on.
        /// </summary>
        internal ScheduleFilterCondition OwnerCondition
        {
            get { return m_ownerCondition; }
            set { m_ownerCondition = value; }
        }
    }
}
