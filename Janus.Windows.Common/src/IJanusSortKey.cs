namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents a sort key.
	/// </summary>
	public interface IJanusSortKey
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
		/// Gets the owner.
		/// </summary>
		IJanusFieldOwner Owner {get;}
	}
}
