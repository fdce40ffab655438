using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.TimeLine;

// A window with a TimeLine showing a few tasks of a small table, grouped by their team. Each item
// is printed with its dates and the group row it was placed under, an item clicked and an item's text edited are printed.
// With a number of seconds as argument the window closes by itself after them.
static class Program
{
    [STAThread]
    static void Main(string[] args)
    {
        DataTable tasks = new DataTable("Tasks");
        tasks.Columns.Add("Start", typeof(DateTime));
        tasks.Columns.Add("End", typeof(DateTime));
        tasks.Columns.Add("Title", typeof(string));
        tasks.Columns.Add("Team", typeof(string));
        DateTime day = DateTime.Today;
        tasks.Rows.Add(day, day.AddDays(2), "Plan", "Design");
        tasks.Rows.Add(day.AddDays(1), day.AddDays(4), "Sketch", "Design");
        tasks.Rows.Add(day.AddDays(2), day.AddDays(5), "Build", "Works");
        tasks.Rows.Add(day.AddDays(6), day.AddDays(8), "Test", "Works");

        Form form = new Form();
        form.Text = "TimeLine example";
        form.ClientSize = new Size(760, 320);

        TimeLine timeLine = new TimeLine();
        timeLine.Dock = DockStyle.Fill;
        TimeLineField team = new TimeLineField("Team");
        team.Key = "Team";
        timeLine.Fields.Add(team);
        timeLine.Groups.Add(new TimeLineGroup(team));
        form.Controls.Add(timeLine);
        // An item clicked (selected) is printed.
        timeLine.SelectedItemsChanged += delegate
        {
            foreach (ITimeLineObject selected in timeLine.SelectedItems)
                if (selected.Item != null)
                    Console.WriteLine("Item clicked: {0}", selected.Item.Text);
            Console.Out.Flush();
        };
        // An item's text edited in place is printed.
        timeLine.ItemEdited += delegate(object sender, ItemEventArgs e)
        {
            Console.WriteLine("Item edited: {0}", e.Item.Text);
            Console.Out.Flush();
        };
        // The members are mapped once the TimeLine is bound to the table.
        timeLine.DataSource = tasks;
        timeLine.StartTimeMember = "Start";
        timeLine.EndTimeMember = "End";
        timeLine.TextMember = "Title";
        timeLine.FirstDate = day.AddDays(-1);

        Timer report = new Timer();
        report.Interval = 500;
        report.Tick += delegate
        {
            report.Stop();
            if (report.Tag != null)
                return;
            report.Tag = "printed";
            timeLine.Refresh();
            Console.WriteLine("{0} items", timeLine.Items.Count);
            foreach (TimeLineItem item in timeLine.Items)
                Console.WriteLine("{0} {1:yyyy-MM-dd}..{2:yyyy-MM-dd} in{3}", item.Text, item.StartTime, item.EndTime, item.ParentRow != null ? item.ParentRow.GroupCaption : " no group");
            Console.Out.Flush();
        };
        report.Start();
        if (args.Length > 0)
        {
            Timer close = new Timer();
            close.Interval = int.Parse(args[0]) * 1000;
            close.Tick += delegate { form.Close(); };
            close.Start();
        }
        Application.Run(form);
    }
}
