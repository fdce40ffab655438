using System;
using System.ComponentModel;
using System.Globalization;
using System.ComponentModel.Design ;
using System.ComponentModel.Design.Serialization;
using System.Reflection;

namespace Janus.Windows.Common.Layouts
{		
    /// <summary>
	/// Converts a JanusLayoutReference to an InstanceDescriptor, so that the designer
	/// can generate the code that creates the reference.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
	public class JanusLayoutReferenceConverter: TypeConverter
	{
		#region Contructor description

		/// <summary>
		/// Default Constructor
		/// </summary>
		public JanusLayoutReferenceConverter()
		{
		}
		#endregion

		# region ITypeConverter Implementations
		/// <summary>
		/// Overides the behaviour of CanConvertTo().
		/// </summary>
		/// <param name="context">An ITypeDescriptorContext that provides a format context.</param>
		/// <param name="destinationType">A Type that represents the type you want to convert to.</param>
		/// <returns>Whether the converter can convert to the destination type.</returns>
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if (destinationType == typeof(InstanceDescriptor))
				return true;
			return base.CanConvertTo(context,destinationType);
		}


		/// <summary>
		/// Overides the behaviour of ConvertTo().
		/// </summary>
		/// <param name="context">An ITypeDescriptorContext that provides a format context.</param>
		/// <param name="culture">A CultureInfo object that specifies a culture.</param>
		/// <param name="value">The Object to convert.</param>
		/// <param name="destinationType">A Type that represents the type you want to convert to.</param>
		/// <returns>Returns the converted object.</returns>
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, 
			Type destinationType)
		{
			if (destinationType == typeof(InstanceDescriptor))
			{
				JanusLayoutReference entry = (JanusLayoutReference)value;
                ConstructorInfo ci = typeof(JanusLayoutReference).GetConstructor(new Type[] {typeof(string), typeof(object)});
                object[] args = new object[] {entry.ReferenceId, entry.Instance};
                // The true flag marks the descriptor as complete, so the designer emits just the
                // two-argument constructor call with ReferenceId and Instance.
                return new InstanceDescriptor(ci, args, true);
            }
			return base.ConvertTo(context, culture, value, destinationType);
		}
        #endregion
	}
}
