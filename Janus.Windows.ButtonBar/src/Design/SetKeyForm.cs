/*
 * Small modal dialog that edits one text key. The Key property reads and writes the text box. OK
 * and Cancel set the dialog result, answer Enter and Escape, and close the form.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
namespace Janus.Windows.ButtonBar.Design
{
	internal class SetKeyForm : Form
	{
		#region Members
		private System.Windows.Forms.TextBox txtKey;
		private System.Windows.Forms.Label lblKey;
		private System.Windows.Forms.Button btnOK;
		private System.Windows.Forms.Button btnCancel;
		#endregion
		#region Constructor
		public SetKeyForm()
		{
			InitializeComponent();
		}
		#endregion
		#region Layout
		private void InitializeComponent()
		{
			this.txtKey = new System.Windows.Forms.TextBox();
			this.lblKey = new System.Windows.Forms.Label();
			this.btnOK = new System.Windows.Forms.Button();
			this.btnCancel = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// txtKey
			// 
			this.txtKey.Location = new System.Drawing.Point(12, 32);
			this.txtKey.Name = "txtKey";
			this.txtKey.Size = new System.Drawing.Size(256, 20);
			this.txtKey.TabIndex = 0;
			this.txtKey.Text = "";
			// 
			// lblKey
			// 
			this.lblKey.AutoSize = true;
			this.lblKey.Location = new System.Drawing.Point(8, 8);
			this.lblKey.Name = "lblKey";
			this.lblKey.Size = new System.Drawing.Size(262, 13);
			this.lblKey.TabIndex = 1;
			this.lblKey.Text = "Key:";
			// 
			// btnOK
			// 
			this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.btnOK.Location = new System.Drawing.Point(108, 60);
			this.btnOK.Name = "btnOK";
			this.btnOK.Size = new System.Drawing.Size(80, 24);
			this.btnOK.TabIndex = 2;
			this.btnOK.Text = "OK";
			this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
			// 
			// btnCancel
			// 
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnCancel.Location = new System.Drawing.Point(192, 60);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(80, 24);
			this.btnCancel.TabIndex = 3;
			this.btnCancel.Text = "Cancel";
			this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
			// 
			// SetKeyForm
			// 
			this.AcceptButton = this.btnOK;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.CancelButton = this.btnCancel;
			this.ClientSize = new System.Drawing.Size(280, 89);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.btnCancel,
				this.btnOK,
				this.lblKey,
				this.txtKey});
			this.Name = "SetKeyForm";
			this.Text = "Set Key";
			this.ResumeLayout(false);
		}
		#endregion
		#region EventHandlers		
		private void btnOK_Click(object sender, System.EventArgs e)
		{
			this.Close();
		}
		private void btnCancel_Click(object sender, System.EventArgs e)
		{
			this.Close();
		}
		#endregion
		#region Properties
		public string Key
		{
			get { return txtKey.Text; }
			set { txtKey.Text = value; }
		}
		#endregion
	}
}
