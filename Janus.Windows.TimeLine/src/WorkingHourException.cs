using System;
using System.ComponentModel;
using Janus.Windows.Common.Layouts;
using System.Windows.Forms;
using Janus.Windows.TimeLine.Design;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Represents an exception to the working hours for a range of dates.
	/// </summary>
	[
	TypeConverter(typeof(Janus.Windows.TimeLine.Design.ExceptionConverter))	
	]
	public partial class WorkingHourException : IHourRangeOwner, IJanusXmlLayoutsSupport
	{
		DateRange dateRangeValue;
		TimeLineHourRange hourRangeValue = null;
		string keyValue = "";
		object valueValue = null;				
		
		internal WorkingHourExceptionCollection collection = null;
		
		/// <summary>
 		/// Initializes a new instance of the WorkingHourException class.
		/// </summary>
		/// <param name="dateRange"></param>
		public WorkingHourException(DateRange dateRange)
		{
			// The default hour range covers all seven days from 0:00 to 24:00, and it points back
			// to this exception.
			this.dateRangeValue = dateRange;
			
			// Implicit hour ranges.
			DayOfWeek days = DayOfWeek.Sunday | DayOfWeek.Monday | DayOfWeek.Tuesday
				| DayOfWeek.Wednesday | DayOfWeek.Thursday | DayOfWeek.Friday | DayOfWeek.Saturday;

			this.hourRangeValue = new TimeLineHourRange(days, TimeSpan.Zero, new TimeSpan(24, 0, 0));
			this.hourRangeValue.owner = this;
		}
        /// <summary>
		/// Initializes a new instance of the WorkingHourException class.
		/// </summary>
		public WorkingHourException() : this(new DateRange(DateTime.Today, DateTime.Today.AddDays(1)))
		{
		}

		/// <summary>
		/// Gets or sets the date at which this exception occurs.
		/// </summary>
		[Description("Specifies the date at which this exception occurs.")]
		public DateRange DateRange
		{
			get { return this.dateRangeValue; }
            set
			{
				// Changing the range notifies the owning collection; changing the key does not.
				this.dateRangeValue = value;
                NotifyCollection();
			}
		}

		/// <summary>
		///  Gets the hours in each day at which work occurs.
		/// </summary>
		[
		Description("Represents the object used to format the background of the rows in the TimeLine control."),
		TypeConverter(typeof(Design.HourRangeConverter)),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public TimeLineHourRange HourRange
		{
            get { return this.hourRangeValue; }
		}

		/// <summary>
		/// Gets or sets the key used to identify the exception in a collection.
		/// </summary>
		[ 
		Description("The key used to identify an object in a colletion."),
		DefaultValue("")
		]
		public string Key
		{
			get { return this.keyValue;	}
			set 
			{ 
				this.keyValue = value;
			}
		}

		[
		Browsable(false)
		]
		public object Tag
		{
			get { return this.valueValue; }
		}
		[
			Browsable(false)
		]
		public TimeLine TimeLine
		{
			// An exception that is not in a collection has no TimeLine, so invalidation does
			// nothing.
			get
			{
				if (collection != null)
					return collection.TimeLine;
				return null;
			}
		}

		private void NotifyCollection()
		{
			if (collection != null)
				collection.OnCollectionChanged();
		}

		TimeLine IHourRangeOwner.TimeLine
		{
			get
			{
				return this.TimeLine;
			}
		}

		void IHourRangeOwner.InvalidateWorkingTime()
		{
			if (this.TimeLine != null)
				this.TimeLine.Invalidate();
		}

		/// <summary>
		/// The key identifies this entry in saved layouts.
		/// </summary>
		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return Key; }
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			// Reads back what Serialize writes; a range end that was not written stays MinValue.
			this.keyValue = (string) JanusLayoutReader.GetPropertyValue(info, "Key", typeof(string), string.Empty);
			this.dateRangeValue = new DateRange(
				(DateTime) JanusLayoutReader.GetPropertyValue(info, "DateRangeStart", typeof(DateTime), DateTime.MinValue),
				(DateTime) JanusLayoutReader.GetPropertyValue(info, "DateRangeEnd", typeof(DateTime), DateTime.MinValue));
			info.DeserializeObject("HourRange", this.hourRangeValue);
			string tagType = (string) JanusLayoutReader.GetPropertyValue(info, "TagSerializableType", typeof(string), null);
			this.valueValue = JanusLayoutReader.GetPropertyValue(info, "Tag", tagType == null ? typeof(string) : Type.GetType(tagType), null);
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			if (Key != String.Empty)
				info.AddValue("Key", Key);
			// Range ends equal to DateTime.MinValue are not written.
			if (this.DateRange.Start != DateTime.MinValue)
				info.AddValue("DateRangeStart", this.DateRange.Start);
			if (this.DateRange.End != DateTime.MinValue)
				info.AddValue("DateRangeEnd", this.DateRange.End);
			// The hour range is always written, even when it is the implicit whole-week range.
			info.AddValue("HourRange", this.hourRangeValue);
			// For a Tag that is not a string, its full type name is written next to the value.
			if (this.valueValue != null)
			{
				if (this.valueValue.GetType() != typeof(string))
					info.AddValue("TagSerializableType", this.valueValue.GetType().FullName);
				//
				if (this.valueValue.GetType().IsEnum)
				{
					int val = (int) this.valueValue;
					info.AddValue("Tag", this.valueValue);
				}
				else
				{
					if (this.valueValue.GetType() != typeof(string))
						info.AddValue("TagSerializableType", this.valueValue.GetType().FullName);
					//
					info.AddValue("Tag", this.valueValue);
				}
			}
		}
	}
}
