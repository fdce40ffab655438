/*
 * Shows a TimeLineField in the property grid as its key in quotes followed by the key in
 * parentheses, or "(None)" for null, matching the labels FieldEditor puts in its list.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Globalization;
namespace Janus.Windows.TimeLine.Design
{
	/// <summary>
	/// Converter class to convert a TimeLineField value to a string.
	/// </summary>
	[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
	public class FieldConverter : TypeConverter
	{
		public FieldConverter()
		{
		}

		public override bool CanConvertTo(ITypeDescriptorContext context, Type type)
		{
			if (type ==typeof(string))
			{
				return true;
			}
			return base.CanConvertTo(context, type);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
		    if (value == null) {
		        return "(None)";
		    }
			TimeLineField field = (TimeLineField)value;
			// For a key Date this yields "Date" (Date).
			return "\"" + field.Key + "\" (" + field.Key + ")";
		}
	}
}
