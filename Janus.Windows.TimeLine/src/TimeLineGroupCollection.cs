using System;
using System.Collections;
using System.Windows.Forms;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Collection used to store a set of groups.
	/// </summary>
	public class TimeLineGroupCollection : CollectionBase, IJanusXmlLayoutsSupport
	{
		internal TimeLine timeLine; 
		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return null; }
		}
		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return true; }
		}
		void IJanusXmlLayoutsSupport.Deserialize(Janus.Windows.Common.Layouts.JanusLayoutReader info)
		{
			// Groups are read as "Group0", "Group1", and so on until the first missing name. A gap
			// in the numbering drops every group after it.
			int colIndex = 0;
			 Janus.Windows.Common.Layouts.PropertyValue pv = info["Group" + colIndex];
			while (pv != null)
			{
				TimeLineGroup group = new TimeLineGroup();
				// Added to InnerList so the insert hooks and their per-item refresh are skipped.
				// The owner and index are set before the group's own data is read, because reading
				// the field by BindIndex needs TimeLine.
				this.InnerList.Add(group);
				group.groupCollection = this;
				group.index = colIndex;
				colIndex ++;
				pv.DeserializeObject(group);
				pv = info["Group" + colIndex];
			}
			// The records are regrouped once, after all groups have been read.
			this.ApplyGroupCollection();
		}
		void IJanusXmlLayoutsSupport.Serialize(Janus.Windows.Common.Layouts.JanusLayoutWriter info)
		{
			int colIndex = 0;
			foreach (TimeLineGroup group in this)
			{
				info.AddValue("Group" + colIndex,group);
				colIndex++;
			}
		}
		/// <summary>
		/// Despite its name, true means the hooks are active. Bulk operations set it to false so
		/// each item does not trigger a refresh, then restore it.
		/// </summary>
		private bool deserializing = true;
		internal TimeLineGroupCollection(TimeLine timeLine)
		{
			this.timeLine = timeLine;
		}

		/// <summary>
		/// Adds a TimeLineGroup to the collection.
		/// </summary>
		public void Add(TimeLineGroup group)
		{
			// GetType is called before the null check, so a null argument raises
			// NullReferenceException. Subclasses are rejected.
			if (group.GetType() != typeof(TimeLineGroup))
				throw new InvalidCastException();
			if (group == null)
				throw new ArgumentNullException();
			// A group can belong to only one collection at a time.
			if (group.groupCollection != null)
				throw new InvalidOperationException();
			if (!group.TimeLineMatch(this.timeLine))
				throw new ArgumentException(); 
			group.index = List.Count;
			group.groupCollection = this;
			List.Add(group);
		}
		/// <summary>
		/// Adds an array of TimeLineGroup objects to the collection.
		/// </summary>
		public void AddRange(TimeLineGroup[] groups)
		{
			// Turned off for the loop, so each List.Add skips its own refresh. If one element
			// fails a check, the groups added before it remain and are applied below.
			deserializing = false;
			try
			{
			for (int i = 0; i < groups.Length; i++)
			{
				TimeLineGroup group = groups[i];
				if (group.GetType() != typeof(TimeLineGroup))
					throw new InvalidCastException();
				if (group == null)
					throw new ArgumentNullException();
				if (group.groupCollection != null)
					throw new InvalidOperationException();
				if (!group.TimeLineMatch(this.timeLine))
					throw new ArgumentException(); 
				group.index = List.Count;
				group.groupCollection = this;
				List.Add(group);
			}
			}
			finally
			{
			// A single refresh covers the whole range.
			deserializing = true;
			this.ApplyGroupCollection();
			}
		}

		internal void MoveTo(int destIndex, TimeLineGroup group)
		{
			// Dropping a group onto its own slot, or onto the slot right after it, would leave it
			// in place. Returning early also skips the refresh.
			if (destIndex ==  group.index || destIndex == group.index + 1)
				return;
			if (group == null)
				throw new ArgumentNullException();
			if (group.groupCollection != this)
				throw new InvalidOperationException();
			deserializing = false;
            // Taking the group out first moves every later slot down by one. For example, moving
            // index 1 to destIndex 3 inserts it at 2.
            if (destIndex > group.index)
                destIndex--;
			InnerList.Remove(group);
			InnerList.Insert(destIndex,group);
			deserializing = true;
			this.RecalculateIndexes();
			this.ApplyGroupCollection();
		}

		private void RecalculateIndexes()
		{
			for (int i = 0; i < this.Count; i++)
				((TimeLineGroup)InnerList[i]).index = i;
		}
		/// <summary>
		/// inserts a group at a specified index.
		/// </summary>
		public void Insert(int index,TimeLineGroup group)
		{
			if (group == null)
				throw new ArgumentNullException();
			if (group.groupCollection != null)
				throw new InvalidOperationException();
			if (!group.TimeLineMatch(this.timeLine))
				throw new ArgumentException(); 
			deserializing = false;
			// An index past the end appends the group. A negative index is passed through to the
			// list.
			if (index > Count)
				index = Count;
			InnerList.Insert(index, group);
			group.groupCollection = this;
			this.RecalculateIndexes();
			deserializing = true;
			this.ApplyGroupCollection();
		}
		/// <summary>
		/// "Internal use"
		/// </summary>
		protected override void OnRemoveComplete(int index, object value)
		{
			// Indexes after the removed slot move down by one. For example, removing index 1 from
			// three groups turns index 2 into 1.
			if (deserializing == true)
			{
				foreach (TimeLineGroup group in List)
				{
					if (group.index > index)
						group.index--;
				}
				((TimeLineGroup)value).groupCollection = null;
				((TimeLineGroup)value).index = -1;
				this.ApplyGroupCollection();
			}
		}
		/// <summary>
		/// "Internal use"
		/// </summary>
		protected override void OnClear()
		{
			foreach (TimeLineGroup group in InnerList)
			{
				group.groupCollection = null;
				group.index = -1;
			}
		}
		/// <summary>
		/// "Internal use"
		/// </summary>
		protected override void OnClearComplete()
		{
			if (deserializing == true)
			{
				this.ApplyGroupCollection();
			}
		}

		/// <summary>
		/// Removes a group from the collection.
		/// </summary>
		public void Remove(TimeLineGroup group)
		{
			if (List.Contains(group))
				List.Remove(group);
		}
		/// <summary>
		/// Gets a value that determines whether a group is stored in the collection.
		/// </summary>
		public bool Contains(TimeLineGroup group)
		{
			return List.Contains(group);
		}
		/// <summary>
		/// Gets a value that determines whether a TimeLineField is stored in the collection.
		/// </summary>
		public bool Contains(TimeLineField field)
		{
			foreach (TimeLineGroup group in this)
			{
				// Fields are matched by Key, ignoring case, not by reference. A null field
				// argument throws.
				if (group.Field != null && String.Compare(group.Field.Key,field.Key,true) == 0)
					return true;
			}
			return false;
		}


		/// <summary>
		/// "Internal use."
		/// </summary>
		protected override void OnInsertComplete(int index, object value)
		{
			if (deserializing == true)
			{
				if (value.GetType() != typeof(TimeLineGroup))
					throw new InvalidCastException();
				if (value == null)
					throw new ArgumentNullException();
				// Items added through List must already be owned by this collection. A group
				// passed straight to IList.Add is rejected after it has been inserted.
				if (((TimeLineGroup)value).groupCollection != this)
					throw new InvalidOperationException();
				if (!((TimeLineGroup)value).TimeLineMatch(this.timeLine))
					throw new ArgumentException(); 
				if (deserializing)
					this.ApplyGroupCollection();
			}
		}

		/// <summary>
		/// Returns the group stored on the specified index.
		/// </summary>
		public TimeLineGroup this[int index]
		{
			get 
			{ 
				return (TimeLineGroup)List[index]; 
			}
		}
		/// <summary>
		/// Gets a group by its Key property.
		/// </summary>
		public TimeLineGroup this[string key]
		{
			get 
			{ 
				foreach (TimeLineGroup group in List)
				{
					if (group.Key == key)
						return group;
				}
				// Keys are compared with exact case here, unlike Contains(TimeLineField).
				throw new ArgumentOutOfRangeException("Group '" + key + "' not found in collection.");
			}			

		}
		internal void ApplyGroupCollection()
		{
			// The TimeLine passed to the constructor must not be null, because every change goes
			// through it.
			this.timeLine.ProcessFilter();
		}
	
	}
}
