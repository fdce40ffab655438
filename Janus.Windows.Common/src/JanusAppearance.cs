namespace Janus.Windows.Common
{
	/// <summary>
    /// Defines the appearance of an object, like a header control for example
    /// </summary>
    public enum JanusAppearance
    {    
        /// <summary>
        /// Empty
        /// </summary>
        Empty,
        /// <summary>
        /// Flat
        /// </summary>
        Flat,
        /// <summary>
        /// Sunken
        /// </summary>
        Sunken,
        /// <summary>
        /// SunkenLight
        /// </summary>
        SunkenLight,
        /// <summary>
        /// Raised
        /// </summary>
        Raised,
        /// <summary>
        /// RaisedLight
        /// </summary>
        RaisedLight     
    }
}
