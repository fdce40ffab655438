using System.Data;
using System.Windows.Forms;
using Janus.Windows.EditControls;
using Janus.Windows.UI;
using Janus.Windows.UI.CommandBars;
using Janus.Windows.UI.Tab;
using Xunit;

namespace Janus.Windows.UI.Tests
{
    public class UITests
    {
        // A form with a manager holding cmdSave and a bar showing a copy of it, as the designer
        // builds them.
        private static (Form, UICommandManager, UICommand, UICommandBar) CommandForm()
        {
            var form = new Form();
            var manager = new UICommandManager();
            var bar = new UICommandBar();
            var copy = new UICommand("cmdSave");
            var save = new UICommand("cmdSave");
            ((System.ComponentModel.ISupportInitialize)manager).BeginInit();
            manager.CommandBars.AddRange(new[] { bar });
            manager.Commands.AddRange(new[] { save });
            manager.ContainerControl = form;
            bar.CommandManager = manager;
            bar.Commands.AddRange(new[] { copy });
            save.Text = "Save";
            form.Controls.Add(bar);
            ((System.ComponentModel.ISupportInitialize)manager).EndInit();
            form.Show();
            return (form, manager, save, bar);
        }

        [Fact]
        public void ClickingACommandRaisesCommandClickWithItsKey()
        {
            var (form, manager, _, bar) = CommandForm();
            string key = null;
            manager.CommandClick += (s, e) => key = e.Command.Key;

            bar.Items[0].PerformClick();

            Assert.Equal("cmdSave", key);
            Assert.Equal("Save", bar.Items[0].Text);
            form.Dispose();
        }

        [Fact]
        public void BarCopyTakesTheManagersStateUnlessSetItself()
        {
            var (form, manager, save, bar) = CommandForm();
            int clicks = 0;
            manager.CommandClick += (s, e) => clicks++;

            save.IsEnabled = false;
            bar.Items[0].PerformClick();
            Assert.False(bar.Items[0].Enabled);
            Assert.Equal(0, clicks);

            bar.Commands["cmdSave"].Enabled = InheritableBoolean.True;
            Assert.True(bar.Items[0].Enabled);
            form.Dispose();
        }

        [Fact]
        public void SelectingATabRaisesSelectedTabChanged()
        {
            var form = new Form();
            var tab = new UITab();
            var pages = new[] { new UITabPage { Key = "a" }, new UITabPage { Key = "b" }, new UITabPage { Key = "c" } };
            tab.Controls.Add(pages[2]);
            tab.TabPages.AddRange(pages);
            form.Controls.Add(tab);
            form.Show();
            Assert.Same(pages[0], tab.SelectedTab);
            UITabPage changedTo = null;
            tab.SelectedTabChanged += (s, e) => changedTo = e.Page;

            pages[1].TabVisible = false;
            tab.SelectedIndex = 2;

            Assert.Same(pages[2], changedTo);
            Assert.Equal(2, tab.SelectedIndex);
            Assert.Equal(2, tab.SelectedTab.Index);
            Assert.Equal(3, tab.TabPages.Count);
            pages[0].Enabled = false;
            tab.SelectedIndex = 0;
            Assert.Same(pages[2], tab.SelectedTab);
            form.Dispose();
        }

        [Fact]
        public void PicksAComboItemByValue()
        {
            var table = new DataTable();
            table.Columns.Add("Value", typeof(int));
            table.Columns.Add("Display");
            table.Rows.Add(5, "Five");
            table.Rows.Add(7, "Seven");
            var bound = new UIComboBox { ComboStyle = ComboStyle.DropDownList };
            var added = new UIComboBox();
            var form = new Form();
            form.Controls.Add(bound);
            form.Controls.Add(added);
            bound.DataSource = table;
            bound.ValueMember = "Value";
            bound.DisplayMember = "Display";
            added.Items.Add("5 minutes", 5);
            added.Items.Add("10 minutes", 10);

            bound.SelectedValue = 7L;
            added.SelectedValue = 10;

            Assert.Equal("Seven", bound.SelectedItem.Text);
            Assert.Equal(7, bound.SelectedItem.Value);
            Assert.Equal("Seven", ((DataRowView)bound.Items[1].DataRow)["Display"]);
            Assert.Equal("10 minutes", added.SelectedItem.Text);
            bound.SelectedValue = 9;
            Assert.Null(bound.SelectedItem);
            form.Dispose();
        }
    }
}
