namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents a sort order.
	/// </summary>
	public enum JanusSortOrder
	{
        /// <summary>
        /// Ascending order, from A-Z or 0-9.
        /// </summary>
		Ascending,
        /// <summary>
        /// Descending order, from Z-A or 9-0.
        /// </summary>
		Descending
	}
}
