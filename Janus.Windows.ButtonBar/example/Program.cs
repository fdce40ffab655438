using System;
using System.Windows.Forms;
using Janus.Windows.ButtonBar;

namespace ButtonBarExample
{
	/// <summary>
	/// A window with a ButtonBar of two groups; a click on an item is printed. A number of seconds
	/// as argument closes the window by itself.
	/// </summary>
	internal static class Program
	{
		[STAThread]
		private static void Main(string[] args)
		{
			Form form = new Form();
			form.Text = "ButtonBar example";
			form.Width = 220;
			form.Height = 360;

			ButtonBar bar = new ButtonBar();
			bar.Dock = DockStyle.Fill;
			ButtonBarGroup contacts = new ButtonBarGroup("Contacts");
			contacts.Items.Add(new ButtonBarItem("New contact"));
			contacts.Items.Add(new ButtonBarItem("Find a contact"));
			contacts.Items.Add(new ButtonBarItem("Print the list"));
			ButtonBarGroup deals = new ButtonBarGroup("Deals");
			deals.Items.Add(new ButtonBarItem("Open deals"));
			deals.Items.Add(new ButtonBarItem("Closed deals"));
			bar.Groups.Add(contacts);
			bar.Groups.Add(deals);
			bar.ItemClick += delegate(object sender, ItemEventArgs e)
			{
				Console.WriteLine("Item clicked: " + e.Item.Text + " (group " + e.Item.Group.Text + ")");
			};
			form.Controls.Add(bar);
			if (args.Length > 0)
			{
				Timer timer = new Timer();
				timer.Interval = int.Parse(args[0]) * 1000;
				timer.Tick += delegate { form.Close(); };
				timer.Start();
			}
			Application.Run(form);
		}
	}
}
