using System;
using System.Data;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Janus.Windows.Common;
using Janus.Windows.TimeLine;
using Xunit;

public class TimeLineTests : IDisposable
{
    private readonly DateTime day = new DateTime(2026, 3, 2);
    private readonly Form form = new Form();
    private readonly TimeLine timeLine = new TimeLine();
    private readonly TimeLineField team;

    // Four tasks of two teams on a day scale 84 pixels wide per day, starting one day before the
    // first task; the TimeLine is shown so that it lays its items out.
    public TimeLineTests()
    {
        DataTable tasks = new DataTable("Tasks");
        tasks.Columns.Add("Start", typeof(DateTime));
        tasks.Columns.Add("End", typeof(DateTime));
        tasks.Columns.Add("Title", typeof(string));
        tasks.Columns.Add("Team", typeof(string));
        tasks.Rows.Add(day, day.AddDays(2), "Plan", "Design");
        tasks.Rows.Add(day.AddDays(1), day.AddDays(4), "Sketch", "Design");
        tasks.Rows.Add(day.AddDays(2), day.AddDays(5), "Build", "Works");
        tasks.Rows.Add(day.AddDays(6), day.AddDays(8), "Test", "Works");
        form.ClientSize = new Size(900, 400);
        timeLine.Dock = DockStyle.Fill;
        team = new TimeLineField("Team");
        team.Key = "Team";
        timeLine.Fields.Add(team);
        timeLine.Groups.Add(new TimeLineGroup(team));
        form.Controls.Add(timeLine);
        timeLine.DataSource = tasks;
        timeLine.StartTimeMember = "Start";
        timeLine.EndTimeMember = "End";
        timeLine.TextMember = "Title";
        timeLine.FirstDate = day.AddDays(-1);
        form.Show();
        Redraw();
    }

    public void Dispose()
    {
        form.Dispose();
    }

    private void Redraw()
    {
        Application.DoEvents();
        timeLine.Refresh();
        Application.DoEvents();
    }

    // A scale of count months per step, under a tier of years.
    private void MonthSteps(int count)
    {
        timeLine.SuspendTimescaleValidation();
        timeLine.BottomTier.Interval = TimeLineInterval.Month;
        timeLine.BottomTier.Count = count;
        timeLine.MiddleTier.Interval = TimeLineInterval.Year;
        timeLine.ResumeTimescaleValidation();
    }

    // The x of the first vertical grid line, drawn red, on the line at y.
    private int FirstGridLineX(int y)
    {
        timeLine.GridLines = GridLines.Vertical;
        timeLine.GridLineColor = Color.Red;
        Redraw();
        Bitmap bitmap = new Bitmap(timeLine.Width, timeLine.Height);
        timeLine.DrawToBitmap(bitmap, new Rectangle(0, 0, timeLine.Width, timeLine.Height));
        int x = 5;
        while (bitmap.GetPixel(x, y).ToArgb() != Color.Red.ToArgb())
            x++;
        return x;
    }

    private TimeLineItem Item(string text)
    {
        foreach (TimeLineItem item in timeLine.Items)
            if (item.Text == text)
                return item;
        return null;
    }

    // The topmost client y at which the item is hit at x, or -1.
    private int RowOf(string text, int x)
    {
        for (int y = 0; y < timeLine.Height; y++)
        {
            TimeLineItem item = timeLine.GetItemAt(x, y);
            if (item != null && item.Text == text)
                return y;
        }
        return -1;
    }

