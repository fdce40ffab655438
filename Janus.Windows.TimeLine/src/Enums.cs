/*
 * Value sets for the TimeLine control's public and internal settings. Enums marked Flags give each
 * member its own bit so members combine with bitwise OR, and their All member equals every other
 * bit OR-ed together; the other enums are plain choices where only one member applies at a time.
 */
using System;

namespace Janus.Windows.TimeLine
{
	public enum AggregateFunction
	{
		None = 0,
		Count = 1,
		Sum = 2,
		Average = 3,
		Min = 4,
		Max = 5,
		StdDeviation = 6,
		ValueCount = 7
	}

	/// <summary>
	/// All is 7, the OR of Move, Resize and GroupChange, so a test such as (value &amp;
	/// AllowItemDrag.Resize) != 0 is true for All.
	/// </summary>
	[Flags]
	public enum AllowItemDrag
	{
		None = 0,
		Move = 1,
		Resize = 2,
		GroupChange = 4,
		All = 7
	}

	public enum AlphaMode
	{
		Empty = 0,
		Opaque = 1,
		Transparent = 2,
		UseAlpha = 3
	}

	public enum Appearance
	{
		Flat = 0,
		FlatBorderless = 1,
		Regular = 2,
		PopUp = 3,
		Light3D = 4
	}

	public enum BackgroundGradientMode
	{
		Empty = 0,
		Solid = 1,
		Vertical = 2,
		Horizontal = 3,
		Diagonal = 4,
		DiagonalBackwards = 5
	}

	public enum BackgroundImageDrawMode
	{
		None = 0,
		Empty = 1,
		Stretch = 2,
		Tile = 3,
		Center = 4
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

	public enum ConditionOperator
	{
		Equal = 0,
		NotEqual = 1,
		GreaterThan = 2,
		LessThan = 3,
		GreaterThanOrEqualTo = 4,
		LessThanOrEqualTo = 5,
		Between = 6,
		NotBetween = 7,
		Contains = 8,
		NotContains = 9,
		BeginsWith = 10,
		EndsWith = 11,
		IsNull = 12,
		NotIsNull = 13,
		IsEmpty = 14,
		NotIsEmpty = 15
	}

	public enum DataMemberMapping
	{
		StartTimeMember = 0,
		EndTimeMember = 1,
		DescriptionMember = 2,
		Custom = 3
	}

	/// <summary>
	/// Unlike System.DayOfWeek, which numbers the days 0 to 6, each day here is its own bit so
	/// several days fit in one value; Monday | Friday is 2 + 32 = 34, and Empty means no day.
	/// </summary>
	[Flags]
	public enum DayOfWeek
	{
		Empty = 0,
		Sunday = 1,
		Monday = 2,
		Tuesday = 4,
		Wednesday = 8,
		Thursday = 16,
		Friday = 32,
		Saturday = 64
	}

	public enum DayOfWeekAbbreviation
	{
		UseFirstLetter = 0,
		UseAbbreviatedName = 1
	}

	/// <summary>
	/// None is 4 rather than 0, so a default-initialized EditType holds Add, not None.
	/// </summary>
	internal enum EditType
	{
		Add = 0,
		Remove = 1,
		Change = 2,
		Clear = 3,
		None = 4
	}

	public enum FieldCompareTarget
	{
		Value = 0,
		Text = 1
	}

	internal enum FocusZone
	{
		TopTierScale = 0,
		BottomTierScale = 1,
		MiddleTierScale = 2,
		Items = 3
	}

	public enum FormatMode
	{
		UseDefault = 0,
		UseIFormattable = 1,
		UseStringFormat = 2
	}

	public enum GridLineStyle
	{
		SmallDots = 0,
		Solid = 1
	}

	public enum GridLines
	{
		Both = 0,
		Vertical = 1,
		Horizontal = 2,
		None = 3
	}

	public enum GroupInterval
	{
		Default = 0,
		Value = 1,
		Text = 2,
		Alphabetical = 3,
		Date = 4,
		Month = 5,
		Quarter = 6,
		Year = 7,
		Hour = 8,
		Minute = 9,
		Second = 10
	}

	public enum GroupMode
	{
		Default = 0,
		Expanded = 1,
		Collapsed = 2
	}

	public enum HideSelection
	{
		Highlight = 0,
		HideSelection = 1,
		HighlightInactive = 2
	}

	public enum HorizontalScrollBar
	{
		Automatic = 0,
		Always = 1,
		Never = 2
	}

