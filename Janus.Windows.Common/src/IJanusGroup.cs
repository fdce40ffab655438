namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents information about a group.
	/// </summary>
	public interface IJanusGroup
	{
		/// <summary>
		/// Gets or sets the field.
		/// </summary>
		IJanusField Field { get; set;}
        
		/// <summary>
		/// Gets or sets the sort order.
		/// </summary>
		JanusSortOrder SortOrder { get; set;}
        
		/// <summary>
		/// Gets or sets the format string.
		/// </summary>
		string FormatString { get; set;}
        
		/// <summary>
		/// Gets or sets the format mode.
		/// </summary>
		JanusFormatMode FormatMode { get; set;}
        
		/// <summary>
		/// Gets or sets the group interval.
		/// </summary>
		JanusGroupInterval GroupInterval { get; set;}
        
		/// <summary>
		/// Gets or sets the group prefix.
		/// </summary>
		string GroupPrefix { get; set;}
        
		/// <summary>
		/// Gets the owner.
		/// </summary>
		IJanusFieldOwner Owner { get; }

		/// <summary>
		/// Determines whether the specified group interval is supported.
		/// </summary>
		/// <param name="groupInterval">The group interval.</param>
		/// <returns>true, if the specified group interval is supported, false otherwise;</returns>
		bool Supports(JanusGroupInterval groupInterval);
	}
}
