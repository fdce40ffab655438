using System;
using System.Drawing.Design;
using System.Windows.Forms;

using Janus.Windows.TimeLine.Design;

namespace Janus.Windows.TimeLine
{
	#region Event Classes

	/// <summary>
	/// Provides data before a new item has been added into the TimeLine group.
	/// This happens when an item has been double-clicked and before is placed into the text box, so
	/// the user can start editing its text..
	/// </summary>
	public class GetNewObjectEventArgs: EventArgs
	{
		private object newObject = null;

		internal GetNewObjectEventArgs()
		{
		}

		/// <summary>
		/// The new Object (If any) That will be added to TimeLine.
		/// </summary>
		public object NewObject
		{
			get
			{
				return newObject;
			}
			set
			{
				newObject = value;
			}
		}
	}

	/// <summary>
	/// Provides data while dragging a TimeLine item
	/// </summary>
	public class DraggingItemEventArgs : EventArgs
	{
		private ItemDragType dragType;
		private TimeLineItem item = null;
		private DateTime startTime = DateTime.MinValue;
		private DateTime endTime = DateTime.MinValue;
		private TimeLineGroupRow groupRow = null;
		private bool cancel = false;

		internal DraggingItemEventArgs(TimeLineItem item, ItemDragType dragType,
								  DateTime start, DateTime end, TimeLineGroupRow row)
			: base()
		{
			this.item = item;
			this.dragType = dragType;
			this.startTime = start;
			this.endTime = end;
			this.groupRow = row;
		}

		/// <summary>
		/// Type of Dragging
		/// </summary>
		public ItemDragType DragType
		{
			get
			{
				return dragType;
			}
		}

		/// <summary>
		/// TimeLine Item
		/// </summary>
		public TimeLineItem Item
		{
			get
			{
				return item;
			}
		}

		/// <summary>
		/// Current Starting Time
		/// </summary>
		public DateTime StartTime
		{
			get
			{
				return startTime;
			}
		}
	
		/// <summary>
		/// Current Ending Time
		/// </summary>
		public DateTime EndTime
		{
			get
			{
				return endTime;
			}
		}
		
		/// <summary>
		/// Current Item Parent GroupRow
		/// </summary>
		public TimeLineGroupRow GroupRow
		{
			get
			{
				return groupRow;
			}
		}

		/// <summary>
		/// If True: Cancel operation (Changes will not be done).
		/// If False (Default Value): Continue with the operation.
		/// </summary>
		public bool Cancel
		{
			get
			{
				return cancel;
			}
			// Setting Cancel to true asks the drag to be undone.
			set
			{
				cancel = value;
			}
		}
	}

	/// <summary>
	/// Provides data while editing a TimeLine item.
	/// </summary>
	public class ValidatingItemTextEventArgs: EventArgs
	{
		/// <summary>
		/// Starts empty, but the constructor replaces it with newValue, which may be null.
		/// </summary>
		private string proposedValue = "";
		private bool cancel = false;
		private TimeLineItem item;

		/// <summary>
		/// The proposed text is fixed when the event is raised; handlers can only accept or cancel
		/// it.
		/// </summary>
		internal ValidatingItemTextEventArgs(TimeLineItem item, string newValue)
			: base()
		{
			this.item = item;
			this.proposedValue = newValue;
		}

		/// <summary>
		/// Gets the new value for the item.
		/// </summary>
		public string ProposedValue
		{
			get
			{
				return proposedValue;
			}
		}

		/// <summary>
		/// Gets the TimeLine item that is being edited.
		/// </summary>
		public TimeLineItem Item
		{
			get
			{
				return item;
			}
		}

		/// <summary>
		/// If True: Cancel operation (Changes will not be done).
		/// If It's false (Default Value): Continue with the operation
		/// </summary>
		public bool Cancel
		{
			get
			{
				return cancel;
			}
			set
			{
				cancel = value;
			}
		}
	}

	/// <summary>
	/// Provides data to be used when an item is going to be edited.
	/// </summary>
	public class ItemCancelEventArgs: EventArgs
	{
		private TimeLineItem item;
		private bool cancel = false;

		internal ItemCancelEventArgs(TimeLineItem item)
			: base()
		{
			this.item = item;
		}

		/// <summary>
		/// TimeLine item involved in the operation.
		/// </summary>
		public TimeLineItem Item
		{
			get
			{
				return item;
			}
		}

		/// <summary>
		/// If True: Cancel Operation Otherwise: return false
		/// </summary>
		public bool Cancel
		{
			get
			{
				return cancel;
			}
			set
			{
				cancel = value;
			}
		}
	}

	/// <summary>
	/// Provides data to be used before a item property is edited.
	/// </summary>
	public class ItemChangeCancelEventArgs: EventArgs
	{
		private TimeLineItem item;
		private bool cancel = false;
		private ItemChange propertyChanged;
		/// <summary>
		/// Typed as object because its type depends on which property PropertyChanged names.
		/// </summary>
		private object newValue;
		
		internal ItemChangeCancelEventArgs(TimeLineItem item, ItemChange propertyChanged, object newValue)
			: base()
		{
			this.item = item;
			this.propertyChanged = propertyChanged;
			this.newValue = newValue;
		}

