/*
 * Decides whether a timeline item matches a format condition and holds the format styles, image
 * index and merge flag that go with a match. A condition reaches its TimeLine only through the
 * TimeLineFormatConditionCollection that owns it (its tLine). While it has no owner, IsValid(item)
 * reports every item as a match and property changes request no repaint. Matching either hands the
 * whole test to an attached TimeLineFilterCondition or compares the item's Field value with
 * Value1/Value2 using ConditionOperator. Layout persistence writes only values that differ from
 * their defaults. On reading, the field is found by its index in the owning TimeLine's Fields, so
 * it is restored only when the condition already has an owner; LoadAfterDeserialize then converts
 * the values, read back as strings, to the field's type.
 */
using System;
using Janus.Windows.TimeLine.Internal;
using Janus.Windows.Common.Layouts;
using System.ComponentModel;
using System.Drawing.Design;
using Janus.Windows.TimeLine.Design;
using Janus.Windows.Common;


namespace Janus.Windows.TimeLine
{
    /// <summary>
    /// Represents a condition used to apply a format style to the items of a <see cref="TimeLine"/>.
    /// </summary>
    public class TimeLineFormatCondition : ITimeLineOwner, ICloneable, IJanusXmlLayoutsSupport, ITimeLineFieldOwner, IJanusFormatCondition
    {
        /// <summary>
        /// The layout identifier is the condition's Key, so conditions with different keys can be
        /// told apart in a stored layout.
        /// </summary>
        string IJanusXmlLayoutsSupport.Identifier { get { return innerKey; } }

        bool IJanusXmlLayoutsSupport.IsCollection { get { return false; } }

        /// <summary>
        /// Reads back what Serialize wrote. Entries that are absent fall back to the same defaults
        /// Serialize leaves out (Equal, -1, "", true, null, true), so a round trip gives back the
        /// same state.
        /// </summary>
        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {

            // The field is stored as an ordinal, so it can only be resolved against an owning
            // TimeLine. When there is none, or the index is out of range, innerField keeps
            // whatever value it held before.
            if (this.TimeLine != null)
            {
                // A missing "Field" entry gives -1, which fails the range test below. A stored 3
                // against a TimeLine with two fields is also ignored.
                int field = (int)JanusLayoutReader.GetPropertyValue(info, "Field", typeof(int), -1);
                if (field >= 0 && field < this.TimeLine.Fields.Count)
                {
                    this.innerField = this.TimeLine.Fields[field];
                }
            }

            this.innerImageIndex = (int)JanusLayoutReader.GetPropertyValue(info, "ImageIndex", typeof(int), -1);
            this.innerConditionOperator = (ConditionOperator)JanusLayoutReader.GetPropertyValue(info, "ConditionOperator", typeof(ConditionOperator), ConditionOperator.Equal);

            this.innerKey = (string)JanusLayoutReader.GetPropertyValue(info, "Key", typeof(string), "");
            this.innerEnabled = (bool)JanusLayoutReader.GetPropertyValue(info, "Enabled", typeof(bool), true);

            // Both values are read as strings whatever their original type; LoadAfterDeserialize
            // converts them once Field is known.
            this.innerConditionValue1 = JanusLayoutReader.GetPropertyValue(info, "Value1", typeof(string), null);
            this.innerConditionValue2 = JanusLayoutReader.GetPropertyValue(info, "Value2", typeof(string), null);
            this.allowMerge = (bool)JanusLayoutReader.GetPropertyValue(info, "AllowMerge", typeof(bool), true);
            // A stored filter condition is rebuilt as a new instance and linked to this condition
            // before its content is read. When the entry is absent, any filter condition already
            // attached is dropped.
            PropertyValue filterConditionValue = info["FilterCondition"];
            if (filterConditionValue != null)
            {
                this.innerFilterCondition = new TimeLineFilterCondition();
                this.innerFilterCondition.owner = this;
                filterConditionValue.DeserializeObject(this.innerFilterCondition);
            }
            else
            {
                this.innerFilterCondition = null;
            }

            // The FormatStyle and ItemsBarFormatStyle getters create empty styles on demand, so
            // these calls always read into an existing object, even when the style was not stored.
            info.DeserializeObject("FormatStyle", this.FormatStyle);
            info.DeserializeObject("ItemsBarFormatStyle", this.ItemsBarFormatStyle);

            // Must run after both Field and the values are read, because the conversion target is
            // the field's Type.
            this.LoadAfterDeserialize();

        }

