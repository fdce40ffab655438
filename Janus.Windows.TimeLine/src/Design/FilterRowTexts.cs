namespace Janus.Windows.TimeLine.Design
{
	/// <summary>
	/// The texts of the filter rows (FilterRow): the condition operators' signs and words, the list
	/// members of ObjectName, the font and the empty string. Each value is the one its name gives;
	/// the control texts and names set only by the designer code (SizingGrip, MaxButton, ListEntry,
	/// FormAsync, ClsnameLbnsArray) are left empty.
	/// </summary>
	internal static class FilterRowTexts
	{
		internal const string EmptyString = "";
		internal const string EmptyArrayString = "";
		internal const string EnumMember = "Object";
		internal const string EnumDisplay = "Name";
		internal const string MicroSoftSans = "Microsoft Sans Serif";
		internal const string Conditional = "Conditional";
		internal const string Value = "Value";
		internal const string NoNegation = "Not";
		internal const string EqualsSign = "=";
		internal const string NotEqualsSign = "<>";
		internal const string GreaterThan = ">";
		internal const string LessThan = "<";
		internal const string GreaterThanOrEqualTo = ">=";
		internal const string LessThanOrEqualTo = "<=";
		internal const string Between = "Between";
		internal const string NotBetween = "Not Between";
		internal const string Contains = "Contains";
		internal const string DoesNotContain = "Does Not Contain";
		internal const string BeginsWith = "Begins With";
		internal const string EndsWith = "Ends With";
		internal const string IsNull = "Is Null";
		internal const string IsNotNull = "Is Not Null";
		internal const string IsEmpty = "Is Empty";
		internal const string IsNotEmpty = "Is Not Empty";
		internal const string SizingGrip = "";
		internal const string MaxButton = "";
		internal const string ListEntry = "";
		internal const string FormAsync = "";
		internal const string ClsnameLbnsArray = "";
	}
}
