using Janus.Windows.Common;
using System;
using System.Collections;
using Janus.Windows.Common.Layouts;
using System.ComponentModel;
using System.Windows.Forms;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Represent a collection of filter conditions.
	/// </summary>
	[TypeConverter(typeof(Janus.Windows.Common.CollectionConverter))]
	[ListBindable(false)]
	public class TimeLineFilterConditionCollection : System.Collections.IEnumerable, System.Collections.ICollection, System.Collections.IList, System.ICloneable, IJanusXmlLayoutsSupport
	{
		#region Public Members

		/// <summary>
        /// Adds a joining condition to the collection.
		/// </summary>
		/// <param name="logicalOperator">A <see cref="LogicalOperator"/> value indicating the logical operator to use to join the filter to the other filters.</param>
		/// <param name="condition">A <see cref="TimeLineFilterCondition"/> value indicating the filter condition.</param>
		public void AddCondition(LogicalOperator logicalOperator, TimeLineFilterCondition condition)
		{
			// The operator is written directly to the field, bypassing the LogicalOperator setter,
			// so None is accepted here and an owned condition can still be added.
			condition.logicalOperator = logicalOperator;
            
			Add(condition);
		}

		/// <summary>
        /// Removes a joining condition from the collection.
		/// </summary>
		/// <param name="condition">A <see cref="TimeLineFilterCondition"/> object to remove.</param>	
		public void RemoveCondition(TimeLineFilterCondition condition)
		{
			Remove(condition);
		}

		/// <summary>
		/// Removes all the filter conditions.
		/// </summary>
		public void Clear()
		{
            // Clearing does nothing while the owning condition is in use (has an owner itself);
            // ClearOrKeep removes the items regardless.
            if (owner == null || owner.owner == null)
            {
			    while(filterConditionArrayList.Count != 0) 
			    {
				    RemoveAt(0);
			    }
            }
		}

		#endregion
        
		#region Internal Members

		/// <summary>
		/// Stores the FilterCondition objects in the collection.
		/// </summary>
		internal ArrayList filterConditionArrayList= new ArrayList();
        
		/// <summary>
		/// Gets/sets the FilterCondition that owns this collection.
		/// </summary>
		TimeLineFilterCondition filterCondition;

        /// <summary>
        /// Owner.
        /// </summary>
        internal TimeLineFilterCondition owner;

        /// <summary>
        /// GetOwner.
        /// </summary>
        /// <returns></returns>
        internal TimeLineFilterCondition GetOwner()
        {
            return this.owner;
        }

        /// <summary>
        /// Sets the owner for this collection.
        /// </summary>
        /// <param name="o"></param>
        internal void SetOwner(TimeLineFilterCondition o)
        {
            this.owner = o;
            // Relinks every child to this collection, which is needed after Clone, where the
            // copied children have no owner collection.
            foreach (TimeLineFilterCondition c in this)
            {
                c.ownerCollection = this;
            }
        }

		#endregion

		#region Construtors
		/// <summary>
        /// Initializes a new instance of the TimeLineFilterConditionCollection. 
		/// </summary>
		public TimeLineFilterConditionCollection(TimeLineFilterCondition owner)
		{
			this.owner = owner;
		}

		#endregion
        
		#region IEnumerable Members

		/// <summary>
		/// Returns an enumerator to use to iterate through the collection.
		/// </summary>
		/// <returns></returns>
		public IEnumerator GetEnumerator()
		{
			return filterConditionArrayList.GetEnumerator();
		}

		#endregion
        
		#region IList Members

		/// <summary>
		/// Adds a filter condition to the end of the collection.
		/// </summary>
		public void Add(TimeLineFilterCondition value)
		{
			this.filterConditionArrayList.Add((TimeLineFilterCondition)value);

            TimeLineFilterCondition filter = (TimeLineFilterCondition)value;

            // Children are linked back only once the collection has an owner, which the
            // constructor and SetOwner give it.
            if (owner != null)
            {
				filter.ownerCollection = this;
            }
		}

        internal void ClearOrKeep()
        {
			while(filterConditionArrayList.Count != 0) 
			{
				RemoveAt(0);
			}
        }

        /// <summary>
        /// Determines whether the collection contains the specified filter condition.
        /// </summary>
		public bool Contains(TimeLineFilterCondition value)
		{
			return filterConditionArrayList.Contains(value);
		}
		
        /// <summary>
        /// Determines the index of the specified filter condition; -1 if it is not found.
        /// </summary>
		public int IndexOf(TimeLineFilterCondition value)
		{
			return filterConditionArrayList.IndexOf(value);
		}

        /// <summary>
        /// Removes the first occurrence of the specified filter condition.
        /// </summary>
		public void Remove(TimeLineFilterCondition value)
		{
			// ArrayList.Remove does nothing when the item is absent, but the item's owner link is
			// still cleared either way.
			this.filterConditionArrayList.Remove(value);
            ((TimeLineFilterCondition)value).ownerCollection = null;
		}

		/// <summary>
		/// Removes the filter condition at the specified zero-based index.
		/// </summary>
		public void RemoveAt(int index)
		{
            // The owner link is cleared before removal; an index out of range throws from the
            // indexer before anything changes.
            TimeLineFilterCondition filter = this[index];
            filter.ownerCollection = null;
			this.filterConditionArrayList.RemoveAt(index);
		}

        /// <summary>
        /// Gets the element at the specified index.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("Item")]

		public TimeLineFilterCondition this[int index]
		{
            get
            {
                return (TimeLineFilterCondition)filterConditionArrayList[index];
            }
		}

		#endregion
        
		#region ICollection Members

        /// <summary>
        /// Gets a value indicating whether access to the collection is synchronized (thread safe).
        /// </summary>
		bool ICollection.IsSynchronized
		{
			get {return false;}
		}

		/// <summary>
		/// Gets an object that can be used to synchronize access to the collection.
		/// </summary>
		object ICollection.SyncRoot
		{
			get {return filterConditionArrayList.SyncRoot;}
		}

		#endregion

		#region ICloneable Members

		/// <summary>
		/// Creates a copy of the collection.
		/// </summary>
		/// <returns></returns>
		public object Clone()
		{
			TimeLineFilterConditionCollection copy = (TimeLineFilterConditionCollection) this.MemberwiseClone();
			// ArrayList.Clone is shallow, so each element is replaced by its own clone. The copy
			// keeps this collection's owner until SetOwner is called on it.
			copy.filterConditionArrayList = (ArrayList)this.filterConditionArrayList.Clone();
			for(int i = 0; i < filterConditionArrayList.Count; i++)
			{
				copy.filterConditionArrayList[i] = (TimeLineFilterCondition) ((TimeLineFilterCondition)this.filterConditionArrayList[i]).Clone();
			}
			return copy;
		}

		#endregion

        
        #region IJanusLayoutSerializable Members

        string IJanusXmlLayoutsSupport.Identifier
        {
            get
            {
                return "Conditions";
            }
        }

        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get {
                    return true;
                }
        }

        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
            
            // Entries are stored as "Condition0" through "Condition{Count-1}", the same names
            // Serialize writes.
            int count = ((int)info.GetValue("Count", typeof(int)));
            for (int i = 0; i < count; i ++)
			{
                TimeLineFilterCondition d = new TimeLineFilterCondition();
                // Each child is added to the list before it is read; no owner link is set here.
                filterConditionArrayList.Add(d);
                info.DeserializeObject("Condition" + i.ToString(), d);
            }
		}

        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
            info.AddValue("Count", filterConditionArrayList.Count);
            int i = 0;
            foreach (TimeLineFilterCondition d in filterConditionArrayList)
            {
                info.AddValue("Condition" + i.ToString(), d);
                i++;
            }
		}
        #endregion
        
        #region IList Members

        object IList.this[int index]
        {
            get {
                    return this[index];
                }
            // The IList view is read-only and fixed-size for setting and inserting, yet Add and
            // Remove through IList still change the list.
            set {
                    throw new Exception(TimeLineFilterCondition.noModifications);
                }
        }

        int IList.Add(object value)
        {
            Add((TimeLineFilterCondition)value);
            // This always returns 0 instead of the new item's index.
            return 0;
        }

        bool IList.Contains(object value)
        {
            return filterConditionArrayList.Contains(value);
        }

        int IList.IndexOf(object value)
        {
            return filterConditionArrayList.IndexOf(value);
        }

        void IList.Remove(object value)
        {
            Remove((TimeLineFilterCondition)value);
        }

        void IList.Insert(int index, object value)
        {
            throw new Exception(TimeLineFilterCondition.noModifications);
        }

        bool IList.IsFixedSize
        {
            get {
                    return true;
                }
        }

        bool IList.IsReadOnly
        {
            get {
                    return true;
                }
        }
        #endregion

        #region ICollection Members

        void ICollection.CopyTo(Array array, int index)
        {
            filterConditionArrayList.CopyTo(array, index);
        }

        /// <summary>
        /// Gets the number of filter conditions in the collection.
        /// </summary>
        public int Count
        {
            get {
                    return filterConditionArrayList.Count; 
                }
        }

        #endregion
    }
}
