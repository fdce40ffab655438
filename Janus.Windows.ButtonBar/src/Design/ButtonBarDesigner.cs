using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.Design;
namespace Janus.Windows.ButtonBar.Design
{
	/// <summary>
	/// Summary description for ButtonBarControlDesigner.
	/// </summary>
	public class ButtonBarDesigner : ParentControlDesigner
	{
		/// <summary>
		/// Windows message sent when the left mouse button is released
		/// </summary>
		private const int WM_LBUTTONUP = 0x0202;

		/// <summary>
		/// Constructor
		/// </summary>
		public ButtonBarDesigner()
		{
			
		}

		/// <summary>
		/// Overridden <see cref="ParentControlDesigner.Initialize"/>
		/// </summary>
		public override void Initialize(IComponent component) 
		{
			// The base call must come first, since it attaches the designer to the component that
			// Control returns below.
			base.Initialize(component);
			// Lets controls be dragged onto the bar while it is being designed.
			EnableDragDrop(true);
			DrawGrid = false;
		}

		
		/// <summary>
		/// Only an exact ButtonBarContainerControl may be dropped in; a subclass of it fails this
		/// type test and is refused.
		/// </summary>
		public override bool CanParent(Control control)
		{
			if (control.GetType() == typeof(ButtonBarContainerControl))
			{
				return true;
			}
			else
			{
				return false;
			}
		}

		/// <summary>
		/// Override the Verbs property so we can add our 
		/// custom verbs for this designer.
		/// </summary>
		public override DesignerVerbCollection Verbs 
		{
			// A new collection is built on every read, so each verb is bound to this designer
			// instance.
			get 
			{
				DesignerVerb[] customVerbs = 
					new DesignerVerb[]
				{
					new DesignerVerb("Groups Editor", new EventHandler(GroupsEditor)),
					new DesignerVerb("AutoFormat", new EventHandler(EditAutoFormat)),
					new DesignerVerb("Add Group", new EventHandler(AddGroup)),
					new DesignerVerb("Add Item", new EventHandler(AddItem)),
					new DesignerVerb("About", new EventHandler(DesignerVerbAbout))
				};

				return new DesignerVerbCollection(customVerbs);
			}
		}
		
		/// <summary>
		/// Shows the AutoFormat dialog of the button bar
		/// </summary>
		/// <param name="sender">the source sending the event</param>
		/// <param name="e">the EventArgs</param>
		private void EditAutoFormat(object sender, EventArgs e)
		{
			AutoFormatDialog dlg=new AutoFormatDialog();
			dlg.ButtonBar=(ButtonBar)Control;
			dlg.ShowDialog();
			if(dlg.DialogResult==DialogResult.OK)
			{
				// The property is looked up on the designer, not the control, and the old value is
				// passed as Color.Empty, so the host only learns that something changed.
				PropertyDescriptor descriptor = TypeDescriptor.GetProperties(this)["BackColor"];
				RaiseComponentChanging(descriptor);
				RaiseComponentChanged(descriptor, Color.Empty, ((ButtonBar)Control).BackColor);
			}
		}

		/// <summary>
		/// Shows the GroupsDesigner
		/// </summary>
		/// <param name="sender">the source sending the event</param>
		/// <param name="e">the EventArgs</param>
		private void GroupsEditor(object sender, EventArgs e)
		{
			GroupsDesigner dlg=new GroupsDesigner();
			dlg.ButtonBar=(ButtonBar)Control;
			dlg.ShowDialog();
			// Cancelling the dialog leaves the host unnotified, so any changes made before cancel
			// are not marked as edits.
			if(dlg.DialogResult==DialogResult.OK)
			{
				UpdateButtonBar();
			}
		}

		/// <summary>
		/// notifies the designer host that the control changed
		/// </summary>
		private void UpdateButtonBar()
		{
			PropertyDescriptor Descriptor = TypeDescriptor.GetProperties(Control)["AutoFormat"];
			// Control.Site must be non-null here; only the service itself is checked for null.
			IComponentChangeService ichangeServ=(IComponentChangeService)Control.Site.GetService(typeof(IComponentChangeService));
			if(ichangeServ!=null)
			{
				// The old and new values are placeholders; the call only marks the control as
				// changed so the designer serializes it again.
				ichangeServ.OnComponentChanged(Control,Descriptor,AlphaMode.Empty,AlphaMode.Opaque);
			}
		}
								
