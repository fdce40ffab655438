namespace Janus.Windows.Common
{
	/// <summary>
	/// Specifies how to compare two field's values.
	/// </summary>
	public enum JanusCompareTarget
	{
        /// <summary>
        /// Compares by text.
        /// </summary>
		Text,
        /// <summary>
        /// Compares by value.
        /// </summary>
		Value
	}
}
