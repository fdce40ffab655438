/*
 * Converts between DateTime and short-date text for property display. It picks the direction from
 * the runtime type of the incoming value, not from the requested destination type.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Globalization;
namespace Janus.Windows.TimeLine.Design
{
	/// <summary>
	/// Converter class to convert a DateTime value to and from a string.
	/// </summary>
	[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
	public class DateTimeConverter : TypeConverter
	{
		public DateTimeConverter()
		{
		}
		
		public override bool CanConvertTo(ITypeDescriptorContext context, Type type)
		{
			if (type == typeof(DateTime) || type ==typeof(string))
			{
				return true;
			}
			return base.CanConvertTo(context, type);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
		    // A DateTime is formatted with ToShortDateString, which uses the current thread
		    // culture, while text is parsed with the date format of the culture argument.
		    if (value.GetType() == typeof(DateTime))
			{
			    return ((DateTime)value).ToShortDateString();
			}
		    else if (value.GetType() == typeof(string))
			{
			    string sShortDate = (string)value;
			    return DateTime.Parse(sShortDate, culture.DateTimeFormat);
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
