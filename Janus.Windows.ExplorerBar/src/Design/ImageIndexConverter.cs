/*
 * Shows an integer image index as text in a property grid: -1 shows as "(None)" and any other
 * value n as "Image n", so 3 becomes "Image 3".
 */
using System;
using System.ComponentModel;

namespace Janus.Windows.ExplorerBar.Design
{
	[EditorBrowsable(EditorBrowsableState.Advanced), Browsable(false)]
	public class ImageIndexConverter : TypeConverter
	{
		public ImageIndexConverter()
		{
		}
			
		public override bool CanConvertTo(ITypeDescriptorContext context, System.Type type)
		{
			if (type == typeof(string))
				return true;
			else
				return base.CanConvertTo (type);
		}
			
		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, System.Type destinationType)
		{
			if (destinationType == typeof(string))
			{
				// The value must be a boxed int here, since it is unboxed directly.
				if ((int)value == -1)
					return "(None)";
				return  ("Image " + (int)value);
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
