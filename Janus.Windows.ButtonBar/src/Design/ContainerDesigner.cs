using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Windows.Forms.Design.Behavior;

namespace Janus.Windows.ButtonBar.Design
{
	/// <summary>
	/// Summary description for ContainerDesigner.
	/// </summary>
	public class ContainerDesigner : ParentControlDesigner
	{
		/// <summary>
		/// Constructor
		/// </summary>
		public ContainerDesigner()
		{
		}

		/// <summary>
		/// Overridden <see cref="ControlDesigner.SelectionRules"/>
		/// </summary>
		public override SelectionRules SelectionRules
		{
			// Only the bottom edge has a grab handle, so the container can change height but
			// cannot be moved or widened.
			get 
			{
				// Visible and sizeable at the bottom only
				return  SelectionRules.Visible | SelectionRules.BottomSizeable;
			}
		}

		/// <summary>
		/// Overridden <see cref="ParentControlDesigner.Initialize"/>
		/// </summary>
		public override void Initialize(IComponent component) 
		{
			base.Initialize(component);
			// The grid is shown here, unlike on the button bar itself, where it is turned off.
			DrawGrid = true;
		}

	}
}
