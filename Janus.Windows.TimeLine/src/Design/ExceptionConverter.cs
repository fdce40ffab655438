/*
 * Lets designer code serialization describe a WorkingHourException as a call to its parameterless
 * constructor.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Reflection;
using System.Globalization;
namespace Janus.Windows.TimeLine.Design
{
	public class ExceptionConverter : TypeConverter
	{
		public ExceptionConverter()
		{
		}

		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if (destinationType == typeof(InstanceDescriptor))
			{
			    return true;
			}

			return base.CanConvertTo(context, destinationType);
		}
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{			
		    if (destinationType == typeof(InstanceDescriptor))
			{
			    ConstructorInfo ctor;
				// The descriptor carries no arguments and does not read the value, so generated
				// code recreates a default instance whatever state the edited exception held.
				ctor = typeof(WorkingHourException).GetConstructor(new Type[] {});
			    return new InstanceDescriptor( ctor, new object[]{});
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
