/*
 * Tests that drive a CalendarCombo on a shown Form through its dropped Calendar, typed text, value
 * limits, footer buttons, keys and button style. xUnit makes a new instance for each Fact, so
 * every test starts with a fresh form and combo and disposes them afterwards. Clicks are simulated
 * by calling Control's protected mouse handlers through reflection, each followed by
 * Application.DoEvents so queued messages run before the asserts. The keyboard checks read Mono's
 * internal Application.KeyboardCapture property, so those tests depend on the Mono WinForms
 * runtime.
 */
using System;
using System.Drawing;
using System.Globalization;
using System.Reflection;
using System.Windows.Forms;
using Janus.Windows.CalendarCombo;
using Xunit;

namespace Janus.Windows.CalendarCombo.Tests
{
    public class CalendarComboTests : IDisposable
    {
        readonly Form form = new Form();
        readonly CalendarCombo combo = new CalendarCombo();

        public CalendarComboTests()
        {
            // Showing the form creates the handles the drop-down and the popup host need, and
            // DoEvents lets the show messages run first.
            form.Controls.Add(combo);
            form.Show();
            Application.DoEvents();
        }

        public void Dispose()
        {
            // Disposing the form also disposes the combo it contains.
            form.Dispose();
        }

        static void Mouse(Control control, string handler, int x, int y)
        {
            // The handler is looked up on Control, and calling the virtual method through
            // reflection still reaches the Calendar's override: one left click with a wheel delta
            // of 0.
            typeof(Control).GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance)
                .Invoke(control, new object[] { new MouseEventArgs(MouseButtons.Left, 1, x, y, 0) });
            Application.DoEvents();
        }

        static void Invoke(Control control, string method, params object[] arguments)
        {
            // The lookup uses the control's runtime type, so inherited protected methods such as
            // ProcessDialogKey resolve.
            control.GetType().GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(control, arguments);
            Application.DoEvents();
        }

        static Point FindDay(Calendar calendar, DateTime day)
        {
            // The scan steps two pixels at a time, row by row, and returns the first point that
            // maps to the day; the day must be in a shown month, or the scan throws.
            for (int y = 0; y < calendar.Height; y += 2)
                for (int x = 0; x < calendar.Width; x += 2)
                    if (calendar.GetDateAt(x, y) == day)
                        return new Point(x, y);
            throw new InvalidOperationException("day not shown: " + day);
        }

        [Fact]
        public void ADayClickedInTheDroppedCalendarBecomesTheValue()
        {
            // The time 14:30:05 must survive picking a day, because only the date part is
            // replaced.
            combo.Value = new DateTime(2026, 3, 15, 14, 30, 5);
            combo.DroppedDown = true;
            Application.DoEvents();
            Calendar calendar = combo.DropDownCalendar;
            Assert.True(calendar.Visible);
            // The popup fits the calendar, so all its columns and buttons show.
            Assert.Equal(calendar.Size, calendar.Parent.Size);

            Point day = FindDay(calendar, new DateTime(2026, 3, 20));
            // A down and an up at the same point make one click.
            Mouse(calendar, "OnMouseDown", day.X, day.Y);
            Mouse(calendar, "OnMouseUp", day.X, day.Y);

            // Picking a day closes the drop-down.
            Assert.False(combo.DroppedDown);
            Assert.Equal(new DateTime(2026, 3, 20, 14, 30, 5), combo.Value);
        }

        // The drop-down that Mono's message loop hands every key to (none: the focused control gets them).
        static object KeyHolder()
        {
            // A static property is read with a null target.
            return typeof(Application).GetProperty("KeyboardCapture", BindingFlags.NonPublic | BindingFlags.Static).GetValue(null, null);
        }

