/*
 * Turns ThemedArea and OwnerDrawnArea values into display text for the property grid. ConvertTo
 * first looks for a member whose value equals the input exactly. If no member matches, it joins
 * with ", " the names of every nonzero member whose bits are all set in the input. Null input and
 * values of any other type both produce an empty string.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Globalization;

namespace Janus.Windows.ButtonBar.Design
{
	/// <summary>
	/// Mimic the conversions from the built-in BaseNumberConverter class.
	/// This class simply exists to support conversions for Flagged enum types.
	/// </summary>
	[EditorBrowsable(EditorBrowsableState.Advanced), Browsable(false)]
	public class FlagsEnumConverter : TypeConverter 
	{
		/// <summary>
		/// Constructor
		/// </summary>
		public FlagsEnumConverter()
		{
		}

		
		/// <summary>
		/// Overridden <see cref="TypeConverter.CanConvertTo(ITypeDescriptorContext, Type)"/>
		/// </summary>
		public override bool CanConvertTo(ITypeDescriptorContext context, Type type) 
		{
			if(type == typeof(string)) 
			{
				return true;
			}
			return base.CanConvertTo(context, type);
		}
			
		
		/// <summary>
		/// Overridden <see cref="TypeConverter.ConvertTo(ITypeDescriptorContext, CultureInfo, object, Type)"/>
		/// </summary>
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType) 
		{        
			if (value == null)
			{
				return "";
			}
			Type valueType=value.GetType();
			string ReturnedValue="";
			// Enum.GetValues returns members ordered by value, so the names in a joined result
			// appear in ascending numeric order.
			Array EnumValues= Enum.GetValues(valueType);
			if(valueType==typeof(ThemedArea))
			{
				for(int i=0;i<EnumValues.Length;i++)
				{
					// An exact match wins, so a value equal to a combined member is shown under
					// that single name rather than broken into parts.
					if((ThemedArea)value==(ThemedArea)EnumValues.GetValue(i))
					{
						ReturnedValue=EnumValues.GetValue(i).ToString();
						break;
					}
				}
				if(ReturnedValue=="")
				{
					for(int i=0;i<EnumValues.Length;i++)
					{
						// A zero member is skipped because (value & 0) == 0 would match every
						// input; for a value of 5 with members 1 and 4, the result is the two
						// names joined with ", ".
						if( ((ThemedArea)value & (ThemedArea)EnumValues.GetValue(i))==(ThemedArea)EnumValues.GetValue(i) &&((int)EnumValues.GetValue(i))!=0)
						{
							if(ReturnedValue.Length>0)
							{
								ReturnedValue+=", ";
							}
							ReturnedValue+=EnumValues.GetValue(i).ToString();
						}			
					}
				}
			}
			else if(valueType==typeof(OwnerDrawnArea))
			{
				for(int i=0;i<EnumValues.Length;i++)
				{
					if((OwnerDrawnArea)value==(OwnerDrawnArea)EnumValues.GetValue(i))
					{
						ReturnedValue=EnumValues.GetValue(i).ToString();
						break;
					}
				}
				if(ReturnedValue=="")
				{
					for(int i=0;i<EnumValues.Length;i++)
					{
						if( ((OwnerDrawnArea)value & (OwnerDrawnArea)EnumValues.GetValue(i))==(OwnerDrawnArea)EnumValues.GetValue(i) &&((int)EnumValues.GetValue(i))!=0)
						{
							if(ReturnedValue.Length>0)
							{
								ReturnedValue+=", ";								
							}
							ReturnedValue+=EnumValues.GetValue(i).ToString();
						}			
					}
				}
			}

			// Bits not covered by any member add nothing to the text.
			return ReturnedValue;
		}
		
	}
}
