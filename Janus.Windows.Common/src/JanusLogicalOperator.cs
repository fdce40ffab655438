namespace Janus.Windows.Common
{
	/// <summary>
	/// Specifies logical operator.
	/// </summary>
    public enum JanusLogicalOperator
    {
        /// <summary>
        /// No logical operator.
        /// </summary>
	    None,
        /// <summary>
        /// Use this constant for AND.
        /// </summary>
	    And,
        /// <summary>
        /// Use this constant for OR.
        /// </summary>
	    Or,
        /// <summary>
        /// Use this constant for XOR.
        /// </summary>
	    Xor
	}
}
