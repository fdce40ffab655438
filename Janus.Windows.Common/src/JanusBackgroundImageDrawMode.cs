namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents background image mode.
	/// </summary>
    public enum JanusBackgroundImageDrawMode
    {
        /// <summary>
        /// No value.
        /// </summary>
	    Empty,
        /// <summary>
        /// None 
        /// </summary>
	    None,
        /// <summary>
        /// Tile the background image (repeats the image so that it fills the area of the client):
        /// </summary>
	    Tile,
        /// <summary>
        /// Displays the background image in the center of the client:
        /// </summary>
	    Center,
        /// <summary>
        /// Stretches the background image to fit the client. This might cause a distortion of the background image:
        /// </summary>
	    Stretch
	}
}
