using System;
using System.Collections;
using System.Diagnostics.CodeAnalysis;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.TimeLine
{
	[SuppressMessage("Microsoft.Design", "CA1034: NestedTypesShouldNotBeVisible", Scope="type", Target="Janus.Windows.TimeLine.TimeLineItemCollection")] 
	public class TimeLineItemCollection : System.Collections.CollectionBase, Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport
	{
		#region IJanusXmlLayoutsSupport Members

		/// <summary>
		/// Gets the identifier of the table.
		/// </summary>
		string Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Identifier
		{
			get
			{
				return null;
			}
		}

		/// <summary>
		/// Gets if the object represents a collection.
		/// </summary>
		bool Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.IsCollection
		{
			get
			{
				return true;
			}
		}

		#endregion

		#region IJanusXmlLayoutsSupport Members

		/// <summary>
		/// Deserializes the object.
		/// </summary>
		/// <param name="info">The reader.</param>
		void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			// Items are read as TimeLineItem0, TimeLineItem1, and so on until the first missing
			// name, so a gap in the numbering ends the load early. For example, with entries 0, 1
			// and 3, only two items load.
			int index = 0;
			PropertyValue property = info["TimeLineItem" + index];

			while (property != null)
			{
				TimeLineItem item = new TimeLineItem();
				// Adding through InnerList skips the CollectionBase hooks, so OnInsertComplete
				// does not run and does not shift indexes or raise the add notification a second
				// time.
				this.InnerList.Add(item);

				item.list = this;
				// Here only ownerIndex is set, whichever isPublic is; index keeps the value it had
				// when the item was constructed.
				item.ownerIndex = index;
				index++;

				// The add is reported to the control before the item's properties are
				// deserialized, so the control sees an item that is still empty.
				this.timeLine.ProcessItemChange(this, item, EditType.Add);
				property.DeserializeObject(item);
				this.timeLine.UpdateItemFromLayout(item, property.GetLayoutReader());

				property = info["TimeLineItem" + index];
			}
		}

		/// <summary>
		/// Serializes the object.
		/// </summary>
		/// <param name="info">The writer.</param>
		void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			int index = 0;

			foreach (TimeLineItem item in this)
			{
				// Names are numbered in enumeration order starting at zero, which is the naming
				// Deserialize reads back.
				info.AddValue("TimeLineItem" + index, item);

				index++;
			}
		}

		#endregion

		/// <summary>
		/// This flag picks which field tracks position: index for a public collection, ownerIndex
		/// for an internal one. It also decides whether control callbacks run.
		/// </summary>
		internal bool isPublic = true;
		/// <summary>
		/// While this is false, the Insert/Remove/Clear completion hooks skip index shifting and
		/// dirty notification; the Inner* methods set it around their own list edits.
		/// </summary>
		private bool allowUpdate = true;

		private Janus.Windows.TimeLine.TimeLine timeLine = null;

		internal TimeLineItemCollection(Janus.Windows.TimeLine.TimeLine timeLine, bool isPublic)
		{
			this.timeLine = timeLine;
			this.isPublic = isPublic;
		}

		/// <summary>
		/// Adds a new item to the collection.
		/// </summary>
		/// <param name="item">The item to add.</param>
		public void Add(Janus.Windows.TimeLine.TimeLineItem item)
		{
			// An item can belong to only one collection at a time. Adding a duplicate or an item
			// owned elsewhere throws instead of being ignored.
			if (item.list != null)
			{
				string s = "";
				if (item.list ==  this)
				{
					s = "The item is already member of this collection.";
				}
				else
				{
					s = "This item has been added previously into another collection. To add it to this collection you must first remove it from the original one.";
				}

				throw new InvalidOperationException(s);
			}

			// A veto from the control leaves the item unowned and the collection unchanged, and
			// Add returns without reporting failure.
			if (!DoAllowUpdate(item))
				return;

			item.list = this;

			// The position is set before List.Add, and OnInsertComplete then shifts every item at
			// or past that position. For example, with 3 items the new item is set to 3, and the
			// hook bumps it to 4 before it sets index back to 3.
			if (isPublic)
				item.indexInCollection = this.List.Count;
			else
				item.ownerIndex = this.List.Count;

			this.List.Add(item);
		}

		/// <summary>
		/// Copies the collection to an array.
		/// </summary>
		/// <param name="array">The array where to copy the collection.</param>
		/// <param name="index">The index where to start the copy operation.</param>
		public void CopyTo(Array array, int index)
		{
			this.List.CopyTo(array, index);
		}

		private bool DoAllowUpdate(Janus.Windows.TimeLine.TimeLineItem item)
		{
			// With no control, or when the collection is internal, every update is allowed.
			if (timeLine == null || !isPublic)
				return true;

			return timeLine.CanAddItem(item);
		}

		private bool DoBeforeRemoveItem(Janus.Windows.TimeLine.TimeLineItem item)
		{
			if (timeLine == null || !isPublic)
				return true;

			return timeLine.CanRemoveItem(item);
		}

		private void DoAfterRemoveItem(Janus.Windows.TimeLine.TimeLineItem item)
		{
			if (timeLine != null)
				timeLine.RaiseItemRemoved(item);
		}

		private void DoBeforeAddItem(Janus.Windows.TimeLine.TimeLineItem item)
		{
			if (timeLine != null)
				timeLine.RaiseItemAdded(item);
		}

		/// <summary>
		/// Adds without the control veto, the owner check or the dirty and add callbacks, because
		/// allowUpdate suppresses OnInsertComplete.
		/// </summary>
		internal void InnerAdd(Janus.Windows.TimeLine.TimeLineItem item)
		{
			this.allowUpdate = false;
			item.list = this;

			if (isPublic)
				item.indexInCollection = this.List.Count;
			else
				item.ownerIndex = this.List.Count;

			this.List.Add(item);
			this.allowUpdate = true;

		}

		internal void InnerRemove(int index)
		{
			Janus.Windows.TimeLine.TimeLineItem item = (Janus.Windows.TimeLine.TimeLineItem)this.List[index];
			InnerRemove(item);
		}

		internal void InnerRemove(Janus.Windows.TimeLine.TimeLineItem item)
		{
			// An item that is not in the list is ignored quietly.
			if (this.List.Contains(item))
			{
				item.list = null;

				this.allowUpdate = false;
				// The shift starts at the removed item's old position. Items before it keep their
				// numbers, and each later item moves down by one; for example, removing index 1
				// from 4 items renumbers positions 2 and 3 to 1 and 2.
				int start = item.indexInCollection;
				// This removes through InnerList, so OnRemoveComplete does not run; item.index is
				// left at its old value.
				this.InnerList.Remove(item);

				if (!isPublic)
					start = item.ownerIndex;

				for (int i = start; i < this.List.Count; i++)
				{
					if (isPublic)
						((Janus.Windows.TimeLine.TimeLineItem)this.List[i]).indexInCollection--;
					else
						((Janus.Windows.TimeLine.TimeLineItem)this.List[i]).ownerIndex--;
				}

				this.allowUpdate = true;
			}
		}

		/// <summary>
		/// Empties the list without per-item callbacks. OnClear still clears every item's owner,
		/// but OnClearComplete sends no Clear notification.
		/// </summary>
		internal void DoSetDirtyProperty()
		{
			this.allowUpdate = false;
			this.List.Clear();
			this.allowUpdate = true;
		}

		/// <summary>
		/// Inserts at a given position with callbacks suppressed. Later items are shifted up first
		/// so positions stay contiguous; for example, inserting at 1 into 3 items makes the old 1
		/// and 2 into 2 and 3.
		/// </summary>
		internal void DoSetDirtyProperty(Janus.Windows.TimeLine.TimeLineItem item, int index)
		{
			this.allowUpdate = false;
			item.list = this;
			for (int i = index; i < this.List.Count; i++)
			{
				if (isPublic)
					((Janus.Windows.TimeLine.TimeLineItem)this.List[i]).indexInCollection++;
				else
					((Janus.Windows.TimeLine.TimeLineItem)this.List[i]).ownerIndex++;
			}

			if (isPublic)
				item.indexInCollection = index;
			else
				item.ownerIndex = index;

			this.List.Insert(index, item);
			this.allowUpdate = true;
		}

		internal System.Collections.ArrayList GetItems(DateRange selection)
		{
			// This forces creation of the control's handle before items are read, so the
			// comparison below can work against a created control.
			if (!this.timeLine.Created)
				this.timeLine.CreateControl();

			System.Collections.ArrayList selectedItems = new System.Collections.ArrayList();

			foreach (Janus.Windows.TimeLine.TimeLineItem item in this.List)
			{
				// An item overlaps the range when it ends at or after the start and starts at or
				// before the end. Both bounds count, so an item ending exactly at selection.Start
				// is included.
				if (item.EndTime >= selection.Start && item.StartTime <= selection.End)
				{
					selectedItems.Add(item);
				}
			}

			Janus.Windows.TimeLine.TimeLineItemComparer comparer = new TimeLineItemComparer();
			selectedItems.Sort(comparer);

			return selectedItems;
		}

		/// <summary>
		/// Unlinks the items while the list still holds them.
		/// </summary>
		protected override void OnClear()
		{
			foreach (Janus.Windows.TimeLine.TimeLineItem item in this.List)
			{
				item.indexInCollection = -1;
				item.list = null;
			}
		}

		/// <summary>
		/// Clears the collection.
		/// </summary>
		protected override void OnClearComplete()
		{
			// Skipped when the clear comes from DoSetDirtyProperty, which sets allowUpdate to
			// false.
			if (allowUpdate)
				DoSetDirty(null, EditType.Clear);
		}

		/// <summary>
		/// Clears the collection.
		/// </summary>
		public void Clear()
		{
			// i-- and i++ cancel, so the loop takes the item at i again after each Remove shrinks
			// the list; an item the control keeps is stepped over, so the loop still ends.
			for (int i = 0; i < this.List.Count; i--, i++)
			{
				Janus.Windows.TimeLine.TimeLineItem item = (Janus.Windows.TimeLine.TimeLineItem)this.List[i];
				this.Remove(item);
				if (this.List.Contains(item))
					i++;
			}
			// One Clear notification is sent after the per-item Remove notifications.
			DoSetDirty(null, EditType.Clear);
		}

		/// <summary>
		/// Adds a new item to the collection.
		/// </summary>
		/// <param name="index">The index where to insert the new item.</param>
		/// <param name="value">The item to add.</param>
		protected override void OnInsertComplete(int index, object value)
		{
			// A public insert also raises DoBeforeAddItem, though the item is already in the list
			// at that point.
			if (allowUpdate)
			{
				foreach (Janus.Windows.TimeLine.TimeLineItem item in this.List)
				{
					if (isPublic)
					{
						if (item.indexInCollection >= index)
							item.indexInCollection++;
					}
					else
					{
						if (item.ownerIndex >= index)
							item.ownerIndex++;
					}
				}

				if (isPublic)
					((Janus.Windows.TimeLine.TimeLineItem)value).indexInCollection = index;
				else
					((Janus.Windows.TimeLine.TimeLineItem)value).ownerIndex = index;

				DoSetDirty((Janus.Windows.TimeLine.TimeLineItem)value, EditType.Add);
				if (isPublic)
					DoBeforeAddItem((Janus.Windows.TimeLine.TimeLineItem)value);
			}
		}

		/// <summary>
		/// Removes an item from the collection.
		/// </summary>
		/// <param name="index">The index where is the item to remove.</param>
		/// <param name="value">The item to remove.</param>
		protected override void OnRemoveComplete(int index, object value)
		{
			if (allowUpdate)
			{
                // The removed item is already gone, so the item now at index and every one after
                // it moves down by one.
                for (int i = index; i < this.List.Count; i++)
                {
                    if (isPublic)
                        ((Janus.Windows.TimeLine.TimeLineItem)this.List[i]).indexInCollection--;
                    else
                        ((Janus.Windows.TimeLine.TimeLineItem)this.List[i]).ownerIndex--;
                }

                ((Janus.Windows.TimeLine.TimeLineItem)value).list = null;
                ((Janus.Windows.TimeLine.TimeLineItem)value).indexInCollection = -1;

				// The item is unowned and its index is -1 before the control hears about the
				// removal.
				DoSetDirty((Janus.Windows.TimeLine.TimeLineItem)value, EditType.Remove);
				
				if (isPublic)
					DoAfterRemoveItem((Janus.Windows.TimeLine.TimeLineItem)value);
			}
		}

		/// <summary>
		/// Sets the dirty property on the layout.
		/// </summary>
		/// <param name="item">The item which has been inserted/removed.</param>
		/// <param name="editType">The edit type.</param>
		internal void DoSetDirty(Janus.Windows.TimeLine.TimeLineItem item, EditType editType)
		{
			this.timeLine.ProcessItemChange(this, item, editType);
		}
		
		/// <summary>
		/// Removes an item from the collection.
		/// </summary>
		/// <param name="item">The item to remove.</param>
		public void Remove(Janus.Windows.TimeLine.TimeLineItem item)
		{
			if (this.List.Contains(item))
			{
				// The control may veto; a vetoed item stays in the list and nothing is reported.
				if (!DoBeforeRemoveItem(item))
					return;

				this.List.Remove(item);
			}
		}

		/// <summary>
		/// Removes the item at the specified index.
		/// </summary>
		/// <param name="index">The index where the item is at.</param>
		public void RemoveAt(int index)
		{
			Janus.Windows.TimeLine.TimeLineItem item = (Janus.Windows.TimeLine.TimeLineItem)this.List[index];
			this.Remove(item);
		}

		/// <summary>
		/// Determines if an item belongs to the collection.
		/// </summary>
		/// <param name="item">The item to analize.</param>
		public bool Contains(Janus.Windows.TimeLine.TimeLineItem item)
		{
			return this.List.Contains(item);
		}

		/// <summary>
		/// Gets the parent TimeLine control.
		/// </summary>
		public Janus.Windows.TimeLine.TimeLine TimeLine
		{
			get 
			{
				return this.timeLine;
			}
		}

		/// <summary>
		/// Gets an item from its index.
		/// </summary>
		/// <param name="index">The index where the item is at.</param>
		public Janus.Windows.TimeLine.TimeLineItem this[int index]
		{
			get 
			{
				return (Janus.Windows.TimeLine.TimeLineItem)this.List[index];
			}
		}

		/// <summary>
		/// Gets an item from its key.
		/// </summary>
		/// <param name="key">The key of the item to retrieve.</param>
		public Janus.Windows.TimeLine.TimeLineItem this[string key]
		{
			get 
			{
				foreach (Janus.Windows.TimeLine.TimeLineItem item in this.List)
				{
					if (item.Key == key)
						return item;
				}

				// The lookup is linear and case-sensitive. A missing key throws rather than
				// returning null, whereas GetItemWithOwnerIndex returns null.
				throw new ArgumentOutOfRangeException("The item with Key = " + key + " has not been found in the collection.");
			}
		}

		internal TimeLineItem GetItemWithOwnerIndex(int ownerIndex)
		{
			foreach (TimeLineItem item in this.List)
			{
				if (item.ownerIndex == ownerIndex)
					return item;
			}

			return null;
		}

		internal void InnerMove(int oldIndex, int newIndex)
		{
			// Goes through List, so the remove and insert hooks both run, renumbering the items
			// and sending a Remove then an Add notification. The item only moves, so it gets back
			// the owner, and in an internal list the index, that the remove hook cleared.
			TimeLineItem item = (TimeLineItem)this.List[oldIndex];
			TimeLineItemCollection owner = item.list;
			int index = item.indexInCollection;
			this.List.RemoveAt(oldIndex);
			this.List.Insert(newIndex, item);
			item.list = owner;
			if (!isPublic)
				item.indexInCollection = index;
		}
	}

	/// <summary>
	/// Orders items by start date, then by time of day, then by longer duration first, then by
	/// text, then by index. A null on either side compares equal to anything.
	/// </summary>
	internal class TimeLineItemComparer : IComparer
	{
		internal TimeLineItemComparer()
		{
		}

		public int Compare(object x, object y)
		{
			// Test for equality.
			if (x == null || y == null)
				return 0;

			if (x == y)
				return 0;

			// Cast the objects to be compared to TimeLineItem objects.
			TimeLineItem xItem = (TimeLineItem)x;
			TimeLineItem yItem = (TimeLineItem)y;

			// Get the time for both
			int ret;
			DateTime dtX = xItem.StartTime.Date;
			DateTime dtY = yItem.StartTime.Date;
			ret = dtX.CompareTo(dtY);
			if (ret == 0)
			{
				TimeSpan tsX = xItem.StartTime.TimeOfDay;
				TimeSpan tsY = yItem.StartTime.TimeOfDay;
				ret = tsX.CompareTo(tsY);
			}

			// if the time of two calendar items is exatcly the same, well let's compare the duration
			if (ret == 0)
			{
				TimeSpan durX = xItem.Duration;
				TimeSpan durY = yItem.Duration;
				// Negated so that of two items starting together, the longer one sorts first; for
				// example, a 2-hour item comes before a 30-minute one.
				ret = - durX.CompareTo(durY);
			}

			if (ret == 0)
			{
				string textX = xItem.Text;
				string textY = yItem.Text;
				// Ordinal culture rules apply through string.CompareTo, and a null Text on x
				// throws here.
				ret = textX.CompareTo(textY);
			}

			if (ret == 0)
			{
				int indexX = xItem.Index;
				int indexY = yItem.Index;
				ret = indexX.CompareTo(indexY);
			}
			
			return ret;
		}
	}
}
