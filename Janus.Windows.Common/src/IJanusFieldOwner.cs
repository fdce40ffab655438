using System.Collections;
namespace Janus.Windows.Common
{
	/// <summary>
	/// Defines the supported features for a field owner.
	/// </summary>
	/// <see cref="IJanusFieldOwner.Supports"></see>
	public enum FieldOwnerSupportedFeature
	{
        /// <summary>
        /// Fields
        /// </summary>
		Fields,
        /// <summary>
        /// Sort key collection
        /// </summary>
		SortKeys,
        /// <summary>
        /// Group collection
        /// </summary>
		Groups,
        /// <summary>
        /// Condition format collection
        /// </summary>
		FormatConditions,
        /// <summary>
        /// Stored filter collection
        /// </summary>
		StoredFilters,
        /// <summary>
        /// Group header total collection
        /// </summary>
		GroupHeaderTotals,
        /// <summary>
        /// Filter condition
        /// </summary>
		FilterCondition,
		// The features TimeLine (009) answers for in its IJanusFieldOwner.Supports.
		DropDownCalendars,
		MultipleSortKeys,
		// The features Schedule (001) answers for in its IJanusFieldOwner.Supports.
		Filtering, Formatting, FormatStyles
	}

	/// <summary>
	/// Represents an object that can have fields.
	/// </summary>
	public interface IJanusFieldOwner
	{
		/// <summary>
		/// Determines whether the specified feature is supported.
		/// </summary>
		/// <param name="feature">The feature.</param>
		/// <returns>true, if the specified feature is supported, false otherwise;</returns>
		bool Supports(FieldOwnerSupportedFeature feature);

		/// <summary>
		/// Gets the fields collection.
		/// </summary>
		IList Fields { get; }
        
		/// <summary>
		/// Gets the sort key collection.
		/// </summary>
		IList SortKeys { get; }
        
		/// <summary>
		/// Gets the Group collection.
		/// </summary>
		IList Groups { get; }
        
		/// <summary>
		/// Gets the condition format collection.
		/// </summary>
		IList FormatConditions { get; }
        
		/// <summary>
		/// Gets the stored filter collection.
		/// </summary>
		IList StoredFilterConditions { get; }
        
		/// <summary>
		/// Gets the group header total collection.
		/// </summary>
		IList GroupHeaderTotals { get; }

		/// <summary>
		/// Gets the owner.
		/// </summary>
		IJanusControl Owner { get; }
        
		/// <summary>
		/// Gets or sets the filter condition.
		/// </summary>
		/// <value>The filter condition.</value>
		IJanusFilterCondition FilterCondition { get; set;}
        
		/// <summary>
		/// Gets a value indicating whether this instance has children.
		/// </summary>
		/// <value>
		///	<c>true</c> if this instance has children; otherwise, <c>false</c>.
		/// </value>
		bool HasChildren { get; }

		/// <summary>
		/// Gets the children list, if the instance has children, null otherwise.
		/// </summary>
		/// <value>The children.</value>
		IList Children { get; }
	}
}
