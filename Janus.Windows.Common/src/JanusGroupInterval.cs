namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents the group interval.
	/// </summary>
	public enum JanusGroupInterval
    {        
        /// <summary>
        /// Uses the default data type grouping. 
        /// </summary>
	    Default,
        /// <summary>
        /// Groups by value.
        /// </summary>
	    Value,
        /// <summary>
        /// Groups by text.
        /// </summary>
	    Text,
        /// <summary>
        /// Groups by the first letter of the text of 
        /// the column. Works best with Text columns.
        /// </summary>
	    Alphabetical,
        /// <summary>
        /// Groups by date.
        /// </summary>
	    Date,
        /// <summary>
        /// Groups by month.
        /// </summary>
	    Month,
        /// <summary>
        /// Groups by quarter.
        /// </summary>
	    Quarter,
        /// <summary>
        /// Groups by year.
        /// </summary>
	    Year,
        /// <summary>
        /// Groups by hour.
        /// </summary>
	    Hour,
        /// <summary>
        /// Groups by minute.
        /// </summary>
	    Minute,
        /// <summary>
        /// Groups by seconds.
        /// </summary>
	    Second,
	    // The intervals TimeLine's groups and fields (009) answer for in Supports/SupportGroupInterval.
	    None,
	    Day,
	    Week,
	    RelativeWeek,
	    RelativeMonth,
	    RelativeYear,
	    HalfHour,
	    Minutes1,
	    Minutes2,
	    Minutes5,
	    Minutes10,
	    Minutes15,
	    Minutes30
	}
}
