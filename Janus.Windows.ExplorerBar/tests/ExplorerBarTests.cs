/*
 * Tests the explorer bar on a shown form holding two groups, Tasks with two items and Places with
 * one, covering layout order, hit testing, collapse and expand events, clicks, layout save and
 * load, style reset, layout dirtiness, Shift+Tab into item containers and scrolling. xUnit builds
 * a new instance for each test, so the constructor's setup and Dispose bracket every test and
 * nothing carries over between them. Bounds are read only after Paint, and a test that changes
 * height, columns or expansion paints again before it reads bounds.
 */
using System;
using System.Drawing;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using Janus.Windows.ExplorerBar;
using Xunit;

namespace Janus.Windows.ExplorerBar.Tests
{
    public class ExplorerBarTests : IDisposable
    {
        // A bar whose mouse handlers the tests can drive, the way a click reaches it.
        class Bar : ExplorerBar
        {
            /// <summary>
            /// Sends a left-button press and then a release at the same point, with a click count
            /// of one and no wheel delta, so the bar's handlers see a whole click on one spot.
            /// </summary>
            public void Click(Point p)
            {
                OnMouseDown(new MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0));
                OnMouseUp(new MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0));
            }

            /// <summary>
            /// Returns the bar's own answer to the key, which is true when it handled it, as each
            /// Shift+Tab step below expects.
            /// </summary>
            public bool Key(Keys key)
            {
                return ProcessDialogKey(key);
            }
        }

        readonly Form form = new Form();
        readonly Bar bar = new Bar();
        readonly ExplorerBarGroup tasks = new ExplorerBarGroup("Tasks");
        readonly ExplorerBarGroup places = new ExplorerBarGroup("Places");

        public ExplorerBarTests()
        {
            tasks.Items.Add("New contact");
            tasks.Items.Add("Find a contact");
            places.Items.Add("Deals");
            bar.Groups.Add(tasks);
            bar.Groups.Add(places);
            bar.Effect = Effect.None;
            // The form's client area is the same 200 by 300 as the bar, so the point (100, 299)
            // used later is the bar's bottom pixel row, below all of its content.
            bar.SetBounds(0, 0, 200, 300);
            form.ClientSize = new Size(200, 300);
            form.Controls.Add(bar);
            // Showing the form creates the window handles; without them Refresh would not paint,
            // and the groups would never be laid out.
            form.Show();
            Paint();
        }

        public void Dispose()
        {
            form.Dispose();
        }

        // The groups are laid out when the bar paints.
        void Paint()
        {
            // Refresh paints the bar at once, and DoEvents then handles any messages still
            // waiting, so layout is settled before the test reads bounds.
            bar.Refresh();
            Application.DoEvents();
        }

        static Point Center(Rectangle r)
        {
            // Integer division rounds down, for example Rectangle(10, 20, 31, 15) gives (25, 27).
            return new Point(r.Left + r.Width / 2, r.Top + r.Height / 2);
        }

        [Fact]
        public void GroupsAndItemsAreAddedAndLaidOutInOrder()
        {
            Assert.Equal(new[] { 0, 1 }, new[] { tasks.Index, places.Index });
            Assert.Same(tasks, bar.Groups[0]);
            Assert.Same(tasks, tasks.Items[1].Group);
            Assert.Same(bar, tasks.Items[1].ExplorerBar);
            Rectangle first = tasks.Items[0].Bounds, second = tasks.Items[1].Bounds;
            Assert.False(first.IsEmpty);
            // Each item lies wholly below the one before it and below its own header, so the
            // layout follows the order of adding with no overlap.
            Assert.True(tasks.HeaderBounds.Bottom <= first.Top && first.Bottom <= second.Top);
            Assert.True(second.Bottom <= places.HeaderBounds.Top);
            Assert.Same(places.Items[0], bar.GetItemAt(Center(places.Items[0].Bounds)));
            Assert.Same(places, bar.GetGroupAt(Center(places.HeaderBounds)));
        }

        [Fact]
        public void CollapsingAndExpandingRaiseTheEventsAndMoveTheGroupsBelow()
        {
            string events = "";
            bar.GroupCollapsing += (s, e) => events += "collapsing " + e.Group.Text + ";";
            bar.GroupCollapsed += (s, e) => events += "collapsed " + e.Group.Text + ";";
            bar.GroupExpanding += (s, e) => events += "expanding " + e.Group.Text + ";";
            bar.GroupExpanded += (s, e) => events += "expanded " + e.Group.Text + ";";
            // Taken before the collapse, so the test can check that Places moves up and then comes
            // back to exactly the same spot.
            int placesTop = places.HeaderBounds.Top;

            tasks.Expanded = false;
            Paint();
            Assert.False(tasks.Expanded);
            Assert.True(places.HeaderBounds.Top < placesTop);
            // Items of a collapsed group have empty bounds, so hit tests cannot find them.
            Assert.True(tasks.Items[0].Bounds.IsEmpty);

            tasks.Expanded = true;
            Paint();
            Assert.Equal(placesTop, places.HeaderBounds.Top);
            Assert.Equal("collapsing Tasks;collapsed Tasks;expanding Tasks;expanded Tasks;", events);
        }

        [Fact]
        public void ACancelledCollapseLeavesTheGroupExpanded()
        {
            bar.GroupCollapsing += (s, e) => e.Cancel = true;
            tasks.Expanded = false;
            // No Paint is needed here, because the cancel takes effect inside the setter.
            Assert.True(tasks.Expanded);
        }

        [Fact]
        public void ClickingAHeaderTogglesTheGroup()
        {
            ExplorerBarGroup clicked = null;
            bar.GroupClick += (s, e) => clicked = e.Group;
            bar.Click(Center(places.HeaderBounds));
            Assert.Same(places, clicked);
            // Places starts expanded, so one click on its header both raises GroupClick and
            // collapses it.
            Assert.False(places.Expanded);
        }

        [Fact]
        public void ClickingAnItemRaisesItemClickWithThatItem()
        {
            ExplorerBarItem clicked = null;
            bar.ItemClick += (s, e) => clicked = e.Item;
            bar.Click(Center(tasks.Items[1].Bounds));
            Assert.Same(tasks.Items[1], clicked);
            clicked = null;
            // This point is inside the bar but below every group, so no ItemClick is raised.
            bar.Click(new Point(100, 299));
            Assert.Null(clicked);
        }

        [Fact]
        public void ASavedLayoutLoadsTheGroupsItemsAndSettingsIntoAnotherBar()
        {
            // Each setting is changed away from its default before saving, so a load that dropped
            // it would fail the matching assertion.
            bar.Columns = 2;
            places.Expanded = false;
            bar.GroupsFormatStyle.FontName = "Serif";
            bar.VisualStyleAreas.HoverItemStyle = VisualStyle.Office2003;
            bar.VisualStyleAreas.GroupHeaderStyle = VisualStyle.Standard;
            tasks.Items[0].ImageSelectedIndex = 2;
            MemoryStream stream = new MemoryStream();
            bar.SaveLayoutFile(stream);

            ExplorerBar other = new ExplorerBar();
            // Saving leaves the stream at its end, so it is rewound before loading.
            stream.Position = 0;
            other.LoadLayoutFile(stream);

            Assert.Equal(2, other.Columns);
            Assert.Equal(2, other.Groups.Count);
            Assert.Equal("Places", other.Groups[1].Text);
            Assert.False(other.Groups[1].Expanded);
            Assert.Equal(new[] { "New contact", "Find a contact" }, new[] { other.Groups[0].Items[0].Text, other.Groups[0].Items[1].Text });
            Assert.Same(other.Groups[0], other.Groups[0].Items[1].Group);
            Assert.Equal("Serif", other.GroupsFormatStyle.FontName);
            Assert.Equal(VisualStyle.Office2003, other.VisualStyleAreas.HoverItemStyle);
            Assert.Equal(VisualStyle.Standard, other.VisualStyleAreas.GroupHeaderStyle);
            // A style area left unset comes back as Default.
            Assert.Equal(VisualStyle.Default, other.VisualStyleAreas.SelectedItemStyle);
            Assert.Equal(2, other.Groups[0].Items[0].ImageSelectedIndex);
        }

        [Fact]
        public void ASavedLayoutLoadsTheHoverGroupStyleApartFromTheHoverItemStyle()
        {
            // Two different fonts make a load that filled one hover style from the other fail one
            // of the two assertions.
            bar.HoverGroupFormatStyle.FontName = "Serif";
            bar.HoverItemFormatStyle.FontName = "Sans";
            MemoryStream stream = new MemoryStream();
            bar.SaveLayoutFile(stream);

            ExplorerBar other = new ExplorerBar();
            stream.Position = 0;
            other.LoadLayoutFile(stream);

            Assert.Equal("Serif", other.HoverGroupFormatStyle.FontName);
            Assert.Equal("Sans", other.HoverItemFormatStyle.FontName);
        }

        [Fact]
        public void AResetStyleKeepsTheColoursOfTheBarsVisualStyle()
        {
            bar.VisualStyle = VisualStyle.Office2003;
            // Read after the visual style changes, so the expected colour is the one Office2003
            // gives.
            Color back = bar.GroupsFormatStyle.BackColor;
            bar.GroupsFormatStyle.Reset();
            Assert.Equal(back, bar.GroupsFormatStyle.BackColor);
        }

        [Fact]
        public void TheCurrentLayoutIsDirtyOnceTheBarChanges()
        {
            ExplorerBarLayout layout = bar.GetLayout();
            bar.Layouts.Add(layout);
            bar.CurrentLayout = layout;
            // Update records the current state, so the layout starts out clean and only the change
            // to Columns makes it dirty.
            layout.Update();
            Assert.False(layout.IsDirty());
            bar.Columns = 2;
            Assert.True(layout.IsDirty());
        }

        [Fact]
        public void ShiftTabOntoAnItemsContainerFocusesItsLastControlOnce()
        {
            // Left unpainted: the bar gives its containers no format style to paint with.
            ExplorerBarItem notes = new ExplorerBarItem("Notes");
            tasks.Items.Add(notes);
            // Marking the item as a container gives it the ContainerControl that the two text
            // boxes go into.
            notes.Container = true;
            TextBox first = new TextBox(), last = new TextBox();
            notes.ContainerControl.Controls.Add(first);
            notes.ContainerControl.Controls.Add(last);
            // From Deals, Shift+Tab goes to the Places header, then to Notes, then into Notes.
            bar.Click(Center(places.Items[0].Bounds));
            Assert.True(bar.Key(Keys.Tab | Keys.Shift));
            Assert.True(bar.Key(Keys.Tab | Keys.Shift));
            Assert.True(bar.Key(Keys.Tab | Keys.Shift));
            // Focus goes to the container's last control, not its first, because the Tab moves
            // backwards.
            Assert.True(last.Focused);
        }

        [Fact]
        public void EnsureVisibleReturnsOnABarScrolledToItsLastStep()
        {
            // Showing Places scrolls a bar two scroll steps high to its last step; made lower, it
            // leaves a trailing group with neither caption nor items below the view.
            ExplorerBarGroup notes = new ExplorerBarGroup("Notes");
            notes.ShowGroupCaption = false;
            bar.Groups.Add(notes);
            // Sized to the height that makes showing Places scroll to the last step.
            bar.Height = 14;
            Paint();
            bar.EnsureVisible(places);
            bar.Height = 12;
            Paint();
            // Running the call on a separate thread lets a call that never returns fail the Join
            // below instead of blocking the test run. As a background thread it also cannot keep
            // the process alive.
            Thread ensure = new Thread(() => bar.EnsureVisible(notes)) { IsBackground = true };
            ensure.Start();
            // Join returns false if the thread has not ended within five seconds.
            Assert.True(ensure.Join(5000));
        }

        [Theory]
        [InlineData(false)]
        [InlineData(true)]
        public void AScrolledMultiColumnBarShowsItsTopAgainOnceItsScrollBarHides(bool turnedOff)
        {
            bar.Columns = 2;
            Paint();
            int top = tasks.HeaderBounds.Top;
            bar.Height = 40;
            Paint();
            // With only 40 pixels of height, showing the second item scrolls the view down, so the
            // header's top moves above where it was.
            bar.EnsureVisible(tasks.Items[1]);
            Paint();
            Assert.True(tasks.HeaderBounds.Top < top);
            // Made tall enough for the whole content, or its scroll bar turned off.
            if (turnedOff) bar.VerticalScrollBar = VerticalScrollBar.Never;
            else bar.Height = 300;
            Paint();
            // Once the scroll bar is gone, the view must be back at the top, in the same place as
            // before any scrolling.
            Assert.Equal(top, tasks.HeaderBounds.Top);
        }
    }
}
