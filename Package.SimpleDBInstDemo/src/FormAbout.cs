/*
 * Builds a fixed-size modal dialog from a PackageExecutor, showing in a read-only box the package
 * name, the target database and server, and whether the run makes a new database or upgrades one;
 * its single OK button closes it.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Package.SimpleDBInstDemo
{
	/// <summary>
	/// More Info: what the package installs and where it is about to go.
	/// </summary>
	internal class FormAbout : Form
	{
		public FormAbout(PackageExecutor packageExecutor)
		{
			TextBox textBoxInformation = new TextBox();
			textBoxInformation.Multiline = true;
			textBoxInformation.ReadOnly = true;
			textBoxInformation.Location = new Point(12, 12);
			textBoxInformation.Size = new Size(290, 100);
			textBoxInformation.Text = string.Format("Package: {0}\r\nDatabase: {1}\r\nServer: {2}\r\n{3}",
				PackageUtils.GetPackageName(), packageExecutor.DatabaseName, packageExecutor.ServerName,
				packageExecutor.MakeDatabase ? "Makes a new database." : "Upgrades an existing database.");
			Button buttonOK = new Button();
			buttonOK.Text = "OK";
			// Setting DialogResult makes a click close the dialog when it is shown modally.
			buttonOK.DialogResult = DialogResult.OK;
			buttonOK.Location = new Point(222, 120);
			Controls.Add(textBoxInformation);
			Controls.Add(buttonOK);
			AcceptButton = buttonOK;
			// OK serves as both accept and cancel button, so Enter and Escape both close with OK.
			CancelButton = buttonOK;
			ClientSize = new Size(314, 152);
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = false;
			MinimizeBox = false;
			StartPosition = FormStartPosition.CenterParent;
			Text = "More Info";
		}
	}
}
