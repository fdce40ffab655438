using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Globalization;
using System.Reflection;

namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// Provides a type converter to convert <see cref="ButtonBarItem"/> objects to and from various other representations for design-time serialization or Visual Basic .NET AddedControls collection building.
	/// </summary>
	public class ButtonBarItemConverter: TypeConverter
	{
		/// <summary>
		/// Initializes a new instance of the ButtonBarItemConverter class.
		/// </summary>
		public  ButtonBarItemConverter() : base() {}

		/// <summary>
		/// Returns whether this converter can convert the object to the specified type, using the specified context.
		/// </summary>
		/// <param name="context">An ITypeDescriptorContext object that provides a format context.</param>
		/// <param name="destinationType">A Type object that represents the type you wish to convert to.</param>
		/// <returns>true if this object can perform the conversion, otherwise false.</returns>
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType) 
		{
			// Declaring InstanceDescriptor support lets the designer's code generator emit
			// construction code for items.
			if (destinationType == typeof(InstanceDescriptor))
				return true;
			else
				return base.CanConvertTo(context, destinationType);
		}

		/// <summary>
		/// Converts the given value object to the specified type, using the specified context and culture information.
		/// </summary>
		/// <param name="context">An ITypeDescriptorContext object that provides a format context.</param>
		/// <param name="culture">A CultureInfo object that specifies culture-specific formatting information, such as the DateTimeFormatInfo.DateSeparator or NumberFormatInfo.NumberDecimalSeparator property value.</param>
		/// <param name="value">An object to convert.</param>
		/// <param name="destinationType">A Type object that represents the type you wish to convert to.</param>
		/// <returns>An Object that represents the converted value.</returns>
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType) {
			// The descriptor names the parameterless constructor with no arguments and is marked
			// incomplete (false), so the designer emits a bare "new ButtonBarItem()" and then
			// serializes the remaining properties as separate assignments.
			if (destinationType == typeof(InstanceDescriptor))
				return new InstanceDescriptor(typeof(ButtonBarItem).GetConstructor(new Type[0]), new object[0], false);
			else
				return base.ConvertTo(context, culture, value, destinationType);		
		}
	}
}
