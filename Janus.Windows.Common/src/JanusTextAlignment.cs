namespace Janus.Windows.Common
{
	/// <summary>
	/// Specifies text alignment on a drawing surface.
	/// </summary>
    public enum JanusTextAlignment
    {
        /// <summary>
        /// No value.
        /// </summary>
	    Empty,
        /// <summary>
        /// Near
        /// </summary>
	    Near,
        /// <summary>
        /// Center
        /// </summary>
	    Center,
        /// <summary>
        /// Far
        /// </summary>
	    Far
	}
}
