/*
 * Drop-down editor that lets a format condition, group or group header total pick one of its
 * TimeLine's fields from a list. EditValue finds the TimeLine through the edited instance and
 * fills a new ListBox through LoadValuesToListBox. It then blocks in DropDownControl until the
 * mouse-up handler closes it, and returns the selected entry's field. A trailing "(None)" entry,
 * which yields null, appears only for a format condition's Field property.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;

namespace Janus.Windows.TimeLine.Design
{
	[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
	public class FieldEditor : UITypeEditor
	{
	    private IWindowsFormsEditorService editorService = null;
		
		public FieldEditor()
		{
		}

		/// <summary>
		/// Fill the listbox with the possible values.
		/// </summary>
		void LoadValuesToListBox(TimeLine datasource, TimeLineField value, ListBox listBox, bool none)
		{
			// Stays -1 when no field equals the current value.
			int index = -1;
		    if (datasource != null)
		    {
		        foreach (TimeLineField field in datasource.Fields)
				{
				    listBox.Items.Add(new ObjectName(field, "\"" + field.Key + "\" (" + field.Key + ")"));
				    if (field == value)
				        index = listBox.Items.Count - 1;
				}
		    }
		    // Adds the none field.
		    if (none)
				listBox.Items.Add(new ObjectName(null, "(None)"));
		    // Example: with fields A, B, C and value B, index 1 is selected. With value null and
		    // none set, the list is A, B, C, (None) and index 3 is selected. With none unset,
		    // nothing is selected, and EditValue turns that into null.
		    if (index == -1)
		    {
		        if (none)
					listBox.SelectedIndex = listBox.Items.Count - 1;
		    }
		    else
		        listBox.SelectedIndex = index;

		    listBox.BorderStyle = System.Windows.Forms.BorderStyle.None;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
		    if (context != null && context.Instance != null && provider != null)
			{
			    editorService = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
			    if (editorService != null)
				{
				    bool bNone = false;
				    TimeLine tl = null;
				    if (context.Instance is TimeLineFormatCondition) {
				        if (context.PropertyDescriptor.Name == "Field")
							bNone = true;
				        tl = ((TimeLineFormatCondition)context.Instance).TimeLine;
				    }
				    else if (context.Instance is TimeLineGroup)
				        tl = ((TimeLineGroup)context.Instance).TimeLine;
				    else if (context.Instance is TimeLineGroupHeaderTotal)
				        tl = ((TimeLineGroupHeaderTotal)context.Instance).TimeLine;
				    else
				        return value;
				    ListBox listBox = new ListBox();
				    listBox.MouseUp += new MouseEventHandler(OnListBoxMouseUp);
				    this.LoadValuesToListBox(tl, (TimeLineField)value, listBox, bNone);
				    editorService.DropDownControl(listBox);
				    // No selection yields null, and the (None) entry also yields null through its
				    // null Object.
				    if (listBox.SelectedIndex == -1)
				        value = null;
				    else
				        value = ((ObjectName)listBox.SelectedItem).Object;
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
		void OnListBoxMouseUp(object sender, MouseEventArgs e)
		{
		    // Any mouse-up in the list closes the drop-down, committing whatever item is then
		    // selected.
		    if (editorService != null)
				editorService.CloseDropDown();
		}
	}
}
