namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents the alignment of the image in respect to the text.
	/// </summary>
    public enum JanusImageHorizontalAlignment
    {
        /// <summary>
        /// No value.
        /// </summary>
	    Empty,
        /// <summary>
        /// Image is centered.
        /// </summary>
	    Center,
        /// <summary>
        /// Image is near.
        /// </summary>
	    Near,
        /// <summary>
        /// Image is far.
        /// </summary>
	    Far,
        /// <summary>
        /// The image is placed before the data text.
        /// </summary>
	    BeforeText,
        /// <summary>
        /// The image is placed after the data text.
        /// </summary>
	    AfterText
	}
}