		/// <summary>
		/// Adds a new item to the selected group
		/// </summary>
		/// <param name="sender">the source sending the event</param>
		/// <param name="e">the EventArgs</param>		
		private void AddItem(object sender, System.EventArgs e)
		{
			ButtonBar ibb=(ButtonBar)Control;
			// With no group selected, a group is added first so the new item has somewhere to go.
			if( ibb.SelectedGroup==null)
			{
				AddGroup(sender,e);
			}
			ButtonBarItem ii=new ButtonBarItem("Item");
			// The existing items are copied into a list so GetTempKey can choose a key that none
			// of them already uses.
			ArrayList keys=new ArrayList(ibb.SelectedGroup.Items.Count);
			foreach(ButtonBarItem b in ibb.SelectedGroup.Items)
			{
				keys.Add(b);
			}
			
			ii.Key=DesignHelper.GetTempKey(typeof(ButtonBarItem),"Item",1,keys);

			ibb.SelectedGroup.Items.Add(ii);						
		}

		/// <summary>
		/// Adds a new group to the ButtonBarControl
		/// </summary>
		/// <param name="sender">the source sending the event</param>
		/// <param name="e">the EventArgs</param>
		private void AddGroup (object sender, System.EventArgs e)
		{			
			AddGroup();
		}


		/// <summary>
		/// aadds a new group to the ButtonBar
		/// </summary>
		private void AddGroup()
		{
			ButtonBar ButtonBarControl=(ButtonBar)Control;
			ButtonBarGroup igroup=new ButtonBarGroup("Group");
			ArrayList keys=new ArrayList(ButtonBarControl.Groups.Count);
			foreach(ButtonBarGroup g in ButtonBarControl.Groups)
			{
				keys.Add(g);
			}
			// The new group is given a key distinct from the current groups, starting the search
			// from 1.
			igroup.Key=DesignHelper.GetTempKey(typeof(ButtonBarGroup),"Group",1,keys);			
			ButtonBarControl.Groups.Add(igroup);
		}

		
		/// <summary>
		/// Shows about message
		/// </summary>
		/// <param name="sender">the source sending the event</param>
		/// <param name="e">the EventArgs</param>
		private void DesignerVerbAbout(object sender, System.EventArgs e)
		{			
			new AboutBox().ShowAbout((ButtonBar)Control);
		}

		/// <summary>
		/// Overridden WinProc to enable Selection change by Click
		/// </summary>
		/// <param name="msg"></param>
		protected override void WndProc(ref System.Windows.Forms.Message msg)
		{
		   // Left-button releases are used here to mimic clicks at design time; every other
		   // message goes straight to the base handler.
		   switch (msg.Msg) 
			{
				case WM_LBUTTONUP:
					ButtonBar buttonBar=(ButtonBar)Control;					
					// The message coordinates are ignored; the cursor position is mapped into bar
					// client coordinates instead.
					Point mousePoint = buttonBar.PointToClient(Cursor.Position);
					
					// Select the group whose header was hit.
					foreach(ButtonBarGroup bgroup in buttonBar.Groups)
					{
						if(bgroup.GetHeaderBounds().Contains(mousePoint))
						{
							buttonBar.SelectedGroup=bgroup;
						}
					}
					
					// Any failure from scrolling down or up is swallowed, so a click
					// can never break the designer.
					try
					{
						if(buttonBar.secondaryHelper.Bounds.Contains(mousePoint) && buttonBar.secondaryHelper.IsButtonVisible())
						{
							buttonBar.Updationgroups();
						}
						if(buttonBar.primaryHelper.Bounds.Contains(mousePoint) && buttonBar.primaryHelper.IsButtonVisible())
						{
							buttonBar.UpScroll();
						}
						
					}
					catch{}
					break;
				default:
					base.WndProc (ref msg);					
					return;
			}
		    // The base handler still runs after the custom handling, so the designer keeps its
		    // normal selection behaviour.
		    base.WndProc (ref msg);					
		}
	}
}
