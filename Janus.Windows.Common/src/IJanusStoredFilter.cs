namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents a Janus stored filter.
	/// </summary>
	public interface IJanusStoredFilter
	{
		/// <summary>
		/// Gets or sets the filter condition.
		/// </summary>
		IJanusFilterCondition FilterCondition { get; set;}
        
		/// <summary>
		/// Gets the owner.
		/// </summary>
		IJanusFieldOwner Owner { get; }
        
		/// <summary>
		/// Gets or sets the key.
		/// </summary>
		string Key { get; set;}
        
		/// <summary>
		/// Gets or sets the description.
		/// </summary>
		string Description { get; set;}
	}
}
