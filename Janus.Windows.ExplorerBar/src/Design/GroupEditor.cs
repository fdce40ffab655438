using System;
using System.Drawing.Design;
using System.Windows.Forms.Design;
using System.ComponentModel.Design;
using System.ComponentModel;

namespace Janus.Windows.ExplorerBar.Design
{
    /// <summary>
    /// Defines a floating UITypeEditor class for the Groups collection.
    /// </summary>
    public class GroupEditor : UITypeEditor
    {
        /// <summary>
        /// Set again on each edit from the provider passed in; the instance does not reuse it
        /// across edits.
        /// </summary>
        private IWindowsFormsEditorService edSvc = null;

        /// <summary>
        /// Called by the PropertyGrid to show a custom dialog for editing the Groups collection.
        /// </summary>
        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            // Edits only when there is a real control instance, so a missing context leaves the
            // value untouched.
            if (context != null && context.Instance != null && provider != null)
            {
                // Access the Property Browser's UI display service
                this.edSvc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));

                if (this.edSvc != null)
                {
                    // Create an instance of the UI editor form and assign
                    // the control being edited.
                    GroupsDesigner grout = new GroupsDesigner();
                    // The dialog changes the control's Groups directly, so the value returned
                    // afterwards is the same object that came in.
                    grout.ExplorerBar = (ExplorerBar)context.Instance;

                    IComponentChangeService changeSvc =
                           (IComponentChangeService)provider.GetService(typeof(IComponentChangeService));
                    // The Groups descriptor of the ExplorerBar being edited, as ButtonBar's GroupEditor looks it up
                    PropertyDescriptor desc = TypeDescriptor.GetProperties(context.Instance)["Groups"];
                    if (changeSvc != null)
                    {
                        // Alert the design host that you're about to make changes
                        changeSvc.OnComponentChanging(context.Instance, desc);
                    }

                    // Display the UI editor dialog
                    this.edSvc.ShowDialog(grout);

                    // The change is reported after the dialog closes, so the designer can mark the
                    // form dirty and serialize the new groups.
                    if (changeSvc != null)
                    {
                        // Notify the design host that the Groups collection has changed
                        changeSvc.OnComponentChanged(context.Instance, desc, null, ((ExplorerBar)context.Instance).Groups);
                    }             
                }
            }
            return value;
        }

        /// <summary>
        /// Gets the editor style used the by EditValue method.
        /// </summary>
        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            if (context != null && context.Instance != null)
            {
                // Opens a modal dialog instead of a drop-down, which matches ShowDialog in
                // EditValue.
                return UITypeEditorEditStyle.Modal;
            }
            return base.GetEditStyle(context);            
        }
    }
}
