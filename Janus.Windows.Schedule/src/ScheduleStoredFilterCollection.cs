using System;
using System.Collections;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// Represents a sequence of saved ScheduleStoredFilter.
	/// </summary>
	public class ScheduleStoredFilterCollection : CollectionBase, IJanusXmlLayoutsSupport
	{
		private string CollectionItemName = "ScheduleStoredFilter";

		string IJanusXmlLayoutsSupport.Identifier
		{
			get
			{
				return null;
			}
		}
		
		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get
			{
				return true;
			}
		}
		
		/// <summary>
		/// Items are read as ScheduleStoredFilter0, ScheduleStoredFilter1 and so on, and reading
		/// stops at the first missing number, so a gap drops every later item.
		/// </summary>
		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			int i = 0;
			PropertyValue val = info[this.CollectionItemName + i.ToString()];

			while (val != null)
			{
				ScheduleStoredFilter item = new ScheduleStoredFilter();
				// The item is added before its values are read, so Owner and index are already set
				// while it deserialises.
				this.List.Add(item);
				i += 1;
				val.DeserializeObject(item);
				val = info[this.CollectionItemName + i.ToString()];
			}
		}
		
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			int i = 0;
	
			// The numbering always starts at 0 with no gaps, which matches the loop in
			// Deserialize.
			foreach (ScheduleStoredFilter sf in this)
			{
				info.AddValue(this.CollectionItemName + i.ToString(), sf);
				i += 1;
			}
		}
		
		internal ScheduleStoredFilterCollection(Schedule  schedule)
		{
			this.schedule = schedule;
		}

		internal Schedule schedule;

		/// <summary>
		/// Represents the Schedule instance linked to this ScheduleStoredFilterCollection.
		/// </summary>
		public Schedule  Schedule
		{
            get { return this.schedule; }
		}

		/// <summary>
		/// Returns the 0-based index of the specified ScheduleStoredFilter.
		/// </summary>
		/// <param name="storedFilter">the ScheduleStoredFilter instance to search for</param>
		/// <returns></returns>
		public int IndexOf(ScheduleStoredFilter  storedFilter)
		{
			return this.List.IndexOf(storedFilter);
		}

		/// <summary>
		/// Adda a new ScheduleStoredFilter to collection.
		/// </summary>
		/// <param name="storedFilter">The ScheduleStoredFilter to be added to collection.</param>
		public void Add(ScheduleStoredFilter  storedFilter)
		{
			this.List.Add(storedFilter);
		}

		/// <summary>
		/// Adds an array of ScheduleStoredFilter objects to collection.
		/// </summary>
		/// <param name="storedFilters"></param>
		public void AddRange(ScheduleStoredFilter []  storedFilters)
		{
			foreach (ScheduleStoredFilter  f in storedFilters)
				this.List.Add(f);
		}

		/// <summary>
		/// Removes the specified ScheduleStoredFilter from collection.
		/// </summary>
		/// <param name="storedFilter">The ScheduleStoredFilter to be removed from collection.</param>
		public void Remove(ScheduleStoredFilter  storedFilter)
		{
			this.List.Remove(storedFilter);
		}

		/// <summary>
		/// Returns the ScheduleStoredFilter at the specified index.
		/// </summary>
		public ScheduleStoredFilter  this[int index]
		{
			get
			{
				return (ScheduleStoredFilter )this.List[index];
			}
		}

		/// <summary>
		/// Returns true if collection contains the specified ScheduleStoredFilter.
		/// </summary>
		/// <param name="storedFilter"></param>
		/// <returns></returns>
		public bool Contains(ScheduleStoredFilter  storedFilter)
		{
			return this.List.Contains(storedFilter);
		}
		
		/// <summary>
		/// Returns true if collection contains a ScheduleStoredFilter instance with the specified key.
		/// </summary>
		/// <param name="storedFilterKey">The key to match for</param>
		/// <returns></returns>
		public bool Contains(string storedFilterKey)
		{
			// Keys are compared without regard to case, so "Work" and "WORK" match.
			foreach(ScheduleStoredFilter storedFilter in this)
				if (string.Compare(storedFilter.Key, storedFilterKey, true) == 0)
					return true;
					
			return false;
		}
						
		/// <summary>
		/// Returns a ScheduleStoredFilter from collection by the specified Key.
		/// </summary>
		public ScheduleStoredFilter this[string key]
		{
			get
			{
				foreach(ScheduleStoredFilter storedFilter in this)
					if (String.Compare(storedFilter.Key, key, true) == 0)
						return storedFilter;
					
				// An unknown key throws instead of returning null; call Contains(string) first to
				// test for a key.
				throw new ArgumentOutOfRangeException("The requested stored filter item does not exist in collection: " + key + ".");
			}
		}
		
		/// <summary>
		/// This method overrides OnInsert of the CollectionsBase class.
		/// </summary>
		/// <param name="index"></param>
		/// <param name="value"></param>
		protected override void OnInsert(int index, object value)
		{
			if (!(value is ScheduleStoredFilter))
				throw new ArgumentException();

			// A filter can belong to only one collection; it must be removed from the first before
			// it is added here.
			if (((ScheduleStoredFilter)value).Owner != null)
				throw new InvalidOperationException("Only objects that are not stored to other collections could be added to this collection");
		}

		/// <summary>
		/// This method overrides OnInsertComplete of the CollectionBase class.
		/// </summary>
		/// <param name="index"></param>
		/// <param name="value"></param>
		protected override void OnInsertComplete(int index, Object value)
		{
			((ScheduleStoredFilter)value).Owner = this;
			((ScheduleStoredFilter)value).index = this.List.Count - 1;
		}

		/// <summary>
		/// This method overrides OnClear of the CollectionsBase class.
		/// </summary>
		protected override void OnClear()
		{
			// Any filter that is currently applied is cleared from the Schedule only after every
			// item has been detached.
			bool removeFc = false;
			foreach (ScheduleStoredFilter sf in this)
			{
				// Applied alone is not enough: the Schedule's current condition must also be this
				// same filter.
				if (sf.Applied && this.Schedule.FilterCondition == sf)
					removeFc = true;
				sf.Owner = null;
				sf.index = -1;
			}

			if (removeFc)
				this.Schedule.FilterCondition = null;
		}

		/// <summary>
		/// This method overrides OnRemoveComplete of the CollectionsBase class.
		/// </summary>
		/// <param name="index"></param>
		/// <param name="value"></param>
		protected override void OnRemoveComplete(int index, object value)
		{
			ScheduleStoredFilter sf = (ScheduleStoredFilter) value;
			if (sf.Applied && this.Schedule.FilterCondition == sf)
				this.Schedule.FilterCondition = null;

			sf.Owner = null;
			sf.index = -1;
			// After a removal every later item moves down one place, so all indexes are
			// renumbered.
			this.updateIndexes();
		}

		private void updateIndexes()
		{
			for (int i=0; i<this.Count; i++)
				this[i].index = i;
		}
	}
}
