/*
 * TimeLineHourRange describes a span of hours on a day of the week, with a working-time flag, an
 * optional background format style and a free tag. When an owner is set, changing the day, start,
 * end or working flag calls owner.InvalidateWorkingTime. The owner and index fields are assigned
 * from outside. Layout persistence writes only values that differ from the defaults Deserialize
 * assumes (Monday, 8:00, 17:00, working time). A non-string tag is stored with its type name so it
 * can be converted back on load.
 */
using System;
using System.ComponentModel;
using Janus.Windows.Common.Layouts;
using Janus.Windows.TimeLine.Design;

namespace Janus.Windows.TimeLine
{
	[TypeConverter(typeof(HourRangeConverter))]
	public class TimeLineHourRange : ITimeLineOwner, IJanusXmlLayoutsSupport
	{
		private string key;
		private DayOfWeek dayOfWeek = DayOfWeek.Monday;
		private TimeSpan startTime;
		private TimeSpan endTime;
		private TimeLineFormatStyle formatStyle = null;
		private bool isWorkingTime = true;
		private object tagValue;

		/// <summary>
		/// Initializes a new instance of the TimeLineHourRange class.
		/// </summary>
		public TimeLineHourRange()
		{
		}

		/// <summary>
		/// Initializes a new instance of the TimeLineHourRange class for the given days and hours.
		/// </summary>
		public TimeLineHourRange(DayOfWeek dayOfWeek, TimeSpan startTime, TimeSpan endTime)
		{
			this.dayOfWeek = dayOfWeek;
			this.startTime = startTime;
			this.endTime = endTime;
		}

		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return key; }
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			key = (string) JanusLayoutReader.GetPropertyValue(info, "Key", typeof (string), string.Empty);
			formatStyle = (TimeLineFormatStyle) JanusLayoutReader.GetPropertyValue(info, "FormatStyle", typeof (TimeLineFormatStyle), null);
			// The style read from the layout is given this range as owner, matching what Copy and
			// the FormatStyle getter do.
			if (formatStyle != null)
				formatStyle.owner = this;

			dayOfWeek = (DayOfWeek) JanusLayoutReader.GetPropertyValue(info, "DayOfWeek", typeof (DayOfWeek), DayOfWeek.Monday);
			startTime = (TimeSpan) JanusLayoutReader.GetPropertyValue(info, "StartTime", typeof (TimeSpan), new TimeSpan(8, 0, 0));
			endTime = (TimeSpan) JanusLayoutReader.GetPropertyValue(info, "EndTime", typeof (TimeSpan), new TimeSpan(17, 0, 0));
			isWorkingTime = (bool) JanusLayoutReader.GetPropertyValue(info, "IsWorkingTime", typeof (bool), true);

			// A tag with a type name is converted from its string form to that type. If the type
			// lookup or the conversion throws, the raw string is kept. A tag without a type name
			// stays a string, and a missing tag clears the value.
			string tag = (string) JanusLayoutReader.GetPropertyValue(info, "Tag", typeof (string), null);
			if (tag != null)
			{
				string typeName = (string) JanusLayoutReader.GetPropertyValue(info, "Tag.TypeName", typeof (string), null);
				if (typeName != null)
				{
					try
					{
						Type t = Type.GetType(typeName);
						tagValue = PropertyValue.ConvertValue(tag, t);
					}
					catch
					{
						tagValue = tag;
					}
				}
				else
					tagValue = tag;
			}
			else
				tagValue = null;
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			if (key != string.Empty)
				info.AddValue("Key", key);
			if (dayOfWeek != DayOfWeek.Monday)
				info.AddValue("DayOfWeek", dayOfWeek);
			// A format style that has resource values is not written to the layout.
			if (formatStyle != null && !formatStyle.HasResourceValues())
				info.AddValue("FormatStyle", formatStyle);
			if (ShouldSerializeStartTime())
				info.AddValue("StartTime", startTime);
			if (ShouldSerializeEndTime())
				info.AddValue("EndTime", endTime);
			if (isWorkingTime == false)
				info.AddValue("IsWorkingTime", isWorkingTime);
			if (tagValue != null)
			{
				// Enum and other non-string tags carry their full type name, so Deserialize can
				// convert them back; plain strings need none.
				if (tagValue.GetType().IsEnum)
				{
					info.AddValue("Tag.TypeName", tagValue.GetType().FullName);
					info.AddValue("Tag", tagValue);
				}
				else
				{
					if (tagValue.GetType() != typeof (string))
						info.AddValue("Tag.TypeName", tagValue.GetType().FullName);
					info.AddValue("Tag", tagValue);
				}
			}
		}

