/*
 * Modal editor for filter condition properties. It edits a clone of the current condition in a
 * FilterConditionDesigner that is bound to the TimeLine of the edited instance. The new condition
 * replaces the old one only when the dialog ends with OK; otherwise the original value comes back
 * untouched.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel.Design.Serialization;

namespace Janus.Windows.TimeLine.Design
{
	[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
	public class FilterConditionEditor : UITypeEditor
	{
		public FilterConditionEditor()
		{
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
		    if (context != null && context.Instance != null && provider != null)
			{
			    TimeLineFilterCondition cond = (TimeLineFilterCondition)value;
			    // Cloning keeps dialog edits off the original until the user confirms. A null
			    // condition opens the dialog empty.
			    if (cond != null)
			        cond = (TimeLineFilterCondition)cond.Clone();
			    FilterConditionDesigner designerForm = new FilterConditionDesigner();
			    designerForm.SetValue(cond);
			    // The cast assumes the edited instance implements ITimeLineOwner.
			    designerForm.SetTimeLine((ITimeLineOwner)context.Instance);
			    designerForm.Text = context.PropertyDescriptor.Name;
			    designerForm.ShowDialog();
			    if (designerForm.DialogResult == DialogResult.OK)
			        value = designerForm.GetValue();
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