		/// <summary>
		/// TimeLine Item involved in the operation.
		/// </summary>
		public TimeLineItem Item
		{
			get
			{
				return item;
			}
		}

		/// <summary>
		/// TimeLine Item Property to be changed.
		/// </summary>
		public ItemChange PropertyChanged
		{
			get
			{
				return propertyChanged;
			}
		}

		/// <summary>
		/// If True: Cancel operation (Changes will not be done).
		/// If It's false (Default Value): Continue With the Operation.
		/// </summary>
		public bool Cancel
		{
			get
			{
				return cancel;
			}
			set
			{
				cancel = value;
			}
		}

		/// <summary>
		/// Item's Property new value.
		/// </summary>
		public object ProposedValue
		{
			get
			{
				return newValue;
			}
			set
			{
				newValue = value;
			}
		}
	}

	/// <summary>
	/// Provides data to be used when a TimeLine item property has been changed.
	/// </summary>
	public class ItemChangeEventArgs: EventArgs
	{
		private TimeLineItem item;
		private ItemChange propertyChanged;

		internal ItemChangeEventArgs(TimeLineItem item, ItemChange propertyChanged)
			: base()
		{
			this.item = item;
			this.propertyChanged = propertyChanged;
		}

		/// <summary>
		/// TimeLine Item involved in the operation.
		/// </summary>
		public TimeLineItem Item
		{
			get
			{
				return item;
			}
		}

		/// <summary>
		/// TimeLine Item Property to be changed.
		/// </summary>
		public ItemChange PropertyChanged
		{
			get
			{
				return propertyChanged;
			}
		}
	}

	/// <summary>
	/// Provides data for Item generic events.
	/// </summary>
	public class ItemEventArgs: EventArgs
	{
		private TimeLineItem item;

		internal ItemEventArgs(TimeLineItem item)
			: base()
		{
			this.item = item;
		}

		/// <summary>
		/// TimeLine Item involved in the operation.
		/// </summary>
		public TimeLineItem Item
		{
			get
			{
				return item;
			}
		}
	}

	/// <summary>
	/// Provides data for GroupRow generic events.
	/// </summary>
	public class FormattingGroupRowEventArgs: EventArgs
	{
		private TimeLineGroupRow groupRow = null;

		internal FormattingGroupRowEventArgs(TimeLineGroupRow groupRow)
			: base()
		{
			this.groupRow = groupRow;
		}

		/// <summary>
		/// TimeLine Group Row involved in the operation.
		/// </summary>
		public TimeLineGroupRow GroupRow
		{
			get
			{
				return groupRow;
			}
		}
	}

	/// <summary>
	/// Provides data for TimeLine Dragging Item events.
	/// </summary>
	public class ItemDragEventArgs : EventArgs
	{
		private TimeLineItem item;
		private ItemDragType dragType;
		private bool cancel = false;

		internal ItemDragEventArgs(TimeLineItem item, ItemDragType dragType)
			: base()
		{
			this.item = item;
			this.dragType = dragType;
		}

		/// <summary>
		/// Item Involved in this operation
		/// </summary>
		public TimeLineItem Item
		{
			get
			{
				return item;
			}
		}

		/// <summary>
		/// Type of Dragging
		/// </summary>
		public ItemDragType DragType
		{
			get
			{
				return dragType;
			}
		}
		
		/// <summary>
		/// If True: cancel operation (Changes will not be done).
		/// Otherwise: Continue.
		/// </summary>
		public bool Cancel
		{
			get
			{
				return cancel;
			}
			set
			{
				cancel = value;
			}
		}
	}

	/// <summary>
	/// Provides data for TimeLine Dropping Item events.
	/// </summary>
	public class DroppingItemEventArgs : EventArgs
	{
		private DateTime startTime = DateTime.MinValue;
		private DateTime endTime = DateTime.MinValue;
		private TimeLineGroupRow groupRow = null;
		private TimeLineItem item;
		private bool cancel = false;

		internal DroppingItemEventArgs(TimeLineItem item, DateTime newStart, DateTime newEnd, TimeLineGroupRow groupRow)
			: base()
		{
			this.item = item;
			this.endTime = newEnd;
			this.startTime = newStart;
			this.groupRow = groupRow;
		}

		/// <summary>
		/// Item proposed starting time.
		/// </summary>
		public DateTime ProposedStartTime
		{
			get
			{
				return startTime;
			}
		}

		/// <summary>
		/// Item proposed ending time.
		/// </summary>
		public DateTime ProposedEndTime
		{
			get
			{
				return endTime;
			}
		}

		/// <summary>
		/// Item proposed parent
		/// </summary>
		public TimeLineGroupRow ProposedGroupRow
		{
			get
			{
				return groupRow;
			}
		}

		/// <summary>
		/// TimeLine Item involved in the operation.
		/// </summary>
		public TimeLineItem Item
		{
			get
			{
				return item;
			}
		}

		/// <summary>
		/// If True: cancel operation (Changes will not be done).
		/// Otherwise: Continue.
		/// </summary>
		public bool Cancel
		{
			get
			{
				return cancel;
			}
			set
			{
				cancel = value;
			}
		}
	}

	#endregion
}