        /// <summary>
        /// Converts Value1/Value2 from their stored string form to the field's type. For a string
        /// field, or when there is no field, they stay as strings. For example, with an int field,
        /// "5" becomes the result of PropertyValue.ConvertValue("5", typeof(int)).
        /// </summary>
        internal void LoadAfterDeserialize()
        {
            if (this.Field != null)
            {
                if (this.innerField.Type != typeof(string))
                {
                    if (this.innerConditionValue1 != null)
                        this.innerConditionValue1 = PropertyValue.ConvertValue((string)innerConditionValue1, innerField.Type);
                    if (this.innerConditionValue2 != null)
                        this.innerConditionValue2 = PropertyValue.ConvertValue((string)innerConditionValue2, innerField.Type);
                }
            }
        }

        /// <summary>
        /// Writes only the settings that differ from the defaults Deserialize uses. The field is
        /// written as its Index, not by name, so it depends on the order of the TimeLine's Fields.
        /// </summary>
        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            if (this.Field != null)
                info.AddValue("Field", this.Field.Index);
            
            if (this.innerConditionOperator != ConditionOperator.Equal)
                info.AddValue("ConditionOperator", this.innerConditionOperator);

            // Checks the backing fields rather than the getters, which would create an empty style
            // just to serialize it. Styles that exist but are empty are also skipped.
            if (this.ShouldSerializeFormatStyle())
                info.AddValue("FormatStyle", this.innerFormatStyle);

            if (this.ShouldSerializeItemsBarFormatStyle())
                info.AddValue("ItemsBarFormatStyle", this.innerItemsBarFormatStyle);

            if (this.innerImageIndex != -1)
                info.AddValue("ImageIndex", this.innerImageIndex);

            // Only a non-empty key is written; a missing entry reads back as "".
            if (this.innerKey != string.Empty)
                info.AddValue("Key", this.innerKey);


            if (this.innerEnabled != true)
                info.AddValue("Enabled", this.innerEnabled);

            if (this.innerConditionValue1 != null)
                info.AddValue("Value1", this.innerConditionValue1);

            if (this.innerConditionValue2 != null)
                info.AddValue("Value2", this.innerConditionValue2);

            if (this.innerFilterCondition != null)
                info.AddValue("FilterCondition", this.innerFilterCondition);

            if (allowMerge != true)
                info.AddValue("AllowMerge", this.allowMerge);
        }

