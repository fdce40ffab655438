namespace Janus.Windows.CalendarCombo
{
	// The enumerations the part's files use and do not hold, with the members they and their
	// callers (SRCustomControls, TalneVio) name.

	public enum TriState
	{
		Empty = 0,
		False = 1,
		True = 2
	}

	public enum VisualStyle
	{
		Default = 0,
		Standard = 1,
		OfficeXP = 2,
		Office2003 = 3,
		VS2005 = 4,
		Office2007 = 5
	}

	public enum BorderStyle
	{
		None = 0,
		Flat = 1,
		RaisedLight3D = 2,
		Raised = 3,
		SunkenLight3D = 4,
		Sunken = 5
	}

	public enum BackgroundGradientMode
	{
		Empty = 0,
		Solid = 1,
		Vertical = 2,
		Horizontal = 3,
		Diagonal = 4,
		DiagonalBackward = 5
	}

	public enum ButtonAppearance
	{
		Regular = 0,
		Flat = 1,
		FlatBorderless = 2,
		Light3D = 3,
		PopUp = 4
	}

	[System.Flags]
	public enum ThemedArea
	{
		None = 0,
		Border = 1,
		DropDownButton = 2,
		SpinButtons = 4,
		DropDownCalendar = 8,
		All = 15
	}

	public enum HoverMode
	{
		None = 0,
		Highlight = 1
	}

	public enum CalendarDayOfWeek
	{
		Default = 0,
		Sunday = 1,
		Monday = 2,
		Tuesday = 3,
		Wednesday = 4,
		Thursday = 5,
		Friday = 6,
		Saturday = 7
	}

	public enum DayOfWeekAbbreviation
	{
		UseFirstLetter = 0,
		UseAbbreviatedName = 1
	}

	public enum DateFormat
	{
		Short = 0,
		Long = 1,
		Time = 2,
		DateTime = 3,
		Custom = 4,
		TimeOnly = Time
	}

	/// <summary>
	/// Masked edits the date part by part; Free edits it as text in a text box. The other names
	/// SRCustomControls and TalneVio give their text-box date fields stand for Free.
	/// </summary>
	public enum EditStyle
	{
		Masked = 0,
		Free = 1,
		Standard = Free,
		DropDown = Free,
		DropDownList = Free,
		DropDownButton = Free,
		DateTimePicker = Free
	}

	internal enum PredefinedStyle
	{
		None = 0,
		Header = 1,
		Selected = 2,
		Trailing = 3,
		Button = 4,
		Hot = 5,
		Pressed = 6
	}

	public enum PortionType
	{
		Literal = 0,
		Day = 1,
		DayOfWeek = 2,
		Month = 3,
		MonthAbbreviated = 4,
		MonthName = 5,
		Year = 6,
		Hour12 = 7,
		Hour24 = 8,
		Minute = 9,
		Second = 10,
		AMPM = 11,
		DateSeparator = 12,
		TimeSeparator = 13
	}
}
