namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents a condition formatting.
	/// </summary>
	public interface IJanusFormatCondition
	{
		/// <summary>
		/// Gets or sets the key.
		/// </summary>
		string Key { get; set;}
        
		/// <summary>
		/// Gets the owner.
		/// </summary>
		IJanusFieldOwner Owner { get; }
        
		/// <summary>
		/// Gets or sets the Filter Condition.
		/// </summary>
		IJanusFilterCondition FilterCondition { get; set;}
        
		/// <summary>
		/// Gets or sets the field.
		/// </summary>
		IJanusField Field { get; set;}
        
		/// <summary>
		/// Gets or sets the value1.
		/// </summary>
		object Value1 { get; set;}
        
		/// <summary>
		/// Gets or sets the value2.
		/// </summary>
		object Value2 { get; set;}
        
		/// <summary>
		/// Gets or sets the format style.
		/// </summary>
		IJanusFormatStyle FormatStyle { get; set;}
        
		/// <summary>
		/// Gets or sets the condition operator.
		/// </summary>
		JanusConditionOperator ConditionOperator { get; set;}

		/// <summary>
		/// Gets a value indicating whether this <see cref="IJanusFormatCondition"/> can have target field.
		/// </summary>
		bool CanHaveTargetField { get; }

		/// <summary>
		/// Gets or sets the target field.
		/// </summary>
		IJanusField TargetField { get; set; }

	    /// <summary>
	    /// Gets or sets a value indicating whether merging is allowed for this format condition.
	    /// </summary>
	    bool AllowMerge { get; set;}

		/// <summary>
		/// Gets a value indicating whether this instance have format style2.
		/// </summary>
        /// <value>
		/// 	<c>true</c> if this instance have format style2; otherwise, <c>false</c>.
		/// </value>
		bool HaveFormatStyle2 { get; }
        
		/// <summary>
		/// Gets or sets the second format style.
		/// </summary>
		IJanusFormatStyle FormatStyle2 { get; set;} 
        
	    /// <summary>
	    /// Gets or sets a value indicating whether this <see cref="IJanusFormatCondition"/> is enabled.
	    /// </summary>
	    /// <value>
	    /// 	<c>true</c> if enabled; otherwise, <c>false</c>.
	    /// </value>
	    bool Enabled { get; set;}

	}
}
