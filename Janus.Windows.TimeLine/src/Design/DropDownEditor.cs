/*
 * Opens DropDownDesigner as a modal dialog on the edited TimeLine's DropDownCalendar, so all
 * editing happens in place on that calendar object. Afterwards it raises component changing and
 * changed notifications so the designer sees the TimeLine as modified. It then returns the
 * original value unchanged.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Drawing.Design;
using System.Reflection;
using System.Windows.Forms.Design;

namespace Janus.Windows.TimeLine.Design
{
public class DropDownEditor : UITypeEditor
{
    private IWindowsFormsEditorService editorService = null;	

    public DropDownEditor()
    {
    }

    public override object EditValue(ITypeDescriptorContext context, System.IServiceProvider provider, object value)
    {
	    if (context != null && context.Instance != null && provider != null)
	    {
		editorService = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
		if (editorService != null)
		    {
			 	DropDownDesigner m_DropDownDesigner = new DropDownDesigner();
		        // The cast assumes the instance being edited is a TimeLine.
		        m_DropDownDesigner.Calendar = ((Janus.Windows.TimeLine.TimeLine)context.Instance).DropDownCalendar;
		        editorService.ShowDialog(m_DropDownDesigner);
			    IComponentChangeService srv = (IComponentChangeService)provider.GetService(typeof(IComponentChangeService));
		        // Without the change service the edits still apply to the calendar, but no change
		        // notification is raised.
		        if (srv != null) {
		            PropertyDescriptor pd = TypeDescriptor.GetProperties(this)["Calendar"];
		            srv.OnComponentChanging(context.Instance, pd);
		            srv.OnComponentChanged(context.Instance, pd, null, ((Janus.Windows.TimeLine.TimeLine)context.Instance).DropDownCalendar);
		        }
			}
	    }
		return value;
    }

    public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
    {
	    if (context != null && context.Instance != null)
	    {
		return UITypeEditorEditStyle.Modal;
	    }
	    return base.GetEditStyle(context);
    }
}
}
