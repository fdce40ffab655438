namespace Janus.Windows.TimeLine
{
    using System;
    using System.Collections;
    using System.Reflection;
    using Janus.Windows.Common.Layouts;
    using System.ComponentModel;
    using System.Drawing;
    using System.Data;
    using System.Windows.Forms;
    
    /// <summary>
    /// Represents an item that has a text, a start- and end time and can be displayed by a <see cref="TimeLine"/>.
    /// </summary>
    public class TimeLineItem : ITimeLineOwner, ITimeLineObject, IJanusXmlLayoutsSupport
    {
        private TimeLineFormatStyle formatStyle;

        private TimeLineFormatStyle itemBarFormatStyle;

        string IJanusXmlLayoutsSupport.Identifier
        {
            get
            {
                return this.key;
            }
        }

        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get
            {
                return false;
            }
        }

        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            // Only values that differ from the defaults used in Deserialize are written, so a
            // missing entry reads back as that default.
            if (this.Text != "")
                info.AddValue("Text", this.text);
            if (this.allDayEvent)
                info.AddValue("AllDayEvent", this.allDayEvent);
            if (this.EndTime != DateTime.MinValue)
                info.AddValue("EndTime", this.endTime);
            if (this.ShouldSerializeFormatStyle())
                info.AddValue("FormatStyle", this.formatStyle);
            if (this.image != null)
                info.AddValue("Image", this.image);
            if (this.imageIndex != -1)
                info.AddValue("ImageIndex", this.imageIndex);
            if (this.toolTipText != "")
                info.AddValue("ToolTipText", this.toolTipText);
            if (this.ShouldSerializeItemBarFormatStyle())
                info.AddValue("ItemBarFormatStyle", this.itemBarFormatStyle);
            if (this.key != "")
                info.AddValue("Key", this.key);
            if (this.StartTime != DateTime.MinValue)
                info.AddValue("StartTime", this.startTime);
            if (this.comments != "")
                info.AddValue("Comments", this.comments);

            // Custom field values are numbered by the field's position among all fields, not among
            // custom fields only. A gap in the numbers is expected.
            if (this.TimeLine != null)
            {
                int cnt = 0;
                foreach (TimeLineField f in this.TimeLine.Fields)
                {
                    if (f.DataMemberMapping == DataMemberMapping.Custom)
                    {
                        // Null values are skipped, so a null custom field is not written at all.
                        object v = this.TimeLine.GetItemFieldValue(this, f);
                        if (v != null)
                            info.AddValue("CustomField" + cnt.ToString(), v);
                    }
                    cnt++;
                }
            }

            if (this.tag != null)
            {
                // The type name is stored only for non-string tags, so Deserialize can convert the
                // stored value back. A string tag needs no conversion.
                if (this.tag is String == false)
                    info.AddValue("TagTypeName", this.tag.GetType().FullName);
                info.AddValue("Tag", this.tag);
            }
        }

        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {
            this.text = (String)JanusLayoutReader.GetPropertyValue(info, "Text", typeof(String), "");
            this.allDayEvent = (bool)JanusLayoutReader.GetPropertyValue(info, "AllDayEvent", typeof(bool), false);
            this.endTime = (DateTime)JanusLayoutReader.GetPropertyValue(info, "EndTime", typeof(DateTime), DateTime.MinValue);
            this.toolTipText = (String)JanusLayoutReader.GetPropertyValue(info, "ToolTipText", typeof(String), "");
            // This reads into the lazily created FormatStyle. Unlike the item bar style, the
            // existing style is not recreated first.
            info.DeserializeObject("FormatStyle", this.FormatStyle);
            this.image = (Image)JanusLayoutReader.GetPropertyValue(info, "Image", typeof(Image), null);
            this.imageIndex = (int)JanusLayoutReader.GetPropertyValue(info, "ImageIndex", typeof(int), -1);
            this.comments = (string)JanusLayoutReader.GetPropertyValue(info, "Comments", typeof(string), "");
			// The style is cleared so that the ItemBarFomatStyle getter below creates a fresh one
			// before the layout values are read into it.
			this.itemBarFormatStyle = null;
			
            info.DeserializeObject("ItemBarFormatStyle", this.ItemBarFomatStyle);
            this.key = (string)JanusLayoutReader.GetPropertyValue(info, "Key", typeof(string), "");
            this.startTime = (DateTime)JanusLayoutReader.GetPropertyValue(info, "StartTime", typeof(DateTime), DateTime.MinValue);
            // Duration is recomputed from the raw fields. It is negative if the stored end time is
            // earlier than the start time.
            this.duration = (TimeSpan)this.endTime.Subtract(this.startTime);

            object tag = JanusLayoutReader.GetPropertyValue(info, "Tag", typeof(object), null);
            if (tag != null)
            {
                string tagTypeName = (string)JanusLayoutReader.GetPropertyValue(info, "TagTypeName", typeof(string), null);
                if (tagTypeName != null)
                {
                    try
                    {
                        // If the type cannot be resolved or the conversion throws, the raw value
                        // read from the layout is kept as the tag.
                        Type type = Type.GetType(tagTypeName);
                        this.tag = PropertyValue.ConvertValue(tag.ToString(), type);
                    }
                    catch
                    {
                        this.tag = tag;
                    }
                }
                else
                {
                    this.tag = tag;
                }
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the TimeLineItem is an all-day event.
        /// </summary>
        [Description("Specifies whether the TimeLineItem is an all-day event.")]
        public bool AllDayEvent
        {
            get
            {
                // A stored all-day flag reads as false when either bound has a time of day, such
                // as after a later StartTime or EndTime change.
                if (this.allDayEvent == true)
                {
                    if (this.StartTime.TimeOfDay != TimeSpan.Zero || this.EndTime.TimeOfDay != TimeSpan.Zero)
                        return false;
                }
                return this.allDayEvent;
            }
            set
            {
                // Setting true is always applied, even when already true, so the bounds are
                // snapped to midnight again.
                if (this.AllDayEvent != value || value == true)
                {
                    this.allDayEvent = value;
                    if (this.allDayEvent == true)
                    {
                        // Example: 10:30 on day D to 14:00 on D gives D 00:00 to D+1 00:00.
                        this.StartTime = this.StartTime.Date;
                        if (this.EndTime.TimeOfDay != TimeSpan.Zero || this.EndTime <= this.StartTime)
                            this.EndTime = this.EndTime.Date.AddDays(1);
                    }
                    else
                    {
                        // Clearing the flag leaves a zero-length item at the start time.
                        this.EndTime = this.startTime;
                    }
                }
            }
        }

        private bool allDayEvent = false;
        private object tag = null;
        internal int indexInCollection = -1;
        /// <summary>
        /// The item's position in a TimeLineItemCollection that is not the public Items (set by that collection).
        /// </summary>
        internal int ownerIndex = -1;
        private Image image = null;
        private int imageIndex = -1;
        private bool visible = true;
        private int rowHeight = 0;
        internal object[] _dataValues = null;
        internal TimeSpan duration = TimeSpan.Zero;
        private DateTime startTime = DateTime.MinValue;
        private DateTime endTime = DateTime.MinValue;
        private string text = "";
        private string toolTipText = "";
        private string comments = "";
        private bool drawFromRow = true;
        private TimeLineItem boundItem = null;
        private string key = "";
        internal TimeLineItemCollection list = null;
        private double minimumDuration = 0;
        /// <summary>
        /// This holds the layout computed for drawing. Width and ItemBarRectangle read from it.
        /// </summary>
        internal RectangleF proposedLayoutRectangle = Rectangle.Empty;
        private int rowItemWidth = 0;
        internal bool selected = false;
        private double _span = 0;
        private int scrollLeft = 0;
        private double _secondMinimumDuration = 0;
        private double _realDuration = 0;
        private int scrollTop = 0;

        // Placement on the timescale, set by the TimeLine's lane pass (Record_Collect) and read
        // when the items are laid out: the group level of the item's rows, its left edge and the
        // right edge of its label or bar in intervals from MinDate, its lane within the group and
        // the display index of the group's first lane.
        internal int GroupIndex = 0;
        internal double Position = 0;
        internal double LaneEnd = 0;
        internal int Lane = 0;
        internal int FirstRow = 0;
        /// <summary>
        /// The blink state of the item the TimeLine's timer points at.
        /// </summary>
        internal bool TimerElapsed = false;
        // Drag state: the laid-out position and span moved with the pointer, the pixel left and
        // width of a resized item and the group level it is dragged to.
        internal double DragPosition = 0;
        internal double DragEndPosition = 0;
        internal double DragDuration = 0;
        internal double DragWidth = 0;
        internal int DragLeft = 0;
        internal int DragGroupLevel = -1;
        internal int DragLevelOffset = 0;

        /// <summary>
        /// Level of the item's rows: one below the group they sit in.
        /// </summary>
        /// <summary>
        /// True when the item has text for its label.
        /// </summary>
        internal bool HasCaption
        {
            get { return this.Text != null && this.Text.Length > 0; }
        }

        internal int Level
        {
            get { return this.GroupIndex + 1; }
        }

        /// <summary>
        /// Puts the drag state back to the laid-out position, as when a drop is refused.
        /// </summary>
        internal void ReverseDragValues()
        {
            this.DragPosition = this.Position;
            this.DragEndPosition = this.Position + this.RealDuration;
            this.DragDuration = this.RealDuration;
            this.DragWidth = this.RowItemWidth;
            this.DragLeft = (int)this.proposedLayoutRectangle.Left;
            this.DragGroupLevel = -1;
            this.DragLevelOffset = 0;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="TimeLineItem"/> class.
        /// </summary>
        public TimeLineItem()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="TimeLineItem"/> class with a start time and a text.
        /// </summary>
        /// <param name="startTime">The starting date and time of the item.</param>
        /// <param name="text">The text of the item.</param>
        public TimeLineItem(DateTime startTime, string text)
        {
            this.StartTime = startTime;
            this.text = text;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="TimeLineItem"/> class with a start time, an end time, a text and an image index.
        /// </summary>
        /// <param name="startTime">The starting date and time of the item.</param>
        /// <param name="endTime">The ending date and time of the item.</param>
        /// <param name="text">The text of the item.</param>
        /// <param name="imageIndex">The index of the image associated with the item.</param>
        public TimeLineItem(DateTime startTime, DateTime endTime, string text, int imageIndex)
        {
            // The start is set through the field, so no change events fire, and EndTime below
            // compares against it.
            this.startTime = startTime;
            // The EndTime setter moves the start back to the end if the end is earlier.
            this.EndTime = endTime;
            this.text = text;
            this.imageIndex = imageIndex;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="TimeLineItem"/> class with a start time, an end time and a text.
        /// </summary>
        /// <param name="startTime">The starting date and time of the item.</param>
        /// <param name="endTime">The ending date and time of the item.</param>
        /// <param name="text">The text of the item.</param>
        public TimeLineItem(DateTime startTime, DateTime endTime, string text) : this(startTime, endTime, text, -1)
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="TimeLineItem"/> class with a start time and an end time.
        /// </summary>
        /// <param name="startTime">The starting date and time of the item.</param>
        /// <param name="endTime">The ending date and time of the item.</param>
        public TimeLineItem(DateTime startTime, DateTime endTime) : this(startTime, endTime, "", -1)
        {
        }

        /// <summary>
        /// Gets or sets an object that contains data about the TimeLineItem.
        /// </summary>
        [Browsable(false)]
		public object Tag
		{
			get
			{
				return this.tag;
			}
			set
			{
				this.tag = value;
			}
		}

        /// <summary>
        /// Gets the width of the item.
        /// </summary>
        public float Width
        {
            get
            {
                return this.proposedLayoutRectangle.Width;
            }
        }

        /// <summary>
        /// Gets the index of the item in a underlying collection of <see cref="TimeLineItem"/> objects.
        /// </summary>
        [DefaultValue(-1), Browsable(false)]
        public int Index
        {
            get { return this.indexInCollection; }
        }

        /// <summary>
        /// Sets the custom field based on its identifier.
        /// </summary>
        /// <param name="field">A <see cref="TimeLineField"/> object that identifies custom field.</param>
        /// <param name="value">A new value for item's field.</param>
        public void SetValue(TimeLineField field, object value)
        {
            if (this.TimeLine != null)
                this.TimeLine.SetItemFieldValue(this, field, value);
        }

        /// <summary>
        /// Gets or sets an <see cref="Image"/> associated with the TimeLineItem.
        /// </summary>
        public Image Image
        {
            get
            {
                return this.image;
            }
            set
            {
                if (this.image != value)
                {
                    this.image = value;
                    this.RefreshTimeLine();
                }
            }
        }

        /// <summary>
        /// Gets or sets an index of an <see cref="Image"/> that is associated with a TimeLineItem.
        /// </summary>
        public int ImageIndex
        {
            get
            {
                return this.imageIndex;
            }
            set
            {
                if (this.imageIndex != value)
                {
                    this.imageIndex = value;
                    this.RefreshTimeLine();
                }
            }
        }

        internal bool Visible_
        {
            get { return this.visible; }
            set { this.visible = value; }
        }

        /// <summary>
        /// Sets the custom field based on its identifier.
        /// </summary>
        /// <param name="fieldKey">A key of <see cref="TimeLineField"/> object that identifies custom field.</param>
        /// <param name="value">A new value for item's field.</param>
        public void SetValue(string fieldKey, object value)
        {
            if (this.TimeLine != null)
                this.TimeLine.SetItemFieldValue(this, fieldKey, value);
        }

        ItemType ITimeLineObject.ItemType
        {
            get { return ItemType.TimeLineItem; }
        }

        TimeLineGroupRow ITimeLineObject.GroupRow
        {
            get { return null; }
        }

        bool ITimeLineObject.Selected
        {
            get { return this.selected; }
        }

        TimeLineItem ITimeLineObject.Item
        {
            get { return this; }
        }

        internal int RowHeight
        {
            get { return this.rowHeight; }
            set { this.rowHeight = value; }
        }

        /// <summary>
        /// Sets the custom field based on its zero-based column index.
        /// </summary>
        /// <param name="fieldIndex">Zero-based column index.</param>
        /// <param name="value">A new value for item's field.</param>
        public void SetValue(int fieldIndex, object value)
        {
            if (this.TimeLine != null)
                this.TimeLine.SetItemFieldValue(this, fieldIndex, value);
        }

        internal object GetGroupFieldValue(int fieldIndex)
        {
            // Cached row values, when present, take precedence over a lookup through the TimeLine
            // groups.
            if (this._dataValues != null)
                return this._dataValues[fieldIndex];
                        
            // Any failure here, such as no TimeLine or a bad group index, yields null.
            try
            {
                TimeLineField field = this.TimeLine.Groups[fieldIndex].Field;
                return this.GetValue(field);
            }
            catch
            {
            }
        
            return null;
        }
        
        internal object GetGroupValue(TimeLineGroup group)
        {
            object val = GetGroupFieldValue(group.index);
            switch(group.GroupInterval)
            {
                case GroupInterval.Text:
                    return GetTextGroupValue(val, group);
					
                case GroupInterval.Alphabetical:
                    // Null values give an empty string rather than GroupEmptyString.
                    if (Utilities.IsNullValue(val) == false)
                    {
                        string text = GetTextGroupValue(val, group);
                        // Only the first character of the formatted text is kept. Example: "Apple"
                        // gives "A".
                        if (text.Length > 1)
                            text = text.Substring(0,1);
                        return text;
                    }
                    return "";
			
                case GroupInterval.Date:
                    object date = GetGroupDate(val);
                    if (date != null)
                    {
                        return ((DateTime)date).Date;
                    }
                    return null;
			
                case GroupInterval.Month:
                    date = GetGroupDate(val);
                    if (date != null)
                    {
                        DateTime dt = (DateTime)date;
                        return new DateTime(dt.Year, dt.Month, 1);
                    }
                    return null;
			
                case GroupInterval.Quarter:
                    date = GetGroupDate(val);
                    if (date != null)
                    {
                        DateTime dt = (DateTime)date;
                        // Snaps to the first month of the quarter. Example: August (8) gives
                        // ((8-1)/3)*3+1 = 7, so July 1.
                        return new DateTime(dt.Year, (((dt.Month-1)/3)*3)+1, 1);
                    }
                    return null;
			
                case GroupInterval.Year:
                    date = GetGroupDate(val);
                    if (date != null)
                    {
                        DateTime dt = (DateTime)date;
                        return new DateTime(dt.Year, 1, 1);
                    }
                    return null;
			
                case GroupInterval.Hour:
                    date = GetGroupDate(val);
                    if (date != null)
                    {
                        DateTime dt = (DateTime)date;
                        return new DateTime(dt.Year, dt.Month, dt.Day, dt.Hour, 0, 0);
                    }
                    return null;
			
                case GroupInterval.Minute:
                    date = GetGroupDate(val);
                    if (date != null)
                    {
                        DateTime dt = (DateTime)date;
                        return new DateTime(dt.Year, dt.Month, dt.Day, dt.Hour, dt.Minute, 0);
                    }
                    return null;
			
                case GroupInterval.Second:
                    date = GetGroupDate(val);
                    if (date != null)
                    {
                        DateTime dt = (DateTime)date;
                        return new DateTime(dt.Year, dt.Month, dt.Day, dt.Hour, dt.Minute, dt.Second);
                    }
                    return null;
            }
 
		// Any interval not listed above groups by the raw field value.
		return val;
      }
      
      internal string GetTextGroupValue(object groupValue, TimeLineGroup group)
      {
          if (group == null)
              return "";
          TimeLineField f = group.Field;
          // If a value list replaces values, it decides the text. Unlisted values fall back to
          // ToString, or to GroupEmptyString when null.
          if (f.ValueList != null && f.ValueList.ReplaceValues)
          {
              TimeLineValueListItem vli = f.ValueList[groupValue];
              if (vli == null)
              {
                  if (Utilities.IsNullValue(groupValue))
                      return f.GroupEmptyString;
                  else
                      return groupValue.ToString();
              }
              else
              {
                  return vli.Text;
              }
          }
          if (Utilities.IsNullValue(groupValue))
              return f.GroupEmptyString;
          if (group.GroupFormatMode == FormatMode.UseIFormattable)
          {
              // Formatting uses the application's current culture, not the thread culture.
              if (typeof(IFormattable).IsAssignableFrom(groupValue.GetType()))
                  return ((IFormattable)groupValue).ToString(group.GroupFormatString, Application.CurrentCulture);
              else
                  return groupValue.ToString();
          }
          if (group.GroupFormatString.Length > 0)
              return string.Format(group.GroupFormatString, groupValue);
          else
              return groupValue.ToString();
      }
      
      internal object GetGroupDate(object groupValue)
      {
          if (groupValue is System.DateTime)
              return groupValue;
          
          object ret = null;
          if (Utilities.IsNullValue(groupValue) == false && groupValue is System.DateTime == false)
          {
              try
              {
                  // Values that cannot be converted give null, so they fall into the null group.
                  ret = Convert.ToDateTime(groupValue);
              }
              catch {}
          }
          else
          {
              ret = null;
          }
          
          return ret;
      }

        /// <summary>
        /// Gets a value from custom field based on its identifier.
        /// </summary>
        /// <param name="field">A <see cref="TimeLineField"/> object that identifies custom field.</param>
        public object GetValue(TimeLineField field)
        {
            if (this.TimeLine != null)
                return this.TimeLine.GetItemFieldValue(this, field);
            return null;
        }

        /// <summary>
        /// Gets a value from custom field based on its identifier.
        /// </summary>
        /// <param name="fieldKey">A key of <see cref="TimeLineField"/> object that identifies custom field.</param>
        public object GetValue(string fieldKey)
        {
            if (this.TimeLine != null)
                return this.TimeLine.GetItemFieldValue(this, fieldKey);
            return null;
        }

        /// <summary>
        /// Gets a value from custom field based on its zero-based column index.
        /// </summary>
        /// <param name="fieldIndex">Zero-based column index.</param>
        public object GetValue(int fieldIndex)
        {
            if (this.TimeLine != null)
                return this.TimeLine.GetItemFieldValue(this, fieldIndex);
            return null;
        }

        /// <summary>
        /// Gets a style setting associated with the bar of a TimeLineItem.
        /// </summary>
        public TimeLineFormatStyle ItemBarFomatStyle
        {
            get
            {
                // The style is created lazily on first read. Reading it alone does not make it
                // serialize, because ShouldSerialize also needs it to be non-reset.
                if (this.itemBarFormatStyle == null)
                    this.itemBarFormatStyle = new TimeLineFormatStyle(this, PredefinedStyle.None);
                return this.itemBarFormatStyle;
            }
        }

        /// <summary>
        /// Resets an <see cref="ItemBarFomatStyle"/> property to its default value.
        /// </summary>
        public void ResetItemBarFormatStyle()
        {
            if (this.itemBarFormatStyle != null)
                this.itemBarFormatStyle = null;
        }

        /// <summary>
        /// Indicates whether to persist <see cref="ItemBarFomatStyle"/> property values.
        /// </summary>
        public bool ShouldSerializeItemBarFormatStyle()
        {
            return this.itemBarFormatStyle != null && this.itemBarFormatStyle.IsResourceEmpty() == false;
        }
            
        /// <summary>
        /// Gets a style setting associated with a TimeLineItem.
        /// </summary>
        public TimeLineFormatStyle FormatStyle
        {
            get
            {
                if (this.formatStyle == null)
                    this.formatStyle = new TimeLineFormatStyle(this, PredefinedStyle.None);
                return this.formatStyle;
            }
        }

        /// <summary>
        /// Resets a <see cref="FormatStyle"/> property to its default value.
        /// </summary>
        public void ResetFormatStyle()
        {
            if (this.formatStyle != null)
                this.formatStyle = null;
        }

        /// <summary>
        /// Indicates whether to persist <see cref="FormatStyle"/> property values.
        /// </summary>
        public bool ShouldSerializeFormatStyle()
        {
            return this.formatStyle != null && this.formatStyle.IsResourceEmpty() == false;
        }

        /// <summary>
        /// Gets or sets a timespan value that specifies the duration of a TimeLineItem.
        /// </summary>
        public TimeSpan Duration
        {
            get
            {
                try
                {
                    // An end at or before the start reports zero, even when the fields hold a
                    // negative difference.
                    if (this.endTime <= this.startTime)
                        return TimeSpan.Zero;
                    this.duration = this.endTime.Subtract(this.startTime);
                    return this.duration;
                }
                catch
                {
                    // Subtract can overflow for extreme DateTime values; MinValue reports that
                    // case.
                    return TimeSpan.MinValue;
                }
            }
            set
            {
                if (this.duration != value)
                {
                    this.duration = value;
                    // The setter always moves the end, never the start. Example: start 09:00 with
                    // a 2-hour duration gives end 11:00.
                    this.EndTime = this.startTime.AddTicks(this.duration.Ticks);
                    this.RefreshTimeLine();
                }
            }
        }

        /// <summary>
        /// Gets or sets the starting date and time of the TimeLineItem.
        /// </summary>
        public DateTime StartTime
        {
            get
            {
                // When a start-time member is mapped, a non-MinValue bound value overwrites the
                // cached field on every read.
                if (this.TimeLine != null && this.TimeLine.StartTimeMember != "")
                {
                    DateTime dt = this.TimeLine.GetStartTimeValue(this);
                    if (dt != DateTime.MinValue)
                        this.startTime = dt;
                }

                return this.startTime;
            }
            set
            {
                if (this.startTime != value)
                {
                    ItemChangeCancelEventArgs args = new ItemChangeCancelEventArgs(this, ItemChange.StartTime, value);
                    this.OnItemChanging(args);
                    if (args.Cancel)
                        return;
                    // Handlers may replace the proposed value. It must stay a DateTime.
                    value = (DateTime)args.ProposedValue;
                    // A start later than the end is applied only when no end is set yet, and then
                    // the end is set to match. Otherwise the field is unchanged, yet SetValue and
                    // the change events below still run with the proposed value.
                    if (value > this.endTime)
                    {
                        if (this.endTime == DateTime.MinValue)
                        {
                            this.startTime = value;
                            this.EndTime = value;
                        }
                    }
                    else
                        this.startTime = value;

                    if (this.TimeLine != null)
                    {
                        this.TimeLine.SetItemFieldValue(this, this.TimeLine.GetStartTimeMember(), value);
                        this.TimeLine.ProcessItemChange(this.list, this, EditType.Change);
                    }
                    this.OnItemChanged(ItemChange.StartTime);
                }
            }
        }

        internal void OnItemChanged(ItemChange change)
        {
            if (this.TimeLine != null)
                this.TimeLine.RaiseItemChanged(this, change);
        }

        internal void OnItemChanging(ItemChangeCancelEventArgs args)
        {
            if (this.TimeLine != null)
                this.TimeLine.RaiseItemChanging(args);
        }

        /// <summary>
        /// Gets or sets the ending date and time of the TimeLineItem.
        /// </summary>
        public DateTime EndTime
        {
            get
            {
                if (this.TimeLine != null && this.TimeLine.EndTimeMember != "")
                {
                    DateTime dt = this.TimeLine.GetEndTimeValue(this);
                    if (dt != DateTime.MinValue)
                        this.endTime = dt;
                }
                return this.endTime;
            }
            set
            {
                if (this.endTime != value)
                {
                    ItemChangeCancelEventArgs args = new ItemChangeCancelEventArgs(this, ItemChange.EndTime, value);
                    this.OnItemChanging(args);
                    if (args.Cancel)
                        return;
                    value = (DateTime)args.ProposedValue;
                    // An end earlier than the start pulls the start back to the same instant. The
                    // end field is set first so the StartTime setter sees a valid range.
                    if (value < this.startTime)
                    {
                        this.endTime = value;
                        this.StartTime = value;
                    }
                    else
                        this.endTime = value;
                    
                    if (this.TimeLine != null)
                    {
                        this.TimeLine.SetItemFieldValue(this, this.TimeLine.GetEndTimeMember(), value);
                        this.TimeLine.ProcessItemChange(this.list, this, EditType.Change);
                    }
                    this.OnItemChanged(ItemChange.EndTime);
                }
            }
        }

        /// <summary>
        /// Gets or sets the text of the TimeLineItem.
        /// </summary>
        public string Text
        {
            get
            {
                if (this.TimeLine != null && this.TimeLine.TextMember != "")
                {
                    string text = this.TimeLine.GetTextValue(this);
                    // An empty bound text does not overwrite the cached text.
                    if (text != String.Empty)
                        this.text = text;
                }
                return this.text;
            }
            set
            {
                if (this.text != value)
                {
                    ItemChangeCancelEventArgs args = new ItemChangeCancelEventArgs(this, ItemChange.Text, value);
                    this.OnItemChanging(args);
                    if (args.Cancel)
                        return;
                    value = (string)args.ProposedValue;
                    this.text = value;
                    if (this.TimeLine != null)
                    {
                        this.TimeLine.SetItemFieldValue(this, this.TimeLine.GetTextMember(), value);
                        this.TimeLine.ProcessItemChange(this.list, this, EditType.Change);
                    }
                    this.OnItemChanged(ItemChange.Text);
                }
            }
        }

        /// <summary>
        /// Gets or sets the text that is shown when the mouse hovers over this item.
        /// </summary>
        [Description("The text that is shown when the mouse hovers over this item")]
        [Localizable(true)]
        [DefaultValue("")]
        public string ToolTipText
        {
            get { return this.toolTipText; }
            set
            {
                if (this.toolTipText != value)
                {
                    this.toolTipText = value;
                }
            }
        }

        /// <summary>
        /// Gets or sets the text that is holded by this item.
        /// </summary>
        [DefaultValue("")]
        public string Comments
        {
            get { return this.comments; }
            set
            {
                if (this.comments != value)
                {
                    this.comments = value;
                }
            }
        }

        /// <summary>
        /// Creates a new TimeLineItem that is a copy of the current <see cref="TimeLineItem"/>.
        /// </summary>
        /// <returns>A new TimeLineItem that is a copy of this <see cref="TimeLineItem"/></returns>
        public TimeLineItem Clone()
        {
            TimeLineItem item = this.CloneTimeLineItem();
            ((TimeLineItem)item).BoundItem = null;
            return item;
        }

        internal TimeLineItem CloneTimeLineItem()
        {
            TimeLineItem item = new TimeLineItem();
            item.allDayEvent = this.AllDayEvent;
            item.comments = this.Comments;
            // Duration is read through the getter, so an inverted range copies as zero.
            item.duration = this.Duration;
            item.endTime = this.EndTime;
            // The styles are copied and re-owned, so edits to the clone do not change the source's
            // styles.
            item.formatStyle = new TimeLineFormatStyle(this.FormatStyle);
			item.formatStyle.owner = item;
            item.image = this.Image;
            item.imageIndex = this.ImageIndex;
            item.itemBarFormatStyle = new TimeLineFormatStyle(this.ItemBarFomatStyle);
            item.itemBarFormatStyle.owner = item;
            item.key = this.Key;
            item.selected = this.Selected;
            item.startTime = this.StartTime;
            item.tag = this.Tag;
            // Text goes through its setter, but the clone has no list yet, so no TimeLine events
            // are raised.
            item.Text = this.Text;
            item.toolTipText = this.ToolTipText;
            item.ownerIndex = this.ownerIndex;
            item.DrawFromRow = this.DrawFromRow;
            item.proposedLayoutRectangle = this.proposedLayoutRectangle;
            item._realDuration = this._realDuration;
            item._span = this._span;
            item.rowHeight = this.rowHeight;
            item.minimumDuration = this.minimumDuration;
            item._secondMinimumDuration = this._secondMinimumDuration;
            item.GroupIndex = this.GroupIndex;
            item.Position = this.Position;
            item.LaneEnd = this.LaneEnd;
            item.Lane = this.Lane;
            item.FirstRow = this.FirstRow;

            // The internal copy remembers its source so that RestoreBoundProperties and DataRow
            // can reach it.
            item.BoundItem = this;
            return item;
        }

        internal bool DrawFromRow
        {
            get { return this.drawFromRow; }
            set { this.drawFromRow = value; }
        }

        internal TimeLineItem BoundItem
        {
            get { return this.boundItem; }
            set { this.boundItem = value; }
        }

        internal void RestoreBoundProperties()
        {
            if (this.boundItem != null)
            {
                // Layout values and times are copied back from the source item through the fields,
                // so no change events are raised.
                this.RowHeight = this.boundItem.RowHeight;
                this.minimumDuration = this.boundItem.minimumDuration;
                this._span = this.boundItem._span;
                this._realDuration = this.boundItem._realDuration;
                this.startTime = this.boundItem.StartTime;
                this.endTime = this.boundItem.EndTime;
            }
        }

        /// <summary>
        /// Moves a TimeLineItem to new start- and end time.
        /// </summary>
        /// <param name="startTime">A DateTime value specifying new start date and time for a <see cref="TimeLineItem"/> object.</param>
        /// <param name="endTime">A DateTime value specifying new end date and time for a <see cref="TimeLineItem"/> object.</param>
        public void Move(DateTime startTime, DateTime endTime)
        {
            // Only the start is offered to the changing handlers. The end is applied as passed in
            // and is not checked again against a changed start.
            if (endTime < startTime)
                throw new InvalidOperationException();

            ItemChange itemChange = ItemChange.StartTimeEndTime;
            ItemChangeCancelEventArgs args = new ItemChangeCancelEventArgs(this, itemChange, startTime);
            this.OnItemChanging(args);
            if (args.Cancel)
                return;
            startTime = (DateTime)args.ProposedValue;
                            
            this.startTime = startTime;
            if (this.TimeLine != null)
                this.TimeLine.SetItemFieldValue(this, this.TimeLine.GetStartTimeMember(), startTime);

            this.endTime = endTime;
            if (this.TimeLine != null)
            {             
                this.TimeLine.SetItemFieldValue(this, this.TimeLine.GetEndTimeMember(), endTime);
                this.TimeLine.ProcessItemChange(this.list, this, EditType.Change);
            }
    
            this.OnItemChanged(itemChange);
        }

        /// <summary>
        /// Gets a data row from a underlying data source.
        /// </summary>
        public object DataRow
        {
            get
            {
                // A copy resolves its row through its source item.
                if (this.BoundItem != null)
                    return this.BoundItem.DataRow;
                // The row is looked up by this item's index in the bound list, so that index must
                // match the list's order.
                if (this.ownerIndex >= 0 && this.TimeLine != null && this.TimeLine.GetListManager() != null)
					return this.TimeLine.GetListManager().List[this.ownerIndex];
                return null;
            }
        }

        /// <summary>
        /// Gets or sets the key of the item.
        /// </summary>
        public string Key
        {
            get { return this.key; }
            set { this.key = value; }
        }

        /// <summary>
        /// Gets the <see cref="TimeLine"/> that contains this item.
        /// </summary>
        public TimeLine TimeLine
        {
            get
            {
                if (this.list != null)
                    return this.list.TimeLine;
                return null;
            }
        }

        internal double MinimumDuration
        {
            get { return this.minimumDuration; }
            set { this.minimumDuration = value; }
        }

        internal Rectangle ItemBarRectangle
        {
            get
            {
				RectangleF itemBarRect = this.proposedLayoutRectangle;
                if (this.ScrollLeft > 0)
                    itemBarRect.X = this.ScrollLeft;
                // The item bar is a fixed 7 pixels high and at least 1 pixel wide after integer
                // rounding.
                itemBarRect.Height = 7;
                itemBarRect.Width = this.RowItemWidth;
                Rectangle r = Utilities.ToRectangle(itemBarRect);
                if (r.Width <= 0)
                    r.Width = 1;
                return r;
            }
        }

        internal int RowItemWidth
        {
            get { return this.rowItemWidth; }
            set { this.rowItemWidth = value; }
        }

        /// <summary>
        /// Gets or sets a value indicating whether TimeLineItem is selected.
        /// </summary>
        public bool Selected
        {
            get { return this.selected; }
            set
            {
                if (this.selected != value)
                {
                    // The item is removed from the TimeLine's selection before the flag changes
                    // and added after, so the selection list follows the flag.
                    if (this.TimeLine != null && this.selected == true)
                        this.TimeLine.SelectedItems.Remove(this);
                    this.selected = value;
                    if (this.TimeLine != null && this.selected == true)
                        this.TimeLine.SelectedItems.Add(this);
                }
            }
        }

        private void RefreshTimeLine()
        {
            // This assumes a list always has a TimeLine.
            if (this.list != null)
                this.list.TimeLine.Invalidate();
        }

        internal double SpanMinimumDuration
        {
            get { return this._span; }
            set { _span = value; }
        }

        /// <summary>
        /// Gets the parent <see cref="TimeLineGroupRow"/> of this item.
        /// </summary>
        public TimeLineGroupRow ParentRow
        {
            get
            {
                if (this.TimeLine != null)
                    return this.TimeLine.GetParentRow(this);
                return null;
            }
        }

        internal int ScrollLeft
        {
            get { return this.scrollLeft; }
            set { this.scrollLeft = value; }
        }

        internal double SecondMinimumDuration
        {
            get { return this._secondMinimumDuration; }
            set { this._secondMinimumDuration = value; }
        }

        internal double RealDuration
        {
            get { return this._realDuration; }
            set { this._realDuration = value; }
        }

        internal int ScrollTop
        {
            get { return this.scrollTop; }
            set { this.scrollTop = value; }
        }
    }
}
