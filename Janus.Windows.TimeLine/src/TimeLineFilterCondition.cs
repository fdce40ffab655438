/*
 * Defines a tree-shaped filter for TimeLine items. Each node compares one item field against
 * constant values or against other fields of the same item, and may hold child conditions joined
 * to it by And, Or or Xor. DoMatch evaluates a node through IsMatching, then folds each child's
 * result into it in collection order; for a node with children it then applies Negation to the
 * folded result. A node finds its TimeLine by walking up through the collection that holds it,
 * then its owner, then its own field, and that lookup drives matching, validation and layout
 * loading. Once a condition has an owner, every setter except Key's throws; Clone produces a
 * detached deep copy whose setters work again.
 */
using System;
using System.Collections;
using System.ComponentModel;
using Janus.Windows.Common.Layouts;
using Janus.Windows.Common;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Represents a filter condition.
	/// </summary>
	public class TimeLineFilterCondition : System.ICloneable, IJanusXmlLayoutsSupport, IFilterCondition, IJanusFilterCondition
	{
		#region Constructors
		/// <summary>
		/// Initializes a new instance of the TimeLineFilterCondition class.
		/// </summary>
		public TimeLineFilterCondition() :
			this(null, ConditionOperator.Equal, null, null)
		{			
		}
        /// <summary>
        /// Initializes a new instance of the TimeLineFilterCondition class.
        /// </summary>
        public TimeLineFilterCondition(TimeLineField field, ConditionOperator conditionOperator, object value1) : this(field, conditionOperator, value1, null)
        {
        }
        
        /// <summary>
        /// Initializes a new instance of the TimeLineFilterCondition class.
        /// </summary>
        public TimeLineFilterCondition(TimeLineField field, ConditionOperator conditionOperator, object value1, object value2)
        {
            // A TimeLineField passed as a value is stored as a value field and read from the same
            // item at match time; any other object, null included, is kept as a constant. The
            // parameterless constructor passes nulls and Equal, which leaves HasNoConditions true.
            this.field = field;            
            this.conditionOperator = conditionOperator;
            
            // By default treat as a regular value.
            if (value1 is TimeLineField)
            {
                this.valueField1 = (TimeLineField)value1;
            }
            else
            {
                this.value1 = value1;
            }

            // By default treat as a regular value.
            if (value2 is TimeLineField)
            {
                this.valueField2 = (TimeLineField)value2;
            }
            else
            {
                this.value2 = value2;
            }
            
            // The child collection is created with this instance as its owner, so children added
            // through it get their ownerCollection set and can reach this parent and its TimeLine.
            this.conditions = new TimeLineFilterConditionCollection(this);
        }
		#endregion Constructors

		#region Public Properties

		/// <summary>
		/// Key used by the layout manager.
		/// </summary>
		private string key = "";

        /// <summary>
        /// Key is the layout Identifier and is written to layouts only when not empty; unlike the
        /// other setters it has no in-use check.
        /// </summary>
        [DefaultValue("")]
        [Description("The key used to identify this object in a colletion.")]
        public string Key
        {
            get {
                return key;
            }
            set {
                key = value;
            }
        }

        /// <summary>
        /// Field.
        /// </summary>
        private TimeLineField field = null;

        /// <summary>
        /// Value field 1.
        /// </summary>
        private TimeLineField valueField1 = null;

        /// <summary>
        /// Negation.
        /// </summary>
        private bool negation = false;

        /// <summary>
        /// Condition Operator.
        /// </summary>
        private ConditionOperator conditionOperator = ConditionOperator.Equal;

        /// <summary>
        /// Logical Operator.
        /// </summary>
        internal LogicalOperator logicalOperator = LogicalOperator.None;

        /// <summary>
        /// Value 1.
        /// </summary>
        private object value1 = null;

        /// <summary>
        /// Value 2.
        /// </summary>
        private object value2 = null;

        /// <summary>
        /// Value Field 2.
        /// </summary>
        private TimeLineField valueField2 = null;

        /// <summary>
        /// Subconditions of this condition.
        /// </summary>
        private TimeLineFilterConditionCollection conditions;

        /// <summary>
        /// Collection that contains this condition.
        /// </summary>
        internal TimeLineFilterConditionCollection ownerCollection;

        /// <summary>
        /// Object to which this condition is applied.
        /// </summary>
        internal ITimeLineOwner owner;

        /// <summary>
        /// Message used when a condition in use is modified.
        /// </summary>
        internal static string noModifications = "The filter condition properties cannot be modified while the condition is in use.";

        /// <summary>
        /// Gets or sets the TimeLineField associated with the filter condition.
        /// </summary>
        [DefaultValue(null)]
        [TypeConverter(typeof(Janus.Windows.TimeLine.Design.FieldConverter))]
        [Description("The TimeLineField to compare the value(s).")]
        [Editor(typeof(Janus.Windows.TimeLine.Design.FieldEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public TimeLineField Field
        {
            get
            {
                return this.field;
            }
            set
            {
                // A non-null owner means the condition is applied; every public setter except
                // Key's throws with the shared message in that state.
                if (this.owner != null)
                {
                    throw new InvalidOperationException(noModifications);
                }
                if (this.field != value)
                {
                    this.field = value;
                }
            }
        }

        /// <summary>
        /// Gets or sets a value field 1.
        /// </summary>
        [Description("The TimeLineField object that has the value to compare.")]
        [DefaultValue(null)]
        public TimeLineField ValueField1
        {
            get
            {
                return this.valueField1;
            }
            set
            {
                if (this.owner != null)
                {
                    throw new InvalidOperationException(noModifications);
                }
                // A value field takes precedence over Value1 at match time and in the text form,
                // so setting it makes any Value1 constant inert without clearing it.
                this.valueField1 = value;
            }
        }

        /// <summary>
        /// Gets or sets a wether to apply a negation operator when evaluating the filter condition.
        /// </summary>
        [Description("Determines whether to apply a negation logical operator to the result of the filter condition.")]
        [DefaultValue(false)]
        public bool Negation
        {
            get
            {
                return this.negation;
            }
            set
            {
                if (this.owner != null)
                {
                    throw new InvalidOperationException(noModifications);
                }
                // For a node with children, DoMatch inverts the folded result; for a node without
                // a field, IsMatching uses Negation to choose between true and false.
                if (this.negation != value)
                {
                    this.negation = value;
                }
            }
        }

        /// <summary>
        /// Gets or sets the TimeLineField object that has the second value to compare when the condition operator requires two values.
        /// </summary>
        [DefaultValue(null)]
        [Description("The TimeLineField object that has the value to compare when the condition operator requires two values.")]
        public TimeLineField ValueField2
        {
            get
            {
                return this.valueField2;
            }
            set
            {
                if (this.owner != null)
                {
                    throw new InvalidOperationException(noModifications);
                }
                // ValueField2 is only read as the upper bound of Between and NotBetween, and
                // whenever it is set it takes precedence over Value2.
                this.valueField2 = value;
            }
        }

        /// <summary>
        /// Gets or sets the operator used for comparison.
        /// </summary>
        [DefaultValue(ConditionOperator.Equal)]
        [Description("Indicates the operator used for comparison.")]
        public ConditionOperator ConditionOperator
        {
            get
            {
                return this.conditionOperator;
            }
            set
            {
                if (this.owner != null)
                {
                    throw new InvalidOperationException(noModifications);
                }
                // Changing the operator leaves Value1 and Value2 in place; IsNull, NotIsNull,
                // IsEmpty and NotIsEmpty ignore them, and only Between and NotBetween read the
                // second value.
                if (this.conditionOperator != value)
                {
                    conditionOperator = value;
                }
            }
        }

        /// <summary>
        /// Gets or sets the logical operator to be used with the next condition if the filter consists of a series of filter conditions.
        /// </summary>
        [Description("The logical operator used when the filter condition is composed by two or more conditions.")]
        [DefaultValue(LogicalOperator.None)]
        public LogicalOperator LogicalOperator
        {
            get
            {
                return this.logicalOperator;
            }
            set
            {
                if (this.owner != null)
                {
                    throw new InvalidOperationException(noModifications);
                }
                
                // Enum.IsDefined rejects integer casts outside the declared members, such as
                // (LogicalOperator)99, before any other check runs.
                if (!Enum.IsDefined(typeof(LogicalOperator), value))
                {
                    throw new System.ComponentModel.InvalidEnumArgumentException();
                }

                if (this.logicalOperator != value)
                {
                    // A condition that sits in a parent's collection must be joined by And, Or or
                    // Xor, so None is rejected here. The collection's AddCondition writes the
                    // field directly, though, so a child can still carry None, and DoMatch treats
                    // None like And.
                    if (this.ownerCollection != null && value == LogicalOperator.None)
                    {
                        throw new System.ArgumentException("LogicalOperator.None is not valid in sub-filter conditions.");
                    }                    
                    this.logicalOperator = value;
                }
            }
        }

        /// <summary>
        /// Gets or sets the value to condition on.
        /// </summary>
        [DefaultValue(null)]
        [Description("The object value to compare")]
        [TypeConverter(typeof(System.ComponentModel.StringConverter))]
        public object Value1
        {
            // Value1 holds whatever object was assigned, which may be a string from the designer's
            // StringConverter until UpdateConditionsValues or Deserialize converts it.
            get
            {
                return this.value1;
            }
            set
            {
                if (this.owner != null)
                {
                    throw new InvalidOperationException(noModifications);
                }
                // This is a reference comparison, so a boxed value equal to the current one is
                // still assigned; the outcome is the same either way.
                if (this.value1 != value)
                {
                    value1 = value;
                }
            }
        }

        /// <summary>
        /// Gets or sets the value to condition on when two values are required.
        /// </summary>
        [TypeConverter(typeof(System.ComponentModel.StringConverter))]
        [DefaultValue(null)]
        [Description("The object value to compare when the condition operator requires two values.")]
        public object Value2
        {
            get
            {
                return this.value2;
            }
            set
            {
                if (this.owner != null)
                {
                    throw new InvalidOperationException(noModifications);
                }
                if (this.value2 != value)
                {
                    value2 = value;
                }
            }
        }

        /// <summary>
        /// Gets the FilterConditionCollection to compose a complex, multiple conditions expression.
        /// </summary>
		public TimeLineFilterConditionCollection Conditions
		{ 
			// The constructor always creates this collection and only Clone replaces it, so it is
			// not null on an instance built through a constructor.
			get {
                    return this.conditions; 
                }
		}

		#endregion Public Properties

		#region Internal Members
		
        /// <summary>
        /// Gets the TimeLine object that uses this filter condition.
        /// </summary>
        internal TimeLine TimeLine 
        {
            // A child asks its parent condition through the collection that holds it, which
            // recurses up to the root; the root asks its owner. If neither yields a TimeLine, the
            // condition's own field supplies one. For example, a detached condition whose Field
            // belongs to timeline T resolves to T, and one with no field resolves to null.
            get {
                    TimeLine tg;
                    if (this.ownerCollection != null) {
                        tg = this.ownerCollection.GetOwner().TimeLine;
                    } else if (this.owner != null) {
                        tg = this.owner.TimeLine;
                    } else {
                        tg = null;
                    }

                    if (tg != null) {
                        return tg;
                    }

                    // Falling back to the field lets a condition that is attached nowhere still
                    // match and validate against its field's TimeLine.
                    if (this.field != null) {
                        return this.field.TimeLine;
                    }

                    return tg;                    
                }
        }

        /// <summary>
        /// Gets whether the specified TimeLineField field is used by this condition or any of its subconditions.
        /// </summary>
        internal bool UsesField(TimeLineField field)
        {
            // Only the main field counts, compared by reference, so a field used only as
            // ValueField1 or ValueField2 is not reported.
            if (this.field == field)
            {
                return true;
            }

            // The recursion covers the whole subtree and stops at the first child that uses the
            // field.
            foreach (TimeLineFilterCondition condition in this.Conditions)
            {
                if (condition.UsesField(field))
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Gets whether all the fields used by this condition and its subconditions belong to the specified TimeLine.
        /// </summary>
        internal bool IsValidForTimeLine(TimeLine timeLine)
        {
            // A null TimeLine places no constraint, so any tree is valid against it.
            if (timeLine == null)
            {
                return true;
            }

            // The node's own fields are checked only when it carries something of its own; a
            // grouping node with nothing set goes straight to its children.
            if (!this.HasNoConditions())
            {
                if (this.field != null && timeLine != this.field.TimeLine)
                {
                    return false;
                }
                if (this.valueField1 != null && this.valueField1.TimeLine != timeLine)
                {
                    return false;
                }
                // ValueField2 only matters for the two range operators, so a second field left
                // over from an earlier Between setting does not fail validation under other
                // operators.
                if ((this.conditionOperator == ConditionOperator.Between) || (this.conditionOperator == ConditionOperator.NotBetween))
                {
                    if (this.valueField2 != null && this.valueField2.TimeLine != timeLine)
                    {
                        return false;
                    }
                }
            }

            // Any child bound to another TimeLine makes the whole tree invalid.
            if (this.conditions != null)
            {
                foreach (TimeLineFilterCondition condition in this.conditions)
                {
                    if (!condition.IsValidForTimeLine(timeLine))
                    {
                        return false;
                    }
                }
            }

            return true;
        }

        /// <summary>
        /// Gets whether a TimeLineItem matches the filter condition represented by this instance.
        /// </summary>
        /// <param name="item"></param>
        /// <returns></returns>
        private bool IsMatching(TimeLineItem item)
        {
            // This method evaluates only this node; DoMatch handles the children and their joining
            // operators, and when a field is set this method does not read Negation.
            object dataRow = item.DataRow;

            // With no TimeLine there is nothing to read field values through, so every item
            // passes. This check comes before the DataRow test, so an item without a DataRow also
            // passes in that case.
            if (this.TimeLine == null)
            {
                return true;
            }

            // Once a TimeLine is known, an item with no data behind it fails this node.
            if (dataRow == null)
            {
                return false;
            }

            // A node without a field has no comparison of its own. A composite one yields true,
            // which DoMatch then replaces with its first child's result. A plain one yields true,
            // or false when Negation is set, which agrees with the NOT FALSE or NOT TRUE text
            // printed for an empty node.
            if (this.field == null)
            {
                return (this.IsComposite || !this.negation);
            }

            // Field values are read through the TimeLine for this particular item, so the same
            // condition gives a different answer for each item.
            object leftObject = this.TimeLine.GetItemFieldValue(item, this.field);
            
            object rightObject1 = this.value1;
                
            // A value field overrides the constant. For example, Field Start with ValueField1 End
            // and operator LessThan compares each item's Start with that same item's End, and
            // Value1 is ignored.
            if (this.valueField1 != null)
            {
                rightObject1 = this.TimeLine.GetItemFieldValue(item, this.valueField1);
            }
            
            object rightObject2 = this.value2;
            
            if (this.valueField2 != null)
            {
                rightObject2 = this.TimeLine.GetItemFieldValue(item, this.valueField2);
            }

            // Each case returns directly. The text operators go through the Utilities text
            // helpers; the others use Utilities comparisons, where a negative, zero or positive
            // result orders the left value against the right.
            switch (this.conditionOperator)
            {
                case ConditionOperator.IsNull:
                    // Both null and DBNull count as missing, so row-based and plain object data
                    // behave alike.
                    return (leftObject == null || leftObject is System.DBNull);
                case ConditionOperator.NotIsNull:
                    return (leftObject != null && !(leftObject is System.DBNull));
                // IsEmpty is IsNull plus the empty string: null, DBNull and "" match, while " "
                // does not, because no trimming is done.
                case ConditionOperator.IsEmpty:
                    bool value = (leftObject == null || leftObject is System.DBNull);
                    if (value)
                    {
                        return true;
                    }
                    if (leftObject is String && ((string)leftObject == ""))
                    {
                        return true;
                    }
                    return false;
                // This is the exact inverse of IsEmpty, case by case.
                case ConditionOperator.NotIsEmpty:
                    value = (leftObject == null || leftObject is System.DBNull);
                    if (value)
                    {
                        return false;
                    }
                    if (leftObject is String && ((string)leftObject == ""))
                    {
                        return false;
                    }
                    return true;
                case ConditionOperator.Equal:
                    // Only Equal passes the field's CompareIgnoreCase setting; the other
                    // comparisons call Compare with just a null third argument.
                    return (Utilities.CompareValues(leftObject, rightObject1, null, this.field.CompareIgnoreCase) == 0);
                case ConditionOperator.NotEqual:
                    return (Utilities.Compare(leftObject, rightObject1, null) != 0);
                // The range is inclusive on both ends: with Value1 10 and Value2 20, left values
                // 10, 15 and 20 match and 21 does not. If Value1 is above Value2, no value can
                // match.
                case ConditionOperator.Between:
                    return (Utilities.Compare(leftObject, rightObject1, null) >= 0 && Utilities.Compare(leftObject, rightObject2, null) <= 0);
                case ConditionOperator.Contains:
                    return Utilities.ContainsText(leftObject, rightObject1);
                case ConditionOperator.EndsWith:
                    return Utilities.EndsWithText(leftObject, rightObject1);
                case ConditionOperator.BeginsWith:
                    return Utilities.StartsWithText(leftObject, rightObject1);
                case ConditionOperator.GreaterThan:
                    return (Utilities.Compare(leftObject, rightObject1, null) > 0);
                case ConditionOperator.GreaterThanOrEqualTo:
                    return (Utilities.Compare(leftObject, rightObject1, null) >= 0);
                case ConditionOperator.LessThan:
                    return (Utilities.Compare(leftObject, rightObject1, null) < 0);
                case ConditionOperator.LessThanOrEqualTo:
                    return (Utilities.Compare(leftObject, rightObject1, null) <= 0);
                // A value matches only when it lies strictly outside the range, the complement of
                // Between: with 10 and 20, 9 and 21 match while 10 and 20 do not.
                case ConditionOperator.NotBetween:
                    return (Utilities.Compare(leftObject, rightObject1, null) < 0 || Utilities.Compare(leftObject, rightObject2, null) > 0);
                // This negates Contains, so whatever ContainsText returns for null or non-text
                // input is flipped as well.
                case ConditionOperator.NotContains:
                    return !Utilities.ContainsText(leftObject, rightObject1);
                // Any operator not listed fails every item.
                default:
                    return false;
            }
        }
        
        /// <summary>
        /// Determines whether the specified TimeLineItem matches the condition(s) of this instance.
        /// </summary>
        /// <param name="item"></param>
        /// <returns></returns>
        internal bool match(TimeLineItem item)
        {
            // This delegates to DoMatch unchanged.
            return this.DoMatch(item);
        }

        /// <summary>
        /// Determines whether the specified TimeLineItem matches the condition(s) of this instance.
        /// </summary>
        /// <param name="item"></param>
        /// <returns></returns>
        internal bool DoMatch(TimeLineItem item)
        {
            // This node's own result is computed first, even when it has children, because it is
            // the left operand that the children fold into.
            bool returnValue = this.IsMatching(item);
            // A leaf returns its own result as it is; Negation is not applied on this path.
            if (this.conditions.Count == 0)
            {
                return returnValue;
            }

            // When this node has no field or no TimeLine, its own result carries no comparison, so
            // the first child's result replaces it instead of being combined with it.
            bool replaceResult = FieldsAreNull();
            
            // Children fold left to right, each using its own LogicalOperator against the running
            // result, with no precedence between operators. For example, an own result of true,
            // then A joined by And returning false, then B joined by Or returning true, gives
            // (true && false) || true = true.
            foreach (TimeLineFilterCondition condition in this.conditions)
            {
                switch (condition.LogicalOperator)
                {
                    case LogicalOperator.Or:
                        if (replaceResult)
                        {
                            returnValue = condition.DoMatch(item);
                        }
                        else
                        {
                            // Because || short-circuits, the child is not evaluated when the
                            // running result is already true; the && branch below likewise skips
                            // the child when the result is already false.
                            returnValue = returnValue || condition.DoMatch(item);
                        }
                        break;
                    case LogicalOperator.Xor:
                        if (replaceResult)
                        {
                            returnValue = condition.DoMatch(item);
                        }
                        else
                        {
                            returnValue = returnValue ^ condition.DoMatch(item);
                        }
                        break;
                    // None and And both land here, so a child joined by None acts as And.
                    default:
                        if (replaceResult)
                        {
                            returnValue = condition.DoMatch(item);
                        }
                        else
                        {
                            returnValue = returnValue && condition.DoMatch(item);
                        }
                        break;
                }
                // Only the first child may replace the running result; every later child combines
                // with it.
                replaceResult = false;
            }

            // For a node with children, Negation inverts the folded result, so a true combination
            // becomes false.
            if (this.negation)
            {
                return !returnValue;
            }
            return returnValue;
        }

        /// <summary>
        /// FieldsAreNull.
        /// </summary>
        private bool FieldsAreNull()
        {
            // In either case IsMatching had no real comparison to make, which is why DoMatch
            // replaces the node's result rather than combining it.
            if (this.TimeLine == null)
            {
                return true;
            }
            if (this.field == null)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Gets whether this instance has no field, condition, or values.
        /// </summary>
        internal bool HasNoConditions()
        {
            // A node counts as empty only when it has no field, no value and no value field, and
            // its operator is still the default Equal. Negation and children are not considered,
            // so a negated or composite node can still be empty.
            if (this.field != null)
            {
                return false;
            }
            if (this.value1 != null)
            {
                return false;
            }
            if (this.valueField1 != null)
            {
                return false;
            }
            if (this.conditionOperator != ConditionOperator.Equal)
            {
                return false;
            }
            if ((this.conditionOperator == ConditionOperator.Between) || (this.conditionOperator == ConditionOperator.NotBetween))
            {
                if (this.value2 != null)
                {
                    return false;
                }
                if (this.valueField2 != null)
                {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Updates the condition values in case the fields are not text type.
        /// This routine is used to force a conversion action if the user has setup
        /// filter conditions before TimeLineData has columns.
        /// </summary>
        internal void UpdateConditionsValues()
        {
            // Conversion runs only when the field is bound to a property and is not compared as
            // text; otherwise the stored values are left as they are.
            if ((field != null) && (field.GetPropertyDescriptor() != null) && (field.CompareTarget!= FieldCompareTarget.Text))
            {
                if (value1 != null)
                {
                    // The stored value is read as a string and passed, with the property's type,
                    // to PropertyValue.ConvertValue, whose result replaces it.
                    value1 = PropertyValue.ConvertValue((string)value1, field.GetPropertyDescriptor().PropertyType);
                }
                if (value2 != null)
                {
                    value2 = PropertyValue.ConvertValue((string)value2, field.GetPropertyDescriptor().PropertyType);
                }
            }
            // Children are converted recursively, each against its own field.
            if (conditions != null)
            {
                foreach (TimeLineFilterCondition condition in conditions)
                {
                    condition.UpdateConditionsValues();
                }
            }
        }

		#endregion Internal Members

		#region System.ICloneable Interface

		/// <summary>
		/// Creates a clone of the TimeLineFilterCondition
		/// </summary>
		public object Clone()
		{
			// MemberwiseClone copies every field, including the reference to this instance's child
			// collection, so the lines below replace that shared collection.
			TimeLineFilterCondition o = (TimeLineFilterCondition)this.MemberwiseClone();
			// Clearing owner and ownerCollection detaches the copy: its setters work again and it
			// no longer resolves TimeLine through the original's parent or owner.
			o.owner = null;
            o.ownerCollection = null;

			if (this.conditions != null)
			{
				// The collection's Clone clones each child as well, so the two trees share no
				// condition objects.
				o.conditions = (TimeLineFilterConditionCollection)((System.ICloneable)(this.conditions)).Clone();

                // The cloned collection still points at the original owner, and its cloned
                // children have no collection, so SetOwner relinks both to the copy.
                o.conditions.SetOwner(o);
            }
			return o;
		}
		#endregion

		#region Overrides

		#region ToString()
		/// <summary>
		/// Gets a string representation of this instance.
		/// </summary>
		/// <returns></returns>
		public override string ToString()
		{
			// In the text form, a composite node is wrapped in one pair of parentheses and a leaf
			// prints its own comparison.
			return ToString(true);
		}

		private string ToString(bool enclose)
		{
			// A composite node prints its own comparison, if it has one, followed by each child
			// joined by its operator word. For example, own [Price] > [Cost] with a child [Qty] =
			// [Min] joined by Or prints (([Price] > [Cost]) OR ([Qty] = [Min])).
			if (IsComposite) {
				string description = "(";
                if (!this.HasNoConditions())
                {
				    description += UnCompositeToString(enclose);
                }
				foreach (TimeLineFilterCondition c in Conditions)
				{
					// The operator word is skipped only for the first child of a node that has no
					// comparison of its own, so the text does not start with a dangling AND; a
					// None operator prints no word at all.
					if ((Conditions.IndexOf(c) != 0) || (!this.HasNoConditions()))
					{
						if (c.LogicalOperator == LogicalOperator.And)
						{
							description += " AND ";
						}
						else if (c.LogicalOperator == LogicalOperator.Xor)
						{
							description += " XOR ";
						}
						else if (c.LogicalOperator == LogicalOperator.Or)
						{
							description += " OR ";
						}
					}
					description += c.ToString(false);
				}
				description += ")";
				return description;
			}
			else {
				return UnCompositeToString(enclose);
			}
		}

        /// <summary>
        /// A field prints as its Key in brackets, or its index when the key is empty, and a missing
        /// field prints as [(null)].
        /// </summary>
        private string KeyOrIndex(TimeLineField field)
        {
            if (field == null)
            {
                return "[(null)]";
            }
            if (field.Key == "")
            {
                return "[" + field.index.ToString() + "]";
            }
            return "[" + field.Key + "]";
        }
        
		private string UnCompositeToString(bool enclose)
		{
			// An empty node prints as a constant: NOT FALSE when plain and NOT TRUE when negated,
			// matching what IsMatching returns for a fieldless node.
			if (this.HasNoConditions()) {
				if (negation) {
					return "(NOT TRUE)";
				}
				else {
					return "(NOT FALSE)";
				}
			}

			// Leaf text has the form (field operator value), with a value field printed in place
			// of the constant when one is set.
			string description = "(" + KeyOrIndex(field) + " " + this.GetOperatorString(conditionOperator) + " ";
			if (valueField1 == null)
			{
				description += PropertyValue.ConvertObjectToString(value1);
			}
			else 
			{
				description += KeyOrIndex(valueField1);
			}

			// The range operators add the upper bound after AND, again preferring ValueField2 over
			// Value2.
			if ((conditionOperator == ConditionOperator.Between) || (conditionOperator == ConditionOperator.NotBetween))
			{
				if (valueField2 != null)
				{
					description += " AND " + KeyOrIndex(valueField2);
				}
				else
				{
					description += " AND " + PropertyValue.ConvertObjectToString(value2);
				}
			}

			description += ")";
            
            // Negation wraps the whole comparison, for example (NOT ([Qty] = [Min])).
            if (negation)
			{
				description = "(NOT " + description + ")";
			}
		
			return description;
		}
		
        /// <summary>
        /// This builds the same text as ToString but stops just before limit: the limit node and
        /// everything after it contribute nothing, and open parentheses stay unclosed. limitReached
        /// is passed by reference through the whole recursion, so the stop reaches every enclosing
        /// level.
        /// </summary>
        internal String ToString(TimeLineFilterCondition limit, ref bool limitReached)
        {
            // With an empty root holding children A and B and limit B, the result is "(", A's text
            // and the operator word before B, for instance (([X] = [Y]) AND followed by a space.
            if (limitReached || this == limit)
            {
                limitReached = true;
                return "";
            }
            // Resetting here is harmless, because a true value coming in has already returned
            // above.
            limitReached = false;
            if (!IsComposite)
            {
                return UnCompositeToString(true);
            }

            string description = "(";
            if (!this.HasNoConditions())
            {
                description += UnCompositeToString(true);
            }
            foreach (TimeLineFilterCondition c in Conditions)
            {
                if ((Conditions.IndexOf(c) != 0) || (!this.HasNoConditions()))
                {
                    if (c.LogicalOperator == LogicalOperator.And)
                    {
                        description += " AND ";
                    }
                    else if (c.LogicalOperator == LogicalOperator.Xor)
                    {
                        description += " XOR ";
                    }
                    else if (c.LogicalOperator == LogicalOperator.Or)
                    {
                        description += " OR ";
                    }
                }
                description += c.ToString(limit, ref limitReached);
                if (limitReached)
                {
                    break;
                }
            }
            // The closing parenthesis is added only when the limit was not found inside this node.
            if (!limitReached)
            {
                description += ")";
            }
            return description;
        }

        /// <summary>
        /// This maps each operator to the word used in the text form; an operator outside the list
        /// gives an empty string.
        /// </summary>
        private string GetOperatorString(ConditionOperator conditionOperator)
        {
            switch (this.conditionOperator)
            {
                case ConditionOperator.BeginsWith:
                    return "BEGINS WITH";
                case ConditionOperator.Between:
                    return "BETWEEN";
                case ConditionOperator.Contains:
                    return "CONTAINS";
                case ConditionOperator.EndsWith:
                    return "ENDS WITH";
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
                    return "NOT BETWEEN";
                case ConditionOperator.NotContains:
                    return "NOT CONTAINS";
                case ConditionOperator.NotEqual:
                    return "<>";
                case ConditionOperator.IsNull:
                    return "IS NULL";
                case ConditionOperator.NotIsNull:
                    return "IS NOT NULL";
                case ConditionOperator.IsEmpty:
                    return "IS EMPTY";
                case ConditionOperator.NotIsEmpty:
                    return "IS NOT EMPTY";
            }
            return "";
        }
		
		#endregion
		#endregion

        #region IFilterCondition Members

        /// <summary>
        /// Lets shared filter code reach the concrete condition through IFilterCondition.
        /// </summary>
        TimeLineFilterCondition IFilterCondition.FilterCondition
        {
            get {
                    return this;
                }
        }

        #endregion
        
        #region Public Members

        /// <summary>
        /// Adds a new condition to this instance of the TimeLineFilterCondition class, and returns the newly added condition.
        /// </summary>
        public TimeLineFilterCondition AddCondition()
        {
            // The returned child is already in Conditions, joined by None, so callers set its
            // properties in place.
            TimeLineFilterCondition result = new TimeLineFilterCondition();
            AddCondition(result);
            return result;
        }

        /// <summary>
        /// Appends a subcondition to this condition.
        /// </summary>
        /// <param name="condition"></param>
        public void AddCondition(TimeLineFilterCondition condition)
        {
            // None is the join operator here; it is written straight into the child, bypassing the
            // LogicalOperator setter's check.
            AddCondition(LogicalOperator.None, condition);
        }

        /// <summary>
        /// Appends a subcondition to this condition joint by the specified LogicalOperator.
        /// </summary>
        /// <param name="logicalOperator"></param>
        /// <param name="condition"></param>
        public void AddCondition(LogicalOperator logicalOperator, TimeLineFilterCondition condition)
		{
			// The collection sets the child's operator and, because it has this instance as owner,
			// its ownerCollection. No in-use check is made here, so children can be added to an
			// applied condition.
			this.conditions.AddCondition(logicalOperator, condition);
		}

        /// <summary>
        /// Removes the specified child condition.
        /// </summary>
        public void RemoveCondition(TimeLineFilterCondition condition)
		{
			// Removing a child clears its ownerCollection, after which it resolves TimeLine only
			// through its own owner or field.
			this.conditions.RemoveCondition(condition);
		}

        /// <summary>
        /// Removes the subcondition at the specified zero-based index.
        /// </summary>
        public void RemoveConditionAt(int index)
        {
            // The child is looked up by index first, so an index out of range fails in the indexer
            // before anything is removed.
            RemoveCondition(conditions[index]);
        }

        /// <summary>
        /// Clears all filtering information and values.
        /// </summary>
        public void Clear()
        {
            // These assignments bypass the property setters, so the node's own settings are reset
            // even while it has an owner; Key and LogicalOperator are kept.
            this.field = null;
            this.conditionOperator = ConditionOperator.Equal;
            this.value1 = null;
            this.value2 = null;
            this.valueField1 = null;
            this.valueField2 = null;
            this.negation = false;

            // The collection's Clear removes children only when this condition has no owner, so an
            // applied condition keeps its children.
            this.conditions.Clear();
        }

        /// <summary>
        /// Gets whether the current filter condition is actually a set of filter conditions joint by a logical operator against a condition.
        /// </summary>
		public bool IsComposite 
		{ 
			get {
                    // Composite means having at least one child, whether or not this node has a
                    // comparison of its own.
                    return this.conditions.Count > 0;
                }
            
		}

		#endregion
        
        #region IJanusXmlLayoutsSupport Members

        string IJanusXmlLayoutsSupport.Identifier
        {
            get
            {
                return this.key;
            }
        }

        /// <summary>
        /// A single condition serializes as an object, while its children go through the
        /// collection, which reports itself as a collection.
        /// </summary>
        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get {
                    return false;
                }
        }

        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {
            // Each entry falls back to the same default that Serialize omits, so a layout that
            // skips a default value reads back the same state.
            this.negation = (bool)JanusLayoutReader.GetPropertyValue(info, "Negation", typeof(bool), false);
            
            this.conditionOperator = (ConditionOperator)JanusLayoutReader.GetPropertyValue(info, "ConditionOperator", typeof(ConditionOperator), ConditionOperator.Equal);
            
            this.logicalOperator = (LogicalOperator)JanusLayoutReader.GetPropertyValue(info, "LogicalOperator", typeof(LogicalOperator), LogicalOperator.None);
            
            int index = -1;
            
            // Fields are stored as indexes into TimeLine.Fields, so they can be resolved only when
            // a TimeLine is reachable at load time; otherwise the index entries are not read and
            // the fields keep their current values.
            if ((this.TimeLine) != null)
            {
                index = (int)JanusLayoutReader.GetPropertyValue(info, "FieldIndex", typeof(int), -1);
            
                if (index != -1)
                {
                    // The stored index is used as it is, so it must fit the current Fields
                    // collection.
                    this.field = this.TimeLine.Fields[index];
                }
            
                index = (int)JanusLayoutReader.GetPropertyValue(info, "ValueField1Index", typeof(int), -1);
                
                if (index != -1)
                {
                    this.valueField1 = this.TimeLine.Fields[index];
                }

                index = (int)JanusLayoutReader.GetPropertyValue(info, "ValueField2Index", typeof(int), -1);
            
                if (index != -1)
                {
                    this.valueField2 = TimeLine.Fields[index];
                }
            }

            // A value is stored as text plus, for a non-string, its full type name; on load the
            // text is converted back to that type.
            string serializedVal1 = (string)JanusLayoutReader.GetPropertyValue(info, "Value1", typeof(string), null);
            string saveTypeVal1 = "";
            if (serializedVal1 != null)
            {
                saveTypeVal1 = (string)JanusLayoutReader.GetPropertyValue(info, "SaveTypeValue1", typeof(string), null);
                // No type entry means the value was a string, so the text is kept as it is.
                if (saveTypeVal1 == null)
                {
                    this.value1 = serializedVal1;
                }
                else
                {
                    try
                    {
                        // If the conversion throws, the raw text is kept rather than failing the
                        // whole load.
                        this.value1 = PropertyValue.ConvertValue(serializedVal1, Type.GetType(saveTypeVal1));
                    } catch
                    {
                        this.value1 = serializedVal1;
                    }
                }
            }

            // Value2 is read the same way, reusing the same two locals.
            serializedVal1 = (string)JanusLayoutReader.GetPropertyValue(info, "Value2", typeof(string), null);
            if (serializedVal1 != null)
            {
                saveTypeVal1 = (string)JanusLayoutReader.GetPropertyValue(info, "SaveTypeValue2", typeof(string), null);
                if (saveTypeVal1 == null)
                {
                    this.value2 = serializedVal1;
                }
                else
                {
                    try
                    {
                        this.value2 = PropertyValue.ConvertValue(serializedVal1, Type.GetType(saveTypeVal1));
                    }
                    catch
                    {
                        this.value2 = serializedVal1;
                    }
                }
            }


            key = (string)JanusLayoutReader.GetPropertyValue(info, "Key", typeof(string), "");
            
            // Children are loaded last into the existing collection, which reads a Count and then
            // one Condition entry per child.
            info.DeserializeObject("Conditions", conditions);

        }

        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            // Only non-default state is written, matching the defaults that Deserialize supplies.
            if (negation)
            {
                info.AddValue("Negation", negation);
            }
             if (field != null)
            {
                info.AddValue("FieldIndex", field.Index);
            }
            if (conditionOperator != ConditionOperator.Equal)
            {
                info.AddValue("ConditionOperator", conditionOperator);
            }
            if (logicalOperator != LogicalOperator.None)
            {
                info.AddValue("LogicalOperator", logicalOperator);
            }
            if (value1 != null)
            {
                // A string gets no type entry, and Deserialize uses that absence to keep the text
                // as a string.
                if (!(value1 is String))
                {
                    info.AddValue("SaveTypeValue1", value1.GetType().FullName);
                }

                info.AddValue("Value1", value1);
            }
            if (value2 != null)
            {
                if (!(value2 is String))
                {
                    info.AddValue("SaveTypeValue2", value2.GetType().FullName);
                }
                info.AddValue("Value2", value2);
            }
            if (valueField1 != null)
            {
                // Value fields are stored as their index, which Deserialize resolves against
                // TimeLine.Fields.
                info.AddValue("ValueField1Index", valueField1.index);
            }
            if (valueField2 != null)
            {
                info.AddValue("ValueField2Index", valueField2.index);
            }
            // Children are written as a nested collection only when there is at least one.
            if (conditions.Count > 0)
            {
                info.AddValue("Conditions", conditions);
            }
            if (key != "")
            {
                info.AddValue("Key", key);
            }
        }
        #endregion
		#region IJanusFilterCondition Members

        /// <summary>
        /// See <see cref="IJanusFilterCondition.AddCondition()">IJanusFilterCondition.AddCondition</see>.
        /// </summary>
        IJanusFilterCondition IJanusFilterCondition.AddCondition()
        {
            return AddCondition();
        }

        /// <summary>
        /// See <see cref="IJanusFilterCondition.AddCondition(IJanusFilterCondition)">IJanusFilterCondition.AddCondition</see>.
        /// </summary>
        void IJanusFilterCondition.AddCondition(IJanusFilterCondition condition)
        {
            // Only TimeLine conditions can join this tree; any other implementation throws
            // ArgumentException.
            if (!(condition is TimeLineFilterCondition))
            {
                throw new ArgumentException();
            }
            this.AddCondition((TimeLineFilterCondition)condition);
        }
        
        /// <summary>
        /// See <see cref="IJanusFilterCondition.AddCondition(JanusLogicalOperator,IJanusFilterCondition)">IJanusFilterCondition.AddCondition</see>.
        /// </summary>
        void IJanusFilterCondition.AddCondition(JanusLogicalOperator logicalOperator, IJanusFilterCondition condition)
        {
            if (!(condition is TimeLineFilterCondition))
            {
                throw new ArgumentException();
            }
            // The shared Janus operator is mapped to the TimeLine enum before the same
            // AddCondition path runs.
            this.AddCondition(Janus.Windows.TimeLine.Internal.EnumConverter.Convert(logicalOperator), (TimeLineFilterCondition)condition);
        }

        /// <summary>
        /// See <see cref="IJanusFilterCondition.Clone">IJanusFilterCondition.Clone</see>.
        /// </summary>
        IJanusFilterCondition IJanusFilterCondition.Clone()
        {
            // Returns the same detached deep copy as Clone.
            return (IJanusFilterCondition)Clone();
        }
        
        /// <summary>
        /// See <see cref="IJanusFilterCondition.ConditionOperator">IJanusFilterCondition.ConditionOperator</see>.
        /// </summary>
        JanusConditionOperator IJanusFilterCondition.ConditionOperator
        {
            get
            {
                return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(this.conditionOperator);
            }
            set
            {
                // This goes through the public setter, so the in-use check applies.
                this.ConditionOperator = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value);
            }
        }

        /// <summary>
        /// See <see cref="IJanusFilterCondition.Conditions">IJanusFilterCondition.Conditions</see>.
        /// </summary>
        ICollection IJanusFilterCondition.Conditions
        {
            get
            {
                return this.Conditions;
            }
        }

        /// <summary>
        /// See <see cref="IJanusFilterCondition.Field">IJanusFilterCondition.Field</see>.
        /// </summary>
        IJanusField IJanusFilterCondition.Field
        {
            get
            {
                return this.field;
            }
            // Null clears the field and any non-TimeLine field throws; the public setter then
            // applies the in-use check.
            set
            {
                if (value != null && !(value is TimeLineField))
                {
                    throw new ArgumentException();
                }
                this.Field = (TimeLineField)value;
            }
        }
        
        /// <summary>
        /// See <see cref="IJanusFilterCondition.FieldToCompare1">IJanusFilterCondition.FieldToCompare1</see>.
        /// </summary>
        IJanusField IJanusFilterCondition.FieldToCompare1
        {
            get
            {
                return this.valueField1;
            }
            // This follows the same rule as Field; a value field set here overrides Value1 when
            // matching.
            set
            {
                if (value != null && !(value is TimeLineField))
                {
                    throw new ArgumentException();
                }
                this.ValueField1 = (TimeLineField)value;
            }
        }

        /// <summary>
        /// See <see cref="IJanusFilterCondition.FieldToCompare2">IJanusFilterCondition.FieldToCompare2</see>.
        /// </summary>
        IJanusField IJanusFilterCondition.FieldToCompare2
        {
            get
            {
                return this.valueField2;
            }
            set
            {
                if (value != null && !(value is TimeLineField))
                {
                    throw new ArgumentException();
                }
                this.ValueField2 = (TimeLineField)value;
            }
        }


        /// <summary>
        /// See <see cref="IJanusFilterCondition.LogicalOperator">IJanusFilterCondition.LogicalOperator</see>.
        /// </summary>
         JanusLogicalOperator IJanusFilterCondition.LogicalOperator
        {
            get
            {
                return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(this.logicalOperator);
            }
            set
            {
                // The public setter runs, so undefined values, and None on a child, throw just as
                // they do there.
                this.LogicalOperator = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value);
            }
        }

        /// <summary>
        /// See <see cref="IJanusFilterCondition.Owner">IJanusFilterCondition.Owner</see>.
        /// </summary>
        IJanusFieldOwner IJanusFilterCondition.Owner
        {
            get
            {
                // The owner reported to shared code is the resolved TimeLine, which is null for a
                // detached condition without a field.
                return this.TimeLine;
            }
        }

        /// <summary>
        /// See <see cref="IJanusFilterCondition.ParentCondition">IJanusFilterCondition.ParentCondition</see>.
        /// </summary>
        IJanusFilterCondition IJanusFilterCondition.ParentCondition
        {
            get
            {
                // The parent is the condition that owns the collection holding this one; a root
                // condition returns null.
                if (ownerCollection != null)
                {
                    return ownerCollection.GetOwner();
                }
                return null;
            }
        }

        /// <summary>
        /// See <see cref="IJanusFilterCondition.RemoveCondition(IJanusFilterCondition)">IJanusFilterCondition.RemoveCondition</see>.
        /// </summary>
        void IJanusFilterCondition.RemoveCondition(IJanusFilterCondition condition)
        {
            // Removal follows the same type rule as AddCondition.
            if (!(condition is TimeLineFilterCondition))
            {
                throw new ArgumentException();
            }
            this.RemoveCondition((TimeLineFilterCondition)condition);
        }

		#endregion
    }
}
