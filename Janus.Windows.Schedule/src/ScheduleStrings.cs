/*
 * Holds the message texts the Schedule's checks report: the date-limit messages as constants, and
 * the others behind a key lookup.
 */
namespace Janus.Windows.Schedule
{
	/// <summary>
	/// The messages the Schedule's checks give (also called as Strings, JanusString and LW), written
	/// from the checks that give them.
	/// </summary>
	internal static class ScheduleStrings
	{
		internal const string CdmAppointmentBoundToDataSource = "The value is bound to a field of the data source; change it in the data source.";
		internal const string MAXDATECANNOTBELTMINDATE = "MaxDate cannot be earlier than MinDate.";
		/// <summary>
		/// This and MINDATEATLEAST start with a space, so they read as the end of a sentence placed
		/// after the rejected value.
		/// </summary>
		internal const string MAXDATE = " is after the latest date allowed, 12/31/9998.";
		internal const string MINDATECANNOTBEGTMAXDATE = "MinDate cannot be later than MaxDate.";
		internal const string MINDATEATLEAST = " is before the earliest date allowed, 2/1/0001.";

		internal static string GetString(string key)
		{
			switch (key)
			{
				case "DefaultAlphaMode_NotEmpty": return "DefaultAlphaMode cannot be Empty.";
				case "ValidHourRange": return "DayStartHour must be less than DayEndHour.";
				case "HourValidRange": return "DayStartHour must be a value from 0 to 23.";
				case "HourValidRangeEnd": return "DayEndHour must be a value from 1 to 24.";
				// A file-dialog filter string: description and pattern pairs separated by '|'.
				case "ImagesFilter": return "Images (*.bmp;*.gif;*.jpg;*.jpeg;*.png;*.ico)|*.bmp;*.gif;*.jpg;*.jpeg;*.png;*.ico|All files (*.*)|*.*";
			}
			// An unknown key comes back unchanged as the result.
			return key;
		}
	}
}
