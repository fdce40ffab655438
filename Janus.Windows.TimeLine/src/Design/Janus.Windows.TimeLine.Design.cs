/*
 * Design-time support for the TimeLine control. DataSourceFieldsEditor fills a drop-down list box
 * with the bindable field names from the control's list manager and writes back the picked name.
 * DataSourceFieldsConverter shows such a name as text and shows null as "(None)".
 * DateRangeConverter turns a DateRange into list-separated text and back. It also builds the
 * constructor call the designer serializes, and rebuilds the range from its Start and End
 * sub-properties in the property grid.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Drawing.Design;
using System.Collections;
using System.Globalization;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Reflection;

namespace Janus.Windows.TimeLine.Design
{
	/// <summary>
	/// UITypeEditor for DataSourceFields that displays all valid columns
	/// and creates a combolist for the propertygrid.
	/// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
	public class DataSourceFieldsEditor : UITypeEditor
	{
		/// <summary>
		/// Set by EditValue and read by ListBoxMouseUp, so a click in the list can close the
		/// drop-down that EditValue opened.
		/// </summary>
		IWindowsFormsEditorService m_editorService = null;
	
		public DataSourceFieldsEditor()
		{
		}
	
		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			if(context != null && context.Instance != null && provider != null)
			{
				m_editorService = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
				if(m_editorService != null)
				{
					TimeLine c1 = null;
					// Any other kind of instance gets its value back unchanged, with no drop-down
					// shown.
					if(context.Instance is TimeLine)
						c1 = (TimeLine)context.Instance;
					else
						return value;
					
					ListBox lb = new ListBox();
					lb.MouseUp+=new MouseEventHandler(this.ListBoxMouseUp);
					// The flag passed is the negation of c1.IsChangingDataSource. When it is false, the list holds
					// only "(None)".
					this.SetDataSourceFields(c1,(string)value , lb, !c1.IsChangingDataSource);
					// Blocks until the drop-down closes, normally through ListBoxMouseUp.
					m_editorService.DropDownControl(lb);
					// "(None)" is always the last item, so picking it stores an empty string
					// rather than the literal text.
					if(lb.SelectedIndex == lb.Items.Count - 1)
						value = "";
					else
						value = lb.SelectedItem;																	
				}
			}
			return value;
		}
		
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			if(context != null && context.Instance != null) 
				return UITypeEditorEditStyle.DropDown;
			return base.GetEditStyle(context);
		}

		private void ListBoxMouseUp (object sender, MouseEventArgs e)
		{
			if (m_editorService != null) 
			{
				m_editorService.CloseDropDown();
			}
		}

		private void SetDataSourceFields (TimeLine tl , string valueMember, 
                        ListBox lb, bool isDataSourceAssigned)
		{
			int selIndex = -1;
			// Without an assigned data source or a list manager, only "(None)" is offered.
			if(isDataSourceAssigned && tl.GetListManager() !=null )
			{
				PropertyDescriptorCollection ct = 
				  ((BindingManagerBase) tl.GetListManager()).GetItemProperties();
				foreach(PropertyDescriptor ctd in ct)
				{
					// Properties whose type implements IList are skipped, so nested lists are not
					// offered as fields.
					if(!typeof(System.Collections.IList).IsAssignableFrom
                      (ctd.PropertyType))
					{
						lb.Items.Add(ctd.Name);
						// Names are compared exactly, case included; if a name occurs twice, the
						// later item is selected.
						if(ctd.Name == valueMember)
						{
							selIndex = lb.Items.Count - 1;
						}
					}
				}
			}
			lb.Items.Add("(None)");
			// A value that matches no field falls back to "(None)". For example, fields A and B
			// with value C give items A, B, (None), with index 2 selected.
			if(selIndex == -1)
				lb.SelectedIndex = lb.Items.Count - 1;
			else
				lb.SelectedIndex = selIndex;
			
			lb.BorderStyle = System.Windows.Forms.BorderStyle.None;
		}
	}

    [EditorBrowsable(EditorBrowsableState.Advanced), Browsable(false)]
	public class DataSourceFieldsConverter : TypeConverter 
	{
		public DataSourceFieldsConverter()
		{
		}
		
		public override bool CanConvertTo(ITypeDescriptorContext context, Type type)
		{
			if(type == typeof(string))
				return true;
			return base.CanConvertTo(context, type);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			// The destination type is not checked here: null always becomes "(None)" and strings
			// pass through as they are.
			if(value == null)
				return "(None)";
			else if(value.GetType() == typeof(string))
				return (string)value;
			return base.ConvertTo(context, culture, value, destinationType);
		}
	
	}

	public class DateRangeConverter : TypeConverter
	{
		public DateRangeConverter() 
		{
		}

		public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
		{
			if(sourceType == typeof(string))
				return true;
			return base.CanConvertFrom(context, sourceType);
		}

		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			// Conversion to InstanceDescriptor lets the designer write the range into code as a
			// constructor call.
			if(destinationType == typeof(InstanceDescriptor))
				return true;
			return base.CanConvertTo(context, destinationType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if(value is string)
			{
				string s = (string)value;

				// An empty string clears the property to null.
				if(s.Length == 0)
					return null;

				// Splits on the first character of the culture's list separator, and the DateTime
				// converter parses each token.
				char sep = culture.TextInfo.ListSeparator[0];
				char[] sepChar = new Char[] { sep };
				string[] items = s.Split(sepChar);
	
				DateTime[] values = new DateTime[items.Length];
				TypeConverter converter = TypeDescriptor.GetConverter(typeof(DateTime));
				for(int i = 0; i < values.Length; i++) 
				{
					values[i] = (DateTime) converter.ConvertFromString(context, culture, items[i]);
				}
    
				// Only exactly two tokens make a range; any other count falls through to the base
				// converter, which rejects strings.
				if(values.Length == 2)
					return new DateRange(values[0],values[1]);
			}
			return base.ConvertFrom(context, culture, value);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if(destinationType == null)
				throw new ArgumentNullException("destinationType");

			if(destinationType == typeof(string) && value is DateRange) 
			{
				DateRange dr = (DateRange)value;
				if(culture == null)
					culture = CultureInfo.CurrentCulture;

				// Separator plus a space, so the output splits back into two tokens in
				// ConvertFrom.
				string sep = culture.TextInfo.ListSeparator + ' ';
				TypeConverter converter = TypeDescriptor.GetConverter(typeof(DateTime));
				string[] itemTokens = new String[] {
                          converter.ConvertToString(context, culture, dr.Start),
                          converter.ConvertToString(context, culture, dr.End) };
				return String.Join(sep, itemTokens);
			} 
			if(destinationType == typeof(InstanceDescriptor) && value is DateRange) 
			{
				DateRange dr = (DateRange)value;
				Type[] ctorTypes = new Type[]{typeof(DateTime), typeof(DateTime)};
				// Uses the (DateTime, DateTime) constructor, so the serialized code is the
				// equivalent of new DateRange(start, end).
				ConstructorInfo ctor = typeof(DateRange).GetConstructor(ctorTypes);
				if(ctor != null) 
				{
					object[] CtorParams = new object[]{dr.Start, dr.End};
					return new InstanceDescriptor(ctor, CtorParams);
				}
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}

		public override object CreateInstance(ITypeDescriptorContext context, System.Collections.IDictionary propertyValues)
		{
			// Called by the property grid after a sub-property edit, since
			// GetCreateInstanceSupported returns true; both keys must hold DateTime values or the
			// casts throw.
			return new DateRange((DateTime) propertyValues["Start"], 
                                (DateTime) propertyValues["End"]); 
		}

		public override bool GetCreateInstanceSupported(ITypeDescriptorContext context) 
		{
			return true;
		}

		public override PropertyDescriptorCollection GetProperties(ITypeDescriptorContext context, object value, Attribute[] attributes)
		{
			PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties(typeof(DateRange), attributes);		
			// Lists Start before End in the grid instead of alphabetical order.
			string[] sortOrder = new string[]{ "Start" , "End" };
			return pdc.Sort(sortOrder);
		}

		public override bool GetPropertiesSupported(ITypeDescriptorContext context) 
		{
			return true;
		}
	}
}
