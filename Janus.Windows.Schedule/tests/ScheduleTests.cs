/*
 * Tests recurrence expansion and the Schedule control's behaviour, mostly through the public API
 * but reaching non-public members by reflection where nothing public exposes them. RecurrenceTests
 * builds each pattern on a throwaway master appointment and compares the sorted start times that
 * GetOccurrences returns. ScheduleTests gets a fresh 640x480 form with a docked Schedule for every
 * test, because xUnit constructs the class once per test and calls Dispose afterwards. The form is
 * shown before any test body runs, so handles, layout and hit testing are live.
 * ScheduleRangeAndFilterTests uses standalone Schedules disposed in using blocks.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Janus.Windows.Schedule;
using Xunit;

namespace Janus.Windows.Schedule.Tests
{
    // Recurrence patterns, appointments in the Schedule's days and layouts, through the public API.
    public class RecurrenceTests
    {
        /// <summary>
        /// Sorting makes the assertions independent of the order in which GetOccurrences returns
        /// its occurrences, so tests can compare against a plain ascending array.
        /// </summary>
        static DateTime[] Dates(ScheduleAppointment[] occurrences)
        {
            return occurrences.Select(a => a.StartTime).OrderBy(d => d).ToArray();
        }

        /// <summary>
        /// The start argument is a date; the master runs from start plus startTime for the given
        /// duration. Reading the pattern back through the property, rather than keeping the new
        /// instance, makes the later settings land on the object the master actually holds.
        /// </summary>
        static RecurrencePattern Pattern(RecurrenceType type, DateTime start, TimeSpan startTime, TimeSpan duration)
        {
            // As TalneVio does: the master appointment gets a new pattern, which is then filled in.
            ScheduleAppointment master = new ScheduleAppointment(start.Add(startTime), start.Add(startTime).Add(duration), "Master");
            master.RecurrencePattern = new RecurrencePattern();
            RecurrencePattern p = master.RecurrencePattern;
            // Only the type, start date, time of day and duration are set here; interval, end mode
            // and the type-specific fields (day of month, weekdays, month) are left to each test.
            p.RecurrenceType = type;
            p.PatternStartDate = start;
            p.StartTime = startTime;
            p.Duration = duration;
            return p;
        }

        [Fact]
        public void CountEndedPatternsGiveAllTheirOccurrences()
        {
            // 2024-03-20 is a Wednesday: after the 15th and the 10th of March, before March's last
            // Friday (the 29th).
            DateTime start = new DateTime(2024, 3, 20);
            // The 15th of March is before the start date, so the first occurrence is 15 April and
            // four run April to July 2024.
            RecurrencePattern monthly = Pattern(RecurrenceType.Monthly, start, TimeSpan.FromHours(9), TimeSpan.FromHours(1));
            monthly.DayOfMonth = 15;
            // The 10th of March 2024 has already passed by the 20th, so the four occurrences fall
            // in 2025 to 2028, still inside the 2030 window.
            RecurrencePattern yearly = Pattern(RecurrenceType.Yearly, start, TimeSpan.FromHours(9), TimeSpan.FromHours(1));
            yearly.MonthOfYear = 3;
            yearly.DayOfMonth = 10;
            // The last Friday of March 2024 is the 29th, after the start, so 2024 counts and the
            // four run 2024 to 2027.
            RecurrencePattern yearNth = Pattern(RecurrenceType.YearNth, start, TimeSpan.FromHours(9), TimeSpan.FromHours(1));
            yearNth.MonthOfYear = 3;
            yearNth.DayOfWeek = ScheduleDayOfWeek.Friday;
            yearNth.OccurrenceInMonth = OccurrenceInMonth.Last;
            RecurrencePattern weekly = Pattern(RecurrenceType.Weekly, start, TimeSpan.FromHours(9), TimeSpan.FromHours(1));
            // The weekday values are combined as flags: from Wednesday the 20th the four are Wed
            // 20, Sun 24, Wed 27 and Sun 31.
            weekly.DayOfWeek = ScheduleDayOfWeek.Sunday | ScheduleDayOfWeek.Wednesday;
            // On the 31st: the 30-day months take their last day.
            RecurrencePattern monthEnd = Pattern(RecurrenceType.Monthly, new DateTime(2024, 3, 1), TimeSpan.FromHours(9), TimeSpan.FromHours(1));
            // Traced: 31 March, 30 April, 31 May, 30 June make the four.
            monthEnd.DayOfMonth = 31;
            // The shared end settings go on after the type-specific ones. The window starts before
            // every pattern's start and runs years past the last occurrence, so only the count of
            // 4 can end each series.
            foreach (RecurrencePattern p in new[] { monthly, yearly, yearNth, weekly, monthEnd })
            {
                p.Interval = 1;
                p.RecurrenceEndMode = RecurrenceEndMode.Occurrences;
                p.Occurrences = 4;
                Assert.Equal(4, p.GetOccurrences(new DateRange(new DateTime(2024, 1, 1), new DateTime(2030, 1, 1))).Length);
            }
        }

        [Fact]
        public void DailyEveryTwoDaysEndsAfterFiveOccurrences()
        {
            // Every second day from 1 March gives 1, 3, 5, 7 and 9 March. The window opens in
            // February so the first is not clipped, and ends in April so the count of five, not
            // the window, ends the series.
            RecurrencePattern p = Pattern(RecurrenceType.Daily, new DateTime(2024, 3, 1), TimeSpan.FromHours(9), TimeSpan.FromHours(1));
            p.DailyRecurrenceMode = DailyRecurrenceMode.Interval;
            p.Interval = 2;
            p.RecurrenceEndMode = RecurrenceEndMode.Occurrences;
            p.Occurrences = 5;
            DateTime[] got = Dates(p.GetOccurrences(new DateRange(new DateTime(2024, 2, 1), new DateTime(2024, 4, 1))));
            DateTime[] want = { new DateTime(2024, 3, 1, 9, 0, 0), new DateTime(2024, 3, 3, 9, 0, 0), new DateTime(2024, 3, 5, 9, 0, 0),
                                new DateTime(2024, 3, 7, 9, 0, 0), new DateTime(2024, 3, 9, 9, 0, 0) };
            Assert.Equal(want, got);
        }

        [Fact]
        public void WeeklyMondayAndWednesdayUntilEndDate()
        {
            // 2024-03-04 is a Monday.
            RecurrencePattern p = Pattern(RecurrenceType.Weekly, new DateTime(2024, 3, 4), TimeSpan.FromHours(10), TimeSpan.FromMinutes(30));
            // From Monday 4 March the Monday/Wednesday pairs are 4/6 and 11/13. The end date,
            // Sunday the 17th, shuts out the week of the 18th even though the window runs to
            // April.
            p.DayOfWeek = ScheduleDayOfWeek.Monday | ScheduleDayOfWeek.Wednesday;
            p.Interval = 1;
            p.RecurrenceEndMode = RecurrenceEndMode.PatternEndDate;
            p.PatternEndDate = new DateTime(2024, 3, 17);
            DateTime[] got = Dates(p.GetOccurrences(new DateRange(new DateTime(2024, 3, 1), new DateTime(2024, 4, 1))));
            DateTime[] want = { new DateTime(2024, 3, 4, 10, 0, 0), new DateTime(2024, 3, 6, 10, 0, 0),
                                new DateTime(2024, 3, 11, 10, 0, 0), new DateTime(2024, 3, 13, 10, 0, 0) };
            Assert.Equal(want, got);
        }

        [Fact]
        public void MonthlyOnTheFifteenth()
        {
            RecurrencePattern p = Pattern(RecurrenceType.Monthly, new DateTime(2024, 1, 1), TimeSpan.FromHours(8), TimeSpan.FromHours(2));
            p.DayOfMonth = 15;
            p.Interval = 1;
            // With no end date only the window bounds the series: 1 January to 1 May holds the
            // 15th of January through April, while 15 May falls outside.
            p.RecurrenceEndMode = RecurrenceEndMode.NoEndDate;
            DateTime[] got = Dates(p.GetOccurrences(new DateRange(new DateTime(2024, 1, 1), new DateTime(2024, 5, 1))));
            DateTime[] want = { new DateTime(2024, 1, 15, 8, 0, 0), new DateTime(2024, 2, 15, 8, 0, 0),
                                new DateTime(2024, 3, 15, 8, 0, 0), new DateTime(2024, 4, 15, 8, 0, 0) };
            Assert.Equal(want, got);
        }

        [Fact]
        public void YearlyOnTheTenthOfMarch()
        {
            // Interval is left at its default here. The pattern starts 1 January 2020, before 10
            // March, so 2020 counts, and the window ends 1 January 2024 so 2024 does not, giving
            // four.
            RecurrencePattern p = Pattern(RecurrenceType.Yearly, new DateTime(2020, 1, 1), TimeSpan.FromHours(12), TimeSpan.FromHours(1));
            p.DayOfMonth = 10;
            p.MonthOfYear = 3;
            p.RecurrenceEndMode = RecurrenceEndMode.NoEndDate;
            DateTime[] got = Dates(p.GetOccurrences(new DateRange(new DateTime(2020, 1, 1), new DateTime(2024, 1, 1))));
            DateTime[] want = { new DateTime(2020, 3, 10, 12, 0, 0), new DateTime(2021, 3, 10, 12, 0, 0),
                                new DateTime(2022, 3, 10, 12, 0, 0), new DateTime(2023, 3, 10, 12, 0, 0) };
            Assert.Equal(want, got);
        }

        [Fact]
        public void OccurrencesHaveThePatternsDuration()
        {
            // Each occurrence's end is its start plus the 45-minute Duration, checked for all
            // three occurrences.
            RecurrencePattern p = Pattern(RecurrenceType.Daily, new DateTime(2024, 3, 1), TimeSpan.FromHours(9), TimeSpan.FromMinutes(45));
            p.DailyRecurrenceMode = DailyRecurrenceMode.Interval;
            p.Interval = 1;
            p.RecurrenceEndMode = RecurrenceEndMode.Occurrences;
            p.Occurrences = 3;
            foreach (ScheduleAppointment a in p.GetOccurrences(new DateRange(new DateTime(2024, 3, 1), new DateTime(2024, 3, 10))))
                Assert.Equal(a.StartTime.AddMinutes(45), a.EndTime);
        }
    }

    /// <summary>
    /// Each test gets its own form and Schedule; tests that create extra Schedules dispose or host
    /// them themselves.
    /// </summary>
    public class ScheduleTests : IDisposable
    {
        readonly Form form = new Form();
        readonly Schedule schedule = new Schedule();

        /// <summary>
        /// Showing the form and pumping messages creates the control handle and lays it out, which
        /// GetDateAt, mouse hit testing, DrawToBitmap and the timers used below depend on.
        /// </summary>
        public ScheduleTests()
        {
            form.ClientSize = new System.Drawing.Size(640, 480);
            schedule.Dock = DockStyle.Fill;
            form.Controls.Add(schedule);
            form.Show();
            Application.DoEvents();
        }

        public void Dispose()
        {
            // Disposing the form also disposes the Schedule, because Windows Forms disposes a
            // form's child controls with it.
            form.Dispose();
        }

        /// <summary>
        /// Every test works in March 2024; Day(4) is Monday the 4th.
        /// </summary>
        static DateTime Day(int d) { return new DateTime(2024, 3, d); }

        /// <summary>
        /// Queries the collection's non-public GetAppointments(DateRange) overload for the
        /// half-open day from midnight to the next midnight. If that signature changes, GetMethod
        /// returns null and the Invoke throws, failing every test that uses this helper.
        /// </summary>
        DateTime[] StartsOn(DateTime day)
        {
            // The collection's own day lookup (what the views ask for a day's appointments).
            var lookup = typeof(ScheduleAppointmentCollection).GetMethod("GetAppointments",
                System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null,
                new[] { typeof(DateRange) }, null);
            var found = (System.Collections.ArrayList)lookup.Invoke(schedule.Appointments, new object[] { new DateRange(day, day.AddDays(1)) });
            // Only start times are compared, sorted, so assertions do not depend on the lookup's
            // internal order.
            return found.Cast<ScheduleAppointment>().Select(a => a.StartTime).OrderBy(d => d).ToArray();
        }

        [Fact]
        public void AddedAppointmentsShowInTheirDays()
        {
            schedule.Appointments.Add(new ScheduleAppointment(Day(4).AddHours(9), Day(4).AddHours(10), "A"));
            schedule.Appointments.Add(new ScheduleAppointment(Day(5).AddHours(11), Day(5).AddHours(12), "B"));
            Assert.Equal(new[] { Day(4).AddHours(9) }, StartsOn(Day(4)));
            Assert.Equal(new[] { Day(5).AddHours(11) }, StartsOn(Day(5)));
            Assert.Empty(StartsOn(Day(6)));
        }

        [Fact]
        public void ArmedReminderIsNotRaisedAfterItsAppointmentMovesLaterOrIsRemoved()
        {
            // Each reminder (15 minutes ahead) is due in two seconds. Then, each on a schedule of its
            // own, an appointment starts an hour later, another is removed, a daily series starts an
            // hour later, another series is removed, today's occurrence of a third starts an hour
            // later, and one more appointment has its reminder turned off.
            DateTime due = DateTime.Now.AddSeconds(2), start = due.AddMinutes(15);
            // start is 15 minutes after due, so a 15-minute reminder for each appointment falls
            // two seconds from now.
            var raised = new List<string>();
            // Item 4 lives in the fixture's hosted Schedule, so the occurrence moved through
            // GetAppointmentsFromRange belongs to a control with a handle; the rest use standalone
            // Schedules.
            var schedules = new[] { new Schedule(), new Schedule(), new Schedule(), new Schedule(), schedule, new Schedule() };
            var items = new ScheduleAppointment[6];
            for (int i = 0; i < 6; i++)
            {
                items[i] = new ScheduleAppointment(start, start.AddHours(1), "Item " + i);
                // Items 2 to 4 become daily series starting today at the same time of day, so
                // today's occurrence carries the same due reminder.
                if (i >= 2 && i <= 4)
                {
                    items[i].RecurrencePattern = new RecurrencePattern();
                    items[i].RecurrencePattern.RecurrenceType = RecurrenceType.Daily;
                    items[i].RecurrencePattern.PatternStartDate = start.Date;
                    items[i].RecurrencePattern.StartTime = start.TimeOfDay;
                    items[i].RecurrencePattern.Duration = TimeSpan.FromHours(1);
                }
                // The appointment is added and the handler attached before the reminder is
                // enabled, so each reminder is armed while already in a Schedule that would raise
                // it.
                schedules[i].Appointments.Add(items[i]);
                schedules[i].Reminder += (s, e) => raised.Add(e.Appointment.Text);
                items[i].Reminder.Enabled = true;
            }
            // Items 0 and 2 move an hour later, which puts their reminders 45 minutes past due
            // instead of in two seconds.
            items[0].Move(start.AddHours(1), start.AddHours(2));
            schedules[1].Appointments.Remove(items[1]);
            items[2].Move(start.AddHours(1), start.AddHours(2));
            schedules[3].Appointments.Remove(items[3]);
            // First() picks today's occurrence of item 4's series, the only one in today's range,
            // and moves just that occurrence.
            schedule.GetAppointmentsFromRange(new DateRange(start.Date, start.Date.AddDays(1))).First().Move(start.AddHours(1), start.AddHours(2));
            items[5].Reminder.Enabled = false;
            // Messages are pumped until a second past due, so any timer that was armed for the old
            // times has had its chance to fire.
            for (DateTime until = due.AddSeconds(1); DateTime.Now < until; System.Threading.Thread.Sleep(10))
                Application.DoEvents();
            // The extra Schedules are disposed here; the fixture's Schedule goes with the form in
            // Dispose.
            foreach (Schedule other in schedules.Where(o => o != schedule))
                other.Dispose();
            Assert.Empty(raised);
        }

        [Fact]
        public void OwnerListScrollsDownOverItsBottomRowAndHitsNoOwnerBelowItsLast()
        {
            // Nothing opens the owner list yet, so it is filled as DropOwnerList fills it: ten owners
            // in 18-pixel rows, five of them shown inside a 1-pixel border.
            for (int i = 0; i < 10; i++)
                schedule.Owners.Add(i, "Owner " + i);
            // The owner list is an internal type, so it is found by name and built through its
            // non-public constructor.
            Type type = typeof(Schedule).Assembly.GetType("Janus.Windows.Schedule.OwnerDropDownList");
            var list = (ScrollableBase)Activator.CreateInstance(type, true);
            type.GetField("schedule", Private).SetValue(list, schedule);
            type.GetField("formatStyle", Private).SetValue(list, new ScheduleFormatStyle());
            type.GetField("itemHeight", Private).SetValue(list, 18);
            type.GetProperty("Items").SetValue(list, new System.Collections.ArrayList(schedule.Owners.Cast<ScheduleAppointmentOwner>().ToArray()));
            typeof(ScrollableBase).GetMethod("SetVScrollValues", Private).Invoke(list, new object[] { 0, 9, 5, 0 });
            // A height of 92 is five 18-pixel rows (90) plus the 1-pixel border at the top and
            // bottom.
            list.SetBounds(0, 0, 100, 92);
            form.Controls.Add(list);
            list.BringToFront();
            Action<int> dragOver = y =>
            {
                // DragEventArgs carries screen coordinates, so each client point is converted
                // before OnDragOver is called.
                Point p = list.PointToScreen(new Point(10, y));
                type.GetMethod("OnDragOver", Private).Invoke(list, new object[] { new DragEventArgs(new DataObject("x"), 1, p.X, p.Y, DragDropEffects.Move, DragDropEffects.Move) });
            };
            // Resting on a middle row and then moving onto the bottom row scrolls the list down.
            dragOver(30);
            // With the 1-pixel border, y 30 lies in row (30 - 1) / 18 = 1, a middle row; calling
            // twice keeps the drag resting there.
            dragOver(30);
            // y 85 lies in row (85 - 1) / 18 = 4, the fifth and bottom visible row.
            dragOver(85);
            // The list's scrolling runs from its own timing, so messages are pumped for 700 ms
            // before topIndex is read.
            for (DateTime until = DateTime.Now.AddMilliseconds(700); DateTime.Now < until; System.Threading.Thread.Sleep(10))
                Application.DoEvents();
            Assert.True((int)type.GetField("topIndex", Private).GetValue(list) > 0);
            // With two owners the rows below the second hit none.
            type.GetProperty("Items").SetValue(list, new System.Collections.ArrayList(new[] { schedule.Owners[0], schedule.Owners[1] }));
            // y 60 lies in row (60 - 1) / 18 = 3, past the second and last owner, so no owner may
            // be selected.
            type.GetMethod("OnMouseMove", Private).Invoke(list, new object[] { new MouseEventArgs(MouseButtons.None, 0, 10, 60, 0) });
            Assert.Null(type.GetProperty("SelectedOwner", Private).GetValue(list));
            // With only two items a drag over the bottom row and a drag leave follow; no assertion
            // comes after them, so the test only needs these calls not to throw.
            dragOver(85);
            type.GetMethod("OnDragLeave", Private).Invoke(list, new object[] { EventArgs.Empty });
        }

        [Fact]
        public void MovedAppointmentShowsInTheNewDay()
        {
            ScheduleAppointment a = new ScheduleAppointment(Day(4).AddHours(9), Day(4).AddHours(10), "A");
            schedule.Appointments.Add(a);
            // Move takes both new times at once, and the one-hour length is checked alongside the
            // new day.
            a.Move(Day(7).AddHours(14), Day(7).AddHours(15));
            Assert.Empty(StartsOn(Day(4)));
            Assert.Equal(new[] { Day(7).AddHours(14) }, StartsOn(Day(7)));
            Assert.Equal(TimeSpan.FromHours(1), a.Duration);
        }

        [Fact]
        public void StartAndEndTimeCanBeSet()
        {
            ScheduleAppointment a = new ScheduleAppointment(Day(4).AddHours(9), Day(4).AddHours(10), "A");
            schedule.Appointments.Add(a);
            // The end is widened first so start stays before end after each step; the result,
            // 08:00 to 12:00, is four hours.
            a.EndTime = Day(4).AddHours(12);
            a.StartTime = Day(4).AddHours(8);
            Assert.Equal(TimeSpan.FromHours(4), a.Duration);
            Assert.Equal(new[] { Day(4).AddHours(8) }, StartsOn(Day(4)));
        }

        [Fact]
        public void RemovedAppointmentNoLongerShows()
        {
            ScheduleAppointment a = new ScheduleAppointment(Day(4).AddHours(9), Day(4).AddHours(10), "A");
            ScheduleAppointment b = new ScheduleAppointment(Day(4).AddHours(13), Day(4).AddHours(14), "B");
            schedule.Appointments.Add(a);
            schedule.Appointments.Add(b);
            schedule.Appointments.Remove(a);
            Assert.Equal(new[] { Day(4).AddHours(13) }, StartsOn(Day(4)));
            // Counting the collection as well as the day lookup checks that Remove took the
            // appointment out of both.
            Assert.Single(schedule.Appointments.Cast<ScheduleAppointment>());
        }

        [Fact]
        public void ViewsSwitchAndPaintWithAppointments()
        {
            schedule.Date = Day(4);
            schedule.Appointments.Add(new ScheduleAppointment(Day(4).AddHours(9), Day(4).AddHours(10), "A"));
            foreach (ScheduleView v in new[] { ScheduleView.DayView, ScheduleView.WorkWeek, ScheduleView.WeekView, ScheduleView.MonthView })
            {
                // DrawToBitmap makes each view paint with the appointment, and the pumped messages
                // let pending layout run before the checks.
                schedule.View = v;
                using (var bmp = new System.Drawing.Bitmap(640, 480))
                    schedule.DrawToBitmap(bmp, new System.Drawing.Rectangle(0, 0, 640, 480));
                Application.DoEvents();
                Assert.Equal(v, schedule.View);
                Assert.Single(schedule.Appointments.Cast<ScheduleAppointment>());
                // The work week shows Monday 4 to Friday 8 of the date's week (its last column beside the
                // scroll bar).
                if (v == ScheduleView.WorkWeek)
                    Assert.Equal(Day(8), schedule.GetDateAt(schedule.ClientRectangle.Right - 10, schedule.Height / 2));
            }
        }

        // The pages a print document prints, as PNG bytes. Mono's PrintDocument.Print (and its
        // PreviewPrintController) ask CUPS for a printer and its paper size, which a machine without a
        // printer has not; so the pages are printed as Print does it, onto white Letter-size page
        // images at 100 dpi with one-inch margins, as the preview controller makes them.
        static List<byte[]> PrintedPages(PrintDocument doc)
        {
            // OnBeginPrint and OnPrintPage are protected, so they are reached through reflection
            // with instance and non-public flags.
            var flags = System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance;
            // Begin-print is raised once before the page loop, as Print does, so the document can
            // set up its page state.
            typeof(PrintDocument).GetMethod("OnBeginPrint", flags).Invoke(doc, new object[] { new PrintEventArgs() });
            var pages = new List<byte[]>();
            PrintPageEventArgs e;
            do
            {
                using (var page = new Bitmap(850, 1100))
                using (var stream = new MemoryStream())
                {
                    using (Graphics g = Graphics.FromImage(page))
                    {
                        g.Clear(Color.White);
                        // The margin bounds 100,100,650,900 lie one inch in from each edge of the
                        // 850 by 1100 page, that is 8.5 by 11 inches at 100 dpi.
                        e = new PrintPageEventArgs(g, new Rectangle(100, 100, 650, 900), new Rectangle(0, 0, 850, 1100), doc.DefaultPageSettings);
                        typeof(PrintDocument).GetMethod("OnPrintPage", flags).Invoke(doc, new object[] { e });
                    }
                    // Each page becomes PNG bytes so callers can compare pages byte for byte.
                    page.Save(stream, ImageFormat.Png);
                    pages.Add(stream.ToArray());
                }
            } while (e.HasMorePages && pages.Count < 10);
            return pages;
        }

        [Fact]
        public void PrintedPageShowsTheAppointment()
        {
            schedule.Date = Day(4);
            SchedulePrintDocument doc = new SchedulePrintDocument();
            doc.Schedule = schedule;
            foreach (ScheduleView v in new[] { ScheduleView.DayView, ScheduleView.WorkWeek, ScheduleView.WeekView, ScheduleView.MonthView })
            {
                schedule.View = v;
                // The appointments are cleared inside the loop so the empty print of each view
                // really has no appointment.
                schedule.Appointments.Clear();
                List<byte[]> empty = PrintedPages(doc);
                schedule.Appointments.Add(new ScheduleAppointment(Day(4).AddHours(9), Day(4).AddHours(11), "Viewing"));
                List<byte[]> printed = PrintedPages(doc);
                Assert.Equal(empty.Count, printed.Count);
                // Same page count, different first page: the appointment changes what is drawn
                // without adding pages.
                Assert.NotEqual(empty[0], printed[0]);
            }
        }

        [Fact]
        public void WeekViewStartsOnTheMondayOfTheDatesWeek()
        {
            // 2024-03-13 is a Wednesday; the week view shows Monday 11 to Sunday 17.
            schedule.FirstDayOfWeek = ScheduleDayOfWeek.Sunday;
            schedule.View = ScheduleView.WeekView;
            schedule.Date = Day(13);
            Assert.Equal(Day(11), schedule.Date);
            // Sunday the 17th reads back as the same Monday, so the whole week maps to one Date
            // value.
            schedule.Date = Day(17);
            Assert.Equal(Day(11), schedule.Date);
        }

        [Fact]
        public void ClickSelectsTheAppointmentAtThePoint()
        {
            schedule.View = ScheduleView.DayView;
            schedule.Date = Day(4);
            ScheduleAppointment a = new ScheduleAppointment(Day(4).AddHours(9), Day(4).AddHours(10), "A");
            schedule.Appointments.Add(a);
            // Refresh and pumped messages let the day view lay out the appointment before any hit
            // testing.
            schedule.Refresh();
            Application.DoEvents();
            var down = typeof(Control).GetMethod("OnMouseDown", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
            // The scan steps down the centre column three pixels at a time and stops at the first
            // point where a mouse-down selects exactly one appointment.
            int x = schedule.Width / 2, found = -1;
            for (int y = 0; y < schedule.Height && found < 0; y += 3)
            {
                down.Invoke(schedule, new object[] { new MouseEventArgs(MouseButtons.Left, 1, x, y, 0) });
                if (schedule.SelectedAppointments.Count == 1)
                    found = y;
            }
            Assert.True(found >= 0);
            Assert.Same(a, schedule.SelectedAppointments[0]);
            // The same point gives the appointment's date and a time inside it.
            Assert.Equal(Day(4), schedule.GetDateAt(x, found));
            Assert.InRange(schedule.GetTimeAt(x, found), TimeSpan.FromHours(9), TimeSpan.FromHours(10));
        }

        [Fact]
        public void DeletedOccurrenceBecomesAnException()
        {
            ScheduleAppointment master = new ScheduleAppointment(Day(4).AddHours(9), Day(4).AddHours(10), "Daily");
            RecurrencePattern p = new RecurrencePattern();
            p.RecurrenceType = RecurrenceType.Daily;
            p.DailyRecurrenceMode = DailyRecurrenceMode.Interval;
            p.Interval = 1;
            p.PatternStartDate = Day(4);
            p.StartTime = TimeSpan.FromHours(9);
            p.Duration = TimeSpan.FromHours(1);
            p.RecurrenceEndMode = RecurrenceEndMode.Occurrences;
            p.Occurrences = 4;
            master.RecurrencePattern = p;
            schedule.Appointments.Add(master);

            // Four daily occurrences from Monday 4 March are the 4th to the 7th.
            ScheduleAppointment[] before = p.GetOccurrences(new DateRange(Day(1), Day(20)));
            Assert.Equal(4, before.Length);
            ScheduleAppointment second = before.First(o => o.StartTime.Date == Day(5));
            // Deleting one occurrence goes through the occurrence object, not the collection.
            second.Delete();

            Assert.Contains(p.Exceptions.Cast<RecurrenceException>(), e => e.OriginalDate.Date == Day(5) && e.Deleted);
            DateTime[] after = p.GetOccurrences(new DateRange(Day(1), Day(20))).Select(o => o.StartTime.Date).OrderBy(d => d).ToArray();
            // The deleted 5th is gone and no 8 March takes its place: the count of four still
            // counts the deleted occurrence.
            Assert.Equal(new[] { Day(4), Day(6), Day(7) }, after);
        }

        [Fact]
        public void BoundRowsBecomeAppointments()
        {
            // As TalneVio's calendar binds it: a DataSet table with start, end, subject and notes.
            System.Data.DataSet ds = new System.Data.DataSet();
            System.Data.DataTable table = ds.Tables.Add("tblCalendarItems");
            table.Columns.Add("StartDateTime", typeof(DateTime));
            table.Columns.Add("EndDateTime", typeof(DateTime));
            table.Columns.Add("Subject", typeof(string));
            table.Columns.Add("Notes", typeof(string));
            table.Rows.Add(Day(4).AddHours(9), Day(4).AddHours(10), "Viewing", "Keys at the desk");
            table.Rows.Add(Day(6).AddHours(15), Day(6).AddHours(16), "Closing", "");
            // The member properties map table columns to appointment properties; Refetch pulls the
            // rows in once the source and member are set.
            schedule.StartTimeMember = "StartDateTime";
            schedule.EndTimeMember = "EndDateTime";
            schedule.TextMember = "Subject";
            schedule.DescriptionMember = "Notes";
            schedule.DataSource = ds;
            schedule.DataMember = "tblCalendarItems";
            schedule.Refetch();

            // The range from the 4th to the 5th holds only the 09:00 row; the 6th is checked
            // through the day lookup.
            ScheduleAppointment[] onFourth = schedule.GetAppointmentsFromRange(new DateRange(Day(4), Day(5)));
            Assert.Single(onFourth);
            Assert.Equal("Viewing", onFourth[0].Text);
            Assert.Equal("Keys at the desk", onFourth[0].Description);
            Assert.Equal(Day(6).AddHours(15), StartsOn(Day(6)).Single());
        }

        [Fact]
        public void LayoutSavesAndLoads()
        {
            schedule.View = ScheduleView.WeekView;
            schedule.BackColor = System.Drawing.Color.LightYellow;
            schedule.GridLineColor = System.Drawing.Color.Tan;
            schedule.AllDayAreaBackgroundStyle.BackColor = System.Drawing.Color.Green;
            MemoryStream ms = new MemoryStream();
            schedule.SaveLayoutFile(ms);
            Assert.True(ms.Length > 0);

            using (Form f2 = new Form())
            {
                Schedule other = new Schedule();
                f2.Controls.Add(other);
                f2.Show();
                ms.Position = 0;
                other.LoadLayoutFile(ms);
                // Colors are compared as ARGB because Color equality also compares named-color
                // state, which a loaded color need not keep.
                Assert.Equal(System.Drawing.Color.LightYellow.ToArgb(), other.BackColor.ToArgb());
                Assert.Equal(ScheduleView.WeekView, other.View);
                Assert.Equal(System.Drawing.Color.Tan.ToArgb(), other.GridLineColor.ToArgb());
                Assert.Equal(System.Drawing.Color.Green.ToArgb(), other.AllDayAreaBackgroundStyle.BackColor.ToArgb());
            }
        }

        [Fact]
        public void DesignTimeLayoutGivesTheFieldsItHolds()
        {
            // The layout string as TalneVio's calendar view designer holds it.
            ScheduleLayout layout = new ScheduleLayout();
            layout.LayoutString = "<ScheduleLayoutData><Fields Collection=\"true\"><Field0 ID=\"ItemType\"><DataMember>ItemType</DataMember>" +
                "<Key>ItemType</Key></Field0></Fields></ScheduleLayoutData>";
            schedule.DesignTimeLayout = layout;
            // The field is found under its Key and carries the DataMember from the layout string.
            Assert.Equal("ItemType", schedule.Fields["ItemType"].DataMember);

            Schedule other = new Schedule();
            // Passing one Schedule's DesignTimeLayout to another gives the second the same field.
            other.DesignTimeLayout = schedule.DesignTimeLayout;
            Assert.Equal("ItemType", other.Fields["ItemType"].DataMember);
        }

        [Fact]
        public void SavedAppointmentsLoadWithTheirFields()
        {
            schedule.Fields.Add(new ScheduleField("ItemType"));
            MemoryStream ms = new MemoryStream();
            // Saving with no appointments still writes the Fields, which the other Schedule must
            // read back.
            schedule.SaveAppointments(ms);
            ms.Position = 0;
            Schedule other = new Schedule();
            form.Controls.Add(other);
            other.LoadAppointments(ms);
            Assert.Equal("ItemType", other.Fields["ItemType"].DataMember);
        }

        [Fact]
        public void ConditionsShowOnlyTheAppointmentsTheyMatch()
        {
            System.Data.DataTable table = new System.Data.DataTable("tblCalendarItems");
            table.Columns.Add("StartDateTime", typeof(DateTime));
            table.Columns.Add("EndDateTime", typeof(DateTime));
            table.Columns.Add("ItemType", typeof(string));
            table.Rows.Add(Day(4).AddHours(9), Day(4).AddHours(10), "ToDo");
            table.Rows.Add(Day(4).AddHours(11), Day(4).AddHours(12), "Appointment");
            schedule.StartTimeMember = "StartDateTime";
            schedule.EndTimeMember = "EndDateTime";
            ScheduleField field = new ScheduleField("ItemType");
            schedule.Fields.Add(field);
            schedule.DataSource = table;
            ScheduleFilterCondition notToDo = new ScheduleFilterCondition(field, ConditionOperator.Equal, "ToDo");
            // Negation turns the Equal test around, so only the 11:00 "Appointment" row remains.
            notToDo.Negation = true;
            schedule.FilterCondition = notToDo;
            Assert.Equal(new[] { Day(4).AddHours(11) }, StartsOn(Day(4)));

            // the calendar's own form: the field set through the property
            ScheduleFilterCondition toDo = new ScheduleFilterCondition();
            toDo.Field = field;
            toDo.Value1 = "ToDo";
            schedule.FilterCondition = toDo;
            Assert.Equal(new[] { Day(4).AddHours(9) }, StartsOn(Day(4)));
        }

        [Fact]
        public void LayoutWithoutOwnersKeepsTheOwners()
        {
            schedule.Owners.Add("1", "1");
            ScheduleLayout layout = new ScheduleLayout();
            // A layout with no owners section must leave the one owner already added.
            layout.LayoutString = "<ScheduleLayoutData />";
            schedule.DesignTimeLayout = layout;
            Assert.Single(schedule.Owners.Cast<ScheduleAppointmentOwner>());
        }

        [Fact]
        public void ChildLayoutMarkedCurrentSavesAndLoads()
        {
            ScheduleLayout parent = new ScheduleLayout();
            ScheduleLayout child = new ScheduleLayout();
            parent.ChildLayouts.Add(child);
            child.IsCurrentLayout = true;
            // The child's current flag must survive the round trip through the XML string.
            ScheduleLayout loaded = ScheduleLayout.FromXMLString(parent.GetXmlString());
            Assert.True(loaded.ChildLayouts[0].IsCurrentLayout);
        }

        [Fact]
        public void InsertedOwnerRenumbersTheOwnersAfterIt()
        {
            schedule.Owners.Add("1", "1");
            schedule.Owners.Add("2", "2");
            schedule.Owners.Insert(0, new ScheduleAppointmentOwner("0", "0"));
            // Inserting at 0 shifts the two existing owners from indexes 0 and 1 to 1 and 2.
            Assert.Equal(new[] { 0, 1, 2 }, schedule.Owners.Cast<ScheduleAppointmentOwner>().Select(o => o.Index).ToArray());
        }

        [Fact]
        public void EnterOnASelectedTimeAddsNoAppointment()
        {
            schedule.View = ScheduleView.DayView;
            schedule.Date = Day(4);
            var down = typeof(Control).GetMethod("OnMouseDown", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
            // A click in the middle of the day view selects a time with no appointment.
            down.Invoke(schedule, new object[] { new MouseEventArgs(MouseButtons.Left, 1, schedule.Width / 2, schedule.Height / 2, 0) });
            var press = typeof(Control).GetMethod("OnKeyPress", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
            foreach (char c in new[] { '\r', '\t' })
                press.Invoke(schedule, new object[] { new KeyPressEventArgs(c) });
            Assert.Empty(schedule.Appointments.Cast<ScheduleAppointment>());
            // A letter key is expected to add exactly one appointment.
            press.Invoke(schedule, new object[] { new KeyPressEventArgs('V') });
            Assert.Single(schedule.Appointments.Cast<ScheduleAppointment>());
        }

        [Fact]
        public void CurrentTimeMarkerIsRefreshedEveryMinute()
        {
            schedule.HighlightCurrentTime = TriState.True;
            var timer = (Timer)typeof(Schedule).GetField("currentTimeTimer", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(schedule);
            // 60000 ms is one minute.
            Assert.Equal(60000, timer.Interval);
        }

        // Visible dates after other views, the in-place editor and the day-view slot layout.
        const System.Reflection.BindingFlags Private = System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance;

        [Fact]
        public void DayViewDatesChangeAfterTheWeekViewWasShown()
        {
            schedule.Date = Day(4);
            schedule.View = ScheduleView.WeekView;
            schedule.View = ScheduleView.DayView;
            int changes = 0;
            // The handler is attached after both view switches, so only the Dates change is
            // counted.
            schedule.DatesChanged += (s, e) => changes++;
            schedule.Dates.Add(Day(20));
            Assert.True(changes > 0);
        }

        [Fact]
        public void EndEditWithoutCancelKeepsTheTypedText()
        {
            ScheduleAppointment a = new ScheduleAppointment(Day(4).AddHours(9), Day(4).AddHours(10), "Old");
            schedule.Appointments.Add(a);
            // No layout of this control makes appointment boxes yet, so the editor opens on one made here.
            Type rendererType = typeof(Schedule).Assembly.GetType("Janus.Windows.Schedule.AppointmentRenderer");
            // The editor is opened on a renderer built through its non-public constructor with the
            // argument values shown.
            object renderer = Activator.CreateInstance(rendererType, Private, null,
                new object[] { a, 20, 2, false, ScheduleView.DayView, Day(4), schedule }, null);
            typeof(Schedule).GetMethod("OpenAppointmentEditor", Private).Invoke(schedule, new object[] { renderer, "New" });
            // EndEdit(false) keeps the text typed in the editor, here "New", as the appointment's
            // Text.
            schedule.EndEdit(false);
            Assert.Equal("New", a.Text);
        }

        [Fact]
        public void AppointmentRunningPastTheDayFitsTheDayLayout()
        {
            // Nothing public runs the day view's slot placement yet; it is called as the layout calls it.
            ScheduleAppointment a = new ScheduleAppointment(Day(4), Day(6), "Two days");
            // Forty-eight slots are a day in 30-minute steps; the appointment runs from the start
            // of the 4th to the 6th.
            ScheduleAppointment[] slots = new ScheduleAppointment[48];
            // There is no assertion, so the test passes when placing an appointment longer than
            // the day does not throw.
            typeof(Schedule).GetMethod("DrawViewableAppointments", Private).Invoke(schedule, new object[] { slots, a, Day(4), null });
        }

        [Fact]
        public void DayLayoutPutsAnAppointmentInTheSlotsOfItsTime()
        {
            // 09:00 to 10:00 in 30-minute slots takes slots 18 and 19, and a 01:00 appointment in slot 2
            // is not in its way.
            ScheduleAppointment a = new ScheduleAppointment(Day(4).AddHours(9), Day(4).AddHours(10), "A");
            ScheduleAppointment[] slots = new ScheduleAppointment[48];
            typeof(Schedule).GetMethod("DrawViewableAppointments", Private).Invoke(schedule, new object[] { slots, a, Day(4), null });
            // 09:00 is slot 9 x 2 = 18, and the hour ends before 10:00, slot 20, so it fills 18
            // and 19.
            Assert.Equal(new[] { 18, 19 }, Enumerable.Range(0, 48).Where(i => slots[i] == a).ToArray());
            ScheduleAppointment[] early = new ScheduleAppointment[48];
            // 01:00 to 01:30 sits in slot 1 x 2 = 2, far from slots 18 and 19.
            early[2] = new ScheduleAppointment(Day(4).AddHours(1), Day(4).AddHours(1.5), "B");
            Assert.True((bool)typeof(Schedule).GetMethod("CanOccupie", Private).Invoke(schedule, new object[] { early, a, Day(4) }));
        }

        [Fact]
        public void DateStyledBeforeAnotherIsFoundWhenStyledAgain()
        {
            // Nothing public reads the styled dates back; they are counted in the Schedule's own list.
            var styled = (System.Collections.ICollection)typeof(Schedule).GetField("dateItems", Private).GetValue(schedule);
            int before = styled.Count;
            schedule.SetDateForeColor(Day(20), Color.Red);
            schedule.SetDateForeColor(Day(10), Color.Red);
            schedule.SetDateForeColor(Day(10), Color.Blue);
            schedule.SetDateFormatStyle(Day(5), new ScheduleFormatStyle());
            schedule.SetDateFormatStyle(Day(5), new ScheduleFormatStyle());
            // The 20th and 10th each add an entry, recolouring the 10th reuses its entry, and the
            // 5th adds one then reuses it: three in all.
            Assert.Equal(before + 3, styled.Count);
        }

        [Fact]
        public void AppointmentRemovedThroughIListNoLongerShows()
        {
            ScheduleAppointment a = new ScheduleAppointment(Day(4).AddHours(9), Day(4).AddHours(10), "A");
            schedule.Appointments.Add(a);
            schedule.Appointments.Add(new ScheduleAppointment(Day(4).AddHours(13), Day(4).AddHours(14), "B"));
            ((System.Collections.IList)schedule.Appointments).Remove(a);
            Assert.Equal(new[] { Day(4).AddHours(13) }, StartsOn(Day(4)));
        }

        [Fact]
        public void MappedFieldResetsItsFilterAndReadsTheMappedMember()
        {
            System.Data.DataTable table = new System.Data.DataTable("tblCalendarItems");
            table.Columns.Add("StartDateTime", typeof(DateTime));
            table.Columns.Add("EndDateTime", typeof(DateTime));
            table.Rows.Add(Day(4).AddHours(9), Day(4).AddHours(10));
            schedule.StartTimeMember = "StartDateTime";
            schedule.EndTimeMember = "EndDateTime";
            ScheduleField field = new ScheduleField("Start");
            schedule.Fields.Add(field);
            schedule.DataSource = table;
            // A group filter with the field in a child condition is reset when the field's mapping
            // changes.
            ScheduleFilterCondition all = new ScheduleFilterCondition();
            all.AddCondition(new ScheduleFilterCondition(field, ConditionOperator.Equal, "x"));
            schedule.FilterCondition = all;
            // Mapping the field to the start-time member is expected to reset the group filter,
            // whose only child uses the field.
            field.DataMemberMapping = DataMemberMapping.StartTimeMember;
            Assert.Null(schedule.FilterCondition);
            // The field's type now follows the StartDateTime column.
            Assert.Equal(TypeCode.DateTime, field.TypeCode);
        }
    }

    // Day ranges, field binding and stored filters of the Schedule.
    public class ScheduleRangeAndFilterTests
    {
        [Fact]
        public void StoredFilterTakesItsOwnConditionAgain()
        {
            ScheduleStoredFilter filter = new ScheduleStoredFilter();
            ScheduleFilterCondition condition = new ScheduleFilterCondition();
            filter.FilterCondition = condition;
            // Assigning the same condition a second time must not drop it.
            filter.FilterCondition = condition;
            Assert.Same(condition, filter.FilterCondition);
        }

        [Fact]
        public void ClearKeepsTheAppointmentRemovingAppointmentKeeps()
        {
            // A handler that keeps an appointment once: Clear asked again and again until it was let
            // go (a handler that always keeps one hung Clear).
            DateTime day = new DateTime(2024, 3, 4);
            using (Schedule schedule = new Schedule())
            {
                ScheduleAppointment kept = new ScheduleAppointment(day.AddHours(9), day.AddHours(10), "Kept");
                schedule.Appointments.Add(kept);
                schedule.Appointments.Add(new ScheduleAppointment(day.AddHours(11), day.AddHours(12), "Other"));
                int asked = 0;
                // The handler cancels only the first removal request for the kept appointment; the
                // test expects it to stay after a single Clear.
                schedule.RemovingAppointment += (s, e) => { if (e.Appointment == kept && asked++ == 0) e.Cancel = true; };
                schedule.Appointments.Clear();
                Assert.Same(kept, schedule.Appointments.Cast<ScheduleAppointment>().Single());
                // The kept appointment must also still be found by range lookup, not only by the
                // collection.
                Assert.Same(kept, schedule.GetAppointmentsFromRange(new DateRange(day, day.AddDays(1))).Single());
            }
        }

        [Fact]
        public void DateLookupGoesOnPastALongerAppointment()
        {
            // The lookup the Calendar bolds its days from: an appointment that starts first and ends
            // after the range does not hide the ones that start after it inside the range.
            DateTime day = new DateTime(2024, 3, 4);
            using (Schedule schedule = new Schedule())
            {
                // Long runs from 09:00 on the 4th to 30 days later, past the 7-day range; Short is
                // on the 6th.
                schedule.Appointments.Add(new ScheduleAppointment(day.AddHours(9), day.AddDays(30), "Long"));
                schedule.Appointments.Add(new ScheduleAppointment(day.AddDays(2).AddHours(9), day.AddDays(2).AddHours(10), "Short"));
                var lookup = typeof(ScheduleAppointmentCollection).GetMethod("GetAppointmentsByDate",
                    System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
                var found = (System.Collections.ArrayList)lookup.Invoke(schedule.Appointments, new object[] { new DateRange(day, day.AddDays(7)) });
                // Both are returned in that order: the one that starts first and outlasts the
                // range does not stop the lookup.
                Assert.Equal(new[] { "Long", "Short" }, found.Cast<ScheduleAppointment>().Select(a => a.Text).ToArray());
            }
        }
    }
}
