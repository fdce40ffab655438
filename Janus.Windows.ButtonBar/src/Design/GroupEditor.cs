using System;
using System.Drawing.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms.Design;
using System.Windows.Forms;

namespace Janus.Windows.ButtonBar.Design
{
	/// <summary>
	/// An editor for Buttonbar groups
	/// </summary>
	public class GroupEditor: UITypeEditor
	{
		/// <summary>
		/// Constructor
		/// </summary>
		public GroupEditor()
		{
		}
		
		/// <summary>
		/// The editor service for windows forms
		/// </summary>
		private IWindowsFormsEditorService editorService = null;

		/// <summary>
		/// Overridden <see cref="UITypeEditor.EditValue(ITypeDescriptorContext, IServiceProvider, object)"/> to show Updated value
		/// </summary>
		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value) 
		{
			if (context != null && context.Instance != null && provider != null) 
			{
				
				editorService = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
				if (editorService != null) 
				{
					GroupsDesigner designer=new GroupsDesigner();
					// The instance being edited must be a ButtonBar, or this cast throws.
					designer.ButtonBar=(ButtonBar)context.Instance;					
					// Update the Component
					IComponentChangeService componentChangeService = (IComponentChangeService)provider.GetService(typeof(IComponentChangeService));
					// The descriptor is looked up on the ButtonBar being edited.
					// The host still receives the instance that changed.
					PropertyDescriptor propDesc = TypeDescriptor.GetProperties(context.Instance)["Groups"];
					if (componentChangeService != null) 
					{
						componentChangeService.OnComponentChanging(context.Instance, propDesc);
					}
					editorService.ShowDialog(designer);
					if (componentChangeService != null) 
					{
						componentChangeService.OnComponentChanged(context.Instance, propDesc, null, ((ButtonBar)context.Instance).Groups);					
					}
				}
				
			}
			// The original value is returned, because the groups were edited in place on the
			// instance.
			return value;
		}
		
		/// <summary>
		/// Override the <see cref="UITypeEditor.GetEditStyle(ITypeDescriptorContext)"/>.
		/// </summary>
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
