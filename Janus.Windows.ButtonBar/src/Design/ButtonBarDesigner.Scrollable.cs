/*
 * Supplies design-time behavior for a ButtonBar. It offers designer verbs for editing groups and
 * for switching group appearance or orientation. A window procedure hook refreshes the control
 * when a command message signals a collection change. Each verb casts Component to ButtonBar,
 * announces the change through IComponentChangeService before and after touching the control, and
 * sets one property, so the designer host can track the edit for undo and code serialization.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Windows.Forms.Design;


namespace Janus.Windows.ButtonBar.Design
{
	/// <summary>
	/// Provides design-time support for the ButtonBar control.
	/// </summary>
	[ComVisible(false)]
	internal class ButtonBarDesigner : ScrollableControlDesigner
	{
		#region  Constants

		/// <summary>
		/// WM_COMMAND is the Win32 command message; only those carrying COLLECTION_CHANGE as wParam
		/// trigger the refresh in WndProc.
		/// </summary>
		private const int WM_COMMAND = 0x0111;
		private const int COLLECTION_CHANGE = 42;

		#endregion

		#region  Constructors

		public ButtonBarDesigner()
		{

		}

		#endregion

		#region Methods

		/// <summary>
		/// Requests the verbs supported
		/// </summary>
		public override DesignerVerbCollection Verbs
		{
			get
			{
				// A new collection is built on every read; "3D Appearance" maps to
				// GroupAppearance.Office2003, not to a separate 3D value.
				DesignerVerbCollection verbs = new DesignerVerbCollection();
				verbs.Add(new DesignerVerb("Edit Groups..." , new EventHandler(this.EditButtonBarVerb)));
				verbs.Add(new DesignerVerb("3D Appearance" , new EventHandler(this.Set3DAppearanceButtonBarVerb)));
				verbs.Add(new DesignerVerb("Flat Appearance" , new EventHandler(this.SetFlatAppearanceButtonBarVerb)));
				verbs.Add(new DesignerVerb("Orientation Horizontal" , new EventHandler(this.SetOrientationHorizontalButtonBarVerb)));
				verbs.Add(new DesignerVerb("Orientation Vertical" , new EventHandler(this.SetOrientationVerticalButtonBarVerb)));
				return verbs;
			}
		}

		/// <summary>
		/// Processes the window messages sent to the designed control.
		/// </summary>
		/// <param name="m">The window message to process.</param>
		protected override void WndProc(ref System.Windows.Forms.Message m)
		{
			switch (m.Msg)
			{
				case WM_COMMAND:
					// Bounding rectangles are recalculated before invalidating, so the repaint
					// uses the new item layout.
					if (m.WParam.ToInt32()==COLLECTION_CHANGE)
					{
						((ButtonBar)this.Component).RecalcBoundingRects();
						((ButtonBar)this.Component).Invalidate();
					}
					break;
			}
			// Every message, including the handled command, still reaches the base designer.
			base.WndProc(ref m);
		}
		#endregion


		private void EditButtonBarVerb( object sender, EventArgs e )
		{
			ButtonBar control = (ButtonBar)this.Component;
			((IComponentChangeService)GetService(typeof (IComponentChangeService))).OnComponentChanging(control, null);
			// The modal groups dialog runs between the changing and changed notifications, so all
			// edits made in it are reported as one change to the control; the changed notice is
			// sent whatever the dialog returns.
			control.Groups.ShowDialog();
			((IComponentChangeService)GetService(typeof (IComponentChangeService))).OnComponentChanged(control, null, null, null);
		}

		private void Set3DAppearanceButtonBarVerb( object sender, EventArgs e )
		{
			ButtonBar control = (ButtonBar)this.Component;
			IComponentChangeService changeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
			// Changing is raised with no member descriptor, so the whole control is marked as
			// changing rather than GroupAppearance alone.
			changeService.OnComponentChanging(control, null);
			control.GroupAppearance = GroupAppearance.Office2003;
			changeService.OnComponentChanged(control, null, null, null);
		}

		private void SetFlatAppearanceButtonBarVerb( object sender, EventArgs e )
		{
			ButtonBar control = (ButtonBar)this.Component;
			IComponentChangeService changeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
			changeService.OnComponentChanging(control, null);
			control.GroupAppearance = GroupAppearance.Flat;
			changeService.OnComponentChanged(control, null, null, null);
		}

		private void SetOrientationHorizontalButtonBarVerb( object sender, EventArgs e )
		{
			ButtonBar control = (ButtonBar)this.Component;
			IComponentChangeService changeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
			changeService.OnComponentChanging(control, null);
			control.Orientation = ButtonBarOrientation.Horizontal;
			changeService.OnComponentChanged(control, null, null, null);
		}

		private void SetOrientationVerticalButtonBarVerb( object sender, EventArgs e )
		{
			ButtonBar control = (ButtonBar)this.Component;
			IComponentChangeService changeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
			changeService.OnComponentChanging(control, null);
			control.Orientation = ButtonBarOrientation.Vertical;
			changeService.OnComponentChanged(control, null, null, null);
		}
	}
}
