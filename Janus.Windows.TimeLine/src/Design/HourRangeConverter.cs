/*
 * Lets the designer write hour-range objects as code. It reports InstanceDescriptor as a supported
 * target and describes the object as a call to TimeLineHourRange's parameterless constructor. All
 * other conversions, including the expandable property view, go to ExpandableObjectConverter.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;

namespace Janus.Windows.TimeLine.Design
{
    /// <summary>
    /// Class to convert from HourRange to its representative string and vice versa.
    /// </summary>
    public class HourRangeConverter : ExpandableObjectConverter
    {
        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
        {
            if (destinationType == typeof(InstanceDescriptor))
                return true;
            return base.CanConvertTo(context, destinationType);
        }
        public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(InstanceDescriptor))
            {
                System.Reflection.ConstructorInfo ci =
                    typeof(TimeLineHourRange).GetConstructor(new Type[] { });

                // Passing isComplete as false tells the serializer the constructor alone does not
                // capture the object, so its property values are written separately. The converted
                // value is not used.
                return new InstanceDescriptor(ci, new object[] { }, false);
            }

            return base.ConvertTo(context, culture, value, destinationType);
        }
    }
}
