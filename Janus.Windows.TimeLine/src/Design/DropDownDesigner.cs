/*
 * Modal settings dialog for a Calendar. Assigning Calendar places the live control on the form as
 * a preview and binds it to the property grid, so grid edits change that calendar directly. On
 * load, the license checkbox is set from the calendar's LicenseMessageShown flag and that flag is
 * captured. Checkbox toggles write through to the calendar while the dialog is open, and on close
 * the captured value is written back and the calendar is detached from the form.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace Janus.Windows.TimeLine.Design
{
	public class DropDownDesigner : System.Windows.Forms.Form
	{
	    private System.Windows.Forms.PropertyGrid pgSettings;
		private System.ComponentModel.Container components = null;
	    private System.Windows.Forms.Button btnOk;
        private System.Windows.Forms.CheckBox chkLicenseMessage;
        private Calendar calendar = null;
        private bool bLicenseMessageShown = false;

		public DropDownDesigner()
		{
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
		    if( disposing )
			{
			    if (components != null) 
				{
				    components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

	    public Calendar Calendar
        {
		    get { return this.calendar; }
		    set {
		        this.calendar = value;
				if (this.calendar != null) 
				{
				    this.calendar.Location = new Point(15, 35);
				    this.Controls.Add(this.calendar);
				    this.pgSettings.PropertySort = System.Windows.Forms.PropertySort.Alphabetical;
				    this.pgSettings.SelectedObject = this.calendar;
				}
			}
		}

#region Windows Form Designer generated code

		private void InitializeComponent()
		{
			this.pgSettings = new System.Windows.Forms.PropertyGrid();
			this.btnOk = new System.Windows.Forms.Button();
			this.chkLicenseMessage = new System.Windows.Forms.CheckBox();
			this.SuspendLayout();
			this.pgSettings.CommandsVisibleIfAvailable = true;
			this.pgSettings.LargeButtons = false;
			this.pgSettings.LineColor = System.Drawing.SystemColors.ScrollBar;
			this.pgSettings.Location = new System.Drawing.Point(300, 8);
			this.pgSettings.Name = "pgSettings";
			this.pgSettings.Size = new System.Drawing.Size(264, 284);
			this.pgSettings.TabIndex = 0;
			this.pgSettings.Text = "pgSettings";
			this.pgSettings.ViewBackColor = System.Drawing.SystemColors.Window;
			this.pgSettings.ViewForeColor = System.Drawing.SystemColors.WindowText;
			this.btnOk.Location = new System.Drawing.Point(480, 308);
			this.btnOk.Name = "btnOk";
			this.btnOk.Size = new System.Drawing.Size(80, 20);
			this.btnOk.TabIndex = 1;
			this.btnOk.Text = "&Ok";
			this.btnOk.Click += new System.EventHandler(this.BtnOkClick);
			this.chkLicenseMessage.Location = new System.Drawing.Point(16, 8);
			this.chkLicenseMessage.Name = "chkLicenseMessage";
			this.chkLicenseMessage.Size = new System.Drawing.Size(188, 20);
			this.chkLicenseMessage.TabIndex = 2;
			this.chkLicenseMessage.Text = "Do not show license message";
			this.chkLicenseMessage.CheckedChanged += new System.EventHandler(this.ChkLicenseMessageCheckedChanged);
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 14);
			this.ClientSize = new System.Drawing.Size(574, 336);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
										  this.chkLicenseMessage,
										  this.btnOk,
										  this.pgSettings});
			this.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "DropDownDesigner";
			this.Text = "DropDownDesigner";
			this.Load += new System.EventHandler(this.DropDownDesignerLoad);
			this.Closed += new System.EventHandler(this.DropDownDesignerClosed);
			this.ResumeLayout(false);

		}
#endregion

		private void DropDownDesignerClosed(object sender, System.EventArgs e)
		{
		    // Removing the calendar takes it out of the form's child controls, so disposing the
		    // form later does not dispose the calendar too.
		    if (this.Controls.Contains(calendar)) {
		        calendar.LicenseMessageShown = this.bLicenseMessageShown;
		        this.Controls.Remove(calendar);
		    }
		}

		private void BtnOkClick(object sender, System.EventArgs e)
		{
			this.Close();
		}

		/// <summary>
		/// Calendar must be assigned before the form loads, because this handler dereferences it.
		/// </summary>
		private void DropDownDesignerLoad(object sender, System.EventArgs e)
		{
			if(!new TimeLineLicenseProvider.LicenseParser(false).IsValid)
				this.chkLicenseMessage.Enabled = false;
			else if (this.calendar.LicenseMessageShown)
			    this.chkLicenseMessage.Checked = this.calendar.LicenseMessageShown;
			this.bLicenseMessageShown = this.calendar.LicenseMessageShown;
		}

		private void ChkLicenseMessageCheckedChanged(object sender, System.EventArgs e)
		{
			this.calendar.LicenseMessageShown = this.chkLicenseMessage.Checked;
		}
	}
}
