/*
 * Describes a formatting rule that the schedule uses to style appointments, such as style, images
 * and border colour. Evaluate decides a match either by handing the appointment to the nested
 * ScheduleFilterCondition or by comparing one field value with Value1 and Value2 under the chosen
 * operator. The rule reaches its Schedule only through m_owner, the collection it sits in.
 * Property setters call Invalidate to repaint, and a layout change to the style rebuilds the
 * schedule table. Layout saving writes only non-default values, and loading resolves the field
 * index first, then restores the style and converts the string values to the field type.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Schedule
{
    /// <summary>
    /// Formatting rule that applies a style, up to four images and a border colour to appointments.
    /// An appointment matches when a field comparison holds, or when the nested filter condition
    /// holds.
    /// </summary>
    [TypeConverter(typeof(Janus.Windows.Schedule.Design.ScheduleFormatConditionConverter))]
    public class ScheduleFormatCondition : IFormatStyleOwner, ICloneable, IScheduleFieldOwner, IScheduleOwner, IJanusXmlLayoutsSupport, Janus.Windows.Common.IJanusFormatCondition
    {
        /// <summary>
        /// The rule's Key serves as its layout identifier, and it is empty unless set.
        /// </summary>
        string IJanusXmlLayoutsSupport.Identifier { get { return key; }}
        bool IJanusXmlLayoutsSupport.IsCollection { get { return false;} }
        /// <summary>
        /// The field is stored by its index. It is resolved only when the rule already belongs to a
        /// schedule and the index is in range; otherwise m_field keeps its previous value.
        /// </summary>
        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {
            // Schedule comes from m_owner, so the field index can be resolved only when the rule
            // already sits in a collection whose schedule is set.
            if (Schedule != null)
            {
                // A missing entry yields -1, which the range test rejects. For example, with three
                // fields an index of 2 resolves to the third field, while 3 leaves m_field
                // unchanged.
                int index = (int)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒯᓒᓎᓕᓍᒲᓗᓍᓎᓡ"), typeof(int), -1);
                if (index >= 0 && index < Schedule.Fields.Count)
                    m_field = Schedule.Fields[index];
            }

            // These defaults match the field initializers and the tests in Serialize: Equal, an
            // empty key and enabled. A value left out on save therefore comes back unchanged.
            m_conditionOperator = (ConditionOperator)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒬᓘᓗᓍᓒᓝᓒᓘᓗᒸᓙᓎᓛᓊᓝᓘᓛ"), typeof(ConditionOperator), ConditionOperator.Equal);
            key = (string)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒴᓎᓢ"), typeof(string), "");
            m_enabled = (bool)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒮᓗᓊᓋᓕᓎᓍ"), typeof(bool), true);
            // Values are read back as strings. SetValues converts them to the field type
            // afterwards.
            m_value1 = JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒿᓊᓕᓞᓎᒚ"), typeof(string), null);
            m_value2 = JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒿᓊᓕᓞᓎᒛ"), typeof(string), null);
            m_borderColor = (Color)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒫᓘᓛᓍᓎᓛᒬᓘᓕᓘᓛ"), typeof(Color), Color.Empty);
            // The nested filter is stored as a sub-object. It is assigned straight to the field
            // here rather than through the FilterCondition setter, and an absent entry sets the
            // filter to null.
            PropertyValue propertyValue = info[global::b.a("ᒯᓒᓕᓝᓎᓛᒬᓘᓗᓍᓒᓝᓒᓘᓗ")];
            if (propertyValue != null)
            {
                m_parentCondition = new ScheduleFilterCondition();
                // The back-link to this rule is set before the nested filter deserializes, so the
                // filter can reach its context during the load.
                m_parentCondition.owner = this;
                propertyValue.DeserializeObject(m_parentCondition);
            }
            else
                m_parentCondition = null;
            // -1 is the same value Serialize treats as no image, so an index that was not written
            // loads back as -1.
            m_imageIndex1 = (int)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡᒚ"), typeof(int), -1);
            m_imageIndex2 = (int)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡᒛ"), typeof(int), -1);
            m_imageIndex3 = (int)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡᒜ"), typeof(int), -1);
            m_imageIndex4 = (int)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡᒝ"), typeof(int), -1);

            // Style and values are applied last because SetValues needs m_field, which was
            // resolved earlier in this method.
            info.DeserializeObject(global::b.a("ᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), FormatStyle);
            // If the field did not resolve, or is a string field, SetValues leaves Value1 and
            // Value2 as the strings read above.
            SetValues();
        }
        /// <summary>
        /// Converts string values to the field type, for example "5" to 5 when the field is an
        /// Int32. Values of string fields stay as they are.
        /// </summary>
        internal void SetValues()
        {
            // Example: with an Int32 field, a loaded Value1 of "10" becomes the integer 10, and a
            // null Value2 stays null.
            if (m_field != null && m_field.Type != typeof(string))
            {
                // Both values are expected to still be strings, as Deserialize leaves them. A
                // value of any other type would make the cast throw InvalidCastException.
                if (m_value1 != null)
                    m_value1 = PropertyValue.ConvertValue((string)m_value1, m_field.Type);
                if (m_value2 != null)
                    m_value2 = PropertyValue.ConvertValue((string)m_value2, m_field.Type);
            }
        }
        /// <summary>
        /// Only non-default values are written. Deserialize restores the same defaults when an
        /// entry is absent.
        /// </summary>
        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            // Only the field's position is written, so a reloaded layout picks whichever field
            // sits at that index in the loading schedule.
            if (m_field != null)
                info.AddValue(global::b.a("ᒯᓒᓎᓕᓍᒲᓗᓍᓎᓡ"), m_field.Index);
            if (m_conditionOperator != ConditionOperator.Equal)
                info.AddValue(global::b.a("ᒬᓘᓗᓍᓒᓝᓒᓘᓗᒸᓙᓎᓛᓊᓝᓘᓛ"), m_conditionOperator);
            // The same ShouldSerializeFormatStyle method also follows the designer's
            // ShouldSerialize naming pattern for the FormatStyle property.
            if (ShouldSerializeFormatStyle())
                info.AddValue(global::b.a("ᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), m_formatStyle);
            if (!m_borderColor.IsEmpty)
                info.AddValue(global::b.a("ᒫᓘᓛᓍᓎᓛᒬᓘᓕᓘᓛ"), m_borderColor);
            // Reading Length needs a non-null key. The initializer and Deserialize both default it
            // to an empty string.
            if (key.Length > 0)
                info.AddValue(global::b.a("ᒴᓎᓢ"), key);
            // Only false is written, because Deserialize defaults a missing entry to true.
            if (!m_enabled)
                info.AddValue(global::b.a("ᒮᓗᓊᓋᓕᓎᓍ"), m_enabled);
            // The values are written as whatever objects they hold now, possibly already converted
            // by SetValues or Evaluate, and Deserialize reads them back as strings.
            if (m_value1 != null)
                info.AddValue(global::b.a("ᒿᓊᓕᓞᓎᒚ"), m_value1);
            if (m_value2 != null)
                info.AddValue(global::b.a("ᒿᓊᓕᓞᓎᒛ"), m_value2);
            // The nested filter writes its own content, including any child conditions, under this
            // single entry.
            if (m_parentCondition != null)
                info.AddValue(global::b.a("ᒯᓒᓕᓝᓎᓛᒬᓘᓗᓍᓒᓝᓒᓘᓗ"), m_parentCondition);
            if (m_imageIndex1 != -1)
                info.AddValue(global::b.a("ᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡᒚ"), m_imageIndex1);
            if (m_imageIndex2 != -1)
                info.AddValue(global::b.a("ᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡᒛ"), m_imageIndex2);
            if (m_imageIndex3 != -1)
                info.AddValue(global::b.a("ᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡᒜ"), m_imageIndex3);
            if (m_imageIndex4 != -1)
                info.AddValue(global::b.a("ᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡᒝ"), m_imageIndex4);
        }

        /// <summary>
        /// -1 means no position has been assigned. The constructors and Clone both reset it, and
        /// only code inside the assembly can change it.
        /// </summary>
        internal int m_index = -1;
        /// <summary>
        /// AllowMerge is neither written to the layout nor copied by Clone, so it returns to true
        /// after a reload or a copy.
        /// </summary>
        bool m_allowMerge = true;
        bool m_enabled = true;
        int m_imageIndex1 = -1;
        int m_imageIndex2 = -1;
        int m_imageIndex3 = -1;
        int m_imageIndex4 = -1;
        /// <summary>
        /// This is a shared reference to a field of the schedule. Clone copies the reference, not
        /// the field.
        /// </summary>
        ScheduleField m_field = null;
        ConditionOperator m_conditionOperator = ConditionOperator.Equal;
        /// <summary>
        /// The type of the stored values changes over time: strings after loading, the field type
        /// after SetValues, and the runtime type of the compared field value after Evaluate.
        /// </summary>
        private object m_value1 = null;
        private object m_value2 = null;
        /// <summary>
        /// Color.Empty means no border colour, and Serialize skips it.
        /// </summary>
        private Color m_borderColor = Color.Empty;
        /// <summary>
        /// This stays null until the FormatStyle getter first creates a style owned by this rule.
        /// </summary>
        ScheduleFormatStyle m_formatStyle = null;
        string key = "";
        /// <summary>
        /// The owning collection, set from inside the assembly. It supplies the Schedule and is the
        /// target of Invalidate, and while it is null the rule counts as detached.
        /// </summary>
        internal ScheduleFormatConditionCollection m_owner = null;
        /// <summary>
        /// The nested filter. The FilterCondition setter keeps its owner pointing at this rule.
        /// </summary>
        ScheduleFilterCondition m_parentCondition;

        /// <summary>
        /// No field and no values, so until a field or filter is set the rule matches every
        /// appointment once it is in a schedule.
        /// </summary>
        public ScheduleFormatCondition()
            : this(null, ConditionOperator.Equal, null, null)
        { }
        public ScheduleFormatCondition(ScheduleField field, ConditionOperator conditionOperator, object value)
            : this(field, conditionOperator, value, null)
        { }

        /// <summary>
        /// The values are stored as given, with no conversion. SetValues or Evaluate converts them
        /// later.
        /// </summary>
        public ScheduleFormatCondition(ScheduleField field, ConditionOperator conditionOperator, object value1, object value2)
        {
            m_field = field;
            m_conditionOperator = conditionOperator;
            m_value1 = value1;
            m_value2 = value2;

            m_index = -1;
        }
        [Browsable(false)]
        public int Index { get { return m_index; } }
        [Description("Determines whether the format style associated to this ScheduleFormatCondition should be merged with the format style of another ScheduleFormatCondition")]
        [DefaultValue(true)]
        public bool AllowMerge
        {
            get
            {
                return m_allowMerge;
            }
            set
            {
                // The setters invalidate only on an actual change, so assigning the current value
                // again does not repaint.
                if (m_allowMerge != value)
                {
                    m_allowMerge = value;
                    Invalidate();
                }
            }
        }
        [DefaultValue(true)]
        [Description("Determines whether to apply the ScheduleFormatCondition in the appointments of the Schedule.")]
        public bool Enabled
        {
            get
            {
                return m_enabled;
            }
            set
            {
                if (m_enabled != value)
                {
                    m_enabled = value;
                    Invalidate();
                }
            }
        }
        [Description("Represents the image list index value of the first image that will be applied to the appointments that match the condition.")]
        [DefaultValue(-1)]
        public int ImageIndex1
        {
            get
            {
                return m_imageIndex1;
            }
            set
            {
                if (m_imageIndex1 != value)
                {
                    m_imageIndex1 = value;
                    Invalidate();
                }
            }
        }
        [DefaultValue(-1)]
        [Description("Represents the image list index value of the second image that will be applied to the appointments that match the condition.")]
        public int ImageIndex2
        {
            get
            {
                return m_imageIndex2;
            }
            set
            {
                if (m_imageIndex2 != value)
                {
                    m_imageIndex2 = value;
                    Invalidate();
                }
            }
        }
        [Description("Represents the image list index value of the third image that will be applied to the appointments that match the condition.")]
        [DefaultValue(-1)]
        public int ImageIndex3
        {
            get
            {
                return m_imageIndex3;
            }
            set
            {
                if (m_imageIndex3 != value)
                {
                    m_imageIndex3 = value;
                    Invalidate();
                }
            }
        }
        /// <summary>
        /// Reading FormatStyle creates a self-owned style first if none exists, so this never meets
        /// a null style. The method name also fits the designer's Reset naming pattern.
        /// </summary>
        public void ResetFormatStyle()
        {
            FormatStyle.Reset();
        }
        /// <summary>
        /// A style this rule created itself and left at its defaults is not saved. A style assigned
        /// from outside is always saved.
        /// </summary>
        public bool ShouldSerializeFormatStyle()
        {
            if (m_formatStyle == null) return false;
            // Example: a new rule whose FormatStyle is only read gets a self-owned empty style and
            // is not saved. Once that style is no longer IsEmpty, it is saved.
            if (m_formatStyle.owner == this && m_formatStyle.IsEmpty) return false;
            return true;
        }
        [Description("Represents the image list index value of the forth image that will be applied to the appointments that match the condition.")]
        [DefaultValue(-1)]
        public int ImageIndex4
        {
            get
            {
                return m_imageIndex4;
            }
            set
            {
                if (m_imageIndex4 != value)
                {
                    m_imageIndex4 = value;
                    Invalidate();
                }
            }
        }
        /// <summary>
        /// Copies the field reference and the values, but not AllowMerge, BorderColor or
        /// FilterCondition. The format style is cloned and re-owned by the copy.
        /// </summary>
        public object Clone()
        {
            // The constructor passes on the same field and value references, so the copy shares
            // the field object and any boxed values.
            ScheduleFormatCondition c = new ScheduleFormatCondition(m_field, m_conditionOperator, m_value1, m_value2);
            c.m_enabled = m_enabled;
            // Going through the FormatStyle getter creates a style on the source if it had none,
            // so the copy always gets a style owned by itself.
            c.m_formatStyle = FormatStyle.Copy();
            c.m_formatStyle.owner = c;
            c.m_imageIndex1 = m_imageIndex1;
            c.m_imageIndex2 = m_imageIndex2;
            c.m_imageIndex3 = m_imageIndex3;
            c.m_imageIndex4 = m_imageIndex4;
            // The copy has no m_owner, so its Schedule is null and Invalidate does nothing until
            // it is added to a collection.
            c.m_index = -1;
            c.key = key;
            return c;
        }

        [TypeConverter(typeof(Janus.Windows.Schedule.Design.FieldConverter))]
        [DefaultValue(null)]
        [Description("Represents the ScheduleField to compare the value(s).")]
        [Editor(typeof(Janus.Windows.Schedule.Design.FieldEditor), typeof(UITypeEditor))]
        public ScheduleField Field
        {
            get
            {
                return m_field;
            }
            set
            {
                // Fields are compared by reference, and any change repaints through Invalidate.
                if (m_field != value)
                {
                    m_field = value;
                    Invalidate();
                }
            }
        }
        [Description("Represents the operator used for comparison.")]
        [DefaultValue(ConditionOperator.Equal)]
        public ConditionOperator ConditionOperator
        {
            get
            {
                return m_conditionOperator;
            }
            set
            {
                if (value != m_conditionOperator)
                {
                    m_conditionOperator = value;
                    Invalidate();
                }
            }
        }
        [TypeConverter(typeof(StringConverter))]
        [DefaultValue(null)]
        [Description("Represents the object value to compare")]
        public object Value1
        {
            get
            {
                return m_value1;
            }
            set
            {
                // On object, != compares references. Assigning a separately boxed 5 over an
                // existing boxed 5 therefore counts as a change and repaints.
                if (m_value1 != value)
                {
                    m_value1 = value;
                    Invalidate();
                }
            }
        }
        [TypeConverter(typeof(StringConverter))]
        [Description("The object value to compare when the condition operator requires two values.")]
        [DefaultValue(null)]
        public object Value2
        {
            get
            {
                return m_value2;
            }
            set
            {
                if (m_value2 != value)
                {
                    m_value2 = value;
                    Invalidate();
                }
            }
        }
        /// <summary>
        /// Without a schedule the rule counts as valid. With one, it needs a field or a filter.
        /// </summary>
        internal bool IsValid(Schedule schedule)
        {
            // Without a schedule, nothing can be resolved or evaluated, so no requirement is
            // applied.
            if (schedule == null)
                return true;
            if (m_field == null && m_parentCondition == null)
                return false;
            return true;
        }
        [Description("Represents the color of the border for to the appointments that match the condition.")]
        public Color BorderColor
        {
            get
            {
                return m_borderColor;
            }
            set
            {
                if (m_borderColor != value)
                {
                    m_borderColor = value;
                    Invalidate();
                }
            }
        }
        [TypeConverter(typeof(ExpandableObjectConverter))]
        [DefaultValue(null)]
        [Description("The ScheduleFormatStyle object that will be applied to the appointments that match the condition.")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public ScheduleFormatStyle FormatStyle
        {
            get
            {
                if (m_formatStyle == null)
                    m_formatStyle = new ScheduleFormatStyle(this, PredefinedStyle.None);
                return m_formatStyle;
            }
            set
            {
                // Null may be assigned, and the next read of FormatStyle then creates a fresh
                // style owned by this rule.
                if (m_formatStyle != value)
                {
                    m_formatStyle = value;
                    Invalidate();
                }
            }
        }
        [DefaultValue("")]
        [Description("Represents the key used to identify an object in a colletion.")]
        public string Key
        {
            get { return key; }
            // Changing the key does not call Invalidate.
            set { key = value; }
        }

        [TypeConverter(typeof(Janus.Windows.Schedule.Design.FilterConditionConverter))]
        [Description("The ScheduleFilterCondition that appointments need to meet in order to apply the FormatStyle associated to this instance in them.")]
        [DefaultValue(null)]
        [Editor(typeof(Janus.Windows.Schedule.Design.FilterConditionEditor), typeof(UITypeEditor))]
        public ScheduleFilterCondition FilterCondition
        {
            get
            {
                return m_parentCondition;
            }
            set
            {
                // Assigning the same instance again changes nothing. Otherwise the old filter
                // loses its owner before the new one is linked. Neither path calls Invalidate.
                if (m_parentCondition != value)
                {
                    if (m_parentCondition != null)
                        m_parentCondition.owner = null;
                    m_parentCondition = value;
                    if (m_parentCondition != null)
                        m_parentCondition.owner = this;
                }
            }
        }
        internal bool Evaluate(ScheduleAppointment Appoinment)
        {
            // The DataRow is read up front but is only needed for bound appointments below.
            object dataRow = Appoinment.DataRow;

            // A rule outside a schedule, or with neither a field nor a filter, matches every
            // appointment.
            if ((this.Schedule == null) || ((m_field == null) && (m_parentCondition == null)))
                return true;
            // The nested filter takes precedence, so the field comparison is ignored while a
            // filter is set.
            if (m_parentCondition != null)
                return m_parentCondition.Execute(Appoinment);
            if (m_field == null)
                return false;
            // Appointments with their own values are read directly. Others go through the
            // schedule's field lookup and need a DataRow.
            object objectField;
            // Unbound appointments read the value directly. Bound ones need a DataRow, otherwise
            // they do not match.
            if (Appoinment.HasValues)
                objectField = Appoinment.GetValue((ScheduleField)m_field);
            else if (dataRow == null)
                return false;
            else
                objectField = this.Schedule.GetFieldValue(Appoinment, m_field);

            // Converts and stores the values as the runtime type of the field value, so later
            // evaluations reuse the converted values. A field value that cannot be converted makes
            // Convert.ChangeType throw.
            if (!Utilities.IsNull(m_value1) && !Utilities.IsNull(objectField))
                m_value1 = Convert.ChangeType(m_value1, objectField.GetType());
            // Value2 matters only to Between and NotBetween, but it is converted whenever both it
            // and the field value are set.
            if (!Utilities.IsNull(m_value2) && !Utilities.IsNull(objectField))
                m_value2 = Convert.ChangeType(m_value2, objectField.GetType());

            // The null and empty operators look only at the field value and ignore both stored
            // values.
            switch (m_conditionOperator)
            {
                case ConditionOperator.IsNull:
                    // DBNull, as data rows return for missing values, counts the same as null.
                    return (objectField == null || Convert.IsDBNull(objectField));
                case ConditionOperator.NotIsNull:
                    return (objectField != null && !Convert.IsDBNull(objectField));
                // Empty means null, DBNull, or a zero-length string.
                case ConditionOperator.IsEmpty:
                    bool isNull = (objectField == null || Convert.IsDBNull(objectField));
                    if (isNull)
                        return true;
                    if (objectField is string && (string)objectField == "")
                        return true;
                    return false;
                case ConditionOperator.NotIsEmpty:
                    isNull = (objectField == null || Convert.IsDBNull(objectField));
                    if (isNull)
                        return false;
                    if (objectField is string && (string)objectField == "")
                        return false;
                    return true;
                case ConditionOperator.Equal:
                    // Only Equal honours the field's CompareIgnoreCase setting.
                    return (Utilities.Compare(objectField, m_value1, null, m_field.CompareIgnoreCase) == 0);
                case ConditionOperator.NotEqual:
                    return (Utilities.Compare(objectField, m_value1, null) != 0);
                case ConditionOperator.Between:
                    // Between includes both ends. For example, with values 1 and 5 a field value
                    // of 5 matches.
                    return (Utilities.Compare(objectField, m_value1, null) >= 0 && Utilities.Compare(objectField, m_value2, null) <= 0);
                // The text operators pass matching to Utilities and use only Value1.
                case ConditionOperator.Contains:
                    return Utilities.ContainsText(objectField, m_value1);
                case ConditionOperator.EndsWith:
                    return Utilities.EndsWithText(objectField, m_value1);
                case ConditionOperator.BeginsWith:
                    return Utilities.StartsWithText(objectField, m_value1);
                // Ordering operators compare the field value with Value1. For example, with Value1
                // of 10, GreaterThan matches 11 but not 10, and GreaterThanOrEqualTo matches both.
                case ConditionOperator.GreaterThan:
                    return Utilities.Compare(objectField, m_value1, null) > 0;
                case ConditionOperator.GreaterThanOrEqualTo:
                    return Utilities.Compare(objectField, m_value1, null) >= 0;
                case ConditionOperator.LessThan:
                    return Utilities.Compare(objectField, m_value1, null) < 0;
                case ConditionOperator.LessThanOrEqualTo:
                    return Utilities.Compare(objectField, m_value1, null) <= 0;
                // Example: with values 1 and 5, field values 0 and 6 match, while 1, 3 and 5 do
                // not.
                case ConditionOperator.NotBetween:
                    // NotBetween matches only values outside both ends, the exact opposite of
                    // Between.
                    return Utilities.Compare(objectField, m_value1, null) < 0 || Utilities.Compare(objectField, m_value2, null) > 0;
                // This is the negation of Contains, so it matches wherever Contains fails.
                case ConditionOperator.NotContains:
                    return (!Utilities.ContainsText(objectField, m_value1));
            }

            // Any operator not listed above never matches.
            return false;
        }
        [Browsable(false)]
        public Schedule Schedule
        {
            get
            {
                // The schedule is taken from the owning collection, so a rule that is not in a
                // collection has none.
                if (m_owner != null)
                    return m_owner.schedule;
                return null;
            }
        }
        /// <summary>
        /// A layout change to the style rebuilds the schedule table instead of only redrawing it.
        /// </summary>
        void IFormatStyleOwner.InvalidateFormatStyleLayout()
        {
            // Rules without a schedule ignore layout changes to their style.
            if (this.Schedule != null)
                this.Schedule.RecreateScheduleTable();
        }

        /// <summary>
        /// This implementation forwards to the public Schedule property.
        /// </summary>
        Schedule IScheduleFieldOwner.Schedule { get { return this.Schedule; } }
        /// <summary>
        /// Every visible property change requests a repaint. Detached rules do nothing.
        /// </summary>
        internal void Invalidate()
        {
            // This relies on the owning collection having a schedule set. A null schedule there
            // would throw NullReferenceException.
            if (m_owner != null)
                m_owner.schedule.Invalidate();
        }

        #region IJanusFormatCondition Members

        /// <summary>
        /// The schedule acts as the field owner seen by shared code, and it is null while the rule
        /// is detached.
        /// </summary>
        Janus.Windows.Common.IJanusFieldOwner Janus.Windows.Common.IJanusFormatCondition.Owner
        {
            get { return this.Schedule; }
        }

        /// <summary>
        /// This stays false to match TargetField, which returns null and throws
        /// NotSupportedException on set.
        /// </summary>
        bool Janus.Windows.Common.IJanusFormatCondition.CanHaveTargetField
        {
            get { return false; }
        }

        Janus.Windows.Common.JanusConditionOperator Janus.Windows.Common.IJanusFormatCondition.ConditionOperator
        {
            get
            {
                // StyleEnumMapper translates between the two operator enums. The setter goes
                // through the public property, so a change still repaints.
                return StyleEnumMapper.ToJanus(m_conditionOperator);
            }
            set
            {
                this.ConditionOperator = StyleEnumMapper.FromJanus(value);
            }
        }

        Janus.Windows.Common.IJanusFormatStyle Janus.Windows.Common.IJanusFormatCondition.FormatStyle2
        {
            get
            {
                return null;
            }

            // This rule has a single style, so the second-style slot is read-only and always null.
            set
            {
                throw new NotSupportedException();
            }
        }

        bool Janus.Windows.Common.IJanusFormatCondition.HaveFormatStyle2
        {
            get { return false; }
        }

        Janus.Windows.Common.IJanusField Janus.Windows.Common.IJanusFormatCondition.Field
        {
            get
            {
                return m_field;
            }
            set
            {
                // Only ScheduleField instances are accepted. Null clears the field through the
                // Field setter.
                if ((value != null) && !(value is ScheduleField))
                {
                    throw new ArgumentException();
                }

                this.Field = (ScheduleField)value;
            }
        }

        Janus.Windows.Common.IJanusFormatStyle Janus.Windows.Common.IJanusFormatCondition.FormatStyle
        {
            get
            {
                // This returns the raw field, which may be null, unlike the public getter, which
                // creates a style on demand.
                return m_formatStyle;
            }
            set
            {
                if ((value != null) && !(value is ScheduleFormatStyle))
                {
                    throw new ArgumentException();
                }

                this.FormatStyle = (ScheduleFormatStyle)value;
            }
        }

        /// <summary>
        /// This rule compares a single field, so it has no target field.
        /// </summary>
        Janus.Windows.Common.IJanusField Janus.Windows.Common.IJanusFormatCondition.TargetField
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


        Janus.Windows.Common.IJanusFilterCondition Janus.Windows.Common.IJanusFormatCondition.FilterCondition
        {
            get
            {
                return m_parentCondition;
            }
            set
            {
                // Only ScheduleFilterCondition instances are accepted. Null detaches the current
                // filter, and going through FilterCondition keeps the owner links consistent.
                if ((value != null) && !(value is ScheduleFilterCondition))
                {
                    throw new ArgumentException();
                }

                this.FilterCondition = (ScheduleFilterCondition)value;
            }
        }

        #endregion
   }
}
