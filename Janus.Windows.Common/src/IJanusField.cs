using System;
using System.Drawing;
namespace Janus.Windows.Common
{
	/// <summary>
	/// Defines the supported features for a field.
	/// </summary>
	public enum FieldSupportedFeature
	{
        /// <summary>
        /// Image
        /// </summary>
		Image,
        /// <summary>
        /// Compare target
        /// </summary>
		CompareTarget,
        /// <summary>
        /// Format mode
        /// </summary>
		FormatMode,
        /// <summary>
        /// Format string
        /// </summary>
		FormatString,
        /// <summary>
        /// Summarize
        /// </summary>
		Summarize,
        /// <summary>
        /// Default group interval
        /// </summary>
		DefaultGroupInterval,
        /// <summary>
        /// Default group format mode
        /// </summary>
		DefaultGroupFormatMode,
        /// <summary>
        /// Default group format string
        /// </summary>
		DefaultGroupFormatString,
        /// <summary>
        /// Default group prefix
        /// </summary>
		DefaultGroupPrefix,
        /// <summary>
        /// Case-insensitive comparison
        /// </summary>
		CompareIgnoreCase
	}


	/// <summary>
	/// Represents a Janus column or field.
	/// </summary>
	public interface IJanusField
	{
		/// <summary>
		/// Gets the owner.
		/// </summary>
		IJanusFieldOwner Owner { get; }

		/// <summary>
		/// Gets or sets the name of the data member.
		/// </summary>
		/// <value>The name of the data member.</value>
		string DataMember { get; set; }

		/// <summary>
		/// Gets or sets the key.
		/// </summary>
		/// <value>The key.</value>
		string Key { get; set; }

		/// <summary>
		/// Gets the type.
		/// </summary>
		/// <value>The type.</value>
		Type Type { get; }

		/// <summary>
		/// Gets or sets the image.
		/// </summary>
		/// <value>The image.</value>
		Image Image { get; set; }

		/// <summary>
		/// Gets or sets the index of the image.
		/// </summary>
		/// <value>The index of the image.</value>
		int ImageIndex { get; set; }

		/// <summary>
		/// Gets or sets the name of the display.
		/// </summary>
		/// <value>The name of the display.</value>
		string DisplayName { get; set; }

		/// <summary>
		/// Gets or sets the compare target.
		/// </summary>
		/// <value>The compare target.</value>
		JanusCompareTarget CompareTarget { get; set;}

		/// <summary>
		/// Gets or sets the format string.
		/// </summary>
		/// <value>The format string.</value>
		string FormatString { get; set; }

		/// <summary>
		/// Gets or sets the format mode.
		/// </summary>
		/// <value>The format mode.</value>
		JanusFormatMode FormatMode { get; set; }

		/// <summary>
		/// Gets or sets the default group interval.
		/// </summary>
		/// <value>The default group interval.</value>
		JanusGroupInterval DefaultGroupInterval { get; set;}

		/// <summary>
		/// Gets or sets the default group format mode.
		/// </summary>
		/// <value>The default group format mode.</value>
		JanusFormatMode DefaultGroupFormatMode { get; set;}
        
		/// <summary>
		/// Gets or sets the default group format string.
		/// </summary>
		/// <value>The default group format string.</value>
		string DefaultGroupFormatString { get; set;}
        
		/// <summary>
		/// Gets or sets the default group prefix.
		/// </summary>
		/// <value>The default group prefix.</value>
		string DefaultGroupPrefix { get; set;}
        
		/// <summary>
		/// Gets or sets the aggregate function.
		/// </summary>
		/// <value>The aggregate function.</value>
		JanusAggregateFunction AggregateFunction { get; set;}

		/// <summary>
		/// Determines whether the specified feature is supported.
		/// </summary>
		/// <param name="feature">The feature.</param>
		/// <returns>true, if the specified feature is supported, false otherwise;</returns>
		bool Supports(FieldSupportedFeature feature);

		/// <summary>
		/// Determines whether the specified group interval is supported.
		/// </summary>
		/// <param name="groupInterval">The group interval.</param>
		/// <returns>true, if the specified group interval is supported, false otherwise;</returns>
		bool SupportGroupInterval(JanusGroupInterval groupInterval);
	}
}
