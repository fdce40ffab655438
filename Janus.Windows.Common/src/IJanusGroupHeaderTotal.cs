namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents the information about a group's header total.
	/// </summary>
	public interface IJanusGroupHeaderTotal
	{
		/// <summary>
		/// Gets the owner.
		/// </summary>
		IJanusFieldOwner Owner { get; }
        
		/// <summary>
		/// Gets or sets the field.
		/// </summary>
		IJanusField Field { get; set;}
        
		/// <summary>
		/// Gets or sets the aggregate function.
		/// </summary>
		JanusAggregateFunction AggregateFunction {get; set;}

		/// <summary>
		/// Gets or sets the format string.
		/// </summary>
		string FormatString { get; set; } 
        
		/// <summary>
		/// Gets or sets the format mode.
		/// </summary>
		JanusFormatMode FormatMode { get; set; }
        
		/// <summary>
		/// Gets or sets the prefix text.
		/// </summary>
		/// <value>The prefix.</value>
		string Prefix { get;set;}
        
		/// <summary>
		/// Gets or sets the suffix text.
		/// </summary>
		/// <value>The suffix.</value>
		string Suffix { get; set;}
	}
}