        [Fact]
        public void ADesignerPlacedCalendarShowsWholeAndAfterADayIsPickedTheKeysGoBackToTheForm()
        {
            combo.Value = new DateTime(2026, 3, 15);
            Calendar calendar = combo.DropDownCalendar;
            // Placed as the lease offer's designer places it; the popup shows it whole, both arrows too.
            calendar.Location = new Point(15, 35);
            combo.DroppedDown = true;
            Application.DoEvents();
            // The host puts the calendar at its corner, whatever location was set here.
            Assert.Equal(calendar.Parent.ClientRectangle, calendar.Bounds);
            // While dropped, the drop-down holds the keys.
            Assert.NotNull(KeyHolder());
            // This is the right end of the header, where the forward arrow sits, so April is then
            // looked up.
            Mouse(calendar, "OnMouseDown", calendar.Width - 8, 8);
            Mouse(calendar, "OnMouseUp", calendar.Width - 8, 8);
            Point day = FindDay(calendar, new DateTime(2026, 4, 20));
            Mouse(calendar, "OnMouseDown", day.X, day.Y);
            Mouse(calendar, "OnMouseUp", day.X, day.Y);
            Assert.Equal(new DateTime(2026, 4, 20), combo.Value);
            // Picking the day closes the host, which must release the keys.
            Assert.Null(KeyHolder());

            // Escape, which reaches the drop-down first, closes it and gives the keys back.
            combo.DroppedDown = true;
            Application.DoEvents();
            // 0x100 is WM_KEYDOWN, and it goes to the host window, whose ProcessCmdKey forwards it
            // to the control that had the focus.
            Message escape = Message.Create(calendar.Parent.Handle, 0x100, (IntPtr)Keys.Escape, IntPtr.Zero);
            calendar.Parent.PreProcessMessage(ref escape);
            Application.DoEvents();
            Assert.False(combo.DroppedDown);
            Assert.Null(KeyHolder());
        }

        [Fact]
        public void TypedTextIsParsedAndABadTextLeavesNoDate()
        {
            combo.EditStyle = EditStyle.Free;
            DateTime date = new DateTime(2027, 4, 2);
            // The date is written in the current culture's short pattern, so the default parse
            // succeeds in any culture.
            combo.TextBox.Text = date.ToString(CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern);
            Assert.Equal(date, combo.Value);
            Assert.False(combo.IsNullDate);

            combo.TextBox.Text = "not a date";
            // Committing unreadable text leaves a null date, which binds as DBNull.
            combo.EndEdit();
            Assert.True(combo.IsNullDate);
            Assert.Equal(DBNull.Value, combo.BindableValue);

            // The handler supplies a value for a text the default parser cannot read, and clears
            // the null flag itself.
            combo.Parse += (sender, e) => { if (e.Text == "tomorrow") { e.Value = date.AddDays(1); e.IsNullDate = false; } };
            combo.TextBox.Text = "tomorrow";
            Assert.Equal(date.AddDays(1), combo.Value);
            Assert.False(combo.IsNullDate);

            // An empty Text clears the box and the date.
            combo.Text = "";
            Assert.Equal("", combo.TextBox.Text);
            Assert.True(combo.IsNullDate);
        }

        [Fact]
        public void ValueIsKeptWithinTheLimitsAndNullsMapToTheNullValue()
        {
            int changes = 0;
            combo.ValueChanged += (sender, e) => changes++;
            combo.MinDate = new DateTime(2026, 1, 1);
            combo.MaxDate = new DateTime(2026, 12, 31);
            // A value below MinDate is raised to it.
            combo.Value = new DateTime(2025, 6, 1);
            Assert.Equal(new DateTime(2026, 1, 1), combo.Value);
            combo.Value = new DateTime(2030, 6, 1);
            Assert.Equal(new DateTime(2026, 12, 31), combo.Value);
            // The test expects exactly two ValueChanged events across the four setters above.
            Assert.Equal(2, changes);

            combo.Nullable = true;
            // With Nullable on, a null bound value gives a null date.
            combo.BindableValue = null;
            Assert.True(combo.IsNullDate);
            combo.NullValue = new DateTime(1900, 1, 1);
            // A null date binds back as the NullValue.
            Assert.Equal(new DateTime(1900, 1, 1), combo.BindableValue);
            combo.BindableValue = new DateTime(2026, 5, 5);
            Assert.False(combo.IsNullDate);
            Assert.Equal(new DateTime(2026, 5, 5), combo.BindableValue);
            // Assigning the NullValue itself also counts as no date.
            combo.BindableValue = new DateTime(1900, 1, 1);
            Assert.True(combo.IsNullDate);
            // A non-date object is rejected rather than treated as null.
            Assert.Throws<ArgumentException>(() => combo.BindableValue = "no date");
        }

