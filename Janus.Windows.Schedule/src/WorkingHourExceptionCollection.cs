using System;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// Represents an exception to the working hours of the schedule for a date range.
	/// </summary>
	/// <seealso cref="HourRange"/>
	/// <seealso cref="ScheduleHourRange"/>
	/// <seealso cref="WorkingHourExceptionCollection"/>
	/// <seealso cref="ScheduleGroupFormatStyle.HourRange"/>
	/// <seealso cref="ScheduleFormatStyle.HourRange"/>
	[System.ComponentModel.TypeConverter(typeof(Janus.Windows.Schedule.Design.ExceptionConverter))]
	public partial class WorkingHourException : IHourLayoutOwner, Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport
	{
		private DateRange m_dateRange;
		#region ILayoutSerializationCallback Members

		string Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Identifier
		{
			// The layout identifier is the Key. An empty key gives an empty identifier.
			get { return m_key; }
		}

		bool Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}

		void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Deserialize(Janus.Windows.Common.Layouts.JanusLayoutReader info)
		{
			// Reads back what Serialize writes; a range bound that was not written stays MinValue.
			this.m_key = (string)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "Key", typeof(string), String.Empty);
			this.m_dateRange = new DateRange(
				(DateTime)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "DateRangeStart", typeof(DateTime), DateTime.MinValue),
				(DateTime)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "DateRangeEnd", typeof(DateTime), DateTime.MinValue));
			info.DeserializeObject("axu", this.m_hourRange);
			string tagType = (string)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "TagSerializableType", typeof(string), null);
			this.m_tag = Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "Tag", tagType == null ? typeof(string) : Type.GetType(tagType), null);
		}

		void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Serialize(Janus.Windows.Common.Layouts.JanusLayoutWriter info)
		{
			// Only non-default values are written. A range bound equal to DateTime.MinValue is
			// omitted, so it reads back as unset.
			if (this.m_key != String.Empty)
				info.AddValue("Key", this.m_key);
			if (this.m_dateRange.Start != DateTime.MinValue)
				info.AddValue("DateRangeStart", this.m_dateRange.Start);
			if (this.m_dateRange.End != DateTime.MinValue)
				info.AddValue("DateRangeEnd", this.m_dateRange.End);

			info.AddValue("axu", this.m_hourRange);
			// For a non-string tag the type name is stored so the tag can be rebuilt on load.
			if (this.m_tag != null)
			{
				if (this.m_tag.GetType() != typeof(string))
					info.AddValue("TagSerializableType", this.m_tag.GetType().FullName);
				if (this.m_tag.GetType().IsEnum)
				{
					int e = (int)this.m_tag;
					info.AddValue("Tag", this.m_tag);
				}
				else
				{
					if (this.m_tag.GetType() != typeof(string))
						info.AddValue("TagSerializableType", this.m_tag.GetType().FullName);
					info.AddValue("Tag", this.m_tag);
				}
			}
		}

		#endregion

		private ScheduleHourRange m_hourRange = null;
		private string m_key = "";
		private object m_tag = null;
		internal WorkingHourExceptionCollection m_collection = null;
		
		#region Ctor's

		/// <summary>
		/// Initializes a new instance of the <see cref="WorkingHourException"/> class.
		/// </summary>
		/// <param name="dateRange"></param>
		public WorkingHourException(DateRange dateRange)
		{
			m_dateRange = dateRange;
			ScheduleDayOfWeek days	= ScheduleDayOfWeek.Sunday	| ScheduleDayOfWeek.Monday		| ScheduleDayOfWeek.Tuesday	| 
									  ScheduleDayOfWeek.Wednesday| ScheduleDayOfWeek.Thursday	| ScheduleDayOfWeek.Friday	| ScheduleDayOfWeek.Saturday;
			// The default covers all days, from 0:00 to 24:00. The back reference lets hour-range
			// edits invalidate the schedule.
			m_hourRange = new ScheduleHourRange(days, TimeSpan.Zero, new TimeSpan(24,0,0));
			m_hourRange.owner = this;
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="WorkingHourException"/> class.
		/// </summary>
		public WorkingHourException() : this (new DateRange(DateTime.Today, DateTime.Today.AddDays(1))) {}

		#endregion

		#region Clone

		/// <summary>
		/// Creates a new WorkingHourException object that is a copy of the current instance.
		/// </summary>
		/// <returns>A new WorkingHourException object that is a copy of this instance.</returns>
		public WorkingHourException Clone()
		{
			// The copy starts with no collection, so it can be added anywhere. The tag is shared,
			// not copied.
			WorkingHourException hr = new WorkingHourException();
			hr.DateRange = m_dateRange;
			hr.m_hourRange = m_hourRange.Clone();
			hr.m_key = m_key;
			hr.m_tag = m_tag;
			return hr;
		}

		#endregion

		#region Proprieties

		#region Public

		/// <summary>
		/// Gets or sets the date range for the working hour exception. The WorkingHourException object will be applied when 
		/// the associated timelinebar is on a date contained in the date range. This proprierty is ignored if the object is used within the IncludeExcludeDateCollection
		/// </summary>
		/// <remarks>This property is ignored if the object is used within the IncludeExcludeDateCollection</remarks>
		[System.ComponentModel.Description("Specifies the date at which this exception occurs.")]
		public DateRange DateRange
		{
			get { return m_dateRange; }
			// Changing the range repaints the owning schedule, if there is one.
			set{ m_dateRange = value; owner(); }
		}

		/// <summary>
		/// Gets the hour range for the object.
		/// </summary>
		[System.ComponentModel.Description("Represents the object used to format the background of the rows in the Schedule control.")]
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)]
		[System.ComponentModel.TypeConverter(typeof(HourRangeConverter))]
		public ScheduleHourRange HourRange 
		{ 
			get { return m_hourRange; }
		}

		/// <summary>
		/// Gets or sets a string value used as an object's key in a collection.
		/// </summary>
		[System.ComponentModel.DefaultValue("")]
		[System.ComponentModel.Description("The key used to identify an object in a colletion.")]
		public string Key 
		{
			get { return m_key; }
			set { m_key = value; }
		}

		/// <summary>
		/// Gets an object that contains data related to the object.
		/// </summary>
		/// <remarks>This property is not used by the control.</remarks>
		[System.ComponentModel.Browsable(false)]
		public object Tag 
		{
			get { return m_tag; }
		}
		
		/// <summary>
		/// Gets the Schedule associated with the working hour exception.
		/// </summary>
		[System.ComponentModel.Browsable(false)]
		public Schedule Schedule
		{
			get 
			{
				if(m_collection != null)
					return m_collection.Schedule;
				return null;
			}
		}

		#endregion

		#region Internal

		void owner()
		{
			if (m_collection != null)
				m_collection.InvalidateSchedule();
		}

		#endregion
		#endregion

		#region IHourLayoutOwner Members

		Schedule IHourLayoutOwner.Schedule
		{
			get	{return this.Schedule;}
		}

		void IHourLayoutOwner.InvalidateHour()
		{
			if (this.Schedule != null)
			{
				this.Schedule.hourLayoutInvalid = true;
				this.Schedule.RefreshHours();
			}
		}

		#endregion
	}

	/// <summary>
	/// Represents a collection of WorkingHourException objects that are applied when using row formatting.
	/// </summary>
	/// <see cref="WorkingHourException"/>
	/// <see cref="HourRange"/>
	/// <seealso cref="ScheduleGroupFormatStyle.HourRange"/>
	/// <seealso cref="ScheduleFormatStyle.HourRange"/>
	public class WorkingHourExceptionCollection : System.Collections.CollectionBase, Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport
	{

		#region ILayoutSerializationCallback Members

		string Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Identifier
		{
			get { return null; }
		}

		bool Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}

		void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Deserialize(Janus.Windows.Common.Layouts.JanusLayoutReader info)
		{
			// All items are created first so indexes match the stored ones, then each is filled.
			// The keys run "axs0", "axs1" and so on, and the first gap ends the list.
			this.Clear();
			int count = 0;

			Janus.Windows.Common.Layouts.PropertyValue item = info["axs" + count];
			while (item != null)
			{	// No key, no value. only item indexes active in the collection prior to serialization
				WorkingHourException range = new WorkingHourException();
				// Added through InnerList, so no insert callbacks or invalidation run per item.
				// The back reference is set by hand instead.
				this.InnerList.Add(range);
				range.m_collection = this;
				count++;
				item = info["axs" + count];
			}
			count = 0;
			item = info["axs" + count];
			while (item != null)
			{
				item.DeserializeObject(this[count]);
				count++;
				item = info["axs" + count];
			}
		}

		void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Serialize(Janus.Windows.Common.Layouts.JanusLayoutWriter info)
		{
			int count = 0;
			foreach (WorkingHourException wh in this)
			{
				// Saved in list order, and loading relies on this order.
				info.AddValue("axs" + count, wh);
				count++;
			}
		}

		#endregion

		private IHourLayoutOwner m_owner = null;

		internal WorkingHourExceptionCollection(IHourLayoutOwner owner) : base()
		{
			m_owner = owner;
		}

		#region Proprieties

		/// <summary>
		/// Gets the Schedule associated with the collection
		/// </summary>
		public Schedule Schedule
		{
			get 
			{
				if (m_owner != null)
					return m_owner.Schedule;
				return null;
			}
		}

		#endregion 

		#region Methods

		/// <summary>
		/// Adds an array of WorkingHourException to the WorkingHourExceptionCollection.
		/// </summary>
		/// <param name="exceptions">The array of WorkingHourException objects to add to the collection.</param>
		/// <remarks>An error is thrown if a working hour exception already belongs to a collection.</remarks>		
		public void AddRange(WorkingHourException[] exceptions)
		{
			for (int i = 0; i < exceptions.Length; i++)
				this.Add(exceptions[i]);
		}

		/// <summary>
		/// Adds a WorkingHourException object to the WorkingHourExceptionCollection.
		/// </summary>
		/// <param name="exception">The WorkingHourException object to add to the collection.</param>
		/// <remarks>An error is thrown if the working hour exception already belongs to a collection.</remarks>		
		public void Add(WorkingHourException exception)
		{
			if (exception == null)
				throw new System.ArgumentNullException();
			
			// An item can belong to only one collection at a time. The message depends on whether
			// it is the same schedule.
			if (exception.m_collection != null)
			{
				if (exception.Schedule != this.Schedule)
					throw new System.InvalidOperationException("Working hour exceptions from one schedule can not be used in another schedule.");
				throw new System.InvalidOperationException("The working hour exception is already in the collection.");
			}
			base.List.Add(exception);
		}
		/// <summary>
		/// Determines whether the specified WorkingHourException is in the WorkingHourExceptionCollection.
		/// </summary>
		/// <param name="exception">A WorkingHourException object representing the exception to locate in the collection.</param>
		/// <returns>true if the exception is found in the collection; otherwise, false.</returns>
		public new bool Contains(WorkingHourException exception)
		{
			return base.List.Contains(exception);
		}

		/// <summary>
		/// Removes a specified WorkingHourException object from the WorkingHourExceptionCollection.
		/// </summary>
		/// <param name="exception">The WorkingHourException object to remove from the collection.</param>
		public new void Remove(WorkingHourException exception)
		{
			base.List.Remove(exception);
		}

		/// <summary>
		/// Removes all WorkingHourExceptions from the collection.
		/// </summary>
		public new void Clear()
		{
			// The i--, i++ cancel out, so index 0 is removed each pass until the list is empty.
			// Each removal goes through OnRemoveComplete.
			for (int i = 0; i < this.List.Count; i--, i++)
			{
				WorkingHourException wr = (WorkingHourException)this[i];
				this.Remove(wr);
			}
		}

		#endregion

		#region Protected

		protected override void OnRemoveComplete(int index, object value)
		{
			WorkingHourException re = (WorkingHourException)value;
			// The back reference is cleared so the item can be added to a collection again.
			re.m_collection = null;
			InvalidateSchedule();
		}

		protected override void OnInsertComplete(int index, object value)
		{
			WorkingHourException re = (WorkingHourException)value;
			re.m_collection = this;
			InvalidateSchedule();
		}

		#endregion

		#region Indexer
		
		/// <summary>
		/// Gets a WorkingHourException from the WorkingHourExceptionCollection.
		/// </summary>
		public WorkingHourException this[int index]
		{
			get
			{
				return (WorkingHourException)base.List[index];
			}
		}

		/// <summary>
		/// Gets a WorkingHourException from the WorkingHourExceptionCollection indexed by its name.
		/// </summary>
		public WorkingHourException this[string key]
		{
			get
			{
				foreach (WorkingHourException row in base.List)
				{
					if (row.Key == key)
						return row;
				}
				// Keys are compared case-sensitively and the first match wins. A missing key
				// throws instead of returning null.
				throw new System.ArgumentOutOfRangeException("The Working hour exception with the key '" + key + "' is not in the collection.");
			}
		}

		#endregion

		#region Internal

		internal void InvalidateSchedule()
		{
			if (this.Schedule != null)
			{
				this.Schedule.hourLayoutInvalid = true;			
				this.Schedule.RefreshHours();
			}
		}

		#endregion
	}
}
