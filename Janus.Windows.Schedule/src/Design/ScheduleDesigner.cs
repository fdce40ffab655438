/*
 * Adds three design-time verbs to a Schedule control: open the editor dialog, re-read its fields,
 * and run a wizard. The two verbs that can change the control end in ForceRepaint, which reports a
 * BackColor change so the designer marks the control modified and redraws it.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;
using System.Windows.Forms.Design;
using System.Windows.Forms;
using System.Drawing;

namespace Janus.Windows.Schedule.Design
{
	public class ScheduleDesigner : ControlDesigner
	{
		public ScheduleDesigner()
		{
		}

		public override DesignerVerbCollection Verbs
		{
			get
			{
				// A new collection of new verbs is built each time the property is read.
				DesignerVerb[] verbs = new DesignerVerb[3];

				verbs[0] = new DesignerVerb( "Editor...", new EventHandler( GeneralProperties_Click ) );
				verbs[1] = new DesignerVerb( "Refresh...", new EventHandler( Refresh ) );
				verbs[2] = new DesignerVerb( "Wizards", new EventHandler( Wizard ) );

				return new DesignerVerbCollection( verbs );
			}
		}

		// Verbs

		private void Refresh( object sender, EventArgs e )
		{
			// Does nothing when the designed control is not a Schedule.
			if ( Control is Schedule )
			{
				Schedule manager = (Schedule)Control;

				// Asks only when fields already exist. No default button is given, so the first
				// one, Yes, is the default.
				if ( manager.Fields.Count > 0 && MessageBox.Show(
					"This process will recreate the list of properties for this schedule" +
					" by enumerating the properties in the database instead of using cached information. You may find missing properties or properties" +
					" that exist in the database but do not exist in the schedule. To continue, click 'Yes'.",
					"Retrieve...", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation ) == DialogResult.No )
					return;

				manager.RetrieveFields();
				ForceRepaint();
			}
		}

		private void Wizard( object sender, EventArgs e )
		{
			new ScheduleWizard().Execute( (Schedule)Control );
		}

		private void GeneralProperties_Click( object sender, EventArgs e )
		{
			try
			{
				ScheduleEditorDialog frm = new ScheduleEditorDialog();
				// Worker blocks in ShowDialog, so DialogResult below is read after the dialog has
				// closed.
				frm.Worker( (Schedule)Control );

				if ( frm.DialogResult == DialogResult.OK )
				{
					ForceRepaint();
				}
			}
			catch ( Exception ex )
			{
				// Any failure while creating or running the dialog is shown as the full exception
				// text instead of propagating to the designer.
				MessageBox.Show( ex.ToString() );
			}
		}

		// Helpers

		private void ForceRepaint()
		{
			// Raises changing and changed for BackColor with Color.Empty as the old value. The
			// property itself is not changed, but the designer treats the component as modified.
			PropertyDescriptor backColorPropertyDescriptor = TypeDescriptor.GetProperties( Control )["BackColor"];
			RaiseComponentChanging( backColorPropertyDescriptor );
			RaiseComponentChanged( backColorPropertyDescriptor, Color.Empty, Control.BackColor );
		}
	}
}
