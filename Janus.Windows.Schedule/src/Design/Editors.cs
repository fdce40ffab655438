using System;
using System.ComponentModel;
using System.Drawing.Design;

namespace Janus.Windows.Schedule.Design
{
	// Designer-only editors and converters named in the part's attributes; they change nothing at
	// run time. The object converters show their objects expanded in the property grid.

	/// <summary>Picks a date for the date properties at design time.</summary>
	internal class DateTimeEditor : System.ComponentModel.Design.DateTimeEditor { }

	internal class DataSourceFieldsEditor : UITypeEditor { }
	internal class DataMemberEditor : UITypeEditor { }
	internal class FieldEditor : UITypeEditor { }
	internal class FilterConditionEditor : UITypeEditor { }
	internal class TableFilterConditionEditor : UITypeEditor { }

	/// <summary>A field is named by its key.</summary>
	internal class FieldConverter : StringConverter { }

	internal class TableFilterConverter : ExpandableObjectConverter { }
	internal class ScheduleFormatConditionConverter : ExpandableObjectConverter { }
	internal class AppointmentOwnerConverter : ExpandableObjectConverter { }
	internal class ExceptionConverter : ExpandableObjectConverter { }
	internal class ScheduleFieldConverter : ExpandableObjectConverter { }
	internal class ScheduleFilterConditionConverter : ExpandableObjectConverter { }
	internal class ScheduleStoredFilterConverter : ExpandableObjectConverter { }
	internal class DateRangeConverter : ExpandableObjectConverter { }
}