        /// <summary>
        /// Determines whether the format style associated to this TimeLineFormatCondition should be merged with the format style of another TimeLineFormatCondition
        /// </summary>
        [Description("Determines whether the format style associated to this TimeLineFormatCondition should be merged with the format style of another TimeLineFormatCondition")]
        [DefaultValue(true)]
        public bool AllowMerge
        {
            get
            {
                return allowMerge;
            }
            set
            {
                // Like the other setters, this one requests a repaint only when the value actually
                // changes.
                if (allowMerge != value)
                {
                    allowMerge = value;
                    this.OnDataChange();
                }
            }
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="TimeLineFormatCondition"/> class.
        /// </summary>
        public TimeLineFormatCondition()
            : this(null, ConditionOperator.Equal, null, null)
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="TimeLineFormatCondition"/> class.
        /// </summary>
        /// <param name="field">Specifies the <see cref="TimeLineField"/> object that is used in comparison.</param>
        /// <param name="conditionOperator">The <see cref="ConditionOperator"/> used to compare the values.</param>
        /// <param name="value">An <see cref="object"/> value to compare with.</param>
        public TimeLineFormatCondition(TimeLineField field, ConditionOperator conditionOperator, object value)
            : this(field, conditionOperator, value, null)
        {
        }

        /// <summary>
        /// Back link from the owning collection; it supplies the TimeLine through tLine.
        /// </summary>
        private TimeLineFilterCondition innerFilterCondition;
        private TimeLineFormatConditionCollection innerOwner;
        bool allowMerge = true;
        private int innerImageIndex = -1;
        /// <summary>
        /// Position within the owning collection, exposed through Index. This type only resets it
        /// to -1 (on construction, in Clone and when the owner is cleared). The field is internal
        /// so that other types in the assembly can set it.
        /// </summary>
        internal int innerIndex = -1;
        private bool innerEnabled = true;
        private TimeLineField innerField = null;
        private ConditionOperator innerConditionOperator = ConditionOperator.Equal;
        private object innerConditionValue1 = null;
        private object innerConditionValue2 = null;
        /// <summary>
        /// Both styles start as null and are created on demand by their getters; null means no
        /// style has been touched yet.
        /// </summary>
        private TimeLineFormatStyle innerFormatStyle = null;
        private TimeLineFormatStyle innerItemsBarFormatStyle = null;
        private string innerKey = "";

        /// <summary>
        /// Initializes a new instance of the <see cref="TimeLineFormatCondition"/> class.
        /// </summary>
        /// <param name="field">Specifies the <see cref="TimeLineField"/> object that is used in comparison.</param>
        /// <param name="conditionOperator">The <see cref="ConditionOperator"/> used to compare the values.</param>
        /// <param name="value1">The first <see cref="object"/> value to compare with.</param>
        /// <param name="value2">The second <see cref="object"/> value to compare with when sing the <see cref="ConditionOperator.Between"/> or <see cref="ConditionOperator.NotBetween"/>.</param>
        public TimeLineFormatCondition(TimeLineField field, ConditionOperator conditionOperator, object value1, object value2)
        {
            // A new condition has no owner, so TimeLine is null until it is added to a collection.
            this.innerField = field;
            this.innerConditionOperator = conditionOperator;
            this.innerConditionValue1 = value1;
            this.innerConditionValue2 = value2;
            this.innerIndex = -1;
        }

        /// <summary>
        /// A TimeLineFilterCondition object that can represents a set of conditions to apply the style.
        /// </summary>
        [DefaultValue(null)]
        [Editor(typeof(FilterConditionEditor), typeof(UITypeEditor))]
        [TypeConverter(typeof(FilterConditionConverter))]
        [Description("The TimeLineFilterCondition that rows need to meet in order to apply the FormatStyle associated to this instance in them.")]
        public TimeLineFilterCondition FilterCondition
        {
            get { return innerFilterCondition; }
            set
            {
                // Moves the owner link: the old filter condition is detached and the new one
                // points back here. Assigning the same instance does nothing. This setter requests
                // no repaint.
                if (innerFilterCondition != value)
                {
                    if (innerFilterCondition != null)
                        innerFilterCondition.owner = null;
                    innerFilterCondition = value;
                    if (innerFilterCondition != null)
                        innerFilterCondition.owner = this;
                }
            }
        }
        internal TimeLineFormatConditionCollection Owner { get { return innerOwner; } }
        /// <summary>
        /// Clearing the owner also resets the index to -1, so a detached condition reports Index
        /// -1. Setting a non-null owner leaves the index for the caller to assign.
        /// </summary>
        internal void SetOwner(TimeLineFormatConditionCollection value)
        {
            if (innerOwner != value)
            {
                innerOwner = value;
                if (innerOwner == null)
                    innerIndex = -1;
            }
        }

        /// <summary>
        /// Determines the index of the image to draw in the items that matches the condition.
        /// </summary>
        /// <remarks>Set this property to <b>-1</b> to disable image.</remarks>
        [DefaultValue(-1)]
        [Description("Represents the image list index value of the image that will be applied to the items that match the condition.")]
        public int ImageIndex
        {
            get
            {
                return this.innerImageIndex;
            }
            set
            {
                if (innerImageIndex != value)
                {
                    innerImageIndex = value;
                    this.OnDataChange();
                }
            }
        }


        /// <summary>
        /// Gets the ordinal position of this instance in the <see cref="FormatConditions"/> collection.
        /// </summary>
        [Browsable(false)]
        [DefaultValue(-1)]
        public int Index
        {
            get { return this.innerIndex; }
        }

        /// <summary>
        /// Determines whether this instance is enabled in the conditions collection.
        /// </summary>
        [DefaultValue(true)]
        [Description("Determines whether to apply the TimeLineFormatCondition in the items of the TimeLine.")]
        public bool Enabled
        {
            get { return this.innerEnabled; }
            set
            {
                if (innerEnabled != value)
                {
                    innerEnabled = value;
                    this.OnDataChange();
                }
            }
        }

        #region ICloneable Members

        /// <summary>
        /// Creates a new object that is a copy of the current instance.
        /// </summary>
        /// <returns>A new object that is a copy of this instance.</returns>
        public object Clone()
        {
            // Copies the field reference (shared, not cloned), the operator, both value
            // references, Enabled and Key. Both styles are rebuilt through the TimeLineFormatStyle
            // copy constructor and linked to the clone. ImageIndex, AllowMerge and FilterCondition
            // are not copied, so the clone has -1, true and null. It also has no owner.
            TimeLineFormatCondition newItem = new TimeLineFormatCondition(innerField, innerConditionOperator, innerConditionValue1, innerConditionValue2);
            newItem.innerEnabled = innerEnabled;
            // Reading FormatStyle and ItemsBarFormatStyle here creates empty styles on the source
            // if it had none.
            newItem.innerFormatStyle = new TimeLineFormatStyle(FormatStyle);
            newItem.innerFormatStyle.owner = newItem;
            newItem.innerIndex = -1;
            newItem.innerItemsBarFormatStyle = new TimeLineFormatStyle(ItemsBarFormatStyle);
            newItem.innerItemsBarFormatStyle.owner = newItem;
            newItem.innerKey = innerKey;
            return newItem;
        }

        #endregion

        /// <summary>
        /// Represents the field that will be used to compare it's value.
        /// </summary>
        [DefaultValue(null)]
        [TypeConverter(typeof(FieldConverter))]
        [Editor(typeof(FieldEditor), typeof(UITypeEditor))]
        [Description("The TimeLineField to compare the value(s).")]
        public TimeLineField Field
        {
            get { return this.innerField; }
            set
            {
                if (innerField != value)
                {
                    innerField = value;
                    this.OnDataChange();
                }
            }
        }

        /// <summary>
        /// Represents an operator to evaluate two values.
        /// </summary>
        [DefaultValue(ConditionOperator.Equal)]
        [Description("Represents the operator used for comparison.")]
        public ConditionOperator ConditionOperator
        {
            get { return this.innerConditionOperator; }
            set
            {
                if (value != innerConditionOperator)
                {
                    innerConditionOperator = value;
                    this.OnDataChange();
                }
            }
        }

        /// <summary>
        /// Gets or sets an object value to compare with the field.
        /// </summary>
        [TypeConverter(typeof(StringConverter))]
        [DefaultValue(null)]
        [Description("Represents the object value to compare")]
        public object Value1
        {
            get { return this.innerConditionValue1; }
            set
            {
                if (innerConditionValue1 != value)
                {
                    innerConditionValue1 = value;
                    this.OnDataChange();
                }
            }
        }

        /// <summary>
        /// Gets or sets an object value used to compare the field when the condition operator requieres two values (Betwwen, NotBetween)
        /// </summary>        
        [DefaultValue(null)]
        [TypeConverter(typeof(StringConverter))]
        [Description("The object value to compare when the condition operator requires two values.")]
        public object Value2
        {
            get { return this.innerConditionValue2; }
            set
            {
                if (innerConditionValue2 != value)
                {
                    innerConditionValue2 = value;
                    this.OnDataChange();
                }
            }
        }

        /// <summary>
        /// Represents the <see cref="TimeLineFormatStyle"/> object for this condition.
        /// </summary>
        [DefaultValue(null)]
        [TypeConverter(typeof(ExpandableObjectConverter))]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Description("The TimeLineFormatStyle object that will be applied to the items that match the condition.")]
        public TimeLineFormatStyle FormatStyle
        {
            get
            {
                // Created on demand with PredefinedStyle.None, so the getter never returns null,
                // even after the setter or ResetFormatStyle stores null.
                if (innerFormatStyle == null)
                {
                    innerFormatStyle = new TimeLineFormatStyle(this, PredefinedStyle.None);
                }
                return innerFormatStyle;
            }
            set
            {
                if (innerFormatStyle != value)
                {
                    innerFormatStyle = value;
                    this.OnDataChange();
                }
            }
        }

