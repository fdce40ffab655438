using System;
using System.ComponentModel;

using Janus.Windows.TimeLine.Design;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// A structures for represent Date Intervals.
	/// </summary>
    [Serializable, TypeConverter(typeof(DateRangeConverter))]
    public struct DateRange
    {
        /// <summary>
        /// Both fields keep whatever they are given; nothing requires Start to come before End.
        /// </summary>
        private DateTime start;
        private DateTime end;

		/// <summary>
		/// Creates a new struct for represent a range of dates
		/// </summary>
		/// <param name="start">
		/// Beginning date.
		/// </param>
		/// <param name="end">
		/// Ending date.
		/// </param>
        public DateRange(DateTime start, DateTime end)
        {
            this.start = start;
            this.end = end;
        }

		/// <summary>
		/// True if either date is equal to DateTime.MinValue, false otherwise.
		/// Setting it to true resets both dates to DateTime.MinValue.
		/// </summary>
        internal bool IsNull
        {
            get
            {
                // DateTime.MinValue serves as the empty marker, so a range with only one real date
                // still counts as null.
                if (Start == DateTime.MinValue)
                {
                    return true;
                }
                if (End == DateTime.MinValue)
                {
                    return true;
                }
                return false;
            }
            set
            {
                // Assigning false changes nothing, so a null range stays null until both dates are
                // set again.
                if (value)
                {
                    Start = DateTime.MinValue;
                    End = DateTime.MinValue;
                }
            }
        }

		/// <summary>
		/// Start date of this date range.
		/// </summary>
        public DateTime Start
        {
            get { return start; }
            set { start = value; }
        }

		/// <summary>
		/// Ending date of this date range.
		/// </summary>
        public DateTime End
        {
            get { return end; }
            set { end = value; }
        }
    }
}
