using System;
namespace Janus.Windows.Common
{
	/// <summary>
	/// Defines how a field value is formatted.
	/// </summary>
    public enum JanusFormatMode
    {
        /// <summary>
        /// Uses IFormattable interface if value is an instance of a type that implements IFormattable,
        /// otherwise the value is formatted using default formatting.
        /// </summary>
	    Default,
       /// <summary>
        /// Uses the IFormattable interface to format the value.
        /// </summary>
	   UseIFormattable,
       /// <summary>
        /// Uses the format string to format the value.
        /// </summary>
	   UseStringFormat
	}
}
