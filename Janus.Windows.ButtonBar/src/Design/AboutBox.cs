/*
 * Builds a small fixed-border dialog in code that shows the control name and the value of
 * ButtonBar.GetButtonBarVersion, and shows it modally over the given bar.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.ButtonBar.Design
{
	/// <summary>
	/// The designer's About verb: a small window with the control's name and assembly version.
	/// </summary>
	internal class AboutBox : Form
	{
		internal void ShowAbout(ButtonBar buttonBar)
		{
			Label label = new Label();
			label.AutoSize = true;
			label.Location = new Point(12, 12);
			label.Text = "ButtonBar\nVersion " + ButtonBar.GetButtonBarVersion();
			Button ok = new Button();
			ok.Text = "OK";
			ok.DialogResult = DialogResult.OK;
			// The button sits 24 pixels below the label's preferred height, so a label 26 pixels
			// high puts it at y 50.
			ok.Location = new Point(12, label.PreferredHeight + 24);
			this.Text = "About ButtonBar";
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.ShowInTaskbar = false;
			this.AutoSize = true;
			this.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.StartPosition = FormStartPosition.CenterParent;
			this.AcceptButton = ok;
			this.Controls.Add(label);
			this.Controls.Add(ok);
			// Blocks until OK, which carries DialogResult.OK, or the window is closed; the form is
			// then disposed, so each About needs a new instance.
			this.ShowDialog(buttonBar);
			this.Dispose();
		}
	}
}
