/*
 * Hosts a borderless multiline TextBox that fills the control and is used to edit a
 * ScheduleAppointment's text in place inside a Schedule. Key events from the inner box are passed
 * on as this control's own key events. Enter, Tab and Escape are caught in ProcessDialogKey and
 * turned into commit, row-move or cancel calls on the owning Schedule. The constructor must run
 * InitializeComponents before it touches the TextBox, because the box is created there.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.Schedule 
{ 
	internal class AppointmentTextEditor : Control
	{
		private System.ComponentModel.Container components = null;	
		public TextBox solteza_vTextbox = null;
		public Schedule solteza_schedule=null;
		public ScheduleAppointment solteza_Appointment=null;
		
		/// <summary>
		/// The editor font comes from the schedule, called with a null argument. When
		/// useDefaultMenu is false, an empty ContextMenu replaces the TextBox's built-in edit menu,
		/// so it offers no items.
		/// </summary>
		internal AppointmentTextEditor(Schedule schedule,ScheduleAppointment app,bool useDefaultMenu)
		{
			InitializeComponents();   
			solteza_schedule=schedule;
			solteza_vTextbox.Font=solteza_schedule.GetEditorFont(null);
			if (!useDefaultMenu)
			{
				solteza_vTextbox.ContextMenu=new ContextMenu();
			}
			solteza_Appointment=app;
		}
	
		/// <summary>
		/// The TextBox is disposed and cleared whatever the value of disposing, before base
		/// disposal. The null check keeps a second Dispose call from touching it again.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if( solteza_vTextbox != null)
			{ solteza_vTextbox.Dispose(); solteza_vTextbox = null; } 	
		
			if( disposing )
			{	// Release the designer object	
				if (components != null) { components.Dispose(); }	
			}
			
		
			// Call the parent's Dispose method
			base.Dispose( disposing );
		}

		/// <summary>
		/// A dialog catch is used instead of normal overrides for the various
		/// key events that happen in a textbox. This is particularly useful because 
		/// you can manipulate keys that the textbox aren't aware of handling.
		/// </summary>
		/// <param name="keyData">The keys (or key) that were/was pressed</param>
		/// <returns>User-set control behaviour</returns>
		protected override  bool ProcessDialogKey(Keys keyData)
		{
			// Enter commits the edit instead of adding a newline, even though the box is
			// multiline. Returning true stops any further key handling.
			if (keyData == Keys.Enter) 
			{
				solteza_schedule.CommitAppointmentEditor();
			
				return true;
			}
			// Tab and Shift+Tab are handled only when the schedule accepts tabs. If
			// SelectNextAppRow moves to another row, the key is consumed. Otherwise the edit is
			// committed and the key still falls through to the base handling below.
			if (keyData == Keys.Tab || keyData == (Keys.Tab | Keys.Shift)) 
			{
				if (solteza_schedule.AcceptsTab) 
				{
					if (solteza_schedule.SelectNextAppRow(keyData)) {	return true; }
					
					solteza_schedule.CommitAppointmentEditor();
				}
			}
			// Escape passes the appointment this editor was built for to the schedule, which
			// cancels the edit.
			if (keyData == Keys.Escape)
			{
				solteza_schedule.CancelAppointmentEditor(solteza_Appointment);
				return true;
			}
		
			return base.ProcessDialogKey( keyData);
		}
	
		/// <summary>
		/// The control starts with empty bounds and a zero-size TextBox. Real sizes arrive later
		/// through OnResize.
		/// </summary>
		private void InitializeComponents()
		{
			components = new System.ComponentModel.Container();
			// Set the controls size to 0
			this.Bounds = Rectangle.Empty;
			//
			// solteza_vTextbox
			//
			solteza_vTextbox = new TextBox() as TextBox;
			solteza_vTextbox.TabIndex = 0;
			this.Controls.Add(solteza_vTextbox);
			solteza_vTextbox.AutoSize = false;
			solteza_vTextbox.BorderStyle = System.Windows.Forms.BorderStyle.None;
			solteza_vTextbox.Location = new Point(0, 0);
			solteza_vTextbox.Multiline = true;
			solteza_vTextbox.Name = "solteza_vTextbox";
			solteza_vTextbox.Size = new System.Drawing.Size(0, 0);
			solteza_vTextbox.Text = "";
			// Passing on the three key events lets handlers attached to this control see
			// keystrokes typed into the TextBox.
			solteza_vTextbox.KeyDown +=new System.Windows.Forms.KeyEventHandler(this.solteza_vTextbox_KeyDown);
			solteza_vTextbox.KeyPress +=new System.Windows.Forms.KeyPressEventHandler(this.solteza_vTextbox_KeyPress);
			solteza_vTextbox.KeyUp +=new System.Windows.Forms.KeyEventHandler(this.solteza_vTextbox_KeyUp);
		}
	

		/// <summary>
		/// Each resize stretches the TextBox over the client area, moves the caret to the end of
		/// the text and scrolls it into view.
		/// </summary>
		protected override void OnResize(EventArgs e) 
		{
			base.OnResize(e);
			solteza_vTextbox.Bounds = this.ClientRectangle;
			solteza_vTextbox.SelectionStart = solteza_vTextbox.Text.Length ;
			solteza_vTextbox.ScrollToCaret();
			
			solteza_vTextbox.CharacterCasing = CharacterCasing.Normal;
		}
	
		private void solteza_vTextbox_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			this.OnKeyDown(e);
		}

		private void solteza_vTextbox_KeyPress(object sender, System.Windows.Forms.KeyPressEventArgs e)
		{
		
			this.OnKeyPress (e);
		}

		private void solteza_vTextbox_KeyUp(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			this.OnKeyUp(e);
		}
	}
}
