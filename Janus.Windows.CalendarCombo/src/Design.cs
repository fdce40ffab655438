using System;
using System.ComponentModel;
using System.Drawing.Design;

namespace Janus.Windows.CalendarCombo
{
	// Designer-only editors named in the part's attributes; they change nothing at run time.

	/// <summary>Edits a flags enumeration (ThemedAreas) as its comma-separated text.</summary>
	internal class FlagsEnumEditor : UITypeEditor
	{
	}

	/// <summary>Converts a flags enumeration to and from its comma-separated names.</summary>
	internal class FlagsEnumConverter : EnumConverter
	{
		public FlagsEnumConverter(Type type) : base(type)
		{
		}
	}

	/// <summary>Shows the drop-down calendar's properties in the property grid.</summary>
	internal class DropDownEditor : UITypeEditor
	{
	}
}

namespace Janus.Windows.CalendarCombo.Design
{
	/// <summary>Picks a date for Value, MinDate and MaxDate at design time.</summary>
	internal class DateTimeEditor : System.ComponentModel.Design.DateTimeEditor
	{
	}
}