#region Properties
		[Description("The key used to identify an object in a colletion.")]
		[DefaultValue("")]
		public string Key
		{
			get { return key; }
			set { key = value; }
		}
#endregion

#region Miscelaneous
		/// <summary>
		/// The copy gets the day, times and key, plus a new format style built from this one and
		/// owned by the copy. Its owner and index stay at the detached defaults.
		/// </summary>
		internal TimeLineHourRange Copy()
		{
			TimeLineHourRange t = new TimeLineHourRange();
			t.dayOfWeek = dayOfWeek;
			t.endTime = endTime;
			if (formatStyle != null)
			{
				t.formatStyle = new TimeLineFormatStyle(formatStyle);
				t.formatStyle.owner = t;
			}
			t.key = key;
			t.startTime = startTime;
			return t;
		}
#endregion

		[DefaultValue(DayOfWeek.Monday)]
		[TypeConverter(typeof(Janus.Windows.TimeLine.Design.FlagsEnumConverter))]
		[Editor(typeof(Janus.Windows.TimeLine.Design.FlagsEnumEditor), typeof(System.Drawing.Design.UITypeEditor))]
		public DayOfWeek DayOfWeek
		{
			get { return dayOfWeek; }
			set
			{
				if (value != dayOfWeek)
				{
					dayOfWeek = value;
					OnWorkingTimeChanged();
				}
			}
		}

		[Description("Specifies the minimum time for the rows that will be formatted.")]
		public TimeSpan StartTime
		{
			get { return startTime; }
			set
			{
				if (startTime != value)
				{
					startTime = value;
					OnWorkingTimeChanged();
				}
			}
		}

		public bool ShouldSerializeStartTime()
		{
			// The 8:00 default here matches the fallback used in Deserialize, so a value omitted
			// on save comes back unchanged.
			return !startTime.Equals(new TimeSpan(8, 0, 0));
		}

		public void ResetStartTime()
		{
			if (ShouldSerializeStartTime())
				StartTime = new TimeSpan(8, 0, 0);
		}

		[Description("Specifies the maximum time for the rows that will be formatted.")]
		public TimeSpan EndTime
		{
			get { return endTime; }
			set
			{
				if (endTime != value)
				{
					endTime = value;
					OnWorkingTimeChanged();
				}
			}
		}

		public bool ShouldSerializeEndTime()
		{
			// The 17:00 default here matches the Deserialize fallback for EndTime.
			return !endTime.Equals(new TimeSpan(17, 0, 0));
		}

		public void ResetEndTime()
		{
			if (ShouldSerializeEndTime())
				EndTime = new TimeSpan(17, 0, 0);
		}

		[Description("The TimeLineFormatStyle object used to draw the background of the TimeLine in the specified hour range.")]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TimeLineFormatStyle FormatStyle
		{
			get
			{
				// The style is created on first read, owned by this range with no predefined
				// style. Reading the property therefore makes ShouldSerializeFormatStyle consider
				// a style present.
				if (formatStyle == null)
					formatStyle = new TimeLineFormatStyle(this, Janus.Windows.TimeLine.PredefinedStyle.None);
				return formatStyle;
			}
		}

		[Description("Specifies whether this hour range should be consider as working time.")]
		[DefaultValue(true)]
		[Localizable(true)]
		public bool IsWorkingTime
		{
			get { return isWorkingTime; }
			set
			{
				if (isWorkingTime != value)
				{
					isWorkingTime = value;
					OnWorkingTimeChanged();
				}
			}
		}

		[Browsable(false)]
		public object Tag
		{
			get { return tagValue; }
			set
			{
				// The tag does not affect working time, so the owner is not notified.
				if (tagValue != value)
				{
					tagValue = value;
				}
			}
		}

		public void ResetFormatStyle()
		{
			FormatStyle.Reset();
		}

		public bool ShouldSerializeFormatStyle()
		{
			if (formatStyle == null)
				return false;

			// A style owned by this range that has resource values is skipped, which is consistent
			// with Serialize.
			if (formatStyle.owner == this && formatStyle.HasResourceValues())
				return false;

			return true;
		}

#region Internal members
		internal int index = -1;
		internal IHourRangeOwner owner;

		/// <summary>
		/// Lets the owner recompute working time after day, time or working-flag changes. A range
		/// without an owner does nothing.
		/// </summary>
		private void OnWorkingTimeChanged()
		{
			if (owner != null)
				owner.InvalidateWorkingTime();
		}

		TimeLine ITimeLineOwner.TimeLine
		{
			get { return (owner == null) ? null : owner.TimeLine; }
		}
#endregion
	}
}
