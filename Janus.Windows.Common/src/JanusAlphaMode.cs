namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents the alpha mode of a color.
	/// </summary>
	public enum JanusAlphaMode
	{
        /// <summary>
        /// No value.
        /// </summary> 
		Empty,
        /// <summary>
        /// Uses the corresponding property Color values.
        /// </summary>
		Opaque,
        /// <summary>
        /// Should be most transparent.
        /// </summary>
		Transparent,
        /// <summary>
        /// Uses the alpha value.
        /// </summary>
		UseAlpha
	};
}
