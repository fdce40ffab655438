using System;
using System.Windows.Forms;
using Janus.Windows.ExplorerBar;

namespace ExplorerBarExample
{
	/// <summary>
	/// A window with an ExplorerBar of two groups; a click on an item is printed. A number of
	/// seconds as argument closes the window by itself.
	/// </summary>
	internal static class Program
	{
		[STAThread]
		private static void Main(string[] args)
		{
			Form form = new Form();
			form.Text = "ExplorerBar example";
			form.Width = 260;
			form.Height = 360;

			ExplorerBar bar = new ExplorerBar();
			bar.Dock = DockStyle.Fill;
			ExplorerBarGroup tasks = new ExplorerBarGroup("Contact tasks");
			tasks.Items.Add("New contact");
			tasks.Items.Add("Find a contact");
			tasks.Items.Add("Print the list");
			ExplorerBarGroup places = new ExplorerBarGroup("Other places");
			places.Items.Add("Properties");
			places.Items.Add("Deals");
			bar.Groups.Add(tasks);
			bar.Groups.Add(places);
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
