using System;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.Schedule;

// A window with a Schedule holding a few appointments of this week, one of them recurring (every
// weekday at 9:00). The buttons switch between day, week and month view; the appointments of the
// shown day are printed when the view changes. With a number of seconds as argument the window
// cycles through the three views and closes by itself after them.
static class Program
{
    [STAThread]
    static void Main(string[] args)
    {
        Form form = new Form();
        form.Text = "Schedule example";
        form.ClientSize = new Size(720, 520);

        Schedule schedule = new Schedule();
        schedule.Dock = DockStyle.Fill;
        schedule.Date = DateTime.Today;

        DateTime today = DateTime.Today;
        schedule.Appointments.Add(new ScheduleAppointment(today.AddHours(11), today.AddHours(12), "Client call"));
        schedule.Appointments.Add(new ScheduleAppointment(today.AddDays(1).AddHours(14), today.AddDays(1).AddHours(15.5), "Closing review"));
        schedule.Appointments.Add(new ScheduleAppointment(today.AddDays(3).AddHours(10), today.AddDays(3).AddHours(11), "Signing"));

        // The recurring one: a daily stand-up on weekdays for four weeks.
        ScheduleAppointment standUp = new ScheduleAppointment(today.AddHours(9), today.AddHours(9.25), "Stand-up");
        standUp.RecurrencePattern = new RecurrencePattern();
        RecurrencePattern pattern = standUp.RecurrencePattern;
        pattern.RecurrenceType = RecurrenceType.Weekly;
        pattern.DayOfWeek = ScheduleDayOfWeek.Monday | ScheduleDayOfWeek.Tuesday | ScheduleDayOfWeek.Wednesday | ScheduleDayOfWeek.Thursday | ScheduleDayOfWeek.Friday;
        pattern.Interval = 1;
        pattern.PatternStartDate = today;
        pattern.Duration = TimeSpan.FromMinutes(15);
        pattern.StartTime = TimeSpan.FromHours(9);
        pattern.RecurrenceEndMode = RecurrenceEndMode.PatternEndDate;
        pattern.PatternEndDate = today.AddDays(28);
        schedule.Appointments.Add(standUp);

        FlowLayoutPanel buttons = new FlowLayoutPanel();
        buttons.Dock = DockStyle.Top;
        buttons.Height = 32;
        foreach (ScheduleView v in new[] { ScheduleView.DayView, ScheduleView.WeekView, ScheduleView.MonthView })
        {
            Button b = new Button();
            b.Text = v.ToString();
            ScheduleView view = v;
            b.Click += delegate { ShowView(schedule, view); };
            buttons.Controls.Add(b);
        }

        form.Controls.Add(schedule);
        form.Controls.Add(buttons);
        ShowView(schedule, ScheduleView.DayView);

        if (args.Length > 0)
        {
            int seconds = Math.Max(3, int.Parse(args[0]));
            int step = 0;
            Timer timer = new Timer();
            timer.Interval = seconds * 1000 / 3;
            timer.Tick += delegate
            {
                step++;
                if (step == 1) ShowView(schedule, ScheduleView.WeekView);
                else if (step == 2) ShowView(schedule, ScheduleView.MonthView);
                else form.Close();
            };
            timer.Start();
        }
        Application.Run(form);
    }

    static void ShowView(Schedule schedule, ScheduleView view)
    {
        schedule.View = view;
        ScheduleAppointment[] standUps = null;
        foreach (ScheduleAppointment a in schedule.Appointments)
            if (a.RecurrencePattern != null)
                standUps = a.RecurrencePattern.GetOccurrences(new DateRange(DateTime.Today, DateTime.Today.AddDays(7)));
        Console.WriteLine("{0}: {1} appointments, {2} stand-ups in the next 7 days", view, schedule.Appointments.Count, standUps == null ? 0 : standUps.Length);
    }
}
