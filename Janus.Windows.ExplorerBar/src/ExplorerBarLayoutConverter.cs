/*
 * Lets the designer serializer turn an ExplorerBarLayout into code. ConvertTo first calls Update
 * on the layout so that it captures the control's current state. It then returns an
 * InstanceDescriptor for the parameterless constructor, marked incomplete so that the serializer
 * also writes the layout's properties.
 */
namespace Janus.Windows.ExplorerBar
{
    using System;
    using System.ComponentModel;
    using System.Reflection;
    using System.ComponentModel.Design.Serialization;
    using System.ComponentModel.Design;
    using System.Globalization;
    
    public class ExplorerBarLayoutConverter : TypeConverter
    {
        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
        {
            // InstanceDescriptor is the only extra target type; all other types go to the base
            // converter.
            if (destinationType == typeof(InstanceDescriptor))
            {
                return true;
            }
            else
            {
                return base.CanConvertTo(context, destinationType);
            }
        }
        
        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(InstanceDescriptor))
            {
                // Update runs as a side effect of every conversion to InstanceDescriptor.
                if (value != null)
                {
                    (value as ExplorerBarLayout).Update();
                }
                var layoutType = typeof(ExplorerBarLayout);
                var constructor = layoutType.GetConstructor(new Type[] {  });
                var arguments = new object[] {  };
                // Passing false marks the descriptor as incomplete, so properties such as Key and
                // LayoutString are serialized separately.
                InstanceDescriptor descriptor = new InstanceDescriptor(constructor, arguments, false);
                return descriptor;
            }
            else
            {
                return base.ConvertTo(context, culture, value, destinationType);
            }
        }
    }
}
