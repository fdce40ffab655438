/*
 * A small form that asks for an evaluation serial number, with a label, a text box and OK and
 * Cancel buttons. The Key property reads and writes the text box contents. When a button is
 * clicked, its DialogResult becomes the form's result. Enter and Escape map to the buttons through
 * AcceptButton and CancelButton. A caller shows the form with ShowDialog, checks for
 * DialogResult.OK and then reads Key.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.ExplorerBar.Design
{
	internal class JNSD : Form
	{
		private TextBox txtKey;
		private Label lbl;
		private Button okBtn;
		private Button cancelBtn;

		public JNSD()
		{
			this.txtKey = new TextBox();
			this.lbl = new Label();
			this.okBtn = new Button();
			this.cancelBtn = new Button();
			// Layout is suspended while the controls are placed and resumed without forcing an
			// immediate layout pass.
			SuspendLayout();
			txtKey.Location = new Point( 12, 32 );
			txtKey.Name = "txtKey";
			txtKey.Size = new Size( 256, 20 );
			txtKey.TabIndex = 0;
			txtKey.Text = "";
			lbl.AutoSize = true;
			lbl.Location = new Point( 8, 8 );
			lbl.Name = "lbl";
			lbl.Size = new Size(262, 13);
			lbl.TabIndex = 1;
			lbl.Text = "Please enter your Evaluation Serial Number for the Janus ExplorerBar";
			okBtn.DialogResult = DialogResult.OK;
			okBtn.Location = new Point( 108, 60 );
			okBtn.Name = "okBtn";
			okBtn.Size = new Size( 80, 24 );
			okBtn.TabIndex = 2;
			okBtn.Text = "OK";
			okBtn.Click += new EventHandler(this.HandleOkBtnClick);
			cancelBtn.DialogResult = DialogResult.Cancel;
			cancelBtn.Location = new Point( 192, 60 );
			cancelBtn.Name = "cancelBtn";
			cancelBtn.Size = new Size( 80, 24 );
			cancelBtn.TabIndex = 3;
			cancelBtn.Text = "Cancel";
			cancelBtn.Click += new EventHandler(this.HandleCancelBtnClick);
			AcceptButton = this.okBtn;
			this.AutoScaleBaseSize = new Size( 5, 13 );
			this.CancelButton = this.cancelBtn;
			this.ClientSize = new Size( 280, 89 );
			this.Controls.AddRange(
				new Control[] {
								  this.cancelBtn,
								  this.okBtn,
								  this.lbl,
								  this.txtKey} );
			this.Name = "JNSD";
			this.Text = "Evaluation Serial Number";
			ResumeLayout( false );
		}

		public string Key
		{
			get{return this.txtKey.Text;}
			set{this.txtKey.Text = value;}
		}

		private void HandleOkBtnClick(object sender, System.EventArgs e)
		{
			// Closing explicitly also ends the form when it is shown modelessly, where a button's
			// DialogResult alone would not close it.
			this.Close();
		}

		private void HandleCancelBtnClick(object sender, System.EventArgs e)
		{
			this.Close();
		}
	}
}