        [Fact]
        public void TheDropDownCalendarScrollsByMonthsWithinItsLimits()
        {
            Calendar calendar = combo.DropDownCalendar;
            calendar.FirstMonth = new DateTime(2026, 5, 17);
            // FirstMonth always snaps to the first of its month.
            Assert.Equal(new DateTime(2026, 5, 1), calendar.FirstMonth);

            // The scroll arrows sit at the ends of the month header.
            Mouse(calendar, "OnMouseDown", 8, 8);
            Mouse(calendar, "OnMouseUp", 8, 8);
            Assert.Equal(new DateTime(2026, 4, 1), calendar.FirstMonth);
            // With a step of three, April moves on to July.
            calendar.ScrollChange = 3;
            Mouse(calendar, "OnMouseDown", calendar.Width - 8, 8);
            Mouse(calendar, "OnMouseUp", calendar.Width - 8, 8);
            Assert.Equal(new DateTime(2026, 7, 1), calendar.FirstMonth);

            // A limit inside June clamps an earlier first month to June 1.
            combo.MinDate = new DateTime(2026, 6, 10);
            calendar.FirstMonth = new DateTime(2026, 1, 1);
            Assert.Equal(new DateTime(2026, 6, 1), calendar.FirstMonth);
            // The same holds at the upper end: September 30 clamps 2027 back to September 1.
            combo.MaxDate = new DateTime(2026, 9, 30);
            calendar.FirstMonth = new DateTime(2027, 1, 1);
            Assert.Equal(new DateTime(2026, 9, 1), calendar.FirstMonth);
            // A limit after the shown month leaves the month shown.
            combo.MaxDate = new DateTime(2026, 10, 10);
            Assert.Equal(new DateTime(2026, 9, 1), calendar.FirstMonth);
        }

        [Fact]
        public void TheTodayAndNoneButtonsSetAndClearTheValue()
        {
            combo.Value = new DateTime(2026, 3, 15);
            combo.ShowNullButton = true;
            int none = 0, today = 0;
            combo.NoneButtonClick += (sender, e) => none++;
            combo.TodayButtonClick += (sender, e) => today++;
            Calendar calendar = combo.DropDownCalendar;

            combo.DroppedDown = true;
            Application.DoEvents();
            // The None button sits in the right half of the footer, 8 pixels above the bottom, and
            // Today in the left half.
            Point noneButton = new Point(calendar.Width * 3 / 4, calendar.Height - 8);
            Mouse(calendar, "OnMouseDown", noneButton.X, noneButton.Y);
            Mouse(calendar, "OnMouseUp", noneButton.X, noneButton.Y);
            Assert.True(combo.IsNullDate);
            Assert.Equal(1, none);

            combo.DroppedDown = true;
            Application.DoEvents();
            Point todayButton = new Point(calendar.Width / 4, calendar.Height - 8);
            Mouse(calendar, "OnMouseDown", todayButton.X, todayButton.Y);
            Mouse(calendar, "OnMouseUp", todayButton.X, todayButton.Y);
            Assert.False(combo.IsNullDate);
            // Only the date part is compared, since the time of day is not checked.
            Assert.Equal(DateTime.Today, combo.Value.Date);
            Assert.Equal(1, today);
        }

        [Fact]
        public void F4DropsTheCalendarOnceAndClipboardKeysKeepAReadOnlyOrNonNullableDate()
        {
            int droppingDown = 0, dropDown = 0;
            combo.DroppingDown += (sender, e) => droppingDown++;
            combo.DropDown += (sender, e) => dropDown++;
            // F4 reaches the combo as a dialog key, and each dropping event must fire once.
            Invoke(combo, "ProcessDialogKey", Keys.F4);
            Assert.True(combo.DroppedDown);
            Assert.Equal(1, droppingDown);
            Assert.Equal(1, dropDown);
            combo.DroppedDown = false;

            combo.Value = new DateTime(2026, 3, 15);
            // Cutting a non-nullable date must not clear it.
            Invoke(combo, "ProcessDialogKey", Keys.Control | Keys.X);
            Assert.False(combo.IsNullDate);
            combo.Value = new DateTime(2026, 4, 1);
            combo.ReadOnly = true;
            // Pasting into a read-only combo must leave the value alone.
            Invoke(combo, "ProcessDialogKey", Keys.Control | Keys.V);
            Assert.Equal(new DateTime(2026, 4, 1), combo.Value);
        }

        [Fact]
        public void ResettingTheButtonsStyleRestoresItsDefaultsAndRepaints()
        {
            ControlStyle style = combo.ButtonsStyle;
            int invalidated = 0;
            combo.Invalidated += (sender, e) => invalidated++;
            foreach (Action change in new Action[] { () => style.ButtonAppearance = ButtonAppearance.Flat,
                () => style.HoverBlend = .3f, () => style.HoverSelectedBlend = .3f, () => style.HoverBlendColor = Color.Red })
            {
                // After each change, pending paints are flushed and the counter is zeroed, so only
                // the invalidations caused by Reset are counted.
                change();
                Application.DoEvents();
                invalidated = 0;
                style.Reset();
                Assert.True(invalidated > 0);
            }
            // After the resets, the appearance and hover colour are back at their defaults.
            Assert.Equal(ButtonAppearance.Light3D, style.ButtonAppearance);
            Assert.Equal(SystemColors.Window, style.HoverBlendColor);
        }
    }
}
