/*
 * Represents one node in a tree of schedule filter conditions. It tests appointments, renders
 * itself as SQL-like text and saves itself to and loads itself from layouts. ExecuteCondition
 * first tests this node's own comparison of Field against Value1/Value2 or
 * ValueField1/ValueField2. It then folds in each child in the Conditions collection from left to
 * right, using that child's LogicalOperator, and applies Negation last. A non-null owner marks the
 * condition as bound, and most of the public setters then throw. Children reach their Schedule
 * through parentCollection, and layouts store fields only as index positions, so loading them
 * needs owner.Schedule to be set.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.Schedule.Design;

namespace Janus.Windows.Schedule
{
    /// <summary>
    /// Class that represents a filter condition of a <see cref="Schedule"/>.
    /// </summary>
    [TypeConverter(typeof(ScheduleFilterConditionConverter))]
    public class ScheduleFilterCondition : ICloneable, IJanusXmlLayoutsSupport, IFilterCondition, IJanusFilterCondition
    {
        #region IJanusXmlLayoutsSupport Members

        /// <summary>
        /// The layout identifier is the Key, which is "" unless it has been assigned.
        /// </summary>
        string IJanusXmlLayoutsSupport.Identifier
        {
            get
            {
                return key;
            }
        }

        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Each default passed to GetPropertyValue equals the value that Serialize leaves out, so a
        /// layout that omits an entry restores that default.
        /// </summary>
        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {
            // Properties
            negation = (bool)JanusLayoutReader.GetPropertyValue(info, "Negation", typeof(bool), false);
            // Equal and None are the defaults here because Serialize writes ConditionOperator and
            // LogicalOperator only when they differ from these.
            conditionOperator = (ConditionOperator)JanusLayoutReader.GetPropertyValue(info, "ConditionOperator", typeof(ConditionOperator), ConditionOperator.Equal);
            logicalOperator = (LogicalOperator)JanusLayoutReader.GetPropertyValue(info, "LogicalOperator", typeof(LogicalOperator), LogicalOperator.None);

            // Fields
            int index = -1;
            // Field indexes can only be resolved through the owner's Schedule. If there is no
            // owner or no Schedule, field, valueField1 and valueField2 keep whatever values they
            // already had.
            if (owner != null && owner.Schedule != null)
            {
                // The default -1 means no index was written. For example, a stored FieldIndex of 3
                // resolves to owner.Schedule.Fields[3], so this depends on the field order
                // matching the order at save time.
                index = (int)JanusLayoutReader.GetPropertyValue(info, "FieldIndex", typeof(int), -1);
                if (index != -1)
                    field = owner.Schedule.Fields[index];
                index = (int)JanusLayoutReader.GetPropertyValue(info, "ValueField1Index", typeof(int), -1);
                if (index != -1)
                    valueField1 = owner.Schedule.Fields[index];
                index = (int)JanusLayoutReader.GetPropertyValue(info, "ValueField2Index", typeof(int), -1);
                if (index != -1)
                    valueField2 = owner.Schedule.Fields[index];
            }

            // Values
            string valueString = (string)JanusLayoutReader.GetPropertyValue(info, "Value1", typeof(string), null);
            string valueTypeString = "";
            // If Value1 is missing from the layout, valueO1 keeps its current value rather than
            // being reset to null.
            if (valueString != null)
            {
                valueTypeString = (string)JanusLayoutReader.GetPropertyValue(info, "Value1TypeName", typeof(string), null);
                // A value with no type name was a string when it was saved, so the text is used as
                // it stands.
                if (valueTypeString == null)
                    valueO1 = valueString;
                else
                {
                    // If resolving the type or converting the text throws, the raw text is kept,
                    // so a single bad value does not stop the rest of the layout from loading.
                    try
                    {
                        valueO1 = PropertyValue.ConvertValue(valueString, Type.GetType(valueTypeString));
                    }
                    catch
                    {
                        valueO1 = valueString;
                    }
                }
            }
            // Value2 is read the same way as Value1, reusing the same locals.
            valueString = (string)JanusLayoutReader.GetPropertyValue(info, "Value2", typeof(string), null);
            if (valueString != null)
            {
                valueTypeString = (string)JanusLayoutReader.GetPropertyValue(info, "Value2TypeName", typeof(string), null);
                if (valueTypeString == null)
                    valueO2 = valueString;
                else
                {
                    try
                    {
                        valueO2 = PropertyValue.ConvertValue(valueString, Type.GetType(valueTypeString));
                    }
                    catch
                    {
                        valueO2 = valueString;
                    }
                }
            }

            // Key
            key = (string)JanusLayoutReader.GetPropertyValue(info, "Key", typeof(string), "");

            // Conditions
            info.DeserializeObject("Conditions", conditions);
        }

        /// <summary>
        /// Only non-default values are written, and Deserialize supplies the defaults for anything
        /// left out. Fields are saved as their index in the schedule's Fields collection, not as
        /// references.
        /// </summary>
        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            // Properties
            if (negation)
                info.AddValue("Negation", negation);
            // Field is saved as its index, which Deserialize resolves back through
            // owner.Schedule.Fields.
            if (field != null)
                info.AddValue("FieldIndex", field.Index);
            if (conditionOperator != ConditionOperator.Equal)
                info.AddValue("ConditionOperator", conditionOperator);
            if (logicalOperator != LogicalOperator.None)
                info.AddValue("LogicalOperator", logicalOperator);

            // Values
            string typeString;
            // A non-string value also writes its full type name so that Deserialize can convert
            // the text back. For example, the int 5 writes Value1TypeName "System.Int32".
            // Type.GetType resolves a bare full name only for types in mscorlib or the calling
            // assembly, and any other type comes back as text.
            if (valueO1 != null)
            {
                if (!(valueO1 is string))
                {
                    typeString = valueO1.GetType().FullName;
                    info.AddValue("Value1TypeName", typeString);
                }
                info.AddValue("Value1", valueO1);
            }
            if (valueO2 != null)
            {
                if (!(valueO2 is string))
                {
                    typeString = valueO2.GetType().FullName;
                    info.AddValue("Value2TypeName", typeString);
                }
                info.AddValue("Value2", valueO2);
            }

            // Fields
            if (valueField1 != null)
                info.AddValue("ValueField1Index", valueField1.index);
            // Only the index of ValueField2 is stored, so the field it points to has to be looked
            // up again when the layout is loaded.
            if (valueField2 != null)
                info.AddValue("ValueField2Index", valueField2.index);

            // Conditions
            if (conditions.Count > 0)
                info.AddValue("Conditions", conditions);

            // Key
            if (key != "")
                info.AddValue("Key", key);
        }

        #endregion

        #region Members

        /// <summary>
        /// When this is non-null the condition counts as bound to its source. The setters of
        /// ConditionOperator, Field, Value1, Value2, Negation and LogicalOperator then throw
        /// immutableProperty.
        /// </summary>
        internal IScheduleOwner owner;
        /// <summary>
        /// MatchFilterConditionThis reads this to fetch the values of ValueField1/ValueField2. It
        /// is a separate field from the Schedule property.
        /// </summary>
        internal Schedule schedule = null;
        /// <summary>
        /// This is the collection that holds this condition as a child. Schedule, ParentCondition
        /// and the LogicalOperator setter all read it, and Clone sets it to null so that a copy
        /// starts detached.
        /// </summary>
        internal ScheduleFilterConditionCollection parentCollection = null;
        private ScheduleField field;
        private ConditionOperator conditionOperator = ConditionOperator.Equal;
        /// <summary>
        /// This literal comparison value is used only while valueField1 is null.
        /// GetFilterConditionText and MatchFilterConditionThis both give valueField1 priority over
        /// it.
        /// </summary>
        private object valueO1;
        private object valueO2;
        /// <summary>
        /// When set, this node compares against that field's value in each appointment instead of
        /// against valueO1.
        /// </summary>
        private ScheduleField valueField1 = null;
        private ScheduleField valueField2;
        private bool negation = false;
        private string key = "";
        private LogicalOperator logicalOperator = LogicalOperator.None;
        /// <summary>
        /// Child conditions are created in the constructor with this as their owning condition. A
        /// non-empty collection makes the node composite.
        /// </summary>
        private ScheduleFilterConditionCollection conditions;
        internal static string immutableProperty = "You cannot change property when the filter condition is bounded to the source. Make sure you use the FilterCondition property rather than ActiveFilterCondition";

        #endregion

        /// <summary>
        /// Initializes a new instance of the <see cref="ScheduleFilterCondition"/> class.
        /// </summary>
        public ScheduleFilterCondition()
            : this(null, ConditionOperator.Equal, null, null)
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ScheduleFilterCondition"/> class.
        /// </summary>
        /// <param name="field">Field</param>
        /// <param name="conditionOperator">How to compare the filter conditions.</param>
        /// <param name="value1">First value used in comparison.</param>
        public ScheduleFilterCondition(ScheduleField field, ConditionOperator conditionOperator, object value1)
            : this(field, conditionOperator, value1, null)
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ScheduleFilterCondition"/> class.
        /// </summary>
        /// <param name="field">Field</param>
        /// <param name="conditionOperator">How to compare the filter conditions.</param>
        /// <param name="value1">First value used in comparison.</param>
        /// <param name="value2">Second value used in comparison.</param>
        public ScheduleFilterCondition(ScheduleField field, ConditionOperator conditionOperator, object value1, object value2)
        {
            this.field = field;
            this.conditionOperator = conditionOperator;
            // A ScheduleField passed in as a value goes into the value-field slot, so the
            // condition compares two fields of the same appointment. For example, (startField,
            // GreaterThan, endField) compares those two fields row by row.
            if (value1 is ScheduleField)
            {
                this.valueField1 = (ScheduleField) value1;
            }
            else
            {
                this.valueO1 = value1;
            }

            if (value2 is ScheduleField)
            {
                this.valueField2 = (ScheduleField) value2;
            }
            else
            {
                this.valueO2 = value2;
            }

            // Created last, so Conditions is non-null for every constructed instance. Clone
            // replaces it with a copy that points back at the clone.
            this.conditions = new ScheduleFilterConditionCollection(this);
        }

        /// <summary>
        /// Indicates whether this filter condition is referencing the given field
        /// </summary>
        internal bool ReferenceColumnOf(ScheduleField field)
        {
            // Only the compared Field is checked, here and in every descendant. ValueField1 and
            // ValueField2 are not checked.
            if (this.field == field)
                return true;
            foreach (ScheduleFilterCondition subCondition in Conditions)
            {
                if (subCondition.ReferenceColumnOf(field))
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Gets the Schedule to wich this filter condition is applied to.
        /// </summary>
        public Schedule Schedule
        {
            // The parent condition's Schedule is tried first, and that resolves recursively up to
            // the root. After that the owner's Schedule is used.
            get
            {
                Schedule s;
                if (parentCollection != null)
                    s = parentCollection.m_ownerCondition.Schedule;
                else if (owner == null)
                    s = null;
                else
                    s = owner.Schedule;

                // A detached condition with no owner still resolves its Schedule through the field
                // it compares.
                if (s == null && this.field != null)
                    return this.field.Schedule;
                else
                    return s;
            }
        }
        #region Properties

        /// <summary>
        /// Indicates the operator used in the comparison.
        /// </summary>
        [DefaultValue(ConditionOperator.Equal)]
        [Description("Indicates the operator used for comparison.")]
        public ConditionOperator ConditionOperator
        {
            get
            {
                return conditionOperator;
            }
            set
            {
                // Assignments to a bound condition are rejected. Callers have to edit the unbound
                // condition and apply it.
                if (owner != null)
                    throw new InvalidOperationException(immutableProperty);
                if (value != conditionOperator)
                    conditionOperator = value;
            }
        }

        /// <summary>
        /// Indicates the ScheduleField to compare with.
        /// </summary>
        [TypeConverter(typeof(FieldConverter))]
        [Editor(typeof(FieldEditor), typeof(System.Drawing.Design.UITypeEditor))]
        [Description("The ScheduleField to compare the value(s).")]
        [DefaultValue(null)]
        public ScheduleField Field
        {
            get
            {
                return this.field;
            }
            set
            {
                if (owner != null)
                    throw new InvalidOperationException(immutableProperty);
                if (value != this.field)
                    this.field = value;
            }
        }

        /// <summary>
        /// Indicates the first object we want to compare with.
        /// </summary>
        [TypeConverter(typeof(System.ComponentModel.StringConverter))]
        [Description("The object value to compare")]
        [DefaultValue(null)]
        public object Value1
        {
            get
            {
                return valueO1;
            }
            set
            {
                if (owner != null)
                    throw new InvalidOperationException(immutableProperty);
                if (value != valueO1)
                    valueO1 = value;
            }
        }

        /// <summary>
        /// Indicates the second object we want to compare, it is used when we have to filter Between ConditionOperators etcetera.
        /// </summary>
        [TypeConverter(typeof(System.ComponentModel.StringConverter))]
        [Description("The object value to compare when the condition operator requires two values.")]
        [DefaultValue(null)]
        public object Value2
        {
            get
            {
                return valueO2;
            }
            set
            {
                if (owner != null)
                    throw new InvalidOperationException(immutableProperty);
                if (value != valueO2)
                    valueO2 = value;
            }
        }

        /// <summary>
        /// Indicates a <see cref="ScheduleField"/> whose value will be used to compare with.
        /// </summary>
        [Description("The ScheduleField object that has the value to compare.")]
        [DefaultValue(null)]
        public ScheduleField ValueField1
        {
            // This setter has no owner check, unlike Value1, so it accepts an assignment while the
            // condition is bound.
            get { return valueField1; }
            set { valueField1 = value; }
        }

        /// <summary>
        /// Indicates a <see cref="ScheduleField"/> whose value will be used to compare with.
        /// </summary>
        [Description("The ScheduleField object that has the value to compare when the condition operator requires two values.")]
        [DefaultValue(null)]
        public ScheduleField ValueField2
        {
            get { return valueField2; }
            set { valueField2 = value; }
        }

        #endregion

        #region Methods

        /// <summary>An edited condition takes effect: the Schedule filters its appointments again.</summary>
        internal void ApplyChanges()
        {
            // Nothing is re-filtered for a condition whose Schedule cannot be resolved.
            if (this.Schedule != null)
                this.Schedule.ResolveResolution();
        }

        /// <summary>
        /// Parent conditions call this for each child while ExecuteCondition folds the children
        /// together.
        /// </summary>
        internal bool Execute(ScheduleAppointment appointment)
        {
            return ExecuteCondition(appointment);
        }

        /// <summary>
        /// Returns a <see cref="System.String"/> that represents the current <see cref="System.Object"/>.
        /// </summary>
        /// <returns>
        /// A <see cref="System.String"/> that represents the current <see cref="System.Object"/>.
        /// </returns>
        public override string ToString()
        {
            return ToString(null);
        }

        /// <summary>
        /// The text of a composite node is its own text, if the node isn't empty, followed by each
        /// child's text, all inside parentheses. For example, own text T with children B (And) and
        /// C (Or) gives "(T and B or C)", where each letter stands for the text of that node.
        /// </summary>
        private string ToString(string source)
        {
            if (IsComposite)
            {
                string condition = "(";
                if (!this.IsEmpty())
                {
                    condition += GetFilterConditionText();
                }
                foreach (ScheduleFilterCondition subCondition in conditions)
                {
                    // Each child gets a joining word, except the first child of a node whose own
                    // part is empty. A child whose operator is None gets no word at all.
                    if (conditions.IndexOf(subCondition) != 0 || !this.IsEmpty())
                    {
                        if (subCondition.logicalOperator == LogicalOperator.And)
                            condition += " and ";
                        else if (subCondition.logicalOperator == LogicalOperator.Xor)
                            condition += " xor ";
                        else if (subCondition.logicalOperator == LogicalOperator.Or)
                            condition += " or ";
                    }
                    condition += subCondition.ToString(null);
                }
                condition += ")";
                return condition;
            }
            return GetFilterConditionText();
        }

        /// <summary>
        /// Indicates if the filter condition is negated (Not) when it is applied.
        /// </summary>
        [DefaultValue(false)]
		public bool Negation
        {
            get
            {
                return negation;
            }
            set
            {
                if (owner != null)
                    throw new InvalidOperationException(immutableProperty);
                if (negation != value)
                    negation = value;
            }
        }

        /// <summary>
        /// Key used to identify this object in a collection.
        /// </summary>
        [DefaultValue("")]
        [Description("The key used to identify this object in a colletion.")]
        public string Key
        {
            get
            {
                return key;
            }
            set
            {
                key = value;
            }
        }

        /// <summary>
        /// The result reads like a SQL predicate and is for display only, since evaluation uses
        /// MatchFilterConditionThis. For example, a field with Key "Subject", Between and values v1
        /// and v2 gives "(Subject Between v1 and v2)".
        /// </summary>
        private string GetFilterConditionText()
        {
            if (this.IsEmpty())
            {
                if (negation)
                    return "(Not )";
                return "()";
            }

            string columnText;
            // A field with an empty Key is shown by its index, and a missing field is shown as
            // "(?)".
            if (field == null)
                columnText = "(?)";
            else if (field.Key == "")
                columnText = field.index.ToString();
            else
                columnText = field.Key;
            string sqlExpression = "(" + columnText + " " + GetConditionOperator(conditionOperator) + " ";

            if (valueField1 == null)
            {
                sqlExpression += PropertyValue.ConvertObjectToString(valueO1);
            }
            else
            {
                if (valueField1.Key == "")
                    columnText = valueField1.index.ToString();
                else
                    columnText = valueField1.Key;

                sqlExpression = sqlExpression + "[" + columnText + "]";
            }

            // The second value appears in the text only for the two Between operators, which are
            // the only ones that use it when matching.
            if (conditionOperator == ConditionOperator.Between || conditionOperator == ConditionOperator.NotBetween)
            {
                if (valueField2 != null)
                {
                    if (valueField2.Key == "")
                        columnText = valueField2.index.ToString();
                    else
                        columnText = valueField2.Key;

                    sqlExpression = sqlExpression + " and [" + columnText + "]";
                }
                else
                {
                    sqlExpression = sqlExpression + " and " + PropertyValue.ConvertObjectToString(valueO2);
                }
            }
            sqlExpression += ")";
            // Negation wraps the whole comparison. For example, "(A = 1)" becomes "(Not (A = 1))".
            if (negation)
                sqlExpression = "(Not " + sqlExpression + ")";
            return sqlExpression;
        }

        /// <summary>
        /// Builds the text of this tree up to, but not including, condition c. Once c is reached it
        /// stops and leaves the open parentheses unclosed. For example, a root with children B
        /// (And) and C (Or), with c = C, yields "(" + root text + " and " + B text + " or ", which
        /// ends with the joining word that comes before c.
        /// </summary>
        internal string ToString(ScheduleFilterCondition c, ref bool foundCondition)
        {
            if (foundCondition || this == c)
            {
                foundCondition = true;
                return "";
            }
            foundCondition = false;
            if (!IsComposite)
            {
                return GetFilterConditionText();
            }
            string conditionString = "(";
            if (!this.IsEmpty())
            {
                conditionString += GetFilterConditionText();
            }
            foreach (ScheduleFilterCondition subCondition in conditions)
            {
                if (conditions.IndexOf(subCondition) != 0 || !this.IsEmpty())
                {
                    if (subCondition.logicalOperator == LogicalOperator.And)
                        conditionString += " and ";
                    else if (subCondition.logicalOperator == LogicalOperator.Xor)
                        conditionString += " xor ";
                    else if (subCondition.logicalOperator == LogicalOperator.Or)
                        conditionString += " or ";
                }
                // The ref flag is how a descendant reports that c was found, and it stops the loop
                // at every level on the way back up.
                conditionString += subCondition.ToString(c,ref foundCondition);
                if (foundCondition)
                    break;
            }
            if (!foundCondition)
                conditionString += ")";
            return conditionString;
        }

        /// <summary>
        /// Only the number of children matters here. A node with an empty own part but with
        /// children still counts as composite.
        /// </summary>
        public bool IsComposite
        {
            get
            {
                return conditions.Count > 0;
            }
        }

        /// <summary>
        /// A node is empty when it has no field, no Value1, no ValueField1 and uses the Equal
        /// operator. Negation, Key and child conditions do not affect the result.
        /// </summary>
        internal bool IsEmpty()
        {
            if (field != null)
                return false;
            if (valueO1 != null)
                return false;
            if (valueField1 != null)
                return false;
            if (conditionOperator != ConditionOperator.Equal)
                return false;
            if (conditionOperator == ConditionOperator.Between || conditionOperator == ConditionOperator.NotBetween)
            {
                if (valueO2 != null)
                    return false;
                if (valueField2 != null)
                    return false;
            }
            return true;
        }

        /// <summary>
        /// These words appear only in the text built by GetFilterConditionText, and any operator
        /// not listed maps to "".
        /// </summary>
        private static string GetConditionOperator(ConditionOperator conditionOperator)
        {
            switch (conditionOperator)
            {
                case ConditionOperator.BeginsWith:
                    return "Like";
                case ConditionOperator.Between:
                    return "Between";
                case ConditionOperator.Contains:
                    return "Like %?%";
                case ConditionOperator.EndsWith:
                    return "Like %?";
                case ConditionOperator.Equal:
                    return "=";
                case ConditionOperator.GreaterThan:
                    return ">";
                case ConditionOperator.GreaterThanOrEqualTo:
                    return ">=";
                case ConditionOperator.LessThan:
                    return "<";
                case ConditionOperator.LessThanOrEqualTo:
                    return "<=";
                case ConditionOperator.NotBetween:
                    return "Not Between";
                case ConditionOperator.NotContains:
                    return "Not Like %?%";
                case ConditionOperator.NotEqual:
                    return "<>";
                case ConditionOperator.IsNull:
                    return "Is Null";
                case ConditionOperator.NotIsNull:
                    return "Not Is Null";
                case ConditionOperator.IsEmpty:
                    return "Is Empty";
                case ConditionOperator.NotIsEmpty:
                    return "Not Is Empty";
                default:
                    return "";
            }
        }

        /// <summary>
        /// Returns true when there is no Schedule or no field, because such a node imposes no test.
        /// If the appointment carries its own values, the value comes from the appointment.
        /// Otherwise it is read from the data row, and an appointment with no data row fails the
        /// test.
        /// </summary>
        private bool MatchFilterConditionThis(ScheduleAppointment appointment)
        {
            object objectRow = appointment.DataRow;
            if (this.Schedule == null || field == null)
                return true;
            object valueRow; // The value in the datarow
            if (appointment.HasValues)
                valueRow = appointment.GetValue(field);
            else
            {
                if (objectRow == null)
                    return false;
                valueRow = this.Schedule.GetDataValue(appointment, field);
            }

            object value1 = valueO1;
            object value2 = valueO2;

            // A value field replaces the literal for each appointment, so the comparison value can
            // change from row to row.
            if (valueField1 != null)
                value1 = schedule.GetDataValue(appointment, valueField1);
            if (valueField2 != null)
                value2 = schedule.GetDataValue(appointment, valueField2);

            switch (conditionOperator)
            {
                case ConditionOperator.IsNull:
                    // Both null and DBNull count as null, so rows coming from a DataTable are
                    // handled the same way as plain objects.
                    return (valueRow == null || Convert.IsDBNull(valueRow));
                case ConditionOperator.NotIsNull:
                    return (valueRow != null && !Convert.IsDBNull(valueRow));
                // IsEmpty also accepts the empty string, while NotIsEmpty is its exact complement.
                case ConditionOperator.IsEmpty:
                    bool isNull = (valueRow == null || Convert.IsDBNull(valueRow));
                    if (isNull)
                        return true;
                    if (valueRow is string && (string)valueRow == "")
                        return true;
                    return false;
                case ConditionOperator.NotIsEmpty:
                    isNull = (valueRow == null || Convert.IsDBNull(valueRow));
                    if (isNull)
                        return false;
                    if (valueRow is string && (string)valueRow == "")
                        return false;
                    return true;
                case ConditionOperator.Equal:
                    // Equal is the only operator that passes the field's CompareIgnoreCase
                    // setting. All the others use the three-argument Compare.
                    return Utilities.Compare(valueRow, value1, null, field.CompareIgnoreCase) == 0;
                case ConditionOperator.NotEqual:
                    return Utilities.Compare(valueRow, value1, null) != 0;
                case ConditionOperator.Between:
                    // Both ends are inclusive. A valueRow that compares equal to value1 or to
                    // value2 passes Between and fails NotBetween, which is its exact complement.
                    return (Utilities.Compare(valueRow, value1, null) >= 0) && Utilities.Compare(valueRow, value2, null) <= 0;
                case ConditionOperator.Contains:
                    return Utilities.ContainsText(valueRow, value1);
                case ConditionOperator.EndsWith:
                    return Utilities.EndsWithText(valueRow, value1);
                case ConditionOperator.BeginsWith:
                    return Utilities.StartsWithText(valueRow, value1);
                case ConditionOperator.GreaterThan:
                    return Utilities.Compare(valueRow, value1, null) > 0;
                case ConditionOperator.GreaterThanOrEqualTo:
                    return Utilities.Compare(valueRow, value1, null) >= 0;
                case ConditionOperator.LessThan:
                    return Utilities.Compare(valueRow, value1, null) < 0;
                case ConditionOperator.LessThanOrEqualTo:
                    return Utilities.Compare(valueRow, value1, null) <= 0;
                case ConditionOperator.NotBetween:
                    return (Utilities.Compare(valueRow, value1, null) < 0) || (Utilities.Compare(valueRow, value2, null) > 0);
                case ConditionOperator.NotContains:
                    return !Utilities.ContainsText(valueRow, value1);
                // Any operator not handled above fails every appointment.
                default:
                    return false;
            }
        }

        /// <summary>
        /// Logical operator used when we have a collection of ScheduleFilterConditions.
        /// </summary>
        [DefaultValue(LogicalOperator.None)]
        [Description("The logical operator used when the filter condition is composed by two or more conditions.")]
        public LogicalOperator LogicalOperator
        {
            get
            {
                return logicalOperator;
            }
            // The owner guard comes first, then the check for an undefined enum value, and finally
            // the parent rule, so an unchanged value never reaches the None check.
            set
            {
                if (owner != null)
                    throw new InvalidOperationException(immutableProperty);
                if (!Enum.IsDefined(typeof (LogicalOperator), value))
                    throw new InvalidEnumArgumentException();
                if (value != logicalOperator)
                {
                    // A child needs an operator to combine with the result before it.
                    // ExecuteCondition still treats None, through its default branch, the same way
                    // as And.
                    if (parentCollection != null && value == LogicalOperator.None)
                        throw new ArgumentException("The logical operator cannot be set to none when a ScheduleFilterCondition has a parent ScheduleFilterCondition. Please use a value different of none to avoid errors or remove this ScheduleFilterCondition from the ScheduleFilterConditionCollection.");
                    logicalOperator = value;
                }
            }
        }

        /// <summary>
        /// The condition itself is what the IFilterCondition interface hands out.
        /// </summary>
        ScheduleFilterCondition IFilterCondition.FilterCondition
        {
            get
            {
                return this;
            }
        }

        /// <summary>
        /// A colletion of <see cref="ScheduleFilterCondition"/>.
        /// </summary>
        public ScheduleFilterConditionCollection Conditions
        {
            get
            {
                return conditions;
            }
        }

        #endregion

        #region Logical functions

        /// <summary>
        /// This is true exactly when MatchFilterConditionThis returns true without testing
        /// anything, which tells ExecuteCondition to take the first child's result as it stands.
        /// </summary>
        private bool NeedCompareFilterConditionThis()
        {
            if (this.Schedule == null)
                return true;
            if (field == null)
                return true;
            return false;
        }

        /// <summary>
        /// Children are folded strictly from left to right, with no precedence between operators.
        /// For example, own result true with B (And) = false and C (Or) = true gives (true
        /// &amp;&amp; false) || true = true. With &amp;&amp; and || a child may go unevaluated once
        /// the result is already settled.
        /// </summary>
        internal bool ExecuteCondition(ScheduleAppointment appointment)
        {
            bool execute = MatchFilterConditionThis(appointment);

            if (conditions.Count == 0)
            {
                // A leaf node applies its own negation here and skips the fold.
                return negation ? !execute : execute;
            }

            // If this node imposes no test, combining with its unconditional true would be wrong.
            // For example, an empty root with children B (Or) = false and C (And) = true gives
            // false, then false && true = false.
            bool needReset = NeedCompareFilterConditionThis();

            foreach (ScheduleFilterCondition fc in conditions)
            {
                switch (fc.LogicalOperator) {
                    default:
                        if (needReset)
                            execute = fc.Execute(appointment);
                        else
                            execute = execute && fc.Execute(appointment);
                        break;
                    case LogicalOperator.Or:
                        if (needReset)
                            execute = fc.Execute(appointment);
                        else
                            execute = execute || fc.Execute(appointment);
                        break;
                    case LogicalOperator.Xor:
                        if (needReset)
                            execute = fc.Execute(appointment);
                        else
                            execute = execute ^ fc.Execute(appointment);
                        break;
                }
                // Only the first child can replace the result, and every later child is combined
                // with it.
                needReset = false;
            }
            // Negation covers the combined result of the node and all its children, not only the
            // node's own comparison.
            if (negation)
                return !execute;

            return execute;
        }

        /// <summary>
        /// Converts the text values into the field's property type, so that a comparison such as
        /// GreaterThan compares typed values. valueO1 and valueO2 must be strings at this point,
        /// because the cast throws InvalidCastException for any other non-null value.
        /// </summary>
        internal void ValidateNumericalDataCorrectness()
        {
            // Fields
            if (this.field != null && field.GetPropertyDescriptor() != null)
            {
                // Value1
                if (this.valueO1 != null)
                    this.valueO1 = PropertyValue.ConvertValue((string) this.valueO1, field.GetPropertyDescriptor().PropertyType);
                // Value2
                if (this.valueO2 != null)
                    this.valueO2 = PropertyValue.ConvertValue((string) this.valueO2, field.GetPropertyDescriptor().PropertyType);
            }
            // Reccursive call for conditions.
            if (this.conditions != null)
            {
                // Every descendant converts its values against its own Field.
                foreach (ScheduleFilterCondition condition in conditions)
                {
                    condition.ValidateNumericalDataCorrectness();
                }
            }
        }

        #endregion

        #region ICloneable Members

        /// <summary>
        /// Creates a new object that is a copy of the current instance.
        /// </summary>
        /// <returns>
        /// A new object that is a copy of this instance.
        /// </returns>
        public object Clone()
        {
            // MemberwiseClone copies the field references, so the clone shares the same value
            // objects and fields. Clearing owner and parentCollection leaves the clone unbound, so
            // its guarded setters work.
            ScheduleFilterCondition clone = (ScheduleFilterCondition)this.MemberwiseClone();
            clone.owner = null;
            clone.parentCollection = null;

            if (conditions != null)
            {
                // The collection is cloned so that adding or removing children in the copy does
                // not change this instance. It is then pointed at the clone so that the children's
                // Schedule and ParentCondition resolve through the copy.
                clone.conditions = (ScheduleFilterConditionCollection)((ICloneable)conditions).Clone();
                clone.conditions.m_ownerCondition = clone;
            }
            return clone;
        }

        #endregion

        /// <summary>
        /// Adds a new Condition to the current filter.
        /// </summary>
        /// <returns>The condition created and refered by the colletion.</returns>
        public ScheduleFilterCondition AddCondition()
        {
            // The new condition is empty and is added with the None operator, then returned so
            // that the caller can fill it in.
            ScheduleFilterCondition scheduleFilterCondition = new ScheduleFilterCondition();
            this.AddCondition(scheduleFilterCondition);
            return scheduleFilterCondition;
        }

        /// <summary>
        /// Adds an existing filter condition.
        /// </summary>
        /// <param name="condition">The condition to add.</param>
        public void AddCondition(ScheduleFilterCondition condition)
        {
            AddCondition(LogicalOperator.None, condition);
        }

        /// <summary>
        /// Adds an existing filter condition passing as argument the logical relationship between the two conditions.
        /// </summary>
        /// <param name="logicalOperator">Logical relationship between the two conditions</param>
        /// <param name="condition">The condition to add.</param>
        public void AddCondition(LogicalOperator logicalOperator, ScheduleFilterCondition condition)
        {
            // The collection receives both the operator and the condition, and it is the
            // collection that links the condition to this parent.
            this.conditions.Add(logicalOperator, condition);
        }

        /// <summary>
        /// Removes a ScheduleFilterCondition from the collection.
        /// </summary>
        /// <param name="condition">The condition to remove.</param>
        public void RemoveCondition(ScheduleFilterCondition condition)
        {
            this.conditions.Remove(condition);
        }

        /// <summary>
        /// Removes a ScheduleFilterCondition at a given index.
        /// </summary>
        /// <param name="index">Index of the condition to remove.</param>
        public void RemoveConditionAt(int index)
        {
            // The condition is looked up by position first and then removed by reference through
            // RemoveCondition.
            this.RemoveCondition(conditions[index]);
        }

        /// <summary>
        /// Resets the filter condition state.
        /// </summary>
        public void Clear()
        {
            // Key and LogicalOperator are kept, and so are the links to owner and parent. No owner
            // check is made here, so a bound condition can be cleared as well.
            field = null;
            conditionOperator = ConditionOperator.Equal;
            valueO1 = null;
            valueO2 = null;
            valueField1 = null;
            valueField2 = null;
            negation = false;
            conditions.Clear();
        }

        /// <summary>
        /// Indicates wether  this filter condition is referencing a colum of given schedule
        /// </summary>
        internal bool IsSourceChangeable(Schedule schedule)
        {
            // Returns false if any non-empty node in the tree uses a field that belongs to a
            // different Schedule. A null schedule means there is nothing to check. An empty node
            // skips its own check, but its children are still checked.
            if (schedule == null)
                return true;

            if (!this.IsEmpty())
            {
                if (field != null && schedule != field.Schedule)
                    return false;
                if (valueField1 != null && valueField1.Schedule != schedule)
                    return false;
                // ValueField2 is only relevant to the two Between operators, matching its use when
                // building text and evaluating.
                if (conditionOperator == ConditionOperator.Between ||
                    conditionOperator == ConditionOperator.NotBetween)
                {
                    if (valueField2 != null && valueField2.Schedule != schedule)
                        return false;
                }
            }
            if (conditions != null)
            {
                foreach (ScheduleFilterCondition subCondition in conditions)
                {
                    if (!subCondition.IsSourceChangeable(schedule))
                        return false;
                }
            }
            return true;
        }

        #region IJanusFilterCondition Members

        IJanusFilterCondition IJanusFilterCondition.AddCondition()
        {
            return AddCondition();
        }

        /// <summary>
        /// Only ScheduleFilterCondition instances can join this tree. Any other
        /// IJanusFilterCondition is rejected with ArgumentException.
        /// </summary>
        void IJanusFilterCondition.AddCondition(IJanusFilterCondition condition)
        {
            if (!(condition is ScheduleFilterCondition))
                throw new ArgumentException();
            AddCondition((ScheduleFilterCondition)condition);
        }

        void IJanusFilterCondition.AddCondition(JanusLogicalOperator logicalOperator, IJanusFilterCondition condition)
        {
            if (!(condition is ScheduleFilterCondition))
                throw new ArgumentException();
            // The generic operator is mapped to the schedule's LogicalOperator before the
            // condition is added.
            AddCondition(StyleEnumMapper.FromJanus(logicalOperator), (ScheduleFilterCondition)condition);
        }

        IJanusFilterCondition IJanusFilterCondition.Clone()
        {
            return (IJanusFilterCondition)Clone();
        }

        /// <summary>
        /// The setter goes through the public ConditionOperator property, so the bound-condition
        /// guard still applies.
        /// </summary>
        JanusConditionOperator IJanusFilterCondition.ConditionOperator
        {
            get
            {
                return StyleEnumMapper.ToJanus(this.conditionOperator);
            }
            set
            {
                ConditionOperator = StyleEnumMapper.FromJanus(value);
            }
        }

        System.Collections.ICollection IJanusFilterCondition.Conditions
        {
            get
            {
                return conditions;
            }
        }

        IJanusField IJanusFilterCondition.Field
        {
            get
            {
                return this.field;
            }
            set
            {
                // Null is allowed and clears the field. Any other IJanusField that isn't a
                // ScheduleField throws.
                if (value!=null && !(value is ScheduleField))
                    throw new ArgumentException();
                Field = (ScheduleField)value;
            }
        }

        IJanusField IJanusFilterCondition.FieldToCompare1
        {
            get
            {
                return valueField1;
            }
            set
            {
                if (value != null && !(value is ScheduleField))
                    throw new ArgumentException();
                // This routes through ValueField1, which has no owner guard, unlike the Field
                // setter.
                ValueField1 = (ScheduleField)value;
            }
        }

        IJanusField IJanusFilterCondition.FieldToCompare2
        {
            get
            {
                return valueField2;
            }
            set
            {
                if (value != null && !(value is ScheduleField))
                    throw new ArgumentException();
                ValueField2 = (ScheduleField)value;
            }
        }

        JanusLogicalOperator IJanusFilterCondition.LogicalOperator
        {
            get
            {
                return StyleEnumMapper.ToJanus(this.logicalOperator);
            }
            set
            {
                LogicalOperator = StyleEnumMapper.FromJanus(value);
            }
        }

        IJanusFieldOwner IJanusFilterCondition.Owner
        {
            get
            {
                return Schedule;
            }
        }

        /// <summary>
        /// A root condition, which is not in any collection, has no parent and returns null.
        /// </summary>
        IJanusFilterCondition IJanusFilterCondition.ParentCondition
        {
            get
            {
                if (parentCollection != null)
                    return parentCollection.m_ownerCondition;
                return null;
            }
        }

        void IJanusFilterCondition.RemoveCondition(IJanusFilterCondition condition)
        {
            if (!(condition is ScheduleFilterCondition))
                throw new ArgumentException();
            RemoveCondition((ScheduleFilterCondition)condition);
        }

        #endregion
    }
}