        /// <summary>
        /// Resets <see cref="TimeLineFormatCondition.FormatStyle"/> of the <see cref="TimeLineFormatCondition"/>.
        /// </summary>
        public void ResetFormatStyle()
        {
            // Dropping the style makes ShouldSerializeFormatStyle false; the next read of
            // FormatStyle creates a fresh empty style. No repaint is requested.
            if (innerFormatStyle != null)
                innerFormatStyle = null;
        }

        /// <summary>
        /// Indicates whether the <see cref="TimeLineFormatCondition.FormatStyle"/> property should be persisted.
        /// </summary>
        /// <returns><b>true</b> if the <see cref="Janus.Windows.TimeLine.TimeLineFormatCondition.FormatStyle"/> property should be persisted; otherwise, it returns <b>false</b>.</returns>
        public bool ShouldSerializeFormatStyle()
        {
            return innerFormatStyle != null && !innerFormatStyle.IsResourceEmpty();
        }

        /// <summary>
        /// Gets a value indicating whether the <see cref="ItemsBarFormatStyle"/> property should be serialized.
        /// </summary>
        /// <returns>
        /// true if the <see cref="ItemsBarFormatStyle"/> property should be persisted; otherwise, it returns false.
        /// </returns>
        public bool ShouldSerializeItemsBarFormatStyle()
        {
            return innerItemsBarFormatStyle != null && !innerItemsBarFormatStyle.IsResourceEmpty();
        }