	public enum ImageSource
	{
		InternalImageList = 0,
		ExternalImageList = 1
	}

	public enum ItemChange
	{
		Text = 0,
		StartTime = 1,
		EndTime = 2,
		StartTimeEndTime = 3
	}

	public enum ItemDragType
	{
		Move = 0,
		StartTimeChange = 1,
		EndTimeChange = 2
	}

	public enum ItemSizeMode
	{
		DurationBased = 0,
		TextBased = 1
	}

	public enum ItemToolTip
	{
		None = 0,
		UseItemText = 1,
		UseToolTipMember = 2,
		UseToolTipText = 3
	}

	public enum ItemType
	{
		GroupRow = 0,
		TimeLineItem = 1
	}

	public enum ItemsLineStyle
	{
		None = 0,
		SmallDots = 1,
		Solid = 2
	}

	public enum LogicalOperator
	{
		None = 0,
		And = 1,
		Or = 2,
		Xor = 3
	}

	public enum MouseWheelBehavior
	{
		Vertical = 0,
		Horizontal = 1,
		Automatic = 2
	}

	/// <summary>
	/// Twelve bits, one per persisted part; All is 4095, which is 2^12 - 1, so it selects every
	/// part.
	/// </summary>
	[Flags]
	internal enum PersistenceMode
	{
		None = 0,
		Fields = 1,
		StoredFilters = 2,
		FilterCondition = 4,
		GroupHeaderTotals = 8,
		Items = 16,
		InternalImageList = 32,
		AppearanceProperties = 64,
		DropDownCalendar = 128,
		OtherProperties = 256,
		FormatConditions = 512,
		Groups = 1024,
		WorkingHourSchema = 2048,
		All = 4095
	}

	internal enum PredefinedStyle
	{
		None = 0,
		GroupRow = 1,
		RowHeader = 2,
		Item = 3,
		Header = 4,
		Selected = 5,
		SelectedInactive = 6,
		Trailing = 7,
		Days = 8,
		LowerScale = 9,
		UpperScale = 10,
		ItemBar = 11
	}

	/// <summary>
	/// None is -1 so the real row kinds start at zero; default(RowType) is therefore SourceRow, not
	/// None.
	/// </summary>
	internal enum RowType
	{
		None = -1,
		SourceRow = 0,
		Group = 1,
		Record = 2
	}

	internal enum ScrollBarType
	{
		Vertical = 0,
		Horizontal = 1
	}

	internal enum ScrollBars
	{
		None = 0,
		Automatic = 1,
		Vertical = 2,
		Horizontal = 3,
		Both = 4
	}

	public enum SortOrder
	{
		Ascending = 0,
		Descending = 1
	}

	/// <summary>
	/// All is 255, the eight area bits OR-ed together.
	/// </summary>
	[Flags]
	public enum ThemedArea
	{
		None = 0,
		ScrollBars = 1,
		GroupRows = 2,
		Border = 4,
		LowerTierScale = 8,
		UpperTierScale = 16,
		DropDownCalendar = 32,
		RowHeader = 64,
		GridLines = 128,
		All = 255
	}

	public enum TimeFormat
	{
		TwelveHours = 0,
		TwentyFourHours = 1
	}

	public enum TimeLineArea
	{
		TopTier = 0,
		MiddleTier = 1,
		BottomTier = 2,
		TimeLineItem = 3,
		ExpandBox = 4,
		GroupRow = 5,
		GroupIndent = 6,
		Background = 7,
		RowHeader = 8,
		None = 9
	}

	/// <summary>
	/// Members run from the largest unit, Year at 0, to the smallest, Second at 6, so a smaller
	/// number means a coarser unit.
	/// </summary>
	public enum TimeLineInterval
	{
		Year = 0,
		Month = 1,
		Week = 2,
		Day = 3,
		Hour = 4,
		Minute = 5,
		Second = 6
	}

	public enum TimescaleTiers
	{
		OneTier = 0,
		TwoTiers = 1,
		ThreeTiers = 2
	}

	/// <summary>
	/// Empty is 0, so an unset TriState is neither False nor True.
	/// </summary>
	public enum TriState
	{
		Empty = 0,
		False = 1,
		True = 2
	}

	public enum VerticalScrollBar
	{
		Automatic = 0,
		Always = 1,
		Never = 2
	}

	public enum VisualStyle
	{
		Default = 0,
		Standard = 1,
		Office2003 = 2
	}

	public enum WashMode
	{
		System = 0,
		UseWashColor = 1
	}
}