    // A left click at (x, y) through the control's own mouse handlers.
    private static void Click(Control control, int x, int y)
    {
        foreach (string handler in new string[] { "OnMouseDown", "OnMouseUp" })
        {
            typeof(Control).GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance)
                .Invoke(control, new object[] { new MouseEventArgs(MouseButtons.Left, 1, x, y, 0) });
            Application.DoEvents();
        }
    }

    private bool Key(Keys key)
    {
        return (bool)typeof(TimeLine).GetMethod("ProcessDialogKey", BindingFlags.NonPublic | BindingFlags.Instance)
            .Invoke(timeLine, new object[] { key });
    }

    // A key pressed in control, as the message loop hands it on (PreProcessMessage).
    private static bool Press(Control control, Keys key)
    {
        Message m = Message.Create(control.Handle, 0x100, (IntPtr)key, IntPtr.Zero);
        bool done = control.PreProcessMessage(ref m);
        Application.DoEvents();
        return done;
    }

    // The in-place editor's text box, or null.
    private TextBox Editor()
    {
        foreach (Control child in timeLine.Controls)
            foreach (Control inner in child.Controls)
                if (inner is TextBox && !inner.IsDisposed)
                    return (TextBox)inner;
        return null;
    }

    // The first client point that HitTest gives as area.
    private Point Find(TimeLineArea area)
    {
        for (int y = 0; y < timeLine.Height; y++)
            for (int x = 0; x < timeLine.Width; x++)
                if (timeLine.HitTest(x, y) == area)
                    return new Point(x, y);
        throw new InvalidOperationException("no " + area);
    }

    // A wheel notch toward the user, as the message loop hands it to the TimeLine.
    [Fact]
    public void AWheelNotchDownScrollsTheRowsAlsoWithShiftHeld()
    {
        DataTable tasks = (DataTable)timeLine.DataSource;
        for (int i = 0; i < 20; i++)
            tasks.Rows.Add(day, day.AddDays(1), "More " + i, "Team " + i);
        timeLine.Refetch();
        Redraw();
        int x = timeLine.IntervalWidth + timeLine.IntervalWidth / 2;
        int top = RowOf("Plan", x);
        object[] wheel = { Message.Create(timeLine.Handle, 0x20a, (IntPtr)((-120 << 16) | 4), IntPtr.Zero) };
        typeof(TimeLine).GetMethod("WndProc", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(timeLine, wheel);
        Redraw();
        Assert.True(RowOf("Plan", x) < top);
    }

    [Fact]
    public void RightToLeftTheItemAreaLiesBetweenTheVerticalBarAndTheRightBorder()
    {
        timeLine.VerticalScrollBar = VerticalScrollBar.Always;
        Rectangle leftToRight = timeLine.ClientRectangle;
        timeLine.RightToLeft = RightToLeft.Yes;
        Assert.Equal(leftToRight.X + SystemInformation.VerticalScrollBarWidth, timeLine.ClientRectangle.X);
        Assert.Equal(leftToRight.Width, timeLine.ClientRectangle.Width);
    }

    [Fact]
    public void AClickSelectsTheItemAndEnterEditsIt()
    {
        int changes = 0;
        timeLine.SelectedItemsChanged += (sender, e) => changes++;
        int x = timeLine.IntervalWidth + timeLine.IntervalWidth / 2;
        Click(timeLine, x, RowOf("Plan", x));
        Assert.Equal(1, timeLine.SelectedItems.Count);
        Assert.Same(Item("Plan"), timeLine.SelectedItems[0].Item);
        Assert.True(changes > 0);

        // Enter goes to the drop-down calendar only while it is dropped down; here it edits the item.
        TimeLineItem editing = null;
        timeLine.EditingItem += (sender, e) => editing = e.Item;
        Key(Keys.Enter);
        Assert.Same(Item("Plan"), editing);
    }

    [Fact]
    public void EnterEditsTheItemsTextInPlaceAndEscapeLeavesIt()
    {
        string edited = null;
        timeLine.ItemEdited += (sender, e) => edited = e.Item.Text;
        int x = timeLine.IntervalWidth + timeLine.IntervalWidth / 2;
        Click(timeLine, x, RowOf("Plan", x));
        Press(timeLine, Keys.Enter);
        TextBox editor = Editor();
        Assert.Equal("Plan", editor.Text);
        Assert.True(editor.Focused);
        editor.Text = "Plan B";
        Assert.True(Press(editor, Keys.Enter));
        Assert.Null(Editor());
        Assert.Equal("Plan B", edited);
        Assert.Equal("Plan B", Item("Plan B").Text);
        Assert.Equal("Plan B", ((DataTable)timeLine.DataSource).Rows[0]["Title"]);

        Press(timeLine, Keys.Enter);
        Editor().Text = "Plan C";
        Assert.True(Press(Editor(), Keys.Escape));
        Assert.Null(Editor());
        Assert.NotNull(Item("Plan B"));
    }

    [Fact]
    public void AClickOnAGroupsExpandBoxFoldsAndUnfoldsIt()
    {
        int x = timeLine.IntervalWidth + timeLine.IntervalWidth / 2;
        Point box = Find(TimeLineArea.ExpandBox);
        Click(timeLine, box.X, box.Y);
        Redraw();
        Assert.Equal(-1, RowOf("Plan", x));
        Click(timeLine, box.X, box.Y);
        Redraw();
        Assert.True(RowOf("Plan", x) >= 0);
    }

    [Fact]
    public void AClickOnTheUpperScaleDropsTheCalendarWhoseDayBecomesTheFirstDate()
    {
        Point header = Find(TimeLineArea.MiddleTier);
        Click(timeLine, header.X, header.Y);
        Calendar calendar = timeLine.DropDownCalendar;
        Assert.True(calendar.Visible);
        // Escape, which reaches the drop-down's window first, closes it as cancelled.
        Press(calendar.Parent, Keys.Escape);
        Assert.False(calendar.Visible);
        Assert.Equal(day.AddDays(-1), timeLine.FirstDate);

        Click(timeLine, header.X, header.Y);
        DateTime picked = day.AddDays(9);
        Point at = Point.Empty;
        for (int y = 0; y < calendar.Height && at.IsEmpty; y++)
            for (int x = 0; x < calendar.Width && at.IsEmpty; x++)
                if (calendar.GetDateAt(x, y) == picked)
                    at = new Point(x, y);
        Click(calendar, at.X, at.Y);
        Assert.False(calendar.Visible);
        Assert.Equal(picked, timeLine.FirstDate);
    }

    [Fact]
    public void ItemsArePlacedAtTheirDatesOnTheTimescale()
    {
        int dayWidth = timeLine.IntervalWidth;
        // Plan runs from the second to the fourth day column, Test from the eighth.
        Assert.True(RowOf("Plan", dayWidth + dayWidth / 2) >= 0);
        Assert.True(RowOf("Plan", 2 * dayWidth + dayWidth / 2) >= 0);
        Assert.Equal(-1, RowOf("Plan", dayWidth / 2));
        Assert.True(RowOf("Test", 7 * dayWidth + dayWidth / 2) >= 0);
        // Overlapping items of one group go into separate lanes.
        Assert.True(RowOf("Sketch", 2 * dayWidth + dayWidth / 2) > RowOf("Plan", 2 * dayWidth + dayWidth / 2));
    }

    [Fact]
    public void ItemsAreGroupedByTheFieldAndGroupsSorted()
    {
        Assert.Equal(" Design", Item("Plan").ParentRow.GroupCaption.TrimEnd());
        Assert.Equal(" Works", Item("Build").ParentRow.GroupCaption.TrimEnd());
        int x = 3 * timeLine.IntervalWidth + timeLine.IntervalWidth / 2;
        Assert.True(RowOf("Build", x) > RowOf("Sketch", x));

        // A descending group puts the Works rows above the Design rows.
        timeLine.Groups.Clear();
        timeLine.Groups.Add(new TimeLineGroup(team, Janus.Windows.TimeLine.SortOrder.Descending));
        timeLine.Refetch();
        Redraw();
        Assert.True(RowOf("Build", x) < RowOf("Sketch", x));
    }

    [Fact]
    public void FilterKeepsOnlyMatchingItems()
    {
        timeLine.FilterCondition = new TimeLineFilterCondition(team, ConditionOperator.Equal, "Works");
        Redraw();
        Assert.Equal(2, timeLine.Items.Count);
        Assert.Null(Item("Plan"));
        Assert.NotNull(Item("Build"));

        timeLine.RemoveFilter();
        Redraw();
        Assert.Equal(4, timeLine.Items.Count);

        // A stored filter with no condition yet filters nothing.
        TimeLineStoredFilter empty = new TimeLineStoredFilter();
        timeLine.StoredFilters.Add(empty);
        timeLine.FilterCondition = empty;
        Redraw();
        Assert.Equal(4, timeLine.Items.Count);
    }

    // An item the filter leaves out is no longer the TimeLine's.
    [Fact]
    public void AnItemTheFilterLeavesOutIsNoLongerTheTimeLines()
    {
        TimeLineItem plan = Item("Plan");
        timeLine.FilterCondition = new TimeLineFilterCondition(team, ConditionOperator.Equal, "Works");
        Assert.Null(plan.TimeLine);
        Assert.Equal(-1, plan.Index);
    }

    // With the vertical bar never shown, the horizontal bar still follows its own setting.
    [Fact]
    public void TheHorizontalBarShowsAlsoWhenTheVerticalBarIsNever()
    {
        timeLine.HorizontalScrollBar = HorizontalScrollBar.Always;
        timeLine.VerticalScrollBar = VerticalScrollBar.Never;
        foreach (Control child in timeLine.Controls)
            if (child is Panel)
                Assert.True(child.Controls[0].Visible);
    }

    // On a scale of five-month steps whose first step began the year before, the grid lines fall
    // on the steps' starts: the first one after the left edge on the first of March.
    [Fact]
    public void GridLinesOfFiveMonthStepsFallOnTheStepsStarts()
    {
        MonthSteps(5);
        timeLine.FirstDate = new DateTime(2026, 1, 1);
        int y = timeLine.Height - 20, x = FirstGridLineX(y);
        Assert.InRange(timeLine.GetDateTimeAt(x, y), new DateTime(2026, 2, 25), new DateTime(2026, 3, 5));
    }

    // True when some pixel of the item's row, over its first day, is drawn red.
    private bool DrawnRed(Bitmap bitmap, string text, int x)
    {
        int top = RowOf(text, x);
        for (int y = top; y < top + timeLine.RowHeight - 1; y++)
            for (int px = x - timeLine.IntervalWidth / 2 + 2; px < x + timeLine.IntervalWidth / 2; px++)
            {
                Color c = bitmap.GetPixel(px, y);
                if (c.R > 200 && c.G < 80 && c.B < 80)
                    return true;
            }
        return false;
    }

    [Fact]
    public void FormatConditionStylesMatchingItems()
    {
        TimeLineFormatCondition condition = new TimeLineFormatCondition(team, ConditionOperator.Equal, "Design");
        condition.FormatStyle.ForeColor = Color.Red;
        timeLine.FormatConditions.Add(condition);
        Redraw();
        Bitmap bitmap = new Bitmap(timeLine.Width, timeLine.Height);
        timeLine.DrawToBitmap(bitmap, new Rectangle(0, 0, timeLine.Width, timeLine.Height));
        int day = timeLine.IntervalWidth;
        Assert.True(DrawnRed(bitmap, "Plan", day + day / 2));
        Assert.False(DrawnRed(bitmap, "Build", 3 * day + day / 2));

        // A condition with neither a field nor a filter condition is refused.
        Assert.Throws<ArgumentException>(() => timeLine.FormatConditions.Add(new TimeLineFormatCondition()));
        Assert.Equal(1, timeLine.FormatConditions.Count);
    }

    [Fact]
    public void LayoutIsSavedAndLoaded()
    {
        timeLine.GroupIndent = 35;
        timeLine.ShowLabel = false;
        MemoryStream stream = new MemoryStream();
        timeLine.SaveLayoutFile(stream);

        timeLine.GroupIndent = 20;
        timeLine.ShowLabel = true;
        stream.Position = 0;
        timeLine.LoadLayoutFile(stream);

        Assert.Equal(35, timeLine.GroupIndent);
        Assert.False(timeLine.ShowLabel);
        Assert.Equal(1, timeLine.Groups.Count);
    }

    [Fact]
    public void GroupsAndFieldsClearedOrRefusedCanBeAddedAndRemovedAgain()
    {
        TimeLineGroup group = timeLine.Groups[0];
        timeLine.Groups.Clear();
        timeLine.Groups.Add(group);
        Assert.Equal(0, group.Index);

        // What is already in the collection is refused; removing it afterwards still unlinks it.
        Assert.Throws<InvalidOperationException>(() => timeLine.Groups.AddRange(new TimeLineGroup[] { group }));
        timeLine.Groups.Remove(group);
        Assert.Null(group.TimeLine);
        Assert.Throws<InvalidOperationException>(() => timeLine.Fields.AddRange(new TimeLineField[] { team }));
        timeLine.Fields.Remove(team);
        Assert.Null(team.TimeLine);
    }

    [Fact]
    public void AllDayEventKeepsAnItemThatEndsAtMidnight()
    {
        Item("Plan").AllDayEvent = true;
        Assert.Equal(day.AddDays(2), Item("Plan").EndTime);
    }

    [Fact]
    public void SelectedItemIsFoundByKeyBesideASelectedGroupRow()
    {
        TimeLineItem plan = Item("Plan");
        plan.Key = "plan";
        timeLine.SelectedItems.Add(plan.ParentRow);
        timeLine.SelectedItems.Add(plan);
        Assert.Same(plan, timeLine.SelectedItems["plan"]);
    }

    // Alt+Right widens the selected range by one interval of the focused upper tier; only the
    // tier's focus and the range anchor are set by reflection, as no public member sets them.
    [Fact]
    public void AltRightOnAnHourUpperTierWidensTheRangeByAnHour()
    {
        timeLine.BottomTier.Interval = TimeLineInterval.Minute;
        timeLine.MiddleTier.Interval = TimeLineInterval.Hour;
        DateTime nine = day.AddHours(9);
        timeLine.SelectedRange = new DateRange(nine, nine.AddHours(1));
        FieldInfo zone = typeof(TimeLine).GetField("focusZone", BindingFlags.NonPublic | BindingFlags.Instance);
        zone.SetValue(timeLine, Enum.Parse(zone.FieldType, "MiddleTierScale"));
        typeof(TimeLine).GetField("rangeAnchor", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(timeLine, nine);
        Assert.True(Key(Keys.Alt | Keys.Right));
        Assert.Equal(nine.AddHours(2), timeLine.SelectedRange.End);
    }

    [Fact]
    public void CurrentLayoutIsDirtyOnceTheTimeLineChanges()
    {
        TimeLineLayout layout = timeLine.GetLayout();
        timeLine.Layouts.Add(layout);
        timeLine.CurrentLayout = layout;
        layout.Update();
        Assert.False(layout.IsDirty());
        timeLine.GroupIndent = 35;
        Assert.True(layout.IsDirty());
    }

    // Clear removes every item but the ones a RemovingItem handler keeps; the count stops a Clear
    // that would ask about the kept item for ever.
    [Fact]
    public void ClearRemovesAllButTheItemsTheRemovingHandlerKeeps()
    {
        TimeLineItem sketch = Item("Sketch");
        int asked = 0;
        timeLine.RemovingItem += (sender, e) =>
        {
            Assert.True(++asked < 100);
            e.Cancel = e.Item == sketch;
        };
        timeLine.Items.Clear();
        Assert.Equal(1, timeLine.Items.Count);
        Assert.True(timeLine.Items.Contains(sketch));
    }

    // A drag with snap to grid lines goes on when the pointer leaves the time grid, also on a
    // scale of two-month steps; the drag state, which no public member sets, is set by reflection.
    [Fact]
    public void ADragSnappingToTwoMonthStepsGoesOnOutsideTheGrid()
    {
        MonthSteps(2);
        Redraw();
        BindingFlags hidden = BindingFlags.NonPublic | BindingFlags.Instance;
        typeof(TimeLine).GetField("snapToGridLines", hidden).SetValue(timeLine, true);
        typeof(TimeLine).GetField("draggedItems", hidden).SetValue(timeLine, new System.Collections.ArrayList { Item("Plan").Clone() });
        Cursor.Position = timeLine.PointToScreen(new Point(10, timeLine.Height + 50));
        Assert.Equal(DateTime.MinValue, timeLine.GetDateTimeAt());
        typeof(TimeLine).GetMethod("OnQueryContinueDrag", hidden)
            .Invoke(timeLine, new object[] { new QueryContinueDragEventArgs(1, false, DragAction.Continue) });
    }

    // On a week scale an item from noon to noon a week later starts at noon and is one week wide.
    [Fact]
    public void OnAWeekScaleAnItemFromNoonToNoonIsOneWeekWide()
    {
        DataTable tasks = (DataTable)timeLine.DataSource;
        tasks.Rows[0]["Start"] = day.AddHours(12);
        tasks.Rows[0]["End"] = day.AddDays(7).AddHours(12);
        timeLine.ItemSizeMode = ItemSizeMode.DurationBased;
        timeLine.SuspendTimescaleValidation();
        timeLine.BottomTier.Interval = TimeLineInterval.Week;
        timeLine.MiddleTier.Interval = TimeLineInterval.Month;
        timeLine.ResumeTimescaleValidation();
        timeLine.Refetch();
        Redraw();
        int y = RowOf("Plan", timeLine.IntervalWidth), first = -1, last = -1;
        for (int x = 0; x < timeLine.Width; x++)
        {
            TimeLineItem item = timeLine.GetItemAt(x, y);
            if (item != null && item.Text == "Plan")
            {
                if (first < 0)
                    first = x;
                last = x;
            }
        }
        Assert.Equal(day.AddHours(12), timeLine.GetDateTimeAt(first, y));
        Assert.Equal(timeLine.IntervalWidth, last - first + 1);
    }

    // The field a condition or a group header total is given is the one it compares and sums,
    // also when the condition is joined to another one.
    [Fact]
    public void FilterConditionsAndTotalsUseTheFieldTheyAreGiven()
    {
        TimeLineField title = new TimeLineField("Title");
        timeLine.Fields.Add(title);
        TimeLineFilterCondition works = new TimeLineFilterCondition();
        works.Field = team;
        works.Value1 = "Works";
        works.AddCondition(LogicalOperator.And, new TimeLineFilterCondition(title, ConditionOperator.Equal, "Test"));
        Assert.Same(works, ((IJanusFilterCondition)works.Conditions[0]).ParentCondition);
        timeLine.FilterCondition = works;
        Redraw();
        Assert.Equal(1, timeLine.Items.Count);
        Assert.NotNull(Item("Test"));

        TimeLineGroupHeaderTotal total = new TimeLineGroupHeaderTotal();
        total.Field = title;
        total.AggregateFunction = AggregateFunction.Max;
        timeLine.GroupHeaderTotals.AddRange(new TimeLineGroupHeaderTotal[] { total });
        Assert.Equal(1, timeLine.GroupHeaderTotals.Count);
    }

    // A copy of a filter is free to change: cleared, it keeps none of the copied conditions.
    [Fact]
    public void AClearedCopyOfAFilterFiltersByItsNewConditionAlone()
    {
        TimeLineFilterCondition either = new TimeLineFilterCondition(team, ConditionOperator.Equal, "Works");
        either.AddCondition(LogicalOperator.Or, new TimeLineFilterCondition(team, ConditionOperator.Equal, "Design"));
        TimeLineFilterCondition copy = (TimeLineFilterCondition)either.Clone();
        copy.Clear();
        copy.Field = team;
        copy.Value1 = "Works";
        timeLine.FilterCondition = copy;
        Redraw();
        Assert.Equal(2, timeLine.Items.Count);
        Assert.Null(Item("Plan"));
    }

    // A row header that starts above the first row in view is drawn in the row header style,
    // as when it starts in view: its expand box takes the row headers' red, not the group rows' blue.
    [Fact]
    public void ARowHeaderReachingIntoTheViewFromAboveKeepsTheRowHeaderStyle()
    {
        DataTable tasks = (DataTable)timeLine.DataSource;
        for (int i = 0; i < 30; i++)
            tasks.Rows.Add(day, day.AddDays(1), "More " + i, "Design");
        timeLine.ShowLastGroupAsRowHeader = true;
        timeLine.RowHeaderGroupMode = GroupMode.Expanded;
        timeLine.RowHeadersFormatStyle.BackColor = Color.Red;
        timeLine.GroupRowsFormatStyle.BackColor = Color.Blue;
        timeLine.Refetch();
        Redraw();
        object[] wheel = { Message.Create(timeLine.Handle, 0x20a, (IntPtr)((-120 << 16) | 4), IntPtr.Zero) };
        typeof(TimeLine).GetMethod("WndProc", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(timeLine, wheel);
        Redraw();
        Bitmap bitmap = new Bitmap(timeLine.Width, timeLine.Height);
        timeLine.DrawToBitmap(bitmap, new Rectangle(0, 0, timeLine.Width, timeLine.Height));
        bool red = false, blue = false;
        for (int y = 0; y < timeLine.Height; y++)
            for (int x = 0; x < timeLine.GroupIndent; x++)
            {
                Color c = bitmap.GetPixel(x, y);
                red |= c.ToArgb() == Color.Red.ToArgb();
                blue |= c.ToArgb() == Color.Blue.ToArgb();
            }
        Assert.True(red);
        Assert.False(blue);
    }

    // A field mapped to the start member converts a condition's value typed as text to a date.
    [Fact]
    public void AConditionOnAFieldMappedToTheStartMemberGetsADateValue()
    {
        TimeLineField start = new TimeLineField();
        start.DataMemberMapping = DataMemberMapping.StartTimeMember;
        timeLine.Fields.Add(start);
        TimeLineFilterCondition after = new TimeLineFilterCondition(start, ConditionOperator.GreaterThan, "2026-03-03");
        typeof(TimeLineFilterCondition).GetMethod("UpdateConditionsValues", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(after, null);
        Assert.Equal(new DateTime(2026, 3, 3), after.Value1);
    }

    // A TimeLine set up as a designer sets it up, its start member mapped while it is not yet
    // bound, reads its items' start times.
    [Fact]
    public void AStartMemberMappedBeforeTheBindingIsRead()
    {
        TimeLine other = new TimeLine();
        ((System.ComponentModel.ISupportInitialize)other).BeginInit();
        other.DataSource = timeLine.DataSource;
        other.StartTimeMember = "Start";
        form.Controls.Add(other);
        ((System.ComponentModel.ISupportInitialize)other).EndInit();
        Assert.Equal(day, other.Items[0].StartTime);
    }

    // An item whose row moves in a view sorted by start stays the TimeLine's, at its index, and
    // reads its row.
    [Fact]
    public void AnItemWhoseRowMovesInASortedViewStaysTheTimeLines()
    {
        DataTable tasks = (DataTable)timeLine.DataSource;
        timeLine.DataSource = new DataView(tasks, "", "Start", DataViewRowState.CurrentRows);
        TimeLineItem plan = Item("Plan");
        tasks.Rows[0]["Start"] = day.AddDays(7);
        Assert.Same(timeLine, plan.TimeLine);
        Assert.Equal(0, plan.Index);
        Assert.Equal(day.AddDays(7), plan.StartTime);
    }

    // On a scale of two-year steps beginning mid-year, the step starting 2028 is drawn where an
    // item starting then begins, and that point reads as its date.
    [Fact]
    public void TwoYearStepsFromMidYearLineUpWithTheItems()
    {
        DataTable tasks = (DataTable)timeLine.DataSource;
        tasks.Rows[0]["Start"] = new DateTime(2028, 1, 1);
        tasks.Rows[0]["End"] = new DateTime(2030, 1, 1);
        timeLine.SuspendTimescaleValidation();
        timeLine.BottomTier.Interval = TimeLineInterval.Year;
        timeLine.BottomTier.Count = 2;
        timeLine.MiddleTier.Interval = TimeLineInterval.Year;
        timeLine.MiddleTier.Count = 10;
        timeLine.ResumeTimescaleValidation();
        timeLine.FirstDate = new DateTime(2026, 7, 1);
        int y = timeLine.Height - 20, x = FirstGridLineX(y), plan = 0;
        while (RowOf("Plan", plan) < 0)
            plan++;
        Assert.InRange(plan - x, -2, 2);
        Assert.InRange(timeLine.GetDateTimeAt(plan, y), new DateTime(2027, 12, 1), new DateTime(2028, 2, 1));
    }
}
