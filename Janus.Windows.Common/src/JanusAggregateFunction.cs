namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents an aggregate function.
	/// </summary>
	public enum JanusAggregateFunction
	{
        /// <summary>
        /// None
        /// </summary>
		None,
        /// <summary>
        /// Count
        /// </summary>
		Count,
        /// <summary>
        /// Sum
        /// </summary>
		Sum,
        /// <summary>
        /// Average
        /// </summary>
		Average,
        /// <summary>
        /// Min
        /// </summary>
		Min,
        /// <summary>
        /// Max
        /// </summary>
		Max,
        /// <summary>
        /// StdDeviation
        /// </summary>
		StdDeviation,
        /// <summary>
        /// ValueCount
        /// </summary>
		ValueCount
	}
}
