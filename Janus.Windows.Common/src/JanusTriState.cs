namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents an enum that has three different states for setting a boolean value. 
	/// </summary>
	public enum JanusTriState
	{
        /// <summary>
        /// Doesn't set the boolean value
        /// </summary>
		Empty,
        /// <summary>
        /// Set the boolean value to false
        /// </summary>
		False,
        /// <summary>
        /// Set the boolean value to true
        /// </summary>
		True
	}
}
