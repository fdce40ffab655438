/*
 * Turns an integer image index into the text the property grid shows for it. -1 reads as "(none)",
 * -2 reads as "(Background image)" only for three mouse-down image properties, and any other
 * number reads as "Index" followed by that number.
 */
namespace Janus.Windows.Schedule.Design {
	using System;
	using System.Windows.Forms;
	using System.Windows.Forms.Design;
	using System.Globalization;
	using System.ComponentModel;
    using System.Drawing.Design;

    [EditorBrowsable(EditorBrowsableState.Advanced), Browsable(false)]
    public class ImageIndexConverter : TypeConverter {
		public ImageIndexConverter() {
		}

		/// <summary>
		/// Only string is claimed as a target here; every other type is left to the base converter.
		/// </summary>
		public override bool CanConvertTo(ITypeDescriptorContext context, Type type) {
			if (type == typeof(string)) {
				return true;
			}
			return base.CanConvertTo(context, type);
		}
		
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType) {
                        if ((int)value == -1) {
				return "(none)";
			}
			else if ((int)value == -2) {
				// The -2 label depends on which property is shown: -2 on
				// EntryMouseDownBackgroundImageIndex gives "(Background image)", while -2 on any
				// other property gives an empty string.
				if (context.PropertyDescriptor.Name == "EntryMouseDownSelectBarImageIndex") {
					return "(Background image)";
				}
				else if (context.PropertyDescriptor.Name == "EntryMouseDownBackgroundImageIndex") {
					return "(Background image)";
				}
				else if (context.PropertyDescriptor.Name == "EntryMouseDownHotTodaySelectBarImageIndex") {
					return "(Background image)";
				}
				else {
					return "";
				}
                        }
			else {
				// For example, 3 becomes "Index 3".
				return "Index " + (int)value;
			}
                }
	}
}
