using System;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.CalendarCombo;

// A window with a CalendarCombo: type a date or pick one from the drop-down calendar, and the
// chosen date is shown under it and printed. With a number of seconds as argument the window
// closes by itself after them.
static class Program
{
    [STAThread]
    static void Main(string[] args)
    {
        Form form = new Form();
        form.Text = "CalendarCombo example";
        form.ClientSize = new Size(280, 80);

        CalendarCombo combo = new CalendarCombo();
        combo.EditStyle = EditStyle.Free;
        combo.Location = new Point(12, 12);
        combo.Width = 200;
        combo.Nullable = true;
        combo.ShowNullButton = true;
        combo.Value = DateTime.Today;

        Label chosen = new Label();
        chosen.Location = new Point(12, 44);
        chosen.AutoSize = true;

        combo.ValueChanged += delegate { Show(combo, chosen); };
        combo.BindableValueChanged += delegate { Show(combo, chosen); };
        form.Controls.Add(combo);
        form.Controls.Add(chosen);
        Show(combo, chosen);

        if (args.Length > 0)
        {
            Timer close = new Timer();
            close.Interval = int.Parse(args[0]) * 1000;
            close.Tick += delegate { form.Close(); };
            close.Start();
        }
        Application.Run(form);
    }

    static void Show(CalendarCombo combo, Label chosen)
    {
        chosen.Text = combo.IsNullDate ? "No date chosen" : "Chosen date: " + combo.Value.ToLongDateString();
        Console.WriteLine(combo.IsNullDate ? "no date" : combo.Value.ToString("yyyy-MM-dd"));
    }
}
