/*
 * Shows a TimeLineFilterCondition in the property grid as its own ToString text, or "(None)" when
 * no condition is set.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Globalization;

namespace Janus.Windows.TimeLine.Design
{
	[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
	public class FilterConditionConverter : TypeConverter
	{
		public FilterConditionConverter()
		{
		}

		public override bool CanConvertTo(ITypeDescriptorContext context, Type type)
		{
			if (type == typeof(string))
			{
				return true;
			}
			return base.CanConvertTo(context, type);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
		    if (value == null)
			{
			    return "(None)";
			}
			// Any non-null value must be a TimeLineFilterCondition, or the cast throws.
			TimeLineFilterCondition group = (TimeLineFilterCondition)value;
			return group.ToString();
		}
	}
}