        /// <summary>
        /// Resets <see cref="ItemsBarFormatStyle"/> of the <see cref="TimeLineFormatCondition"/>.
        /// </summary>
        public void ResetItemsFormatStyle()
        {
            if (innerItemsBarFormatStyle != null)
                innerItemsBarFormatStyle = null;
        }

        /// <summary>
        /// Represents the <see cref="TimeLineFormatStyle"/> object for this condition.
        /// </summary>
        /// <remarks>This properti is applied only when <b>Gantt</b> property is true</remarks>
        [DefaultValue(null)]
        [TypeConverter(typeof(ExpandableObjectConverter))]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Description("The TimeLineFormatStyle object that will be applied to the duration bar of the items that match the condition.")]
        public TimeLineFormatStyle ItemsBarFormatStyle
        {
            get
            {
                // Same on-demand creation as FormatStyle, with this condition as the owner.
                if (innerItemsBarFormatStyle == null)
                {
                    innerItemsBarFormatStyle = new TimeLineFormatStyle(this, PredefinedStyle.None);
                }
                return innerItemsBarFormatStyle;
            }
            set
            {
                if (innerItemsBarFormatStyle != value)
                {
                    innerItemsBarFormatStyle = value;
                    this.OnDataChange();
                }
            }
        }

        /// <summary>
        /// Gets or sets a str used to identify an instance in a collection.
        /// </summary>
        [DefaultValue("")]
        [Description("Represents the key used to identify an object in a colletion.")]
        public string Key
        {
            get { return innerKey; }
            // Unlike the other properties, changing the key requests no repaint.
            set { innerKey = value; }
        }

        /// <summary>
        /// The checks run in order. Without an owning TimeLine every item matches. An attached
        /// filter condition decides alone and ignores Field and the operator. Otherwise an item
        /// with a null DataRow, or a condition with no Field, fails.
        /// </summary>
        internal bool IsValid(TimeLineItem item)
        {
            // The data row is read only to check it for null; the compared value comes from
            // TimeLine.GetItemFieldValue.
            object itemDataRow = item.DataRow;
            if (this.TimeLine == null)
            {
                return true;
            }

            if (innerFilterCondition != null)
                return innerFilterCondition.match(item);


            if (itemDataRow == null || this.Field == null)
            {
                return false;
            }
            object itemValue = this.TimeLine.GetItemFieldValue(item, this.Field);
            // Value1 is converted to the runtime type of the item's value and stored back, so the
            // condition's value changes type at its first evaluation. A failed conversion is
            // ignored and the old value kept. Example: Value1 "10" with an int item value 7
            // becomes int 10, and GreaterThan then gives 7 > 10, false.
            if (!Utilities.IsNull(this.innerConditionValue1) && !Utilities.IsNull(itemValue))
            {
                try
                {
                    this.innerConditionValue1 = Convert.ChangeType(this.innerConditionValue1, itemValue.GetType());
                }
                catch { }
            }
            // Same conversion for Value2. Each item's own value type drives it, so items of
            // different types convert it again.
            if (!Utilities.IsNull(this.innerConditionValue2) && !Utilities.IsNull(itemValue))
            {
                try
                {
                    this.innerConditionValue2 = Convert.ChangeType(this.innerConditionValue2, itemValue.GetType());
                }
                catch { }
            }
            bool itemValueIsNull;

            switch (this.innerConditionOperator)
            {
                // The null tests treat DBNull the same as null and ignore Value1/Value2.
                case ConditionOperator.IsNull:
                    {
                        return (itemValue == null || Convert.IsDBNull(itemValue));
                    }
                case ConditionOperator.NotIsNull:
                    {
                        return (itemValue != null && !Convert.IsDBNull(itemValue));
                    }
                // Null, DBNull and "" count as empty; a string of spaces does not.
                case ConditionOperator.IsEmpty:
                    itemValueIsNull = (itemValue == null || Convert.IsDBNull(itemValue));
                    if (itemValueIsNull)
                    {
                        return true;
                    }
                    if ((itemValue is string) && ((string)itemValue) == "")
                    {
                        return true;
                    }
                    return false;
                // Exact inverse of IsEmpty: a non-null, non-DBNull value that is not the empty
                // string.
                case ConditionOperator.NotIsEmpty:
                    itemValueIsNull = (itemValue == null || Convert.IsDBNull(itemValue));
                    if (itemValueIsNull)
                    {
                        return false;
                    }
                    if ((itemValue is string) && ((string)itemValue) == "")
                    {
                        return false;
                    }
                    return true;
                case ConditionOperator.Equal:
                    // Only Equal passes the field's CompareIgnoreCase setting; the other
                    // comparisons call Utilities.Compare without it.
                    return Utilities.CompareValues(itemValue, this.innerConditionValue1, null, innerField.CompareIgnoreCase) == 0;
                case ConditionOperator.NotEqual:
                    return Utilities.Compare(itemValue, this.innerConditionValue1, null) != 0;
                case ConditionOperator.Between:
                    // Inclusive at both ends. With Value1 = 1 and Value2 = 5, item values 1 and 5
                    // match and 6 does not.
                    return Utilities.Compare(itemValue, this.innerConditionValue1, null) >= 0 && Utilities.Compare(itemValue, this.innerConditionValue2, null) <= 0;
                case ConditionOperator.Contains:
                    return Utilities.ContainsText(itemValue, this.innerConditionValue1);
                case ConditionOperator.EndsWith:
                    return Utilities.EndsWithText(itemValue, this.innerConditionValue1);
                case ConditionOperator.BeginsWith:
                    return Utilities.StartsWithText(itemValue, this.innerConditionValue1);
                case ConditionOperator.GreaterThan:
                    return Utilities.Compare(itemValue, this.innerConditionValue1, null) > 0;
                case ConditionOperator.GreaterThanOrEqualTo:
                    return Utilities.Compare(itemValue, this.innerConditionValue1, null) >= 0;
                case ConditionOperator.LessThan:
                    return Utilities.Compare(itemValue, this.innerConditionValue1, null) < 0;
                case ConditionOperator.LessThanOrEqualTo:
                    return Utilities.Compare(itemValue, this.innerConditionValue1, null) <= 0;
                case ConditionOperator.NotBetween:
                    // The complement of Between: a value matches only outside the range on either
                    // side. With Value1 = 1 and Value2 = 5, item value 5 fails and 0 or 6 match.
                    return Utilities.Compare(itemValue, this.innerConditionValue1, null) < 0 || Utilities.Compare(itemValue, this.innerConditionValue2, null) > 0;
                case ConditionOperator.NotContains:
                    return !Utilities.ContainsText(itemValue, this.innerConditionValue1);
                // Any operator not listed here never matches.
                default:
                    return false;
            }

        }

        /// <summary>
        /// Gets a reference to the <see cref="TimeLine"/> control.
        /// </summary>
        [Browsable(false)]
        public TimeLine TimeLine
        {
            get
            {
                // The TimeLine is reached only through the owning collection; a detached condition
                // returns null.
                if (innerOwner != null)
                    return innerOwner.tLine;
                return null;
            }
        }

        /// <summary>
        /// A structural check, separate from item matching: with a TimeLine, a condition must have
        /// a field or a filter condition to be usable. A null TimeLine always passes.
        /// </summary>
        internal bool IsValid(TimeLine timeLine)
        {
            if (timeLine == null)
                return true;

            if (innerField == null && innerFilterCondition == null)
                return false;

            return true;
        }

        internal void OnDataChange()
        {
            // Repaints the whole TimeLine through the owner; detached conditions change silently.
            if (innerOwner != null)
                innerOwner.tLine.Invalidate();
        }

        #region IJanusFormatCondition Members

        IJanusFieldOwner IJanusFormatCondition.Owner
        {
            // The field owner seen through the shared interface is the TimeLine, so it is null
            // while the condition is detached.
            get { return this.TimeLine; }
        }

        bool IJanusFormatCondition.CanHaveTargetField
        {
            // This condition has no target field, which matches TargetField always returning null
            // and rejecting any assignment.
            get { return false; }
        }

        JanusConditionOperator IJanusFormatCondition.ConditionOperator
        {
            get
            {
                // Maps between the shared JanusConditionOperator and this control's
                // ConditionOperator in both directions. The setter goes through the public
                // property, so a change requests a repaint.
                return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(this.innerConditionOperator);
            }
            set
            {
                this.ConditionOperator = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value);
            }
        }

        IJanusField IJanusFormatCondition.Field
        {
            get
            {
                return innerField;
            }
            set
            {
                // Only null or a TimeLineField is accepted; any other IJanusField throws
                // ArgumentException before anything changes.
                if (value != null && !(value is TimeLineField))
                {
                    throw new ArgumentException();
                }
                this.Field = (TimeLineField)value;
            }
        }

        IJanusFormatStyle IJanusFormatCondition.FormatStyle
        {
            get
            {
                // Returns the backing field directly, so through this interface the style can be
                // null, whereas the public getter creates one on demand.
                return this.innerFormatStyle;
            }
            set
            {
                if (value != null && !(value is TimeLineFormatStyle))
                {
                    throw new ArgumentException();
                }

                this.FormatStyle = (TimeLineFormatStyle)value;
            }
        }

        /// <summary>
        /// The second style of the shared interface maps to ItemsBarFormatStyle, which is why
        /// HaveFormatStyle2 reports true.
        /// </summary>
        IJanusFormatStyle IJanusFormatCondition.FormatStyle2
        {
            get
            {
                // Like FormatStyle, returns the raw backing field, which may be null.
                return this.innerItemsBarFormatStyle;
            }
            set
            {
                if (value != null && !(value is TimeLineFormatStyle))
                {
                    throw new ArgumentException();
                }

                this.ItemsBarFormatStyle = (TimeLineFormatStyle)value;
            }
        }

        bool IJanusFormatCondition.HaveFormatStyle2
        {
            get
            {
                return true;
            }
        }

        IJanusField IJanusFormatCondition.TargetField
        {
            get
            {
                return null;
            }
            set
            {
                throw new NotSupportedException();
            }
        }

        IJanusFilterCondition IJanusFormatCondition.FilterCondition
        {
            get
            {
                return this.innerFilterCondition;
            }
            set
            {
                // Only null or a TimeLineFilterCondition is accepted. The assignment goes through
                // the public setter, so owner links are moved in the same way.
                if (value != null && !(value is TimeLineFilterCondition))
                {
                    throw new ArgumentException();
                }
                this.FilterCondition = (TimeLineFilterCondition)value;
            }
        }

        #endregion
    }
}
