/*
 * Holds string constants for the partial RecurrencePattern class. It has four private error
 * messages, which state the allowed day and month ranges and the required start/end ordering, and
 * a nested static class of internal key strings. Each key string is its field's name with the
 * first letter capitalised.
 */
namespace Janus.Windows.Schedule
{
	public partial class RecurrencePattern
	{
		// The messages of the checks the pattern's setters make.
		private const string DayOfMonthException = "DayOfMonth must be a value from 1 to 31.";
		private const string MonthException = "MonthOfYear must be a value from 1 to 12.";
		/// <summary>
		/// This message covers times of day, and the next one covers the pattern's dates.
		/// </summary>
		private const string TimeException = "The StartTime of the pattern can not be after its EndTime.";
		private const string ArgumentTimeException = "The PatternStartDate can not be after the PatternEndDate.";

		/// <summary>The names a pattern's values are written under in a layout.</summary>
		internal static class LayoutKeys
		{
			/// <summary>
			/// Keys are in alphabetical order. Only the string value is the key, so renaming a
			/// field leaves it unchanged, but editing a string changes it.
			/// </summary>
			internal const string dailyRecurrenceMode = "DailyRecurrenceMode";
			internal const string dayOfMonth = "DayOfMonth";
			internal const string dayOfWeek = "DayOfWeek";
			internal const string duration = "Duration";
			internal const string endTime = "EndTime";
			internal const string exceptions = "Exceptions";
			internal const string instanceId = "InstanceId";
			internal const string interval = "Interval";
			internal const string modifiedDate = "ModifiedDate";
			internal const string monthOfYear = "MonthOfYear";
			internal const string occurrenceInMonth = "OccurrenceInMonth";
			internal const string occurrences = "Occurrences";
			internal const string patternEndDate = "PatternEndDate";
			internal const string patternStartDate = "PatternStartDate";
			internal const string recurrenceEndMode = "RecurrenceEndMode";
			internal const string recurrencePattern = "RecurrencePattern";
			internal const string recurrenceType = "RecurrenceType";
			internal const string startTime = "StartTime";
		}
	}
}
