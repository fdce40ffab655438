/*
 * xUnit tests that drive a real bar on a shown form. The constructor builds Contacts with two
 * items and Deals with one, sizes the bar and the form to 200x300, shows the form and paints,
 * because bounds exist only after layout on paint. Each test reads Bounds or sends clicks through
 * the Bar subclass, and Dispose closes the form. The tests cover stacking order and hit tests,
 * clicks on items and headers, saving and loading layouts, repaint after a style change, type
 * converters, which style measures items, redrawing one item's area, a layout set during
 * initialization, and a flat bar that has no selected group.
 */
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Janus.Windows.ButtonBar;
using Xunit;

namespace Janus.Windows.ButtonBar.Tests
{
    public class ButtonBarTests : IDisposable
    {
        // A bar whose mouse handlers the tests can drive, the way a click reaches it.
        class Bar : ButtonBar
        {
            /// <summary>
            /// A press and a release at the same point, so the release lands on the element the
            /// press hit, just as a real click would.
            /// </summary>
            public void Click(Point p)
            {
                OnMouseDown(new MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0));
                OnMouseUp(new MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0));
            }
        }

        readonly Form form = new Form();
        readonly Bar bar = new Bar();
        readonly ButtonBarGroup contacts = new ButtonBarGroup("Contacts");
        readonly ButtonBarGroup deals = new ButtonBarGroup("Deals");

        public ButtonBarTests()
        {
            contacts.Items.Add(new ButtonBarItem("New contact"));
            contacts.Items.Add(new ButtonBarItem("Find a contact"));
            deals.Items.Add(new ButtonBarItem("Open deals"));
            bar.Groups.Add(contacts);
            bar.Groups.Add(deals);
            bar.SetBounds(0, 0, 200, 300);
            form.ClientSize = new Size(200, 300);
            form.Controls.Add(bar);
            // The form is shown so the bar gets a handle and can paint; Paint then forces the
            // layout before any test reads bounds.
            form.Show();
            Paint();
        }

        public void Dispose()
        {
            form.Dispose();
        }

        // The groups and the selected group's items are laid out when the bar paints.
        void Paint()
        {
            // Refresh paints at once; DoEvents then pumps any messages still queued.
            bar.Refresh();
            Application.DoEvents();
        }

        static Point Center(Rectangle r)
        {
            // Integer halves: for (0, 10, 200, 25) this gives (100, 22).
            return new Point(r.Left + r.Width / 2, r.Top + r.Height / 2);
        }

        [Fact]
        public void GroupsAndItemsAreAddedAndLaidOutInOrder()
        {
            // Indexes follow add order, adding sets the back-links to group and bar, and the first
            // group starts selected.
            Assert.Equal(new[] { 0, 1 }, new[] { contacts.Index, deals.Index });
            Assert.Same(contacts, contacts.Items[1].Group);
            Assert.Same(bar, contacts.Items[1].ButtonBar);
            Assert.Same(contacts, bar.SelectedGroup);
            Rectangle first = contacts.Items[0].Bounds, second = contacts.Items[1].Bounds;
            Assert.False(first.IsEmpty);
            // The selected group's header sits above its items, the items follow in order, and the
            // next header comes below them.
            Assert.True(contacts.Bounds.Bottom <= first.Top && first.Bottom <= second.Top);
            Assert.True(second.Bottom <= deals.Bounds.Top);
            Assert.Same(contacts.Items[1], bar.GetItemFromPoint(Center(second)));
            Assert.Same(deals, bar.GetGroupFromPoint(Center(deals.Bounds)));
        }

        [Fact]
        public void ClickingAnItemSelectsItAndRaisesItemClick()
        {
            ButtonBarItem clicked = null;
            bar.ItemClick += (s, e) => clicked = e.Item;
            bar.Click(Center(contacts.Items[1].Bounds));
            Assert.Same(contacts.Items[1], clicked);
            Assert.Same(contacts.Items[1], bar.SelectedItem);
            Assert.True(contacts.Items[1].Selected);
        }

        [Fact]
        public void ClickingAGroupHeaderSelectsThatGroupAndShowsItsItems()
        {
            // Counts the events, so a single click must raise GroupSelected exactly once.
            int selected = 0;
            bar.GroupSelected += (s, e) => selected++;
            bar.Click(Center(deals.Bounds));
            // The newly selected group's items are laid out only on the next paint.
            Paint();
            Assert.Same(deals, bar.SelectedGroup);
            Assert.Equal(1, selected);
            Assert.True(deals.Selected && !contacts.Selected);
            Assert.False(deals.Items[0].Bounds.IsEmpty);
            Assert.Same(deals.Items[0], bar.GetItemFromPoint(Center(deals.Items[0].Bounds)));
        }

        [Fact]
        public void ASavedLayoutLoadsTheGroupsItemsAndSettingsIntoAnotherBar()
        {
            // Three non-default settings. Deals is left untouched and is expected to come back
            // with Stretched.
            bar.BorderStyle = Janus.Windows.ButtonBar.BorderStyle.Flat;
            bar.HeaderGroupVisible = false;
            contacts.BackGroundImageDrawMode = ImageDrawMode.None;
            MemoryStream stream = new MemoryStream();
            bar.SaveLayoutFile(stream);

            ButtonBar other = new ButtonBar();
            // The stream is rewound so loading reads from the start of the saved data.
            stream.Position = 0;
            other.LoadLayoutFile(stream);

            Assert.Equal(Janus.Windows.ButtonBar.BorderStyle.Flat, other.BorderStyle);
            Assert.False(other.HeaderGroupVisible);
            Assert.Equal(2, other.Groups.Count);
            Assert.Equal("Deals", other.Groups[1].Text);
            Assert.Equal(new[] { ImageDrawMode.None, ImageDrawMode.Stretched }, new[] { other.Groups[0].BackGroundImageDrawMode, other.Groups[1].BackGroundImageDrawMode });
            Assert.Equal(new[] { "New contact", "Find a contact" }, new[] { other.Groups[0].Items[0].Text, other.Groups[0].Items[1].Text });
            // The loaded items get back-links to the groups of the new bar.
            Assert.Same(other.Groups[0], other.Groups[0].Items[1].Group);
        }

        [Fact]
        public void TheBackgroundStyleStillRepaintsTheBarAfterAContainerGroupHasPainted()
        {
            // With theming off, the style colours are what gets painted. A container group paints
            // once before the handler is attached, and a later colour change must still invalidate
            // the bar.
            bar.ThemedAreas = ThemedArea.None;
            bar.GroupsBackgroundFormatStyle.BackColor = Color.Navy;
            contacts.Container = true;
            Paint();
            int invalidated = 0;
            bar.Invalidated += (s, e) => invalidated++;
            bar.GroupsBackgroundFormatStyle.BackColor = Color.Red;
            Assert.True(invalidated > 0);
        }

        [Fact]
        public void ConvertersAnswerForTypesTheyLeaveToTheirBase()
        {
            Assert.True(System.ComponentModel.TypeDescriptor.GetConverter(typeof(ButtonBarItem)).CanConvertTo(typeof(string)));
            // The converter of the ThemedAreas property refuses int, while the item converter
            // accepts string.
            Assert.False(System.ComponentModel.TypeDescriptor.GetProperties(bar)["ThemedAreas"].Converter.CanConvertTo(typeof(int)));
        }

        [Fact]
        public void ItemsAreMeasuredWithTheGroupsItemsStyleNotItsHeaderStyle()
        {
            bar.SelectionArea = SelectionArea.Image;
            Paint();
            int height = contacts.Items[0].Bounds.Height;
            // Changing the header style's font size must leave the item height as it was; only the
            // items style below it makes the items grow.
            contacts.FormatStyle.FontSize = 30;
            Paint();
            Assert.Equal(height, contacts.Items[0].Bounds.Height);
            contacts.ItemsFormatStyle.FontSize = 30;
            Paint();
            Assert.True(contacts.Items[0].Bounds.Height > height);
        }

        // The box of the red pixels in a bitmap.
        static Rectangle RedBox(Bitmap b)
        {
            // Only an exact Color.Red match counts, so blended edge pixels are left out. The box
            // stays empty when there is no red pixel.
            Rectangle box = Rectangle.Empty;
            for (int x = 0; x < b.Width; x++)
                for (int y = 0; y < b.Height; y++)
                    if (b.GetPixel(x, y).ToArgb() == Color.Red.ToArgb())
                        box = box.IsEmpty ? new Rectangle(x, y, 1, 1) : Rectangle.Union(box, new Rectangle(x, y, 1, 1));
            return box;
        }

        [Fact]
        public void AnItemsAreaIsRedrawnWithTheLayoutOfItsGroupsView()
        {
            // A solid red image marks where the item's picture lands, so it can be found pixel by
            // pixel.
            Bitmap red = new Bitmap(32, 32);
            using (Graphics g = Graphics.FromImage(red))
                g.Clear(Color.Red);
            bar.SelectionArea = SelectionArea.Image;
            contacts.Items[0].Image = red;
            Paint();
            Bitmap painted = new Bitmap(bar.Width, bar.Height), redrawn = new Bitmap(bar.Width, bar.Height);
            bar.DrawToBitmap(painted, new Rectangle(Point.Empty, bar.Size));
            using (Graphics g = Graphics.FromImage(redrawn))
                typeof(ButtonBar).GetMethod("DrawAreaBackground", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance)
                    .Invoke(bar, new object[] { g, ButtonBarArea.Item, contacts.Items[0] });
            // Without this check, two empty boxes would pass the equality test.
            Assert.False(RedBox(painted).IsEmpty);
            Assert.Equal(RedBox(painted), RedBox(redrawn));
        }

        [Fact]
        public void ALayoutMadeCurrentWhileInitializingIsAppliedAtEndInit()
        {
            bar.BorderStyle = Janus.Windows.ButtonBar.BorderStyle.Flat;
            // A snapshot that includes the Flat border. Marked current and added between BeginInit
            // and EndInit, it must become CurrentLayout and have its settings applied at EndInit.
            ButtonBarLayout layout = bar.GetLayout();
            layout.IsCurrentLayout = true;
            ButtonBar other = new ButtonBar();
            System.ComponentModel.ISupportInitialize init = other;
            init.BeginInit();
            other.Layouts.Add(layout);
            init.EndInit();
            Assert.Same(layout, other.CurrentLayout);
            Assert.Equal(Janus.Windows.ButtonBar.BorderStyle.Flat, other.BorderStyle);
        }

        [Fact]
        public void AFlatBarWithScrollButtonsBelowLaysOutGroupsWhenNoneIsSelected()
        {
            // A hidden group added to an empty bar leaves no group selected.
            bar.Groups.Clear();
            bar.ScrollLocation = ScrollLocation.RightBottom;
            bar.GroupAppearance = GroupAppearance.Flat;
            ButtonBarGroup archive = new ButtonBarGroup("Archive");
            archive.Visible = false;
            bar.Groups.Add(archive);
            // A layout failure is shown in a message box; close any such box and note it.
            bool boxShown = false;
            // A Windows Forms timer ticks on the UI thread while a modal loop pumps messages. It
            // closes every open form other than the test form and records that one was shown.
            // OpenForms is copied first, because closing a form changes that collection.
            Timer closer = new Timer { Interval = 200 };
            closer.Tick += (s, e) =>
            {
                foreach (Form open in new System.Collections.ArrayList(Application.OpenForms))
                    if (open != form) { boxShown = true; open.Close(); }
            };
            closer.Start();
            Paint();
            closer.Dispose();
            // The hidden group must not be selected, and layout must finish without showing any
            // box.
            Assert.Null(bar.SelectedGroup);
            Assert.False(boxShown);
        }
    }
}
