using System.Collections;
namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents a filter condition.
	/// </summary>
	public interface IJanusFilterCondition
	{
		/// <summary>
		/// Gets the owner.
		/// </summary>
		IJanusFieldOwner Owner { get; }
        
		/// <summary>
		/// Gets or sets the field.
		/// </summary>
		/// <value>The field.</value>
		IJanusField Field { get; set;}
        
		/// <summary>
		/// Gets or sets the condition operator.
		/// </summary>
		/// <value>The condition operator.</value>
		JanusConditionOperator ConditionOperator { get; set;}

		/// <summary>
		/// Gets the list of filter conditions.
		/// </summary>
		ICollection Conditions { get; }

		/// <summary>
		/// Gets or sets the logical operator.
		/// </summary>
		JanusLogicalOperator LogicalOperator { get; set; }

		/// <summary>
		/// The first value. This property is used when <see cref="IJanusFilterCondition.FieldToCompare1"/> is null.
		/// </summary>
		object Value1 { get; set; }

		/// <summary>
		/// The second value. This property is used when <see cref="IJanusFilterCondition.FieldToCompare2"/> is null 
		/// and <see cref="IJanusFilterCondition.ConditionOperator"/> is one of the following values: 
		/// <see cref="JanusConditionOperator.Between"/> or <see cref="JanusConditionOperator.NotBetween"/>. 
		/// </summary>
		object Value2 { get; set; }

		/// <summary>
		/// The first field to be compared. This property is used when <see cref="IJanusFilterCondition.Value1"/> is null and the condition does not have 
		/// child condition. 
		/// </summary>
		IJanusField FieldToCompare1 { get; set; }

		/// <summary>
		/// The second field to be compared. This property is used when <see cref="IJanusFilterCondition.Value2"/> is null and the condition does not have 
		/// child condition.
		/// </summary>
		IJanusField FieldToCompare2 { get; set; }

		/// <summary>
		/// Clones this instance.
		/// </summary>
		/// <returns>The clone.</returns>
		IJanusFilterCondition Clone();

		/// <summary>
		/// Adds a filter condition to <see cref="IJanusFilterCondition.Conditions"/> list.
		/// </summary>
		/// <returns>The filter condition added.</returns>
		IJanusFilterCondition AddCondition();

		/// <summary>
		/// Adds a filter condition to <see cref="IJanusFilterCondition.Conditions"/> list.
		/// </summary>
		/// <param name="condition">The condition.</param>
		void AddCondition(IJanusFilterCondition condition);

		/// <summary>
		/// Adds a filter condition to <see cref="IJanusFilterCondition.Conditions"/> list.
		/// </summary>
		/// <param name="logicalOperator">The logical operator.</param>
		/// <param name="condition">The condition.</param>
		void AddCondition(JanusLogicalOperator logicalOperator, IJanusFilterCondition condition);
		
		/// <summary>
		/// Removes a filter condition from <see cref="IJanusFilterCondition.Conditions"/> list.
		/// </summary>
		/// <param name="condition">The condition to remove.</param>
		void RemoveCondition(IJanusFilterCondition condition);
		
		/// <summary>
		/// Removes a filter condition at the given index, from <see cref="IJanusFilterCondition.Conditions"/> list.
		/// </summary>
		/// <param name="index">The index.</param>
		void RemoveConditionAt(int index);
		
		/// <summary>
		/// Removes all filter conditions from <see cref="IJanusFilterCondition.Conditions"/> list.
		/// </summary>
		void Clear();
        
		/// <summary>
		/// Gets the parent condition.
		/// </summary>
		IJanusFilterCondition ParentCondition { get; }

	}
}
