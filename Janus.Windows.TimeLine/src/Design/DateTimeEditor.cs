/*
 * Lets a property grid pick a date from a drop-down Calendar. EditValue opens a new calendar set
 * to the current value, blocks inside DropDownControl, and returns the calendar's date once the
 * drop-down closes. The mouse handler uses the same service and calendar fields as EditValue, and
 * it closes the drop-down only when a click lands on a day.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel.Design.Serialization;
using System.Globalization;

namespace Janus.Windows.TimeLine.Design
{
	[EditorBrowsable(EditorBrowsableState.Advanced)]
	public class DateTimeEditor : UITypeEditor
	{
	    private IWindowsFormsEditorService editorService;
        private Calendar calendar;
		
		public DateTimeEditor()
		{
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
		    if (context != null && context.Instance != null && provider != null)
			{
			    editorService = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
			    if (editorService != null)
				{
				    calendar = new Calendar();
				    calendar.MouseUp += new MouseEventHandler(OnCalendarMouseUp);
				    calendar.BorderStyle = BorderStyle.None;
				    // The cast requires the edited value to be a DateTime.
				    calendar.CurrentDate = (DateTime)value;
				    editorService.DropDownControl(calendar);
				    value = calendar.CurrentDate;
				    return value;
				}
			}
			return value;
		}

		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
		    if (context != null && context.Instance != null)
			{
			    return UITypeEditorEditStyle.DropDown;
			}
			return base.GetEditStyle(context);
		}

		private void OnCalendarMouseUp(object sender, MouseEventArgs e)
		{
		    // A click outside any day cell leaves the drop-down open.
		    if (editorService != null && calendar.GetDayInfoAt(e.X, e.Y, false) != null)
				editorService.CloseDropDown();
		}
	}
}
