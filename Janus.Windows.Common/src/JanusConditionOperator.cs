namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents an operator for a filter condition.
	/// </summary>
	public enum JanusConditionOperator
	{
        /// <summary>
        /// Equal
        /// </summary>
		Equal,
        /// <summary>
        /// Not equal
        /// </summary>
		NotEqual,
        /// <summary>
        /// Greater than
        /// </summary>
		GreaterThan,
        /// <summary>
        /// Less than
        /// </summary>
		LessThan,
        /// <summary>
        /// Greater than or equal to
        /// </summary>
		GreaterThanOrEqualTo,
        /// <summary>
        /// Less than or equal to
        /// </summary>
		LessThanOrEqualTo,
        /// <summary>
        /// Between
        /// </summary>
		Between,
        /// <summary>
        /// Not between
        /// </summary>
		NotBetween,
        /// <summary>
        /// Contains
        /// </summary>
		Contains,
        /// <summary>
        /// Not contains
        /// </summary>
		NotContains,
        /// <summary>
        /// Begins with
        /// </summary>
		BeginsWith,
        /// <summary>
        /// Ends with
        /// </summary>
		EndsWith,
        /// <summary>
        /// Is null
        /// </summary>
		IsNull,
        /// <summary>
        /// Not null
        /// </summary>
		NotIsNull,
        /// <summary>
        /// Is empty
        /// </summary>
		IsEmpty,
        /// <summary>
        /// Not empty
        /// </summary>
		NotIsEmpty
	}
}
