/*
 * Formats an image index for display: -1 becomes "(none)" and any other index is wrapped in
 * parentheses, so 3 shows as "(3)".
 */
using System;
using System.Globalization;
using System.ComponentModel;

namespace Janus.Windows.ButtonBar.Design
{
	[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
	public class ImageIndexConverter : TypeConverter
	{
		#region Constructor
		public ImageIndexConverter()
		{
		}
		#endregion
		#region Methods		
		public override bool CanConvertTo(ITypeDescriptorContext context, Type type)
		{
			if ( type == typeof( string ) )
                return true;

            return base.CanConvertTo (context, type);
		}
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if ( destinationType == typeof( string ) )
			{
				// The value is unboxed as int, so it must be a boxed Int32. The -1 case matches
				// the "(none)" entry used by the index editors.
				if ( (int)value == -1 )
					return "(none)";
				
				return "(" + value + ")" ;					
			}
			return base.ConvertTo (context, culture, value, destinationType);
		}
		#endregion
	}
}
