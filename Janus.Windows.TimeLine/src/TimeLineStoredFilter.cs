/*
 * A named filter entry that pairs a key, a description, a tag object and a default flag with at
 * most one TimeLineFilterCondition, and that reaches its TimeLine only through the
 * TimeLineStoredFilterCollection holding it. The collection sets Owner and index on insertion and
 * clears them on removal; until it is inserted, TimeLine returns null. Serialize writes only
 * values that differ from their defaults, and Deserialize restores those defaults for missing
 * entries. The explicit IJanusStoredFilter members forward to the public FilterCondition property,
 * so both routes go through its single-owner check.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;

using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.TimeLine.Design;

namespace Janus.Windows.TimeLine
{
    /// <summary>
    /// Defines a stored filter associated to a <see cref="TimeLine"/> control.
    /// </summary>
    public class TimeLineStoredFilter : ITimeLineOwner, IFilterCondition, IJanusXmlLayoutsSupport, IJanusStoredFilter
    {
        #region IJanusXmlLayoutsSupport Members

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
            // Absent entries fall back to the same defaults that Serialize skips, so a round trip
            // restores an empty description, false and an empty key.
            this.description = (string)JanusLayoutReader.GetPropertyValue(info, "Description", typeof(string), "");
            this.isDefault = (bool)JanusLayoutReader.GetPropertyValue(info, "Default", typeof(bool), false);
            this.key = (string)JanusLayoutReader.GetPropertyValue(info, "Key", typeof(string), "");
            // The tag is stored as text; the type name written beside it is used to convert it
            // back to its original type.
            string tag = (string)JanusLayoutReader.GetPropertyValue(info, "Tag", typeof(string), null);
            if (tag != null)
            {
                string tagType = (string)JanusLayoutReader.GetPropertyValue(info, "Tag_type", typeof(string), null);
                if (tagType != null)
                {
                    // If resolving the type or converting the text throws, the raw string is kept
                    // as the tag instead of aborting the whole layout load.
                    try
                    {
                        Type valueType = Type.GetType(tagType);
                        tagValue = PropertyValue.ConvertValue(tag, valueType);
                    }
                    catch
                    {
                        tagValue = tag;
                    }
                }
                else
                {
                    tagValue = tag;
                }
            }

            // A new condition gets its owner set directly before it is filled in, so it binds to
            // this filter without passing through the FilterCondition setter's owner check.
            PropertyValue o = info["FilterCondition"];
            if (o != null)
            {
                filterCondition = new TimeLineFilterCondition();
                filterCondition.owner = this;
                o.DeserializeObject(filterCondition);
            }
        }

        /// <summary>
        /// Only non-default values are written; Deserialize supplies the defaults for whatever is
        /// left out.
        /// </summary>
        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            if (this.description != "")
            {
                info.AddValue("Description", this.description);
            }
            if (filterCondition != null)
            {
                info.AddValue("FilterCondition", filterCondition);
            }
            if (isDefault)
            {
                info.AddValue("Default", isDefault);
            }
            if (key != "")
            {
                info.AddValue("Key", key);
            }

            if (tagValue != null)
            {
                // Strings need no type entry; for any other tag the full type name is stored so
                // Deserialize can convert it back, e.g. an int tag also writes Tag_type as
                // System.Int32.
                if (!(tagValue is String))
                {
                    info.AddValue("Tag_type", tagValue.GetType().FullName);
                }
                info.AddValue("Tag", tagValue);
            }
        }

        #endregion

        private string key = "";
        private string description = "";
        private object tagValue;

        /// <summary>
        /// Position of this stored filter in its owner collection.
        /// </summary>
        internal int index = -1;

        private TimeLineFilterCondition filterCondition = null;
        /// <summary>
        /// Assigned by TimeLineStoredFilterCollection on insert and reset to null on clear or
        /// removal; it is the only link to the TimeLine.
        /// </summary>
        private TimeLineStoredFilterCollection owner;

        /// <summary>
        /// When the collection clears or removes this filter, a true value together with a match
        /// against TimeLine.FilterCondition makes the collection reset that property to null.
        /// </summary>
        bool isDefault = false;

        /// <summary>
        /// Default constructor.
        /// </summary>
        public TimeLineStoredFilter()
        {
        }

        /// <summary>
        /// Gets or sets the key.
        /// </summary>
        [Description("Represents the key used to identify an object in a colletion.")]
        [DefaultValue("")]
        public string Key
        {
            get { return key; }
            set
            {
                key = value;
            }
        }

        /// <summary>
        /// Gets or sets the description.
        /// </summary>
        [Description("The description of the stored filter.")]
        [DefaultValue("")]
        public string Description
        {
            get
            {
                return this.description;
            }
            set
            {
                this.description = value;
            }
        }

        /// <summary>
        /// Gets or sets the Tag.
        /// </summary>
        [Description("Represents an object that contains data to associate with the field.")]
        [DefaultValue(null)]
        [TypeConverter("System.ComponentModel.StringConverter")]
        public object Tag
        {
            get { return tagValue; }
            set { tagValue = value; }
        }

        /// <summary>
        /// Gets the position of this stored filter in its collection.
        /// </summary>
        [Browsable(false)]
        public int Index
        {
            get { return this.index; }
        }

        /// <summary>
        /// Gets or sets the filter condition associated to this stored filter.
        /// </summary>
        [TypeConverter(typeof(FilterConditionConverter))]
        [Editor(typeof(FilterConditionEditor), typeof(UITypeEditor))]
        [Description("The TimeLineFilterCondition instance associated to this instance.")]
        [DefaultValue(null)]
        public TimeLineFilterCondition FilterCondition
        {
            get { return this.filterCondition; }
            set
            {
                // A condition that already has any owner, including this filter, is rejected, so
                // assigning the current condition again throws; it must first be set to null.
                if (value != null && value.owner != null)
                {
                    throw new InvalidOperationException("A TimeLineFilterCondition cannot assigned to more than one TimeLineStoredFilter instance. Set the value of the FilterCondition property to null to remove the current selected instance");
                }
                if (value != this.filterCondition)
                {
                    filterCondition = value;
                    if (filterCondition != null)
                    {
                        filterCondition.owner = this;
                    }
                }


            }
        }

        internal TimeLineStoredFilterCollection Owner
        {
            get { return this.owner; }
            set { this.owner = value; }
        }
        /// <summary>
        /// Returns the TimeLine owner of this instance.
        /// </summary>
        [Browsable(false)]
        public TimeLine TimeLine
        {
            get
            {
                // A filter that is not in a collection has no TimeLine.
                if (owner == null)
                {
                    return null;
                }
                return owner.TimeLine;
            }
        }

        TimeLine ITimeLineOwner.TimeLine
        {
            get
            {
                return TimeLine;
            }
        }

        internal bool IsDefault
        {
            get { return this.isDefault; }
            set { this.isDefault = value; }
        }

        #region IJanusStoredFilter Members

        IJanusFilterCondition IJanusStoredFilter.FilterCondition
        {
            get
            {
                return FilterCondition;
            }
            set
            {
                // Only null or a TimeLineFilterCondition is accepted; other IJanusFilterCondition
                // implementations raise ArgumentException before the public setter runs.
                if (value != null && !(value is TimeLineFilterCondition))
                    throw new ArgumentException();

                FilterCondition = (TimeLineFilterCondition)value;
            }
        }

        IJanusFieldOwner IJanusStoredFilter.Owner
        {
            // The TimeLine serves as the field owner, so this is null while the filter is
            // detached.
            get { return TimeLine; }
        }

        #endregion
    }
}
