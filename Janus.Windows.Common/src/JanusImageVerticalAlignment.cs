namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents the alignment of the image in respect to the text.
	/// </summary>
    public enum JanusImageVerticalAlignment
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
        /// The image is placed at the top of the text.
        /// </summary>
	    TopOfText,
        /// <summary>
        /// The image is placed at the bottom of the text.
        /// </summary>
	    BottomOfText
	}
}
