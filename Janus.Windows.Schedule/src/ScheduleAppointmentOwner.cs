/*
 * Represents one owner of a Schedule control, whose Value is compared with appointment values; it
 * holds display text, key, image index, visibility, a user tag, and a WorkingHoursSchema built
 * over its own hour range collection. An owner belongs to at most one
 * ScheduleAppointmentOwnerCollection, which sets the internal owners and index fields when the
 * owner is added and clears them when it is removed. Changes to Text, ImageIndex, Value and
 * Visible reach the control through owners.Schedule.CheckOwnersVisibility; Tag and Key changes
 * raise nothing. Layout saving writes only non-default values, plus type names so that non-string
 * Value and Tag can be converted back.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using Janus.Windows.Common;

namespace Janus.Windows.Schedule
{
    /// <summary>
    /// Represents an owner of the appointments in a <see cref="Schedule"/> control.
    /// </summary>
    [TypeConverter(typeof(Design.AppointmentOwnerConverter))]
    public class ScheduleAppointmentOwner : Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport, IHourLayoutOwner
    {
        #region IJanusXmlLayoutsSupport Members

        /// <summary>
        /// Layouts identify this owner by its Key, which is an empty string unless one is set.
        /// </summary>
        string Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Identifier
        {
            get { return key; }
        }

        bool Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.IsCollection
        {
            get { return false; }
        }

        void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Deserialize(Janus.Windows.Common.Layouts.JanusLayoutReader info)
        {
            // Each missing entry falls back to the same default that the field starts with,
            // matching Serialize, which leaves default values out.
            imageIndex = (int)Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "ImageIndex", typeof(int), -1);
            key = (string)Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "Key", typeof(string), string.Empty);
            text = (string)Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "Text", typeof(string), string.Empty);
            visible = (bool)Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "Visible", typeof(bool), true);

            // Value is stored as text; a stored type name means the original was not a string and
            // must be converted back. If the conversion throws, the raw text is kept.
            string valueText = (string)Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "Value", typeof(string), null);
            string valueTypeName;
            if (valueText != null)
            {
                valueTypeName = (string)Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "Value" + "TypeName", typeof(string), null);

                try
                {
                    if (valueTypeName != null)
                    {
                        Type type = Type.GetType(valueTypeName);
                        this.valueField = Common.Layouts.PropertyValue.ConvertValue(valueText, type);
                    }
                    else
                        this.valueField = valueText;
                }
                catch
                {
                    this.valueField = valueText;
                }
            }
            else
                this.valueField = null;

            string tagText = (string)Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "Tag", typeof(string), null);
            string tagTypeName;

            if (tagText != null)
            {
                // Tag is restored the same way as Value: converted through its stored type name
                // when one exists, otherwise kept as the saved string.
                tagTypeName = (string)Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "Tag" + "TypeName", typeof(string), null);

                if (tagTypeName != null)
                {
                    try
                    {
                        Type type = Type.GetType(tagTypeName);
                        tag = Common.Layouts.PropertyValue.ConvertValue(tagText, type);
                    }
                    catch
                    {
                        tag = tagText;
                    }
                }
                else
                    tag = tagText;
            }
            else
                this.tag = null;

            // A fresh range collection replaces any existing one before ranges are read, so ranges
            // from an earlier layout do not linger.
            Common.Layouts.PropertyValue pv = info["WorkingHoursRanges"];
            dayViewHourRanges = new ScheduleHourRangeCollection(this);
            if (pv != null)
                pv.DeserializeObject(dayViewHourRanges);

            // The schema is rebuilt around the new range collection so that both refer to the same
            // ranges before the schema's own saved state is applied.
            workingHourSchema = new WorkingHoursSchema(this, dayViewHourRanges);
            Common.Layouts.PropertyValue pv2 = info["WorkingHourSchema"];
            if (pv2 != null)
                pv2.DeserializeObject(workingHourSchema);
        }

        void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Serialize(Janus.Windows.Common.Layouts.JanusLayoutWriter info)
        {
            // Defaults are skipped, so an owner with image index -1, empty key and text, visible,
            // and null Value and Tag writes only its schema, and only when the schema asks to be
            // saved.
            if (imageIndex != -1)
                info.AddValue("ImageIndex", imageIndex);

            if (key != string.Empty)
                info.AddValue("Key", key);

            if (text.Length > 0)
                info.AddValue("Text", text);

            if (visible == false)
                info.AddValue("Visible", visible);

            if (valueField != null)
            {
                // FullName carries no assembly name; Deserialize passes it to Type.GetType to
                // rebuild the value.
                if (valueField.GetType() != typeof(string))
                    info.AddValue("Value" + "TypeName", valueField.GetType().FullName);
                info.AddValue("Value", valueField);
            }

            if (tag != null)
            {
                if (tag.GetType() != typeof(string))
                    info.AddValue("Tag" + "TypeName", tag.GetType().FullName);

                if (tag.GetType().IsEnum)
                {
                    int enumValue = (int)tag;
                    info.AddValue("Tag", tag);
                }
                else
                {
                    if (tag.GetType() != typeof(string))
                        info.AddValue("Tag" + "TypeName", tag.GetType().FullName);

                    info.AddValue("Tag", tag);
                }
            }

            // The working hours schema decides for itself whether it differs enough from its
            // defaults to be written.
            if (workingHourSchema.ShouldSerialize())
                info.AddValue("WorkingHourSchema", workingHourSchema);
        }

        #endregion

        /// <summary>
        /// The collection that holds this owner, or null while the owner is detached; every
        /// notification to the Schedule control goes through it.
        /// </summary>
        internal ScheduleAppointmentOwnerCollection owners;
        private string text = ("");
        private object tag;
        private int imageIndex = -1;
        /// <summary>
        /// Position in the owning collection, kept up to date by the collection; -1 when detached.
        /// </summary>
        internal int index = -1;
        private string key = ("");
        private bool visible = true;
        /// <summary>
        /// Shared with workingHourSchema, which is always constructed over this same collection.
        /// </summary>
        private ScheduleHourRangeCollection dayViewHourRanges = null;
        WorkingHoursSchema workingHourSchema = null;
        private object valueField = null;

        /// <summary>
        /// Creates a new instance of the ScheduleAppointmentOwner class.
        /// </summary>
        public ScheduleAppointmentOwner(object Value, string text)
        {
            // The value is not checked for duplicates here; the collection checks it with
            // ValidateValue when the owner is added.
            this.valueField = Value;
            this.text = text;
            dayViewHourRanges = new ScheduleHourRangeCollection(this);

            workingHourSchema = new WorkingHoursSchema(this, dayViewHourRanges);
        }

        /// <summary>
        /// Creates a new instance of the ScheduleAppointmentOwner class.
        /// </summary>
        public ScheduleAppointmentOwner()
        {
            dayViewHourRanges = new ScheduleHourRangeCollection(this);

            workingHourSchema = new WorkingHoursSchema(this, dayViewHourRanges);
        }

        /// <summary>
        /// Creates a new instance of the ScheduleAppointmentOwner class.
        /// </summary>
        public ScheduleAppointmentOwner(object Value, string text, int imageIndex)
        {
            this.valueField = Value;
            this.text = text;
            this.imageIndex = imageIndex;
            dayViewHourRanges = new ScheduleHourRangeCollection(this);

            workingHourSchema = new WorkingHoursSchema(this, dayViewHourRanges);
        }

        /// <summary>
        /// Returns what <see cref="Schedule"/> control is using this instance.
        /// </summary>
        [Browsable(false)]
        public Schedule Schedule
        {
            // Null while the owner is not in a collection.
            get { return owners != null ? owners.Schedule : null; }
        }

        /// <summary>
        /// Gets or sets the text of the owner.
        /// </summary>
        [DescriptionAttribute("The text of the ScheduleAppointmentOwner."), DefaultValue("")]
        public string Text
        {
            get { return text; }
            set
            {
                // Notifies the control only on an actual change.
                if (text != value)
                {
                    text = value;
                    this.OnChange();
                }
            }
        }

        /// <summary>
        /// Gets or sets the tag that could be used to store an user defined object.
        /// </summary>
        [Browsable(false)]
        public object Tag
        {
            get { return this.tag; }
            set
            {
                // Tag is user data only, so changing it triggers no refresh.
                if (this.tag != value)
                {
                    this.tag = value;
                }
            }
        }

        /// <summary>
        /// Gets or sets the index in the <b>ImageList</b> object the image displayed for this owner.
        /// </summary>
        [DescriptionAttribute("Represents the image list index of the image displayed on the ScheduleAppointmentOwner"), DefaultValue(-1)]
        public int ImageIndex
        {
            get { return imageIndex; }
            set
            {
                if (imageIndex != value)
                {
                    imageIndex = value;
                    this.OnChange();
                }
            }
        }

        private void OnChange()
        {
            // Passes false, while Visible changes and collection changes pass true to
            // CheckOwnersVisibility.
            if (owners != null)
                owners.Schedule.CheckOwnersVisibility(false);

        }

        /// <summary>
        /// Represents the index in the ScheduleAppointmentOwnerCollection of this owner.
        /// </summary>
        [Browsable(false)]
        public int Index
        {
            // Read-only; the collection assigns it, and it is -1 when detached.
            get { return index; }
        }

        /// <summary>
        /// Represents the key used to identify an object in a colletion.
        /// </summary>
        [DescriptionAttribute("Represents the key used to identify an object in a colletion."), DefaultValue("")]
        public string Key
        {
            get { return key; }
            // No uniqueness check and no notification; the collection's string indexer returns the
            // first exact match, while Contains(string) ignores case.
            set { key = value; }
        }

        /// <summary>
        /// Gets or sets a value indicating if the ScheduleAppointmentOwner is visible or hidden.
        /// </summary>
        [DescriptionAttribute("Indicates whether the ScheduleAppointmentOwner is visible or hidden."), DefaultValue(true)]
        public bool Visible
        {
            get { return visible; }
            set
            {
                if (visible != value)
                {
                    // Hiding the current owner first moves the selection to the previous owner; if
                    // none can be selected, the exception leaves visible unchanged.
                    if (owners != null && owners.Schedule.CurrentOwner != null &&
                        owners.Schedule.CurrentOwner.Equals(this) && value == false)
                    {
                        if (!Schedule.SelectPreviousOwner())
                            throw new System.InvalidOperationException("There is no other Owner to select");
                    }

                    visible = value;
                    if (owners != null)
                        owners.Schedule.CheckOwnersVisibility(true);
                }
            }
        }

        /// <summary>
        /// The reference test lets a null Value match null; Equals then handles equal but distinct
        /// objects, such as two separately boxed 5s.
        /// </summary>
        internal bool IsValueEqual(object obj)
        {
            if (this.valueField == obj) return true;
            if (this.valueField != null && this.valueField.Equals(obj)) return true;
            return false;
        }


        /// <summary>
        /// Represents the collection of ScheduleHourRange object used to format the rows in the Schedule control.
        /// </summary>
        [DescriptionAttribute("Represents the collection of ScheduleHourRange object used to format the rows in the Schedule control.")]
        [Browsable(false)]
        [Obsolete("This property is obsolete. Use WorkingHourSchema.WorkingHoursRange property instead.")]
        public ScheduleHourRangeCollection DayViewHourRanges
        {
            get { return dayViewHourRanges; }
        }

        /// <summary>
        /// Gets the working hour schema.
        /// </summary>
        /// <value>The working hour schema.</value>
        /// <remarks>
        /// Working hour schema orresponds to a working day in the calendar.
        /// It also maintains information about working days in the week as well as the working hour range of the day.
        /// </remarks>
        [Browsable(false)]
        public WorkingHoursSchema WorkingHourSchema
        {
            get { return workingHourSchema; }
        }

        /// <summary>
        /// Represents the value compared to the appointments value
        /// </summary>
        [DescriptionAttribute("Represents the object value to compare with the appointments."), DefaultValue(null), TypeConverter(typeof(StringConverter))]
        public object Value
        {
            get { return this.valueField; }
            set
            {
                // This is a reference comparison, so a new boxed copy of an equal value counts as
                // a change and goes through ValidateValue, which loops over every owner in the
                // collection, this one included.
                if (valueField != value)
                {
                    if (owners != null)
                        owners.ValidateValue(value);

                    valueField = value;
                    if (owners != null)
                        owners.Schedule.CheckOwnersVisibility(false);
                }
            }
        }

        #region IHourLayoutOwner Members

        void IHourLayoutOwner.InvalidateHour()
        {
            if (this.Schedule != null)
            {
                // The flag is set before RefreshHours so that the refresh rebuilds the hour
                // information instead of reusing it.
                this.Schedule.hourInfosInvalidated = true;
                this.Schedule.RefreshHours();
            }
        }

        #endregion
        #region IHourLayoutOwner Members

        /// <summary>
        /// Gives the hour range and schema objects access to the control; null while the owner is
        /// detached.
        /// </summary>
        Schedule IHourLayoutOwner.Schedule
        {
            get
            {
                return this.Schedule;
            }
        }

        #endregion
    }
}
