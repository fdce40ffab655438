using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.CalendarCombo
{
	/// <summary>
	/// Shows the licence provider's notice (trial days left, unlicensed use) in a small window of
	/// its own that stays until the user closes it; the program goes on meanwhile.
	/// </summary>
	internal class JNSA
	{
		internal void a(string text)
		{
			Form notice = new Form();
			notice.Text = typeof(JNSA).Assembly.GetName().Name;
			notice.FormBorderStyle = FormBorderStyle.FixedToolWindow;
			notice.StartPosition = FormStartPosition.CenterScreen;
			notice.ShowInTaskbar = false;
			notice.TopMost = true;
			notice.ClientSize = new Size(360, 90);
			Label label = new Label();
			label.Text = text;
			label.Dock = DockStyle.Fill;
			label.TextAlign = ContentAlignment.MiddleCenter;
			notice.Controls.Add(label);
			notice.Show();
		}
	}
}
