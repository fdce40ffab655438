using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.ExplorerBar
{
	/// <summary>
	/// The window in which ExplorerBarLicenseProvider tells of a missing licence or of the trial;
	/// it shows the text with an OK button and does not hold up the program that made the control.
	/// </summary>
	internal class MessageForm : Form
	{
		internal void ShowMessage(string text)
		{
			Label label = new Label();
			label.Text = text;
			label.AutoSize = true;
			label.Location = new Point(12, 12);
			Button ok = new Button();
			ok.Text = "OK";
			ok.DialogResult = DialogResult.OK;
			ok.Click += delegate { this.Close(); };
			this.Text = "ExplorerBar";
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.AutoSize = true;
			this.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.StartPosition = FormStartPosition.CenterScreen;
			this.Controls.Add(label);
			ok.Location = new Point(12, label.PreferredHeight + 24);
			this.Controls.Add(ok);
			this.AcceptButton = ok;
			this.Show();
		}
	}
}
