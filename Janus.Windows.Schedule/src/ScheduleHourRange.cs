using System;
using System.Drawing.Design;
using System.ComponentModel;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Schedule
{
    /// <summary>
    /// Provides specific formatting for an hour range in the calendar control.
    /// </summary>
    [TypeConverter(typeof(HourRangeConverter))]
    public class ScheduleHourRange : IFormatStyleOwner, IJanusXmlLayoutsSupport
    {
        /// <summary>
        /// The defaults here (enabled, no key, Monday, 8:00 to 17:00) must match the fallbacks in
        /// Deserialize and the checks in Serialize, ShouldSerialize and Reset. Values equal to a
        /// default are never written.
        /// </summary>
        private bool enabled = true;
        private string key = string.Empty;
        private ScheduleDayOfWeek dayOfWeek = ScheduleDayOfWeek.Monday;
        private TimeSpan hourRangeStart = new TimeSpan(8, 0, 0);
        private TimeSpan hourRangeEnd = new TimeSpan(17, 0, 0);
        private ScheduleFormatStyle formatStyle;
        private ScheduleFormatStyle alternatingFormatStyle;
        internal int opIndex = -1;

        public ScheduleHourRange() { }

        /// A range on the given day from start to end.
        public ScheduleHourRange(ScheduleDayOfWeek dayOfWeek, TimeSpan start, TimeSpan end)
        {
            this.dayOfWeek = dayOfWeek;
            this.hourRangeStart = start;
            this.hourRangeEnd = end;
        }
        internal IHourLayoutOwner owner = null;

        #region IJanusLayoutSupport Members

        /// <summary>
        /// The key names this range in a saved layout.
        /// </summary>
        string IJanusXmlLayoutsSupport.Identifier
        {
            get { return this.key; }
        }

        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get { return false; }
        }

        /// <summary>
        ///Method called by the JanusLayoutSerializer during the deserialization process
        /// </summary>
        /// <param name="info">An IJanusLayoutReader object</param>
        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {
            // Fields are set directly, so loading a layout never asks the owner to repaint.
            // Missing entries fall back to the defaults.
            this.key = (string)JanusLayoutReader.GetPropertyValue(info, "Key", typeof(string), string.Empty);            

            this.formatStyle = (ScheduleFormatStyle)JanusLayoutReader.GetPropertyValue(info, "FormatStyle", typeof(ScheduleFormatStyle), null);
            // A loaded style is parented to this range so later style edits reach this range's
            // owner.
            if (this.formatStyle != null)
                this.formatStyle.owner = this;

            this.alternatingFormatStyle = (ScheduleFormatStyle)JanusLayoutReader.GetPropertyValue(info, "AlternatingFormatStyle", typeof(ScheduleFormatStyle), null);
            if (this.alternatingFormatStyle != null)
                this.alternatingFormatStyle.owner = this;

            this.dayOfWeek = (ScheduleDayOfWeek)JanusLayoutReader.GetPropertyValue(info, "DayOfWeek", typeof(ScheduleDayOfWeek), ScheduleDayOfWeek.Monday);
            this.hourRangeStart = (TimeSpan)JanusLayoutReader.GetPropertyValue(info, "StartTime", typeof(TimeSpan), new TimeSpan(8, 0, 0));
            this.hourRangeEnd = (TimeSpan)JanusLayoutReader.GetPropertyValue(info, "EndTime", typeof(TimeSpan), new TimeSpan(17, 0, 0));

            this.enabled = (bool)JanusLayoutReader.GetPropertyValue(info, "Enabled", typeof(bool), true);
        }

        /// <summary>
        /// Method called by the JanusLayoutSerializer during the serialization process.
        /// </summary>
        /// <param name="info"></param>
        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            if (this.key != string.Empty)
                info.AddValue("Key", this.key);

            if (this.dayOfWeek != ScheduleDayOfWeek.Monday)
                info.AddValue("DayOfWeek", this.dayOfWeek);

            if (this.formatStyle != null && !this.formatStyle.IsEmpty)
                info.AddValue("FormatStyle", this.formatStyle);

            if (this.alternatingFormatStyle != null && !this.alternatingFormatStyle.IsEmpty)
                info.AddValue("AlternatingFormatStyle", this.alternatingFormatStyle);

            if (this.ShouldSerializeStartTime())
                info.AddValue("StartTime", this.hourRangeStart);

            if (this.ShouldSerializeEndTime())
                info.AddValue("EndTime", this.hourRangeEnd);

            // Enabled is written only when false, since true is the default.
            if (!this.enabled)
                info.AddValue("Enabled", this.enabled);
        } 

        #endregion

        internal bool Enabled
        {
            get { return this.enabled; }
            set
            {
                if (this.enabled != value)
                {
                    this.enabled = value;
                    this.HourRangeInvalidate();
                }
            }
        }

        /// <summary>
        /// Gets or sets the Key associated with the group.
        /// </summary>
        [DefaultValue("")]
        [Description("The key used to identify an object in a colletion.")]
        public string Key
        {
            // Changing the key does not repaint.
            get { return this.key; }
            set { this.key = value; }
        }

        /// <summary>
        /// The copy gets its own style objects parented to it. The owner and opIndex are not
        /// copied, so the copy has no owner and its changes repaint nothing until it is given one.
        /// </summary>
        public ScheduleHourRange Clone()
        {
            ScheduleHourRange result = new ScheduleHourRange();
            if (this.alternatingFormatStyle != null)
            {
                result.alternatingFormatStyle = this.alternatingFormatStyle.Copy();
                result.alternatingFormatStyle.owner = result;
            }
            result.dayOfWeek = this.dayOfWeek;
            result.hourRangeEnd = this.hourRangeEnd;
            if (this.formatStyle != null)
            {
                result.formatStyle = this.formatStyle.Copy();
                result.formatStyle.owner = result;
            }
            result.key = this.key;
            result.hourRangeStart = this.hourRangeStart;            
            result.enabled = this.enabled;
            return result;
        }

        /// <summary>
        /// Indicates the day(s) of the week the rule will be applied for.
        /// </summary>
        [TypeConverter(typeof(FlagsEnumConverter))]
        [DefaultValue(ScheduleDayOfWeek.Monday)]
        [Editor(typeof(FlagsEnumEditor), typeof(UITypeEditor))]
        public ScheduleDayOfWeek DayOfWeek
        {
            // A flags value, so one range can apply to several weekdays.
            get { return this.dayOfWeek; }
            set
            {
                if (this.dayOfWeek != value)
                {
                    this.dayOfWeek = value;
                    this.HourRangeInvalidate();
                }
            }
        }

        /// <summary>
        /// The start time of the range. The time is relative to the midnight (12:00 AM).
        /// </summary>
        [Description("Specifies the minimum time for the rows that will be formatted.")]
        public TimeSpan StartTime
        {
            get { return this.hourRangeStart; }
            set
            {
                if (this.hourRangeStart != value)
                {
                    this.hourRangeStart = value;
                    this.HourRangeInvalidate();
                }
            }
        }

        /// <summary>
        /// Determines if the start time should be serialized. 
        /// </summary>
        /// <returns>True if the current value of the property doesn't equal to the default value.</returns>
        public bool ShouldSerializeStartTime()
        {
            return (!this.hourRangeStart.Equals(new TimeSpan(8, 0, 0)));
        }

        /// <summary>
        /// Resets the start time value to its default.
        /// </summary>
        public void ResetStartTime()
        {
            if (this.ShouldSerializeStartTime())
            {
                this.StartTime = new TimeSpan(8, 0, 0);
            }
        }

        /// <summary>
        /// The end time of the range. The time is relative to the midnight (12:00 AM).
        /// </summary>
        [Description("Specifies the maximum time for the rows that will be formatted.")]
        public TimeSpan EndTime
        {
            get { return this.hourRangeEnd; }
            set
            {
                if (this.hourRangeEnd != value)
                {
                    this.hourRangeEnd = value;
                    this.HourRangeInvalidate();
                }
            }
        }

        /// <summary>
        /// Determines if the end time should be serialized. 
        /// </summary>
        /// <returns>True if the current value of the property doesn't equal to the default value.</returns>
        public bool ShouldSerializeEndTime()
        {
            return (!this.hourRangeEnd.Equals(new TimeSpan(17, 0, 0)));
        }

        /// <summary>
        /// Resets the end time value to its default.
        /// </summary>
        public void ResetEndTime()
        {
            if (this.ShouldSerializeEndTime())
            {
                this.EndTime = new TimeSpan(17, 0, 0);
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Description("The ScheduleFormatStyle object used to draw the background of the rows, in the hour range, when the Schedule is in day or work week views.")]
        [TypeConverter(typeof(ExpandableObjectConverter))]
        public ScheduleFormatStyle FormatStyle
        {
            // The style is created on first read, parented to this range. Merely reading the
            // property therefore creates it, though a default style is still not persisted.
            get
            {
                if (this.formatStyle == null)
                {
                    this.formatStyle = new ScheduleFormatStyle(this, PredefinedStyle.None);
                }
                return this.formatStyle;
            }
        }

        /// <summary>
        /// Resets the FormatStyle property to its default value.
        /// </summary>
        public void ResetFormatStyle()
        {
            FormatStyle.Reset();
        }

        /// <summary>
        /// Returns whether the FormatStyle property should be persisted   
        /// </summary>
        /// <returns>True if the property should be persisted otherwise false.</returns>
        public bool ShouldSerializeFormatStyle()
        {
            if (this.formatStyle == null)
                return false;

            // A style whose parent is another object is persisted even when it holds default
            // values.
            if (this.formatStyle.owner == this && this.formatStyle.IsEmpty)
                return false;

            return true;
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [TypeConverter(typeof(ExpandableObjectConverter))]
        [Description("The ScheduleFormatStyle object used to draw the background of alternating rows, in the hour range, when the Schedule is in day or work week views.")]
        public ScheduleFormatStyle AlternatingFormatStyle
        {
            get
            {
                if (this.alternatingFormatStyle == null)
                {
                    this.alternatingFormatStyle = new ScheduleFormatStyle(this, PredefinedStyle.None);
                }
                return this.alternatingFormatStyle;
            }
        }

        /// <summary>
        /// Resets the AlternatingFormatStyle property to its default value.
        /// </summary>
        public void ResetAlternatingFormatStyle()
        {
            AlternatingFormatStyle.Reset();
        }

        /// <summary>
        /// Returns whether the AlternatingFormatStyle property should be persisted   
        /// </summary>
        /// <returns>True if the property should be persisted otherwise false.</returns>
        public bool ShouldSerializeAlternatingFormatStyle()
        {
            if (this.alternatingFormatStyle == null)
                return false;

            if (this.alternatingFormatStyle.owner == this && this.alternatingFormatStyle.IsEmpty)
                return false;

            return true;
        }

        /// <summary>
        /// A range with no owner does not trigger a repaint when changed.
        /// </summary>
        private void HourRangeInvalidate()
        {
            if (this.owner != null)
                this.owner.InvalidateHour();
        }

        Schedule IFormatStyleOwner.Schedule
        {
            get 
            {
                // Returns null while the range has no owner.
                if (this.owner != null)
                    return this.owner.Schedule;

                return null;
            }
        }

        void IFormatStyleOwner.InvalidateFormatStyleLayout()
        {
            this.HourRangeInvalidate();
        }
    }
}
