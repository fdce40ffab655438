using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Globalization;
namespace Janus.Windows.TimeLine.Design
{
	[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
	public class FlagsEnumConverter : TypeConverter
	{
		public FlagsEnumConverter()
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

		/// <summary>
		/// Only DayOfWeek, ThemedArea and AllowItemDrag are handled; any other type converts to an
		/// empty string.
		/// </summary>
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
		    // For empty values.
		    if (value == null) {
				return "";
			}
		    System.Type t = value.GetType();
		    string text = "";
		    Array values = Enum.GetValues(t);
		    // For day of week
		    if (t == typeof(DayOfWeek)) {
		        // First test the whole flags
		        for (int i = 0; i < values.Length; i++) {
					if ((DayOfWeek)value == (DayOfWeek)values.GetValue(i)) {
					    text = values.GetValue(i).ToString();
					    break;
					}
				}

		        // If no flags is found, we test for a collection of flags
		        if (text == "") {
		            // Otherwise lists every non-zero named value whose bits are all set,
		            // comma-separated; for example, 0x5 with names A=1, B=4 gives "A, B". A value
		            // with bits no name covers drops those bits silently.
		            for (int i = 0; i < values.Length; i++) {
						if ((((DayOfWeek)value & (DayOfWeek)values.GetValue(i)) == (DayOfWeek)values.GetValue(i)) && (int)values.GetValue(i) != 0) {
						    if (text.Length > 0)
						        text += ", ";
						    text += values.GetValue(i).ToString();
						}
					}
				}
			}
		    // For area theming.
		    else if (t == typeof(ThemedArea)) {
		        for (int i = 0; i < values.Length; i++) {
					if ((ThemedArea)value == (ThemedArea)values.GetValue(i)) {
					    text = values.GetValue(i).ToString();
					    break;
					}
				}

		        // If no flags is found, we test for a collection of flags
		        if (text == "") {
		            for (int i = 0; i < values.Length; i++) {
						if ((((ThemedArea)value & (ThemedArea)values.GetValue(i)) == (ThemedArea)values.GetValue(i)) && (int)values.GetValue(i) != 0) {
						    if (text.Length > 0)
						        text += ", ";
						    text += values.GetValue(i).ToString();
						}
					}
				}
			}
		    // For drag and drop
		    else if (t == typeof(AllowItemDrag)) {
		        for (int i = 0; i < values.Length; i++) {
					if ((AllowItemDrag)value == (AllowItemDrag)values.GetValue(i)) {
					    text = values.GetValue(i).ToString();
					    break;
					}
				}

		        // If no flags is found, we test for a collection of flags
		        if (text == "") {
		            for (int i = 0; i < values.Length; i++) {
						if ((((AllowItemDrag)value & (AllowItemDrag)values.GetValue(i)) == (AllowItemDrag)values.GetValue(i)) && (int)values.GetValue(i) != 0) {
						    if (text.Length > 0)
						        text += ", ";
						    text += values.GetValue(i).ToString();
						}
					}
				}
			}
		    return text;
		}
	}
}
